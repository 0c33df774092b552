Imports CytaLio

Public Class SongListTests
    Inherits CytaLioTestBase

    ''' <summary>
    ''' The form is the program's default SelectSong instance, which the started program shows as
    ''' its active MDI child.
    ''' </summary>
    Private ReadOnly frm As SelectSong

    ' Songs added to a library, then the program started on it: MDIMain shows the song list.
    Public Sub New()
        Dim db As New SongTestData
        ' The second song is in D with capo key "C", so it is stored with capo chords to be
        ' displayed.
        db.AddSong("Amazing Grace", "G", "G  D/F#  Em  C" & vbLf & "Amazing grace how sweet the sound")
        db.AddSong("Be Thou My Vision", "D", "D  G  D" & vbLf & "Be thou my vision", "C")
        ' The author contains "&", which the title label must show literally rather than as a
        ' mnemonic marker.
        db.Exec("Update Songs set Author = 'John Smyth & Jane Doe' where SongID = 2")
        ' A second title for song 1 gives three titles in the list but only two songs.
        db.Exec("Insert into SongTitles(SongID, Title) values(1, 'How Sweet the Sound')")
        Dim main As MDIMain = StartProgram(db.Folder)
        frm = CytaLio.My.MyProject.Forms.SelectSong
        Assert.Same(frm, main.ActiveMdiChild)
    End Sub

    <Fact>
    Public Sub TitlesAndFirstLinesAreListed()
        ' The titles come back in alphabetical order, with the extra title listed as its own row.
        Assert.Equal({"Amazing Grace", "Be Thou My Vision", "How Sweet the Sound"}, (From r As DataRow In frm.DSTitles.Tables(0).Rows Select CStr(r("Title"))).ToArray)
        Assert.Equal(3, frm.lbTitles.Items.Count)
        ' Switching to first lines lists one entry per song, so two, and the first is the opening
        ' lyric of Amazing Grace.
        frm.RadioButton2.Checked = True
        Assert.Equal(2, frm.lbTitles.Items.Count)
        Assert.Equal("Amazing grace how sweet the sound", frm.lbTitles.Text)
        Assert.Equal("Amazing Grace", frm.DSFirstLines.Tables(0).Rows(0)("Title"))
    End Sub

    <Fact>
    Public Sub ChoosingShowsTheSheetAndTheKeyListShowsItInAnotherKey()
        ' Entry 2 is the extra title of song 1, so the loaded song is song 1, shown under that
        ' title and cached in curSongs under the key "1".
        frm.lbTitles.SelectedIndex = 2
        Assert.Equal("How Sweet the Sound", frm.curSong.CurrentTitle)
        Assert.Contains("G  D/F#  Em  C", frm.rtbPreview.Text)
        Assert.Equal("G", frm.cbachgKey.Text)
        Assert.Same(frm.curSong, curSongs("1"))

        frm.cbachgKey.SelectedIndex = 3
        ' A is two semitones above G, so G→A, D/F#→E/G#, Em→F#m and C→D, and TransValue is 2.
        Assert.Equal("A  E/G#  F#m  D" & vbLf & "Amazing grace how sweet the sound", frm.rtbPreview.Text)
        Assert.Equal(2, frm.curSong.SongKey.TransValue)
        ' Back down to Bb: flats, from the song's own key.
        frm.cbachgKey.SelectedIndex = 2
        ' Bb is three semitones above G and is spelt with flats: D/F#→F/A, Em→Gm, C→Eb.
        Assert.StartsWith("Bb  F/A  Gm  Eb", frm.rtbPreview.Text)
    End Sub

    <Fact>
    Public Sub NextAndPreviousMoveThroughTheList()
        ' Each call moves one entry. From 0 there are two moves to reach the last entry at 2, and
        ' the third call stays there, as does the third MoveToPrev at 0.
        frm.MoveTonext(1)
        Assert.Equal("Be Thou My Vision", frm.curSong.CurrentTitle)
        Assert.Contains("Be thou my vision", frm.rtbPreview.Text)
        frm.MoveTonext(1)
        frm.MoveTonext(1)
        Assert.Equal(2, frm.lbTitles.SelectedIndex)
        frm.MoveToPrev(1)
        frm.MoveToPrev(1)
        frm.MoveToPrev(1)
        Assert.Equal(0, frm.lbTitles.SelectedIndex)
        Assert.Equal("Amazing Grace", frm.curSong.CurrentTitle)
    End Sub

    <Fact>
    Public Sub CtrlHInTheSongEditorOpensFindAndReplaceAndLeavesTheText()
        frm.btnEdit.PerformClick()
        Dim editor As SongEditor = Application.OpenForms.OfType(Of SongEditor).Single
        Dim rtb As RichTextBox = editor.pnlChords.rtbSong
        Dim text As String = rtb.Text
        rtb.Focus()
        rtb.Select(5, 0)
        Application.DoEvents()
        ' Ctrl+H in the sheet must open exactly one find/replace form without changing the text.
        TypeKey(Keys.Control Or Keys.H, 8)
        Assert.Equal(text, rtb.Text)
        Assert.Single(Application.OpenForms.OfType(Of frmReplace))
    End Sub

    <Fact>
    Public Sub ThePreviewShowsCapoChordsInTheUsersColoursUnderTheWholeTitle()
        ' The user colours are cleared in Finally so that later tests see the default colours
        ' again.
        CurrentUser.userRTFColour = New pmlink.rtfColour With {.BackColour = Color.White, .Textcol = Color.Green, .ChordCol = Color.Red}
        Try
            frm.lbTitles.SelectedIndex = 1
            ' The song is in D with capo key C, two semitones apart, so the label reads "(Capo 2)"
            ' and the preview shows C shapes: D G D → C F C.
            Assert.Equal("Be Thou My Vision - John Smyth & Jane Doe  (Capo 2)", frm.lblTitle.Text)
            Assert.False(frm.lblTitle.UseMnemonic)
            Dim rtb As RichTextBox = frm.rtbPreview
            Assert.Equal({"C  F  C", "Be thou my vision"}, rtb.Lines.Take(2))
            For Each line As Integer In {0, 1}
                ' Only the first character of each line is checked: the chord line is in the chord
                ' colour and the lyric line in the text colour.
                rtb.Select(rtb.GetFirstCharIndexFromLine(line), 1)
                Assert.Equal(If(line = 0, Color.Red, Color.Green).ToArgb, rtb.SelectionColor.ToArgb)
            Next
        Finally
            CurrentUser.userRTFColour = Nothing
        End Try
    End Sub
End Class
