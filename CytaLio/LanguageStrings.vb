''' <summary>
''' The program's texts by kind. No translations ship, so each gives the English text it is given.
''' </summary>
Public Module LanguageStrings

    Public Function getLangMessage(ByVal strText As String) As String
        Return strText
    End Function

    Public Function getLangWebMsg(ByVal strText As String) As String
        Return strText
    End Function

    Public Function getLangPLMsg(ByVal strText As String) As String
        Return strText
    End Function

    Public Function getLangString(ByVal strText As String) As String
        Return strText
    End Function

End Module
