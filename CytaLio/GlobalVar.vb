Imports VistaDB.Provider

''' <summary>
''' The program's shared state: the user's settings and sign-in, the library database, the songs
''' in memory, and the common messages.
''' </summary>
Public Module GlobalVar
    Public CurrentUser As New UserSettings
    Public UserReg As UserRegistration
    Public gUserID As Integer = 0
    Public gUserName As String = ""
    Public gUserType As String = ""
    Public gUserEmail As String = ""
    Public gPassword As String = ""
    ' Songs held in memory, keyed by CStr(SongID).
    Public curSongs As New Collection
    Public dbConnections As New pmlink.dbConClass
    Public picFolder As String = ""
    Public audioFolder As String = ""
    Public colCountries As Collection

    ''' <summary>
    ''' Lists the countries (English names in capitals, sorted) that the system's regions know.
    ''' </summary>
    Public Sub setCountries()
        Dim lstNames As New List(Of String)
        For Each ci As Globalization.CultureInfo In Globalization.CultureInfo.GetCultures(Globalization.CultureTypes.SpecificCultures)
            Try
                Dim strName As String = New Globalization.RegionInfo(ci.Name).EnglishName.ToUpper
                If Not lstNames.Contains(strName) Then lstNames.Add(strName)
            Catch ex As Exception
            End Try
        Next
        lstNames.Sort()
        colCountries = New Collection
        For Each strName As String In lstNames
            colCountries.Add(strName)
        Next
    End Sub

    Private Function showBox(ByVal strMessage As String, ByVal strTitle As String, ByVal strButton1 As String, ByVal strButton2 As String, ByVal icon As MessageBoxIcon) As DialogResult
        ' One button text gives an OK box, two give Yes and No.
        If strButton2 = "" Then
            Return MessageBox.Show(strMessage, strTitle, MessageBoxButtons.OK, icon)
        End If
        Return MessageBox.Show(strMessage, strTitle, MessageBoxButtons.YesNo, icon)
    End Function

    Public Function ShowMessageBox(ByVal strMessage As String, ByVal strTitle As String, ByVal strButton1 As String, ByVal strButton2 As String) As DialogResult
        Return showBox(strMessage, strTitle, strButton1, strButton2, MessageBoxIcon.None)
    End Function

    Public Function showInfoMessage(ByVal strMessage As String, ByVal strTitle As String, ByVal strButton1 As String, ByVal strButton2 As String) As DialogResult
        Return showBox(strMessage, strTitle, strButton1, strButton2, MessageBoxIcon.Information)
    End Function

    Public Function ShowWarningMessagbox(ByVal strMessage As String, ByVal strTitle As String, ByVal strButton1 As String, ByVal strButton2 As String) As DialogResult
        Return showBox(strMessage, strTitle, strButton1, strButton2, MessageBoxIcon.Warning)
    End Function

    Public Function IsConnected() As Boolean
        Try
            Return System.Net.NetworkInformation.NetworkInterface.GetIsNetworkAvailable()
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Opens the page about the Pro edition.
    ''' </summary>
    Public Sub buyPro()
        PMProdetails.PMSoftwareLink("https://vendor-site.example")
    End Sub

    ''' <summary>
    ''' An author is in use while a song is linked to it in authorlink.
    ''' </summary>
    Public Function AuthorUsed(ByVal intAuthorID As Integer) As Boolean
        Using vistadbconn As New VistaDBConnection(dbConnections.curConString)
            Dim dbcommand As New VistaDBCommand()
            vistadbconn.Open()
            dbcommand.Connection = vistadbconn
            dbcommand.CommandText = "Select count(*) from authorlink where AuthorID = @AuthorID"
            dbcommand.Parameters.AddWithValue("@AuthorID", intAuthorID)
            Return CInt(dbcommand.ExecuteScalar) > 0
        End Using
    End Function

#Region "Songs"
    ''' <summary>The playlist being made or played; Nothing until one is started.</summary>
    Public curPlaylist As Playlist
    ''' <summary>The font chord sheets are drawn in: fixed width, so chords stay above their words.</summary>
    Public ff As FontFamily = FontFamily.GenericMonospace
    Public Const strPageBreak As String = "<Page Break>"

    Private Function fieldText(ByVal row As DataRow, ByVal strCol As String) As String
        If Not row.Table.Columns.Contains(strCol) OrElse IsDBNull(row(strCol)) Then Return ""
        Return row(strCol).ToString
    End Function

    Private Function fieldInt(ByVal row As DataRow, ByVal strCol As String) As Integer
        Dim strValue As String = fieldText(row, strCol)
        If strValue = "" Then Return 0
        If strValue = "True" Then Return 1
        If strValue = "False" Then Return 0
        Return CInt(Val(strValue))
    End Function

    ''' <summary>Puts a chord sheet into rtb: RTF as it is, plain text as text.</summary>
    Public Sub loadSheet(ByVal rtb As RichTextBox, ByVal strSheet As String)
        If strSheet Is Nothing Then strSheet = ""
        If strSheet.TrimStart.StartsWith("{\rtf") Then
            rtb.Rtf = strSheet
            pmlink.ExtendedRichTextBox.RichTextBoxPrintCtrl.dropExtraLine(rtb, strSheet)
        Else
            rtb.Text = strSheet
        End If
    End Sub

    ''' <summary>Pages of a chord sheet: one more than its page breaks.</summary>
    Public Function countPages(ByVal strText As String) As Integer
        Dim intPages As Integer = 1
        Dim intPos As Integer = InStr(1, strText, strPageBreak, CompareMethod.Text)
        Do While intPos > 0
            intPages += 1
            intPos = InStr(intPos + strPageBreak.Length, strText, strPageBreak, CompareMethod.Text)
        Loop
        Return intPages
    End Function

    ''' <summary>
    ''' Fills thisSong from its Songs row: details, chord sheet (kept as RTF), pages, key, capo key
    ''' and display settings.
    ''' </summary>
    Public Sub setThisSong(ByVal thisSong As Song, ByVal intSongID As Integer)
        Dim dt As New DataTable
        Using con As New VistaDBConnection(dbConnections.curConString)
            con.Open()
            Dim cmd As VistaDBCommand = con.CreateCommand
            cmd.CommandText = "Select * from Songs where SongID = @SongID"
            cmd.Parameters.AddWithValue("@SongID", intSongID)
            Using rdr As IDataReader = cmd.ExecuteReader
                dt.Load(rdr)
            End Using
            con.Close()
        End Using
        If dt.Rows.Count = 0 Then Throw New ArgumentException(LanguageStrings.getLangMessage("Song not found"))
        Dim row As DataRow = dt.Rows(0)
        Dim rtb As New RichTextBox
        With thisSong
            .SongID = intSongID
            .songGUID = fieldText(row, "songGUID")
            .DefaultTitle = fieldText(row, "DefaultTitle")
            If .CurrentTitle = "" Then .CurrentTitle = .DefaultTitle
            .Author = fieldText(row, "Author")
            .CopyInfo = fieldText(row, "CopyrightInfo")
            .CCLINumber = fieldText(row, "CCLINumber")
            .Notes = fieldText(row, "Notes")
            .AudioPath = fieldText(row, "AudioPath")
            .Tempo = fieldInt(row, "Tempo")
            loadSheet(rtb, fieldText(row, "SongFile"))
            .SongFile = rtb.Rtf
            .Pages = countPages(rtb.Text)
            .LyricsFile = fieldText(row, "LyricsFile")
            .Lyrics = If(.LyricsFile <> "", .LyricsFile, fieldText(row, "LyricsText"))
            .DisplayFsize = fieldInt(row, "FSize")
            .DefaultDisplay = fieldInt(row, "DefaultDisplay")
            .curDisplay = .DefaultDisplay
            .ppsChords = Math.Max(1, fieldInt(row, "ppsChords"))
            .ppsMusic = Math.Max(1, fieldInt(row, "ppsMusic"))
            .ppsBoth = Math.Max(1, fieldInt(row, "ppsBoth"))
            .sLanguage = fieldInt(row, "Language")

            Dim strKey As String = fieldText(row, "SongKey").Trim
            If strKey <> "" And fieldInt(row, "Minor") = 1 And Not MusicKey.isMinor(strKey) Then strKey &= "m"
            .SongKey = New MusicKey
            .SongKey.keyEuro = .sLanguage
            .SongKey.CurrentKey = strKey
            .SongKey.TransposeKey = strKey
            .SongKey.setKeyCol(strKey)
            Dim strCapo As String = fieldText(row, "CapoKey").Trim
            .CapoKey = New MusicKey
            .CapoKey.keyEuro = .sLanguage
            .CapoKey.CurrentKey = strKey
            .CapoKey.TransposeKey = If(strCapo = "", strKey, strCapo)
            .CapoKey.setKeyCol(.CapoKey.TransposeKey)
            .CapoKey.getTransVal()
            .DisplayCapoChords = fieldInt(row, "DisplayCapo") = 1 And strCapo <> ""
            .CapoDisplayText = Nothing
            .ChordLines = Nothing
            .PMParts = Nothing
        End With
        rtb.Dispose()
    End Sub

    ' Line numbers (from 0) of the chord lines of rtb.
    Private Function chordLineNumbers(ByVal rtb As RichTextBox, ByVal intLang As Integer) As Collection
        Dim colLines As New Collection
        Dim strLines() As String = rtb.Lines
        For intLine As Integer = 0 To strLines.Length - 1
            If MusicKey.isChordLine(strLines(intLine), intLang) Then colLines.Add(intLine)
        Next
        Return colLines
    End Function

    ''' <summary>Sets thisSong.ChordLines to the line numbers of the chord lines in rtb.</summary>
    Public Sub getChordLines(ByVal rtb As RichTextBox, ByVal thisSong As Song)
        thisSong.ChordLines = chordLineNumbers(rtb, thisSong.sLanguage)
    End Sub

    ''' <summary>
    ''' Colours the sheet in rtb: chord lines in the user's chord colour, the rest in the text colour,
    ''' on the user's background. Sets thisSong.ChordLines.
    ''' </summary>
    Public Sub setColour(ByVal rtb As RichTextBox, ByVal thisSong As Song)
        With CurrentUser.userRTFColour
            rtb.BackColor = .BackColour
            rtb.SelectAll()
            rtb.SelectionColor = .Textcol
            getChordLines(rtb, thisSong)
            Dim strLines() As String = rtb.Lines
            For Each intLine As Integer In thisSong.ChordLines
                rtb.Select(rtb.GetFirstCharIndexFromLine(intLine), strLines(intLine).Length)
                rtb.SelectionColor = .ChordCol
            Next
            rtb.Select(0, 0)
        End With
    End Sub

    ''' <summary>The line of song details that ends a shown sheet ("" when there is none).</summary>
    Public Function songInfoLine(ByVal thisSong As Song) As String
        If thisSong.CCLINumber.Trim = "" Then Return ""
        Return "CCLI Song # " & thisSong.CCLINumber.Trim
    End Function

    ''' <summary>Adds the song's details (its CCLI number) below the last line of the sheet in rtb.</summary>
    Public Sub AddInfotoDisplay(ByVal rtb As RichTextBox, ByVal thisSong As Song)
        Dim strInfo As String = songInfoLine(thisSong)
        If strInfo = "" OrElse rtb.Text.TrimEnd.EndsWith(strInfo) Then Exit Sub
        rtb.Select(rtb.TextLength, 0)
        rtb.SelectionColor = CurrentUser.userRTFColour.Textcol
        rtb.SelectedText = vbLf & vbLf & strInfo
        rtb.Select(0, 0)
    End Sub

    ''' <summary>
    ''' The words of the sheet in rtb: every line but chord lines, page breaks and the details
    ''' line, without blank lines at the start and end.
    ''' </summary>
    Public Function ExtractLyrics(ByVal rtb As RichTextBox, ByVal thisSong As Song) As String
        Dim strInfo As String = songInfoLine(thisSong)
        Dim lstLines As New List(Of String)
        For Each strLine As String In rtb.Lines
            If MusicKey.isChordLine(strLine, thisSong.sLanguage) Then Continue For
            If String.Compare(strLine.Trim, strPageBreak, True) = 0 Then Continue For
            If strInfo <> "" And strLine.Trim = strInfo Then Continue For
            lstLines.Add(strLine.TrimEnd)
        Next
        Return String.Join(vbLf, lstLines).Trim(ControlChars.Lf, ControlChars.Cr)
    End Function

    ''' <summary>
    ''' A chord line with each chord (and slash bass note) moved by thisKey.TransValue and spelled
    ''' with the sharps or flats of thisKey.TransposeKey, in the chord names intLanguage asks
    ''' (MusicKey.keyEuro). Spaces between chords are kept.
    ''' </summary>
    Public Function TransposedChordLine(ByVal strLine As String, ByVal thisKey As MusicKey, ByVal intLanguage As Integer) As String
        thisKey.keyEuro = intLanguage
        thisKey.setKeyCol(thisKey.TransposeKey)
        Dim sb As New System.Text.StringBuilder
        Dim intPos As Integer = 0
        Do While intPos < strLine.Length
            Dim intEnd As Integer = intPos
            Dim bSpace As Boolean = Char.IsWhiteSpace(strLine(intPos))
            Do While intEnd < strLine.Length AndAlso Char.IsWhiteSpace(strLine(intEnd)) = bSpace
                intEnd += 1
            Loop
            Dim strPart As String = strLine.Substring(intPos, intEnd - intPos)
            sb.Append(If(bSpace, strPart, thisKey.transposeChord(strPart, thisKey.TransValue, intLanguage)))
            intPos = intEnd
        Loop
        Return sb.ToString
    End Function

    ''' <summary>Moves every chord line of the sheet in rtb as TransposedChordLine does.</summary>
    Public Sub transposeSheet(ByVal rtb As RichTextBox, ByVal thisSong As Song, ByVal thisKey As MusicKey)
        Dim strLines() As String = rtb.Lines
        For Each intLine As Integer In chordLineNumbers(rtb, thisSong.sLanguage)
            rtb.Select(rtb.GetFirstCharIndexFromLine(intLine), strLines(intLine).Length)
            rtb.SelectedText = TransposedChordLine(strLines(intLine), thisKey, thisSong.sLanguage)
        Next
        rtb.Select(0, 0)
    End Sub

    ''' <summary>
    ''' Turns the chord lines of the sheet in rtb into the chord shapes of thisKey.TransposeKey
    ''' played with a capo in thisKey.CurrentKey (A with G shapes: every chord down 2).
    ''' </summary>
    Public Sub CreateCapoChords(ByVal rtb As RichTextBox, ByVal thisSong As Song, ByVal thisKey As MusicKey)
        thisKey.getTransVal()
        transposeSheet(rtb, thisSong, thisKey)
    End Sub

    ''' <summary>
    ''' Builds thisSong.DisplayText from its chord sheet, in the key it is shown in (SongKey), coloured
    ''' and with its details, and its lyrics when it has no lyrics of its own; rtb is a work box.
    ''' A song shown with capo chords gets CapoDisplayText too: the shapes of CapoKey.TransposeKey.
    ''' </summary>
    Public Sub setDisplayText(ByVal thisSong As Song, ByVal rtb As RichTextBox)
        loadSheet(rtb, thisSong.SongFile)
        If thisSong.SongKey.TransValue <> 0 Then transposeSheet(rtb, thisSong, thisSong.SongKey)
        setColour(rtb, thisSong)
        AddInfotoDisplay(rtb, thisSong)
        thisSong.DisplayText = rtb.Rtf
        If thisSong.LyricsFile = "" Then thisSong.Lyrics = If(rtb.Text <> "", ExtractLyrics(rtb, thisSong), "")
        thisSong.CapoDisplayText = Nothing
        If thisSong.DisplayCapoChords And rtb.Lines.Count > 0 Then
            thisSong.CapoKey.keyEuro = thisSong.sLanguage
            thisSong.CapoKey.setKeyCol(thisSong.CapoKey.TransposeKey)
            thisSong.CapoKey.CurrentKey = thisSong.SongKey.TransposeKey
            CreateCapoChords(rtb, thisSong, thisSong.CapoKey)
            thisSong.CapoDisplayText = rtb.Rtf
        End If
    End Sub

    ''' <summary>
    ''' Reads the song's parts and their music pages from songImages (thisSong.PMParts, keyed by
    ''' CStr(PartID)) and sets thisSong.PartID to the part to show: the user's part for this song,
    ''' else the user's default part, else Default (0).
    ''' </summary>
    Public Sub checkSongParts(ByVal thisSong As Song)
        Dim colParts As New Collection
        Dim dt As New DataTable
        Using con As New VistaDBConnection(dbConnections.curConString)
            con.Open()
            Dim cmd As VistaDBCommand = con.CreateCommand
            cmd.CommandText = "Select * from songImages where SongID = @SongID order by PartID, Posn"
            cmd.Parameters.AddWithValue("@SongID", thisSong.SongID)
            Using rdr As IDataReader = cmd.ExecuteReader
                dt.Load(rdr)
            End Using
            con.Close()
        End Using
        For Each row As DataRow In dt.Rows
            Dim intPart As Integer = fieldInt(row, "PartID")
            If Not colParts.Contains(CStr(intPart)) Then
                Dim newPart As New pmlink.PMPart
                newPart.PartID = intPart
                ' A part added since the parts were listed is read again.
                If Not dbConnections.PartsCol.Contains(CStr(intPart)) Then dbConnections.resetPartsCol()
                If dbConnections.PartsCol.Contains(CStr(intPart)) Then
                    newPart.PMPartName = CType(dbConnections.PartsCol(CStr(intPart)), pmlink.PMPart).PMPartName
                Else
                    newPart.PMPartName = If(intPart = 0, "Default", CStr(intPart))
                End If
                colParts.Add(newPart, CStr(intPart))
            End If
            Dim thisPart As pmlink.PMPart = CType(colParts(CStr(intPart)), pmlink.PMPart)
            Dim newPage As New pmlink.MusicPage
            With newPage
                .PartId = intPart
                .thisImagePath = fieldText(row, "ImgPath")
                .PageNoImg = fieldInt(row, "Posn")
                .PageNoPart = thisPart.Count + 1
                .PageNoAnnot = thisPart.Count + 1
                .pageAnnotPath = fieldText(row, "imgAnnot")
                .pageJumpMark = fieldText(row, "JumpMark")
                .JumpMarkType = fieldInt(row, "JumpMarkType")
                .pageMusicKey = fieldText(row, "musicKey")
            End With
            thisPart.Add(newPage)
        Next
        thisSong.PMParts = colParts

        Dim intPartID As Integer = dbConnections.getUserSongPart(thisSong.SongID, dbConnections.userID)
        If Not colParts.Contains(CStr(intPartID)) Then intPartID = dbConnections.userPartID
        If Not colParts.Contains(CStr(intPartID)) Then intPartID = 0
        thisSong.PartID = intPartID
    End Sub

    ''' <summary>
    ''' The music pages of part intPartID of the song; the Default part (or the first) when the song
    ''' has no such part, and no pages when it has none.
    ''' </summary>
    Public Function getSongPart(ByVal thisSong As Song, ByVal intPartID As Integer) As pmlink.PMPart
        If thisSong.PMParts Is Nothing Then checkSongParts(thisSong)
        With thisSong.PMParts
            If .Contains(CStr(intPartID)) Then Return CType(.Item(CStr(intPartID)), pmlink.PMPart)
            If .Contains("0") Then Return CType(.Item("0"), pmlink.PMPart)
            If .Count > 0 Then Return CType(.Item(1), pmlink.PMPart)
        End With
        Return New pmlink.PMPart
    End Function
