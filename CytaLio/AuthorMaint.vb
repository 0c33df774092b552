Public Class AuthorMaint
    Dim mbChanged As Boolean = False
    Dim mbAdd As Boolean = False
    Dim strOrigAuthor As String
    Dim strNewAuthor As String

    Private Sub SaveChanges()
        Try
            ' Constraints are switched off at load and on closing, and only enforced while saving.
            VeldaRaDataSet.EnforceConstraints = True   ' turn constraint checking back on
            Me.ValidateChildren()   ' pushes every bound box to its row; Validate alone does nothing under Mono
            setEditButtons(False)

            Try
                AuthorBindingSource.EndEdit()
                AuthorTableAdapter.Update(VeldaRaDataSet.Author)
                ' A newly added author has no linked songs yet, so the rename step only runs for
                ' existing authors.
                If Not mbAdd Then
                    lbAuthors.DataSource = AuthorBindingSource
                    ' Built the same way as strOrigAuthor, forename then a space then surname, so
                    ' an unchanged name compares equal.
                    strNewAuthor = tbForename.Text & " " & tbSurname.Text
                    If strNewAuthor <> strOrigAuthor Then
                        Using vistadbconn As New VistaDB.Provider.VistaDBConnection(dbConnections.curConString)
                            Dim dbcommand As New VistaDB.Provider.VistaDBCommand()
                            vistadbconn.Open()
                            dbcommand.Connection = vistadbconn
                            dbcommand.CommandType = CommandType.Text
                            ' replace() swaps every occurrence of the old full name inside each
                            ' linked song's author text. For example, renaming "John Smith" to
                            ' "John Smyth" turns "John Smith & Jane Doe" into "John Smyth & Jane
                            ' Doe".
                            dbcommand.CommandText = "Update songs set author = replace(author,@OrigAuthor,@NewAuthor) where songID in(Select SongID from authorlink where authorID = " & CInt(AuthorBindingSource.Current("AuthorID")) & ")"
                            dbcommand.Parameters.AddWithValue("@OrigAuthor", strOrigAuthor)
                            dbcommand.Parameters.AddWithValue("@NewAuthor", strNewAuthor)
                            Try
                                dbcommand.ExecuteNonQuery() 'changing existing songs records
                                ' curSongs is read from 1 to Count, so it is indexed from 1. This
                                ' keeps songs already in memory in step with the database, and it
                                ' is skipped if the update threw.
                                For i As Integer = 1 To curSongs.Count
                                    CType(curSongs(i), Song).Author = Replace(CType(curSongs(i), Song).Author, strOrigAuthor, strNewAuthor)
                                Next
                            Catch ex As Exception
                                Throw
                            End Try
                            ' Reset the baseline so a second save without moving on compares
                            ' against the name just written. A failed update of the songs keeps the
                            ' old baseline, so the next save tries them again.
                            strOrigAuthor = strNewAuthor
                        End Using
                    End If
                End If
            Catch ex As Exception
                ' The save failed: say so and keep Save enabled, so the change can be saved again.
                MessageBox.Show(ex.Message, getLangMessage("Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                setEditButtons(True)
                Exit Sub
            End Try
            ' Cleared only once the save went through.
            mbAdd = False
        Catch

        End Try
    End Sub
    Private Sub AuthorMaint_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim result As MsgBoxResult
        If (mbChanged Or mbAdd) Then
            result = MsgBox(getLangMessage("Save changes") + "?", MsgBoxStyle.YesNoCancel, "Changes to authors")
            Select Case result
                Case MsgBoxResult.Yes
                    If tbSurname.Text = String.Empty Then
                        MessageBox.Show(getLangMessage("Surname cannot be empty!"), getLangMessage("Surname missing"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        tbSurname.Focus()
                        e.Cancel = True
                        ' Leaving here skips SaveChanges and keeps the form open on the empty
                        ' surname.
                        Exit Select
                    End If

                    SaveChanges()
                    ' A failed save leaves Save enabled and keeps the form open on the change.
                    e.Cancel = mbChanged
                Case MsgBoxResult.No
                    AuthorBindingSource.CancelEdit()
                Case MsgBoxResult.Cancel
                    e.Cancel = True
            End Select
        End If
        ' This runs on every close path, including a cancelled close.
        VeldaRaDataSet.EnforceConstraints = False   ' turn constraint checking off
    End Sub

    Private Sub AuthorMaint_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Using vistadbconn As New VistaDB.Provider.VistaDBConnection(dbConnections.curConString)
            VeldaRaDataSet.EnforceConstraints = False
            AuthorTableAdapter.Connection = vistadbconn
            AuthorTableAdapter.Fill(VeldaRaDataSet.Author)
            vistadbconn.Close()
        End Using
        setEditButtons(False)
    End Sub

    Private Sub AllAuthorsBindingNavigatorSaveItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllAuthorsBindingNavigatorSaveItem.Click
        If tbSurname.Text = String.Empty Then
            MessageBox.Show(getLangMessage("Surname cannot be empty!"), getLangMessage("Surname missing"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            tbSurname.Focus()
            Exit Sub
        End If
        SaveChanges()
    End Sub
    Private Sub setEditButtons(ByVal bVal As Boolean)
        lbAuthors.Enabled = Not bVal
        AllAuthorsBindingNavigatorSaveItem.Enabled = bVal
        tsbCancel.Enabled = bVal
        BindingNavigatorAddNewItem.Enabled = Not bVal
        BindingNavigatorMoveFirstItem.Enabled = Not bVal
        BindingNavigatorMoveLastItem.Enabled = Not bVal
        BindingNavigatorMoveNextItem.Enabled = Not bVal
        BindingNavigatorMovePreviousItem.Enabled = Not bVal
        BindingNavigatorDeleteItem.Enabled = Not bVal
        ' mbChanged always mirrors whether Save is enabled.
        mbChanged = bVal
    End Sub
    Private Sub BindingNavigatorAddNewItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BindingNavigatorAddNewItem.Click
        setEditButtons(True)
        mbAdd = True
    End Sub

    Private Sub AuthorBindingSource_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles AuthorBindingSource.ListChanged
        ' Mono's AddNew leaves the position on the previous row: move to the new row as .NET does.
        If e.ListChangedType = System.ComponentModel.ListChangedType.ItemAdded AndAlso e.NewIndex >= 0 AndAlso e.NewIndex < AuthorBindingSource.Count Then
            If CType(AuthorBindingSource(e.NewIndex), DataRowView).IsNew Then AuthorBindingSource.Position = e.NewIndex
        End If
    End Sub

    ''' <summary>
    ''' Any key release marks the record as changed, including navigation keys.
    ''' </summary>
    Private Sub tbForename_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tbForename.KeyUp
        setEditButtons(True)

    End Sub

    Private Sub tbSurname_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tbSurname.KeyUp
        setEditButtons(True)

    End Sub

    Private Sub tsbCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbCancel.Click
        AuthorBindingSource.CancelEdit()
        setEditButtons(False)
        mbAdd = False
    End Sub

    Private Sub AuthorBindingSource_PositionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AuthorBindingSource.PositionChanged
        ' Capture the name as loaded for the new current row. SaveChanges compares against it to
        ' detect a rename. Read from the row: under Mono the boxes still show the previous row here,
        ' and while the list fills there may be no current row yet.
        Try
            strOrigAuthor = AuthorBindingSource.Current("Forename") & " " & AuthorBindingSource.Current("Surname")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub AuthorMaint_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        strOrigAuthor = tbForename.Text & " " & tbSurname.Text
    End Sub

    Private Sub BindingNavigatorDeleteItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BindingNavigatorDeleteItem.Click
        Dim result As MsgBoxResult
        Try
            If AuthorBindingSource.Count > 0 Then
                If strOrigAuthor Is Nothing Then
                    strOrigAuthor = tbForename.Text & " " & tbSurname.Text
                End If
                If AuthorUsed(AuthorBindingSource.Current("AuthorID")) Then
                    MessageBox.Show(getLangMessage("Cannot delete - this author is in use!"), getLangMessage("Cannot delete"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    result = MsgBox("Are you sure you want to delete the author '" + strOrigAuthor + "'?", MsgBoxStyle.YesNo, "Confirm delete")
                    If result = MsgBoxResult.Yes Then
                        ' The delete is written to the database at once, without waiting for Save.
                        AuthorBindingSource.RemoveCurrent()
                        AuthorBindingSource.EndEdit()
                        AuthorTableAdapter.Update(VeldaRaDataSet.Author)
                    End If
                End If
            End If
        Catch ex As Exception
            ' The delete failed: the author comes back into the list and the user is told.
            VeldaRaDataSet.Author.RejectChanges()
            MessageBox.Show(ex.Message, getLangMessage("Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
