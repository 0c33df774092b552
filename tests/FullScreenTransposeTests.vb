Imports CytaLio

Public Class FullScreenTransposeTests
    Inherits FullScreenViewBase

    ''' <summary>
    ''' River Song is in A with an extra "G" argument; the capo test shows it displayed with G
    ''' shapes and Capo 2.
    ''' </summary>
    Public Sub New()
        Data.AddSong("Morning Light", "G", "G  C  D" & vbLf & "Morning words")
        Data.AddSong("River Song", "A", "A  D  E" & vbLf & "River words", "G")
        Start()
    End Sub

    ' The chord line shown.
    Private Function Chords() As String
        ' Trimmed, so the spacing before the first chord does not matter.
        Return View.rtbhidden.Lines(0).Trim
    End Function

    <Fact>
    Public Sub PlusAndMinusFromTheListGoThroughItsKeyList()
        OpenView()
        ' From G, Add gives Ab and the list's key box follows; minus returns to G and tsbSharp
        ' gives Ab again. tsbflat then Subtract land on F#, spelt with sharps.
        Press(Keys.Add)
        Assert.Equal("Ab", List.cbachgKey.Text)
        Assert.Equal("Ab  Db  Eb", Chords)
        View.tsmminus.PerformClick()
        Assert.Equal("G  C  D", Chords)
        View.tsbSharp.PerformClick()
        Assert.Equal("Ab  Db  Eb", Chords)
        View.tsbflat.PerformClick()
        Press(Keys.Subtract)
        Assert.Equal("F#", List.cbachgKey.Text)
        Assert.Equal("F#  B  C#", Chords)
    End Sub

    <Fact>
    Public Sub InAPlaylistTheEntryKeepsItsOwnTransposition()
        For Each i As Integer In {0, 1}
            List.lbTitles.SelectedIndex = i
            List.btnAddPL.PerformClick()
        Next
        List.lbPlaylist.SelectedIndex = 0
        OpenView()
        ' Two Adds take G to A, stored as PLTransVal 2 on the entry. After leaving and returning
        ' it is still A, while the library Song keeps its G chords.
        Press(Keys.Add)
        Press(Keys.Add)
        Assert.Equal("A  D  E", Chords)
        Assert.Equal(2, curPlaylist.SongList(0).PLTransVal)
        Press(Keys.Right)
        Press(Keys.Left)
        Assert.Equal("A  D  E", Chords)
        Assert.Contains("G  C  D", CType(curSongs("1"), Song).DisplayText)
    End Sub

    <Fact>
    Public Sub CapoChordsKeepTheirShapesAndTheCapoMoves()
        List.lbTitles.SelectedIndex = 1
        OpenView()
        Assert.Equal("G  C  D", Chords)
        Assert.Equal("1 of 1 (Capo 2)", View.lblpaging.Text)
        ' With a capo, Add keeps the chord shapes and raises the capo from 2 to 3.
        Press(Keys.Add)
        Assert.Equal("G  C  D", Chords)
        Assert.Equal("1 of 1 (Capo 3)", View.lblpaging.Text)

        Press(Keys.Escape)
        List.btnAddPL.PerformClick()
        List.lbPlaylist.SelectedIndex = 0
        OpenView()
        ' As a playlist entry, the same song keeps its shapes after Subtract; only the capo number
        ' in the label changes.
        Press(Keys.Subtract)
        Assert.Equal("G  C  D", Chords)
        Assert.Equal("1 of 1 (Capo 2)", View.lblpaging.Text)
    End Sub
End Class
