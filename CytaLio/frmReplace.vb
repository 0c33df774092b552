''' <summary>
''' Finds and replaces text in one of two rich text boxes on a SongEditor form, chosen at each click
''' from that form's current node name. Each of the four button handlers starts from activeParent
''' and acts only when that form's Name is SongEditor and its node is nodeLyrics or nodeChords.
''' Otherwise the click does nothing. Find, Find Next and Replace share one cycle: each locates the
''' term with InStr, then selects and scrolls to the match, so the selection one click leaves is
''' where the next click starts. Replace All walks the whole text by itself and then puts the user's
''' selection back.
''' </summary>
Public Class frmReplace
    ''' <summary>
    ''' Must be set by the code that shows this dialog before any button is used; while it is
    ''' Nothing every handler returns without doing anything.
    ''' </summary>
    Public activeParent As Form

#Region "Search & Replace"
    ''' <summary>
    ''' Searches from the first character of the chosen box, so it always lands on the first match
    ''' in the text, whatever the current selection.
    ''' </summary>
    Private Sub btnFind_Click(sender As Object, e As EventArgs) Handles btnFind.Click
        Try
            Dim foundAt As Integer
            Dim vbCompareMethod As CompareMethod

            ' Match Case checked gives a case-sensitive binary compare and unchecked gives a
            ' case-insensitive text compare; Find Next and Replace build the same setting.
            If chkMatchCase.Checked = True Then
                vbCompareMethod = CompareMethod.Binary
            Else
                vbCompareMethod = CompareMethod.Text
            End If
            If Not activeParent Is Nothing Then
                ' Only a form whose Name is exactly SongEditor is searched; the cast on the next
                ' line depends on this check.
                If activeParent.Name = ("SongEditor") Then
                    Dim frmEditor As SongEditor = activeParent
                    ' A node name other than the two below matches no case, so the click has no
                    ' effect.
                    Select Case frmEditor.strCurrentNodeName
                        Case "nodeLyrics"
                            ' InStr returns a 1-based position, or 0 when the term is absent.
                            foundAt = InStr(1, frmEditor.pnlLyrics.rtbLyrics.Text, txtSearchTerm.Text, vbCompareMethod)
                            ' Comparing an Integer with Nothing compares it with 0, so this branch
                            ' is the not-found case.
                            If foundAt = Nothing Then
                                MessageBox.Show("String: " & txtSearchTerm.Text & " not found", "No Matches", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Return
                            Else
                                ' The box counts characters from 0, hence the minus one: a match
                                ' InStr reports at 5 is selected from index 4 for the term's
                                ' length.
                                frmEditor.pnlLyrics.rtbLyrics.Select(foundAt - 1, txtSearchTerm.Text.Length)
                                frmEditor.pnlLyrics.rtbLyrics.ScrollToCaret()
                                frmEditor.pnlLyrics.rtbLyrics.Focus()
                                Exit Select
                            End If
                        ' Same steps as the lyrics case, applied to the chords box.
                        Case "nodeChords"
                            foundAt = InStr(1, frmEditor.pnlChords.rtbSong.Text, txtSearchTerm.Text, vbCompareMethod)
                            If foundAt = Nothing Then
                                MessageBox.Show("String: " & txtSearchTerm.Text & " not found", "No Matches", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Return
                            Else
                                frmEditor.pnlChords.rtbSong.Select(foundAt - 1, txtSearchTerm.Text.Length)
                                frmEditor.pnlChords.rtbSong.ScrollToCaret()
                                frmEditor.pnlChords.rtbSong.Focus()
                                Exit Select
                            End If
                    End Select
                End If
            End If

        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Searches forward from just past the start of the current selection and does not wrap, so
    ''' after the last match it reports not found rather than returning to the top.
    ''' </summary>
    Private Sub btnFindNext_Click(sender As Object, e As EventArgs) Handles btnFindNext.Click
        Try
            If Not activeParent Is Nothing Then
                Dim foundAt As Integer
                Dim vbCompareMethod As CompareMethod

                If chkMatchCase.Checked = True Then
                    vbCompareMethod = CompareMethod.Binary
                Else
                    vbCompareMethod = CompareMethod.Text
                End If
                If activeParent.Name = "SongEditor" Then
                    Dim frmEditor As SongEditor = activeParent
                    Select Case frmEditor.strCurrentNodeName
                        Case "nodeLyrics"
                            foundAt = frmEditor.pnlLyrics.rtbLyrics.SelectionStart
                            ' SelectionStart is 0-based, so adding 2 gives the 1-based position
                            ' one past the selection's first character. With the selection at
                            ' index 4, InStr starts at position 6, so the match at 5 is skipped
                            ' while an overlapping match at 6 can still be found.
                            foundAt = foundAt + 2
                            ' A start position beyond the end of the text makes InStr return 0,
                            ' which is reported as not found.
                            foundAt = InStr(foundAt, frmEditor.pnlLyrics.rtbLyrics.Text, txtSearchTerm.Text, vbCompareMethod)
                            If foundAt = Nothing Then
                                MessageBox.Show("String: '" & txtSearchTerm.Text & "' not found", "No Matches", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Return
                            Else
                                frmEditor.pnlLyrics.rtbLyrics.Select(foundAt - 1, txtSearchTerm.Text.Length)
                                frmEditor.pnlLyrics.rtbLyrics.ScrollToCaret()
                                frmEditor.pnlLyrics.rtbLyrics.Focus()
                                Exit Select
                            End If
                        Case "nodeChords"
                            foundAt = frmEditor.pnlChords.rtbSong.SelectionStart
                            foundAt = foundAt + 2
                            foundAt = InStr(foundAt, frmEditor.pnlChords.rtbSong.Text, txtSearchTerm.Text, vbCompareMethod)
                            If foundAt = Nothing Then
                                MessageBox.Show("String: '" & txtSearchTerm.Text & "' not found", "No Matches", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Return
                            Else
                                frmEditor.pnlChords.rtbSong.Select(foundAt - 1, txtSearchTerm.Text.Length)
                                frmEditor.pnlChords.rtbSong.ScrollToCaret()
                                frmEditor.pnlChords.rtbSong.Focus()
                                Exit Select
                            End If
                    End Select
                End If
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites the selection only when it equals the search term under the Match Case setting,
    ''' then selects the next match, so repeated clicks step through the text one replacement at a
    ''' time. A click with no matching selection only finds.
    ''' </summary>
    Private Sub btnReplace_Click(sender As Object, e As EventArgs) Handles btnReplace.Click
        Dim foundAt As Integer
        Dim vbCompareMethod As CompareMethod

        If chkMatchCase.Checked = True Then
            vbCompareMethod = CompareMethod.Binary
        Else
            vbCompareMethod = CompareMethod.Text
        End If
        Try
            If Not activeParent Is Nothing Then
                If activeParent.Name = ("SongEditor") Then
                    Dim frmEditor As SongEditor = activeParent
                    Select Case frmEditor.strCurrentNodeName
                        Case "nodeLyrics"
                            ' Only a selection that is the search term is overwritten. The search for
                            ' the next match then runs from the caret after the replacement, or from
                            ' one past the selection's start when nothing was replaced.
                            foundAt = 2
                            If Not frmEditor.pnlLyrics.rtbLyrics.SelectedText.Length = 0 AndAlso StrComp(frmEditor.pnlLyrics.rtbLyrics.SelectedText, txtSearchTerm.Text, vbCompareMethod) = 0 Then
                                frmEditor.pnlLyrics.rtbLyrics.SelectedText = txtReplacementText.Text
                                foundAt = 1
                            End If
                            ' Example: in 'la la' with the first 'la' selected at index 0 and
                            ' replacement 'na', the caret ends at index 2. InStr then starts at
                            ' position 3 and selects the second 'la' from index 3.
                            foundAt = foundAt + frmEditor.pnlLyrics.rtbLyrics.SelectionStart
                            foundAt = InStr(foundAt, frmEditor.pnlLyrics.rtbLyrics.Text, txtSearchTerm.Text, vbCompareMethod)
                            If foundAt = Nothing Then
                                MessageBox.Show("String: '" & txtSearchTerm.Text & "' not found", "No Matches", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Return
                            Else
                                frmEditor.pnlLyrics.rtbLyrics.Select(foundAt - 1, txtSearchTerm.Text.Length)
                                frmEditor.pnlLyrics.rtbLyrics.ScrollToCaret()
                                frmEditor.pnlLyrics.rtbLyrics.Focus()
                                Exit Select
                            End If
                        Case "nodeChords"
                            foundAt = 2
                            ' Same replace-then-find steps as the lyrics case, applied to the
                            ' chords box.
                            If Not frmEditor.pnlChords.rtbSong.SelectedText.Length = 0 AndAlso StrComp(frmEditor.pnlChords.rtbSong.SelectedText, txtSearchTerm.Text, vbCompareMethod) = 0 Then
                                frmEditor.pnlChords.rtbSong.SelectedText = txtReplacementText.Text
                                foundAt = 1
                            End If
                            foundAt = foundAt + frmEditor.pnlChords.rtbSong.SelectionStart
                            foundAt = InStr(foundAt, frmEditor.pnlChords.rtbSong.Text, txtSearchTerm.Text, vbCompareMethod)
                            If foundAt = Nothing Then
                                MessageBox.Show("String: '" & txtSearchTerm.Text & "' not found", "No Matches", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Return
                            Else
                                frmEditor.pnlChords.rtbSong.Select(foundAt - 1, txtSearchTerm.Text.Length)
                                frmEditor.pnlChords.rtbSong.ScrollToCaret()
                                frmEditor.pnlChords.rtbSong.Focus()
                                Exit Select
                            End If
                    End Select
                End If
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Replaces every match in the chosen box in one pass and then restores the prior selection, so
    ''' unlike Replace it needs no selection to start from.
    ''' </summary>
    Private Sub btnReplaceAll_Click(sender As Object, e As EventArgs) Handles btnReplaceAll.Click
        Try
            If Not activeParent Is Nothing Then
                If activeParent.Name = ("SongEditor") Then
                    Dim frmEditor As SongEditor = activeParent
                    Select Case frmEditor.strCurrentNodeName
                        Case "nodeLyrics"
                            ' Start and length are saved as plain numbers and put back unchanged
                            ' after the loop. They are not shifted when replacements made before
                            ' the selection change the text length.
                            Dim startLocation As Integer = frmEditor.pnlLyrics.rtbLyrics.SelectionStart
                            Dim selectLength As Integer = frmEditor.pnlLyrics.rtbLyrics.SelectionLength
                            ' This replaces within Text, one match at a time through the selection,
                            ' so the Rtf markup and its formatting stay. The compare is always
                            ' binary, whatever Match Case says. Both terms are trimmed, and the
                            ' search goes on after each replacement until no match is left.
                            Dim strFind As String = Trim(txtSearchTerm.Text)
                            ' A search term that is empty after trimming sets pos to 0, so the
                            ' loop never runs and the text is left as it is.
                            Dim pos As Integer = If(strFind = "", 0, InStr(frmEditor.pnlLyrics.rtbLyrics.Text, strFind, vbBinaryCompare))
                            Do While pos > 0
                                ' pos is 1-based while Select is 0-based, so the match found at
                                ' pos begins at index pos - 1.
                                frmEditor.pnlLyrics.rtbLyrics.Select(pos - 1, strFind.Length)
                                frmEditor.pnlLyrics.rtbLyrics.SelectedText = Trim(txtReplacementText.Text)
                                ' The next search starts right after the inserted text, so a
                                ' replacement that contains the search term is not matched again.
                                ' Example: replacing 'a' with 'bb' in 'aXa' turns the match at 1
                                ' into 'bbXa'. The search resumes at 3 and finds 4, then resumes
                                ' at 6, past the end, and stops.
                                pos = InStr(pos + Trim(txtReplacementText.Text).Length, frmEditor.pnlLyrics.rtbLyrics.Text, strFind, vbBinaryCompare)
                            Loop
                            ' The saved range is selected again and focus returns to the box,
                            ' whatever the replacements changed.
                            frmEditor.pnlLyrics.rtbLyrics.SelectionStart = startLocation
                            frmEditor.pnlLyrics.rtbLyrics.SelectionLength = selectLength
                            frmEditor.pnlLyrics.rtbLyrics.Focus()
                            Exit Select
                        Case "nodeChords"
                            Dim startLocation As Integer = frmEditor.pnlChords.rtbSong.SelectionStart
                            Dim selectLength As Integer = frmEditor.pnlChords.rtbSong.SelectionLength
                            Dim strFind As String = Trim(txtSearchTerm.Text)
                            ' The chords case repeats the lyrics steps exactly, on the chords box.
                            Dim pos As Integer = If(strFind = "", 0, InStr(frmEditor.pnlChords.rtbSong.Text, strFind, vbBinaryCompare))
                            Do While pos > 0
                                frmEditor.pnlChords.rtbSong.Select(pos - 1, strFind.Length)
                                frmEditor.pnlChords.rtbSong.SelectedText = Trim(txtReplacementText.Text)
                                pos = InStr(pos + Trim(txtReplacementText.Text).Length, frmEditor.pnlChords.rtbSong.Text, strFind, vbBinaryCompare)
                            Loop
                            frmEditor.pnlChords.rtbSong.SelectionStart = startLocation
                            frmEditor.pnlChords.rtbSong.SelectionLength = selectLength
                            frmEditor.pnlChords.rtbSong.Focus()
                            Exit Select
                    End Select
                End If
            End If
        Catch
        End Try
    End Sub
#End Region

End Class
