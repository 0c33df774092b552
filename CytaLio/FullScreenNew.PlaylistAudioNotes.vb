' Shows the song picked in the title list, builds and reorders a playlist, attaches and plays
' audio, edits song notes, and lays out the image viewers. A selection in lbTitles goes through
' setCurSong, which takes curSong from the curSongs collection or builds and caches it when the
' lookup fails. DisplayNow then hands it to mySong for display, while AddToPlaylist wraps it in a
' PLSong appended to curPlaylist. The code treats lbPlaylist items and curPlaylist.SongList as
' matching by index, so adding, moving and removing update both. Audio and notes changes are
' written to the Songs table first and copied into mySong and the cached Song only after that
' succeeds; ResizePics, MoveOn and MoveBack branch on intCurDisplay.
Imports GdPicture14
Imports VistaDB.Provider

Partial Public Class FullScreenNew
    Inherits System.Windows.Forms.Form

#Region "Show Me"

    ''' <summary>
    ''' Exits quietly when no title can be selected or when setCurSong reports an error through
    ''' songError; otherwise it shows the song and sets mbDisplayNow.
    ''' </summary>
    Private Sub DisplayNow()
        Dim songError As String = ""
        Try
            ' With titles present but none selected, the first title is chosen; with an empty list
            ' the next check exits.
            If lbTitles.SelectedIndex < 0 And lbTitles.Items.Count > 0 Then lbTitles.SelectedIndex = 0
            If lbTitles.SelectedIndex >= 0 Then
                ' mbPlaylist is False only while setCurSong runs and is set back to True
                ' afterwards; when it starts False it is left untouched.
                If SelectSong.mbPlaylist Then
                    'move on to select the next song on the list
                    SelectSong.mbPlaylist = False
                    setCurSong(songError)
                    SelectSong.mbPlaylist = True
                Else
                    setCurSong(songError)
                End If


            Else
                Exit Sub
            End If


            If songError <> "" Then
                Exit Sub
            Else


                ' DisplayPLSong sets listType to 0 for playlist songs; here 1 is set only when the
                ' playlist is empty, and otherwise the playlist selection is cleared so no entry
                ' looks current.
                If lbPlaylist.Items.Count = 0 Then
                    listType = 1
                Else
                    lbPlaylist.ClearSelected()
                End If

                mySong = curSong
                ' Clearing ChordLines makes DisplayChords rebuild them with getChordLines for this
                ' song.
                mySong.ChordLines = Nothing
                If curSong.DisplayCapoChords = True Then
                    ' Capo chords are built only when capo display is on, none are cached yet and
                    ' the chords view is current; the result is kept in CapoDisplayText for later
                    ' displays.
                    If curSong.CapoDisplayText Is Nothing And curSong.curDisplay = imagectl.FType.chordsdisplay Then

                        rtbCapo.Rtf = curSong.DisplayText
                        ' An empty text gives no lines, so CapoDisplayText stays Nothing and a
                        ' later call tries again.
                        If rtbCapo.Lines.Count > 0 Then
                            curSong.CapoKey.keyEuro = curSong.sLanguage
                            curSong.CapoKey.setKeyCol(curSong.CapoKey.TransposeKey)
                            Call CreateCapoChords(rtbCapo, curSong, curSong.CapoKey)
                            curSong.CapoDisplayText = rtbCapo.Rtf
                        End If
                    End If
                End If
                DisplaySong()

                ' tsEditNotes_Click uses this flag to edit notes directly instead of calling
                ' DisplayPLNotes.
                mbDisplayNow = True
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' Reached after an exception message too, so focus always returns to btnPL.
        btnPL.Focus()
    End Sub


    ''' <summary>
    ''' Picks the data row by list index from the titles table when RadioButton1 is checked, or the
    ''' first-lines table otherwise, then looks up the Song keyed by the SongID text; songError is
    ''' ByRef so callers can stop on failure.
    ''' </summary>
    Private Sub setCurSong(ByRef songError As String)
        Try
            If RadioButton1.Checked = True Then
                ' The row index is lbTitles.SelectedIndex, so the list items must be in the same
                ' order as the table rows.
                curRow = SelectSong.DSTitles.Tables(0).Rows(lbTitles.SelectedIndex)
            Else
                curRow = SelectSong.DSFirstLines.Tables(0).Rows(lbTitles.SelectedIndex)
            End If
            curSong = CType(CytaLio.curSongs.Item(CStr(curRow.Item("SongID"))), Song)
            curSong.CurrentTitle = Trim(curRow.Item("Title").ToString())
        Catch ex As Exception
            ' Reached when any step above throws, such as a SongID not yet held in curSongs; the
            ' song is then loaded and rendered from scratch.
            curSong = New Song
            Try
                curSong.CurrentTitle = Trim(curRow.Item("Title").ToString())

                setThisSong(curSong, CInt(curRow.Item("SongID")))

                With curSong

                    ' rtbhidden serves as a working editor: SongFile is loaded, recoloured and
                    ' given its info block before its RTF becomes DisplayText.
                    rtbhidden.Rtf = .SongFile
                    setColour(rtbhidden, curSong)
                    AddInfotoDisplay(rtbhidden, curSong)
                    .DisplayText = rtbhidden.Rtf
                    ' Lyrics are taken from the song text only when no separate lyrics file is
                    ' set; empty text gives empty lyrics.
                    If .LyricsFile = "" Then .Lyrics = If(rtbhidden.Text <> "", ExtractLyrics(rtbhidden, curSong), "")
                End With
                Try
                    ' A key already present makes Add throw, and the empty Catch lets the song be
                    ' shown anyway.
                    curSongs.Add(curSong, CStr(curSong.SongID))
                Catch ex1 As Exception
                Finally

                End Try

            Catch ex2 As Exception
                ' Only failures while building the new song reach songError, and its message makes
                ' DisplayNow and AddToPlaylist exit.
                songError = ex2.Message
            Finally

            End Try

        End Try

    End Sub

    ''' <summary>
    ''' TabControl1_SelectedIndexChanged and TabControl1_LostFocus also set mbEditMode, so the last
    ''' event wins.
    ''' </summary>
    Private Sub TabPage2_GotFocus(sender As Object, e As EventArgs) Handles TabPage2.GotFocus
        mbEditMode = True
    End Sub

#End Region
#Region "Playlists"

    ''' <summary>
    ''' Creates curPlaylist on first use, loads the selected title with setCurSong, copies its
    ''' display settings into a new PLSong and appends it to both lists.
    ''' </summary>
    Private Sub AddToPlaylist()
        Dim songError As String = ""
        If curPlaylist Is Nothing Then
            curPlaylist = New Playlist
        End If
        Try
            If lbTitles.SelectedIndex >= 0 Then
                setCurSong(songError)
            Else
                Exit Sub
            End If

            If songError <> "" Then
                Exit Sub
            Else

                ' The entry starts with the song's current font size, display text, transposition
                ' value and view, and its default and current views start equal.
                curPLSong = New PLSong

                With curPLSong
                    .Details = curSong
                    .PLFsize = curSong.DisplayFsize
                    .PLDisplayText = curSong.DisplayText
                    .PLTransVal = curSong.SongKey.TransValue
                    .PLdefaultDisplay = curSong.curDisplay
                    .PLcurDisplay = curSong.curDisplay
                    .Title = curSong.CurrentTitle
                    .PLNotes = curSong.Notes
                End With

                ' Both lists are appended together so index n in SongList matches item n in
                ' lbPlaylist, which the move and remove methods rely on.
                curPlaylist.SongList.Add(curPLSong)
                lbPlaylist.Items.Add(curPLSong.Title)
            End If

        Catch ex As Exception
            ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "Ok", "")
        End Try
        Me.Focus()
    End Sub

    ''' <summary>
    ''' Flat and sharp buttons pass a minus or plus key press to FullScreen_KeyDown, so they act the
    ''' same as those keys.
    ''' </summary>
    Private Sub tsbflat_Click(sender As Object, e As EventArgs) Handles tsbflat.Click
        FullScreen_KeyDown(sender, New System.Windows.Forms.KeyEventArgs(Keys.Subtract))
    End Sub
    Private Sub tsbSharp_Click(sender As Object, e As EventArgs) Handles tsbSharp.Click
        FullScreen_KeyDown(sender, New System.Windows.Forms.KeyEventArgs(Keys.Add))
    End Sub

    ''' <summary>
    ''' The list is disabled while the song loads so further clicks cannot start a second load, and
    ''' it is enabled again on success and on failure.
    ''' </summary>
    Private Sub lbPlaylist_Click(sender As Object, e As EventArgs) Handles lbPlaylist.Click
        Try
            lbPlaylist.Enabled = False

            DisplayPLSong()

            lbPlaylist.Enabled = True

        Catch ex As Exception
            ' A failed load says why and leaves the list usable again.
            lbPlaylist.Enabled = True
            MsgBox(ex.Message, vbExclamation, LanguageStrings.getLangMessage("Error"))
        End Try
        btnPL.Focus()
    End Sub

    ''' <summary>
    ''' Does nothing without a selection; otherwise listType 0 marks a playlist song and PLIndex
    ''' gives getPLSong the position to load.
    ''' </summary>
    Private Sub DisplayPLSong()
        If lbPlaylist.SelectedIndex >= 0 Then
            listType = 0
            PLIndex = lbPlaylist.SelectedIndex

            getPLSong()
        End If
    End Sub

    ''' <summary>
    ''' Sets mbAddPL and swaps button colours so the add button shows as active before the song is
    ''' added.
    ''' </summary>
    Private Sub nmuPlaylistAdd_Click(sender As Object, e As EventArgs) Handles nmuPlaylistAdd.Click
        mbAddPL = True
        btnAddPlaylist.BackColor = Color.SteelBlue
        btnAddPlaylist.ForeColor = Color.White
        btndisplay.BackColor = Color.LightGray
        btndisplay.ForeColor = Color.Black
        AddToPlaylist()
    End Sub

    ''' <summary>
    ''' The last entry cannot move down; any exception leaves the list as it is with no message.
    ''' </summary>
    Private Sub MovePlaylistDown()
        If lbPlaylist.SelectedIndex >= 0 Then
            Dim indx As Integer = lbPlaylist.SelectedIndex
            If indx < lbPlaylist.Items.Count - 1 Then
                Try


                    curPLSong = curPlaylist.SongList(indx)


                    MovePLDown(lbPlaylist, curPLSong)

                    ' mbPLfirst is False only while the item text is replaced and is set back to
                    ' True right after.
                    mbPLfirst = False
                    lbPlaylist.Items(indx) = curPlaylist.SongList(indx).Title
                    mbPLfirst = True
                    ' Example: with three entries and index 1 selected, the entry ends at 2 and
                    ' the selection, curPlaylist.PLIndex and PLIndex all become 2.
                    lbPlaylist.SetSelected(indx + 1, True)
                    curPlaylist.PLIndex = indx + 1
                    PLIndex = indx + 1

                Catch ex As Exception

                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Swaps the selected entry with the one above it; index 0 has nothing above and is left alone.
    ''' </summary>
    Private Sub MovePLUp()
        If lbPlaylist.SelectedIndex > 0 Then
            Dim indx As Integer
            Try
                indx = lbPlaylist.SelectedIndex
                Dim topPLSong As New PLSong
                topPLSong = curPlaylist.SongList(indx - 1)


                ' A fresh entry is built from the upper song field by field, including its capo
                ' key and its playlist notes.
                Dim topPLSongCopy As New PLSong

                With topPLSongCopy
                    ' Eurokey comes from the song's language, not from the upper entry's own
                    ' Eurokey.
                    .Eurokey = topPLSong.Details.sLanguage
                    .Details = topPLSong.Details
                    .PLFsize = topPLSong.PLFsize
                    .PLDisplayText = topPLSong.PLDisplayText
                    .PLTransVal = topPLSong.PLTransVal
                    .Title = topPLSong.Title
                    .PLDisplayMusic = topPLSong.PLDisplayMusic
                    .PLDisplayBoth = topPLSong.PLDisplayBoth
                    .PLdefaultDisplay = topPLSong.PLdefaultDisplay
                    .PLcurDisplay = topPLSong.PLcurDisplay
                    .PLCapoKey.CurrentKey = topPLSong.PLCapoKey.CurrentKey
                    .PLCapoKey.TransposeKey = topPLSong.PLCapoKey.TransposeKey
                    ' After both capo keys are copied, setflat and chgFlat are run on the copy's
                    ' transpose key.
                    .PLCapoKey.setflat(.PLCapoKey.TransposeKey)
                    .PLCapoKey.chgFlat(.PLCapoKey.TransposeKey)
                    .PLDisplayCapoChords = topPLSong.PLDisplayCapoChords
                    .PLCapoDisplayText = topPLSong.PLCapoDisplayText
                    .PLNotes = topPLSong.PLNotes

                End With

                ' The selected entry is written to indx - 1 first, then the copy fills indx; with
                ' A, B, C and C selected, the order becomes A, C, B.
                curPLSong = curPlaylist.SongList(indx)
                curPlaylist.SongList(indx - 1) = curPLSong
                lbPlaylist.Items(indx - 1) = curPLSong.Title

                curPlaylist.SongList(indx) = topPLSongCopy

                ' As in MovePlaylistDown, mbPLfirst is False only while this item text changes.
                mbPLfirst = False
                lbPlaylist.Items(indx) = topPLSongCopy.Title
                mbPLfirst = True
                ' Selection, curPlaylist.PLIndex and PLIndex all follow the moved entry to indx -
                ' 1.
                lbPlaylist.SetSelected(indx - 1, True)
                curPlaylist.PLIndex = indx - 1
                PLIndex = indx - 1
            Catch ex As Exception
                MsgBox(ex.Message, vbExclamation, LanguageStrings.getLangMessage("Error"))
            End Try
        End If
    End Sub

    Private Sub tsDown_Click(sender As Object, e As EventArgs) Handles tsDown.Click
        MovePlaylistDown()
    End Sub

    Private Sub tsUp_Click(sender As Object, e As EventArgs) Handles tsUp.Click
        MovePLUp()
    End Sub

    Private Sub tsDelete_Click(sender As Object, e As EventArgs) Handles tsDelete.Click
        RemovefromPlaylist()

    End Sub

    ''' <summary>
    ''' Removes the selected entry from both lists at the same index, then selects and shows a
    ''' neighbour; an empty list afterwards shows nothing.
    ''' </summary>
    Private Sub RemovefromPlaylist()
        If lbPlaylist.SelectedItem IsNot Nothing Then
            Dim indx As Integer = lbPlaylist.SelectedIndex
            If curPlaylist IsNot Nothing Then
                curPlaylist.SongList.Remove(indx)
                lbPlaylist.Items.RemoveAt(indx)
                ' Example: removing index 2 of three selects index 1; removing index 0 keeps index
                ' 0, now the former second entry.
                If lbPlaylist.Items.Count > 0 Then
                    If indx > 0 Then
                        indx -= 1
                    End If
                    lbPlaylist.SelectedIndex = indx
                    DisplayPLSong()
                End If


            End If
        End If

    End Sub

    Private Sub TabControl1_LostFocus(sender As Object, e As EventArgs) Handles TabControl1.LostFocus
        mbEditMode = False
    End Sub

    ''' <summary>
    ''' Only the second tab turns on edit mode; leaving a tab while notes are being edited drops
    ''' unsaved text by restoring mySong.Notes and ending the edit.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        If TabControl1.SelectedIndex = 1 Then
            mbEditMode = True
        Else
            mbEditMode = False
        End If
        If mbEditNotes = True Then
            If mySong IsNot Nothing Then
                rtbNotes.Text = mySong.Notes
            End If
            EditNotes(False)
        End If
    End Sub

    Private Sub TabPage1_Click(sender As Object, e As EventArgs) Handles TabPage1.Click
        mbEditMode = False
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

        ' The clock updates only while the playlist panel is visible.
        If pnlPL.Visible = True Then
            lblClock.Text = FormatDateTime(Now, DateFormat.LongTime)
        End If
    End Sub

    Private Sub MoveUpToolStripMenuIitem_Click(sender As Object, e As EventArgs) Handles MoveUpToolStripMenuIitem.Click
        MovePLUp()
    End Sub

    Private Sub MoveDownToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MoveDownToolStripMenuItem.Click
        MovePlaylistDown()
    End Sub

    Private Sub RemoveFromPlaylistToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemoveFromPlaylistToolStripMenuItem.Click
        RemovefromPlaylist()
    End Sub

    Private Sub ClearPlaylistToolStripMenuItem_Click(sender As Object, e As EventArgs)
        ClearPlaylist()
    End Sub

    ''' <summary>
    ''' An empty list gets no prompt; only a Yes answer replaces curPlaylist with a new one and
    ''' clears the list, while No and Cancel keep it.
    ''' </summary>
    Private Sub ClearPlaylist()
        If lbPlaylist.Items.Count > 0 Then
            If MsgBox(LanguageStrings.getLangPLMsg("Are you sure you want to clear the current Playlist?"), MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, LanguageStrings.getLangPLMsg("Confirm clear playlist")) = MsgBoxResult.Yes Then
                curPlaylist = New Playlist
                lbPlaylist.Items.Clear()

            End If
        End If
    End Sub

    Private Sub tsClearPlaylist_Click(sender As Object, e As EventArgs) Handles tsClearPlaylist.Click
        ClearPlaylist()
    End Sub
