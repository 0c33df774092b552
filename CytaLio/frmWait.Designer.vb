<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWait
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblwait = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblwait
        '
        Me.lblwait.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblwait.Name = "lblwait"
        Me.lblwait.Text = "Please wait ..."
        Me.lblwait.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmWait
        '
        Me.ClientSize = New System.Drawing.Size(260, 70)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblwait)
        Me.Name = "frmWait"
        Me.ShowInTaskbar = False
        Me.Text = "CytaLio"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblwait As System.Windows.Forms.Label
End Class
