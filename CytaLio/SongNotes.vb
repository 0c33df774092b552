Imports VistaDB.Provider

''' <summary>
''' The notes of the song on the full screen, in a small window over it: shown read only, edited
''' and saved to Songs.Notes (the song and its copy in curSongs follow), or the edit dropped.
''' FullScreenNew sets thisSong and the text each time it shows the window.
''' </summary>
Public Class SongNotes
    Private pSong As Song
    Private pEdit As Boolean = False

    ''' <summary>
    ''' The song whose notes are shown; saving writes to it.
    ''' </summary>
    Public Property thisSong As Song
        Get
            Return pSong
        End Get
        Set(value As Song)
            pSong = value
        End Set
    End Property

    ''' <summary>
    ''' True while the notes are being edited.
    ''' </summary>
    Public ReadOnly Property mbEdit As Boolean
        Get
            Return pEdit
        End Get
    End Property

    Private Sub SongNotes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            rtbNotes.Font = New Font(rtbNotes.Font.FontFamily, CurrentUser.nSize)
        Catch ex As Exception
        End Try
        ' The caller places the window; it is moved back inside the screen where it would overhang.
        Dim rcScreen As Rectangle = Screen.FromPoint(Location).WorkingArea
        Dim x As Integer = Math.Max(rcScreen.Left, Math.Min(Left, rcScreen.Right - Width))
        Dim y As Integer = Math.Max(rcScreen.Top, Math.Min(Top, rcScreen.Bottom - Height))
        Location = New Point(x, y)
    End Sub

    Private Sub tsEditNotes_Click(sender As Object, e As EventArgs) Handles tsEditNotes.Click
        If pSong IsNot Nothing Then setEditMode(True)
    End Sub

    Private Sub tsSave_Click(sender As Object, e As EventArgs) Handles tsSave.Click
        SaveNotes()
    End Sub

    Private Sub tsCancelEdit_Click(sender As Object, e As EventArgs) Handles tsCancelEdit.Click
        CancelEdit()
    End Sub

    ''' <summary>
    ''' Drops the changes: the box shows the song's stored notes again, read only.
    ''' </summary>
    Public Sub CancelEdit()
        If pSong IsNot Nothing Then rtbNotes.Text = pSong.Notes
        setEditMode(False)
    End Sub

    ''' <summary>
    ''' Writes the notes to Songs.Notes; on success the song and its cached copy take them and the
    ''' edit ends, on failure the edit stays open so that nothing typed is lost.
    ''' </summary>
    Public Function SaveNotes() As Boolean
        Dim saved As Boolean = False
        If pSong Is Nothing Then Return False
        Try
            Using con As New VistaDBConnection(dbConnections.curConString)
                con.Open()
                Dim cmd As VistaDBCommand = con.CreateCommand
                cmd.CommandText = "Update Songs set Notes = @Notes where SongID = @SongID"
                cmd.CommandType = CommandType.Text
                cmd.Parameters.AddWithValue("@Notes", rtbNotes.Text)
                cmd.Parameters.AddWithValue("@SongID", pSong.SongID)
                If cmd.ExecuteNonQuery() = 1 Then saved = True
                con.Close()
            End Using
        Catch ex As Exception
            saved = False
            ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
        End Try
        If saved Then
            pSong.Notes = rtbNotes.Text
            ' The full-screen view showing this song shows the new notes in its panel too.
            If TypeOf Owner Is FullScreenNew AndAlso CType(Owner, FullScreenNew).mySong Is pSong Then CType(Owner, FullScreenNew).rtbNotes.Text = rtbNotes.Text
            Try
                CType(curSongs.Item(CStr(pSong.SongID)), Song).Notes = rtbNotes.Text
            Catch ex As Exception
                ' A song not in the cache has nothing more to update.
            End Try
            setEditMode(False)
        End If
        Return saved
    End Function

    Private Sub setEditMode(bVal As Boolean)
        pEdit = bVal
        tsSave.Enabled = bVal
        tsSave.Visible = bVal
        tsCancelEdit.Enabled = bVal
        tsCancelEdit.Visible = bVal
        tsEditNotes.Enabled = Not bVal
        rtbNotes.ReadOnly = Not bVal
        If bVal Then rtbNotes.Focus()
    End Sub

    Private Sub SongNotes_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Escape hides the window when nothing is being edited, as the N key does.
        If e.KeyCode = Keys.Escape And Not pEdit Then
            e.Handled = True
            Hide()
        End If
    End Sub

    Private Sub SongNotes_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If pEdit Then
            If ShowMessageBox(getLangMessage("Editing notes! Do you want to save changes?"), getLangMessage("Save changes"), getLangString("Yes"), getLangString("No")) = DialogResult.Yes Then
                ' A failed save keeps the window open with the text.
                If Not SaveNotes() Then e.Cancel = True
            Else
                CancelEdit()
            End If
        End If
    End Sub
End Class
