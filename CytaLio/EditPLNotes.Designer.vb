<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class EditPLNotes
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblSongNotes = New System.Windows.Forms.Label()
        Me.rtbSongNotes = New CytaLio.RichTextBoxPrintCtrl()
        Me.lblPLNotes = New System.Windows.Forms.Label()
        Me.rtbPLNotes = New CytaLio.RichTextBoxPrintCtrl()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblSongNotes, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.rtbSongNotes, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblPLNotes, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.rtbPLNotes, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel1, 0, 4)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.Padding = New System.Windows.Forms.Padding(6)
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 36.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(424, 341)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'lblSongNotes
        '
        Me.lblSongNotes.AutoSize = True
        Me.lblSongNotes.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblSongNotes.Name = "lblSongNotes"
        Me.lblSongNotes.TabIndex = 0
        Me.lblSongNotes.Text = "Song notes"
        '
        'rtbSongNotes
        '
        Me.rtbSongNotes.BackColor = System.Drawing.Color.WhiteSmoke
        Me.rtbSongNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtbSongNotes.Name = "rtbSongNotes"
        Me.rtbSongNotes.ReadOnly = True
        Me.rtbSongNotes.TabIndex = 4
        Me.rtbSongNotes.TabStop = False
        Me.rtbSongNotes.Text = ""
        '
        'lblPLNotes
        '
        Me.lblPLNotes.AutoSize = True
        Me.lblPLNotes.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblPLNotes.Name = "lblPLNotes"
        Me.lblPLNotes.TabIndex = 1
        Me.lblPLNotes.Text = "Notes for this song in the playlist"
        '
        'rtbPLNotes
        '
        Me.rtbPLNotes.BackColor = System.Drawing.Color.White
        Me.rtbPLNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtbPLNotes.Name = "rtbPLNotes"
        Me.rtbPLNotes.TabIndex = 0
        Me.rtbPLNotes.Text = ""
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.btnCancel)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnOK)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.TabIndex = 2
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 27)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 27)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'EditPLNotes
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(424, 341)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EditPLNotes"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Playlist notes"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents lblSongNotes As Label
    Friend WithEvents rtbSongNotes As RichTextBoxPrintCtrl
    Friend WithEvents lblPLNotes As Label
    Friend WithEvents rtbPLNotes As RichTextBoxPrintCtrl
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOK As Button
End Class
