''' <summary>
''' One song of the library as the program holds it in memory (curSongs).
''' </summary>
Public Class Song
    Private pAuthor As String = ""

    Public Property Author As String
        Get
            Return pAuthor
        End Get
        Set(value As String)
            pAuthor = value
        End Set
    End Property

End Class
