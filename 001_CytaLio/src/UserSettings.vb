''' <summary>
''' The user's settings (GlobalVar.CurrentUser), kept in the registry under
''' HKEY_CURRENT_USER\SOFTWARE\VeldaRa 5 as UserRegistration keeps its own.
''' </summary>
Public Class UserSettings
    Private userAppSetting As String = "HKEY_CURRENT_USER\SOFTWARE\VeldaRa 5"
    Private pUsername As String = ""
    Private pUserLanguage As String = "English"
    Private pDataFolder As String = ""
    Private pUserGuid As String = ""

    Public Property Username As String
        Get
            Return pUsername
        End Get
        Set(value As String)
            pUsername = value
        End Set
    End Property

    Public Property UserLanguage As String
        Get
            Return pUserLanguage
        End Get
        Set(value As String)
            pUserLanguage = value
        End Set
    End Property

    ''' <summary>
    ''' The folder of the library database, pictures and audio.
    ''' </summary>
    Public Property DataFolder As String
        Get
            Return pDataFolder
        End Get
        Set(value As String)
            pDataFolder = value
        End Set
    End Property

    ''' <summary>
    ''' Identifies this user in the library's UserTable; made once and kept.
    ''' </summary>
    Public Property UserGuid As String
        Get
            Return pUserGuid
        End Get
        Set(value As String)
            pUserGuid = value
        End Set
    End Property

    Public Sub Saveusername(ByVal newUsername As String)
        pUsername = newUsername
        My.Computer.Registry.SetValue(userAppSetting, "Username", newUsername)
    End Sub

    Private Function getSetting(ByVal strName As String, ByVal strDefault As String) As String
        Dim objValue As Object = My.Computer.Registry.GetValue(userAppSetting, strName, strDefault)
        If objValue Is Nothing Then Return strDefault
        Return objValue.ToString
    End Function

    ''' <summary>
    ''' Reads the settings; a missing data folder gets the default and a missing GUID a new one,
    ''' both saved at once.
    ''' </summary>
    Public Sub Load()
        pUsername = getSetting("Username", "")
        pUserLanguage = getSetting("UserLanguage", "English")
        pDataFolder = getSetting("DataFolder", "")
        pUserGuid = getSetting("UserGuid", "")
        If pDataFolder = "" Then
            pDataFolder = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "CytaLio")
            My.Computer.Registry.SetValue(userAppSetting, "DataFolder", pDataFolder)
        End If
        If pUserGuid = "" Then
            pUserGuid = Guid.NewGuid.ToString
            My.Computer.Registry.SetValue(userAppSetting, "UserGuid", pUserGuid)
        End If
    End Sub

    Public Sub Save()
        My.Computer.Registry.SetValue(userAppSetting, "Username", pUsername)
        My.Computer.Registry.SetValue(userAppSetting, "UserLanguage", pUserLanguage)
        My.Computer.Registry.SetValue(userAppSetting, "DataFolder", pDataFolder)
        My.Computer.Registry.SetValue(userAppSetting, "UserGuid", pUserGuid)
    End Sub

#Region "Song display"
    Private pRTFColour As pmlink.rtfColour

    ''' <summary>
    ''' The chord-sheet colours: background, words and chords (settings BackColour, TextColour and
    ''' ChordColour as ARGB numbers; white, black and blue when not set).
    ''' </summary>
    Public Property userRTFColour As pmlink.rtfColour
        Get
            If pRTFColour Is Nothing Then
                pRTFColour = New pmlink.rtfColour
                pRTFColour.BackColour = Color.FromArgb(CInt(getSetting("BackColour", CStr(Color.White.ToArgb))))
                pRTFColour.Textcol = Color.FromArgb(CInt(getSetting("TextColour", CStr(Color.Black.ToArgb))))
                pRTFColour.ChordCol = Color.FromArgb(CInt(getSetting("ChordColour", CStr(Color.Blue.ToArgb))))
            End If
            Return pRTFColour
        End Get
        Set(value As pmlink.rtfColour)
            pRTFColour = value
        End Set
    End Property
#End Region

End Class
