Imports System.IO
Imports System.Reflection

Public Class PmlinkControlsTests

    ''' <summary>
    ''' Three songs in a Songs table. SongID is the only typed column, yet the chosen song's key
    ''' comes back as a string.
    ''' </summary>
    Private Shared Function SongSet() As DataSet
        Dim ds As New DataSet
        Dim t As DataTable = ds.Tables.Add("Songs")
        t.Columns.Add("DefaultTitle")
        t.Columns.Add("LyricsFile")
        t.Columns.Add("Author")
        t.Columns.Add("TopicList")
        t.Columns.Add("SongID", GetType(Integer))
        t.Rows.Add("Amazing Grace", "how sweet the sound", "John Newton", "Grace", 1)
        t.Rows.Add("Be Thou My Vision", "o lord of my heart", "", "Worship", 2)
        t.Rows.Add("Grace Alone", "every promise", "Scott Wesley Brown", "Faith", 3)
        Return ds
    End Function

    Private Shared Sub RaiseClick(ctl As Control)
        ' Invokes the protected OnClick by reflection, raising Click without a real mouse.
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub FindSong_FiltersAndReturnsTheChoice()
        Using f As New pmlink.FindSong(SongSet())
            f.Show()
            f.tball.Text = "grace"
            ' title, topic and author fields all count for the "all" box; sorted by title
            Assert.Equal(2, f.lbList.Items.Count)
            ' Sorted by title, index 1 is Grace Alone; its details join author and topic with ";
            ' ".
            f.lbList.SelectedIndex = 1
            Assert.Equal("Scott Wesley Brown; Faith", f.lblDetails.Text)
            ' "newton" matches only through the author field.
            f.tball.Text = "newton"
            Assert.Equal(1, f.lbList.Items.Count)
            ' Blank text leaves the list with no data source rather than listing every song.
            f.tball.Text = " "
            Assert.Null(f.lbList.DataSource)

            ' The title box alone finds the same two songs; adding "faith" in the category box
            ' narrows them to Grace Alone.
            f.tbTitle.Text = "grace"
            Assert.Equal(2, f.lbList.Items.Count)
            f.lbList.SelectedIndex = 1
            Assert.Equal("Scott Wesley Brown; Faith", f.lblDetails.Text)
            f.tbCategory.Text = "faith"
            Assert.Equal(1, f.lbList.Items.Count)

            ' btnAddPL closes with OK and records the choice: its index in the filtered list, its
            ' title, and SongID 3 as the string "3".
            f.btnAddPL.PerformClick()
            Assert.Equal(DialogResult.OK, f.DialogResult)
            Assert.Equal(0, f.gSelItem.itemIndex)
            Assert.Equal("Grace Alone", f.gSelItem.itemText)
            Assert.Equal("3", f.gSelItem.itemKey)
        End Using
    End Sub

    <Fact>
    Public Sub FindSong_DetailsWithoutAuthorAndCancel()
        Using f As New pmlink.FindSong(SongSet())
            f.Show()
            ' With "o" in the text box, index 1 in title order is Be Thou My Vision; with no
            ' author, its details hold only the topic.
            f.tbText.Text = "o"
            f.lbList.SelectedIndex = 1
            Assert.Equal("Worship", f.lblDetails.Text)
            ' OK_Button ends with Cancel and leaves gSelItem as Nothing.
            f.OK_Button.PerformClick()
            Assert.Equal(DialogResult.Cancel, f.DialogResult)
            Assert.Null(f.gSelItem)
        End Using
    End Sub

    <Fact>
    Public Sub FindSong_TabChangeRefiltersAfterTheAdvancedBoxesAreCleared()
        Using f As New pmlink.FindSong(SongSet())
            f.Show()
            f.tball.Text = "newton"
            ' Changing tab clears the list. After the title box is filled and emptied, going back
            ' refilters by the "newton" still in the all box.
            f.TabControl1.SelectedIndex = 1
            Assert.Null(f.lbList.DataSource)
            f.tbTitle.Text = "grace"
            f.tbTitle.Text = ""
            f.TabControl1.SelectedIndex = 0
            Assert.Equal(1, f.lbList.Items.Count)
            Assert.Equal("John Newton; Grace", f.lblDetails.Text)
        End Using
    End Sub

    <Fact>
    Public Sub CtlList_RaisesSelectionOnlyWithAnEntryAndCancelFromItsButton()
        Dim c As New pmlink.ctlList
        Dim selected As Integer = 0, cancelled As Integer = 0
        AddHandler c.ItemSelected, Sub(s, e) selected += 1
        AddHandler c.CancelSelect, Sub(s, e) cancelled += 1
        c.lbCtl.Items.Add("one")
        ' A click with no selected entry raises nothing; with entry 0 selected, it raises
        ' ItemSelected once.
        RaiseClick(c.lbCtl)
        Assert.Equal(0, selected)
        c.lbCtl.SelectedIndex = 0
        RaiseClick(c.lbCtl)
        Assert.Equal(1, selected)
        ' The cancel button raises CancelSelect, and both colour properties are passed on to that
        ' button.
        RaiseClick(c.btnCancel)
        Assert.Equal(1, cancelled)
        c.ctlBackColor = Color.Navy
        c.ctlForeColor = Color.Yellow
        Assert.Equal(Color.Navy, c.btnCancel.BackColor)
        Assert.Equal(Color.Yellow, c.btnCancel.ForeColor)
    End Sub

    <Fact>
    Public Sub GalleryHolder_AddsImageAndTextTiles()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "gallery" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(dir)
        Dim file As String = Path.Combine(dir, "abcC_xG.png")
        Using b As New Bitmap(20, 20)
            b.Save(file, Imaging.ImageFormat.Png)
        End Using
        Dim host As New FlowLayoutPanel
        Dim tips As New ToolTip
        ' The tooltip comes from the file name together with the "C" given to the constructor; the
        ' test expects "C#/G".
        Dim g As New pmlink.galleryHolder(host, 0, "C")
        ' The image tile keeps the file's full path in Tag and centres the image.
        Dim pb As PictureBox = g.addNewImg(file, tips)
        Assert.Equal("C#/G", tips.GetToolTip(pb))
        Assert.Equal(file, pb.Tag)
        Assert.Equal(PictureBoxSizeMode.CenterImage, pb.SizeMode)
        ' A text tile is a Label with the given text, and both tiles end up in the host panel.
        Dim lbl As Label = g.addNewText("ff", tips)
        Assert.Equal("ff", lbl.Text)
        Assert.Equal(2, host.Controls.Count)
    End Sub
End Class
