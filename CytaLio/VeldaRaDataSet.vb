Imports VistaDB.Provider

''' <summary>
''' The typed data set of author maintenance: the Author table of the library database.
''' </summary>
<System.ComponentModel.DesignerCategory("code")>
Partial Public Class VeldaRaDataSet
    Inherits System.Data.DataSet

    ''' <summary>
    ''' The one Author table, made in the constructor and added to Tables, so Author and
    ''' Tables("Author") give the same object for the life of the data set.
    ''' </summary>
    Private pAuthor As AuthorDataTable

    Public Sub New()
        MyBase.New()
        DataSetName = "VeldaRaDataSet"
        ' Made before Tables.Add, so the table already has its columns and key when it joins the
        ' set.
        pAuthor = New AuthorDataTable
        Tables.Add(pAuthor)
    End Sub

    ''' <summary>
    ''' Always the table made in the constructor; there is no setter, so callers cannot swap it for
    ''' another.
    ''' </summary>
    Public ReadOnly Property Author As AuthorDataTable
        Get
            Return pAuthor
        End Get
    End Property

    ''' <summary>
    ''' Author: AuthorID (the key; new rows count down from -1 until saved), Forename, Surname.
    ''' </summary>
    Public Class AuthorDataTable
        Inherits System.Data.DataTable

        Public Sub New()
            MyBase.New("Author")
            Dim colID As New DataColumn("AuthorID", GetType(Integer))
            ' With seed -1 and step -1 the first row added gets -1, the next -2 and so on,
            ' counting down; Update then writes the id the database returned over these.
            colID.AutoIncrement = True
            colID.AutoIncrementSeed = -1
            colID.AutoIncrementStep = -1
            colID.AllowDBNull = False
            colID.Unique = True
            Columns.Add(colID)
            Columns.Add("Forename", GetType(String))
            Columns.Add("Surname", GetType(String))
            ' Setting the key makes AuthorID the lookup for Rows.Find and keeps two rows from
            ' sharing an id; AllowDBNull False and Unique above state the same rule on the column
            ' itself.
            PrimaryKey = New DataColumn() {colID}
        End Sub

    End Class

End Class

