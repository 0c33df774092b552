' Manages the full-screen form's lifecycle, keyboard routing and cursor feedback. Load sets up
' hidden rich-text controls, the focus label and the media player volume. Closing saves changed
' user preferences and the current volume, then shuts down the player. Closed records stats and
' releases image controls. Arrow keys are dispatched on press and flagged so the matching KeyUp
' does not dispatch them again, while all other keys are dispatched on release.
Imports GdPicture14
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports CytaLio.My.Resources
Imports System.Math

Partial Public Class FullScreenNew
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Converts a signed value into a capo label: -3 gives "(Capo 3)", 5 gives "(Capo 7)" through
    ''' 12 - 5, and 0 gives "(Capo 0)".
    ''' </summary>
    Private Sub setFret(intT As Integer)
        strFretNo = ""
        Dim intCapo As Integer = intT
        If intCapo < 0 Then
            intCapo = 0 - intCapo
        ElseIf intCapo > 0 Then
            intCapo = 12 - intCapo

        End If
        strFretNo = " (Capo " + CStr(intCapo) + ")"
    End Sub


    Private Sub FullScreen_KeyUp(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles Me.KeyUp
        ' Keys are ignored while the title box or list has focus or notes are being edited, so
        ' typing there is not taken as navigation.
        If (tbtitles.Focused = False And lbTitles.Focused = False) And mbEditNotes = False Then
            ' A cleared flag means KeyDown did not dispatch this key, so it is handled now on
            ' release; otherwise the flag is only reset.
            If mbkeydown = False Then
                FullScreen_KeyDown(sender, e)
            Else
                mbkeydown = False


            End If
        End If
    End Sub

    Private Sub FullScreen_KeysDown(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles Me.KeyDown
        If (tbtitles.Focused = False And lbTitles.Focused = False) And mbEditNotes = False Then
            Select Case e.KeyCode
                Case Keys.Left, Keys.Up, Keys.Right, Keys.Down
                    ' The flag tells the following KeyUp that this arrow key was already
                    ' dispatched.
                    mbkeydown = True
                    FullScreen_KeyDown(sender, e)
                Case Else
                    ' Clearing the flag lets KeyUp dispatch non-arrow keys.
                    mbkeydown = False
            End Select

        End If
    End Sub

    Private Sub FullScreenNew_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        pnlPL.Visible = False
        mbEscaping = False
        mbFirst = False
        mbadded = False
        gCanvas = False
        dtTime = Now()
        lblFocus.BorderStyle = BorderStyle.None
        lblFocus.Text = ""

        lblFocus.AutoSize = True


        ' Both hidden controls have word wrap off and a very large size, so long lines stay
        ' unwrapped.
        rtbhidden = New RichTextBoxPrintCtrl()
        With rtbhidden
            .Visible = False
            .WordWrap = False
            .Width = 5000
            .Height = 2000
        End With
        rtbtrans = New RichTextBoxPrintCtrl()
        With rtbtrans
            .Visible = False
            .WordWrap = False
            .Width = 5000
            .Height = 2000
        End With

        lblFocus.ForeColor = GlobalVar.CurrentUser.userRTFColour.Textcol
        lblFocus.Font = New Font(ff, 16, FontStyle.Bold)
        curDisplayedSongs = New Collection

        ' Any error while setting the player volume is swallowed, so loading the form still
        ' completes.
        Try
            If AxWindowsMediaPlayer1 IsNot Nothing Then
                AxWindowsMediaPlayer1.settings.volume = CurrentUser.aVolume
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub FullScreenNew_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Each preference is written only when the checkbox differs from the stored value.
            If CurrentUser.AutoPL <> chkPLDisplay.Checked Then
                CurrentUser.AutoPL = chkPLDisplay.Checked
                CurrentUser.saveAutoPL()
            End If
            If CurrentUser.PlayAudio <> chkAudio.Checked Then
                CurrentUser.PlayAudio = chkAudio.Checked
                CurrentUser.SavePlayAudio()
            End If

        Catch ex As Exception

        End Try

        Try
            If AxWindowsMediaPlayer1 IsNot Nothing Then
                CurrentUser.aVolume = AxWindowsMediaPlayer1.settings.volume
                CurrentUser.saveAudioVolume()

                ' Stop and close run only while playing; Dispose runs whenever the player exists.
                If AxWindowsMediaPlayer1.playState = WMPLib.WMPPlayState.wmppsPlaying Then
                    AxWindowsMediaPlayer1.Ctlcontrols.stop()
                    AxWindowsMediaPlayer1.close()
                End If

                AxWindowsMediaPlayer1.Dispose()
            End If
        Catch ex As Exception

        End Try
        Try
            ' If there is no active MDI child, this access throws and the empty Catch ignores it.
            If MDIMain.ActiveMdiChild.Name = "SelectSong" Then
                DirectCast(MDIMain.ActiveMdiChild, SelectSong).fScreenLoaded = False
            End If

        Catch ex As Exception

        End Try


    End Sub


    Private Sub FullScreen_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' The closed flag is set before stats and cleanup, so it is set even if those fail.
        m_closed = True
        Try
            ' Stats are added only when at least one song was displayed.
            If curDisplayedSongs.Count > 0 Then
                AddToStats()
            End If

        Catch ex As Exception

        End Try

        Try
            If pcolImgCtls IsNot Nothing Then


                ' The Collection is 1-based, so indexing runs from 1 to Count.
                For intC As Integer = 1 To pcolImgCtls.Count
                    DirectCast(pcolImgCtls.Item(intC), imagectl).clearImage()
                Next
                pcolImgCtls.Clear()

            End If

            DeletePics()

        Catch ex As Exception

        End Try
        mbEscaping = False
        SelectSong.mbShown = True

    End Sub


    Private Sub FullScreen_MouseMove(sender As Object, e As MouseEventArgs) Handles Me.MouseMove
        ChangeCursor(sender)

    End Sub

    Private Sub FullScreen_MouseUp(sender As Object, e As MouseEventArgs) Handles Me.MouseUp

        CheckMouseUp(sender, e)
    End Sub
    Private Sub ChangeCursor(sender As Object)

        Dim intWidth As Integer
        Dim intHeight As Integer
        Dim pos_x As Integer = Me.PointToClient(System.Windows.Forms.Cursor.Position).X
        Dim pos_y As Integer = Me.PointToClient(System.Windows.Forms.Cursor.Position).Y
        ' The cursor is left unchanged while escaping.
        If mbEscaping = False Then


            Try

                If pnlPL.Visible = True Then

                    ' A visible playlist panel is taken off the width in landscape or when PLMode
                    ' is off, and off the height otherwise.
                    If Me.Width > Me.Height Or GlobalVar.CurrentUser.PLMode = False Then
                        intWidth = Me.Width - pw
                        intHeight = Me.Height

                    Else
                        intWidth = Me.Width
                        intHeight = Me.Height - ph
                    End If
                Else
                    intWidth = Me.Width
                    intHeight = Me.Height
                End If

                ' Outer 10% bands show a hand cursor. For example, with width 1000 and pw 200,
                ' intWidth is 800, so x below 80 or above 720 shows the hand.
                If (pos_x < (intWidth * 0.1) Or pos_x > (intWidth * 0.9) Or pos_y < (intHeight * 0.1) Or pos_y > (intHeight * 0.9)) = True Then
                    Me.Cursor = Cursors.Hand
                Else
                    Me.Cursor = Cursors.Default
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub

End Class