#End Region

#Region "Full screen"
    ''' <summary>Set by frmCanvas when a key closes it, so that the key is not acted on again.</summary>
    Public gCanvas As Boolean = False
    ''' <summary>Type-ahead in the full-screen view's search box.</summary>
    Public AutoComplete As Boolean = True
    ''' <summary>The songs shown in the full-screen view, keyed by usage type and SongID.</summary>
    Public curDisplayedSongs As New Collection
    ''' <summary>The shared audio player, used while the playlist panel is hidden.</summary>
    Public WMediaPlayer As WMPLib.WindowsMediaPlayer

    ''' <summary>
    ''' Records the usage of each displayed song in SongUsage (its UsageType: 0 chords, 1 music,
    ''' 3 both), for this user, and empties the list.
    ''' </summary>
    Public Sub AddToStats()
        Try
            Using con As New VistaDBConnection(dbConnections.curConString)
                con.Open()
                For Each thisSong As Song In curDisplayedSongs
                    Dim cmd As VistaDBCommand = con.CreateCommand
                    cmd.CommandText = "Insert into SongUsage (SongID, UsageDate, UsageType, userID) values (@SongID, @UsageDate, @UsageType, @userID)"
                    cmd.Parameters.AddWithValue("@SongID", thisSong.SongID)
                    cmd.Parameters.AddWithValue("@UsageDate", Now)
                    cmd.Parameters.AddWithValue("@UsageType", thisSong.UsageType)
                    cmd.Parameters.AddWithValue("@userID", dbConnections.userID)
                    cmd.ExecuteNonQuery()
                Next
                con.Close()
            End Using
        Catch ex As Exception
            ShowWarningMessagbox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
        End Try
        curDisplayedSongs.Clear()
    End Sub

    ''' <summary>
    ''' Swaps the playlist entry thisPLSong with the one below it and shows its title there in lb;
    ''' the caller sets the upper line, the selection and PLIndex.
    ''' </summary>
    Public Sub MovePLDown(ByVal lb As ListBox, ByVal thisPLSong As PLSong)
        Dim indx As Integer = curPlaylist.SongList.IndexOf(thisPLSong)
        If indx < 0 Or indx >= curPlaylist.SongList.Count - 1 Then Exit Sub
        curPlaylist.SongList(indx) = curPlaylist.SongList(indx + 1)
        curPlaylist.SongList(indx + 1) = thisPLSong
        lb.Items(indx + 1) = thisPLSong.Title
    End Sub

    ''' <summary>
    ''' Plays or pauses a song's audio (a file name in the audio folder, or a full path) through
    ''' the shared player; the volume is the user's and is kept on pause.
    ''' </summary>
    Public Sub PlaySongAudio(ByVal strAudioPath As String)
        If strAudioPath Is Nothing OrElse strAudioPath = "" Then Exit Sub
        Dim strPath As String = strAudioPath
        If InStr(strAudioPath, "\") = 0 And Not IO.Path.IsPathRooted(strAudioPath) Then strPath = audioFolder & "\" & strAudioPath
        If Not My.Computer.FileSystem.FileExists(strPath) Then
            ShowWarningMessagbox(LanguageStrings.getLangMessage("Audio file not found") & ": " & strPath, LanguageStrings.getLangMessage("Audio"), "OK", "")
            Exit Sub
        End If
        If WMediaPlayer IsNot Nothing AndAlso WMediaPlayer.URL = strPath Then
            If WMediaPlayer.playState = WMPLib.WMPPlayState.wmppsPlaying Then
                CurrentUser.aVolume = WMediaPlayer.settings.volume
                CurrentUser.saveAudioVolume()
                WMediaPlayer.controls.pause()
            Else
                WMediaPlayer.settings.volume = CurrentUser.aVolume
                WMediaPlayer.controls.play()
            End If
        Else
            If WMediaPlayer IsNot Nothing Then WMediaPlayer.close()
            WMediaPlayer = New WMPLib.WindowsMediaPlayer
            WMediaPlayer.settings.volume = CurrentUser.aVolume
            WMediaPlayer.URL = strPath
        End If
    End Sub
#End Region
End Module

''' <summary>The first line shown by a scrolling display.</summary>
Public NotInheritable Class MoveDisplay
    Public Shared iLine As Integer = 0
End Class
