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

    Public ReadOnly Property Username As String
        Get
            Return pUsername
        End Get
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
    Public ReadOnly Property DataFolder As String
        Get
            Return pDataFolder
        End Get
    End Property

    ''' <summary>
    ''' Identifies this user in the library's UserTable; made once and kept.
    ''' </summary>
    Public ReadOnly Property UserGuid As String
        Get
            Return pUserGuid
        End Get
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
        loadFullScreen()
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

#Region "Full screen"
    Private paVolume As Integer = 50
    Private pPLMode As Boolean = True
    Private pnSize As Integer = 12
    Private pminDelay As Integer = 300
    Private pViewerFit As Boolean = True
    Private pPageTurnUse As Integer = 0
    Private pMusicColour As Boolean = False
    Private pColThreshold As Integer = 0
    Private pcurrentLibrary As String = "Songs"
    Private pPlayAudio As Boolean = False
    Private pAutoPL As Boolean = False
    Private pShowAudio As Boolean = True
    Private pAutoTempo As Boolean = False
    Private pIntrosecs As Integer = 0
    Private pmaxFsize As Single = 36
    Private pfstyle As FontStyle = FontStyle.Regular
    Private pFSpps As Integer = 0

    ''' <summary>The audio player's volume, 0 to 100.</summary>
    Public Property aVolume As Integer
        Get
            Return paVolume
        End Get
        Set(value As Integer)
            paVolume = value
        End Set
    End Property

    ''' <summary>True: in portrait the playlist panel goes at the bottom; False: always at the side.</summary>
    Public Property PLMode As Boolean
        Get
            Return pPLMode
        End Get
        Set(value As Boolean)
            pPLMode = value
        End Set
    End Property

    ''' <summary>The font size of song notes.</summary>
    Public Property nSize As Integer
        Get
            Return pnSize
        End Get
        Set(value As Integer)
            pnSize = value
        End Set
    End Property

    ''' <summary>Milliseconds within which a second page or song turn is ignored.</summary>
    Public Property minDelay As Integer
        Get
            Return pminDelay
        End Get
        Set(value As Integer)
            pminDelay = value
        End Set
    End Property

    ''' <summary>Music pages fitted to the viewer.</summary>
    Public Property ViewerFit As Boolean
        Get
            Return pViewerFit
        End Get
        Set(value As Boolean)
            pViewerFit = value
        End Set
    End Property

    ''' <summary>1: the page keys move on to the next song from the last page (and back).</summary>
    Public Property PageTurnUse As Integer
        Get
            Return pPageTurnUse
        End Get
        Set(value As Integer)
            pPageTurnUse = value
        End Set
    End Property

    ''' <summary>Music pages shown in the chord-sheet colours; otherwise on white.</summary>
    Public Property MusicColour As Boolean
        Get
            Return pMusicColour
        End Get
        Set(value As Boolean)
            pMusicColour = value
        End Set
    End Property

    ''' <summary>Threshold for making a music page's white transparent (0: none).</summary>
    Public Property ColThreshold As Integer
        Get
            Return pColThreshold
        End Get
        Set(value As Integer)
            pColThreshold = value
        End Set
    End Property

    ''' <summary>The name of the song library shown.</summary>
    Public Property currentLibrary As String
        Get
            Return pcurrentLibrary
        End Get
        Set(value As String)
            pcurrentLibrary = value
        End Set
    End Property

    ''' <summary>Play a song's audio when the song is shown.</summary>
    Public Property PlayAudio As Boolean
        Get
            Return pPlayAudio
        End Get
        Set(value As Boolean)
            pPlayAudio = value
        End Set
    End Property

    ''' <summary>Show the playlist panel when the full-screen view opens.</summary>
    Public Property AutoPL As Boolean
        Get
            Return pAutoPL
        End Get
        Set(value As Boolean)
            pAutoPL = value
        End Set
    End Property

    ''' <summary>With the playlist panel hidden, the audio key plays through the shared player.</summary>
    Public Property ShowAudio As Boolean
        Get
            Return pShowAudio
        End Get
        Set(value As Boolean)
            pShowAudio = value
        End Set
    End Property

    ''' <summary>Open the tempo window with each song.</summary>
    Public Property AutoTempo As Boolean
        Get
            Return pAutoTempo
        End Get
        Set(value As Boolean)
            pAutoTempo = value
        End Set
    End Property

    ''' <summary>Seconds the tempo window beats for (0: until closed).</summary>
    Public Property Introsecs As Integer
        Get
            Return pIntrosecs
        End Get
        Set(value As Integer)
            pIntrosecs = value
        End Set
    End Property

    ''' <summary>The largest font size of a chord sheet.</summary>
    Public Property maxFsize As Single
        Get
            Return pmaxFsize
        End Get
        Set(value As Single)
            pmaxFsize = value
        End Set
    End Property

    ''' <summary>The style of the chord-sheet font.</summary>
    Public Property fstyle As FontStyle
        Get
            Return pfstyle
        End Get
        Set(value As FontStyle)
            pfstyle = value
        End Set
    End Property

    ''' <summary>Pages per screen: 0 one page in portrait (tablet mode), 1 always one, else never.</summary>
    Public Property FSpps As Integer
        Get
            Return pFSpps
        End Get
        Set(value As Integer)
            pFSpps = value
        End Set
    End Property

    Private Function getNumber(ByVal strName As String, ByVal dblDefault As Double) As Double
        Dim strValue As String = getSetting(strName, CStr(dblDefault))
        If Not IsNumeric(strValue) Then Return dblDefault
        Return CDbl(strValue)
    End Function

    Private Function getBool(ByVal strName As String, ByVal bDefault As Boolean) As Boolean
        Dim bValue As Boolean
        If Boolean.TryParse(getSetting(strName, CStr(bDefault)), bValue) Then Return bValue
        Return bDefault
    End Function

    ''' <summary>Reads the full-screen settings; those not stored keep their defaults.</summary>
    Private Sub loadFullScreen()
        paVolume = CInt(getNumber("aVolume", paVolume))
        pPLMode = getBool("PLMode", pPLMode)
        pnSize = CInt(getNumber("nSize", pnSize))
        pminDelay = CInt(getNumber("minDelay", pminDelay))
        pViewerFit = getBool("ViewerFit", pViewerFit)
        pPageTurnUse = CInt(getNumber("PageTurnUse", pPageTurnUse))
        pMusicColour = getBool("MusicColour", pMusicColour)
        pColThreshold = CInt(getNumber("ColThreshold", pColThreshold))
        pcurrentLibrary = getSetting("currentLibrary", pcurrentLibrary)
        pPlayAudio = getBool("PlayAudio", pPlayAudio)
        pAutoPL = getBool("AutoPL", pAutoPL)
        pShowAudio = getBool("ShowAudio", pShowAudio)
        pAutoTempo = getBool("AutoTempo", pAutoTempo)
        pIntrosecs = CInt(getNumber("Introsecs", pIntrosecs))
        pmaxFsize = CSng(getNumber("maxFsize", pmaxFsize))
        pfstyle = CType(CInt(getNumber("fstyle", pfstyle)), FontStyle)
        pFSpps = CInt(getNumber("FSpps", pFSpps))
    End Sub

    Public Sub saveAudioVolume()
        My.Computer.Registry.SetValue(userAppSetting, "aVolume", CStr(paVolume))
    End Sub

    Public Sub saveNsize()
        My.Computer.Registry.SetValue(userAppSetting, "nSize", CStr(pnSize))
    End Sub

    Public Sub SavePlayAudio()
        My.Computer.Registry.SetValue(userAppSetting, "PlayAudio", CStr(pPlayAudio))
    End Sub

    Public Sub saveAutoPL()
        My.Computer.Registry.SetValue(userAppSetting, "AutoPL", CStr(pAutoPL))
    End Sub
#End Region

End Class