#End Region

#Region "Audio"
    ''' <summary>
    ''' Closes and releases WMediaPlayer, then loads mySong's audio into AxWindowsMediaPlayer1;
    ''' without a song the audio panel collapses, and without a usable file gbAudio is shown in
    ''' place of the player.
    ''' </summary>
    Public Sub ShowAudio()
        If WMediaPlayer IsNot Nothing Then
            WMediaPlayer.Close()
            WMediaPlayer = Nothing
        End If
        If mySong Is Nothing Then
            stopAudio()
            scSongManager.Panel2Collapsed = True
            Return
        Else
            scSongManager.Panel2Collapsed = False
        End If
        Dim strPath As String

        With mySong
            ' A Nothing path and an empty path both lead to the same outcome.
            If .AudioPath Is Nothing Then
                stopAudio()
                gbAudio.Visible = True
                Return
            ElseIf .AudioPath = "" Then
                stopAudio()
                gbAudio.Visible = True
                Return
            ElseIf InStr(.AudioPath, "\") > 0 Or IO.Path.IsPathRooted(.AudioPath) Then
                strPath = .AudioPath
            Else
                strPath = audioFolder & "\" & .AudioPath
            End If

            ' Stopping and rewinding before the new URL is set keeps the previous track from going
            ' on playing.
            AxWindowsMediaPlayer1.Ctlcontrols.stop()
            AxWindowsMediaPlayer1.Ctlcontrols.currentPosition = 0

            Try
                If My.Computer.FileSystem.FileExists(strPath) Then

                    gbAudio.Visible = False
                    tlpAudio.Visible = True
                    AxWindowsMediaPlayer1.URL = strPath


                    ' With chkAudio checked, play starts at the saved volume; otherwise the
                    ' current volume is saved and the player is stopped right after loading.
                    If chkAudio.Checked Then
                        AxWindowsMediaPlayer1.settings.volume = CurrentUser.aVolume
                        AxWindowsMediaPlayer1.Ctlcontrols.play()
                    Else
                        CurrentUser.aVolume = AxWindowsMediaPlayer1.settings.volume
                        CurrentUser.saveAudioVolume()
                        AxWindowsMediaPlayer1.Ctlcontrols.stop()
                    End If

                Else

                    stopAudio()
                    gbAudio.Visible = True

                End If

            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End With


    End Sub

    ''' <summary>
    ''' The volume is saved and the player closed only while it is playing, but the audio panel is
    ''' hidden whenever the player exists.
    ''' </summary>
    Public Sub stopAudio()
        If AxWindowsMediaPlayer1 IsNot Nothing Then

            If AxWindowsMediaPlayer1.playState = WMPLib.WMPPlayState.wmppsPlaying Then
                CurrentUser.aVolume = AxWindowsMediaPlayer1.settings.volume
                CurrentUser.saveAudioVolume()
                AxWindowsMediaPlayer1.Ctlcontrols.stop()
                AxWindowsMediaPlayer1.close()
            End If
            tlpAudio.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Toggles playback: starts at the saved volume when not playing, otherwise saves the volume
    ''' and stops; does nothing while tlpAudio is hidden, and errors are ignored.
    ''' </summary>
    Public Sub playAudio()
        Try
            If AxWindowsMediaPlayer1 IsNot Nothing Then
                If tlpAudio.Visible = True Then
                    If AxWindowsMediaPlayer1.playState <> WMPLib.WMPPlayState.wmppsPlaying Then
                        AxWindowsMediaPlayer1.settings.volume = CurrentUser.aVolume
                        AxWindowsMediaPlayer1.Ctlcontrols.play()
                    Else
                        CurrentUser.aVolume = AxWindowsMediaPlayer1.settings.volume
                        CurrentUser.saveAudioVolume()
                        AxWindowsMediaPlayer1.Ctlcontrols.stop()
                    End If
                End If
            End If
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Lets the user pick an audio file for mySong; the second filter (mp4/m4a) needs OK in a
    ''' warning box, and Cancel exits.
    ''' </summary>
    Private Sub llAudio_Click(sender As Object, e As EventArgs) Handles llAudio.Click
        If mySong IsNot Nothing Then
            With mySong
                Dim OpenFileDialog1 As New OpenFileDialog
                OpenFileDialog1.Filter = "Windows Media Player(*.mp3;*.wav;*.mid;*.midi;*.wma;*.wmv;*.avi)|*.mp3;*.wav;*.mid;*.midi;*.wma;*.wmv;*.avi|Other(*.mp4;*m4a;)|*.mp4;*m4a"
                OpenFileDialog1.FilterIndex = 1
                OpenFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyMusic)
                OpenFileDialog1.RestoreDirectory = True

                If OpenFileDialog1.ShowDialog() = DialogResult.OK Then


                    Try

                        If OpenFileDialog1.FilterIndex = 2 Then
                            If MsgBox(LanguageStrings.getLangMessage("You have selected a file format which is not normally compatible with Windows Media Player.") & vbNewLine & LanguageStrings.getLangMessage("Please make sure this file will play in Windows Media Player before attaching to a song in VeldaRa") & vbNewLine & LanguageStrings.getLangMessage("Press OK if you have already installed a codec to allow this to play in WMP"), MsgBoxStyle.OkCancel, LanguageStrings.getLangMessage("Confirm file selection")) = MsgBoxResult.Cancel Then Exit Sub

                        End If
                        Dim strLoc As String = OpenFileDialog1.FileName
                        ' The path is copied into mySong and the cached Song only after the
                        ' database update reports success, and the file is loaded stopped.
                        If SavedAudio(strLoc) Then
                            mySong.AudioPath = strLoc
                            CType(curSongs.Item(mySong.SongID.ToString), Song).AudioPath = strLoc
                            gbAudio.Visible = False
                            tlpAudio.Visible = True
                            AxWindowsMediaPlayer1.URL = strLoc
                            AxWindowsMediaPlayer1.Ctlcontrols.stop()
                        End If


                    Catch ex As Exception

                    End Try

                End If
                OpenFileDialog1 = Nothing
            End With
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the update changes exactly one row; no matching SongID gives False,
    ''' and an exception also shows its message.
    ''' </summary>
    Private Function SavedAudio(ByVal strPath As String) As Boolean
        Dim saved As Boolean = False
        Using con As New VistaDBConnection(dbConnections.curConString)
            con.Open()

            Dim cmd As VistaDBCommand = con.CreateCommand

            Try
                cmd.CommandText = "Update Songs set AudioPath = @AudioPath where SongID = @SongID"
                cmd.CommandType = CommandType.Text

                With cmd
                    .Parameters.Add("@SongID", VistaDB.VistaDBType.Int)
                    .Parameters.Add("@audioPath", VistaDB.VistaDBType.NVarChar)
                    .Parameters("@SongID").Value = mySong.SongID
                    .Parameters("@AudioPath").Value = strPath

                End With

                If cmd.ExecuteNonQuery() = 1 Then
                    saved = True
                End If
            Catch ex As Exception
                saved = False
                MsgBox(ex.Message)

            End Try
            con.Close()
        End Using
        Return saved
    End Function

#End Region

#Region "Edit Notes"

    ''' <summary>
    ''' Does nothing without a song; mbDisplayNow chooses direct editing over DisplayPLNotes.
    ''' </summary>
    Private Sub tsEditNotes_Click(sender As Object, e As EventArgs) Handles tsEditNotes.Click
        If mySong Is Nothing Then
        ElseIf mbDisplayNow Then
            EditNotes(True)
        Else
            DisplayPLNotes()
        End If
    End Sub

    ''' <summary>
    ''' Writes rtbNotes to the song's row; only when one row changes are the cached Song and mySong
    ''' updated and edit mode ended, otherwise the editor stays open with the text.
    ''' </summary>
    Private Sub SaveNotes()
        Dim saved As Boolean = False
        Using con As New VistaDBConnection(dbConnections.curConString)
            con.Open()

            Dim cmd As VistaDBCommand = con.CreateCommand

            Try
                cmd.CommandText = "Update Songs set Notes = @Notes where SongID = @SongID"
                cmd.CommandType = CommandType.Text

                With cmd
                    .Parameters.Add("@SongID", VistaDB.VistaDBType.Int)
                    .Parameters.Add("@Notes", VistaDB.VistaDBType.NVarChar)
                    .Parameters("@SongID").Value = mySong.SongID
                    .Parameters("@Notes").Value = rtbNotes.Text

                End With

                If cmd.ExecuteNonQuery() = 1 Then
                    saved = True
                End If

            Catch ex As Exception
                saved = False
                ShowMessageBox(ex.Message, "Error", "OK", "")
            End Try
            con.Close()
        End Using
        If saved Then
            CType(curSongs.Item(mySong.SongID.ToString()), Song).Notes = rtbNotes.Text
            mySong.Notes = rtbNotes.Text
            EditNotes(False)
        End If
    End Sub

    ''' <summary>
    ''' One flag drives the toolbar: True shows and enables save and cancel, disables edit and makes
    ''' rtbNotes writable; False reverses this and returns focus to the form.
    ''' </summary>
    Public Sub EditNotes(bVal As Boolean)
        mbEditNotes = bVal
        tsSave.Enabled = bVal
        tsCancelEdit.Enabled = bVal
        tsSave.Visible = bVal
        tsCancelEdit.Visible = bVal
        tsEditNotes.Enabled = Not (bVal)
        rtbNotes.ReadOnly = Not bVal

        If Not bVal Then
            Me.Focus()
        Else
            rtbNotes.Focus()
        End If
    End Sub

    Private Sub tsSave_Click(sender As Object, e As EventArgs) Handles tsSave.Click
        If mySong Is Nothing Then
        Else
            SaveNotes()
        End If
    End Sub

    ''' <summary>
    ''' Cancel restores the last saved notes before ending edit mode.
    ''' </summary>
    Private Sub tsCancelEdit_Click(sender As Object, e As EventArgs) Handles tsCancelEdit.Click
        If mySong IsNot Nothing Then
            rtbNotes.Text = mySong.Notes
        End If
        EditNotes(False)
    End Sub
#End Region

#Region "Resize"
    ''' <summary>
    ''' Places every GdViewer left to right below the title, keeping room for a visible playlist
    ''' panel beside them or, in portrait PLMode, below them; each viewer's width pushes the next
    ''' one right through intX.
    ''' </summary>
    Public Sub ResizePics()
        Dim intX As Integer = 0
        Dim intY As Integer = 0
        Dim intCurImage As Integer = 0
        Dim ctl As Control
        Dim tWidth As Integer
        Dim tHeight As Integer
        If pnlPL.Visible = True Then
            ' Example: PLMode on with a form 800 wide and 1200 high reserves the panel height
            ' below and leaves tWidth at 0.
            If CurrentUser.PLMode = False Or Me.Width > Me.Height Then
                tWidth = pnlPL.Width
                tHeight = 0
            Else
                tHeight = pnlPL.Height
            End If
        Else
            tWidth = 0
            tHeight = 0
        End If

        intY = TitleHeight
        imgY = intY
        For Each ctl In Controls
            Try
                If TypeOf (ctl) Is GdViewer Then
                    pb = CType(ctl, GdViewer)
                    pImageCtl = CType(pcolImgCtls.Item(pb.Tag), imagectl)
                    pb.Height = Me.Height - TitleHeight - tHeight
                    pImageCtl.intExtraWidth = tWidth
                    intCurImage += 1
                    ' Viewers are sized by image for every page in music view and for the first
                    ' ppsMusic pages in both view; the rest are sized by chords.
                    If (intCurDisplay = imagectl.FType.bothdisplay And intCurImage <= mySong.ppsMusic) Or (intCurDisplay = imagectl.FType.musicdisplay) Then
                        pImageCtl.intExtraWidth = tWidth
                        pb.Location = New Point(intX, intY)
                        ' In both view the viewer numbered imgToPage fills the rest of the width:
                        ' form 1000, tWidth 200 and intX 500 give 300.
                        If intCurImage = imgToPage And intCurDisplay = imagectl.FType.bothdisplay Then
                            pb.Width = (Me.Width - tWidth) - intX


                        Else
                            pImageCtl.setWidthbyImage(CurrentUser.ViewerFit)
                        End If
                    Else
                        pImageCtl.setWidthbyChords()
                        pb.Location = New Point(intX, intY)

                    End If
                    pb.ZoomMode = GdPicture14.ViewerZoomMode.ZoomModeFitToViewer

                    intX = intX + pb.Width
                End If

            Catch

            End Try
        Next
        Try
            ' In portrait chords view with PLMode on, chords are drawn into pb, the last viewer
            ' handled by the loop.
            If intCurDisplay = imagectl.FType.chordsdisplay And CurrentUser.PLMode = True And Me.Width < Me.Height Then DisplayChords(pb)
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Uses chord sheet 0 in both view and curImage otherwise, builds chord lines from rtbhidden
    ''' once if missing, and centres the text only in both view.
    ''' </summary>
    Private Sub DisplayChords(pb As GdViewer)
        Try
            If intCurDisplay = imagectl.FType.bothdisplay Then
                curChordsheet = 0
            Else
                curChordsheet = curImage
            End If
            If mySong.ChordLines Is Nothing Then getChordLines(rtbhidden, mySong)

            tpb = New TextToPictureBox(pb, CurrentUser.userRTFColour.BackColour, CurrentUser.maxFsize, rtbhidden, ff, mySong.ChordLines, CurrentUser.fstyle)
            If intCurDisplay = imagectl.FType.bothdisplay Then
                tpb.CentreScreen = True
            Else
                tpb.CentreScreen = False
            End If
            ' The sheet is shown as if the Down key were pressed.
            DisplaySongChordsheet(curChordsheet, Keys.Down)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Moves within the song with ArrowDown while pages remain and to the next song with ArrowRight
    ''' after the last; with Pages 3 and imgToPage 1, sheet 2 goes down and sheet 3 goes right.
    ''' </summary>
    Private Sub MoveOn()
        Try
            With mySong
                Select Case intCurDisplay
                    Case imagectl.FType.chordsdisplay
                        If curChordsheet + imgToPage > .Pages Then
                            ArrowRight()
                        Else
                            ArrowDown()
                        End If
                    Case imagectl.FType.musicdisplay
                        If curImage + imgToPage > .Images.Count Then
                            ArrowRight()
                        Else
                            ArrowDown()
                        End If
                    Case imagectl.FType.bothdisplay
                        ' Division here gives a fractional result: 5 images with ppsBoth 2 give
                        ' 2.5, which beats 2 pages, so the image count decides.
                        If .Images.Count / .ppsBoth > .Pages Then
                            If curImage + .ppsBoth > .Images.Count Then
                                ArrowRight()
                            Else
                                ArrowDown()
                            End If
                        Else
                            If curChordsheet + 1 > .Pages Then
                                ArrowRight()
                            Else
                                ArrowDown()
                            End If
                        End If

                End Select
            End With
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' On the first page ArrowLeft goes to the previous song, otherwise ArrowUp; both view needs
    ''' both counters at 1 or less before going left.
    ''' </summary>
    Private Sub MoveBack()
        Try
            With mySong
                Select Case intCurDisplay
                    Case imagectl.FType.chordsdisplay
                        If curChordsheet <= 1 Then
                            ArrowLeft()
                        Else
                            ArrowUp()
                        End If
                    Case imagectl.FType.musicdisplay
                        If curImage <= 1 Then
                            ArrowLeft()
                        Else
                            ArrowUp()
                        End If
                    Case imagectl.FType.bothdisplay
                        If curImage <= 1 And curChordsheet <= 1 Then
                            ArrowLeft()
                        Else
                            ArrowUp()
                        End If

                End Select
            End With
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
#End Region

End Class
