Imports VistaDB.Provider

''' <summary>
''' The song list: the library's songs by title or by first line, the playlist, and the chosen
''' song's chord sheet in the key chosen. MDIMain shows it at start as its default instance.
''' </summary>
Public Class SelectSong
    ''' <summary>Tables(0): Title, SongID; each song's own title and its other titles, sorted.</summary>
    Public DSTitles As New DataSet
    ''' <summary>Tables(0): FirstLine, SongID, Title; sorted by first line.</summary>
    Public DSFirstLines As New DataSet
    ''' <summary>The song chosen in lbTitles or lbPlaylist.</summary>
    Public curSong As Song
    ''' <summary>True while the full-screen view is open on this list; the view clears it on closing.</summary>
    Public fScreenLoaded As Boolean = False
    ''' <summary>Set when the full-screen view closes: the list shows its song again when activated.</summary>
    Public mbShown As Boolean = False
    ''' <summary>False while the lists are being filled: choices in them are not acted on.</summary>
    Public mbFirst As Boolean = False
    ''' <summary>True when curSong was chosen in lbPlaylist rather than lbTitles.</summary>
    Public mbPlaylist As Boolean = False

    ''' <summary>
    ''' Raised when MoveTonext or MoveToPrev has set the next song, for the full-screen view to show it.
    ''' </summary>
    Public Event SongMoved(ByVal thisSong As Song)

    Private mbKeyLoading As Boolean = False
    Private rtbWork As New pmlink.ExtendedRichTextBox.RichTextBoxPrintCtrl
    Private fsView As FullScreenNew

    ' The rows of cbachgKey, from C down a semitone at a time to C.
    Private Shared ReadOnly keyRows() As String = {"C", "B", "Bb", "A", "Ab", "G", "F#", "F", "E", "Eb", "D", "C#", "C"}

    Private Sub SelectSong_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        mbFirst = False
        With rtbWork
            .Visible = False
            .WordWrap = False
            .Width = 5000
            .Height = 2000
        End With
        rtbPreview.Font = New Font(ff, 11)
        Try
            LoadSongs()
        Catch ex As Exception
            ShowWarningMessagbox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
        End Try
        showPlaylist()
        mbFirst = True
        If lbTitles.Items.Count > 0 Then
            lbTitles.SelectedIndex = 0
            showSelected(False)
        End If
    End Sub

    Private Sub SelectSong_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' Back from the full-screen view: its key changes and playlist are shown here too.
        If mbShown Then
            mbShown = False
            showSelected(mbPlaylist)
        End If
    End Sub

