Imports System.Reflection
Imports CytaLio
Imports Microsoft.Win32
Imports WMPLib

''' <summary>
''' The full-screen view opened from the song list: audio, tempo, black and white screens, the
''' on-screen keyboard, the help page, Escape and resizing.
''' </summary>
Public Class FullScreenMiscTests
    Inherits CytaLioTestBase
    Implements IDisposable

    ''' <summary>
    ''' Registry values the view writes, read here and put back in Dispose after the forms are
    ''' closed.
    ''' </summary>
    Private Shared ReadOnly Kept As String() = {"aVolume", "AutoPL", "PlayAudio"}
    Private ReadOnly saved As New Dictionary(Of String, Object)
    ''' <summary>
    ''' Kept because the constructor replaces PATH, which Dispose restores.
    ''' </summary>
    Private ReadOnly savedPath As String = Environment.GetEnvironmentVariable("PATH")
    ''' <summary>
    ''' The CurrentUser settings the tests change, read when the instance is made and written back
    ''' in Dispose in this same order.
    ''' </summary>
    Private ReadOnly savedUser() As Object = {CurrentUser.aVolume, CurrentUser.AutoPL, CurrentUser.PlayAudio, CurrentUser.AutoTempo, CurrentUser.FSpps}
    Private ReadOnly frm As SelectSong
    Private fs As FullScreenNew

    Public Sub New()
        For Each n As String In Kept
            saved(n) = Registry.GetValue(AppKey, n, Nothing)
        Next
        ' Song 1 has three pages, tempo 90 and two chord pages a screen; song 2 has one page.
        Dim db As New SongTestData
        db.AddSong("Amazing Grace", "G", "G  D" & vbLf & "Amazing grace" & vbLf & "<Page Break>" & vbLf & "C  G" & vbLf & "That saved" & vbLf & "<Page Break>" & vbLf & "D" & vbLf & "I once was lost")
        db.AddSong("Be Thou My Vision", "D", "D  G" & vbLf & "Be thou my vision")
        db.Exec("Update Songs set Tempo = 90, ppsChords = 2 where SongID = 1")
        StartProgram(db.Folder)
        frm = CytaLio.My.MyProject.Forms.SelectSong
        ' No browser and no on-screen keyboard to start.
        Environment.SetEnvironmentVariable("PATH", DataFolder)
    End Sub

    ' Opens the view on the song of the title row given, else on the playlist entry chosen.
    Private Sub Open(Optional ByVal intRow As Integer = -1)
        ' With the default of -1 the title list is left alone, so the view opens on the chosen
        ' playlist entry; showFullScreen is called directly rather than through the button.
        If intRow >= 0 Then frm.lbTitles.SelectedIndex = intRow
        frm.showFullScreen()
        fs = Application.OpenForms.OfType(Of FullScreenNew).Single
    End Sub

    Private Sub Key(ByVal k As Keys)
        Invoke(fs, "OnKeyDown", New KeyEventArgs(k))
        Invoke(fs, "OnKeyUp", New KeyEventArgs(k))
    End Sub

    ' Runs act; each modal form that shows meanwhile (message boxes are left to Dialogs) is given to
    ' answer until answer returns True. Returns "type colour" of each.
    Private Shared Function Modal(ByVal act As Action, ByVal answer As Func(Of Form, Boolean)) As List(Of String)
        ' seen keeps each modal form in the order it first showed, for the result; done holds
        ' forms already answered, so a form that is still closing is not handed to answer again.
        Dim seen As New List(Of Form)
        Dim done As New List(Of Form)
        Using t As New Timer With {.Interval = 50}
            AddHandler t.Tick, Sub()
                                   ' The timer ticks on the UI thread while act is blocked in a
                                   ' modal loop. While any message box is up the tick does
                                   ' nothing, leaving it to a Dialogs instance.
                                   Dim open As List(Of Form) = Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal And f.Visible And Not done.Contains(f)).ToList
                                   If open.Any(Function(f) f.GetType.Name = "MessageBoxForm") Then Exit Sub
                                   For Each f As Form In open
                                       If Not seen.Contains(f) Then seen.Add(f)
                                       If answer(f) Then done.Add(f)
                                   Next
                               End Sub
            t.Start()
            act()
        End Using
        ' Each entry is the form's type name and back colour name, for example "frmCanvas Black".
        Return seen.Select(Function(f) f.GetType.Name & " " & f.BackColor.Name).ToList
    End Function

    Private Shared Function Act(ByVal f As Form, ByVal method As String, ParamArray args() As Object) As Boolean
        ' Calls the named method on the modal form by reflection and reports it answered at once.
        Invoke(f, method, args)
        Return True
    End Function

    ' Answers a file dialog with the file given.
    Private Shared Function Choose(ByVal f As Form, ByVal strFile As String) As Boolean
        ' The dialog form's private owner field holds the FileDialog. Its private file name box is
        ' filled in and its open/save button is clicked, as a user would do.
        Dim dlg As Object = f.GetType.GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
        Dim flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        CType(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(dlg), ComboBox).Text = strFile
        CType(GetType(FileDialog).GetField("openSaveButton", flags).GetValue(dlg), Button).PerformClick()
        Return True
    End Function

    <Fact>
    Public Sub AudioIsAttachedPlayedAndPausedAndItsVolumeKept()
        ' Dialogs answers any message box, and the test ends by asserting that none showed.
        Using d As New Dialogs
            Open(1)
            fs.DisplayPlaylist()
            Dim wav As String = IO.Path.Combine(DataFolder, "vision.wav")
            IO.File.WriteAllText(wav, "RIFF")
            ' Clicking the audio link must show exactly one modal form, the file dialog, which is
            ' answered with the wav; its full path is then stored on song 2.
            Assert.Single(Modal(Sub() Invoke(fs.llAudio, "OnClick", EventArgs.Empty), Function(f) Choose(f, wav)))
            Assert.Equal(wav, Sql("Select AudioPath from Songs where SongID = 2"))
            ' With the playlist panel shown, A toggles the panel's own player between playing and
            ' paused. The menu item resumes it, and the volume of 30 set while it was playing is
            ' kept.
            Key(Keys.A)
            Assert.Equal(WMPPlayState.wmppsPlaying, fs.AxWindowsMediaPlayer1.playState)
            fs.AxWindowsMediaPlayer1.settings.volume = 30
            Key(Keys.A)
            Assert.Equal(WMPPlayState.wmppsPaused, fs.AxWindowsMediaPlayer1.playState)
            Invoke(fs, "mnuAudio_Click", fs, EventArgs.Empty)
            Assert.Equal(WMPPlayState.wmppsPlaying, fs.AxWindowsMediaPlayer1.playState)
            Assert.Equal(30, fs.AxWindowsMediaPlayer1.settings.volume)
            fs.AxWindowsMediaPlayer1.settings.volume = 40
            ' Panel hidden: A and the menu go to the shared player.
            fs.DisplayPlaylist()
            Key(Keys.A)
            ' With the panel hidden, A loads the song's audio into the shared player and starts
            ' it, and the menu item then pauses it.
            Assert.Equal(wav, WMediaPlayer.URL)
            Assert.Equal(WMPPlayState.wmppsPlaying, WMediaPlayer.playState)
            Invoke(fs, "mnuAudio_Click", fs, EventArgs.Empty)
            Assert.Equal(WMPPlayState.wmppsPaused, WMediaPlayer.playState)
            fs.Close()
            ' Closing the view stores the last volume set, 40, in the registry as text.
            Assert.Equal("40", Registry.GetValue(AppKey, "aVolume", ""))
            ' The file attached is found again by its full path.
            Open(1)
            ' Reopening on song 2 must load the stored path straight into the panel's player.
            Assert.Equal(wav, fs.AxWindowsMediaPlayer1.URL)
            Assert.Empty(d.Seen)
        End Using
    End Sub

    <Fact>
    Public Sub TempoScreensKeyboardAndHelpPage()
        Open(0)
        ' T opens the Tempo form showing the song's tempo of 90; after M no Tempo form is open.
        Key(Keys.T)
        Dim tmp As Tempo = Application.OpenForms.OfType(Of Tempo).Single
        Assert.Equal("90", tmp.lblTempo.Text)
        Assert.Equal(Color.Crimson, tmp.pnlBeat.BackColor)
        Key(Keys.M)
        Assert.Empty(Application.OpenForms.OfType(Of Tempo))
        fs.DisplayPlaylist()
        ' Clicking the panel's clock opens Tempo again. With AutoTempo on, showing the song again
        ' leaves that form visible.
        Invoke(fs.lblClock, "OnClick", EventArgs.Empty)
        Assert.Single(Application.OpenForms.OfType(Of Tempo))
        CurrentUser.AutoTempo = True
        fs.DisplaySong()
        Assert.True(Application.OpenForms.OfType(Of Tempo).Single.Visible)

        ' A key closes the black screen; the release of that key does nothing more.
        Assert.Equal({"frmCanvas Black"}, Modal(Sub() Key(Keys.B), Function(f) Act(f, "OnKeyDown", New KeyEventArgs(Keys.W))))
        ' gCanvas stays True after the black screen closes, until the view itself gets the KeyUp
        ' of W; that KeyUp clears it without opening another screen.
        Assert.True(gCanvas)
        Assert.Empty(Modal(Sub() Invoke(fs, "OnKeyUp", New KeyEventArgs(Keys.W)), Function(f) True))
        Assert.False(gCanvas)
        ' The white screen from the menu closes on a mouse click and leaves gCanvas False.
        Assert.Equal({"frmCanvas White"}, Modal(Sub() Invoke(fs, "mnuWhite_Click", fs, EventArgs.Empty), Function(f) Act(f, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))))
        Assert.False(gCanvas)

        Using d As New Dialogs
            ' PATH now points at the data folder, so starting the on-screen keyboard fails and
            ' shows a single error box.
            Invoke(fs.pbKeyboard, "OnClick", EventArgs.Empty)
            Assert.StartsWith("Error: ", d.Seen.Single)
            ' Under the window manager the error box may still be the active form: Close waits for it.
            Assert.Equal({"PMPro Control"}, Modal(Sub() Invoke(fs.btnPaging, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)), Function(f) d.Seen.Count > 1 AndAlso Act(f, "Close") AndAlso Not f.Visible))
            ' The paging button shows one modal form, which is closed only after a second message
            ' box is seen; that box's text names the page-navigation help.
            Assert.Contains("Help-video-Page-navigation", d.Seen(1))
        End Using
    End Sub

    <Fact>
    Public Sub EscapeGoesBackToTheSongListWithItsPlaylistAndRecordsUsage()
        ' Both songs are added to the playlist and its second entry is chosen; the view then
        ' switches to entry 0 itself.
        For i As Integer = 0 To 1
            frm.lbTitles.SelectedIndex = i
            frm.btnAddPL.PerformClick()
        Next
        frm.lbPlaylist.SelectedIndex = 1
        Open()
        fs.PLIndex = 0
        fs.getPLSong()
        fs.chkPLDisplay.Checked = True
        fs.chkAudio.Checked = True
        ' Escape must dispose the view and clear fScreenLoaded, and the list must keep the
        ' playlist with entry 0 selected. Both songs must be counted under usage type 0, and both
        ' checkboxes must be saved as AutoPL and PlayAudio.
        Key(Keys.Escape)
        Assert.True(fs.IsDisposed)
        Assert.False(frm.fScreenLoaded)
        Assert.Equal({"Amazing Grace", "Be Thou My Vision"}, frm.lbPlaylist.Items.Cast(Of String))
        Assert.Equal(0, frm.lbPlaylist.SelectedIndex)
        Assert.Equal(2L, CLng(Sql("Select count(distinct SongID) from SongUsage where UsageType = 0")))
        Assert.Equal("True", Registry.GetValue(AppKey, "AutoPL", ""))
        Assert.Equal("True", Registry.GetValue(AppKey, "PlayAudio", ""))

        ' A playlist cleared in the view is cleared in the song list too.
        Open(0)
        ' Yes answers the confirmation that clearing the playlist asks for.
        Using d As New Dialogs(DialogResult.Yes)
            Invoke(fs, "tsClearPlaylist_Click", fs, EventArgs.Empty)
        End Using
        Key(Keys.Escape)
        Assert.Empty(frm.lbPlaylist.Items)
    End Sub

    <Fact>
    Public Sub ResizeLaysOutTheViewersAndThePanelAgain()
        ' With FSpps 0 the window shape decides the layout. A tall 600x800 window gets one viewer
        ' with the panel docked below it, a wide 1280x800 one gets two viewers with the panel
        ' undocked to their right, and FSpps 1 gives one viewer even when wide.
        CurrentUser.FSpps = 0
        Open(0)
        fs.DisplayPlaylist()
        fs.Size = New Size(600, 800)
        Assert.Single(Viewers)
        Assert.Equal(DockStyle.Bottom, fs.pnlPL.Dock)
        Assert.True(Viewers(0).Bottom <= fs.pnlPL.Top)
        fs.Size = New Size(1280, 800)
        Assert.Equal(2, Viewers.Count)
        Assert.True(fs.pnlPL.Visible And fs.pnlPL.Dock = DockStyle.None)
        Assert.True(Viewers.Max(Function(v) v.Right) <= fs.pnlPL.Left)
        CurrentUser.FSpps = 1
        fs.Size = New Size(1270, 800)
        Assert.Single(Viewers)
    End Sub

    Private Function Viewers() As List(Of GdPicture14.GdViewer)
        Return fs.Controls.OfType(Of GdPicture14.GdViewer).ToList
    End Function

    Public Shadows Sub Dispose() Implements IDisposable.Dispose
        ' PATH and the user settings go back first. The shared player is dropped before the base
        ' closes the forms, and the registry is restored afterwards so values written during
        ' closing are overwritten.
        Environment.SetEnvironmentVariable("PATH", savedPath)
        With CurrentUser
            .aVolume = CInt(savedUser(0))
            .AutoPL = CBool(savedUser(1))
            .PlayAudio = CBool(savedUser(2))
            .AutoTempo = CBool(savedUser(3))
            .FSpps = CInt(savedUser(4))
        End With
        WMediaPlayer = Nothing
        MyBase.Dispose()
        Using k As RegistryKey = Registry.CurrentUser.CreateSubKey("SOFTWARE\VeldaRa 5")
            For Each n As String In Kept
                If saved(n) Is Nothing Then k.DeleteValue(n, False) Else k.SetValue(n, saved(n))
            Next
        End Using
    End Sub
End Class
