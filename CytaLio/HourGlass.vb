Public Class HourGlass
    Implements IDisposable

    Private Declare Function SendMessage Lib "user32.dll" Alias "SendMessageA" (ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As IntPtr, ByVal lParam As Integer) As IntPtr

    Public Sub New()
        Enabled = True ' constructor sets On condition 
    End Sub

    Public Property Enabled As Boolean
        Get
            ' State is application-wide, so disposing any instance clears the busy cursor for
            ' every instance still alive.
            Return Application.UseWaitCursor
        End Get
        Set(ByVal value As Boolean)
            ' Skipping unchanged values avoids sending a needless refresh message.
            If value <> Application.UseWaitCursor Then
                Application.UseWaitCursor = value
                ' Mono sets each open form's cursor when the flag is set and leaves it when cleared.
                If Not value Then
                    For Each frm As Form In Application.OpenForms
                        If frm.Cursor Is Cursors.WaitCursor Then frm.Cursor = Cursors.Default
                    Next
                End If
                Dim f As Form = Form.ActiveForm
                If f IsNot Nothing Then
                    If Not String.IsNullOrEmpty(f.Handle.ToString) Then
                        ' Asks the active form to reapply its cursor immediately instead of on the
                        ' next mouse move.
                        SendMessage(f.Handle, &H20, f.Handle, 1)
                    End If
                End If
            End If
        End Set
    End Property

    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            Enabled = False     ' dispose sets Off condition
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
