<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLogin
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
        Me.ctlLogin = New CytaLio.login()
        Me.SuspendLayout()
        '
        'ctlLogin
        '
        Me.ctlLogin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlLogin.Name = "ctlLogin"
        Me.ctlLogin.TabIndex = 0
        '
        'frmLogin
        '
        Me.ClientSize = New System.Drawing.Size(380, 230)
        Me.Controls.Add(Me.ctlLogin)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLogin"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Log in"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ctlLogin As CytaLio.login
End Class
