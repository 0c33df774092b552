Imports CytaLio

Public Class SongTests
    Implements IDisposable

    Private ReadOnly db As New SongTestData
    ''' <summary>
    ''' This print control is the target box that setDisplayText, loadSheet and CreateCapoChords
    ''' write the sheet into.
    ''' </summary>
    Private ReadOnly rtb As New pmlink.ExtendedRichTextBox.RichTextBoxPrintCtrl

    Public Sub Dispose() Implements IDisposable.Dispose
        db.Dispose()
    End Sub

    ''' <summary>
    ''' Fills a new Song from the database row with the given SongID.
    ''' </summary>
    Private Function loadSong(ByVal intSongID As Integer) As Song
        Dim thisSong As New Song
        setThisSong(thisSong, intSongID)
        Return thisSong
    End Function

    <Fact>
    Public Sub OnlyChordLinesAreTransposedAndPagesAndLyricsComeFromTheSheet()
        ' The "<Page Break>" line splits the sheet into two pages.
        Dim thisSong As Song = loadSong(db.AddSong("Amazing Grace", "G", "G        C/G   G" & vbLf & "Amazing grace how sweet the sound" & vbLf & "<Page Break>" & vbLf & "Em   Am7  D7sus4" & vbLf & "A wretch like me"))
        Assert.Equal(2, thisSong.Pages)
        ' Setting TransposeKey alone is not enough: getTransVal must run before drawing, and for G
        ' to Bb it yields +3.
        thisSong.SongKey.TransposeKey = "Bb"
        thisSong.SongKey.getTransVal()
        setDisplayText(thisSong, rtb)
        ' Each chord moves up three semitones (C/G→Eb/Bb, Em→Gm, Am7→Cm7, D7sus4→F7sus4), and the
        ' gaps between chords keep their width, so the longer names push later chords right.
        Assert.Equal({"Bb        Eb/Bb   Bb", "Amazing grace how sweet the sound", "<Page Break>", "Gm   Cm7  F7sus4", "A wretch like me"}, rtb.Lines)
        Assert.Equal(New Integer() {0, 3}, thisSong.ChordLines.Cast(Of Integer).ToArray)
        Assert.Equal("Amazing grace how sweet the sound" & vbLf & "A wretch like me", thisSong.Lyrics)
    End Sub

    <Fact>
    Public Sub CapoKeyOfASongInAWithGShapes()
        ' Giving a capo key of G for a song in A turns DisplayCapoChords on and makes
        ' CapoKey.TransValue -2.
        Dim thisSong As Song = loadSong(db.AddSong("Capo", "A", "A  E/G#  F#m  D" & vbLf & "words", "G"))
        Assert.True(thisSong.DisplayCapoChords)
        Assert.Equal(-2, thisSong.CapoKey.TransValue)
        loadSheet(rtb, thisSong.SongFile)
        CreateCapoChords(rtb, thisSong, thisSong.CapoKey)
        ' Each chord drops two semitones: A→G, E/G#→D/F#, F#m→Em, D→C.
        Assert.Equal({"G  D/F#  Em  C", "words"}, rtb.Lines)
    End Sub

    <Fact>
    Public Sub EuropeanNamesWhereTheLanguageAsks()
        ' In German names, H is B natural and B is B flat.
        Dim thisSong As Song = loadSong(db.AddSong("Lied", "C", "C  H7/D#  Em  B" & vbLf & "Worte", "", MusicKey.langGerman))
        thisSong.SongKey.setTransposeKey(2)
        thisSong.SongKey.getTransVal()
        ' Up two semitones: H7/D#→C#7/F and B (B flat)→C, with sharps used when going up.
        Assert.Equal("D  C#7/F  F#m  C", TransposedChordLine("C  H7/D#  Em  B", thisSong.SongKey, thisSong.sLanguage))
        thisSong.SongKey.setTransposeKey(-2)
        thisSong.SongKey.getTransVal()
        ' Down two semitones: C→B (German B flat), H7/D#→A7/Db and B→Ab, with flats used going
        ' down.
        Assert.Equal("B  A7/Db  Dm  Ab", TransposedChordLine("C  H7/D#  Em  B", thisSong.SongKey, thisSong.sLanguage))
    End Sub

    <Fact>
    Public Sub PartsGiveTheUsersChosenPartElseTheDefault()
        dbConnections.CreateColumns("user-guid")
        Dim intAlto As Integer = dbConnections.getPartIDfromName("Alto")
        Dim intSongID As Integer = db.AddSong("Parts", "C", "C")
        ' Each row is image path, position and part. One image belongs to part 0 and two belong to
        ' Alto, at positions 1 and 2.
        For Each row In {New Object() {"d1.png", 1, 0}, New Object() {"a1.png", 1, intAlto}, New Object() {"a2.png", 2, intAlto}}
            db.Exec("Insert into songImages(SongID, ImgPath, Posn, PartID) values(@p0, @p1, @p2, @p3)", intSongID, row(0), row(1), row(2))
        Next
        Dim thisSong As Song = loadSong(intSongID)
        checkSongParts(thisSong)
        ' The two parts are the default part 0 and Alto, and with no user choice saved, PartID
        ' stays 0.
        Assert.Equal(2, thisSong.PMParts.Count)
        Assert.Equal(0, thisSong.PartID)
        Assert.Equal({"d1.png"}, getSongPart(thisSong, thisSong.PartID).Select(Function(p) p.thisImagePath))

        ' Once the user's choice of Alto is saved, checkSongParts picks it and returns both Alto
        ' images in position order.
        dbConnections.saveUserSongPart(intSongID, intAlto, dbConnections.userID)
        checkSongParts(thisSong)
        Assert.Equal(intAlto, thisSong.PartID)
        Assert.Equal({"a1.png", "a2.png"}, getSongPart(thisSong, thisSong.PartID).Select(Function(p) p.thisImagePath))
        Assert.Equal("Alto", getSongPart(thisSong, thisSong.PartID).PMPartName)
    End Sub
End Class