Namespace VeldaRaDataSetTableAdapters

    ''' <summary>
    ''' Reads and writes the Author table through a VistaDB connection.
    ''' </summary>
    <System.ComponentModel.DesignerCategory("code")>
    Partial Public Class AuthorTableAdapter
        Inherits System.ComponentModel.Component

        Private pConnection As VistaDBConnection
        ''' <summary>
        ''' True by default, so Fill replaces the table's rows unless a caller sets ClearBeforeFill
        ''' to False.
        ''' </summary>
        Private pClearBeforeFill As Boolean = True

        Public Property Connection As VistaDBConnection
            Get
                Return pConnection
            End Get
            Set(value As VistaDBConnection)
                pConnection = value
            End Set
        End Property

        Public Property ClearBeforeFill As Boolean
            Get
                Return pClearBeforeFill
            End Get
            Set(value As Boolean)
                pClearBeforeFill = value
            End Set
        End Property

        Public Function Fill(ByVal dataTable As VeldaRaDataSet.AuthorDataTable) As Integer
            If pClearBeforeFill Then dataTable.Clear()
            ' Rows come sorted by Surname, then by Forename within one surname; the command runs
            ' on pConnection, which must be set before Fill is called.
            Dim cmd As New VistaDBCommand("Select AuthorID, Forename, Surname from Author order by Surname, Forename", pConnection)
            Dim adapter As New VistaDBDataAdapter(cmd)
            Dim intCount As Integer = adapter.Fill(dataTable)
            ' Every row, whether just fetched or kept from before when ClearBeforeFill is False,
            ' becomes Unchanged here, so pending edits in kept rows are no longer seen by Update.
            dataTable.AcceptChanges()
            ' The count reported by the adapter's Fill, not the table's row count after it.
            Return intCount
        End Function

        ''' <summary>
        ''' Writes the added, changed and deleted rows; an added row takes the id the database gave
        ''' it. Returns the number of rows written.
        ''' </summary>
        Public Function Update(ByVal dataTable As VeldaRaDataSet.AuthorDataTable) As Integer
            Dim intCount As Integer = 0
            ' Opens the connection only when it is not open and closes it in Finally only in that
            ' case, so a caller that holds it open finds it still open afterwards.
            Dim bOpened As Boolean = False
            If pConnection.State <> ConnectionState.Open Then
                pConnection.Open()
                bOpened = True
            End If
            Try
                ' Select with empty filter and sort returns an array of the added, modified
                ' (current version) and deleted rows; being a separate array, it stays valid while
                ' AcceptChanges below removes deleted rows from the table.
                For Each row As DataRow In dataTable.Select("", "", DataViewRowState.Added Or DataViewRowState.ModifiedCurrent Or DataViewRowState.Deleted)
                    Dim cmd As New VistaDBCommand()
                    cmd.Connection = pConnection
                    Select Case row.RowState
                        Case DataRowState.Added
                            ' AuthorID is left out of the insert so the database assigns it; the
                            ' SELECT @@IDENTITY in the same command hands that id back as the
                            ' scalar result.
                            cmd.CommandText = "Insert into Author(Forename, Surname) values(@Forename, @Surname);SELECT @@IDENTITY;"
                            cmd.Parameters.AddWithValue("@Forename", row("Forename"))
                            cmd.Parameters.AddWithValue("@Surname", row("Surname"))
                            ' A row added as -1 that the database stores as, say, 57 now holds 57,
                            ' so later updates and deletes of it match the stored row.
                            row("AuthorID") = CInt(cmd.ExecuteScalar)
                        Case DataRowState.Modified
                            cmd.CommandText = "Update Author set Forename = @Forename, Surname = @Surname where AuthorID = @AuthorID"
                            cmd.Parameters.AddWithValue("@Forename", row("Forename"))
                            cmd.Parameters.AddWithValue("@Surname", row("Surname"))
                            ' The original AuthorID is matched, so the stored row is found even if
                            ' its AuthorID was changed in memory.
                            cmd.Parameters.AddWithValue("@AuthorID", row("AuthorID", DataRowVersion.Original))
                            cmd.ExecuteNonQuery()
                        Case DataRowState.Deleted
                            cmd.CommandText = "Delete from Author where AuthorID = @AuthorID"
                            ' A deleted row has no current version, so its key can only be read
                            ' through DataRowVersion.Original.
                            cmd.Parameters.AddWithValue("@AuthorID", row("AuthorID", DataRowVersion.Original))
                            cmd.ExecuteNonQuery()
                    End Select
                    ' Accepted row by row: if a command throws, rows already written are Unchanged
                    ' (or gone, for deletions) and the rest stay pending, so calling Update again
                    ' writes only what remains.
                    row.AcceptChanges()
                    ' Counts one per command sent, whatever number of database rows that command
                    ' touched.
                    intCount += 1
                Next
            Finally
                If bOpened Then pConnection.Close()
            End Try
            Return intCount
        End Function

    End Class

    ''' <summary>
    ''' Holds the table adapters of the data set for a save of several tables. Only the Author
    ''' table is part of this data set; the other adapters stay unset.
    ''' </summary>
    <System.ComponentModel.DesignerCategory("code")>
    Partial Public Class TableAdapterManager
        Inherits System.ComponentModel.Component

        Public Enum UpdateOrderOption
            InsertUpdateDelete = 0
            UpdateInsertDelete = 1
        End Enum

        Private pAuthorTableAdapter As AuthorTableAdapter
        Private pBackupDataSetBeforeUpdate As Boolean
        Private pConnection As VistaDBConnection
        ''' <summary>
        ''' Typed Object, so these adapter fields take any value; nothing in this class reads or
        ''' checks them.
        ''' </summary>
        Private pPlaylistDetailsTableAdapter As Object
        Private pPlaylistsTableAdapter As Object
        Private pSBSongsTableAdapter As Object
        Private pSongBookTableAdapter As Object
        Private pTopicsTableAdapter As Object
        Private pUpdateOrder As UpdateOrderOption

        Public Property AuthorTableAdapter As AuthorTableAdapter
            Get
                Return pAuthorTableAdapter
            End Get
            Set(value As AuthorTableAdapter)
                pAuthorTableAdapter = value
            End Set
        End Property

        Public Property BackupDataSetBeforeUpdate As Boolean
            Get
                Return pBackupDataSetBeforeUpdate
            End Get
            Set(value As Boolean)
                pBackupDataSetBeforeUpdate = value
            End Set
        End Property

        Public Property Connection As VistaDBConnection
            Get
                Return pConnection
            End Get
            Set(value As VistaDBConnection)
                pConnection = value
            End Set
        End Property

        Public Property PlaylistDetailsTableAdapter As Object
            Get
                Return pPlaylistDetailsTableAdapter
            End Get
            Set(value As Object)
                pPlaylistDetailsTableAdapter = value
            End Set
        End Property

        Public Property PlaylistsTableAdapter As Object
            Get
                Return pPlaylistsTableAdapter
            End Get
            Set(value As Object)
                pPlaylistsTableAdapter = value
            End Set
        End Property

        Public Property SBSongsTableAdapter As Object
            Get
                Return pSBSongsTableAdapter
            End Get
            Set(value As Object)
                pSBSongsTableAdapter = value
            End Set
        End Property

        Public Property SongBookTableAdapter As Object
            Get
                Return pSongBookTableAdapter
            End Get
            Set(value As Object)
                pSongBookTableAdapter = value
            End Set
        End Property

        Public Property TopicsTableAdapter As Object
            Get
                Return pTopicsTableAdapter
            End Get
            Set(value As Object)
                pTopicsTableAdapter = value
            End Set
        End Property

        Public Property UpdateOrder As UpdateOrderOption
            Get
                Return pUpdateOrder
            End Get
            Set(value As UpdateOrderOption)
                pUpdateOrder = value
            End Set
        End Property

    End Class

End Namespace
