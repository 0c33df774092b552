Imports VistaDB.Provider

''' <summary>
''' The song editor's chord-sheet part: the sheet (RTF) in rtbSong, saved to Songs.SongFile.
''' </summary>
Public Class SongChordsPanel
    Inherits UserControl
    Implements iSongEditorPanel

    Friend WithEvents rtbSong As pmlink.ExtendedRichTextBox.RichTextBoxPrintCtrl
    Private pSong As Song
    Private pErrorMessage As String = ""
    ''' <summary>
    ''' Set by rtbSong_TextChanged for any edit and reported by hasChanges; cleared after loading
    ''' and after a successful Save.
    ''' </summary>
    Private mbChanged As Boolean = False
    ''' <summary>
    ''' True only while LoadSettings fills the box, so the TextChanged events raised by loading are
    ''' not counted as edits.
    ''' </summary>
    Private mbLoading As Boolean = False

    Public Sub New()
        rtbSong = New pmlink.ExtendedRichTextBox.RichTextBoxPrintCtrl
        rtbSong.Name = "rtbSong"
        rtbSong.Dock = DockStyle.Fill
        rtbSong.WordWrap = False
        rtbSong.AcceptsTab = True
        Controls.Add(rtbSong)
        Name = "SongChordsPanel"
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

    ''' <summary>Shows the song's chord sheet in the display font.</summary>
    Public Sub LoadSettings() Implements iSongEditorPanel.LoadSettings
        mbLoading = True
        rtbSong.Font = New Font(ff, 11)
        ' mySong must be set before this call; with pSong Nothing, reading SongFile throws.
        loadSheet(rtbSong, pSong.SongFile)
        mbLoading = False
        ' Cleared after mbLoading drops, so a freshly loaded sheet always starts unchanged.
        mbChanged = False
    End Sub

    Private Sub rtbSong_TextChanged(sender As Object, e As EventArgs) Handles rtbSong.TextChanged
        If Not mbLoading Then mbChanged = True
    End Sub

    Public Function hasChanges() As Boolean Implements iSongEditorPanel.hasChanges
        Return mbChanged
    End Function

    ''' <summary>A page break must stand on a line of its own, as pages are counted by such lines.</summary>
    Public Function IsValid() As Boolean Implements iSongEditorPanel.IsValid
        pErrorMessage = ""
        For Each strLine As String In rtbSong.Lines
            ' Text comparison ignores case, so a line "  <PAGE BREAK>  " passes, since trimmed it
            ' equals the marker, while "Chorus <Page Break>" fails.
            If InStr(1, strLine, strPageBreak, CompareMethod.Text) > 0 And String.Compare(strLine.Trim, strPageBreak, True) <> 0 Then
                pErrorMessage = LanguageStrings.getLangMessage("<Page Break> must be on a line of its own:") & " " & strLine.Trim
                Return False
            End If
        Next
        Return True
    End Function

    Public Sub setAddParams(cmd As VistaDBCommand) Implements iSongEditorPanel.setAddParams
        ' Only fills the value: the command must already hold an @SongFile parameter.
        cmd.Parameters("@SongFile").Value = rtbSong.Rtf
    End Sub

    Public Sub Save(cmd As VistaDBCommand) Implements iSongEditorPanel.Save
        ' Drops whatever parameters the command carries, so only these three are bound to the
        ' update.
        cmd.Parameters.Clear()
        cmd.CommandText = "Update Songs set SongFile = @SongFile, MaintDate = @MaintDate where SongID = @SongID"
        cmd.Parameters.AddWithValue("@SongFile", rtbSong.Rtf)
        cmd.Parameters.AddWithValue("@MaintDate", Now)
        cmd.Parameters.AddWithValue("@SongID", pSong.SongID)
        cmd.ExecuteNonQuery()
        ' Changes are no longer pending after the row is written; an exception from
        ' ExecuteNonQuery leaves mbChanged set.
        mbChanged = False
    End Sub

    ''' <summary>Puts the edited sheet into the song; its pages and chord lines follow it.</summary>
    Public Sub updateMySong() Implements iSongEditorPanel.updateMySong
        pSong.SongFile = rtbSong.Rtf
        ' Pages are counted from the plain text, not the RTF markup.
        pSong.Pages = countPages(rtbSong.Text)
        pSong.ChordLines = Nothing
        ' Both are dropped so they are rebuilt from the new sheet; CapoDisplayText Nothing marks
        ' the capo sheet as not yet built.
        pSong.CapoDisplayText = Nothing
    End Sub

    ' This part has no list of its own.
    Public Sub AddToList() Implements iSongEditorPanel.AddToList
    End Sub

    Public Sub RemoveFromList() Implements iSongEditorPanel.RemoveFromList
    End Sub

    Public Sub changeIndex() Implements iSongEditorPanel.changeIndex
    End Sub
End Class
