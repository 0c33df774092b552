''' <summary>
''' Notes for one entry of the running playlist, beside the song's own notes (read only). OK keeps
''' the text in thisPLsong and in the entry of curPlaylist that shows this song (the current entry
''' when it does, else the first that holds the song), then gives DialogResult.OK, so that
''' FullScreenNew reads the new text from its curPLSong. Cancel changes nothing.
''' </summary>
Public Class EditPLNotes
    Private pPLSong As PLSong
    Private pSong As Song
    Private pPLID As Integer

    ''' <summary>
    ''' The entry's notes come in and go out through PLNotes.
    ''' </summary>
    Public Property thisPLsong As PLSong
        Get
            Return pPLSong
        End Get
        Set(value As PLSong)
            pPLSong = value
        End Set
    End Property

    ''' <summary>
    ''' The song of the entry: its SongID finds the entry, its Notes are shown.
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
    ''' The playlist's id (curPlaylist.PLID).
    ''' </summary>
    Public Property thisPLID As Integer
        Get
            Return pPLID
        End Get
        Set(value As Integer)
            pPLID = value
        End Set
    End Property

    Private Sub EditPLNotes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If pSong IsNot Nothing Then rtbSongNotes.Text = pSong.Notes
        If pPLSong IsNot Nothing Then rtbPLNotes.Text = pPLSong.PLNotes
        rtbPLNotes.Select()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If pPLSong Is Nothing Then pPLSong = New PLSong
        pPLSong.PLNotes = rtbPLNotes.Text
        Dim entry As PLSong = findEntry()
        If entry IsNot Nothing Then entry.PLNotes = rtbPLNotes.Text
        DialogResult = DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' The entry of curPlaylist that shows thisSong: the current one (PLIndex) when it does, else
    ''' the first with the same SongID; Nothing when there is none.
    ''' </summary>
    Private Function findEntry() As PLSong
        Try
            If curPlaylist Is Nothing Or pSong Is Nothing Then Return Nothing
            With curPlaylist
                If .PLIndex >= 0 And .PLIndex < .SongList.Count Then
                    If .SongList(.PLIndex).Details.SongID = pSong.SongID Then Return .SongList(.PLIndex)
                End If
                For i As Integer = 0 To .SongList.Count - 1
                    If .SongList(i).Details.SongID = pSong.SongID Then Return .SongList(i)
                Next
            End With
        Catch ex As Exception
        End Try
        Return Nothing
    End Function
End Class
