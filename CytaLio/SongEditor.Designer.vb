<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SongEditor
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Chord sheet")
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Lyrics")
        Me.tsEditor = New System.Windows.Forms.ToolStrip()
        Me.tsbSave = New System.Windows.Forms.ToolStripButton()
        Me.tsbReplace = New System.Windows.Forms.ToolStripButton()
        Me.tsbClose = New System.Windows.Forms.ToolStripButton()
        Me.scEditor = New System.Windows.Forms.SplitContainer()
        Me.tvSong = New System.Windows.Forms.TreeView()
        Me.pnlChords = New SongChordsPanel()
        Me.pnlLyrics = New SongLyricsPanel()
        Me.tsEditor.SuspendLayout()
        CType(Me.scEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scEditor.Panel1.SuspendLayout()
        Me.scEditor.Panel2.SuspendLayout()
        Me.scEditor.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsEditor
        '
        Me.tsEditor.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSave, Me.tsbReplace, Me.tsbClose})
        Me.tsEditor.Location = New System.Drawing.Point(0, 0)
        Me.tsEditor.Name = "tsEditor"
        Me.tsEditor.Size = New System.Drawing.Size(760, 25)
        Me.tsEditor.TabIndex = 0
        '
        'tsbSave
        '
        Me.tsbSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbSave.Name = "tsbSave"
        Me.tsbSave.Size = New System.Drawing.Size(35, 22)
        Me.tsbSave.Text = "&Save"
        '
        'tsbReplace
        '
        Me.tsbReplace.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbReplace.Name = "tsbReplace"
        Me.tsbReplace.Size = New System.Drawing.Size(100, 22)
        Me.tsbReplace.Text = "&Find and replace"
        Me.tsbReplace.ToolTipText = "Find and replace (Ctrl+H)"
        '
        'tsbClose
        '
        Me.tsbClose.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbClose.Name = "tsbClose"
        Me.tsbClose.Size = New System.Drawing.Size(40, 22)
        Me.tsbClose.Text = "&Close"
        '
        'scEditor
        '
        Me.scEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scEditor.Location = New System.Drawing.Point(0, 25)
        Me.scEditor.Name = "scEditor"
        '
        'scEditor.Panel1
        '
        Me.scEditor.Panel1.Controls.Add(Me.tvSong)
        '
        'scEditor.Panel2
        '
        Me.scEditor.Panel2.Controls.Add(Me.pnlLyrics)
        Me.scEditor.Panel2.Controls.Add(Me.pnlChords)
        Me.scEditor.Size = New System.Drawing.Size(760, 495)
        Me.scEditor.SplitterDistance = 150
        Me.scEditor.TabIndex = 1
        '
        'tvSong
        '
        Me.tvSong.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvSong.HideSelection = False
        Me.tvSong.Location = New System.Drawing.Point(0, 0)
        Me.tvSong.Name = "tvSong"
        TreeNode1.Name = "nodeChords"
        TreeNode1.Text = "Chord sheet"
        TreeNode2.Name = "nodeLyrics"
        TreeNode2.Text = "Lyrics"
        Me.tvSong.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode2})
        Me.tvSong.Size = New System.Drawing.Size(150, 495)
        Me.tvSong.TabIndex = 0
        '
        'pnlChords
        '
        Me.pnlChords.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlChords.Location = New System.Drawing.Point(0, 0)
        Me.pnlChords.Name = "pnlChords"
        Me.pnlChords.Size = New System.Drawing.Size(606, 495)
        Me.pnlChords.TabIndex = 0
        '
        'pnlLyrics
        '
        Me.pnlLyrics.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlLyrics.Location = New System.Drawing.Point(0, 0)
        Me.pnlLyrics.Name = "pnlLyrics"
        Me.pnlLyrics.Size = New System.Drawing.Size(606, 495)
        Me.pnlLyrics.TabIndex = 1
        Me.pnlLyrics.Visible = False
        '
        'SongEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(760, 520)
        Me.Controls.Add(Me.scEditor)
        Me.Controls.Add(Me.tsEditor)
        Me.KeyPreview = True
        Me.Name = "SongEditor"
        Me.Text = "Song editor"
        Me.tsEditor.ResumeLayout(False)
        Me.tsEditor.PerformLayout()
        Me.scEditor.Panel1.ResumeLayout(False)
        Me.scEditor.Panel2.ResumeLayout(False)
        CType(Me.scEditor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scEditor.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents tsEditor As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbReplace As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents scEditor As System.Windows.Forms.SplitContainer
    Friend WithEvents tvSong As System.Windows.Forms.TreeView
    Friend WithEvents pnlChords As SongChordsPanel
    Friend WithEvents pnlLyrics As SongLyricsPanel
End Class
