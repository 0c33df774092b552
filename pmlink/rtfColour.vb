''' <summary>
''' Holds display settings for rendered song text: a chord colour and a text colour, each kept in
''' three separate forms (a name string, red/green/blue bytes and a Color), plus a background Color
''' and an integer font size. The forms are plain fields with no link between them. Setting ChordR,
''' for example, leaves ChordCol and ChordColour unchanged, so callers must keep the forms
''' consistent themselves.
''' </summary>
Public Class rtfColour
    Private pChordColour As String
    ''' <summary>
    ''' Byte limits each channel to 0-255.
    ''' </summary>
    Private pChordR As Byte
    Private pChordG As Byte
    Private pChordB As Byte
    ''' <summary>
    ''' Color form of the chord colour, stored apart from the byte and name fields above.
    ''' </summary>
    Private pChordCol As Color
    Private pTextColour As String
    Private pTextR As Byte
    Private pTextG As Byte
    Private pTextB As Byte
    Private pTextCol As Color
    ''' <summary>
    ''' Unset Color fields, like this one, hold Color.Empty until assigned.
    ''' </summary>
    Private pBackColour As Color
    ''' <summary>
    ''' This is an Integer, unlike the Single font sizes used for drawing, and it stays 0 until set.
    ''' </summary>
    Private pfsize As Integer
    Public Property fSize() As Integer
        Get
            Return pfsize
        End Get
        Set(value As Integer)
            pfsize = value
        End Set
    End Property

    Public Property BackColour() As System.Drawing.Color
        Get
            Return pBackColour
        End Get
        Set(value As System.Drawing.Color)
            pBackColour = value
        End Set
    End Property

    Public Property ChordCol() As System.Drawing.Color
        Get
            Return pChordCol
        End Get
        Set(value As System.Drawing.Color)
            pChordCol = value
        End Set
    End Property

    Public Property Textcol() As System.Drawing.Color
        Get
            Return pTextCol
        End Get
        Set(value As System.Drawing.Color)
            pTextCol = value
        End Set
    End Property

    Public Property ChordColour() As String
        Get
            Return pChordColour
        End Get
        Set(value As String)
            pChordColour = value
        End Set
    End Property

    Public Property ChordR() As Byte
        Get
            Return pChordR
        End Get
        Set(value As Byte)
            pChordR = value
        End Set
    End Property

    Public Property ChordG() As Byte
        Get
            Return pChordG
        End Get
        Set(value As Byte)
            pChordG = value
        End Set
    End Property

    Public Property ChordB() As Byte
        Get
            Return pChordB
        End Get
        Set(value As Byte)
            pChordB = value
        End Set
    End Property

    Public Property textColour() As String
        Get
            Return pTextColour
        End Get
        Set(value As String)
            pTextColour = value
        End Set
    End Property

    Public Property TextR() As Byte
        Get
            Return pTextR
        End Get
        Set(value As Byte)
            pTextR = value
        End Set
    End Property

    Public Property TextG() As Byte
        Get
            Return pTextG
        End Get
        Set(value As Byte)
            pTextG = value
        End Set
    End Property

    Public Property TextB() As Byte
        Get
            Return pTextB
        End Get
        Set(value As Byte)
            pTextB = value
        End Set
    End Property


End Class
