' Stand-in for the VistaDB engine's root namespace (VistaDBType, VistaDBEngine): the real engine is
' not served, so this small replacement keeps each database as an SQLite file (Mono.Data.Sqlite).
Imports VistaDB.DDA

Namespace VistaDB

    ''' <summary>Column and parameter types the project names.</summary>
    Public Enum VistaDBType
        Bit
        [Char]
        DateTime
        Int
        NText
        NVarChar
        SmallInt
    End Enum

    ''' <summary>Entry point of the engine: VistaDBEngine.Connections.OpenDDA().</summary>
    Public NotInheritable Class VistaDBEngine
        Private Shared ReadOnly pConnections As New VistaDBEngineConnections

        Private Sub New()
        End Sub

        Public Shared ReadOnly Property Connections As VistaDBEngineConnections
            Get
                Return pConnections
            End Get
        End Property
    End Class

    Public NotInheritable Class VistaDBEngineConnections
        Friend Sub New()
        End Sub

        ''' <summary>Direct data access: opens database files and creates tables in them.</summary>
        Public Function OpenDDA() As IVistaDBDDA
            Return New DirectDataAccess
        End Function
    End Class

    ''' <summary>SQLite names for the VistaDB types, and the DbType each one stands for.</summary>
    Friend Module TypeMap
        Friend Function SqlName(t As VistaDBType, size As Integer) As String
            Select Case t
                Case VistaDBType.Bit : Return "BIT"
                Case VistaDBType.Char : Return If(size > 0, "CHAR(" & size & ")", "CHAR")
                Case VistaDBType.DateTime : Return "DATETIME"
                Case VistaDBType.Int : Return "INT"
                Case VistaDBType.NText : Return "NTEXT"
                Case VistaDBType.NVarChar : Return If(size > 0, "NVARCHAR(" & size & ")", "NVARCHAR")
                Case Else : Return "SMALLINT"
            End Select
        End Function

        Friend Function ToDbType(t As VistaDBType) As System.Data.DbType
            Select Case t
                Case VistaDBType.Bit : Return System.Data.DbType.Boolean
                Case VistaDBType.Char : Return System.Data.DbType.StringFixedLength
                Case VistaDBType.DateTime : Return System.Data.DbType.DateTime
                Case VistaDBType.Int : Return System.Data.DbType.Int32
                Case VistaDBType.SmallInt : Return System.Data.DbType.Int16
                Case Else : Return System.Data.DbType.String
            End Select
        End Function

        Friend Function FromDbType(t As System.Data.DbType) As VistaDBType
            Select Case t
                Case System.Data.DbType.Boolean : Return VistaDBType.Bit
                Case System.Data.DbType.StringFixedLength, System.Data.DbType.AnsiStringFixedLength : Return VistaDBType.Char
                Case System.Data.DbType.DateTime, System.Data.DbType.Date : Return VistaDBType.DateTime
                Case System.Data.DbType.Int32, System.Data.DbType.Int64 : Return VistaDBType.Int
                Case System.Data.DbType.Int16, System.Data.DbType.Byte : Return VistaDBType.SmallInt
                Case Else : Return VistaDBType.NVarChar
            End Select
        End Function

        ''' <summary>A value given to a parameter of type t, as the engine would hold it.</summary>
        Friend Function Coerce(t As VistaDBType, value As Object) As Object
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return DBNull.Value
            Select Case t
                Case VistaDBType.Bit : Return Convert.ToBoolean(value)
                Case VistaDBType.DateTime : Return Convert.ToDateTime(value)
                Case VistaDBType.Int : Return Convert.ToInt32(value)
                Case VistaDBType.SmallInt : Return Convert.ToInt16(value)
                Case Else : Return Convert.ToString(value)
            End Select
        End Function
    End Module

End Namespace
