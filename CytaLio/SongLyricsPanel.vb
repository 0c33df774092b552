Imports VistaDB.Provider

''' <summary>
''' The song editor's lyrics part: the words in rtbLyrics, saved to Songs.LyricsFile and LyricsText.
''' </summary>
Public Class SongLyricsPanel
    Inherits UserControl
    Implements iSongEditorPanel

    Friend WithEvents rtbLyrics As pmlink.ExtendedRichTextBox.RichTextBoxPrintCtrl
    Private pSong As Song
    Private pErrorMessage As String = ""
    Private mbChanged As Boolean = False
    ''' <summary>
    ''' True while LoadSettings fills the box, so the TextChanged raised by loading is not taken as
    ''' an edit.
    ''' </summary>
    Private mbLoading As Boolean = False

    Public Sub New()
        rtbLyrics = New pmlink.ExtendedRichTextBox.RichTextBoxPrintCtrl
        rtbLyrics.Name = "rtbLyrics"
        rtbLyrics.Dock = DockStyle.Fill
        rtbLyrics.WordWrap = False
        rtbLyrics.AcceptsTab = True
        Controls.Add(rtbLyrics)
        Name = "SongLyricsPanel"
    End Sub

    Public Property mySong As Song Implements iSongEditorPanel.mySong
        Get
            Return pSong
        End Get
        Set(value As Song)
            pSong = value
        End Set
    End Property

    Public Property errormessage As String Implements iSongEditorPanel.errormessage
        Get
            Return pErrorMessage
        End Get
        Set(value As String)
            pErrorMessage = value
        End Set
    End Property

    ''' <summary>Shows the song's own lyrics, or those taken from its chord sheet.</summary>
    Public Sub LoadSettings() Implements iSongEditorPanel.LoadSettings
        mbLoading = True
        rtbLyrics.Font = New Font(ff, 11)
        ' A song's own LyricsFile wins when it is not empty; a song with LyricsFile "" shows its
        ' Lyrics instead.
        loadSheet(rtbLyrics, If(pSong.LyricsFile <> "", pSong.LyricsFile, pSong.Lyrics))
        mbLoading = False
        ' Reloading starts clean, dropping any flag left from an earlier edit.
        mbChanged = False
    End Sub

    Private Sub rtbLyrics_TextChanged(sender As Object, e As EventArgs) Handles rtbLyrics.TextChanged
        If Not mbLoading Then mbChanged = True
    End Sub

    Public Function hasChanges() As Boolean Implements iSongEditorPanel.hasChanges
        Return mbChanged
    End Function

    ''' <summary>Any words will do.</summary>
    Public Function IsValid() As Boolean Implements iSongEditorPanel.IsValid
        pErrorMessage = ""
        Return True
    End Function

    Public Sub setAddParams(cmd As VistaDBCommand) Implements iSongEditorPanel.setAddParams
        ' Fills parameters the caller has already added under these names, with the same text in
        ' both.
        cmd.Parameters("@LyricsFile").Value = rtbLyrics.Text
        cmd.Parameters("@LyricsText").Value = rtbLyrics.Text
    End Sub

    Public Sub Save(cmd As VistaDBCommand) Implements iSongEditorPanel.Save
        ' SongEditor hands one command to each changed panel in turn, so parameters left by an
        ' earlier panel's update are removed first.
        cmd.Parameters.Clear()
        cmd.CommandText = "Update Songs set LyricsFile = @LyricsFile, LyricsText = @LyricsText, MaintDate = @MaintDate where SongID = @SongID"
        cmd.Parameters.AddWithValue("@LyricsFile", rtbLyrics.Text)
        cmd.Parameters.AddWithValue("@LyricsText", rtbLyrics.Text)
        ' Each save stamps the row with the current time.
        cmd.Parameters.AddWithValue("@MaintDate", Now)
        cmd.Parameters.AddWithValue("@SongID", pSong.SongID)
        cmd.ExecuteNonQuery()
        ' Cleared only after the update returns; if it throws, the flag stays set and the editor
        ' still sees unsaved changes.
        mbChanged = False
    End Sub

    ''' <summary>Puts the edited words into the song as its own lyrics.</summary>
    Public Sub updateMySong() Implements iSongEditorPanel.updateMySong
        ' SongEditor calls this only once every changed panel has saved, so the song in memory
        ' never runs ahead of the library.
        pSong.LyricsFile = rtbLyrics.Text
        pSong.Lyrics = rtbLyrics.Text
    End Sub

    ' This part has no list of its own.
    Public Sub AddToList() Implements iSongEditorPanel.AddToList
    End Sub

    Public Sub RemoveFromList() Implements iSongEditorPanel.RemoveFromList
    End Sub

    Public Sub changeIndex() Implements iSongEditorPanel.changeIndex
    End Sub
End Class
