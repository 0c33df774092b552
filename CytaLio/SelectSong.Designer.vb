<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectSong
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
        Me.scMain = New System.Windows.Forms.SplitContainer()
        Me.lbTitles = New System.Windows.Forms.ListBox()
        Me.pnlFind = New System.Windows.Forms.Panel()
        Me.tbFind = New System.Windows.Forms.TextBox()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.pnlPlaylist = New System.Windows.Forms.Panel()
        Me.lbPlaylist = New System.Windows.Forms.ListBox()
        Me.pnlPLButtons = New System.Windows.Forms.Panel()
        Me.lblPlaylist = New System.Windows.Forms.Label()
        Me.btnRemovePL = New System.Windows.Forms.Button()
        Me.btnAddPL = New System.Windows.Forms.Button()
        Me.rtbPreview = New pmlink.ExtendedRichTextBox.RichTextBoxPrintCtrl()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.pnlTools = New System.Windows.Forms.Panel()
        Me.btnEdit = New System.Windows.Forms.Button()
        Me.btnFullScreen = New System.Windows.Forms.Button()
        Me.cbachgKey = New Syncfusion.WinForms.ListView.SfComboBox()
        Me.lblKey = New System.Windows.Forms.Label()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnPrev = New System.Windows.Forms.Button()
        CType(Me.scMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scMain.Panel1.SuspendLayout()
        Me.scMain.Panel2.SuspendLayout()
        Me.scMain.SuspendLayout()
        Me.pnlFind.SuspendLayout()
        Me.pnlPlaylist.SuspendLayout()
        Me.pnlPLButtons.SuspendLayout()
        Me.pnlTools.SuspendLayout()
        Me.SuspendLayout()
        '
        'scMain
        '
        Me.scMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scMain.Location = New System.Drawing.Point(0, 0)
        Me.scMain.Name = "scMain"
        '
        'scMain.Panel1
        '
        Me.scMain.Panel1.Controls.Add(Me.lbTitles)
        Me.scMain.Panel1.Controls.Add(Me.pnlFind)
        Me.scMain.Panel1.Controls.Add(Me.pnlPlaylist)
        '
        'scMain.Panel2
        '
        Me.scMain.Panel2.Controls.Add(Me.rtbPreview)
        Me.scMain.Panel2.Controls.Add(Me.lblTitle)
        Me.scMain.Panel2.Controls.Add(Me.pnlTools)
        Me.scMain.Size = New System.Drawing.Size(900, 600)
        Me.scMain.SplitterDistance = 300
        Me.scMain.TabIndex = 0
        '
        'lbTitles
        '
        Me.lbTitles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbTitles.IntegralHeight = False
        Me.lbTitles.Location = New System.Drawing.Point(0, 58)
        Me.lbTitles.Name = "lbTitles"
        Me.lbTitles.Size = New System.Drawing.Size(300, 362)
        Me.lbTitles.TabIndex = 1
        '
        'pnlFind
        '
        Me.pnlFind.Controls.Add(Me.tbFind)
        Me.pnlFind.Controls.Add(Me.RadioButton2)
        Me.pnlFind.Controls.Add(Me.RadioButton1)
        Me.pnlFind.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFind.Location = New System.Drawing.Point(0, 0)
        Me.pnlFind.Name = "pnlFind"
        Me.pnlFind.Size = New System.Drawing.Size(300, 58)
        Me.pnlFind.TabIndex = 0
        '
        'tbFind
        '
        Me.tbFind.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbFind.Location = New System.Drawing.Point(4, 30)
        Me.tbFind.Name = "tbFind"
        Me.tbFind.Size = New System.Drawing.Size(292, 20)
        Me.tbFind.TabIndex = 2
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(90, 6)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(75, 17)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.Text = "First lines"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Location = New System.Drawing.Point(6, 6)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(50, 17)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Titles"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'pnlPlaylist
        '
        Me.pnlPlaylist.Controls.Add(Me.lbPlaylist)
        Me.pnlPlaylist.Controls.Add(Me.pnlPLButtons)
        Me.pnlPlaylist.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlPlaylist.Location = New System.Drawing.Point(0, 420)
        Me.pnlPlaylist.Name = "pnlPlaylist"
        Me.pnlPlaylist.Size = New System.Drawing.Size(300, 180)
        Me.pnlPlaylist.TabIndex = 2
        '
        'lbPlaylist
        '
        Me.lbPlaylist.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbPlaylist.IntegralHeight = False
        Me.lbPlaylist.Location = New System.Drawing.Point(0, 30)
        Me.lbPlaylist.Name = "lbPlaylist"
        Me.lbPlaylist.Size = New System.Drawing.Size(300, 150)
        Me.lbPlaylist.TabIndex = 1
        '
        'pnlPLButtons
        '
        Me.pnlPLButtons.Controls.Add(Me.lblPlaylist)
        Me.pnlPLButtons.Controls.Add(Me.btnRemovePL)
        Me.pnlPLButtons.Controls.Add(Me.btnAddPL)
        Me.pnlPLButtons.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPLButtons.Location = New System.Drawing.Point(0, 0)
        Me.pnlPLButtons.Name = "pnlPLButtons"
        Me.pnlPLButtons.Size = New System.Drawing.Size(300, 30)
        Me.pnlPLButtons.TabIndex = 0
        '
        'lblPlaylist
        '
        Me.lblPlaylist.AutoSize = True
        Me.lblPlaylist.Location = New System.Drawing.Point(4, 8)
        Me.lblPlaylist.Name = "lblPlaylist"
        Me.lblPlaylist.Size = New System.Drawing.Size(39, 13)
        Me.lblPlaylist.TabIndex = 0
        Me.lblPlaylist.Text = "Playlist"
        '
        'btnRemovePL
        '
        Me.btnRemovePL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRemovePL.Location = New System.Drawing.Point(216, 3)
        Me.btnRemovePL.Name = "btnRemovePL"
        Me.btnRemovePL.Size = New System.Drawing.Size(80, 24)
        Me.btnRemovePL.TabIndex = 2
        Me.btnRemovePL.Text = "Remove"
        Me.btnRemovePL.UseVisualStyleBackColor = True
        '
        'btnAddPL
        '
        Me.btnAddPL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddPL.Location = New System.Drawing.Point(130, 3)
        Me.btnAddPL.Name = "btnAddPL"
        Me.btnAddPL.Size = New System.Drawing.Size(80, 24)
        Me.btnAddPL.TabIndex = 1
        Me.btnAddPL.Text = "Add"
        Me.btnAddPL.UseVisualStyleBackColor = True
        '
        'rtbPreview
        '
        Me.rtbPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtbPreview.Location = New System.Drawing.Point(0, 64)
        Me.rtbPreview.Name = "rtbPreview"
        Me.rtbPreview.ReadOnly = True
        Me.rtbPreview.Size = New System.Drawing.Size(596, 536)
        Me.rtbPreview.TabIndex = 2
        Me.rtbPreview.Text = ""
        Me.rtbPreview.WordWrap = False
        '
        'lblTitle
        '
        Me.lblTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.Location = New System.Drawing.Point(0, 36)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.lblTitle.Size = New System.Drawing.Size(596, 28)
        Me.lblTitle.TabIndex = 1
        Me.lblTitle.UseMnemonic = False
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlTools
        '
        Me.pnlTools.Controls.Add(Me.btnFullScreen)
        Me.pnlTools.Controls.Add(Me.btnEdit)
        Me.pnlTools.Controls.Add(Me.cbachgKey)
        Me.pnlTools.Controls.Add(Me.lblKey)
        Me.pnlTools.Controls.Add(Me.btnNext)
        Me.pnlTools.Controls.Add(Me.btnPrev)
        Me.pnlTools.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTools.Location = New System.Drawing.Point(0, 0)
        Me.pnlTools.Name = "pnlTools"
        Me.pnlTools.Size = New System.Drawing.Size(596, 36)
        Me.pnlTools.TabIndex = 0
        '
        'btnEdit
        '
        Me.btnEdit.Location = New System.Drawing.Point(310, 6)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(90, 24)
        Me.btnEdit.TabIndex = 4
        Me.btnEdit.Text = "Edit song"
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'btnFullScreen
        '
        Me.btnFullScreen.Location = New System.Drawing.Point(406, 6)
        Me.btnFullScreen.Name = "btnFullScreen"
        Me.btnFullScreen.Size = New System.Drawing.Size(90, 24)
        Me.btnFullScreen.TabIndex = 5
        Me.btnFullScreen.Text = "Full screen"
        Me.btnFullScreen.UseVisualStyleBackColor = True
        '
        'cbachgKey
        '
        Me.cbachgKey.Items.AddRange(New Object() {"C", "B", "Bb", "A", "Ab", "G", "F#", "F", "E", "Eb", "D", "C#", "C"})
        Me.cbachgKey.Location = New System.Drawing.Point(224, 7)
        Me.cbachgKey.Name = "cbachgKey"
        Me.cbachgKey.Size = New System.Drawing.Size(70, 21)
        Me.cbachgKey.TabIndex = 3
        '
        'lblKey
        '
        Me.lblKey.AutoSize = True
        Me.lblKey.Location = New System.Drawing.Point(192, 11)
        Me.lblKey.Name = "lblKey"
        Me.lblKey.Size = New System.Drawing.Size(25, 13)
        Me.lblKey.TabIndex = 2
        Me.lblKey.Text = "Key"
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(90, 6)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(80, 24)
        Me.btnNext.TabIndex = 1
        Me.btnNext.Text = "Next >"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnPrev
        '
        Me.btnPrev.Location = New System.Drawing.Point(4, 6)
        Me.btnPrev.Name = "btnPrev"
        Me.btnPrev.Size = New System.Drawing.Size(80, 24)
        Me.btnPrev.TabIndex = 0
        Me.btnPrev.Text = "< Previous"
        Me.btnPrev.UseVisualStyleBackColor = True
        '
        'SelectSong
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(880, 560)
        Me.Controls.Add(Me.scMain)
        Me.Name = "SelectSong"
        Me.Text = "Songs"
        Me.scMain.Panel1.ResumeLayout(False)
        Me.scMain.Panel2.ResumeLayout(False)
        CType(Me.scMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scMain.ResumeLayout(False)
        Me.pnlFind.ResumeLayout(False)
        Me.pnlFind.PerformLayout()
        Me.pnlPlaylist.ResumeLayout(False)
        Me.pnlPLButtons.ResumeLayout(False)
        Me.pnlPLButtons.PerformLayout()
        Me.pnlTools.ResumeLayout(False)
        Me.pnlTools.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents scMain As System.Windows.Forms.SplitContainer
    Friend WithEvents lbTitles As System.Windows.Forms.ListBox
    Friend WithEvents pnlFind As System.Windows.Forms.Panel
    Friend WithEvents tbFind As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents pnlPlaylist As System.Windows.Forms.Panel
    Friend WithEvents lbPlaylist As System.Windows.Forms.ListBox
    Friend WithEvents pnlPLButtons As System.Windows.Forms.Panel
    Friend WithEvents lblPlaylist As System.Windows.Forms.Label
    Friend WithEvents btnRemovePL As System.Windows.Forms.Button
    Friend WithEvents btnAddPL As System.Windows.Forms.Button
    Friend WithEvents rtbPreview As pmlink.ExtendedRichTextBox.RichTextBoxPrintCtrl
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents pnlTools As System.Windows.Forms.Panel
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents btnFullScreen As System.Windows.Forms.Button
    Friend WithEvents cbachgKey As Syncfusion.WinForms.ListView.SfComboBox
    Friend WithEvents lblKey As System.Windows.Forms.Label
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnPrev As System.Windows.Forms.Button
End Class