#Region "Lists"
    ''' <summary>Fills DSTitles and DSFirstLines from the library and binds lbTitles to one of them.</summary>
    Public Sub LoadSongs()
        Dim bFirst As Boolean = mbFirst
        mbFirst = False
        Using con As New VistaDBConnection(dbConnections.curConString)
            con.Open()
            DSTitles = sortedSet(con, "Select DefaultTitle as Title, SongID from Songs union Select Title, SongID from SongTitles", "Title")
            DSFirstLines = sortedSet(con, "Select FirstLine, SongID, DefaultTitle as Title from Songs where FirstLine <> ''", "FirstLine")
            con.Close()
        End Using
        setListSource()
        mbFirst = bFirst
    End Sub

    ' The rows themselves are put in order, so that a list index is also the row index.
    Private Function sortedSet(ByVal con As VistaDBConnection, ByVal strSQL As String, ByVal strSort As String) As DataSet
        Dim dt As New DataTable
        Dim cmd As VistaDBCommand = con.CreateCommand
        cmd.CommandText = strSQL
        Using rdr As IDataReader = cmd.ExecuteReader
            dt.Load(rdr)
        End Using
        Dim dv As New DataView(dt)
        dv.Sort = strSort
        Dim ds As New DataSet
        ds.Tables.Add(dv.ToTable)
        Return ds
    End Function

    Private Sub setListSource()
        With lbTitles
            If RadioButton1.Checked Then
                .DataSource = DSTitles.Tables(0)
                .DisplayMember = "Title"
                .ValueMember = "SongID"
            Else
                .DataSource = DSFirstLines.Tables(0)
                .DisplayMember = "FirstLine"
                .ValueMember = "SongID"
            End If
        End With
    End Sub

    ''' <summary>Lists the titles of curPlaylist in lbPlaylist.</summary>
    Public Sub showPlaylist()
        Dim bFirst As Boolean = mbFirst
        mbFirst = False
        lbPlaylist.Items.Clear()
        If curPlaylist IsNot Nothing Then
            For i As Integer = 0 To curPlaylist.SongList.Count - 1
                lbPlaylist.Items.Add(curPlaylist.SongList(i).Title)
            Next
        End If
        mbFirst = bFirst
    End Sub

    Private Sub RadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged, RadioButton2.CheckedChanged
        ' Until the lists are filled (mbFirst), LoadSongs binds the list itself.
        If Not CType(sender, RadioButton).Checked Or Not mbFirst Then Exit Sub
        mbFirst = False
        setListSource()
        mbFirst = True
        If lbTitles.Items.Count > 0 Then
            lbTitles.SelectedIndex = 0
            showSelected(False)
        End If
    End Sub

    Private Sub lbTitles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbTitles.SelectedIndexChanged
        If mbFirst And lbTitles.SelectedIndex >= 0 Then showSelected(False)
    End Sub

    Private Sub lbPlaylist_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbPlaylist.SelectedIndexChanged
        If mbFirst And lbPlaylist.SelectedIndex >= 0 Then
            If curPlaylist IsNot Nothing Then curPlaylist.PLIndex = lbPlaylist.SelectedIndex
            showSelected(True)
        End If
    End Sub

    ' Sets and shows the song chosen in lbPlaylist (bPlaylist) or lbTitles.
    Private Sub showSelected(ByVal bPlaylist As Boolean)
        mbPlaylist = bPlaylist
        Try
            setSong()
        Catch ex As Exception
            curSong = Nothing
            ShowWarningMessagbox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
        End Try
        DisplaySong(curSong)
    End Sub

    Private Sub tbFind_TextChanged(sender As Object, e As EventArgs) Handles tbFind.TextChanged
        If tbFind.Text.Trim = "" Then Exit Sub
        Dim i As Integer = lbTitles.FindString(tbFind.Text.Trim)
        If i >= 0 Then lbTitles.SelectedIndex = i
    End Sub
#End Region

