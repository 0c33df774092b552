Imports CytaLio

''' <summary>
''' A library database made by TestDb in a temp folder and made current for the program's classes
''' (dbConnections, curSongs, curPlaylist), with songs added to it.
''' </summary>
Friend Class SongTestData
    Implements IDisposable

    Public ReadOnly Folder As String = TestDb.NewFolder()

    Public Sub New()
        dbConnections = New pmlink.dbConClass
        dbConnections.curDBase = TestDb.Create(Folder)
        curSongs = New Collection
        curPlaylist = Nothing
    End Sub

    Public Function Exec(ByVal strSQL As String, ParamArray values() As Object) As Object
        Return TestDb.Scalar(dbConnections.curDBase, strSQL, values)
    End Function

    ''' <summary>Adds a song whose chord sheet is the plain text given (lines split by vbLf).</summary>
    Public Function AddSong(ByVal strTitle As String, ByVal strKey As String, ByVal strSheet As String, Optional ByVal strCapo As String = "", Optional ByVal intLang As Integer = 0) As Integer
        Dim rtb As New RichTextBox
        rtb.Text = strSheet
        Dim strFirst As String = (From l In strSheet.Split(ChrW(10)) Where l.Trim <> "" And Not MusicKey.isChordLine(l, intLang)).FirstOrDefault
        Return CInt(Exec("Insert into Songs(DefaultTitle, FirstLine, Author, SongKey, CapoKey, DisplayCapo, SongFile, LyricsFile, [Language], songGUID) values(@p0, @p1, 'J. Newton', @p2, @p3, @p4, @p5, '', @p6, @p7); Select @@IDENTITY",
             strTitle, If(strFirst, ""), strKey, strCapo, strCapo <> "", rtb.Rtf, intLang, Guid.NewGuid.ToString))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        TestDb.DeleteFolder(Folder)
    End Sub
End Class
