''' <summary>
''' One song of the library as the program holds it in memory (curSongs): its details, chord
''' sheet and lyrics, how it is shown, its keys and its music pages. GlobalVar.setThisSong fills it
''' from its Songs row.
''' </summary>
Public Class Song
    Private pSongID As Integer = 0
    Private psongGUID As String = ""
    Private pDefaultTitle As String = ""
    Private pCurrentTitle As String = ""
    Private pAuthor As String = ""
    Private pCopyInfo As String = ""
    Private pCCLINumber As String = ""
    Private pNotes As String = ""
    Private pAudioPath As String = ""
    Private pTempo As Integer = 0
    Private pSongFile As String = ""
    Private pLyricsFile As String = ""
    Private pLyrics As String = ""
    Private pDisplayText As String = ""
    Private pDisplayFsize As Integer = 0
    Private pDefaultDisplay As Integer = 0
    Private pcurDisplay As Integer = 0
    Private pppsChords As Integer = 1
    Private pppsMusic As Integer = 1
    Private pppsBoth As Integer = 1
    Private pPages As Integer = 1
    Private pChordLines As Collection
    Private pSongKey As New MusicKey
    Private pCapoKey As New MusicKey
    Private pDisplayCapoChords As Boolean = False
    Private pCapoDisplayText As String
    Private psLanguage As Integer = 0
    Private pPMParts As Collection
    Private pPartID As Integer = 0
    Private pImages As New pmlink.PMPart
    Private pUsageType As Integer = 0

    Public Property SongID As Integer
        Get
            Return pSongID
        End Get
        Set(value As Integer)
            pSongID = value
        End Set
    End Property

    Public Property songGUID As String
        Get
            Return psongGUID
        End Get
        Set(value As String)
            psongGUID = value
        End Set
    End Property

    Public Property DefaultTitle As String
        Get
            Return pDefaultTitle
        End Get
        Set(value As String)
            pDefaultTitle = value
        End Set
    End Property

    ''' <summary>The title the song was picked by (its own or another of its titles).</summary>
    Public Property CurrentTitle As String
        Get
            Return pCurrentTitle
        End Get
        Set(value As String)
            pCurrentTitle = value
        End Set
    End Property

    Public Property Author As String
        Get
            Return pAuthor
        End Get
        Set(value As String)
            pAuthor = value
        End Set
    End Property

    ''' <summary>Copyright line (Songs.CopyrightInfo).</summary>
    Public Property CopyInfo As String
        Get
            Return pCopyInfo
        End Get
        Set(value As String)
            pCopyInfo = value
        End Set
    End Property

    Public Property CCLINumber As String
        Get
            Return pCCLINumber
        End Get
        Set(value As String)
            pCCLINumber = value
        End Set
    End Property

    Public Property Notes As String
        Get
            Return pNotes
        End Get
        Set(value As String)
            pNotes = value
        End Set
    End Property

    ''' <summary>An audio file: a full path, or a name in the audio folder.</summary>
    Public Property AudioPath As String
        Get
            Return pAudioPath
        End Get
        Set(value As String)
            pAudioPath = value
        End Set
    End Property

    Public Property Tempo As Integer
        Get
            Return pTempo
        End Get
        Set(value As Integer)
            pTempo = value
        End Set
    End Property

    ''' <summary>The chord sheet (RTF): chord lines above lyric lines, pages split by a line <Page Break>.</summary>
    Public Property SongFile As String
        Get
            Return pSongFile
        End Get
        Set(value As String)
            pSongFile = value
        End Set
    End Property

    ''' <summary>Lyrics kept apart from the chord sheet; empty when the song has none.</summary>
    Public Property LyricsFile As String
        Get
            Return pLyricsFile
        End Get
        Set(value As String)
            pLyricsFile = value
        End Set
    End Property

    ''' <summary>The words only: LyricsFile, or the chord sheet without its chord lines.</summary>
    Public Property Lyrics As String
        Get
            Return pLyrics
        End Get
        Set(value As String)
            pLyrics = value
        End Set
    End Property

    ''' <summary>The chord sheet (RTF) as shown: coloured, in the key shown, with the song's details.</summary>
    Public Property DisplayText As String
        Get
            Return pDisplayText
        End Get
        Set(value As String)
            pDisplayText = value
        End Set
    End Property

    Public Property DisplayFsize As Integer
        Get
            Return pDisplayFsize
        End Get
        Set(value As Integer)
            pDisplayFsize = value
        End Set
    End Property

    ''' <summary>What the song shows first: 0 chords, 1 music pages, 2 both (imagectl.FType).</summary>
    Public Property DefaultDisplay As Integer
        Get
            Return pDefaultDisplay
        End Get
        Set(value As Integer)
            pDefaultDisplay = value
        End Set
    End Property

    ''' <summary>What the song shows now: 0 chords, 1 music pages, 2 both (imagectl.FType).</summary>
    Public Property curDisplay As Integer
        Get
            Return pcurDisplay
        End Get
        Set(value As Integer)
            pcurDisplay = value
        End Set
    End Property

    ''' <summary>Pages per screen when chords are shown.</summary>
    Public Property ppsChords As Integer
        Get
            Return pppsChords
        End Get
        Set(value As Integer)
            pppsChords = value
        End Set
    End Property

    ''' <summary>Pages per screen when music pages are shown.</summary>
    Public Property ppsMusic As Integer
        Get
            Return pppsMusic
        End Get
        Set(value As Integer)
            pppsMusic = value
        End Set
    End Property

    ''' <summary>Music pages per screen beside the chord sheet when both are shown.</summary>
    Public Property ppsBoth As Integer
        Get
            Return pppsBoth
        End Get
        Set(value As Integer)
            pppsBoth = value
        End Set
    End Property

    ''' <summary>Chord-sheet pages: one more than its <Page Break> lines.</summary>
    Public Property Pages As Integer
        Get
            Return pPages
        End Get
        Set(value As Integer)
            pPages = value
        End Set
    End Property

    ''' <summary>Line numbers (from 0, ascending) of the chord lines of the sheet last coloured or read.</summary>
    Public Property ChordLines As Collection
        Get
            Return pChordLines
        End Get
        Set(value As Collection)
            pChordLines = value
        End Set
    End Property

    ''' <summary>The key of the song (CurrentKey) and the key it is shown in (TransposeKey).</summary>
    Public Property SongKey As MusicKey
        Get
            Return pSongKey
        End Get
        Set(value As MusicKey)
            pSongKey = value
        End Set
    End Property

    ''' <summary>CurrentKey is the key sounded, TransposeKey the chord shapes played with a capo.</summary>
    Public Property CapoKey As MusicKey
        Get
            Return pCapoKey
        End Get
        Set(value As MusicKey)
            pCapoKey = value
        End Set
    End Property

    Public Property DisplayCapoChords As Boolean
        Get
            Return pDisplayCapoChords
        End Get
        Set(value As Boolean)
            pDisplayCapoChords = value
        End Set
    End Property

    ''' <summary>The sheet in capo chord shapes; Nothing until built.</summary>
    Public Property CapoDisplayText As String
        Get
            Return pCapoDisplayText
        End Get
        Set(value As String)
            pCapoDisplayText = value
        End Set
    End Property

    ''' <summary>The names chords are written in (MusicKey.keyEuro): 0 English, 1 German, 2 Do Re Mi.</summary>
    Public Property sLanguage As Integer
        Get
            Return psLanguage
        End Get
        Set(value As Integer)
            psLanguage = value
        End Set
    End Property

    ''' <summary>The song's parts (pmlink.PMPart keyed by CStr(PartID)); Nothing until read.</summary>
    Public Property PMParts As Collection
        Get
            Return pPMParts
        End Get
        Set(value As Collection)
            pPMParts = value
        End Set
    End Property

    ''' <summary>The part whose music pages are shown.</summary>
    Public Property PartID As Integer
        Get
            Return pPartID
        End Get
        Set(value As Integer)
            pPartID = value
        End Set
    End Property

    ''' <summary>The music pages shown, from 0.</summary>
    Public Property Images As pmlink.PMPart
        Get
            Return pImages
        End Get
        Set(value As pmlink.PMPart)
            pImages = value
        End Set
    End Property

    ''' <summary>How the song was shown, for the usage record: 0 chords, 1 music, 3 both.</summary>
    Public Property UsageType As Integer
        Get
            Return pUsageType
        End Get
        Set(value As Integer)
            pUsageType = value
        End Set
    End Property

End Class
