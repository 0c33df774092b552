' Handles keyboard and mouse input on the full-screen song display and manages its slide-out
' playlist panel and title search box. FullScreen_KeyDown routes each key to navigation, screen,
' audio, playlist or transpose routines, and on Escape copies curPlaylist back into the SelectSong
' list before closing. DisplayPlaylist shows or hides pnlPL, either floating at the right edge or
' docked at the bottom, and moves the paging controls to suit. The tbtitles box and lbTitles list
' keep each other in step through the AutoComplete and mbPLfirst flags. Enter or a double-click
' then adds the chosen song to the playlist or shows it at once, as mbAddPL decides.
Imports System.ComponentModel
Imports WMPLib
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.IO
Imports GdPicture14
Imports Syncfusion.WinForms.Input
Imports Newtonsoft.Json
Imports System.Linq
Imports Syncfusion.Windows.Shared
Imports Syncfusion.WinForms.ListView

Partial Public Class FullScreenNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Entry point for all keys, also called by lblClock_Click with a made-up T key. Once
    ''' mbEscaping is set, every later key is ignored. While gCanvas is True, one key only clears
    ''' the flag and does nothing else.
    ''' </summary>
    Public Sub FullScreen_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs)
        If Not mbEscaping Then
            If gCanvas Then
                gCanvas = False
            Else
                Me.msOnScreen.Visible = False

                ' Several cases below read fActive.Name, so an MDI child is expected to be active
                ' whenever a key arrives here.
                Dim fActive As Form = MDIMain.ActiveMdiChild
                Dim i As Integer = 0
                ' Set before the Select Case, so keys that match no case are still marked handled.
                e.Handled = True
                Select Case e.KeyCode
                    Case Keys.Escape
                        ' Set before Close so that keys arriving while the form shuts down fail
                        ' the mbEscaping test at the top.
                        mbEscaping = True
                        e.Handled = True
                        Me.Cursor = System.Windows.Forms.Cursors.Default
                        If (fActive.Name = "SelectSong") Then
                            CType(fActive, SelectSong).fScreenLoaded = False
                            ' Rebuilds the default SelectSong instance's playlist from curPlaylist
                            ' when either list has entries. mbFirst is cleared during the rebuild
                            ' and set again afterwards.
                            If lbPlaylist.Items.Count > 0 Or SelectSong.lbPlaylist.Items.Count > 0 Then
                                SelectSong.mbFirst = False
                                SelectSong.lbPlaylist.Items.Clear()
                                If Not curPlaylist.SongList Is Nothing Then
                                    For i = 0 To curPlaylist.SongList.Count - 1
                                        SelectSong.lbPlaylist.Items.Add(curPlaylist.SongList(i).Title)
                                    Next
                                End If
                                SelectSong.mbFirst = True
                            End If
                            '
                            ' Set starting point for form
                            '
                            If pPlaylist Then
                                ' Puts the SelectSong selection back on curPlaylist.PLIndex. An
                                ' index the list can't take raises an exception, whose message is
                                ' shown.
                                Try
                                    If SelectSong.lbPlaylist.Items.Count > 0 Then
                                        SelectSong.lbPlaylist.SelectedIndex = curPlaylist.PLIndex
                                    End If
                                Catch ex As Exception
                                    MsgBox(ex.Message)
                                End Try
                            ElseIf fActive.Name = "SelectSong" Then
                                ' Outside playlist mode, SelectSong reloads its song through
                                ' setSong, and any error there is ignored.
                                CType(fActive, SelectSong).fScreenLoaded = False
                                Try
                                    CType(fActive, SelectSong).setSong()
                                Catch ex As Exception
                                End Try
                            End If
                        End If
                        ' Runs for every Escape, after any sync with SelectSong. Exit Sub stops
                        ' all further handling for this key.
                        Me.Close()
                        Exit Sub
                    Case Keys.Right, Keys.RButton '= 39 to increment
                        ArrowRight()
                        Exit Sub
                    Case Keys.Left, Keys.LButton '= 37 to decrement
                        ArrowLeft()
                        Exit Sub
                    ' KeyCode carries no modifier state, so Keys.B and Keys.W match the B and W keys with
                    ' or without Shift.
                    Case Keys.B  'b or B key
                        BlackScreen()
                        Exit Sub
                    Case Keys.W  'w or W key
                        WhiteScreen()
                        Exit Sub
                    ' T and M both go to ShowTempo.
                    Case Keys.T
                        ShowTempo()
                        Exit Sub
                    Case Keys.M
                        ShowTempo()
                        Exit Sub
                    Case Keys.A '= 65 A play/pause audio
                        'load audio if needed
                        If Not pnlPL.Visible And CurrentUser.ShowAudio Then
                            PlaySongAudio(mySong.AudioPath)
                        Else
                            If mySong.AudioPath <> "" Then
                                If Not AxWindowsMediaPlayer1 Is Nothing Then
                                    If AxWindowsMediaPlayer1.playState <> WMPLib.WMPPlayState.wmppsPlaying Then
                                        ' Play restores the volume the user last saved. Pausing,
                                        ' below, stores the player's current volume first, so a
                                        ' change made during playback carries over to the next
                                        ' play.
                                        AxWindowsMediaPlayer1.settings.volume = CurrentUser.aVolume
                                        AxWindowsMediaPlayer1.Ctlcontrols.play()
                                    Else
                                        CurrentUser.aVolume = Me.AxWindowsMediaPlayer1.settings.volume
                                        CurrentUser.saveAudioVolume()
                                        AxWindowsMediaPlayer1.Ctlcontrols.pause()
                                    End If
                                Else
                                    PlaySongAudio(mySong.AudioPath)
                                End If
                            Else
                                ' An empty AudioPath leaves at once, so focus is not moved to
                                ' btnPL.
                                Exit Sub
                            End If
                        End If
                        Me.btnPL.Focus()
                        Exit Sub

                    ' Hides every GdViewer while the panel is toggled and the pictures resized.
                    ' Afterwards each one is refitted to its viewer and shown again. btnPL_Click
                    ' runs the same sequence.
                    Case (Keys.P)
                        For Each c In Me.Controls
                            If TypeOf c Is GdViewer Then
                                pb = CType(c, GdViewer)
                                pb.Visible = False
                            End If
                        Next
                        Call DisplayPlaylist()
                        ResizePics()
                        For Each c In Me.Controls
                            If TypeOf c Is GdViewer Then
                                pb = CType(c, GdViewer)
                                pb.ZoomMode = ViewerZoomMode.ZoomModeFitToViewer
                                pb.Visible = True
                            End If
                        Next
                        Exit Sub

                    Case Keys.N
                        ShowPerfNotes()
                        Exit Sub
                    ' When PageTurnUse is 1 and SelectSong is active, Up, PageUp, Down, Space and
                    ' PageDown call MoveBack or MoveOn. Otherwise they go to ArrowUp or ArrowDown.
                    Case Keys.Up
                        If CurrentUser.PageTurnUse = 1 And fActive.Name = "SelectSong" Then
                            MoveBack()
                            Exit Sub
                        Else
                            ArrowUp()
                            Exit Sub
                        End If
                    Case Keys.Down
                        If CurrentUser.PageTurnUse = 1 And fActive.Name = "SelectSong" Then
                            MoveOn()
                            Exit Sub
                        Else
                            ArrowDown()
                            Exit Sub
                        End If
                    ' Keys.Next is the PageDown key.
                    Case Keys.Space, Keys.Next 'page down turn page down
                        e.Handled = True
                        If CurrentUser.PageTurnUse = 1 And fActive.Name = "SelectSong" Then
                            MoveOn()
                            Exit Sub
                        Else
                            ArrowDown()
                            Exit Sub
                        End If
                    Case Keys.PageUp 'page up
                        If CurrentUser.PageTurnUse = 1 And fActive.Name = "SelectSong" Then
                            MoveBack()
                            Exit Sub
                        Else
                            ArrowUp()
                            Exit Sub
                        End If
                    ' Plus acts only in the chords display with SelectSong active. In playlist
                    ' mode, startTrans handles the song when it is the current playlist entry, and
                    ' transposeDisplaySong handles any other song.
                    Case Keys.Add, Keys.Oemplus
                        If fActive.Name = "SelectSong" And intCurDisplay = imagectl.FType.chordsdisplay Then
                            If pPlaylist Then
                                If mySong.songGUID = curPlaylist.SongList(PLIndex).Details.songGUID Then
                                    startTrans(1)
                                Else
                                    transposeDisplaySong(1)
                                End If
                            Else
                                Dim frmSelectSong As SelectSong = CType(fActive, SelectSong)
                                'put up next song
                                Try
                                    frmSelectSong.setSong()
                                    frmSelectSong.DisplaySong(frmSelectSong.curSong)
                                Catch ex As Exception
                                End Try
                                ' Outside playlist mode, the key list on SelectSong steps down by
                                ' one and wraps from 0 to RowCount - 2. With 13 rows, index 0
                                ' becomes 11. mySong then takes SelectSong's curSong and is
                                ' redrawn.
                                If frmSelectSong.cbachgKey.SelectedIndex = 0 Then
                                    frmSelectSong.cbachgKey.SelectedIndex = frmSelectSong.cbachgKey.DropDownListView.RowCount - 2
                                Else
                                    frmSelectSong.cbachgKey.SelectedIndex -= 1
                                End If
                                mySong = frmSelectSong.curSong
                                frmSelectSong = Nothing
                                Call DisplaySong()
                            End If
                        End If
                    ' Minus works like plus, but with a step of -1 in playlist mode.
                    Case Keys.Subtract, Keys.OemMinus
                        If fActive.Name = "SelectSong" And intCurDisplay = imagectl.FType.chordsdisplay Then
                            If pPlaylist Then
                                If mySong.songGUID = curPlaylist.SongList(PLIndex).Details.songGUID Then
                                    startTrans(-1)
                                Else
                                    transposeDisplaySong(-1)
                                End If
                            Else
                                Dim frmSelectSong As SelectSong = CType(fActive, SelectSong)
                                'put up next song
                                Try
                                    frmSelectSong.DisplaySong(frmSelectSong.curSong)
                                Catch ex As Exception
                                End Try
                                ' Here the key index steps up by one and wraps from the last row
                                ' back to 1, not 0. With 13 rows, index 12 becomes 1.
                                If frmSelectSong.cbachgKey.SelectedIndex = (frmSelectSong.cbachgKey.DropDownListView.RowCount - 1) Then
                                    frmSelectSong.cbachgKey.SelectedIndex = 1
                                Else
                                    frmSelectSong.cbachgKey.SelectedIndex += 1
                                End If
                                mySong = frmSelectSong.curSong
                                frmSelectSong = Nothing
                                Call DisplaySong()
                            End If
                        End If
                End Select
            End If
        End If
    End Sub
    ''' <summary>
    ''' Prepares the playlist panel. It starts in add mode, copies the search source choice from
    ''' SelectSong and sets the auto-display and audio boxes from the user's settings.
    ''' </summary>
    Public Sub setupPL()
        mbEditMode = False
        mbAddPL = True
        lblClock.Text = FormatDateTime(Now, DateFormat.LongTime)

        If SelectSong.RadioButton1.Checked Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If

        If CurrentUser.AutoPL Then
            chkPLDisplay.Checked = True
        Else
            chkPLDisplay.Checked = False
        End If

        chkAudio.Checked = CurrentUser.PlayAudio
        ' Hidden, non-wrapping print controls. rtbfNotes matches rtbNotes in size and is the
        ' scratch copy chgNotesSize works in.
        Me.rtbCapo = New RichTextBoxPrintCtrl
        With rtbCapo
            .Visible = False
            .WordWrap = False
            .Width = 5000
            .Height = 2000
        End With
        rtbfNotes = New RichTextBoxPrintCtrl
        With rtbfNotes
            .Visible = False
            .WordWrap = False
            .Width = Me.rtbNotes.Width
            .Height = Me.rtbNotes.Height
        End With
        'set initial notes font size
        rtbNotes.Font = New Font(rtbNotes.Font.FontFamily, CurrentUser.nSize)
        rtbNotes.SelectionFont = New Font(rtbNotes.Font.FontFamily, CurrentUser.nSize, FontStyle.Regular)

        ' When no playlist exists, an empty one is made with FromDB False, so the loop below
        ' always has a playlist to read.
        If curPlaylist Is Nothing Then
            curPlaylist = New Playlist
            curPlaylist.FromDB = False
        End If
        ' Titles are appended to lbPlaylist without clearing it first.
        For x = 0 To curPlaylist.SongList.Count - 1
            lbPlaylist.Items.Add(curPlaylist.SongList(x).Title)
        Next

        ' Names longer than 14 characters show their first 12 plus "..". A 20-character name
        ' becomes 14 characters, while names of 13 or 14 characters are shown whole.
        If CurrentUser.currentLibrary.Length > 14 Then
            Me.TabControl1.TabPages(1).Text = Mid(CurrentUser.currentLibrary.ToString, 1, 12) & ".."
        Else
            Me.TabControl1.TabPages(1).Text = CurrentUser.currentLibrary.ToString
        End If

    End Sub
    ''' <summary>
    ''' Toggles the playlist panel. Nothing happens while the song editor is active. Unsaved note
    ''' edits are first saved on Yes. On No, the text is reset to the song's notes and edit mode
    ''' ends.
    ''' </summary>
    Public Sub DisplayPlaylist()

        'Not available to song editor
        If MDIMain.ActiveMdiChild.Name = "SongEditor" Then
            Exit Sub
        End If
        If mbEditNotes Then
            If GlobalVar.ShowMessageBox(getLangMessage("Editing notes! Do you want to save changes?"), getLangMessage("Save changes"), getLangString("Yes"), getLangString("No")) = DialogResult.Yes Then
                Call SaveNotes()
            Else
                If Not mySong Is Nothing Then
                    Me.rtbNotes.Text = mySong.Notes
                End If
                Call EditNotes(False)
            End If
        End If
        Try
            ' Hiding stops Timer1 and puts the paging button and label back at the bottom of the
            ' form.
            If pnlPL.Visible = True Then
                pnlPL.Visible = False
                btnPL.Image = My.Resources.Playlistout
                Timer1.Enabled = False
                Try
                    btnPaging.Top = Me.Height - btnPaging.Height
                    lblpaging.Top = Me.Height - lblpaging.Height - 6
                Catch ex As Exception

                End Try

            Else
                With pnlPL
                    ' Width and Height without a dot are the form's own, so the panel floats at
                    ' the right edge when PLMode is off or the form is landscape. Otherwise it is
                    ' docked at the bottom with a split running the other way.
                    If Not CurrentUser.PLMode Or (Width > Height) Then
                        .Dock = DockStyle.None
                        .Width = pw
                        Me.scPL.Orientation = System.Windows.Forms.Orientation.Horizontal
                        Dim plHeight As Integer = Me.Height - btnPL.Height - btnPaging.Height
                        'set display width assumung left aligned .Dock = DockStyle.None'
                        Dim plWidth As Integer
                        ' Taking the larger width keeps the panel inside the form: on a 1920-wide
                        ' form a 400-wide panel gets Left 1520. A panel wider than the form starts
                        ' at 0.
                        If Me.Width > .Width Then
                            plWidth = Me.Width
                        Else
                            plWidth = .Width
                        End If
                        ' On a very short form the computed height can be zero or negative, and
                        ' the panel then keeps its old height.
                        If plHeight > 0 Then .Height = plHeight
                        .Location = New Point(plWidth - .Width, btnPL.Height)

                        Try
                            btnPaging.Top = Me.Height - btnPaging.Height
                            lblpaging.Top = Me.Height - lblpaging.Height - 6
                        Catch ex As Exception

                        End Try
                        Me.scPL.SplitterDistance = Me.scPL.Height \ 2

                    Else
                        ' Docked at the bottom, the paging controls are raised by the panel height
                        ' so they stay above it.
                        .Dock = DockStyle.Bottom
                        .Height = ph
                        Me.scPL.Orientation = System.Windows.Forms.Orientation.Vertical
                        Try
                            btnPaging.Top = Me.Height - ph - btnPaging.Height
                            lblpaging.Top = Me.Height - ph - lblpaging.Height - 6
                        Catch ex As Exception

                        End Try

                        Me.scPL.SplitterDistance = Me.scPL.Width \ 2
                    End If
                    pnlPL.Visible = True
                    Timer1.Enabled = True
                    btnPL.Image = My.Resources.Playlisthide
                    If Not curPlaylist Is Nothing And lbPlaylist.Items.Count > 0 Then
                        'when reopening pl, if lbPlaylist.selectedindex is different from curplaylist index set to curplaylist index and display
                        'if mbeditmode is true and user has already selected a song from the list, don't change listindex (user may have used search button to get to a song that is not on the list or is a different version)
                        If lbPlaylist.SelectedIndex <> curPlaylist.PLIndex And Not mbFirst Then
                            lbPlaylist.SelectedIndex = curPlaylist.PLIndex
                            DisplayPLSong()
                        End If
                    Else
                        ' With no playlist entries, a listType of 0 is changed to 1. Any other
                        ' value is left alone.
                        If listType = 0 Then
                            listType = 1
                        End If
                    End If
                    ' The flat and sharp buttons show only when intCurDisplay is chordsdisplay or
                    ' an earlier FType value.
                    If intCurDisplay > imagectl.FType.chordsdisplay Then
                        tsbflat.Visible = False
                        tsbSharp.Visible = False
                    Else
                        tsbflat.Visible = True
                        tsbSharp.Visible = True
                    End If

                End With

            End If
        Catch
        End Try
        ' Focus returns to the form in both branches, even after an exception was swallowed above.
        Me.Focus()
    End Sub

    ''' <summary>
    ''' mbAddPL records the mode, and the highlighted button shows which mode is active. Enter and
    ''' double-clicks in the search controls read this flag later.
    ''' </summary>
    Private Sub btnAddPlaylist_Click(sender As Object, e As EventArgs) Handles btnAddPlaylist.Click
        mbAddPL = True
        btnAddPlaylist.BackColor = Color.SteelBlue
        btnAddPlaylist.ForeColor = Color.White
        btndisplay.BackColor = Color.LightGray
        btndisplay.ForeColor = Color.Black
        AddToPlaylist()
    End Sub

    ''' <summary>
    ''' Switches to display mode, which DisplayNowToolStripMenuItem_Click also does from the menu.
    ''' </summary>
    Private Sub btndisplay_Click(sender As Object, e As EventArgs) Handles btndisplay.Click
        mbAddPL = False
        btnAddPlaylist.BackColor = Color.LightGray
        btnAddPlaylist.ForeColor = Color.Black
        btndisplay.BackColor = Color.SteelBlue
        btndisplay.ForeColor = Color.White
        DisplayNow()
    End Sub

    ''' <summary>
    ''' Same hide, toggle, resize and reshow sequence as the P key, followed by a return of focus to
    ''' the form.
    ''' </summary>
    Private Sub btnPL_Click(sender As Object, e As EventArgs) Handles btnPL.Click
        For Each c In Me.Controls
            If TypeOf c Is GdViewer Then
                pb = CType(c, GdViewer)
                pb.Visible = False
            End If
        Next
        Call DisplayPlaylist()
        ResizePics()
        For Each c In Me.Controls
            If TypeOf c Is GdViewer Then
                pb = CType(c, GdViewer)
                pb.ZoomMode = ViewerZoomMode.ZoomModeFitToViewer
                pb.Visible = True
            End If
        Next
        Me.Focus()
    End Sub


    ''' <summary>
    ''' Both radio buttons rebind the list, since switching one raises CheckedChanged on each.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged
        setListSource()
    End Sub
    Private Sub RadioButton2_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton2.CheckedChanged
        setListSource()
    End Sub
    Private Sub setListSource()
        With lbTitles
            ' Either source lists songs keyed by SongID: RadioButton1 by title, otherwise by first
            ' line. The members come first, so the search box takes the row's text, not the row.
            If RadioButton1.Checked Then
                .DisplayMember = "Title"
                .ValueMember = "SongID"
                .DataSource = SelectSong.DSTitles.Tables(0)
            Else
                .DisplayMember = "FirstLine"
                .ValueMember = "SongID"
                .DataSource = SelectSong.DSFirstLines.Tables(0)
            End If
        End With
    End Sub
    Private Sub DisplayNowToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DisplayNowToolStripMenuItem.Click
        mbAddPL = False
        btnAddPlaylist.BackColor = Color.LightGray
        btnAddPlaylist.ForeColor = Color.Black
        btndisplay.BackColor = Color.SteelBlue
        btndisplay.ForeColor = Color.White
        DisplayNow()
    End Sub
    ''' <summary>
    ''' The font buttons act only when the notes hold some non-blank text.
    ''' </summary>
    Private Sub tbFontUp_Click(sender As Object, e As EventArgs) Handles tbFontUp.Click
        If Trim(rtbNotes.Text) <> String.Empty Then
            FontUp()
        End If
    End Sub
    Private Sub tbFontDown_Click(sender As Object, e As EventArgs) Handles tbFontDown.Click
        If Trim(rtbNotes.Text) <> String.Empty Then
            FontDown()
        End If
    End Sub
    ''' <summary>
    ''' Grows the size by 2 only when the result stays below 36: 32 becomes 34, but 34 is kept. The
    ''' new size is saved and applied.
    ''' </summary>
    Public Sub FontUp()
        Dim nSize As Single
        nSize = CurrentUser.nSize + 2
        If nSize < 36 Then
            CurrentUser.nSize = CInt(nSize)
            CurrentUser.saveNsize()
            chgNotesSize()
        End If
    End Sub
    ''' <summary>
    ''' Shrinks the size by 2 only when the result is at least 8: 9 is kept because 7 is too small.
    ''' The notes are reformatted even when the size did not change.
    ''' </summary>
    Public Sub FontDown()
        Dim nSize As Single
        nSize = CurrentUser.nSize - 2
        If nSize >= 8 Then
            CurrentUser.nSize = CInt(nSize)
            CurrentUser.saveNsize()
        End If
        chgNotesSize()
    End Sub
    ''' <summary>
    ''' Copies the notes into the hidden rtbfNotes, gives all of its text the current font family at
    ''' the new size, and copies the result back. Because FontStyle.Regular covers all the text,
    ''' bold and italic are lost. Errors, such as rtbfNotes not yet made by setupPL, are ignored.
    ''' </summary>
    Private Sub chgNotesSize()
        Try
            Me.rtbfNotes.Rtf = Me.rtbNotes.Rtf
            rtbfNotes.SelectionStart = 0
            rtbfNotes.SelectionLength = rtbfNotes.TextLength
            rtbfNotes.SelectionFont = New Font(rtbNotes.SelectionFont.FontFamily, CurrentUser.nSize, FontStyle.Regular)
            Me.rtbNotes.Rtf = rtbfNotes.SelectedRtf
        Catch
        End Try
    End Sub
    Private Sub tsbOSK2_Click(sender As Object, e As EventArgs) Handles tsmOSK.Click
        Me.msOnScreen.Visible = False
        OpenKeyboard()
    End Sub
    ''' <summary>
    ''' Starts the on-screen keyboard only when none is tracked or the tracked one has exited. An
    ''' exited process is closed first so its handle is released.
    ''' </summary>
    Public Sub OpenKeyboard()

        'On-screen keyboard - used if touch screen keyboard does not show automatically
        Dim sSystem32 As String = System.Environment.GetFolderPath(Environment.SpecialFolder.SystemX86)
        Dim startMenu As String = String.Empty
        Dim filePath As String = Path.Combine(sSystem32, "osk.exe")
        'start new process if oskProcess is not already started
        Dim wow64RedirectionDisabled As Long
        If oskProcess Is Nothing OrElse oskProcess.HasExited Then
            If Not oskProcess Is Nothing AndAlso oskProcess.HasExited Then
                oskProcess.Close()
            End If
            Try
                ' On 64-bit Windows, WOW64 file-system redirection is turned off for the launch
                ' and turned back on afterwards. If starting fails, it is restored in the handler
                ' before the warning is shown.
                If Is64bitOS() Then Wow64DisableWow64FsRedirection(wow64RedirectionDisabled)
                ' Start virtual keyboard. It's done this way because the (x86) portion of the standard path confuses 
                ' the start process, which looks for (x86)\system32...
                oskProcess = Process.Start("osk.exe")
                If Is64bitOS() Then Wow64RevertWow64FsRedirection(wow64RedirectionDisabled)
            Catch ex As Exception
                Try
                    If Is64bitOS() Then Wow64RevertWow64FsRedirection(wow64RedirectionDisabled)
                Catch ex2 As Exception
                End Try
                showWarningMessagbox(ex.Message, getLangMessage("Error"), "OK", "")
            End Try
        End If
    End Sub
    ' Returns True if and only if the application is running as a 64-bit operating system.
    Private Function Is64bitOS() As Boolean
        ' The ProgramFiles(x86) variable exists only on 64-bit Windows, so a value longer than one
        ' character counts as 64-bit.
        If Len(Environ("ProgramFiles(x86)")) > 1 Then
            Is64bitOS = True
        Else
            Is64bitOS = False
        End If
    End Function
    ''' <summary>
    ''' Ends a running keyboard, releases the handle and clears oskProcess so the next OpenKeyboard
    ''' starts a new one. Errors are ignored.
    ''' </summary>
    Private Sub CloseKeyboard()
        Try
            If Not oskProcess Is Nothing Then
                If oskProcess.HasExited = False Then
                    oskProcess.Kill()
                End If
                oskProcess.Close()
                oskProcess = Nothing
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub pbKeyboard_Click(sender As Object, e As EventArgs) Handles pbKeyboard.Click
        OpenKeyboard()
    End Sub

    Private Sub lblClock_Click(sender As Object, e As EventArgs) Handles lblClock.Click
        ' A click on the clock is handled as the T key.
        FullScreen_KeyDown(Me, New KeyEventArgs(Keys.T))
    End Sub

    Private Sub tbTitles_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbtitles.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True 'stops beep
        End If
    End Sub
    ''' <summary>
    ''' Up and Down move the lbTitles selection within its bounds and copy the title into the box.
    ''' Return acts only when there is text and a selected item.
    ''' </summary>
    Private Sub tbtitles_KeyDown(sender As Object, e As KeyEventArgs) Handles tbtitles.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                If lbTitles.SelectedIndex > 0 Then
                    lbTitles.SelectedIndex -= 1
                    SelectItem()
                End If
                Exit Sub

            Case Keys.Down
                If lbTitles.Items.Count - 1 > lbTitles.SelectedIndex Then
                    lbTitles.SelectedIndex += 1
                    SelectItem()
                End If
                Exit Sub
            Case Keys.Return
                e.Handled = True
                If Not tbtitles.Text = String.Empty AndAlso Not lbTitles.SelectedItem Is Nothing Then
                    If mbAddPL Then
                        AddToPlaylist()
                    Else
                        DisplayNow()
                    End If
                    tbtitles.Select(0, tbtitles.Text.Length)
                End If
            ' Delete and Backspace turn autocomplete off so TextChanged does not refill what was
            ' just removed. Any other key turns it back on.
            Case Keys.Delete
                AutoComplete = False
            Case Keys.Back
                AutoComplete = False
            Case Else
                AutoComplete = True
        End Select
    End Sub
    ''' <summary>
    ''' Autocomplete is off while the text is set, so TextChanged does no search. Selecting the
    ''' whole text lets the next keystroke replace it.
    ''' </summary>
    Private Sub SelectItem()
        AutoComplete = False
        tbtitles.Text = lbTitles.Text
        tbtitles.Select(0, tbtitles.Text.Length)
    End Sub

    ''' <summary>
    ''' mbPLfirst is False only while lbTitles_SelectedIndexChanged writes the text, so that write
    ''' triggers no search.
    ''' </summary>
    Private Sub tbtitles_TextChanged(sender As Object, e As EventArgs) Handles tbtitles.TextChanged
        If mbPLfirst Then
            Try
                If lbTitles.Items.Count = 0 Then
                    Exit Sub
                End If
                'Change selected lbTitles based on text in tbTitles
                If AutoComplete And Not tbtitles.Text = String.Empty Then

                    Dim findString As String
                    findString = tbtitles.Text
                    ' FindString does a prefix search that ignores case. Typing "Ama" with
                    ' "Amazing Grace" in the list fills in the full title and selects "zing
                    ' Grace", which the next letter replaces.
                    Dim i As Integer = lbTitles.FindString(tbtitles.Text.Trim)
                    If i >= 0 Then
                        AutoComplete = False
                        lbTitles.SelectedIndex = i
                        lbTitles.TopIndex = i
                        tbtitles.Text = lbTitles.Text
                        AutoComplete = True
                        tbtitles.Select(findString.Length, tbtitles.Text.Length)
                    Else
                        ' With no match, the last character is cut off. That raises TextChanged
                        ' again, which searches the shorter text: "Amx" becomes "Am" and is
                        ' searched again.
                        tbtitles.Text = Mid(tbtitles.Text, 1, tbtitles.Text.Length - 1)
                    End If
                End If
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub

    Private Sub lbtitles_DoubleClick(sender As Object, e As EventArgs) Handles lbTitles.DoubleClick
        If Not lbTitles.SelectedItem Is Nothing Then
            If mbAddPL Then
                AddToPlaylist()
            Else
                DisplayNow()
            End If
        End If
    End Sub
    ''' <summary>
    ''' An empty box just ensures the list has a selection. Otherwise the typed text is searched
    ''' again and the whole title selected. When nothing matches, the list selection is cleared.
    ''' </summary>
    Private Sub tbTitles_Click(sender As Object, e As EventArgs) Handles tbtitles.Click
        If tbtitles.Text.Trim = String.Empty Then
            If lbTitles.Items.Count > 0 Then
                If lbTitles.SelectedIndex < 0 Then
                    lbTitles.SelectedIndex = 0
                End If
            End If
        Else
            Dim i As Integer = lbTitles.FindString(tbtitles.Text.Trim)
            If i >= 0 Then
                AutoComplete = False
                lbTitles.SelectedIndex = i
                lbTitles.TopIndex = i
                tbtitles.Text = lbTitles.Text
                AutoComplete = True
                tbtitles.Select(0, tbtitles.Text.Length)
            Else
                lbTitles.SelectedIndex = -1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter in the list adds to the playlist or displays, as mbAddPL decides, but only when an
    ''' item is selected.
    ''' </summary>
    Private Sub lbTitles_KeyDown(sender As Object, e As KeyEventArgs) Handles lbTitles.KeyDown
        Select Case e.KeyCode
            Case Keys.Return
                e.Handled = True
                If lbTitles.SelectedIndex >= 0 Then
                    If mbAddPL Then
                        AddToPlaylist()
                    Else
                        DisplayNow()
                    End If
                End If
        End Select
    End Sub
    Private Sub lbTitles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbTitles.SelectedIndexChanged
        ' Clearing mbPLfirst while copying the title keeps tbtitles_TextChanged from running its
        ' search on that change.
        mbPLfirst = False
        tbtitles.Text = lbTitles.Text
        mbPLfirst = True
    End Sub
End Class
