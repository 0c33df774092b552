<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class SongNotes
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
        Me.rtbNotes = New CytaLio.RichTextBoxPrintCtrl()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsEditNotes = New System.Windows.Forms.ToolStripButton()
        Me.tsSave = New System.Windows.Forms.ToolStripButton()
        Me.tsCancelEdit = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'rtbNotes
        '
        Me.rtbNotes.BackColor = System.Drawing.Color.White
        Me.rtbNotes.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtbNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtbNotes.Location = New System.Drawing.Point(0, 25)
        Me.rtbNotes.Name = "rtbNotes"
        Me.rtbNotes.ReadOnly = True
        Me.rtbNotes.Size = New System.Drawing.Size(384, 236)
        Me.rtbNotes.TabIndex = 1
        Me.rtbNotes.Text = ""
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsEditNotes, Me.tsSave, Me.tsCancelEdit})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(384, 25)
        Me.ToolStrip1.TabIndex = 0
        '
        'tsEditNotes
        '
        Me.tsEditNotes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsEditNotes.Name = "tsEditNotes"
        Me.tsEditNotes.Size = New System.Drawing.Size(31, 22)
        Me.tsEditNotes.Text = "Edit"
        Me.tsEditNotes.ToolTipText = "Edit the notes"
        '
        'tsSave
        '
        Me.tsSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsSave.Enabled = False
        Me.tsSave.Name = "tsSave"
        Me.tsSave.Size = New System.Drawing.Size(35, 22)
        Me.tsSave.Text = "Save"
        Me.tsSave.ToolTipText = "Save the notes"
        Me.tsSave.Visible = False
        '
        'tsCancelEdit
        '
        Me.tsCancelEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsCancelEdit.Enabled = False
        Me.tsCancelEdit.Name = "tsCancelEdit"
        Me.tsCancelEdit.Size = New System.Drawing.Size(47, 22)
        Me.tsCancelEdit.Text = "Cancel"
        Me.tsCancelEdit.ToolTipText = "Drop the changes"
        Me.tsCancelEdit.Visible = False
        '
        'SongNotes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 261)
        Me.Controls.Add(Me.rtbNotes)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SongNotes"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Notes"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rtbNotes As RichTextBoxPrintCtrl
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents tsEditNotes As ToolStripButton
    Friend WithEvents tsSave As ToolStripButton
    Friend WithEvents tsCancelEdit As ToolStripButton
End Class