#Region "Songs"
    ''' <summary>
    ''' Sets curSong to the song chosen: the playlist entry's song when mbPlaylist, else the song of
    ''' the row chosen in lbTitles, from curSongs or read from the library and kept there.
    ''' </summary>
    Public Sub setSong()
        If mbPlaylist AndAlso curPlaylist IsNot Nothing AndAlso lbPlaylist.SelectedIndex >= 0 AndAlso lbPlaylist.SelectedIndex < curPlaylist.SongList.Count Then
            curSong = curPlaylist.SongList(lbPlaylist.SelectedIndex).Details
        ElseIf lbTitles.SelectedIndex >= 0 Then
            Dim dt As DataTable = If(RadioButton1.Checked, DSTitles.Tables(0), DSFirstLines.Tables(0))
            Dim row As DataRow = dt.Rows(lbTitles.SelectedIndex)
            curSong = getSong(CInt(row("SongID")), Trim(row("Title").ToString))
        Else
            curSong = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The song intSongID from curSongs; one not there yet is read, its display text built, and
    ''' kept in curSongs (keyed by CStr(SongID)).
    ''' </summary>
    Public Function getSong(ByVal intSongID As Integer, ByVal strTitle As String) As Song
        Dim thisSong As Song
        If curSongs.Contains(CStr(intSongID)) Then
            thisSong = CType(curSongs(CStr(intSongID)), Song)
        Else
            thisSong = New Song
            thisSong.CurrentTitle = strTitle
            setThisSong(thisSong, intSongID)
            setDisplayText(thisSong, rtbWork)
            curSongs.Add(thisSong, CStr(intSongID))
        End If
        thisSong.CurrentTitle = strTitle
        Return thisSong
    End Function

    ''' <summary>Shows the song in the preview, with its title and the key it is shown in.</summary>
    Public Sub DisplaySong(ByVal thisSong As Song)
        mbKeyLoading = True
        If thisSong Is Nothing Then
            rtbPreview.Clear()
            lblTitle.Text = ""
            cbachgKey.SelectedIndex = -1
        Else
            With thisSong
                Dim strTitle As String = .CurrentTitle
                If .Author <> "" Then strTitle &= " - " & .Author
                If .DisplayCapoChords Then
                    .CapoKey.getTransVal()
                    strTitle &= "  (Capo " & CStr(If(.CapoKey.TransValue > 0, 12 - .CapoKey.TransValue, -.CapoKey.TransValue)) & ")"
                End If
                lblTitle.Text = strTitle
                ' A song shown with capo chords shows the shapes played; the colours are set again,
                ' as the RTF that Mono writes loses the text colour.
                loadSheet(rtbPreview, If(.DisplayCapoChords AndAlso .CapoDisplayText IsNot Nothing, .CapoDisplayText, .DisplayText))
                setColour(rtbPreview, thisSong)
                Dim intRow As Integer = keyRow(.SongKey.TransposeKey)
                cbachgKey.SelectedIndex = If(intRow < 0, 0, intRow)
            End With
        End If
        mbKeyLoading = False
    End Sub

    ' The row of cbachgKey for a key ("Db" and "C#m" give the C# row), or -1.
    Private Function keyRow(ByVal strKey As String) As Integer
        Dim intNote As Integer = MusicKey.keyNote(strKey)
        If intNote < 0 Then Return -1
        Return (12 - intNote) Mod 12
    End Function

    Private Sub cbachgKey_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbachgKey.SelectedIndexChanged
        If mbKeyLoading Or curSong Is Nothing Or cbachgKey.SelectedIndex < 0 Then Exit Sub
        showInKey(curSong, keyRows(cbachgKey.SelectedIndex))
        DisplaySong(curSong)
    End Sub

    ''' <summary>
    ''' Rebuilds the song's display text in strKey (a minor song in its minor): its chord lines are
    ''' moved from the key it is written in, and its capo chords from that.
    ''' </summary>
    Public Sub showInKey(ByVal thisSong As Song, ByVal strKey As String)
        With thisSong.SongKey
            If MusicKey.keyNote(.CurrentKey) < 0 Then Exit Sub
            If MusicKey.isMinor(.CurrentKey) Then strKey &= "m"
            .TransposeKey = strKey
            .getTransVal()
        End With
        setDisplayText(thisSong, rtbWork)
        thisSong.CapoKey.CurrentKey = thisSong.SongKey.TransposeKey
    End Sub

    ''' <summary>Chooses the next song of the titles (listType 1) or of the playlist (listType 0).</summary>
    Public Sub MoveTonext(ByVal listType As Integer)
        moveSelection(listType, 1)
    End Sub

    ''' <summary>Chooses the previous song of the titles (listType 1) or of the playlist (listType 0).</summary>
    Public Sub MoveToPrev(ByVal listType As Integer)
        moveSelection(listType, -1)
    End Sub

    Private Sub moveSelection(ByVal listType As Integer, ByVal intStep As Integer)
        Dim lb As ListBox = If(listType = 0, lbPlaylist, lbTitles)
        Dim intIndex As Integer = lb.SelectedIndex + intStep
        If intIndex < 0 Or intIndex >= lb.Items.Count Then Exit Sub
        Dim bFirst As Boolean = mbFirst
        mbFirst = False
        lb.SelectedIndex = intIndex
        mbFirst = bFirst
        If listType = 0 And curPlaylist IsNot Nothing Then curPlaylist.PLIndex = intIndex
        showSelected(listType = 0)
        RaiseEvent SongMoved(curSong)
    End Sub

    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        MoveTonext(If(mbPlaylist, 0, 1))
    End Sub

    Private Sub btnPrev_Click(sender As Object, e As EventArgs) Handles btnPrev.Click
        MoveToPrev(If(mbPlaylist, 0, 1))
    End Sub
#End Region

#Region "Playlist and editor"
    Private Sub btnAddPL_Click(sender As Object, e As EventArgs) Handles btnAddPL.Click
        If curSong Is Nothing Or mbPlaylist Then Exit Sub
        If curPlaylist Is Nothing Then curPlaylist = New Playlist
        Dim newPLSong As New PLSong
        With newPLSong
            .Details = curSong
            .Title = curSong.CurrentTitle
            .PLFsize = curSong.DisplayFsize
            .PLDisplayText = curSong.DisplayText
            .PLTransVal = curSong.SongKey.TransValue
            .PLdefaultDisplay = curSong.curDisplay
            .PLcurDisplay = curSong.curDisplay
            .PLNotes = curSong.Notes
            .Eurokey = curSong.sLanguage
            .PLCapoKey.CurrentKey = curSong.CapoKey.CurrentKey
            .PLCapoKey.TransposeKey = curSong.CapoKey.TransposeKey
            .PLDisplayCapoChords = curSong.DisplayCapoChords
            .PLCapoDisplayText = curSong.CapoDisplayText
        End With
        curPlaylist.SongList.Add(newPLSong)
        showPlaylist()
    End Sub

    Private Sub btnRemovePL_Click(sender As Object, e As EventArgs) Handles btnRemovePL.Click
        Dim intIndex As Integer = lbPlaylist.SelectedIndex
        If intIndex < 0 Or curPlaylist Is Nothing Then Exit Sub
        curPlaylist.SongList.Remove(intIndex)
        showPlaylist()
        If mbPlaylist Then showSelected(False)
    End Sub

    ''' <summary>
    ''' Opens the full-screen view over the screen, on the playlist entry chosen when the playlist is
    ''' in use, else on curSong; the view shows the playlist panel at once when AutoPL is set.
    ''' </summary>
    Public Sub showFullScreen()
        If curSong Is Nothing Then Exit Sub
        If fScreenLoaded AndAlso fsView IsNot Nothing AndAlso Not fsView.IsDisposed Then
            fsView.Activate()
            Exit Sub
        End If
        fsView = New FullScreenNew
        fsView.StartPosition = FormStartPosition.Manual
        fsView.Bounds = Screen.FromControl(Me).Bounds
        If mbPlaylist And lbPlaylist.SelectedIndex >= 0 Then
            fsView.PLIndex = lbPlaylist.SelectedIndex
            fsView.listType = 0
            fsView.Show()
            fsView.setupPL()
            fsView.getPLSong()
        Else
            curSong.ChordLines = Nothing
            fsView.mySong = curSong
            fsView.listType = 1
            fsView.Show()
            fsView.setupPL()
            fsView.DisplaySong()
        End If
        fScreenLoaded = True
        If CurrentUser.AutoPL Then
            fsView.DisplayPlaylist()
            fsView.ResizePics()
        End If
    End Sub

    ' Next and previous show their song in the open full-screen view.
    Private Sub SelectSong_SongMoved(ByVal thisSong As Song) Handles Me.SongMoved
        If Not fScreenLoaded OrElse fsView Is Nothing OrElse fsView.IsDisposed OrElse thisSong Is Nothing Then Exit Sub
        If mbPlaylist Then
            fsView.PLIndex = lbPlaylist.SelectedIndex
            fsView.getPLSong()
        Else
            thisSong.ChordLines = Nothing
            fsView.mySong = thisSong
            fsView.DisplaySong()
        End If
    End Sub

    Private Sub btnFullScreen_Click(sender As Object, e As EventArgs) Handles btnFullScreen.Click
        showFullScreen()
    End Sub

    Private Sub lbTitles_DoubleClick(sender As Object, e As EventArgs) Handles lbTitles.DoubleClick, lbPlaylist.DoubleClick
        showFullScreen()
    End Sub

    Private Sub lbTitles_KeyDown(sender As Object, e As KeyEventArgs) Handles lbTitles.KeyDown, lbPlaylist.KeyDown
        If e.KeyCode = Keys.Return Then
            e.Handled = True
            showFullScreen()
        End If
    End Sub

    Private Sub btnEdit_Click(sender As Object, e As EventArgs) Handles btnEdit.Click
        If curSong Is Nothing Then Exit Sub
        Dim frmEdit As New SongEditor
        frmEdit.mySong = curSong
        If Me.MdiParent IsNot Nothing Then frmEdit.MdiParent = Me.MdiParent
        AddHandler frmEdit.SongSaved, AddressOf editor_SongSaved
        frmEdit.Show()
    End Sub

    Private Sub editor_SongSaved(ByVal thisSong As Song)
        If thisSong Is curSong Then DisplaySong(curSong)
    End Sub
#End Region

End Class
