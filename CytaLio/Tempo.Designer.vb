<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Tempo
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.pnlBeat = New System.Windows.Forms.Panel()
        Me.lblTempo = New System.Windows.Forms.Label()
        Me.lblBPM = New System.Windows.Forms.Label()
        Me.tmrBeat = New System.Windows.Forms.Timer(Me.components)
        Me.pnlBeat.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBeat
        '
        Me.pnlBeat.BackColor = System.Drawing.Color.White
        Me.pnlBeat.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBeat.Controls.Add(Me.lblTempo)
        Me.pnlBeat.Controls.Add(Me.lblBPM)
        Me.pnlBeat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBeat.Location = New System.Drawing.Point(0, 0)
        Me.pnlBeat.Name = "pnlBeat"
        Me.pnlBeat.Size = New System.Drawing.Size(110, 80)
        Me.pnlBeat.TabIndex = 0
        '
        'lblTempo
        '
        Me.lblTempo.BackColor = System.Drawing.Color.Transparent
        Me.lblTempo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTempo.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTempo.ForeColor = System.Drawing.Color.Black
        Me.lblTempo.Location = New System.Drawing.Point(0, 0)
        Me.lblTempo.Name = "lblTempo"
        Me.lblTempo.Size = New System.Drawing.Size(108, 60)
        Me.lblTempo.TabIndex = 0
        Me.lblTempo.Text = "0"
        Me.lblTempo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBPM
        '
        Me.lblBPM.BackColor = System.Drawing.Color.Transparent
        Me.lblBPM.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblBPM.ForeColor = System.Drawing.Color.DimGray
        Me.lblBPM.Location = New System.Drawing.Point(0, 60)
        Me.lblBPM.Name = "lblBPM"
        Me.lblBPM.Size = New System.Drawing.Size(108, 18)
        Me.lblBPM.TabIndex = 1
        Me.lblBPM.Text = "beats a minute"
        Me.lblBPM.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tmrBeat
        '
        Me.tmrBeat.Interval = 250
        '
        'Tempo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(110, 80)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlBeat)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Tempo"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Tempo"
        Me.pnlBeat.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlBeat As Panel
    Friend WithEvents lblTempo As Label
    Friend WithEvents lblBPM As Label
    Friend WithEvents tmrBeat As Timer
End Class
