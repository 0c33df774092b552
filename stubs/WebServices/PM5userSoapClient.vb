' Stand-in for the sign-in web service client (PM5WebService.PM5userSoapClient). The accounts are
' read from the file named by the environment variable PM5_ACCOUNTS, one a line:
' id|username|password|name|type|email. No variable means no accounts; nothing ships an account.
Namespace PM5WebService

    Public Class PM5userSoapClient
        Implements IDisposable

        ''' <summary>
        ''' Returns {id, name, type, email} of the account with this user name and password, or an
        ''' empty array. A named accounts file that cannot be read throws.
        ''' </summary>
        Public Function getUserDetailsPro(ByVal username As String, ByVal password As String, ByVal computerName As String) As String()
            Dim strFile As String = Environment.GetEnvironmentVariable("PM5_ACCOUNTS")
            If String.IsNullOrEmpty(strFile) Then Return New String() {}
            For Each strLine As String In System.IO.File.ReadAllLines(strFile)
                Dim parts As String() = strLine.Split("|"c)
                If parts.Length >= 6 AndAlso parts(1) = username AndAlso parts(2) = password Then
                    Return New String() {parts(0), parts(3), parts(4), parts(5)}
                End If
            Next
            Return New String() {}
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

End Namespace
