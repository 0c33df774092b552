' Shows a song's page images across the form's GdViewer controls, builds the "page of total"
' label, turns clicks on edge zones of the screen into keystrokes, transposes chord lines, and
' handles the on-screen menu, audio and resize events. DisplaySongImage moves a 1-based
' first-image index by one screen's worth and refills the viewers. It leaves curImage, curPage and
' imgCount behind for setPageLabel and for the next call. transposeText rewrites chord lines from
' rtbhidden and writes the result back into it. transposeDisplaySong keeps the new offset on the
' song, and startTrans keeps it on the current playlist entry.
Imports GdPicture14

Partial Public Class FullScreenNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' intImg is the 1-based index of the first image now on screen. Down or Space moves forward
    ''' one screen and Up moves back one; any other key returns without redrawing. The outer Try
    ''' swallows failures, and mbMusicDisplayed is still set afterwards. Early exits skip that line.
    ''' </summary>
    Public Sub DisplaySongImage(ByVal intImg As Integer, ByVal e As Keys)
        Dim imgCont As Control
        Dim imgsPerScreen As Integer
        ' Both-display screens hold mySong.ppsBoth images, and every other mode holds imgToPage.
        If intCurDisplay = imagectl.FType.bothdisplay Then
            imgsPerScreen = mySong.ppsBoth
        Else
            imgsPerScreen = imgToPage
        End If
        Dim intLocX As Integer = 0
        ' A panel docked at the side (PLMode off, or a landscape form) shifts the images by its
        ' width, passed on as intExtraWidth. A panel docked at the bottom adds no horizontal
        ' offset.
        If pnlPL.Visible = True Then
            If GlobalVar.CurrentUser.PLMode = False Or Me.Width > Me.Height Then
                intLocX = pnlPL.Width
            Else
                intLocX = 0
                Dim intLocY As Integer = pnlPL.Height
            End If
        Else
            intLocX = 0
        End If
        Dim locX As Integer = 0
        Dim locY As Integer = 0
        Dim displayedPics As Integer = 0
        Try
            With mySong.Images
                imgCount = .Count

                Select Case e
                    Case Keys.Down, Keys.Space
                        ' intImg is the 1-based number of the first image on screen and imgsPerScreen is
                        ' the number of images per screen. If the next screen would start past the
                        ' last image, nothing is redrawn. In mode 2 only the page counter
                        ' advances, capped at mySong.Pages.
                        If intImg + imgsPerScreen > imgCount Then
                            If intCurDisplay = imagectl.FType.bothdisplay Then
                                If curPage < mySong.Pages Then curPage += 1
                                setPageLabel(curImage)
                            End If
                            Exit Sub
                        End If
                        ' With 2 per screen and 5 images, intImg goes 1, 3, 5. From 5 the check
                        ' gives 5+2=7>5, so it stops there.
                        intImg += imgsPerScreen
                        curPage += 1
                    Case Keys.Up
                        ' With 2 per screen, going back from 3 lands on 1. Going back from 1 gives
                        ' -1, which is at most 0, so nothing is redrawn.
                        If intImg - imgsPerScreen <= 0 Then
                            If intCurDisplay = imagectl.FType.bothdisplay AndAlso curChordsheet > 1 Then
                                curPage -= 1
                                setPageLabel(curImage)
                            End If
                            Exit Sub
                        End If
                        curPage -= 1
                        If intCurDisplay = imagectl.FType.bothdisplay Then
                            ' curPage has already dropped, so the step back is taken only if the
                            ' new index is not below it. For example, intImg 5, 2 per screen and
                            ' curPage 2 gives 3>=2, so intImg becomes 3.
                            If intImg - imgsPerScreen >= curPage Then intImg -= imgsPerScreen

                        Else
                            intImg -= imgsPerScreen
                        End If

                    Case Else
                        Exit Sub
                End Select
                displayedPics = 0
                locX = 0
                locY = 0
                ' Viewers are visited in Controls order. Each one is hidden first, then bound to
                ' the imagectl keyed by its Tag, and given the panel offset.
                For Each imgCont In Me.Controls
                    If TypeOf imgCont Is GdPicture14.GdViewer Then

                        pb = CType(imgCont, GdPicture14.GdViewer)
                        If pb.Visible = True Then pb.Visible = False
                        pImageCtl = CType(pcolImgCtls.Item(pb.Tag), imagectl)
                        pImageCtl.mypb = pb
                        pImageCtl.intExtraWidth = intLocX
                        ' Only the first imgsPerScreen viewers in Controls order are filled, and all
                        ' others stay hidden. A slot past the last image still counts in
                        ' displayedPics, so that viewer stays hidden.
                        If displayedPics < imgsPerScreen Then
                            Try
                                pImageCtl.clearImage()
                            Catch ex As Exception

                            End Try
                            ' Images is read from 0, hence the -1. With intImg 3, slot 1 reads
                            ' item 3, the fourth image.
                            If intImg + displayedPics <= imgCount Then
                                Try
                                    pb.Location = New System.Drawing.Point(locX, locY)
                                    If GlobalVar.CurrentUser.MusicColour = True Then
                                        pb.BackColor = GlobalVar.CurrentUser.userRTFColour.BackColour
                                        pImageCtl.UseMusicColour = GlobalVar.CurrentUser.MusicColour
                                        ' A non-white background passes the user's ColThreshold.
                                        ' Plain white (ARGB name "ffffffff") passes 0. With
                                        ' MusicColour off, a white background and threshold 0 are
                                        ' always used.
                                        If GlobalVar.CurrentUser.userRTFColour.BackColour.Name <> "ffffffff" Then
                                            pImageCtl.displayPicImage(GlobalVar.picFolder & "\" & .Item(intImg + displayedPics - 1).thisImagePath, GlobalVar.CurrentUser.ColThreshold, GlobalVar.CurrentUser.userRTFColour.Textcol, GlobalVar.CurrentUser.userRTFColour.BackColour, GlobalVar.CurrentUser.ViewerFit)
                                        Else
                                            pImageCtl.displayPicImage(GlobalVar.picFolder & "\" & .Item(intImg + displayedPics - 1).thisImagePath, 0, GlobalVar.CurrentUser.userRTFColour.Textcol, GlobalVar.CurrentUser.userRTFColour.BackColour, GlobalVar.CurrentUser.ViewerFit)

                                        End If
                                    Else
                                        pImageCtl.displayPicImage(GlobalVar.picFolder & "\" & .Item(intImg + displayedPics - 1).thisImagePath, 0, GlobalVar.CurrentUser.userRTFColour.Textcol, Color.White, GlobalVar.CurrentUser.ViewerFit)
                                    End If
                                    pImageCtl.songPageNo = .Item(intImg + displayedPics - 1).PageNoAnnot
                                    pImageCtl.ImagePath = .Item(intImg + displayedPics - 1).thisImagePath
                                    pImageCtl.ImgIndex = intImg + displayedPics - 1
                                    pImageCtl.dispType = imagectl.FType.musicdisplay
                                    pImageCtl.AnnotLoaded = False
                                    pImageCtl.AnnotPath = .Item(intImg + displayedPics - 1).pageAnnotPath
                                    ' Viewers are placed side by side only when imgToPage > 1.
                                    ' locY never changes, so every image sits on one row at y 0.
                                    If imgToPage > 1 Then
                                        locX += pb.Width

                                    End If
                                    pb.ZoomMode = ViewerZoomMode.ZoomModeFitToViewer
                                    pb.Visible = True
                                    ' Lets each viewer paint before the next file loads. Queued
                                    ' events can also run in the middle of the loop.
                                    Application.DoEvents()
                                Catch ex As Exception
                                    ' A failed load reports the error, but the slot still counts
                                    ' in displayedPics, so the images after it keep their slot
                                    ' numbers.
                                    MsgBox(ex.Message, MsgBoxStyle.Information, LanguageStrings.getLangMessage("Error loading picture"))
                                End Try
                            End If
                            displayedPics += 1
                        End If
                    End If

                Next
                ' curImage becomes the intImg for the next navigation, and setPageLabel reads the
                ' curPage and imgCount set above.
                imgY = locY
                curImage = intImg
                setPageLabel(curImage)
            End With

        Catch ex As Exception

        End Try
        mbMusicDisplayed = True

    End Sub


    ''' <summary>
    ''' The total page count is imgCount divided by images per screen, rounded up. For example, 5
    ''' images at 2 per screen give 5 Mod 2 = 1, so Fix(2.5)+1 = 3, while 4 images give 4/2 = 2.
    ''' </summary>
    Private Sub setPageLabel(ByVal thisImage As Integer)
        Dim lblCurrPage As String
        Dim totPg As String
        Dim intPageTotal As Integer
        lblCurrPage = ""
        totPg = ""
        ' When ppsBoth is 0 in both-display mode, the imgToPage branch is used instead.
        If intCurDisplay = imagectl.FType.bothdisplay And mySong.ppsBoth > 0 Then

            If imgCount Mod mySong.ppsBoth > 0 Then
                intPageTotal = Fix(imgCount / mySong.ppsBoth) + 1
            Else
                intPageTotal = imgCount / mySong.ppsBoth
            End If
            If mySong.Pages > intPageTotal Then intPageTotal = mySong.Pages
        Else
            If imgCount Mod imgToPage > 0 Then
                intPageTotal = Fix(imgCount / imgToPage) + 1
            Else
                intPageTotal = imgCount / imgToPage
            End If
        End If

        ' In both-display mode the shown total is the larger of the computed count and
        ' mySong.Pages.
        If intCurDisplay = imagectl.FType.bothdisplay Then
            If intPageTotal > mySong.Pages Then
                totPg = intPageTotal.ToString
            Else
                totPg = mySong.Pages.ToString
            End If
        Else
            totPg = intPageTotal.ToString
        End If

        lblCurrPage = curPage.ToString
        lblpaging.Visible = True
        lblpaging.BackColor = Color.Transparent
        ' Black text is used only for plain music display without MusicColour; otherwise the
        ' user's text colour matches the coloured background.
        If intCurDisplay = imagectl.FType.musicdisplay And GlobalVar.CurrentUser.MusicColour = False Then
            lblpaging.ForeColor = Color.Black
        Else
            lblpaging.ForeColor = GlobalVar.CurrentUser.userRTFColour.Textcol
        End If
        ' The paging button appears only for music display with more than one image.
        If imgCount > 1 And intCurDisplay = imagectl.FType.musicdisplay Then
            btnPaging.Visible = True
        Else
            btnPaging.Visible = False
        End If
        Try
            ' Only the shown value is capped, not curPage itself. For example, curPage 4 with a
            ' total of 3 reads "3 of 3". A failed conversion leaves the text as it was.
            If CInt(lblCurrPage) > CInt(totPg) Then lblCurrPage = totPg
        Catch ex As Exception

        End Try

        lblpaging.Text = lblCurrPage & " of " & totPg & strFretNo
        ' Keeps the label just left of the paging button at the form's right edge.
        lblpaging.Left = Me.Width - lblpaging.Width - btnPaging.Width
        ' Viewers added since may be stacked above them (Mono): the buttons and label go back on top.
        btnPL.BringToFront()
        btnPaging.BringToFront()
        lblpaging.BringToFront()

    End Sub
    ''' <summary>
    ''' Handles left-button releases only. The usable width excludes pw when the playlist panel is
    ''' docked at the side, and the outer 10% of each edge forms a zone. Top-left gives Escape,
    ''' bottom-left shows the menu, the left edge gives Up, the right edge gives Down, the top gives
    ''' Left and the bottom gives Right. The centre hides the menu. For example, at width 1000 with
    ''' no panel, x&lt;100 is the left edge and x&gt;900 the right.
    ''' </summary>
    Private Sub CheckMouseUp(ByVal sender As Object, ByVal ebutton As System.Windows.Forms.MouseEventArgs)
        If ebutton.Button = System.Windows.Forms.MouseButtons.Left Then
            Dim locwidth As Integer
            Dim locheight As Integer
            Dim locX As Integer
            Dim locY As Integer
            If pnlPL.Visible = True And (GlobalVar.CurrentUser.PLMode = False Or Me.Width > Me.Height) Then
                locwidth = Me.Width - pw
            Else
                locwidth = Me.Width
            End If
            ' Cursor.Position is in screen coordinates: it is taken relative to the form, so the
            ' zones line up wherever the form sits, on any screen.
            locX = Me.PointToClient(Cursor.Position).X
            locY = Me.PointToClient(Cursor.Position).Y

            ' Top-left is tested before mbaction, so Escape always works. Otherwise a set mbaction
            ' swallows exactly one release and clears itself.
            If locX < locwidth * 0.1 And locY < Me.Height * 0.1 Then
                mbaction = False
                FullScreen_KeyDown(sender, New KeyEventArgs(Keys.Escape))
                Exit Sub
            Else
                If mbaction = True Then
                    mbaction = False
                    Exit Sub
                End If
            End If

            Try
                Select Case True
                    Case locX < locwidth * 0.1 And locY < Me.Height * 0.1
                        FullScreen_KeyDown(sender, New KeyEventArgs(Keys.Escape))
                    Case locX < locwidth * 0.1 And locY > Me.Height * 0.9
                        ' Lifts the menu so its bottom sits 146 px above the form's bottom, but
                        ' only when the form is tall enough; otherwise Top is left as it is.
                        If Me.Height > msOnScreen.Height + 146 Then
                            msOnScreen.Top = Me.Height - msOnScreen.Height - 146
                        End If

                        msOnScreen.Visible = True
                    Case locX < locwidth * 0.1
                        FullScreen_KeyDown(sender, New KeyEventArgs(Keys.Up))
                    ' Clicks at or beyond locwidth miss this zone and fall to the top, bottom or
                    ' centre cases.
                    Case locX > locwidth * 0.9 And locX < locwidth
                        FullScreen_KeyDown(sender, New KeyEventArgs(Keys.Down))
                    Case locY < Me.Height * 0.1
                        FullScreen_KeyDown(sender, New KeyEventArgs(Keys.Left))
                    Case locY > Me.Height * 0.9
                        FullScreen_KeyDown(sender, New KeyEventArgs(Keys.Right))

                    Case Else
                        msOnScreen.Visible = False
                End Select
            Catch ex As Exception

            End Try

        End If

    End Sub

    Private Sub lblFocus_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lblFocus.MouseMove
        ChangeCursor(sender)
    End Sub

    ''' <summary>
    ''' Clicks on the overlay label go through the same screen zones.
    ''' </summary>
    Private Sub lblFocus_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lblFocus.MouseUp
        CheckMouseUp(sender, e)

    End Sub
    Private Sub btnpaging_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles btnPaging.MouseMove
        ChangeCursor(sender)

    End Sub
    ''' <summary>
    ''' Releasing the paging button opens a modal help dialog instead of paging.
    ''' </summary>
    Private Sub btnpaging_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles btnPaging.MouseUp
        Dim mbHelp As New PMPro("https://support.example/hc/en-gb/articles/115000659985-Help-video-Page-navigation")
        mbHelp.ShowDialog()
    End Sub
    ''' <summary>
    ''' rtbtrans is reset from rtbhidden. Each line index listed in mySong.ChordLines (read 1 to
    ''' Count) is then selected whole and replaced by its transposed form. SongKey.TransValue is set
    ''' to sInt first, so the step is relative to the text in rtbhidden. Replacing through
    ''' SelectedText leaves the rest of the RTF untouched.
    ''' </summary>
    Private Sub transposeText(ByVal sInt As Short)
        Dim i As Integer
        mySong.SongKey.TransValue = sInt
        rtbtrans.Rtf = rtbhidden.Rtf
        For i = 1 To mySong.ChordLines.Count
            With rtbtrans
                .SelectionStart = .GetFirstCharIndexFromLine(CInt(mySong.ChordLines(i)))
                .SelectionLength = .Lines(CInt(mySong.ChordLines(i))).Length
                .SelectedText = GlobalVar.TransposedChordLine(.SelectedText, mySong.SongKey, mySong.sLanguage)
            End With
        Next
        ' Writing the result back makes the next call start from the transposed text, so steps add
        ' up.
        rtbhidden.Rtf = rtbtrans.Rtf

    End Sub
    ''' <summary>
    ''' The summed offset wraps into -6..6. For example, 5+3=8 becomes -4 and -7 becomes 5, while 6
    ''' and -6 stay as they are. transposeText briefly leaves TransValue at the step, and the
    ''' assignment that follows it stores the total.
    ''' </summary>
    Private Sub transposeDisplaySong(ByVal sInt As Integer)
        Dim newTransValue As Integer = 0
        newTransValue = mySong.SongKey.TransValue + sInt

        Select Case newTransValue
            Case Is < -6
                newTransValue = newTransValue + 12
            Case Is > 6
                newTransValue = newTransValue - 12
        End Select

        mySong.SongKey.setTransposeKey(newTransValue)

        If Not mySong.DisplayCapoChords Then transposeText(CShort(sInt)) ' capo chords keep their shapes; the capo moves
        mySong.SongKey.TransValue = newTransValue
        If mySong.DisplayCapoChords = True Then
            ' In capo mode the text is left alone; the capo key takes the transposed key, and the
            ' fret shown is derived from its TransValue.
            mySong.CapoDisplayText = rtbhidden.Rtf
            mySong.CapoKey.CurrentKey = mySong.SongKey.TransposeKey
            mySong.CapoKey.getTransVal()
            setFret(mySong.CapoKey.TransValue)

            DisplayrtbSong(mySong.CapoDisplayText)
        Else
            mySong.DisplayText = rtbhidden.Rtf
            DisplayrtbSong(mySong.DisplayText)
        End If
    End Sub
    ''' <summary>
    ''' Works like transposeDisplaySong, but the offset starts from and is saved on the playlist
    ''' entry. curPLSong must be found by IndexOf in curPlaylist.SongList, because every write-back
    ''' goes to the element at that index.
    ''' </summary>
    Private Sub startTrans(ByVal sint As Integer)
        Dim newTransValue As Integer = 0

        newTransValue = curPLSong.PLTransVal + sint

        Select Case newTransValue
            Case Is < -6

                newTransValue = newTransValue + 12
            Case Is > 6
                newTransValue = newTransValue - 12
        End Select

        mySong.SongKey.setTransposeKey(newTransValue)

        If Not curPLSong.PLDisplayCapoChords Then transposeText(CShort(sint)) ' capo chords keep their shapes; the capo moves

        ' mySong.SongKey returns to 0, and the offset lives only on the playlist entry.
        mySong.SongKey.TransValue = 0
        curPLSong.PLTransVal = newTransValue
        GlobalVar.curPlaylist.SongList(GlobalVar.curPlaylist.SongList.IndexOf(curPLSong)).PLTransVal = curPLSong.PLTransVal
        GlobalVar.curPlaylist.SongList(GlobalVar.curPlaylist.SongList.IndexOf(curPLSong)).PLCapoKey.CurrentKey = mySong.SongKey.TransposeKey

        If curPLSong.PLDisplayCapoChords = True Then
            curPLSong.PLCapoDisplayText = rtbhidden.Rtf
            curPLSong.PLCapoKey.CurrentKey = mySong.SongKey.TransposeKey
            curPLSong.PLCapoKey.getTransVal()
            setFret(curPLSong.PLCapoKey.TransValue)
            GlobalVar.curPlaylist.SongList(GlobalVar.curPlaylist.SongList.IndexOf(curPLSong)).PLCapoDisplayText = curPLSong.PLCapoDisplayText

            DisplayrtbSong(curPLSong.PLCapoDisplayText)

        Else
            GlobalVar.curPlaylist.SongList(GlobalVar.curPlaylist.SongList.IndexOf(curPLSong)).PLDisplayText = rtbhidden.Rtf
            curPLSong.PLDisplayText = rtbhidden.Rtf
            DisplayrtbSong(curPLSong.PLDisplayText)
        End If

    End Sub
    ''' <summary>
    ''' Viewers are hidden while the playlist is laid out and resized. Afterwards every viewer is
    ''' shown again, including any that DisplaySongImage had left hidden.
    ''' </summary>
    Private Sub tsmPlaylist_Click(sender As System.Object, e As System.EventArgs) Handles tsmPlaylist.Click
        Dim imgCont As Object
        For Each imgCont In Me.Controls
            If TypeOf imgCont Is GdPicture14.GdViewer Then

                pb = CType(imgCont, GdPicture14.GdViewer)
                pb.Visible = False
            End If

        Next
        DisplayPlaylist()
        ResizePics()
        msOnScreen.Visible = False

        For Each imgCont In Me.Controls
            If TypeOf imgCont Is GdPicture14.GdViewer Then

                pb = CType(imgCont, GdPicture14.GdViewer)
                pb.ZoomMode = ViewerZoomMode.ZoomModeFitToViewer


                pb.Visible = True
            End If

        Next

    End Sub

    ''' <summary>
    ''' With the playlist hidden and ShowAudio on, playback goes to GlobalVar.PlaySongAudio.
    ''' Otherwise the embedded player toggles: it starts at the saved volume, or it saves the
    ''' current volume and stops. An empty AudioPath does nothing on the embedded path.
    ''' </summary>
    Private Sub mnuAudio_Click(sender As System.Object, e As System.EventArgs) Handles tsmAudio.Click
        If pnlPL.Visible = False And GlobalVar.CurrentUser.ShowAudio = True Then

            GlobalVar.PlaySongAudio(mySong.AudioPath)

        Else
            If mySong.AudioPath = "" Then
                Exit Sub
            Else

                If AxWindowsMediaPlayer1 IsNot Nothing Then
                    If AxWindowsMediaPlayer1.playState <> WMPLib.WMPPlayState.wmppsPlaying Then
                        AxWindowsMediaPlayer1.settings.volume = GlobalVar.CurrentUser.aVolume
                        Me.AxWindowsMediaPlayer1.Ctlcontrols.play()

                    Else
                        GlobalVar.CurrentUser.aVolume = AxWindowsMediaPlayer1.settings.volume
                        GlobalVar.CurrentUser.saveAudioVolume()
                        Me.AxWindowsMediaPlayer1.Ctlcontrols.stop()
                    End If
                End If
                btnPL.Focus()
            End If
        End If
        msOnScreen.Visible = False
    End Sub

    Private Sub mnuNotes_Click(sender As System.Object, e As System.EventArgs) Handles tsmNotes.Click
        msOnScreen.Visible = False
        ShowPerfNotes()

    End Sub
    ''' <summary>
    ''' Playlist notes are shown when the list has items, mbDisplayNow is off and listType is 0;
    ''' otherwise the song's notes are shown. While the panel is visible, this only switches tab 1
    ''' back to tab 0.
    ''' </summary>
    Private Sub ShowPerfNotes()
        If pnlPL.Visible = False Then
            If lbPlaylist.Items.Count > 0 And mbDisplayNow = False And listType = 0 Then
                DisplayPLNotes()

            Else
                DisplayNotes()
            End If
        Else
            If TabControl1.SelectedIndex = 1 Then
                TabControl1.SelectedIndex = 0
            End If
        End If

    End Sub
    Private Sub mnuTempo_Click(sender As System.Object, e As System.EventArgs) Handles tsmTempo.Click
        ShowTempo()
        msOnScreen.Visible = False
    End Sub
    Private Sub mnuBlack_Click(sender As System.Object, e As System.EventArgs) Handles tsmBlack.Click
        msOnScreen.Visible = False
        BlackScreen()

    End Sub
    ''' <summary>
    ''' The modal canvas blocks this form until it is closed. WhiteScreen does the same with white.
    ''' </summary>
    Private Sub BlackScreen()
        Dim canvasForm As New frmCanvas

        canvasForm.BackColor = Color.Black
        canvasForm.ShowDialog()

    End Sub
    Private Sub WhiteScreen()
        Dim canvasForm As New frmCanvas

        canvasForm.BackColor = Color.White
        canvasForm.ShowDialog()

    End Sub
    Private Sub mnuWhite_Click(sender As System.Object, e As System.EventArgs) Handles tsmWhite.Click
        msOnScreen.Visible = False
        WhiteScreen()

    End Sub

    Private Sub tsmCloseMenu_Click(sender As System.Object, e As System.EventArgs) Handles tsmCloseMenu.Click
        msOnScreen.Visible = False
    End Sub

    Private Sub tsmEscape_Click(ByVal sender As Object, e As System.EventArgs) Handles tsmEscape.Click
        FullScreen_KeyDown(sender, New KeyEventArgs(Keys.Escape))
    End Sub

    Private Sub tsmplus_Click(ByVal sender As Object, e As System.EventArgs) Handles tsmplus.Click
        FullScreen_KeyDown(sender, New KeyEventArgs(Keys.Add))
    End Sub

    Private Sub tsmminus_Click(ByVal sender As Object, e As System.EventArgs) Handles tsmminus.Click
        FullScreen_KeyDown(sender, New KeyEventArgs(Keys.Subtract))

    End Sub

    ''' <summary>
    ''' Mouse buttons, Pause, A, and the volume and media keys are ignored. Any other key is passed
    ''' to the form's key handler unless mbkeydown is set, in which case one key is swallowed and
    ''' the flag cleared.
    ''' </summary>
    Private Sub AxWindowsMediaPlayer1_KeyUpEvent(ByVal sender As Object, ByVal e As AxWMPLib._WMPOCXEvents_KeyUpEvent) Handles AxWindowsMediaPlayer1.KeyUpEvent
        Select Case e.nKeyCode
            Case Keys.LButton, Keys.RButton, Keys.MButton, Keys.Pause, Keys.A, Keys.VolumeMute, Keys.VolumeDown, Keys.VolumeUp, Keys.MediaStop, Keys.Play
                Exit Sub
            Case Else
                If mbkeydown = False Then
                    FullScreen_KeyDown(sender, New KeyEventArgs(CType(e.nKeyCode, Keys)))
                Else
                    mbkeydown = False
                End If
        End Select
    End Sub

    Private Sub lbPlaylist_Leave(sender As System.Object, e As System.EventArgs) Handles lbPlaylist.Leave
        lbPlaylist.Update()
    End Sub

    Private Sub lbPlaylist_LostFocus(sender As System.Object, e As System.EventArgs) Handles lbPlaylist.LostFocus
        lbPlaylist.Update()
    End Sub

    ''' <summary>
    ''' FSpps 0 turns on tablet mode for a portrait form, 1 forces it on, and any other value turns
    ''' it off. Layout and redraw run only once pcolImgCtls exists. A visible playlist is hidden and
    ''' rebuilt; otherwise the panel docks at the side (width pw) or at the bottom (height ph) with
    ''' the matching splitter orientation. The song is then redrawn from the playlist when listType
    ''' is 0, and directly otherwise.
    ''' </summary>
    Private Sub FullScreenNew_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        Select Case GlobalVar.CurrentUser.FSpps
            Case 0
                If Me.Width < Me.Height Then
                    mbTabletMode = True
                Else
                    mbTabletMode = False
                End If
            Case 1
                mbTabletMode = True
            Case Else
                mbTabletMode = False
        End Select


        If pcolImgCtls IsNot Nothing Then
            If pnlPL.Visible = True Then
                pnlPL.Visible = False

                DisplayPlaylist()
            Else
                With pnlPL
                    If GlobalVar.CurrentUser.PLMode = False Or Me.Width > Me.Height Then
                        .Dock = DockStyle.None
                        .Width = pw
                        scPL.Orientation = Orientation.Horizontal
                    Else
                        .Dock = DockStyle.Bottom
                        .Height = ph
                        scPL.Orientation = Orientation.Vertical


                    End If
                End With
            End If
            If listType = 0 Then
                DisplayPLSong()
            Else
                DisplaySong()
            End If

        End If

    End Sub
End Class
