Imports VistaDB.Provider

''' <summary>
''' The program's shared state: the user's settings and sign-in, the library database, the songs
''' in memory, and the common messages.
''' </summary>
Public Module GlobalVar
    Public CurrentUser As New UserSettings
    Public UserReg As UserRegistration
    Public gUserID As Integer = 0
    Public gUserName As String = ""
    Public gUserType As String = ""
    Public gUserEmail As String = ""
    Public gPassword As String = ""
    ' Songs held in memory, keyed by CStr(SongID).
    Public curSongs As New Collection
    Public dbConnections As New pmlink.dbConClass
    Public picFolder As String = ""
    Public audioFolder As String = ""
    Public colCountries As Collection

    ''' <summary>
    ''' Lists the countries (English names in capitals, sorted) that the system's regions know.
    ''' </summary>
    Public Sub setCountries()
        Dim lstNames As New List(Of String)
        For Each ci As Globalization.CultureInfo In Globalization.CultureInfo.GetCultures(Globalization.CultureTypes.SpecificCultures)
            Try
                Dim strName As String = New Globalization.RegionInfo(ci.Name).EnglishName.ToUpper
                If Not lstNames.Contains(strName) Then lstNames.Add(strName)
            Catch ex As Exception
            End Try
        Next
        lstNames.Sort()
        colCountries = New Collection
        For Each strName As String In lstNames
            colCountries.Add(strName)
        Next
    End Sub

    Private Function showBox(ByVal strMessage As String, ByVal strTitle As String, ByVal strButton1 As String, ByVal strButton2 As String, ByVal icon As MessageBoxIcon) As DialogResult
        ' One button text gives an OK box, two give Yes and No.
        If strButton2 = "" Then
            Return MessageBox.Show(strMessage, strTitle, MessageBoxButtons.OK, icon)
        End If
        Return MessageBox.Show(strMessage, strTitle, MessageBoxButtons.YesNo, icon)
    End Function

    Public Function ShowMessageBox(ByVal strMessage As String, ByVal strTitle As String, ByVal strButton1 As String, ByVal strButton2 As String) As DialogResult
        Return showBox(strMessage, strTitle, strButton1, strButton2, MessageBoxIcon.None)
    End Function

    Public Function showInfoMessage(ByVal strMessage As String, ByVal strTitle As String, ByVal strButton1 As String, ByVal strButton2 As String) As DialogResult
        Return showBox(strMessage, strTitle, strButton1, strButton2, MessageBoxIcon.Information)
    End Function

    Public Function ShowWarningMessagbox(ByVal strMessage As String, ByVal strTitle As String, ByVal strButton1 As String, ByVal strButton2 As String) As DialogResult
        Return showBox(strMessage, strTitle, strButton1, strButton2, MessageBoxIcon.Warning)
    End Function

    Public Function IsConnected() As Boolean
        Try
            Return System.Net.NetworkInformation.NetworkInterface.GetIsNetworkAvailable()
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Opens the page about the Pro edition.
    ''' </summary>
    Public Sub buyPro()
        PMProdetails.PMSoftwareLink("https://vendor-site.example")
    End Sub

    ''' <summary>
    ''' An author is in use while a song is linked to it in authorlink.
    ''' </summary>
    Public Function AuthorUsed(ByVal intAuthorID As Integer) As Boolean
        Using vistadbconn As New VistaDBConnection(dbConnections.curConString)
            Dim dbcommand As New VistaDBCommand()
            vistadbconn.Open()
            dbcommand.Connection = vistadbconn
            dbcommand.CommandText = "Select count(*) from authorlink where AuthorID = @AuthorID"
            dbcommand.Parameters.AddWithValue("@AuthorID", intAuthorID)
            Return CInt(dbcommand.ExecuteScalar) > 0
        End Using
    End Function

#Region "Songs"
#End Region
End Module
