''' <summary>
''' A song key and the key it is shown in. CurrentKey is the key the song is written in and
''' TransposeKey the key to show; TransValue is the step in semitones that chord lines are moved by.
''' Keys are written with English names ("G", "F#m", "Bb"); chord names in a sheet follow keyEuro.
''' </summary>
Public Class MusicKey
    ''' <summary>Chord names: 0 English (A to G), 1 German (H for B, B for Bb), 2 Do Re Mi.</summary>
    Public Const langEnglish As Integer = 0
    Public Const langGerman As Integer = 1

    Private Shared ReadOnly sharpNames()() As String = {
        New String() {"C", "C#", "D", "D#", "E", "F", "F#", "G", "G#", "A", "A#", "B"},
        New String() {"C", "C#", "D", "D#", "E", "F", "F#", "G", "G#", "A", "A#", "H"},
        New String() {"Do", "Do#", "Re", "Re#", "Mi", "Fa", "Fa#", "Sol", "Sol#", "La", "La#", "Si"}}
    Private Shared ReadOnly flatNames()() As String = {
        New String() {"C", "Db", "D", "Eb", "E", "F", "Gb", "G", "Ab", "A", "Bb", "B"},
        New String() {"C", "Db", "D", "Eb", "E", "F", "Gb", "G", "Ab", "A", "B", "H"},
        New String() {"Do", "Reb", "Re", "Mib", "Mi", "Fa", "Solb", "Sol", "Lab", "La", "Sib", "Si"}}
    ' How a key is usually written, by semitone above C.
    Private Shared ReadOnly majorKeys() As String = {"C", "Db", "D", "Eb", "E", "F", "F#", "G", "Ab", "A", "Bb", "B"}
    Private Shared ReadOnly minorKeys() As String = {"Cm", "C#m", "Dm", "Ebm", "Em", "Fm", "F#m", "Gm", "G#m", "Am", "Bbm", "Bm"}
    ' Keys written with flats, by semitone above C (F#/Gb, D#m/Ebm and G#m/Abm follow the spelling).
    Private Shared ReadOnly majorFlat() As Boolean = {False, True, False, True, False, True, False, False, True, False, True, False}
    Private Shared ReadOnly minorFlat() As Boolean = {True, False, True, True, False, True, False, True, False, False, True, False}

    Private pCurrentKey As String = ""
    Private pTransposeKey As String = ""
    Private pTransValue As Integer = 0
    Private pFlat As Boolean = False
    Private pkeyEuro As Integer = langEnglish
    Private pKeyCol As Collection

    Public Property CurrentKey As String
        Get
            Return pCurrentKey
        End Get
        Set(value As String)
            pCurrentKey = If(value Is Nothing, "", value.Trim)
        End Set
    End Property

    Public Property TransposeKey As String
        Get
            Return pTransposeKey
        End Get
        Set(value As String)
            pTransposeKey = If(value Is Nothing, "", value.Trim)
        End Set
    End Property

    Public Property TransValue As Integer
        Get
            Return pTransValue
        End Get
        Set(value As Integer)
            pTransValue = value
        End Set
    End Property

    Public Property keyEuro As Integer
        Get
            Return pkeyEuro
        End Get
        Set(value As Integer)
            pkeyEuro = value
        End Set
    End Property

    ''' <summary>The twelve note names (1 = C) that transposed chords are spelled with.</summary>
    Public ReadOnly Property KeyCol As Collection
        Get
            If pKeyCol Is Nothing Then setKeyCol(pTransposeKey)
            Return pKeyCol
        End Get
    End Property

    ''' <summary>
    ''' Sets TransValue to the semitones from CurrentKey to TransposeKey, within -6..6 (A to G
    ''' gives -2, G to A gives 2). A key that cannot be read gives 0.
    ''' </summary>
    Public Sub getTransVal()
        Dim intFrom As Integer = keyNote(pCurrentKey)
        Dim intTo As Integer = keyNote(pTransposeKey)
        If intFrom < 0 Or intTo < 0 Then
            pTransValue = 0
        Else
            pTransValue = wrapStep(intTo - intFrom)
        End If
    End Sub

    ''' <summary>
    ''' Sets TransposeKey intStep semitones from CurrentKey, written as such keys usually are, and
    ''' the spelling of chords to match.
    ''' </summary>
    Public Sub setTransposeKey(ByVal intStep As Integer)
        Dim intFrom As Integer = keyNote(pCurrentKey)
        If intFrom < 0 Then Exit Sub
        Dim intNote As Integer = ((intFrom + intStep) Mod 12 + 12) Mod 12
        If isMinor(pCurrentKey) Then
            pTransposeKey = minorKeys(intNote)
        Else
            pTransposeKey = majorKeys(intNote)
        End If
        setKeyCol(pTransposeKey)
    End Sub

    ''' <summary>Spells chords with flats or sharps as the key strKey is usually written.</summary>
    Public Sub setflat(ByVal strKey As String)
        Dim intNote As Integer = keyNote(strKey)
        If intNote < 0 Then Exit Sub
        Dim strName As String = strKey.Trim
        If strName.Length > 1 AndAlso (strName(1) = "b"c Or strName(1) = "#"c) AndAlso (intNote = 6 Or (isMinor(strName) And (intNote = 3 Or intNote = 8))) Then
            ' Either spelling is usual here: keep the one given.
            pFlat = (strName(1) = "b"c)
        ElseIf isMinor(strName) Then
            pFlat = minorFlat(intNote)
        Else
            pFlat = majorFlat(intNote)
        End If
    End Sub

    ''' <summary>
    ''' Writes strKey with sharps or flats as Flat says ("A#" becomes "Bb" when Flat is set) and
    ''' makes it the TransposeKey.
    ''' </summary>
    Public Function chgFlat(ByVal strKey As String) As String
        Dim intNote As Integer = keyNote(strKey)
        If intNote < 0 Then Return strKey
        Dim strName As String = If(pFlat, flatNames(0)(intNote), sharpNames(0)(intNote))
        If isMinor(strKey) Then strName &= "m"
        pTransposeKey = strName
        pKeyCol = Nothing
        Return strName
    End Function

    ''' <summary>
    ''' Sets flats or sharps for strKey and fills KeyCol with the note names for it in the names keyEuro asks.
    ''' </summary>
    Public Sub setKeyCol(ByVal strKey As String)
        setflat(strKey)
        pKeyCol = New Collection
        Dim names() As String = noteNames(pFlat, pkeyEuro)
        For Each strName As String In names
            pKeyCol.Add(strName)
        Next
    End Sub

#Region "Note names"
    Private Shared Function noteNames(ByVal bFlat As Boolean, ByVal intLang As Integer) As String()
        If intLang < 0 Or intLang > 2 Then intLang = langEnglish
        Return If(bFlat, flatNames(intLang), sharpNames(intLang))
    End Function

    Public Shared Function wrapStep(ByVal intStep As Integer) As Integer
        intStep = ((intStep Mod 12) + 12) Mod 12
        If intStep > 6 Then intStep -= 12
        Return intStep
    End Function

    Public Shared Function isMinor(ByVal strKey As String) As Boolean
        If strKey Is Nothing Then Return False
        Dim strName As String = strKey.Trim
        Return strName.Length > 1 AndAlso (strName.EndsWith("m") Or strName.EndsWith("-") Or strName.ToLower.EndsWith("min"))
    End Function

    ''' <summary>Semitone of a key written in English (C = 0), or -1.</summary>
    Public Shared Function keyNote(ByVal strKey As String) As Integer
        If strKey Is Nothing Then Return -1
        Dim intLen As Integer
        Return readNote(strKey.Trim, 0, langEnglish, intLen)
    End Function

    ''' <summary>
    ''' Reads a note name at intStart in the names of intLang; gives its semitone (C = 0) and its
    ''' length in intLen, or -1.
    ''' </summary>
    Public Shared Function readNote(ByVal strText As String, ByVal intStart As Integer, ByVal intLang As Integer, ByRef intLen As Integer) As Integer
        intLen = 0
        If intLang < 0 Or intLang > 2 Then intLang = langEnglish
        Dim intBest As Integer = -1
        ' The longest name that fits wins, so "Bb" is read before "B" and "Sol" before "Si".
        For Each names() As String In New String()() {sharpNames(intLang), flatNames(intLang)}
            For intNote As Integer = 0 To 11
                Dim strName As String = names(intNote)
                If strName.Length > intLen AndAlso String.CompareOrdinal(strText, intStart, strName, 0, strName.Length) = 0 Then
                    intLen = strName.Length
                    intBest = intNote
                End If
            Next
        Next
        If intBest < 0 Then Return -1
        ' A sign after a plain name is read too (Cb, E#, Mi#); the German "Bb" is B.
        Dim strLast As String = strText.Substring(intStart + intLen - 1, 1)
        If intStart + intLen < strText.Length AndAlso strLast <> "#" AndAlso Not (strLast = "b" And intLen > 1) Then
            Dim chAcc As Char = strText(intStart + intLen)
            If chAcc = "#"c Then
                intBest = (intBest + 1) Mod 12
                intLen += 1
            ElseIf chAcc = "b"c Then
                If Not (intLang = langGerman And intBest = 10) Then intBest = (intBest + 11) Mod 12
                intLen += 1
            End If
        End If
        Return intBest
    End Function

    ''' <summary>The name of semitone intNote (C = 0) as this key spells chords.</summary>
    Public Function noteName(ByVal intNote As Integer) As String
        Return CStr(KeyCol.Item(((intNote Mod 12) + 12) Mod 12 + 1))
    End Function
#End Region

#Region "Chords"
    Private Shared ReadOnly rxSuffix As New System.Text.RegularExpressions.Regex("^(maj|Maj|min|dim|aug|sus|add|alt|m|M|\+|-|\u00B0|\u00F8|\u0394|\d|[b#]\d|/\d|\(|\)|,|\]|\})*$")
    Private Shared ReadOnly rxSymbol As New System.Text.RegularExpressions.Regex("^([|/\\.:%*()\[\]x\d-]+|N\.?C\.?|[A-Za-z]+:)$")

    ''' <summary>
    ''' Moves one chord (with any slash bass note, "D/F#") intStep semitones and spells it with
    ''' this key's note names. Text that is not a chord comes back as it is.
    ''' </summary>
    Public Function transposeChord(ByVal strChord As String, ByVal intStep As Integer, ByVal intLang As Integer) As String
        Dim sb As New System.Text.StringBuilder
        If Not readChord(strChord, intLang, intStep, Me, sb) Then Return strChord
        Return sb.ToString
    End Function

    ''' <summary>True when strChord is a chord name in the names of intLang ("G", "F#m7", "D/F#").</summary>
    Public Shared Function isChord(ByVal strChord As String, ByVal intLang As Integer) As Boolean
        Return readChord(strChord, intLang, 0, Nothing, Nothing)
    End Function

    ''' <summary>
    ''' True when every word of the line is a chord, a bar or repeat sign or a label ("Intro:"),
    ''' with at least one chord.
    ''' </summary>
    Public Shared Function isChordLine(ByVal strLine As String, ByVal intLang As Integer) As Boolean
        If strLine Is Nothing Then Return False
        Dim intChords As Integer = 0
        For Each strWord As String In strLine.Split(New Char() {" "c, ControlChars.Tab, ChrW(160)}, StringSplitOptions.RemoveEmptyEntries)
            If isChord(strWord, intLang) Then
                intChords += 1
            ElseIf Not rxSymbol.IsMatch(strWord) Then
                Return False
            End If
        Next
        Return intChords > 0
    End Function

    ' Reads a chord; when sb is given, writes it moved by intStep in the names of thisKey.
    Private Shared Function readChord(ByVal strChord As String, ByVal intLang As Integer, ByVal intStep As Integer, ByVal thisKey As MusicKey, ByVal sb As System.Text.StringBuilder) As Boolean
        If String.IsNullOrEmpty(strChord) Then Return False
        Dim intPos As Integer = 0
        Do While intPos < strChord.Length AndAlso "([{".IndexOf(strChord(intPos)) >= 0
            intPos += 1
        Loop
        Dim intLen As Integer
        Dim intNote As Integer = readNote(strChord, intPos, intLang, intLen)
        If intNote < 0 Then Return False
        If sb IsNot Nothing Then sb.Append(strChord.Substring(0, intPos)).Append(thisKey.noteName(intNote + intStep))
        intPos += intLen
        Dim sbSuffix As New System.Text.StringBuilder
        Do While intPos < strChord.Length
            Dim intBassLen As Integer = 0
            Dim intBass As Integer = -1
            If strChord(intPos) = "/"c Then intBass = readNote(strChord, intPos + 1, intLang, intBassLen)
            If intBass >= 0 Then
                If sb IsNot Nothing Then sb.Append("/").Append(thisKey.noteName(intBass + intStep))
                intPos += 1 + intBassLen
            Else
                sbSuffix.Append(strChord(intPos))
                If sb IsNot Nothing Then sb.Append(strChord(intPos))
                intPos += 1
            End If
        Loop
        Return rxSuffix.IsMatch(sbSuffix.ToString)
    End Function
#End Region

End Class
