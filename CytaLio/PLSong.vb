''' <summary>
''' A song as it stands in a playlist: the song itself (Details) with the title, text, key, capo
''' and display mode it was given there.
''' </summary>
Public Class PLSong
    ''' <summary>
    ''' Holds Nothing until set; the entry's own title, texts, transposition and display choices are
    ''' kept in the fields below and not in this Song.
    ''' </summary>
    Private pDetails As Song
    Private pTitle As String = ""
    Private pPLFsize As Integer = 0
    Private pPLDisplayText As String = ""
    Private pPLTransVal As Integer = 0
    Private pPLdefaultDisplay As Integer = 0
    Private pPLcurDisplay As Integer = 0
    Private pPLNotes As String = ""
    Private pEurokey As Integer = 0
    Private pPLDisplayMusic As Boolean = False
    Private pPLDisplayBoth As Boolean = False
    ''' <summary>
    ''' Each entry starts with its own MusicKey, so changing one entry's capo key never changes
    ''' another's.
    ''' </summary>
    Private pPLCapoKey As New MusicKey
    Private pPLDisplayCapoChords As Boolean = False
    ''' <summary>
    ''' Unlike the other texts, this has no starting value, so it reads as Nothing, not "", until it
    ''' is set.
    ''' </summary>
    Private pPLCapoDisplayText As String

    Public Property Details As Song
        Get
            Return pDetails
        End Get
        Set(value As Song)
            pDetails = value
        End Set
    End Property

    Public Property Title As String
        Get
            Return pTitle
        End Get
        Set(value As String)
            pTitle = value
        End Set
    End Property

    Public Property PLFsize As Integer
        Get
            Return pPLFsize
        End Get
        Set(value As Integer)
            pPLFsize = value
        End Set
    End Property

    ''' <summary>The chord sheet (RTF) as shown in this playlist, transposed or not.</summary>
    Public Property PLDisplayText As String
        Get
            Return pPLDisplayText
        End Get
        Set(value As String)
            pPLDisplayText = value
        End Set
    End Property

    ''' <summary>Semitones this entry is transposed by, -6..6.</summary>
    Public Property PLTransVal As Integer
        Get
            Return pPLTransVal
        End Get
        Set(value As Integer)
            ' No range check here; the -6..6 range holds only if callers keep it, for example by
            ' passing the step through MusicKey.wrapStep.
            pPLTransVal = value
        End Set
    End Property

    Public Property PLdefaultDisplay As Integer
        Get
            Return pPLdefaultDisplay
        End Get
        Set(value As Integer)
            pPLdefaultDisplay = value
        End Set
    End Property

    ''' <summary>0 chords, 1 music pages, 2 both (imagectl.FType).</summary>
    Public Property PLcurDisplay As Integer
        Get
            Return pPLcurDisplay
        End Get
        Set(value As Integer)
            ' Any integer is stored; values outside 0..2 are not refused here.
            pPLcurDisplay = value
        End Set
    End Property

    Public Property PLNotes As String
        Get
            Return pPLNotes
        End Get
        Set(value As String)
            pPLNotes = value
        End Set
    End Property

    ''' <summary>The chord names of the entry's capo key (MusicKey.keyEuro).</summary>
    Public Property Eurokey As Integer
        Get
            Return pEurokey
        End Get
        Set(value As Integer)
            ' Keeps this value and the capo key's keyEuro the same. MusicKey builds KeyCol only
            ' when it is empty or when setKeyCol runs, so note names already built keep the old
            ' naming until setKeyCol is called again.
            pEurokey = value
            pPLCapoKey.keyEuro = value
        End Set
    End Property

    Public Property PLDisplayMusic As Boolean
        Get
            Return pPLDisplayMusic
        End Get
        Set(value As Boolean)
            pPLDisplayMusic = value
        End Set
    End Property

    Public Property PLDisplayBoth As Boolean
        Get
            Return pPLDisplayBoth
        End Get
        Set(value As Boolean)
            pPLDisplayBoth = value
        End Set
    End Property

    Public Property PLCapoKey As MusicKey
        Get
            Return pPLCapoKey
        End Get
        Set(value As MusicKey)
            ' Replacing the key object does not copy Eurokey into it; only a later Eurokey
            ' assignment updates the new object's keyEuro.
            pPLCapoKey = value
        End Set
    End Property

    Public Property PLDisplayCapoChords As Boolean
        Get
            Return pPLDisplayCapoChords
        End Get
        Set(value As Boolean)
            pPLDisplayCapoChords = value
        End Set
    End Property

    Public Property PLCapoDisplayText As String
        Get
            Return pPLCapoDisplayText
        End Get
        Set(value As String)
            pPLCapoDisplayText = value
        End Set
    End Property
End Class
