' Stand-in for VistaDB.Provider (the engine's ADO.NET provider): connection, command, parameters,
' data reader and data adapter on the System.Data.Common bases, over an SQLite file
' (Mono.Data.Sqlite). Command texts in the engine's T-SQL forms are run by SqlBatch.
Imports System.Data
Imports System.Data.Common
Imports Mono.Data.Sqlite

Namespace VistaDB.Provider

    ''' <summary>"Data Source=path": the database file, kept as SQLite. It can be opened again after
    ''' Close or Dispose.</summary>
    Public Class VistaDBConnection
        Inherits DbConnection

        Private pconstring As String = ""
        Private pinner As SqliteConnection

        Public Sub New(connectionString As String)
            pconstring = connectionString
        End Sub

        Public Overrides Property ConnectionString As String
            Get
                Return pconstring
            End Get
            Set(value As String)
                pconstring = value
            End Set
        End Property

        Public Overrides ReadOnly Property DataSource As String
            Get
                Return FilePath(pconstring)
            End Get
        End Property

        Public Overrides ReadOnly Property Database As String
            Get
                Return DataSource
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion As String
            Get
                ' Reports the version of the SQLite library underneath, not a VistaDB engine
                ' version.
                Return SqliteConnection.SQLiteVersion
            End Get
        End Property

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                If pinner Is Nothing Then Return ConnectionState.Closed
                Return pinner.State
            End Get
        End Property

        Friend ReadOnly Property Inner As SqliteConnection
            Get
                If State <> ConnectionState.Open Then Throw New InvalidOperationException("The connection is not open.")
                Return pinner
            End Get
        End Property

        ''' <summary>The file named by "Data Source", backslashes turned to '/' off Windows.</summary>
        Friend Shared Function FilePath(connectionString As String) As String
            Dim b As New DbConnectionStringBuilder
            b.ConnectionString = connectionString
            Dim path As String = ""
            If b.ContainsKey("Data Source") Then path = CStr(b("Data Source"))
            Return LocalPath(path)
        End Function

        Friend Shared Function LocalPath(path As String) As String
            If IO.Path.DirectorySeparatorChar <> "\"c Then path = path.Replace("\"c, "/"c)
            Return path
        End Function

        ''' <summary>Opens an SQLite connection on the file (created if it is not there).</summary>
        Friend Shared Function OpenFile(path As String) As SqliteConnection
            Dim b As New DbConnectionStringBuilder
            b("Data Source") = path
            b("Version") = 3
            Dim c As New SqliteConnection(b.ConnectionString)
            c.Open()
            Return c
        End Function

        Public Overrides Sub Open()
            If State = ConnectionState.Open Then Throw New InvalidOperationException("The connection is already open.")
            Dim path As String = FilePath(pconstring)
            If path = "" Then Throw New InvalidOperationException("The connection string names no Data Source.")
            pinner = OpenFile(path)
        End Sub

        Public Overrides Sub Close()
            If pinner IsNot Nothing Then
                pinner.Dispose()
                pinner = Nothing
            End If
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub

        Public Overrides Sub ChangeDatabase(databaseName As String)
            Throw New NotSupportedException("ChangeDatabase")
        End Sub

        Public Shadows Function CreateCommand() As VistaDBCommand
            Return New VistaDBCommand(Nothing, Me)
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return CreateCommand()
        End Function

        Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
            ' Transactions are not available in this stub, so BeginTransaction always throws
            ' NotSupportedException, whereas VistaDB's connection returns a transaction.
            Throw New NotSupportedException("BeginTransaction")
        End Function
    End Class

    Public Class VistaDBCommand
        Inherits DbCommand

        Private pcommandText As String = ""
        Private pcommandType As CommandType = CommandType.Text
        Private pconn As VistaDBConnection
        Private ptrans As DbTransaction
        Private ReadOnly pparams As New VistaDBParameterCollection
        Private ptimeout As Integer = 30
        Private pdesignVisible As Boolean = True
        Private pupdatedRowSource As UpdateRowSource = UpdateRowSource.Both

        Public Sub New()
        End Sub

        Public Sub New(commandText As String, connection As VistaDBConnection)
            pcommandText = If(commandText, "")
            pconn = connection
        End Sub

        Public Overrides Property CommandText As String
            Get
                Return pcommandText
            End Get
            Set(value As String)
                pcommandText = If(value, "")
            End Set
        End Property

        Public Overrides Property CommandType As CommandType
            Get
                Return pcommandType
            End Get
            Set(value As CommandType)
                pcommandType = value
            End Set
        End Property

        Public Overrides Property CommandTimeout As Integer
            Get
                Return ptimeout
            End Get
            Set(value As Integer)
                ptimeout = value
            End Set
        End Property

        Public Overrides Property DesignTimeVisible As Boolean
            Get
                Return pdesignVisible
            End Get
            Set(value As Boolean)
                pdesignVisible = value
            End Set
        End Property

        Public Overrides Property UpdatedRowSource As UpdateRowSource
            Get
                Return pupdatedRowSource
            End Get
            Set(value As UpdateRowSource)
                pupdatedRowSource = value
            End Set
        End Property

        Public Shadows Property Connection As VistaDBConnection
            Get
                Return pconn
            End Get
            Set(value As VistaDBConnection)
                pconn = value
            End Set
        End Property

        Protected Overrides Property DbConnection As DbConnection
            Get
                Return pconn
            End Get
            Set(value As DbConnection)
                pconn = DirectCast(value, VistaDBConnection)
            End Set
        End Property

        Protected Overrides Property DbTransaction As DbTransaction
            Get
                Return ptrans
            End Get
            Set(value As DbTransaction)
                ptrans = value
            End Set
        End Property

        Public Shadows ReadOnly Property Parameters As VistaDBParameterCollection
            Get
                Return pparams
            End Get
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return pparams
            End Get
        End Property

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return New VistaDBParameter
        End Function

        Public Overrides Sub Cancel()
        End Sub

        Public Overrides Sub Prepare()
        End Sub

        Private Function Run() As SqlBatch
            If pconn Is Nothing Then Throw New InvalidOperationException("The command has no connection.")
            If pcommandType <> CommandType.Text Then Throw New NotSupportedException("Only CommandType.Text is run.")
            Dim batch As New SqlBatch(pconn.Inner, pparams)
            batch.Run(pcommandText)
            Return batch
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Return Run().RowsAffected
        End Function

        ''' <summary>The first column of the first row of the first result set, or Nothing.</summary>
        Public Overrides Function ExecuteScalar() As Object
            Dim batch As SqlBatch = Run()
            For Each t As DataTable In batch.Results
                If t.Rows.Count > 0 AndAlso t.Columns.Count > 0 Then Return t.Rows(0)(0)
                Return Nothing
            Next
            Return Nothing
        End Function

        Public Shadows Function ExecuteReader() As VistaDBDataReader
            Return ExecuteReader(CommandBehavior.Default)
        End Function

        Public Shadows Function ExecuteReader(behavior As CommandBehavior) As VistaDBDataReader
            Dim batch As SqlBatch = Run()
            Dim closeWith As VistaDBConnection = Nothing
            If (behavior And CommandBehavior.CloseConnection) <> 0 Then closeWith = pconn
            Return New VistaDBDataReader(batch.Results, batch.RowsAffected, closeWith)
        End Function

        Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As DbDataReader
            Return ExecuteReader(behavior)
        End Function
    End Class

    Public Class VistaDBParameter
        Inherits DbParameter

        Private pname As String = ""
        Private ptype As VistaDBType = VistaDBType.NVarChar
        Private pdbType As DbType = DbType.String
        Private pvalue As Object
        Private pdirection As ParameterDirection = ParameterDirection.Input
        Private psize As Integer
        Private psourceColumn As String = ""
        Private psourceVersion As DataRowVersion = DataRowVersion.Current
        Private pnullMapping As Boolean
        Private pnullable As Boolean = True
        Private ptyped As Boolean

        Public Sub New()
        End Sub

        Public Sub New(parameterName As String, value As Object)
            pname = parameterName
            pvalue = value
        End Sub

        Public Sub New(parameterName As String, dbType As VistaDBType)
            pname = parameterName
            ptype = dbType
            ptyped = True
        End Sub

        Public Overrides Property ParameterName As String
            Get
                Return pname
            End Get
            Set(value As String)
                pname = If(value, "")
            End Set
        End Property

        ''' <summary>Kept, not used: a value's type comes from Parameters.Add(name, type).</summary>
        Public Overrides Property DbType As DbType
            Get
                Return pdbType
            End Get
            Set(value As DbType)
                pdbType = value
            End Set
        End Property

        Public Overrides Sub ResetDbType()
            pdbType = DbType.String
        End Sub

        ''' <summary>The value as the engine holds it: converted to the parameter's type when one was
        ''' given, as it is otherwise (AddWithValue).</summary>
        Friend Function Typed(v As Object) As Object
            If ptyped Then Return Coerce(ptype, v)
            If v Is Nothing Then Return DBNull.Value
            Return v
        End Function

        Public Overrides Property Value As Object
            Get
                Return pvalue
            End Get
            Set(value As Object)
                pvalue = value
            End Set
        End Property

        Public Overrides Property Direction As ParameterDirection
            Get
                Return pdirection
            End Get
            Set(value As ParameterDirection)
                pdirection = value
            End Set
        End Property

        Public Overrides Property IsNullable As Boolean
            Get
                Return pnullable
            End Get
            Set(value As Boolean)
                pnullable = value
            End Set
        End Property

        Public Overrides Property Size As Integer
            Get
                Return psize
            End Get
            Set(value As Integer)
                psize = value
            End Set
        End Property

        Public Overrides Property SourceColumn As String
            Get
                Return psourceColumn
            End Get
            Set(value As String)
                psourceColumn = If(value, "")
            End Set
        End Property

        Public Overrides Property SourceColumnNullMapping As Boolean
            Get
                Return pnullMapping
            End Get
            Set(value As Boolean)
                pnullMapping = value
            End Set
        End Property

        Public Overrides Property SourceVersion As DataRowVersion
            Get
                Return psourceVersion
            End Get
            Set(value As DataRowVersion)
                psourceVersion = value
            End Set
        End Property
    End Class

    ''' <summary>Parameters found by name without regard to case.</summary>
    Public Class VistaDBParameterCollection
        Inherits DbParameterCollection

        Private ReadOnly plist As New List(Of VistaDBParameter)

        Public Overloads Function Add(parameterName As String, dbType As VistaDBType) As VistaDBParameter
            Return Add(New VistaDBParameter(parameterName, dbType))
        End Function

        Public Overloads Function Add(parameter As VistaDBParameter) As VistaDBParameter
            plist.Add(parameter)
            Return parameter
        End Function

        Public Overloads Overrides Function Add(value As Object) As Integer
            plist.Add(DirectCast(value, VistaDBParameter))
            Return plist.Count - 1
        End Function

        Public Function AddWithValue(parameterName As String, value As Object) As VistaDBParameter
            Return Add(New VistaDBParameter(parameterName, value))
        End Function

        Default Public Shadows Property Item(index As Integer) As VistaDBParameter
            Get
                Return plist(index)
            End Get
            Set(value As VistaDBParameter)
                plist(index) = value
            End Set
        End Property

        Default Public Shadows Property Item(parameterName As String) As VistaDBParameter
            Get
                Dim i As Integer = IndexOf(parameterName)
                If i < 0 Then Throw New IndexOutOfRangeException("No parameter named " & parameterName & ".")
                Return plist(i)
            End Get
            Set(value As VistaDBParameter)
                Dim i As Integer = IndexOf(parameterName)
                If i < 0 Then Throw New IndexOutOfRangeException("No parameter named " & parameterName & ".")
                plist(i) = value
            End Set
        End Property

        Public Overrides ReadOnly Property Count As Integer
            Get
                Return plist.Count
            End Get
        End Property

        Public Overrides ReadOnly Property SyncRoot As Object
            Get
                Return plist
            End Get
        End Property

        Public Overrides Sub AddRange(values As Array)
            For Each v As Object In values
                Add(v)
            Next
        End Sub

        Public Overrides Sub Clear()
            plist.Clear()
        End Sub

        Public Overrides Function Contains(value As Object) As Boolean
            Return plist.Contains(TryCast(value, VistaDBParameter))
        End Function

        Public Overrides Function Contains(value As String) As Boolean
            Return IndexOf(value) >= 0
        End Function

        Public Overrides Sub CopyTo(array As Array, index As Integer)
            CType(plist, ICollection).CopyTo(array, index)
        End Sub

        Public Overrides Function GetEnumerator() As IEnumerator
            Return plist.GetEnumerator()
        End Function

        Public Overrides Function IndexOf(value As Object) As Integer
            Return plist.IndexOf(TryCast(value, VistaDBParameter))
        End Function

        ''' <summary>"@AudioPath", "AudioPath" and "@audioPath" name the same parameter.</summary>
        Public Overrides Function IndexOf(parameterName As String) As Integer
            Dim n As String = Bare(parameterName)
            For i As Integer = 0 To plist.Count - 1
                If String.Equals(Bare(plist(i).ParameterName), n, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Return -1
        End Function

        Friend Shared Function Bare(name As String) As String
            Return If(name, "").TrimStart("@"c)
        End Function

        Public Overrides Sub Insert(index As Integer, value As Object)
            plist.Insert(index, DirectCast(value, VistaDBParameter))
        End Sub

        Public Overrides Sub Remove(value As Object)
            plist.Remove(DirectCast(value, VistaDBParameter))
        End Sub

        Public Overrides Sub RemoveAt(index As Integer)
            plist.RemoveAt(index)
        End Sub

        Public Overrides Sub RemoveAt(parameterName As String)
            Dim i As Integer = IndexOf(parameterName)
            If i >= 0 Then plist.RemoveAt(i)
        End Sub

        Protected Overrides Function GetParameter(index As Integer) As DbParameter
            Return plist(index)
        End Function

        Protected Overrides Function GetParameter(parameterName As String) As DbParameter
            Return Item(parameterName)
        End Function

        Protected Overrides Sub SetParameter(index As Integer, value As DbParameter)
            plist(index) = DirectCast(value, VistaDBParameter)
        End Sub

        Protected Overrides Sub SetParameter(parameterName As String, value As DbParameter)
            Item(parameterName) = DirectCast(value, VistaDBParameter)
        End Sub
    End Class

    ''' <summary>Reads the result sets a command produced (the batch has run in full by then).
    ''' Numbers are converted to the type asked for, as SQLite keeps integers as 64-bit.</summary>
    Public Class VistaDBDataReader
        Inherits DbDataReader

        Private ReadOnly pinner As DataTableReader
        Private ReadOnly precords As Integer
        Private pcloseWith As VistaDBConnection

        Friend Sub New(results As List(Of DataTable), recordsAffected As Integer, closeWith As VistaDBConnection)
            Dim tables As List(Of DataTable) = results
            If tables.Count = 0 Then tables = New List(Of DataTable) From {New DataTable}
            pinner = New DataTableReader(tables.ToArray)
            precords = recordsAffected
            pcloseWith = closeWith
        End Sub

        Public Overrides Sub Close()
            pinner.Close()
            If pcloseWith IsNot Nothing Then
                pcloseWith.Close()
                pcloseWith = Nothing
            End If
        End Sub

        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return 0
            End Get
        End Property

        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return pinner.FieldCount
            End Get
        End Property

        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return pinner.HasRows
            End Get
        End Property

        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return pinner.IsClosed
            End Get
        End Property

        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return precords
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(ordinal As Integer) As Object
            Get
                Return pinner(ordinal)
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(name As String) As Object
            Get
                Return pinner(name)
            End Get
        End Property

        Public Overrides Function Read() As Boolean
            Return pinner.Read()
        End Function

        Public Overrides Function NextResult() As Boolean
            Return pinner.NextResult()
        End Function

        Public Overrides Function GetSchemaTable() As DataTable
            Return pinner.GetSchemaTable()
        End Function

        Public Overrides Function GetEnumerator() As IEnumerator
            Return New DbEnumerator(Me)
        End Function

        Public Overrides Function GetName(ordinal As Integer) As String
            Return pinner.GetName(ordinal)
        End Function

        Public Overrides Function GetOrdinal(name As String) As Integer
            Return pinner.GetOrdinal(name)
        End Function

        Public Overrides Function GetDataTypeName(ordinal As Integer) As String
            Return pinner.GetDataTypeName(ordinal)
        End Function

        Public Overrides Function GetFieldType(ordinal As Integer) As Type
            Return pinner.GetFieldType(ordinal)
        End Function

        Public Overrides Function GetValue(ordinal As Integer) As Object
            Return pinner.GetValue(ordinal)
        End Function

        Public Overrides Function GetValues(values() As Object) As Integer
            Return pinner.GetValues(values)
        End Function

        Public Overrides Function IsDBNull(ordinal As Integer) As Boolean
            Return pinner.IsDBNull(ordinal)
        End Function

        Public Overrides Function GetBoolean(ordinal As Integer) As Boolean
            Return Convert.ToBoolean(pinner.GetValue(ordinal))
        End Function

        Public Overrides Function GetByte(ordinal As Integer) As Byte
            Return Convert.ToByte(pinner.GetValue(ordinal))
        End Function

        Public Overrides Function GetBytes(ordinal As Integer, dataOffset As Long, buffer() As Byte, bufferOffset As Integer, length As Integer) As Long
            Return pinner.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetChar(ordinal As Integer) As Char
            Return Convert.ToChar(pinner.GetValue(ordinal))
        End Function

        Public Overrides Function GetChars(ordinal As Integer, dataOffset As Long, buffer() As Char, bufferOffset As Integer, length As Integer) As Long
            Return pinner.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetDateTime(ordinal As Integer) As DateTime
            Return Convert.ToDateTime(pinner.GetValue(ordinal))
        End Function

        Public Overrides Function GetDecimal(ordinal As Integer) As Decimal
            Return Convert.ToDecimal(pinner.GetValue(ordinal))
        End Function

        Public Overrides Function GetDouble(ordinal As Integer) As Double
            Return Convert.ToDouble(pinner.GetValue(ordinal))
        End Function

        Public Overrides Function GetFloat(ordinal As Integer) As Single
            Return Convert.ToSingle(pinner.GetValue(ordinal))
        End Function

        Public Overrides Function GetGuid(ordinal As Integer) As Guid
            Dim v As Object = pinner.GetValue(ordinal)
            If TypeOf v Is Guid Then Return DirectCast(v, Guid)
            Return New Guid(Convert.ToString(v))
        End Function

        Public Overrides Function GetInt16(ordinal As Integer) As Short
            Return Convert.ToInt16(pinner.GetValue(ordinal))
        End Function

        Public Overrides Function GetInt32(ordinal As Integer) As Integer
            Return Convert.ToInt32(pinner.GetValue(ordinal))
        End Function

        Public Overrides Function GetInt64(ordinal As Integer) As Long
            Return Convert.ToInt64(pinner.GetValue(ordinal))
        End Function

        Public Overrides Function GetString(ordinal As Integer) As String
            Return Convert.ToString(pinner.GetValue(ordinal))
        End Function
    End Class

    ''' <summary>Fills DataTables through a VistaDBCommand.</summary>
    Public Class VistaDBDataAdapter
        Inherits DbDataAdapter

        Public Sub New(selectCommand As VistaDBCommand)
            MyBase.SelectCommand = selectCommand
        End Sub
    End Class

End Namespace
