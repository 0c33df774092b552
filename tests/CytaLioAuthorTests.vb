''' <summary>
''' Drives the author maintenance form through its navigator buttons, text boxes and closing, then
''' checks the result in three places: the form's data, database rows read back with Sql, and the
''' song collection curSongs. Message boxes are answered and recorded through a Dialogs scope.
''' Refuse makes chosen SQLite writes fail, so the error paths run against the real database file.
''' </summary>
Public Class CytaLioAuthorTests
    Inherits CytaLioTestBase

    ' Jane Doe (no songs) and John Smith (author of song 1 "John Smith & Jane Doe", also loaded in
    ' curSongs), listed in that order.
    Private Function OpenAuthors() As CytaLio.AuthorMaint
        ' Authors get keys 1 and 2. The song and authorlink rows tie only author 1 to song 1,
        ' which later makes author 1 undeletable and lets a rename of it reach the song.
        Dim main As CytaLio.MDIMain = StartProgram()
        Sql("insert into Author(Forename, Surname) values('John', 'Smith')")
        Sql("insert into Author(Forename, Surname) values('Jane', 'Doe')")
        Sql("insert into Songs(DefaultTitle, Author) values('Song A', @p0)", "John Smith & Jane Doe")
        Sql("insert into authorlink(AuthorID, SongID) values(1, 1)")
        ' The song is also loaded in memory under key "1", so a rename can be checked there too.
        CytaLio.curSongs.Add(New CytaLio.Song With {.Author = "John Smith & Jane Doe"}, "1")
        Dim frm As New CytaLio.AuthorMaint
        frm.MdiParent = main
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ' As the user types: the box changes and a key comes up.
    Private Shared Sub Type(box As TextBox, text As String)
        box.Text = text
        ' Keys.H is arbitrary: what counts is a key-up after the new text, as after real typing.
        Invoke(box, "OnKeyUp", New KeyEventArgs(Keys.H))
    End Sub

    <Fact>
    Public Sub TheListFillsAndANewAuthorIsSaved()
        Dim frm As CytaLio.AuthorMaint = OpenAuthors()
        Assert.Equal(2, frm.AuthorBindingSource.Count)
        Assert.Equal("Jane", frm.tbForename.Text)
        frm.BindingNavigatorAddNewItem.PerformClick()
        Type(frm.tbForename, "Paul")
        Type(frm.tbSurname, "Jones")
        frm.AllAuthorsBindingNavigatorSaveItem.PerformClick()
        ' The new row gets key 3, and the form's dataset must hold the same key, so the save
        ' brings the database's key back into its row.
        Dim id As Object = Sql("select AuthorID from Author where Forename = 'Paul' and Surname = 'Jones'")
        Assert.Equal(3L, CLng(id))
        Assert.Equal(3, CInt(frm.VeldaRaDataSet.Author.Select("Surname = 'Jones'")(0)("AuthorID")))
        Assert.True(frm.BindingNavigatorAddNewItem.Enabled)
    End Sub

    <Fact>
    Public Sub ARenameReachesTheSongsOfTheAuthor()
        Dim frm As CytaLio.AuthorMaint = OpenAuthors()
        frm.BindingNavigatorMoveNextItem.PerformClick()
        Type(frm.tbSurname, "Smyth")
        frm.AllAuthorsBindingNavigatorSaveItem.PerformClick()
        Assert.Equal("Smyth", Sql("select Surname from Author where AuthorID = 1"))
        ' Renaming author 1 rewrites the whole author text of song 1, both in the Songs table and
        ' in curSongs.
        Assert.Equal("John Smyth & Jane Doe", Sql("select Author from Songs where SongID = 1"))
        Assert.Equal("John Smyth & Jane Doe", CType(CytaLio.curSongs("1"), CytaLio.Song).Author)
    End Sub

    <Fact>
    Public Sub ASurnameIsRequired()
        Dim frm As CytaLio.AuthorMaint = OpenAuthors()
        frm.BindingNavigatorAddNewItem.PerformClick()
        Type(frm.tbForename, "Cher")
        ' No answers are given, so the box is only recorded; nothing is written, the count stays
        ' at 2 and Save stays enabled.
        Using boxes As New Dialogs
            frm.AllAuthorsBindingNavigatorSaveItem.PerformClick()
            Assert.Equal({"Surname missing: Surname cannot be empty!"}, boxes.Seen)
        End Using
        Assert.Equal(2L, CLng(Sql("select count(*) from Author")))
        Assert.True(frm.AllAuthorsBindingNavigatorSaveItem.Enabled)
    End Sub

    <Fact>
    Public Sub DeleteAsksAndAnAuthorInUseStays()
        Dim frm As CytaLio.AuthorMaint = OpenAuthors()
        ' The first delete, confirmed with Yes, removes the current author, who has no songs. The
        ' second targets the remaining author, linked in authorlink, and is refused without a
        ' confirmation.
        Using boxes As New Dialogs(DialogResult.Yes)
            frm.BindingNavigatorDeleteItem.PerformClick()
            Assert.Equal({"Confirm delete: Are you sure you want to delete the author 'Jane Doe'?"}, boxes.Seen)
        End Using
        Assert.Equal(0L, CLng(Sql("select count(*) from Author where Surname = 'Doe'")))
        Assert.Equal("John", frm.tbForename.Text)
        Using boxes As New Dialogs
            frm.BindingNavigatorDeleteItem.PerformClick()
            Assert.Equal({"Cannot delete: Cannot delete - this author is in use!"}, boxes.Seen)
        End Using
        Assert.Equal(1L, CLng(Sql("select count(*) from Author where Surname = 'Smith'")))
    End Sub

    ' A write the database refuses, as when it is locked or a constraint fails.
    Private Shared Sub Refuse(change As String, table As String)
        Using con As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & CytaLio.dbConnections.curDBase.Replace("\", "/"))
            con.Open()
            ' A BEFORE trigger raising abort makes each such write on the table fail; it is always
            ' named refuse, so each test drops it before adding another.
            Dim cmd As New Mono.Data.Sqlite.SqliteCommand("create trigger refuse before " & change & " on " & table & " begin select raise(abort, 'refused'); end", con)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    <Fact>
    Public Sub FailedSavesAndDeletesAreReportedAndKept()
        Dim frm As CytaLio.AuthorMaint = OpenAuthors()
        ' With Songs updates refused the rename must not complete: the song text stays, Save stays
        ' enabled, and the same pending change goes through once the trigger is dropped.
        Refuse("update", "Songs")
        frm.BindingNavigatorMoveNextItem.PerformClick()
        Type(frm.tbSurname, "Smyth")
        Using boxes As New Dialogs
            frm.AllAuthorsBindingNavigatorSaveItem.PerformClick()
            Assert.StartsWith("Error: ", boxes.Seen.Single)
        End Using
        Assert.True(frm.AllAuthorsBindingNavigatorSaveItem.Enabled)
        Assert.Equal("John Smith & Jane Doe", Sql("select Author from Songs where SongID = 1"))
        Sql("drop trigger refuse")
        frm.AllAuthorsBindingNavigatorSaveItem.PerformClick()
        Assert.Equal("John Smyth & Jane Doe", Sql("select Author from Songs where SongID = 1"))

        Refuse("update", "Author")
        Type(frm.tbForename, "Jon")
        Using boxes As New Dialogs
            frm.AllAuthorsBindingNavigatorSaveItem.PerformClick()
            Assert.StartsWith("Error: ", boxes.Seen.Single)
        End Using
        Assert.True(frm.AllAuthorsBindingNavigatorSaveItem.Enabled)
        ' Closing asks to save first (Yes) and the save then fails, so the error is the second box
        ' and the form must stay open.
        Using boxes As New Dialogs(DialogResult.Yes)
            frm.Close()
            Assert.StartsWith("Error: ", boxes.Seen(1))
        End Using
        Assert.False(frm.IsDisposed)
        Sql("drop trigger refuse")
        frm.tsbCancel.PerformClick()

        Refuse("delete", "Author")
        ' Moving back selects the author without songs, so only the trigger stops this delete, and
        ' both rows must remain.
        frm.BindingNavigatorMovePreviousItem.PerformClick()
        Using boxes As New Dialogs(DialogResult.Yes)
            frm.BindingNavigatorDeleteItem.PerformClick()
            Assert.Equal("Confirm delete: Are you sure you want to delete the author 'Jane Doe'?", boxes.Seen(0))
            Assert.StartsWith("Error: ", boxes.Seen(1))
        End Using
        Assert.Equal(2, frm.AuthorBindingSource.Count)
        Assert.Equal(2L, CLng(Sql("select count(*) from Author")))
    End Sub

    <Fact>
    Public Sub CancelUndoesTheEdit()
        Dim frm As CytaLio.AuthorMaint = OpenAuthors()
        Type(frm.tbSurname, "Dow")
        ' ValidateChildren pushes the text into the binding source, so Cancel must undo a change
        ' already in the row.
        frm.ValidateChildren()
        frm.tsbCancel.PerformClick()
        Assert.Equal("Doe", frm.tbSurname.Text)
        Assert.Equal("Doe", frm.AuthorBindingSource.Current("Surname"))
        Assert.False(frm.AllAuthorsBindingNavigatorSaveItem.Enabled)
    End Sub

    <Fact>
    Public Sub ClosingWithChangesAsksAndDoesAsAnswered()
        Dim frm As CytaLio.AuthorMaint = OpenAuthors()
        Type(frm.tbSurname, "Dow")
        ' Answers are used in order: Cancel keeps the form open, and Yes saves the edit and lets
        ' it close.
        Using boxes As New Dialogs(DialogResult.Cancel, DialogResult.Yes)
            frm.Close()
            Assert.False(frm.IsDisposed)
            frm.Close()
            Assert.Equal({"Changes to authors: Save changes?", "Changes to authors: Save changes?"}, boxes.Seen)
        End Using
        Assert.True(frm.IsDisposed)
        Assert.Equal(1L, CLng(Sql("select count(*) from Author where Surname = 'Dow'")))
        frm = New CytaLio.AuthorMaint
        frm.Show()
        Type(frm.tbSurname, "Doh")
        Using boxes As New Dialogs(DialogResult.No)
            frm.Close()
        End Using
        Assert.True(frm.IsDisposed)
        Assert.Equal(0L, CLng(Sql("select count(*) from Author where Surname = 'Doh'")))
    End Sub

    <Fact>
    Public Sub TheNavigatorsImageOnlyButtonsCanBeSeen()
        Dim main As CytaLio.MDIMain = StartProgram()
        main.mnuAuthors.PerformClick()
        Dim frm As CytaLio.AuthorMaint = main.MdiChildren.OfType(Of CytaLio.AuthorMaint).Single
        ' Image-only buttons show no text, so each image must be opaque (alpha 255) at its corner
        ' and its centre to be seen.
        Dim shown As List(Of ToolStripButton) = frm.AllAuthorsBindingNavigator.Items.OfType(Of ToolStripButton).Where(Function(b) b.DisplayStyle = ToolStripItemDisplayStyle.Image).ToList
        Assert.Equal(8, shown.Count)
        For Each b As ToolStripButton In shown
            Dim bmp As Bitmap = CType(b.Image, Bitmap)
            Assert.Equal({255, 255}, {bmp.GetPixel(0, 0).A, bmp.GetPixel(bmp.Width \ 2, bmp.Height \ 2).A})
        Next
    End Sub
End Class
