' Stand-in for VistaDB.Diagnostic: the engine's SQL error, raised by the SQLite-based stand-in.
Namespace VistaDB.Diagnostic

    ''' <summary>An error from running a statement; ErrorId is SQLite's error code (0 for a
    ''' statement the stand-in could not read).</summary>
    Public Class VistaDBSQLException
        Inherits System.Data.Common.DbException

        Private pErrorId As Integer

        Public Sub New(message As String, errorId As Integer, inner As Exception)
            MyBase.New(message, inner)
            pErrorId = errorId
        End Sub

        Public ReadOnly Property ErrorId As Integer
            Get
                Return pErrorId
            End Get
        End Property
    End Class

End Namespace
