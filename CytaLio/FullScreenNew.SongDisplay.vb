' Shows songs full screen and lets the user move between them, either through the loaded playlist
' (PLIndex and curPlaylist) or through the song list on the SelectSong form (listType). getPLSong
' and DisplaySong load a song, set intCurDisplay and pass the text through DisplayrtbSong into
' setPictureBoxes. setPictureBoxes rebuilds the GdViewer controls, records each imagectl in
' pcolImgCtls under its viewer's Tag, and then draws the first pages. The arrow handlers page
' through those viewers using the shared counters curImage, curChordsheet, curPage and imgToPage.
' The notes and tempo pop-ups are toggled from here and are closed before each new song is shown.
Imports GdPicture14
Imports System.Drawing
Partial Public Class FullScreenNew
    Inherits Form

    ''' <summary>
    ''' Moves forward one song. With a playlist loaded it goes to the next entry and stops at the
    ''' last one; otherwise it asks SelectSong for the next item and mirrors that selection in
    ''' lbTitles. Any exception ends the move without showing anything.
    ''' </summary>
    Private Sub ArrowRight()
        ' Debounce on held or repeated keys. dtTime changes only when a press is accepted. With a
        ' minDelay of 150 and key repeats every 50 ms, only every third repeat gets through.
        If (DateTime.Now - dtTime).TotalMilliseconds < CurrentUser.minDelay Then Exit Sub
        dtTime = DateTime.Now

        If Not MDIMain.ActiveMdiChild.Name = "SongEditor" Then
            ' The player's volume is saved before leaving the song, so the next song's audio
            ' starts at the level the user last set.
            If AxWindowsMediaPlayer1.Visible = True Then
                If Not CurrentUser.aVolume = AxWindowsMediaPlayer1.settings.volume Then
                    CurrentUser.aVolume = AxWindowsMediaPlayer1.settings.volume
                    CurrentUser.saveAudioVolume()
                End If
            End If
            Try
                If Not curPlaylist Is Nothing And lbPlaylist.Items.Count > 0 Then
                    ' Setting listType to 0 marks playlist navigation. ArrowLeft uses the playlist
                    ' only while listType is 0, so after a list move it keeps using the list until
                    ' this branch runs again.
                    listType = 0
                    PLIndex = curPlaylist.PLIndex
                    If PLIndex < curPlaylist.SongList.Count - 1 Then
                        PLIndex += 1
                        getPLSong()
                    Else
                        Exit Sub
                    End If
                Else
                    ' Outside the playlist, a listType of 0 becomes 1 before asking SelectSong to
                    ' move. When listType is 1, lbTitles follows SelectSong's selection.
                    If listType = 0 Then listType = 1
                    SelectSong.MoveTonext(listType)
                    If listType = 1 Then
                        lbTitles.SelectedIndex = SelectSong.lbTitles.SelectedIndex
                    End If
                End If
            Catch ex As Exception
                Exit Sub
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Mirror of ArrowRight going backwards. One difference: the playlist branch also requires
    ''' listType to be 0. At the first playlist entry nothing happens.
    ''' </summary>
    Private Sub ArrowLeft()
        If (DateTime.Now - dtTime).TotalMilliseconds < CurrentUser.minDelay Then Exit Sub
        dtTime = DateTime.Now

        If Not MDIMain.ActiveMdiChild.Name = "SongEditor" Then
            If AxWindowsMediaPlayer1.Visible = True Then
                If Not CurrentUser.aVolume = AxWindowsMediaPlayer1.settings.volume Then
                    CurrentUser.aVolume = AxWindowsMediaPlayer1.settings.volume
                    CurrentUser.saveAudioVolume()
                End If
            End If
            Try
                If listType = 0 And Not curPlaylist Is Nothing And lbPlaylist.Items.Count > 0 Then
                    PLIndex = curPlaylist.PLIndex
                    If PLIndex > 0 Then
                        PLIndex -= 1
                        getPLSong()
                    Else
                        Exit Sub
                    End If
                Else
                    If listType = 0 Then listType = 1
                    SelectSong.MoveToPrev(listType)
                    If listType = 1 Then
                        lbTitles.SelectedIndex = SelectSong.lbTitles.SelectedIndex
                    End If
                End If
            Catch ex As Exception
                Exit Sub
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Shows the next screenful of pages for the current song. Music pages are advanced when the
    ''' mode is above chordsdisplay, and the chord sheet is advanced whenever the mode is not music
    ''' only.
    ''' </summary>
    Private Sub ArrowDown()
        If (DateTime.Now - dtTime).TotalMilliseconds < CurrentUser.minDelay Then Exit Sub
        dtTime = DateTime.Now

        Dim ctl As Object
        Try
            ' Every viewer is hidden while the pages are replaced. Each one is shown again only
            ' after it has been refitted, in the second loop.
            For Each ctl In Me.Controls
                If TypeOf ctl Is GdViewer Then
                    pb = DirectCast(ctl, GdViewer)
                    pb.Visible = False
                End If
            Next
            If intCurDisplay > imagectl.FType.chordsdisplay Then DisplaySongImage(curImage, Keys.Down)
            If intCurDisplay <> imagectl.FType.musicdisplay Then DisplaySongChordsheet(curChordsheet, Keys.Down)
            For Each ctl In Me.Controls
                If TypeOf ctl Is GdViewer Then
                    pb = CType(ctl, GdViewer)
                    pb.ZoomMode = ViewerZoomMode.ZoomModeFitToViewer
                    pb.Visible = True
                End If
            Next
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Same as ArrowDown, but passes Keys.Up so the display routines step back one screenful.
    ''' </summary>
    Private Sub ArrowUp()
        If (DateTime.Now - dtTime).TotalMilliseconds < CurrentUser.minDelay Then Exit Sub
        dtTime = DateTime.Now

        Dim ctl As Object
        Try
            For Each ctl In Me.Controls
                If TypeOf ctl Is GdViewer Then
                    pb = CType(ctl, GdViewer)
                    pb.Visible = False
                End If
            Next
            If intCurDisplay > imagectl.FType.chordsdisplay Then DisplaySongImage(curImage, Keys.Up)
            If intCurDisplay <> imagectl.FType.musicdisplay Then DisplaySongChordsheet(curChordsheet, Keys.Up)
            For Each ctl In Me.Controls
                If TypeOf ctl Is GdViewer Then
                    pb = CType(ctl, GdViewer)
                    pb.ZoomMode = ViewerZoomMode.ZoomModeFitToViewer
                    pb.Visible = True
                End If
            Next
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Opens the playlist-notes editor for the current entry. The editor gets new Song and PLSong
    ''' objects holding copies of the song ID, the song notes and the entry notes, plus the playlist
    ''' ID. It returns at once when there is no current entry or song.
    ''' </summary>
    Private Sub DisplayPLNotes()
        If curPLSong Is Nothing Then Exit Sub
        If mySong Is Nothing Then Exit Sub

        Dim frmEPLNotes As New EditPLNotes

        frmEPLNotes.thisPLsong = New PLSong
        frmEPLNotes.thisSong = New Song

        frmEPLNotes.thisSong.SongID = mySong.SongID
        frmEPLNotes.thisSong.Notes = mySong.Notes

        frmEPLNotes.thisPLsong.PLNotes = curPLSong.PLNotes
        frmEPLNotes.thisPLID = curPlaylist.PLID

        Dim DR As DialogResult = frmEPLNotes.ShowDialog

        ' Only an OK result refreshes the notes box from curPLSong.PLNotes. A cancel leaves the
        ' box as it was.
        If DR = Windows.Forms.DialogResult.OK Then
            rtbNotes.Text = curPLSong.PLNotes
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        frmEPLNotes.Dispose()
    End Sub

    ''' <summary>
    ''' Toggles the floating song-notes window. In a playlist context it opens only after
    ''' DisplaySong has set mbDisplayNow. A disposed window is replaced with a new SongNotes.
    ''' </summary>
    Private Sub DisplayNotes()
        If MDIMain.ActiveMdiChild.Name = "SongEditor" Then Exit Sub
        If mySong Is Nothing Then Exit Sub

        If (lbPlaylist.Items.Count > 0 Or curPLSong IsNot Nothing) = True And Not mbDisplayNow = True Then
            Exit Sub
        End If
        If frmNotes.IsDisposed Then frmNotes = New SongNotes

        Dim tmpNotes As SongNotes = frmNotes

        If Not tmpNotes.Created Then

            ' First placement is at three quarters of the form's size. On a 1600x900 form the
            ' window opens at (1200, 675).
            Dim loc As New Point(Me.Width * 0.75, Me.Height * 0.75)

            tmpNotes.Location = loc
        Else
            ' A visible window is hidden, which makes this a toggle. A hidden one has any
            ' unfinished edit cancelled before it is shown again.
            If tmpNotes.Visible = True Then
                tmpNotes.Hide()
                Exit Sub
            Else
                If frmNotes.mbEdit Then
                    frmNotes.CancelEdit()
                End If
            End If
        End If
        ' The notes are read-only until the user enables editing. The window keeps a reference to
        ' mySong, and focus goes back to this form so that arrow keys keep working.
        tmpNotes.tsEditNotes.Enabled = True
        tmpNotes.Owner = Me
        tmpNotes.Show()
        tmpNotes.rtbNotes.Text = mySong.Notes
        tmpNotes.rtbNotes.ReadOnly = True
        tmpNotes.thisSong = mySong
        Me.Focus()
        tmpNotes = Nothing
    End Sub

    ''' <summary>
    ''' Toggles the tempo window. A visible one is closed and disposed. Otherwise a new Tempo is
    ''' built from the song's tempo and the user's intro seconds.
    ''' </summary>
    Private Sub ShowTempo()
        If mySong Is Nothing Then Exit Sub
        If Not frmTempo Is Nothing Then
            If frmTempo.Visible = True Then
                frmTempo.Close()
                frmTempo.Dispose()
                Exit Sub
            End If
        End If

        frmTempo = New Tempo(mySong.Tempo, CurrentUser.Introsecs)

        Dim tmpTempo As Tempo = frmTempo

        If Not tmpTempo.Created Then
            ' The window is placed 5 px inside the bottom-right corner. On a 1920x1080 form with a
            ' 200x100 window, that is (1715, 975). The location is set after Show.
            Dim loc As New Point(Me.Width - tmpTempo.Width - 5, Me.Height - tmpTempo.Height - 5)
            tmpTempo.Owner = Me
            tmpTempo.lblTempo.Text = mySong.Tempo.ToString
            tmpTempo.Show()
            tmpTempo.Location = loc
            Me.Focus()
        Else
            If tmpTempo.Visible = True Then
                tmpTempo.Close()
                Exit Sub
            Else
                tmpTempo.Show()
                tmpTempo.lblTempo.Text = mySong.Tempo.ToString
                Me.Focus()
            End If
        End If
        tmpTempo = Nothing
    End Sub

    ''' <summary>
    ''' Called before each new song is shown. It cancels any notes edit in progress, hides the notes
    ''' window and closes the tempo window.
    ''' </summary>
    Private Sub HideNotesWindow()
        If frmNotes.Created Then
            If frmNotes.mbEdit Then frmNotes.CancelEdit()
            frmNotes.Hide()
        End If
        If Not frmTempo Is Nothing Then
            If frmTempo.Created Then
                frmTempo.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows mySong outside a playlist entry. For image modes it loads the current part's images.
    ''' For chord modes it renders either the capo text (after setting the fret from the capo key)
    ''' or the normal text. Music-only mode goes straight to setPictureBoxes.
    ''' </summary>
    Public Sub DisplaySong()
        HideNotesWindow()
        lblFocus.BorderStyle = BorderStyle.None
        lblFocus.AutoSize = True
        lblFocus.Text = ""
        strFretNo = ""
        intCurDisplay = mySong.curDisplay
        If intCurDisplay > imagectl.FType.chordsdisplay Then
            If mySong.PMParts Is Nothing Then checkSongParts(mySong)
            mySong.Images = getSongPart(mySong, mySong.PartID)
        End If

        If intCurDisplay <> imagectl.FType.musicdisplay Then
            If mySong.DisplayCapoChords = True Then
                mySong.CapoKey.getTransVal()
                setFret(mySong.CapoKey.TransValue)
                DisplayrtbSong(mySong.CapoDisplayText)
            Else
                DisplayrtbSong(mySong.DisplayText)
            End If
            ' The scroll line is reset to 0. The song's font size is stored after the pages have
            ' already been rebuilt by DisplayrtbSong.
            MoveDisplay.iLine = 0
            dFSize = mySong.DisplayFsize
        Else
            setPictureBoxes()
        End If
        rtbNotes.Text = mySong.Notes
        ' A song shown outside a playlist entry: its own notes are the ones to edit.
        mbDisplayNow = True
        ShowAudio()
        If CurrentUser.AutoTempo = True Then ShowTempo()
    End Sub

    ''' <summary>
    ''' Removes every GdViewer from the form. The loop runs from the last index down, so removing a
    ''' control does not shift controls not yet visited. A failing Clear is ignored so that removal
    ''' and disposal still happen.
    ''' </summary>
    Private Sub DeletePics()
        Dim fCtrl As Control
        Dim iFirst As Integer
        Dim iLast As Integer
        iFirst = Me.Controls.Count - 1
        For iLast = iFirst To 0 Step -1
            fCtrl = Me.Controls.Item(iLast)
            If TypeOf fCtrl Is GdViewer Then
                Dim tmpgpb As GdViewer = fCtrl
                Try
                    tmpgpb.Clear()
                Catch ex As Exception

                End Try
                Me.Controls.Remove(fCtrl)
                fCtrl.Dispose()
            End If
        Next iLast

        ' Erases anything drawn straight onto the form, such as DrawDivision lines, by filling it
        ' with BackColor.
        Using gr As System.Drawing.Graphics = Me.CreateGraphics
            gr.Clear(BackColor)
        End Using

    End Sub

    ''' <summary>
    ''' Removes the PictureBox controls named "dimpnl", walking backwards for the same index reason
    ''' as DeletePics.
    ''' </summary>
    Private Sub deletetransPanels()
        Dim fCtrl As Control
        Dim iFirst As Integer
        Dim iLast As Integer
        iFirst = Me.Controls.Count - 1
        For iLast = iFirst To 0 Step -1
            fCtrl = Me.Controls.Item(iLast)
            If TypeOf fCtrl Is PictureBox Then
                If fCtrl.Name = "dimpnl" Then Me.Controls.Remove(fCtrl)
            End If
        Next iLast
    End Sub

    ''' <summary>
    ''' Draws a vertical black line at x = i down the full height, directly on the form surface. A
    ''' later repaint of the form does not redraw it.
    ''' </summary>
    Private Sub DrawDivision(ByVal i As Integer)
        Dim gr As System.Drawing.Graphics = Me.CreateGraphics
        gr.DrawLine(Pens.Black, i, 0, i, Me.Height)
        gr.Dispose()
    End Sub

    ''' <summary>
    ''' Rebuilds the page viewers for the current mode. It decides how many pages fit on a screen,
    ''' where the playlist panel and title take space, and creates one imagectl and GdViewer per
    ''' page. It then draws the first pages and makes the viewers visible.
    ''' </summary>
    Private Sub setPictureBoxes()
        Dim i As Integer = 0
        Dim imgX As Integer = 0

        Dim imgWidth As Integer = 0

        Dim imgtoPage1 As Integer = imgToPage - 1

        Dim frm As Form = MDIMain.ActiveMdiChild

        ' Only when SelectSong is the active child is the song recorded in curDisplayedSongs. The
        ' key is the usage digit followed by SongID. A duplicate key makes Collection.Add throw,
        ' and the empty Catch absorbs it. The zoom buttons are shown only for modes that include
        ' chords.
        If frm.Name = "SelectSong" Then
            Try
                Dim tmpSong As Song = mySong
                Select Case intCurDisplay
                    Case imagectl.FType.chordsdisplay
                        tsmplus.Visible = True
                        tsmminus.Visible = True
                        tmpSong.UsageType = 0
                        curDisplayedSongs.Add(mySong, "0" & mySong.SongID)
                    Case imagectl.FType.musicdisplay
                        tsmplus.Visible = False
                        tsmminus.Visible = False
                        tmpSong.UsageType = 1
                        curDisplayedSongs.Add(mySong, "1" & mySong.SongID)
                    Case imagectl.FType.bothdisplay
                        tsmplus.Visible = True
                        tsmminus.Visible = True
                        tmpSong.UsageType = 3
                        curDisplayedSongs.Add(mySong, "3" & mySong.SongID)
                End Select
                tmpSong = Nothing
            Catch ex As Exception

            End Try
        Else
            tsmplus.Visible = False
            tsmminus.Visible = False
        End If
        ' imgToPage is the number of viewers per screen, and curImage starts at 1 - imgToPage. One
        ' forward step of imgToPage pages then lands on page 1: with 2 per screen, -1 + 2 = 1.
        ' Tablet mode always uses one page per screen.
        curPage = 0

        Select Case intCurDisplay
            Case imagectl.FType.chordsdisplay
                If mbTabletMode = True Then
                    imgToPage = 1
                Else
                    imgToPage = mySong.ppsChords
                End If
                curImage = 1 - imgToPage

            Case imagectl.FType.musicdisplay
                If mbTabletMode = True Then
                    imgToPage = 1
                Else
                    imgToPage = mySong.ppsMusic
                End If

                BackColor = If(CurrentUser.MusicColour, CurrentUser.userRTFColour.BackColour, Color.White)
                curImage = 1 - imgToPage
            ' In both mode there is one viewer per music page plus one for the chord sheet. With
            ' ppsBoth = 2, imgToPage is 3 and curImage starts at -1.
            Case imagectl.FType.bothdisplay
                imgToPage = mySong.ppsBoth + 1
                curImage = 1 - mySong.ppsBoth
        End Select
        imgtoPage1 = imgToPage - 1

        Dim i1 As Integer
        Dim i2 As Integer
        ' Images held by the old imagectl objects are cleared before their viewers are removed and
        ' the collection is replaced.
        If Not pcolImgCtls Is Nothing Then
            i1 = pcolImgCtls.Count
            For i2 = 1 To i1
                CType(pcolImgCtls(i2), imagectl).clearImage()
            Next
        End If
        DeletePics()
        pcolImgCtls = New Collection
        Dim titleSpacing As Integer

        ' imgWidth is the playlist panel's width when the panel sits beside the pages, which
        ' happens outside PLMode or on a landscape form. In portrait PLMode the panel is stacked
        ' instead, and titleSpacing takes height rather than width.
        If intCurDisplay > imagectl.FType.chordsdisplay Then
            If pnlPL.Visible = True Then
                If Not CurrentUser.PLMode Or Me.Width > Me.Height Then
                    imgWidth = pnlPL.Width
                    titleSpacing = 0
                Else
                    titleSpacing = pnlPL.Height
                    titleSpacing = ph
                End If
            Else
                imgWidth = 0
                titleSpacing = 0

            End If
        Else
            If Not CurrentUser.PLMode Or Me.Width > Me.Height Then

                imgWidth = pnlPL.Width
                titleSpacing = 0
            Else
                imgWidth = 0

                If pnlPL.Visible = True Then
                    titleSpacing = pnlPL.Height
                Else
                    titleSpacing = 0
                End If
            End If
        End If

        TitleHeight = 0
        ' Only chords-only mode shows a boxed title line (title, author, copy info). Its height
        ' becomes the top offset i for every viewer; other modes start at the top.
        If intCurDisplay = imagectl.FType.chordsdisplay Then
            Dim strLabelText As String
            strLabelText = mySong.CurrentTitle

            If Not mySong.Author = "" Then strLabelText &= " - " & mySong.Author
            If Not mySong.CopyInfo = "" Then strLabelText &= ",  " & mySong.CopyInfo
            lblFocus.AutoSize = False
            lblFocus.Text = strLabelText
            lblFocus.BorderStyle = BorderStyle.FixedSingle
            TitleHeight = lblFocus.Height
            i = TitleHeight
        Else
            i = 0
        End If

        Dim ctl As Control
        Try
            For i1 = 1 To imgToPage

                ' Each viewer starts at i and takes the remaining height. For example, a form
                ' height of 1000 with titleSpacing 150 and a title of 40 gives 1000 - 150 - 40 =
                ' 810.
                pImageCtl = New imagectl(i, Me.Height - titleSpacing - i, imgToPage)

                pb = Nothing

                pImageCtl.mypb.Parent = Me

                lbPlaylist.Update()
                pb = pImageCtl.mypb
                ' The Tag is the 1-based position as a string. It is also the key in pcolImgCtls,
                ' and DisplaySongChordsheet uses it to find each viewer's imagectl.
                pb.Tag = i1.ToString

                AddHandler pb.MouseUp, AddressOf pb_MouseUp
                AddHandler pb.MouseMove, AddressOf pb_MouseMove

                pImageCtl.intExtraWidth = imgWidth
                pb.Visible = False

                Me.Controls.Add(pb)

                ' A single viewer spans the whole form width minus the panel width.
                If imgToPage = 1 Then
                    pb.Width = Me.Width - pImageCtl.intExtraWidth
                    pb.Left = 0

                End If

                If intCurDisplay <> imagectl.FType.musicdisplay Then
                    If i1 - 1 < imgToPage Then
                        If intCurDisplay < imagectl.FType.bothdisplay Then
                            pb.BackColor = CurrentUser.userRTFColour.BackColour
                            pImageCtl.setWidthbyChords()
                        Else
                            ' In both mode only the last viewer holds the chord sheet. It gets the
                            ' text background, and its x is ((i1 - 1) * Width) / i1: with 3
                            ' viewers on a 1200 px form, that is 800.
                            If i1 = imgToPage Then
                                pb.BackColor = CurrentUser.userRTFColour.BackColour
                                If Not CurrentUser.PLMode Or Me.Width > Me.Height Then
                                    pImageCtl.intExtraWidth = pnlPL.Width
                                End If
                                pImageCtl.setWidthbyChords()
                                imgX = CInt(((i1 - 1) * Me.Width) / i1)
                                pb.Location = New Point(imgX, i)
                            End If
                        End If
                    End If
                End If
                ' Annotation is enabled only for songs opened from SelectSong. Loaded annotations
                ' are marked as not loaded for the new viewer.
                If frm.Name = "SelectSong" Then
                    pImageCtl.AnnotateMe = True
                Else
                    pImageCtl.AnnotateMe = False
                End If

                pImageCtl.AnnotLoaded = False

                pcolImgCtls.Add(pImageCtl, pb.Tag)

            Next

            ' Music pages are drawn first. Chords are drawn into the last created viewer only when
            ' mbFirst is False, and pages are resized when the playlist panel is hidden.
            If intCurDisplay > imagectl.FType.chordsdisplay Then DisplaySongImage(curImage, Keys.Down)
            If intCurDisplay <> imagectl.FType.musicdisplay Then
                If mbFirst = False Then
                    DisplayChords(pb)
                    If pnlPL.Visible = False Then
                        ResizePics()
                    End If
                End If
            End If

            For Each ctl In Me.Controls
                If TypeOf ctl Is GdViewer Then
                    pb = CType(ctl, GdViewer)
                    pb.ZoomMode = ViewerZoomMode.ZoomModeFitToViewer
                    pb.Visible = True
                End If
            Next
        Catch ex As Exception

        End Try

        btnPL.Focus()

    End Sub

    Private Sub pb_MouseMove(sender As System.Object, e As System.Windows.Forms.MouseEventArgs)

        ChangeCursor(sender)

    End Sub

    ''' <summary>
    ''' Mouse releases are ignored while mbEscaping is set; otherwise they go to CheckMouseUp.
    ''' </summary>
    Private Sub pb_MouseUp(ByVal Sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If mbEscaping = True Then Exit Sub

        CheckMouseUp(Sender, e)
    End Sub

    ''' <summary>
    ''' Loads the RTF into the hidden rich text box and applies the user's colours. Only then does
    ''' setPictureBoxes rebuild and redraw the pages, and the form takes the user's text background
    ''' colour.
    ''' </summary>
    Private Sub DisplayrtbSong(ByVal strText As String)

        BackColor = CurrentUser.userRTFColour.BackColour
        With rtbhidden
            .Clear()
            .Rtf = strText
        End With
        setColour(rtbhidden, mySong)
        setPictureBoxes()

    End Sub

    ''' <summary>
    ''' Loads playlist entry PLIndex and shows it. Callers set PLIndex to a valid index first. If
    ''' notes are being edited, the user is asked whether to save; otherwise the edit is dropped and
    ''' the song's notes are restored.
    ''' </summary>
    Public Sub getPLSong()
        If mbEditNotes = True Then
            If ShowMessageBox(getLangMessage("Editing notes! Do you want to save changes?"), getLangMessage("Save changes"), getLangString("Yes"), getLangString("No")) = DialogResult.Yes Then
                SaveNotes()
            Else
                If Not mySong Is Nothing Then
                    rtbNotes.Text = mySong.Notes
                End If
                EditNotes(False)
            End If
        End If

        HideNotesWindow()
        lblFocus.BorderStyle = BorderStyle.None
        lblFocus.Text = ""
        lblFocus.AutoSize = True
        ' mbDisplayNow is cleared, so DisplayNotes stays closed for playlist entries. Playlist
        ' display settings are used rather than the song's: mode, capo, text and font size.
        ' curPlaylist.PLIndex is synced so the arrow handlers continue from here.
        mbDisplayNow = False
        curPLSong = curPlaylist.SongList.Item(PLIndex)
        mySong = curPLSong.Details
        mySong.CurrentTitle = curPLSong.Title
        intCurDisplay = curPLSong.PLcurDisplay
        curPlaylist.PLIndex = PLIndex
        DisplayPLWindow()
        pPlaylist = True
        tsmPlaylist.Visible = True
        strFretNo = ""
        ' Unlike DisplaySong, audio and tempo are set up before the pages are drawn.
        ShowAudio()
        If CurrentUser.AutoTempo = True Then ShowTempo()

        If intCurDisplay > imagectl.FType.chordsdisplay Then
            If mySong.PMParts Is Nothing Then checkSongParts(mySong)
            mySong.Images = getSongPart(mySong, mySong.PartID)
        End If

        ' The flat and sharp buttons are shown only for modes that include chords. lbPlaylist is
        ' repainted before the possibly slow page rebuild.
        If intCurDisplay <> imagectl.FType.musicdisplay Then
            tsbflat.Visible = True
            tsbSharp.Visible = True
            lbPlaylist.Update()
            If curPLSong.PLDisplayCapoChords = True Then
                curPLSong.PLCapoKey.getTransVal()
                setFret(curPLSong.PLCapoKey.TransValue)
                DisplayrtbSong(curPLSong.PLCapoDisplayText)
            Else
                DisplayrtbSong(curPLSong.PLDisplayText)
            End If
            dFSize = curPLSong.PLFsize
        Else
            tsbflat.Visible = False
            tsbSharp.Visible = False
            lbPlaylist.Update()
            setPictureBoxes()
        End If
        Me.Focus()
    End Sub

    ''' <summary>
    ''' Selects the current entry in lbPlaylist and clears lbTitles, so only one list shows a
    ''' selection. Any notes edit is dropped without a prompt. The notes box then shows the entry's
    ''' playlist notes.
    ''' </summary>
    Private Sub DisplayPLWindow()
        Try
            lbTitles.ClearSelected()
            lbPlaylist.SelectedIndex = PLIndex

            If mbEditNotes = True Then
                If Not mySong Is Nothing Then
                    rtbNotes.Text = mySong.Notes
                End If
                EditNotes(False)
            End If
            If Not curPLSong Is Nothing Then
                mbDisplayNow = False
                rtbNotes.Text = curPLSong.PLNotes
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Steps the chord-sheet pages from page intImg in the direction of the key. It draws them into
    ''' the existing viewers and stores the new first page in curChordsheet. Space and Down go
    ''' forward, Up goes back, and any other key does nothing.
    ''' </summary>
    Public Sub DisplaySongChordsheet(ByVal intImg As Integer, ByVal e As System.Windows.Forms.Keys)
        Dim fCtrl As Control
        Dim left As Integer = 0
        Dim j As Integer
        Dim w As Integer = 0
        Dim i As Integer
        ' The step is one page in both mode, because there is only one chord viewer. Otherwise it
        ' is a full screen of imgToPage pages.
        If intCurDisplay = imagectl.FType.bothdisplay Then
            i = 1
        Else
            i = imgToPage
        End If
        Try
            imgCount = mySong.Pages
            Select Case e
                Case Keys.Space, Keys.Down
                    ' Example with 5 pages and 2 per screen: from page 3, 3 + 2 = 5 is allowed.
                    ' From page 5, 7 > 5, so nothing happens.
                    If intImg + i > imgCount Then
                        Exit Sub
                    Else
                        intImg = intImg + i
                        If intCurDisplay < imagectl.FType.bothdisplay And curPage < intImg Then
                            curPage += 1
                        End If
                    End If
                Case Keys.Up
                    ' Going back stops when the result would be page 0 or below: from page 1 with
                    ' step 2, -1 stops. In both mode it also needs intImg above curPage.
                    If intImg - i <= 0 Then
                        Exit Sub
                    Else
                        If intCurDisplay = imagectl.FType.bothdisplay Then
                            If intImg > curPage Then
                                intImg = intImg - i
                            Else
                                Exit Sub
                            End If
                        Else
                            intImg = intImg - i
                            curPage -= 1
                        End If
                    End If
                Case Else
                    Exit Sub
            End Select

            j = 0
            left = 0
            w = 0
            ' w is the playlist panel width only when the panel is visible and sits beside the
            ' pages. It is passed to setWidthbyChords as extra width.
            If Not CurrentUser.PLMode Or Me.Width > Me.Height Then
                If pnlPL.Visible Then
                    w = pnlPL.Width
                Else
                    w = 0
                End If
            Else
                w = 0
            End If

            ' j counts viewers in Controls order. In chords-only mode, viewer j shows page intImg
            ' + j, placed left to right. From page 5 of 5 with 2 viewers, viewer 0 shows page 5
            ' and viewer 1 is cleared and left without a border.
            For Each fCtrl In Me.Controls
                If TypeOf fCtrl Is GdViewer Then
                    pb = CType(fCtrl, GdViewer)
                    pImageCtl = pcolImgCtls.Item(pb.Tag)
                    pImageCtl.mypb = pb
                    If j < imgToPage Then
                        If intCurDisplay < imagectl.FType.bothdisplay Then
                            If intImg + j <= imgCount Then
                                pb.BorderStyle = BorderStyle.FixedSingle

                                tpb.PictureBox = pb
                                pb.Left = left
                                pImageCtl.intExtraWidth = w
                                pImageCtl.setWidthbyChords()
                                tpb.DrawOnPicture(intImg + j, CurrentUser.userRTFColour.Textcol, CurrentUser.userRTFColour.ChordCol)

                                pImageCtl.dispType = imagectl.FType.chordsdisplay
                                pImageCtl.songPageNo = intImg + j
                                ' The annotation state is reset, because the viewer now holds a
                                ' different page.
                                pImageCtl.AnnotLoaded = False
                                pImageCtl.AnnotPath = ""

                                If w > 0 And Not pnlPL.Visible = True Then
                                    pImageCtl.intExtraWidth = 0
                                    pImageCtl.setWidthbyChords()
                                End If
                                left = left + pb.Width
                            Else
                                Try
                                    pImageCtl.clearImage()
                                Catch ex As Exception

                                End Try

                                pb.BorderStyle = BorderStyle.None
                                pb.BackColor = CurrentUser.userRTFColour.BackColour
                            End If
                            j = j + 1
                        Else
                            ' In both mode only the viewer where j reaches imgToPage gets the
                            ' chord page, and it is aligned to the right of the panel. For
                            ' example, 1920 - 600 - 300 = 1020.
                            j += 1
                            If j = imgToPage Then
                                pb.BorderStyle = BorderStyle.FixedSingle
                                tpb.PictureBox = pb
                                tpb.Y = imgY
                                pImageCtl.intExtraWidth = w
                                pImageCtl.setWidthbyChords()
                                tpb.DrawOnPicture(intImg, CurrentUser.userRTFColour.Textcol, CurrentUser.userRTFColour.ChordCol)
                                pb.Left = Me.Width - pb.Width - w
                                pImageCtl.dispType = imagectl.FType.chordsdisplay
                                pImageCtl.songPageNo = intImg
                                pImageCtl.AnnotLoaded = False
                                pImageCtl.AnnotPath = ""
                            End If
                        End If
                    End If
                End If
            Next

            ' Stores the new first page and updates the page label in chords-only mode.
            Me.curChordsheet = intImg
            If intCurDisplay = imagectl.FType.chordsdisplay Then setPageLabel(curChordsheet)

        Catch ex As Exception

        End Try

        ' Reached after a page change or a caught exception. Exit Sub on a boundary skips it and
        ' leaves mbMusicDisplayed as it was.
        mbMusicDisplayed = False
    End Sub

End Class
