Imports CytaLio
Imports Microsoft.Win32

Public Class FullScreenPlaylistTests
    Inherits CytaLioTestBase
    Implements IDisposable

    ''' <summary>
    ''' The one full-screen form opened by the constructor; every test drives it directly.
    ''' </summary>
    Private ReadOnly fs As FullScreenNew
    ''' <summary>
    ''' Read when the instance is built, before any test changes nSize, so Dispose can write the
    ''' value back or remove it.
    ''' </summary>
    Private ReadOnly savedSize As Object = Registry.GetValue(AppKey, "nSize", Nothing)

    ' Three songs in a new library; the song list opens the full-screen view on the first.
    Public Sub New()
        ' Only song 1 gets the notes 'Slowly', which the notes tests read back.
        Dim db As New SongTestData
        db.AddSong("Amazing Grace", "G", "G  C" & vbLf & "Amazing grace how sweet")
        db.AddSong("Be Thou My Vision", "D", "D  G" & vbLf & "Be thou my vision")
        db.AddSong("Come Thou Fount", "C", "C  F" & vbLf & "Come thou fount")
        db.Exec("Update Songs set Notes = 'Slowly' where SongID = 1")
        StartProgram(db.Folder)
        CytaLio.My.MyProject.Forms.SelectSong.btnFullScreen.PerformClick()
        ' Single fails the setup if the button opened no full-screen form or more than one.
        fs = Application.OpenForms.OfType(Of FullScreenNew).Single
        ' Fixed 1200 x 800 bounds make the panel geometry predictable: the right-docked panel is
        ' 211 wide, so its left edge is 1200 − 211 = 989.
        fs.Bounds = New Rectangle(0, 0, 1200, 800)
    End Sub

    Private Sub Key(k As Keys)
        ' Calls the form's key handler directly, without window messages or focus.
        fs.FullScreen_KeyDown(fs, New KeyEventArgs(k))
    End Sub

    Private Function Titles() As String()
        ' Every call also asserts that the panel's playlist box shows exactly the playlist's
        ' titles, in the same order.
        Assert.Equal(curPlaylist.SongList.Select(Function(p) p.Title), fs.lbPlaylist.Items.Cast(Of String))
        Return curPlaylist.SongList.Select(Function(p) p.Title).ToArray
    End Function

    <Fact>
    Public Sub PanelAddsByTitleAndFirstLineDisplaysMovesRemovesAndClears()
        Key(Keys.P)
        Assert.Equal(New Rectangle(1200 - 211, fs.btnPL.Height, 211, fs.pnlPL.Height), fs.pnlPL.Bounds)
        Assert.Equal("Amazing Grace", fs.tbtitles.Text)
        ' The label is blanked first, so the assertion proves that the timer handler writes the
        ' long-time text.
        fs.lblClock.Text = ""
        Invoke(fs, "Timer1_Tick", fs, EventArgs.Empty)
        Assert.Equal(FormatDateTime(Now, DateFormat.LongTime), fs.lblClock.Text)

        ' Type-ahead completes the title; Return adds it (add mode), by title and by first line.
        fs.TabControl1.SelectedIndex = 1
        ' "co" is completed to the full title in the box; Return then adds that song in add mode.
        fs.tbtitles.Text = "co"
        Assert.Equal("Come Thou Fount", fs.tbtitles.Text)
        Invoke(fs, "tbtitles_KeyDown", fs.tbtitles, New KeyEventArgs(Keys.Return))
        ' RadioButton2 switches matching to first lines, so "be" finds Be Thou My Vision through
        ' its lyric line. Entries keep the order in which they were added.
        fs.RadioButton2.Checked = True
        fs.tbtitles.Text = "be"
        Invoke(fs, "tbtitles_KeyDown", fs.tbtitles, New KeyEventArgs(Keys.Return))
        Assert.Equal({"Come Thou Fount", "Be Thou My Vision"}, Titles)

        ' Display mode: a double-click shows the song at once and adds nothing.
        fs.btndisplay.PerformClick()
        ' lbTitles index 2 is Come Thou Fount; the playlist count stays at 2.
        fs.lbTitles.SelectedIndex = 2
        Invoke(fs, "lbtitles_DoubleClick", fs.lbTitles, EventArgs.Empty)
        Assert.Equal("Come Thou Fount", fs.mySong.CurrentTitle)
        Assert.Equal(2, curPlaylist.SongList.Count)

        ' Moving up and down keeps each entry whole, its playlist notes too.
        curPlaylist.SongList(0).PLNotes = "Capo 2"
        ' Entry 0, Come Thou Fount, now carries notes, so they can be seen moving with it.
        fs.lbPlaylist.SelectedIndex = 1
        Invoke(fs, "lbPlaylist_Click", fs.lbPlaylist, EventArgs.Empty)
        Assert.Equal("Be Thou My Vision", fs.mySong.CurrentTitle)
        ' tsUp moves the selected entry up, and the 'Capo 2' notes travel with Come Thou Fount to
        ' index 1. MoveDown then swaps them back, and PLIndex follows the moved entry to 1.
        fs.tsUp.PerformClick()
        Assert.Equal({"Be Thou My Vision", "Come Thou Fount"}, Titles)
        Assert.Equal("Capo 2", curPlaylist.SongList(1).PLNotes)
        fs.MoveDownToolStripMenuItem.PerformClick()
        Assert.Equal({"Come Thou Fount", "Be Thou My Vision"}, Titles)
        Assert.Equal(1, curPlaylist.PLIndex)

        ' Removing shows the previous entry; clearing asks first.
        fs.tsDelete.PerformClick()
        ' Deleting entry 1 leaves one entry, selects index 0 and shows that song.
        Assert.Equal({"Come Thou Fount"}, Titles)
        Assert.Equal(0, fs.lbPlaylist.SelectedIndex)
        Assert.Equal("Come Thou Fount", fs.mySong.CurrentTitle)
        ' The first prompt is answered No, so one entry stays; the second is answered Yes, which
        ' empties the playlist.
        Using dlg As New Dialogs(DialogResult.No, DialogResult.Yes)
            fs.tsClearPlaylist.PerformClick()
            Assert.Single(Titles)
            fs.tsClearPlaylist.PerformClick()
            Assert.Empty(Titles)
            Assert.Equal("Confirm clear playlist: Are you sure you want to clear the current Playlist?", dlg.Seen(1))
        End Using

        ' Portrait: the panel goes to the bottom.
        fs.Bounds = New Rectangle(0, 0, 600, 900)
        ' At 600 x 900 the panel docks at the bottom, 300 high, and the split container turns
        ' Vertical.
        Assert.Equal(DockStyle.Bottom, fs.pnlPL.Dock)
        Assert.Equal(300, fs.pnlPL.Height)
        Assert.Equal(Orientation.Vertical, fs.scPL.Orientation)
    End Sub

    <Fact>
    Public Sub NotesWindowEditsSavesAndCancels()
        ' N opens a SongNotes window owned by fs, showing song 1's stored notes.
        Key(Keys.N)
        Dim win As SongNotes = fs.OwnedForms.OfType(Of SongNotes).Single
        Assert.True(win.Visible)
        Assert.Equal("Slowly", win.rtbNotes.Text)
        win.tsEditNotes.PerformClick()
        win.rtbNotes.Text = "Softly"
        ' Save writes to the Songs table and to the cached Song under key "1". A later cancelled
        ' edit restores the saved text and makes the box read-only again.
        win.tsSave.PerformClick()
        Assert.Equal("Softly", Sql("Select Notes from Songs where SongID = 1"))
        Assert.Equal("Softly", CType(curSongs("1"), Song).Notes)
        win.tsEditNotes.PerformClick()
        win.rtbNotes.Text = "Loudly"
        win.tsCancelEdit.PerformClick()
        Assert.Equal("Softly", win.rtbNotes.Text)
        Assert.True(win.rtbNotes.ReadOnly)
        ' A second N hides the window rather than opening another.
        Key(Keys.N)
        Assert.False(win.Visible)
        ' The panel's notes follow the save.
        Key(Keys.P)
        Assert.Equal("Softly", fs.rtbNotes.Text)
    End Sub

    <Fact>
    Public Sub PanelNotesEditFontSizeAndPlaylistNotes()
        Key(Keys.P)
        ' An edit saved in the panel reaches both the database and the shown song's Notes.
        fs.tsEditNotes.PerformClick()
        Assert.False(fs.rtbNotes.ReadOnly)
        fs.rtbNotes.Text = "Gently"
        fs.tsSave.PerformClick()
        Assert.Equal("Gently", Sql("Select Notes from Songs where SongID = 1"))
        Assert.Equal("Gently", fs.mySong.Notes)

        CurrentUser.nSize = 12
        ' From 12 the up button gives 14, which is stored in the registry as the string "14" and
        ' applied to the notes font. The down button returns CurrentUser.nSize to 12.
        fs.tbFontUp.PerformClick()
        Assert.Equal("14", Registry.GetValue(AppKey, "nSize", Nothing))
        Assert.Equal(14.0F, fs.rtbNotes.SelectionFont.Size)
        fs.tbFontDown.PerformClick()
        Assert.Equal(12, CurrentUser.nSize)

        ' Inside the playlist N opens the entry's notes; OK keeps them in the entry.
        fs.TabControl1.SelectedIndex = 1
        ' btnAddPlaylist adds the current song, and clicking the entry makes N edit that playlist
        ' entry.
        fs.btnAddPlaylist.PerformClick()
        fs.lbPlaylist.SelectedIndex = 0
        Invoke(fs, "lbPlaylist_Click", fs.lbPlaylist, EventArgs.Empty)
        Key(Keys.P)
        ' The helper must start before Key(N) because EditPLNotes is modal: Key does not return
        ' until the dialog closes. Meanwhile the helper's timer ticks inside the dialog's message
        ' loop, checks it, fills it in and clicks OK.
        Using New WhenShown(Of EditPLNotes)(Sub(d)
                                                Assert.Equal("Gently", d.rtbSongNotes.Text)
                                                d.rtbPLNotes.Text = "In D tonight"
                                                d.btnOK.PerformClick()
                                            End Sub)
            Key(Keys.N)
        End Using
        ' OK stores the text in the entry's PLNotes and the panel shows it, while the song's own
        ' notes in the database stay 'Gently'.
        Assert.Equal("In D tonight", curPlaylist.SongList(0).PLNotes)
        Assert.Equal("In D tonight", fs.rtbNotes.Text)
        Assert.Equal("Gently", Sql("Select Notes from Songs where SongID = 1"))
    End Sub

    Public Shadows Sub Dispose() Implements IDisposable.Dispose
        ' If the value did not exist before the tests, nSize is deleted; the False argument avoids
        ' an error when it is already gone. Otherwise the saved value is written back before the
        ' base Dispose runs.
        If savedSize Is Nothing Then
            Registry.CurrentUser.OpenSubKey("SOFTWARE\VeldaRa 5", True).DeleteValue("nSize", False)
        Else
            Registry.SetValue(AppKey, "nSize", savedSize)
        End If
        MyBase.Dispose()
    End Sub
End Class

''' <summary>Acts on the first form of type T shown while it lives (a modal dialog, say).</summary>
Friend Class WhenShown(Of T As Form)
    Implements IDisposable

    ''' <summary>
    ''' Run once, on the first visible form of type T.
    ''' </summary>
    Private ReadOnly act As Action(Of T)
    ''' <summary>
    ''' A Windows Forms timer ticks only while a message loop runs on this thread, such as the loop
    ''' of a modal dialog the test is waiting on.
    ''' </summary>
    Private WithEvents tmr As New Timer With {.Interval = 50}

    Public Sub New(act As Action(Of T))
        Me.act = act
        tmr.Start()
    End Sub

    Private Sub tmr_Tick(sender As Object, e As EventArgs) Handles tmr.Tick
        Dim f As T = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(x) x.Visible)
        If f Is Nothing Then Exit Sub
        ' The timer is stopped before act runs, so act is called at most once even if it pumps
        ' messages itself.
        tmr.Stop()
        act(f)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' If no matching form appeared before disposal, act never runs.
        tmr.Dispose()
    End Sub
End Class
