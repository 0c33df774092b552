' Stand-in for VistaDB.DDA (the engine's direct data access): opens a database file and creates
' real SQLite tables in it with identities, defaults and indexes.
Imports System.Data
Imports Mono.Data.Sqlite
Imports VistaDB.Diagnostic

Namespace VistaDB.DDA

    Public Enum VistaDBDatabaseOpenMode
        ExclusiveReadWrite
    End Enum

    Public Interface IVistaDBDDA
        Inherits IDisposable
        Function OpenDatabase(fileName As String, mode As VistaDBDatabaseOpenMode, password As String) As IVistaDBDatabase
    End Interface

    Public Interface IVistaDBDatabase
        Inherits IDisposable
        Function NewTable(tableName As String) As IVistaDBTableSchema
        Function CreateTable(schema As IVistaDBTableSchema, isTemporary As Boolean, inMemory As Boolean) As IVistaDBTable
    End Interface

    Public Interface IVistaDBTableSchema
        Inherits IDisposable
        Sub AddColumn(columnName As String, type As VistaDBType)
        Sub AddColumn(columnName As String, type As VistaDBType, maxLength As Integer)
        Sub DefineColumnAttributes(columnName As String, allowNull As Boolean, readOnlyColumn As Boolean, encrypted As Boolean, packed As Boolean, description As String)
        Sub DefineIdentity(columnName As String, seedExpression As String, stepExpression As String)
    End Interface

    Public Interface IVistaDBTable
        Inherits IDisposable
        Sub CreateIndex(indexName As String, keyExpression As String, primary As Boolean, unique As Boolean)
        Sub CreateDefaultValue(columnName As String, scriptExpression As String, useInUpdate As Boolean, description As String)
    End Interface

    Friend Class DirectDataAccess
        Implements IVistaDBDDA

        ''' <summary>Opens an existing file; the exclusive mode simply opens it.</summary>
        Public Function OpenDatabase(fileName As String, mode As VistaDBDatabaseOpenMode, password As String) As IVistaDBDatabase Implements IVistaDBDDA.OpenDatabase
            ' The mode and password arguments are ignored: the file is opened as a plain SQLite
            ' database, without the exclusive access that ExclusiveReadWrite asks for and without
            ' the password VistaDB needs to open an encrypted database.
            Dim path As String = Provider.VistaDBConnection.LocalPath(fileName)
            If Not IO.File.Exists(path) Then Throw New IO.FileNotFoundException("Database file not found.", fileName)
            Return New DdaDatabase(Provider.VistaDBConnection.OpenFile(path))
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Friend Class DdaColumn
        Friend Name As String
        Friend Type As VistaDBType
        Friend Size As Integer
        Friend AllowNull As Boolean = True
        Friend Identity As Boolean
        Friend Seed As Long
        Friend DefaultExpr As String

        Friend Function Definition() As String
            If Identity Then Return Quote(Name) & " INTEGER PRIMARY KEY AUTOINCREMENT"
            Dim s As String = Quote(Name) & " " & SqlName(Type, Size)
            If Not AllowNull Then s &= " NOT NULL"
            If DefaultExpr IsNot Nothing Then s &= " DEFAULT (" & DefaultExpr & ")"
            Return s
        End Function

        Friend Shared Function Quote(name As String) As String
            Return "[" & name & "]"
        End Function
    End Class

    Friend Class DdaTableSchema
        Implements IVistaDBTableSchema

        Private ReadOnly pname As String
        Friend ReadOnly Columns As New List(Of DdaColumn)

        Friend Sub New(name As String)
            pname = name
        End Sub

        Friend ReadOnly Property Name As String
            Get
                Return pname
            End Get
        End Property

        Friend Function Column(columnName As String) As DdaColumn
            For Each c As DdaColumn In Columns
                If String.Equals(c.Name, columnName, StringComparison.OrdinalIgnoreCase) Then Return c
            Next
            Throw New ArgumentException("No column " & columnName & " in " & pname & ".")
        End Function

        Public Sub AddColumn(columnName As String, type As VistaDBType) Implements IVistaDBTableSchema.AddColumn
            AddColumn(columnName, type, 0)
        End Sub

        Public Sub AddColumn(columnName As String, type As VistaDBType, maxLength As Integer) Implements IVistaDBTableSchema.AddColumn
            Columns.Add(New DdaColumn With {.Name = columnName, .Type = type, .Size = maxLength})
        End Sub

        Public Sub DefineColumnAttributes(columnName As String, allowNull As Boolean, readOnlyColumn As Boolean, encrypted As Boolean, packed As Boolean, description As String) Implements IVistaDBTableSchema.DefineColumnAttributes
            ' Only allowNull takes effect here; readOnlyColumn, encrypted, packed and description
            ' are dropped, whereas VistaDB keeps them as attributes of the column.
            Column(columnName).AllowNull = allowNull
        End Sub

        ''' <summary>The column becomes the table's autoincrement key; the first row gets the seed.
        ''' Only a step of 1 is kept (SQLite counts by one).</summary>
        Public Sub DefineIdentity(columnName As String, seedExpression As String, stepExpression As String) Implements IVistaDBTableSchema.DefineIdentity
            ' VistaDB identities may step by other amounts; this stub throws NotSupportedException
            ' for any step other than 1.
            If CLng(stepExpression) <> 1 Then Throw New NotSupportedException("Only an identity step of 1 is supported.")
            Dim c As DdaColumn = Column(columnName)
            c.Identity = True
            c.Seed = CLng(seedExpression)
        End Sub

        Friend Function CreateSql() As String
            Dim defs As New List(Of String)
            For Each c As DdaColumn In Columns
                defs.Add(c.Definition())
            Next
            Return "CREATE TABLE " & DdaColumn.Quote(pname) & " (" & String.Join(", ", defs) & ")"
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Friend Class DdaDatabase
        Implements IVistaDBDatabase

        Private pconn As SqliteConnection

        Friend Sub New(conn As SqliteConnection)
            pconn = conn
        End Sub

        Friend Shared Sub Exec(conn As SqliteConnection, sql As String, ParamArray values() As Object)
            Using cmd As SqliteCommand = conn.CreateCommand()
                cmd.CommandText = sql
                For i As Integer = 0 To values.Length - 1
                    cmd.Parameters.Add(New SqliteParameter("@p" & i, values(i)))
                Next
                Try
                    cmd.ExecuteNonQuery()
                Catch ex As SqliteException
                    Throw New VistaDBSQLException(ex.Message, CInt(ex.ErrorCode), ex)
                End Try
            End Using
        End Sub

        Public Function NewTable(tableName As String) As IVistaDBTableSchema Implements IVistaDBDatabase.NewTable
            Return New DdaTableSchema(tableName)
        End Function

        ''' <summary>Creates the table. An identity's seed is kept in sqlite_sequence; as SQLite
        ''' numbers an empty table's first row 1, a seed below 1 also gets a placeholder row at
        ''' seed - 1, which a trigger removes once the first real row (numbered seed) is in.</summary>
        Public Function CreateTable(schema As IVistaDBTableSchema, isTemporary As Boolean, inMemory As Boolean) As IVistaDBTable Implements IVistaDBDatabase.CreateTable
            ' isTemporary and inMemory are ignored, so the table is always written into the
            ' database file, even where VistaDB would keep it temporary or in memory.
            Dim ts As DdaTableSchema = DirectCast(schema, DdaTableSchema)
            Dim q As String = DdaColumn.Quote(ts.Name)
            Exec(pconn, ts.CreateSql())
            For Each c As DdaColumn In ts.Columns
                If c.Identity AndAlso c.Seed <> 1 Then
                    Exec(pconn, "INSERT INTO sqlite_sequence(name, seq) VALUES(@p0, @p1)", ts.Name, c.Seed - 1)
                End If
                If c.Identity AndAlso c.Seed < 1 Then
                    Dim cols As New List(Of String)
                    Dim vals As New List(Of String)
                    For Each o As DdaColumn In ts.Columns
                        cols.Add(DdaColumn.Quote(o.Name))
                        If o Is c Then
                            vals.Add(CStr(c.Seed - 1))
                        ElseIf o.Type = VistaDBType.NVarChar Then
                            vals.Add("''")
                        Else
                            vals.Add("0")
                        End If
                    Next
                    Exec(pconn, "INSERT INTO " & q & "(" & String.Join(", ", cols) & ") VALUES(" & String.Join(", ", vals) & ")")
                    Exec(pconn, "CREATE TRIGGER " & DdaColumn.Quote(ts.Name & "_seed") & " AFTER INSERT ON " & q &
                         " WHEN NEW." & DdaColumn.Quote(c.Name) & " <> " & (c.Seed - 1) &
                         " BEGIN DELETE FROM " & q & " WHERE " & DdaColumn.Quote(c.Name) & " = " & (c.Seed - 1) & "; END")
                End If
            Next
            Return New DdaTable(pconn, ts)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            If pconn IsNot Nothing Then
                pconn.Dispose()
                pconn = Nothing
            End If
        End Sub
    End Class

    Friend Class DdaTable
        Implements IVistaDBTable

        Private ReadOnly pconn As SqliteConnection
        Private ReadOnly pschema As DdaTableSchema

        Friend Sub New(conn As SqliteConnection, schema As DdaTableSchema)
            pconn = conn
            pschema = schema
        End Sub

        ''' <summary>keyExpression lists columns separated by ';'. A primary index on the identity
        ''' column is the table's key already.</summary>
        Public Sub CreateIndex(indexName As String, keyExpression As String, primary As Boolean, unique As Boolean) Implements IVistaDBTable.CreateIndex
            Dim cols As New List(Of String)
            For Each k As String In keyExpression.Split(";"c)
                If k.Trim <> "" Then cols.Add(pschema.Column(k.Trim).Name)
            Next
            If primary AndAlso cols.Count = 1 AndAlso pschema.Column(cols(0)).Identity Then Return
            Dim quoted As New List(Of String)
            For Each c As String In cols
                quoted.Add(DdaColumn.Quote(c))
            Next
            DdaDatabase.Exec(pconn, "CREATE " & If(unique Or primary, "UNIQUE ", "") & "INDEX " & DdaColumn.Quote(pschema.Name & "_" & indexName) &
                             " ON " & DdaColumn.Quote(pschema.Name) & "(" & String.Join(", ", quoted) & ")")
        End Sub

        ''' <summary>Sets the column's default by rewriting the table's definition, the way SQLite
        ''' documents for changing a default (the stored rows are untouched).</summary>
        Public Sub CreateDefaultValue(columnName As String, scriptExpression As String, useInUpdate As Boolean, description As String) Implements IVistaDBTable.CreateDefaultValue
            ' useInUpdate and description are ignored: the SQLite default written here fills a
            ' column only on inserts that leave it out, never on updates, and no description is
            ' stored.
            pschema.Column(columnName).DefaultExpr = scriptExpression
            Dim version As Long
            Using cmd As SqliteCommand = pconn.CreateCommand()
                cmd.CommandText = "PRAGMA schema_version"
                version = Convert.ToInt64(cmd.ExecuteScalar())
            End Using
            DdaDatabase.Exec(pconn, "PRAGMA writable_schema = ON")
            Try
                DdaDatabase.Exec(pconn, "UPDATE sqlite_master SET sql = @p0 WHERE type = 'table' AND name = @p1", pschema.CreateSql(), pschema.Name)
                DdaDatabase.Exec(pconn, "PRAGMA schema_version = " & (version + 1))
            Finally
                DdaDatabase.Exec(pconn, "PRAGMA writable_schema = OFF")
            End Try
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
