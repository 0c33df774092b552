Imports VistaDB.Provider

''' <summary>
''' Edits a song's chord sheet (pnlChords) and lyrics (pnlLyrics), one at a time as chosen in the
''' tree; strCurrentNodeName names the part shown, for find and replace (frmReplace).
''' </summary>
Public Class SongEditor
    ''' <summary>"nodeChords" or "nodeLyrics": the part being edited.</summary>
    Public strCurrentNodeName As String = "nodeChords"
    ''' <summary>Raised after the song is saved and its display text rebuilt.</summary>
    Public Event SongSaved(ByVal thisSong As Song)

    Private pSong As Song
    Private frmFind As frmReplace

    Public Property mySong As Song
        Get
            Return pSong
        End Get
        Set(value As Song)
            pSong = value
        End Set
    End Property

    Private ReadOnly Property panels As iSongEditorPanel()
        Get
            Return New iSongEditorPanel() {pnlChords, pnlLyrics}
        End Get
    End Property

    Private Sub SongEditor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If pSong Is Nothing Then Exit Sub
        Text = LanguageStrings.getLangString("Song editor") & " - " & pSong.CurrentTitle
        For Each pnl As iSongEditorPanel In panels
            pnl.mySong = pSong
            pnl.LoadSettings()
        Next
        showPart(strCurrentNodeName)
    End Sub

    ''' <summary>Shows the part named by the tree node ("nodeChords" or "nodeLyrics").</summary>
    Public Sub showPart(ByVal strNodeName As String)
        If strNodeName <> "nodeChords" And strNodeName <> "nodeLyrics" Then Exit Sub
        strCurrentNodeName = strNodeName
        If tvSong.SelectedNode Is Nothing OrElse tvSong.SelectedNode.Name <> strNodeName Then tvSong.SelectedNode = tvSong.Nodes(strNodeName)
        pnlChords.Visible = (strNodeName = "nodeChords")
        pnlLyrics.Visible = (strNodeName = "nodeLyrics")
    End Sub

    Private Sub tvSong_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles tvSong.AfterSelect
        If e.Node IsNot Nothing Then showPart(e.Node.Name)
    End Sub

    Private Sub tsbReplace_Click(sender As Object, e As EventArgs) Handles tsbReplace.Click
        ShowFindReplace()
    End Sub

    ''' <summary>Opens find and replace on the part being edited.</summary>
    Public Function ShowFindReplace() As frmReplace
        If frmFind Is Nothing OrElse frmFind.IsDisposed Then
            frmFind = New frmReplace
            ' Beside the editor's top right corner, clear of the text.
            frmFind.StartPosition = FormStartPosition.Manual
            frmFind.Location = PointToScreen(New Point(Math.Max(0, ClientSize.Width - frmFind.Width - 20), tsEditor.Bottom + 20))
        End If
        frmFind.activeParent = Me
        frmFind.Show()
        frmFind.Activate()
        Return frmFind
    End Function

    Private Sub SongEditor_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control And (e.KeyCode = Keys.H Or e.KeyCode = Keys.F) Then
            e.SuppressKeyPress = True
            ShowFindReplace()
        ElseIf e.Control And e.KeyCode = Keys.S Then
            e.SuppressKeyPress = True
            SaveSong()
        End If
    End Sub

    Private Sub tsbSave_Click(sender As Object, e As EventArgs) Handles tsbSave.Click
        SaveSong()
    End Sub

    Private Sub tsbClose_Click(sender As Object, e As EventArgs) Handles tsbClose.Click
        Close()
    End Sub

    Public Function hasChanges() As Boolean
        For Each pnl As iSongEditorPanel In panels
            If pnl.hasChanges Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Saves the parts that changed to the library and into the song (the one in curSongs), whose
    ''' display text is then built again. Returns False when a part is not valid or saving fails.
    ''' </summary>
    Public Function SaveSong() As Boolean
        For Each pnl As iSongEditorPanel In panels
            If pnl.hasChanges AndAlso Not pnl.IsValid Then
                ShowWarningMessagbox(pnl.errormessage, LanguageStrings.getLangMessage("Error"), "OK", "")
                Return False
            End If
        Next
        Dim lstChanged As New List(Of iSongEditorPanel)
        For Each pnl As iSongEditorPanel In panels
            If pnl.hasChanges Then lstChanged.Add(pnl)
        Next
        Try
            Using con As New VistaDBConnection(dbConnections.curConString)
                con.Open()
                Dim cmd As VistaDBCommand = con.CreateCommand
                For Each pnl As iSongEditorPanel In lstChanged
                    pnl.Save(cmd)
                Next
                con.Close()
            End Using
        Catch ex As Exception
            ShowWarningMessagbox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
            Return False
        End Try
        ' The song in memory takes the changes once they are in the library.
        For Each pnl As iSongEditorPanel In lstChanged
            pnl.updateMySong()
        Next
        Using rtbWork As New pmlink.ExtendedRichTextBox.RichTextBoxPrintCtrl
            setDisplayText(pSong, rtbWork)
        End Using
        RaiseEvent SongSaved(pSong)
        Return True
    End Function

    Private Sub SongEditor_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If hasChanges() Then
            Select Case MessageBox.Show(LanguageStrings.getLangMessage("Save changes to this song?"), LanguageStrings.getLangMessage("Save changes"), MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                Case DialogResult.Yes
                    If Not SaveSong() Then e.Cancel = True
                Case DialogResult.Cancel
                    e.Cancel = True
            End Select
        End If
        If Not e.Cancel AndAlso frmFind IsNot Nothing AndAlso Not frmFind.IsDisposed Then frmFind.Close()
    End Sub
End Class
