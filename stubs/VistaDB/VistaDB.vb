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

    ''' <summary>SQLite names for the column types the DDA creates, and parameter values as the
    ''' engine holds them.</summary>
    Friend Module TypeMap
        Friend Function SqlName(t As VistaDBType, size As Integer) As String
            Select Case t
                Case VistaDBType.Int : Return "INT"
                Case VistaDBType.NVarChar : Return If(size > 0, "NVARCHAR(" & size & ")", "NVARCHAR")
                Case Else : Return "SMALLINT"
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
