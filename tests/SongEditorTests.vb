Imports CytaLio

Public Class SongEditorTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own SongTestData, so a fresh library database is made current before the
    ''' constructor runs and is deleted in Dispose.
    ''' </summary>
    Private ReadOnly db As New SongTestData
    Private ReadOnly editor As New SongEditor
    Private ReadOnly frmFind As frmReplace
    ''' <summary>
    ''' The tests read dlg.Seen for the text of each message shown and expect it to be empty when
    ''' nothing was reported.
    ''' </summary>
    Private ReadOnly dlg As New Dialogs

    Public Sub New()
        Dim thisSong As New Song
        ' The sheet has four lines, with chord lines at 0 and 2 and lyrics at 1 and 3, and is
        ' loaded into thisSong by the new song's ID.
        setThisSong(thisSong, db.AddSong("Grace", "G", "G  C  G" & vbLf & "Grace, grace, God's grace" & vbLf & "D  G" & vbLf & "grace that will pardon"))
        setDisplayText(thisSong, New RichTextBox)
        ' The song gets its display text before the editor takes it, and SaveSong later refreshes
        ' mySong.DisplayText with the edited sheet.
        editor.mySong = thisSong
        editor.Show()
        ' One find/replace form stays open across all steps of a test, and its buttons act on
        ' whichever editor panel is showing.
        frmFind = editor.ShowFindReplace()
    End Sub

    ''' <summary>
    ''' The forms are closed before db deletes the data folder, so nothing still holds the database
    ''' when it goes.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        frmFind.Dispose()
        editor.Dispose()
        dlg.Dispose()
        db.Dispose()
    End Sub

    <Fact>
    Public Sub FindFindNextMatchCaseAndNotFound()
        editor.showPart("nodeLyrics")
        Dim rtb As RichTextBox = editor.pnlLyrics.rtbLyrics
        frmFind.txtSearchTerm.Text = "grace"
        frmFind.btnFind.PerformClick()
        ' The lyrics start "Grace, grace, God's grace", so without match case the term "grace"
        ' first hits "Grace" at 0 and then the lower-case word at 7.
        Assert.Equal(0, rtb.SelectionStart)
        Assert.Equal("Grace", rtb.SelectedText)
        frmFind.btnFindNext.PerformClick()
        Assert.Equal(7, rtb.SelectionStart)
        frmFind.chkMatchCase.Checked = True
        frmFind.txtSearchTerm.Text = "Grace"
        frmFind.btnFind.PerformClick()
        Assert.Equal(0, rtb.SelectionStart)
        ' With match case on, "Grace" occurs only at 0, so Find Next reports no match and leaves
        ' the selection where it was.
        frmFind.btnFindNext.PerformClick()
        Assert.Equal({"No Matches: String: 'Grace' not found"}, dlg.Seen)
        Assert.Equal(0, rtb.SelectionStart)
    End Sub

    <Fact>
    Public Sub ReplaceSwapsTheSelectionAndFindsTheNext()
        editor.showPart("nodeLyrics")
        Dim rtb As RichTextBox = editor.pnlLyrics.rtbLyrics
        frmFind.txtSearchTerm.Text = "grace"
        frmFind.txtReplacementText.Text = "love"
        frmFind.btnFind.PerformClick()
        frmFind.btnReplace.PerformClick()
        ' "Grace" at 0 becomes "love", and the next match is selected at once: "love, " is 6
        ' characters, so it is found at 6.
        Assert.StartsWith("love, grace", rtb.Text)
        Assert.Equal(6, rtb.SelectionStart)
        Assert.Equal("grace", rtb.SelectedText)

        ' A selection that is not the term stays, and the next match is selected.
        rtb.Text = "Hallelujah"
        ' Here the selection "Ha" is not the term "l", so nothing is replaced and the first "l"
        ' after it, at 2, is selected.
        frmFind.txtSearchTerm.Text = "l"
        rtb.Select(0, 2)
        frmFind.btnReplace.PerformClick()
        Assert.Equal("Hallelujah", rtb.Text)
        Assert.Equal(2, rtb.SelectionStart)
    End Sub

    <Fact>
    Public Sub ReplaceAllInTheLyricsAndInTheChords()
        editor.showPart("nodeLyrics")
        frmFind.txtSearchTerm.Text = "grace"
        frmFind.txtReplacementText.Text = "love"
        frmFind.btnReplaceAll.PerformClick()
        ' Replace All here leaves the capitalised "Grace" at the start and changes only the three
        ' lower-case words.
        Assert.Equal("Grace, love, God's love" & vbLf & "love that will pardon", editor.pnlLyrics.rtbLyrics.Text)

        ' Selecting the chords node switches the current part, so Replace All then works on the
        ' whole chord sheet in pnlChords.rtbSong.
        editor.tvSong.SelectedNode = editor.tvSong.Nodes("nodeChords")
        Assert.Equal("nodeChords", editor.strCurrentNodeName)
        frmFind.txtSearchTerm.Text = "G  C"
        frmFind.txtReplacementText.Text = "G  Am"
        frmFind.btnReplaceAll.PerformClick()
        Assert.Equal("G  Am  G", editor.pnlChords.rtbSong.Lines(0))
        ' The save reports no message, and it stores the lyrics edited above in the LyricsFile
        ' column.
        Assert.True(editor.SaveSong())
        Assert.Empty(dlg.Seen)
        Assert.Contains("G  Am  G", editor.mySong.DisplayText)
        Assert.Equal("Grace, love, God's love" & vbLf & "love that will pardon", TestDb.Scalar(dbConnections.curDBase, "Select LyricsFile from Songs"))

        ' Only the text changes, not the markup around it (\par), and text the markup escapes matches.
        frmFind.txtSearchTerm.Text = "par"
        ' The sheet's lyric lines still read "grace", because editing the lyrics panel did not
        ' touch the chord sheet.
        frmFind.txtReplacementText.Text = "é"
        frmFind.btnReplaceAll.PerformClick()
        Assert.Equal({"G  Am  G", "Grace, grace, God's grace", "D  G", "grace that will édon"}, editor.pnlChords.rtbSong.Lines)
        ' Searching for the replaced "é" still matches it, so the round trip restores "pardon".
        frmFind.txtSearchTerm.Text = "é"
        frmFind.txtReplacementText.Text = "par"
        frmFind.btnReplaceAll.PerformClick()
        Assert.Equal("grace that will pardon", editor.pnlChords.rtbSong.Lines(3))
    End Sub
End Class
