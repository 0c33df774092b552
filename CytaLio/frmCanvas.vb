''' <summary>
''' A plain screen in the caller's colour (black or white) over the whole display. A key closes
''' it and sets gCanvas, so that the full screen behind, which gets the release of that key, only
''' clears the flag and does not act on the key again. A click closes it as well; a click leaves no
''' key behind, so it leaves gCanvas as it was.
''' </summary>
Public Class frmCanvas

    Private Sub frmCanvas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The screen that shows the full screen view, else the one under the mouse.
        Dim scr As Screen
        If Owner IsNot Nothing Then
            scr = Screen.FromControl(Owner)
        ElseIf Form.ActiveForm IsNot Nothing Then
            scr = Screen.FromControl(Form.ActiveForm)
        Else
            scr = Screen.FromPoint(Cursor.Position)
        End If
        Bounds = scr.Bounds
    End Sub

    Private Sub frmCanvas_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        e.Handled = True
        gCanvas = True
        Close()
    End Sub

    Private Sub frmCanvas_MouseClick(sender As Object, e As MouseEventArgs) Handles Me.MouseClick
        Close()
    End Sub
End Class
