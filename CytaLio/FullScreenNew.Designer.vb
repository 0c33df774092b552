Partial Class FullScreenNew
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FullScreenNew))
        Me.scPL = New System.Windows.Forms.SplitContainer()
        Me.lbPlaylist = New System.Windows.Forms.ListBox()
        Me.cmsPlaylist = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MoveUpToolStripMenuIitem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveDownToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveFromPlaylistToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblClock = New System.Windows.Forms.Label()
        Me.pbKeyboard = New System.Windows.Forms.PictureBox()
        Me.chkPLDisplay = New System.Windows.Forms.CheckBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsClearPlaylist = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsDelete = New System.Windows.Forms.ToolStripButton()
        Me.tsUp = New System.Windows.Forms.ToolStripButton()
        Me.tsDown = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbSharp = New System.Windows.Forms.ToolStripButton()
        Me.tsbflat = New System.Windows.Forms.ToolStripButton()
        Me.scSongManager = New System.Windows.Forms.SplitContainer()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.rtbNotes = New CytaLio.RichTextBoxPrintCtrl()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.tsEditNotes = New System.Windows.Forms.ToolStripButton()
        Me.tsSave = New System.Windows.Forms.ToolStripButton()
        Me.tsCancelEdit = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbFontUp = New System.Windows.Forms.ToolStripButton()
        Me.tbFontDown = New System.Windows.Forms.ToolStripButton()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.lbTitles = New System.Windows.Forms.ListBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.nmuPlaylistAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisplayNowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btndisplay = New System.Windows.Forms.Button()
        Me.tbtitles = New System.Windows.Forms.TextBox()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.btnAddPlaylist = New System.Windows.Forms.Button()
        Me.tlpAudio = New System.Windows.Forms.TableLayoutPanel()
        Me.AxWindowsMediaPlayer1 = New AxWMPLib.AxWindowsMediaPlayer()
        Me.chkAudio = New System.Windows.Forms.CheckBox()
        Me.gbAudio = New System.Windows.Forms.GroupBox()
        Me.llAudio = New System.Windows.Forms.LinkLabel()
        Me.pnlPL = New System.Windows.Forms.Panel()
        Me.lblPL = New System.Windows.Forms.Label()
        Me.btnPaging = New System.Windows.Forms.Button()
        Me.lblFocus = New System.Windows.Forms.Label()
        Me.btnPL = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.msOnScreen = New System.Windows.Forms.MenuStrip()
        Me.tsmplus = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmminus = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmPlaylist = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmOSK = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmNotes = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAudio = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmTempo = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmBlack = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmWhite = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmCloseMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmEscape = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblpaging = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.tsbRBroad = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbRMedium = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbRFine = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.scPL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scPL.Panel1.SuspendLayout()
        Me.scPL.Panel2.SuspendLayout()
        Me.scPL.SuspendLayout()
        Me.cmsPlaylist.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.pbKeyboard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.scSongManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scSongManager.Panel1.SuspendLayout()
        Me.scSongManager.Panel2.SuspendLayout()
        Me.scSongManager.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.tlpAudio.SuspendLayout()
        CType(Me.AxWindowsMediaPlayer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbAudio.SuspendLayout()
        Me.pnlPL.SuspendLayout()
        Me.msOnScreen.SuspendLayout()
        Me.SuspendLayout()
        '
        'scPL
        '
        resources.ApplyResources(Me.scPL, "scPL")
        Me.scPL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.scPL.Name = "scPL"
        '
        'scPL.Panel1
        '
        resources.ApplyResources(Me.scPL.Panel1, "scPL.Panel1")
        Me.scPL.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.scPL.Panel1.Controls.Add(Me.lbPlaylist)
        Me.scPL.Panel1.Controls.Add(Me.Panel1)
        Me.scPL.Panel1.Controls.Add(Me.chkPLDisplay)
        Me.scPL.Panel1.Controls.Add(Me.ToolStrip1)
        Me.ToolTip1.SetToolTip(Me.scPL.Panel1, resources.GetString("scPL.Panel1.ToolTip"))
        '
        'scPL.Panel2
        '
        resources.ApplyResources(Me.scPL.Panel2, "scPL.Panel2")
        Me.scPL.Panel2.Controls.Add(Me.scSongManager)
        Me.ToolTip1.SetToolTip(Me.scPL.Panel2, resources.GetString("scPL.Panel2.ToolTip"))
        Me.ToolTip1.SetToolTip(Me.scPL, resources.GetString("scPL.ToolTip"))
        '
        'lbPlaylist
        '
        resources.ApplyResources(Me.lbPlaylist, "lbPlaylist")
        Me.lbPlaylist.ContextMenuStrip = Me.cmsPlaylist
        Me.lbPlaylist.FormattingEnabled = True
        Me.lbPlaylist.Name = "lbPlaylist"
        Me.ToolTip1.SetToolTip(Me.lbPlaylist, resources.GetString("lbPlaylist.ToolTip"))
        '
        'cmsPlaylist
        '
        resources.ApplyResources(Me.cmsPlaylist, "cmsPlaylist")
        Me.cmsPlaylist.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MoveUpToolStripMenuIitem, Me.MoveDownToolStripMenuItem, Me.RemoveFromPlaylistToolStripMenuItem})
        Me.cmsPlaylist.Name = "cmsPlaylist"
        Me.ToolTip1.SetToolTip(Me.cmsPlaylist, resources.GetString("cmsPlaylist.ToolTip"))
        '
        'MoveUpToolStripMenuIitem
        '
        resources.ApplyResources(Me.MoveUpToolStripMenuIitem, "MoveUpToolStripMenuIitem")
        Me.MoveUpToolStripMenuIitem.Name = "MoveUpToolStripMenuIitem"
        '
        'MoveDownToolStripMenuItem
        '
        resources.ApplyResources(Me.MoveDownToolStripMenuItem, "MoveDownToolStripMenuItem")
        Me.MoveDownToolStripMenuItem.Name = "MoveDownToolStripMenuItem"
        '
        'RemoveFromPlaylistToolStripMenuItem
        '
        resources.ApplyResources(Me.RemoveFromPlaylistToolStripMenuItem, "RemoveFromPlaylistToolStripMenuItem")
        Me.RemoveFromPlaylistToolStripMenuItem.Name = "RemoveFromPlaylistToolStripMenuItem"
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Controls.Add(Me.lblClock)
        Me.Panel1.Controls.Add(Me.pbKeyboard)
        Me.Panel1.Name = "Panel1"
        Me.ToolTip1.SetToolTip(Me.Panel1, resources.GetString("Panel1.ToolTip"))
        '
        'lblClock
        '
        resources.ApplyResources(Me.lblClock, "lblClock")
        Me.lblClock.BackColor = System.Drawing.Color.Transparent
        Me.lblClock.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblClock.ForeColor = System.Drawing.Color.Black
        Me.lblClock.Name = "lblClock"
        Me.ToolTip1.SetToolTip(Me.lblClock, resources.GetString("lblClock.ToolTip"))
        '
        'pbKeyboard
        '
        resources.ApplyResources(Me.pbKeyboard, "pbKeyboard")
        Me.pbKeyboard.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbKeyboard.Name = "pbKeyboard"
        Me.pbKeyboard.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbKeyboard, resources.GetString("pbKeyboard.ToolTip"))
        '
        'chkPLDisplay
        '
        resources.ApplyResources(Me.chkPLDisplay, "chkPLDisplay")
        Me.chkPLDisplay.Name = "chkPLDisplay"
        Me.ToolTip1.SetToolTip(Me.chkPLDisplay, resources.GetString("chkPLDisplay.ToolTip"))
        Me.chkPLDisplay.UseVisualStyleBackColor = True
        '
        'ToolStrip1
        '
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.AllowMerge = False
        Me.ToolStrip1.CanOverflow = False
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsClearPlaylist, Me.ToolStripSeparator1, Me.tsDelete, Me.tsUp, Me.tsDown, Me.ToolStripSeparator3, Me.tsbSharp, Me.tsbflat})
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolTip1.SetToolTip(Me.ToolStrip1, resources.GetString("ToolStrip1.ToolTip"))
        '
        'tsClearPlaylist
        '
        resources.ApplyResources(Me.tsClearPlaylist, "tsClearPlaylist")
        Me.tsClearPlaylist.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsClearPlaylist.Name = "tsClearPlaylist"
        '
        'ToolStripSeparator1
        '
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'tsDelete
        '
        resources.ApplyResources(Me.tsDelete, "tsDelete")
        Me.tsDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsDelete.Image = My.Resources.Resources.delete
        Me.tsDelete.Name = "tsDelete"
        '
        'tsUp
        '
        resources.ApplyResources(Me.tsUp, "tsUp")
        Me.tsUp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsUp.Image = My.Resources.Resources.arrow_up
        Me.tsUp.Name = "tsUp"
        '
        'tsDown
        '
        resources.ApplyResources(Me.tsDown, "tsDown")
        Me.tsDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsDown.Image = My.Resources.Resources.arrow_down
        Me.tsDown.Name = "tsDown"
        '
        'ToolStripSeparator3
        '
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        '
        'tsbSharp
        '
        resources.ApplyResources(Me.tsbSharp, "tsbSharp")
        Me.tsbSharp.Image = My.Resources.Resources.sharp15
        Me.tsbSharp.Name = "tsbSharp"
        '
        'tsbflat
        '
        resources.ApplyResources(Me.tsbflat, "tsbflat")
        Me.tsbflat.Image = My.Resources.Resources.flat16
        Me.tsbflat.Name = "tsbflat"
        '
        'scSongManager
        '
        resources.ApplyResources(Me.scSongManager, "scSongManager")
        Me.scSongManager.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.scSongManager.Name = "scSongManager"
        '
        'scSongManager.Panel1
        '
        resources.ApplyResources(Me.scSongManager.Panel1, "scSongManager.Panel1")
        Me.scSongManager.Panel1.Controls.Add(Me.TabControl1)
        Me.ToolTip1.SetToolTip(Me.scSongManager.Panel1, resources.GetString("scSongManager.Panel1.ToolTip"))
        '
        'scSongManager.Panel2
        '
        resources.ApplyResources(Me.scSongManager.Panel2, "scSongManager.Panel2")
        Me.scSongManager.Panel2.Controls.Add(Me.tlpAudio)
        Me.scSongManager.Panel2.Controls.Add(Me.gbAudio)
        Me.ToolTip1.SetToolTip(Me.scSongManager.Panel2, resources.GetString("scSongManager.Panel2.ToolTip"))
        Me.ToolTip1.SetToolTip(Me.scSongManager, resources.GetString("scSongManager.ToolTip"))
        '
        'TabControl1
        '
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.ToolTip1.SetToolTip(Me.TabControl1, resources.GetString("TabControl1.ToolTip"))
        '
        'TabPage1
        '
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Controls.Add(Me.rtbNotes)
        Me.TabPage1.Controls.Add(Me.ToolStrip2)
        Me.TabPage1.Name = "TabPage1"
        Me.ToolTip1.SetToolTip(Me.TabPage1, resources.GetString("TabPage1.ToolTip"))
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'rtbNotes
        '
        resources.ApplyResources(Me.rtbNotes, "rtbNotes")
        Me.rtbNotes.BackColor = System.Drawing.Color.White
        Me.rtbNotes.Name = "rtbNotes"
        Me.rtbNotes.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.rtbNotes, resources.GetString("rtbNotes.ToolTip"))
        '
        'ToolStrip2
        '
        resources.ApplyResources(Me.ToolStrip2, "ToolStrip2")
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsEditNotes, Me.tsSave, Me.tsCancelEdit, Me.ToolStripSeparator2, Me.tbFontUp, Me.tbFontDown})
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolTip1.SetToolTip(Me.ToolStrip2, resources.GetString("ToolStrip2.ToolTip"))
        '
        'tsEditNotes
        '
        resources.ApplyResources(Me.tsEditNotes, "tsEditNotes")
        Me.tsEditNotes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsEditNotes.Image = My.Resources.Resources.EditInformation
        Me.tsEditNotes.Name = "tsEditNotes"
        '
        'tsSave
        '
        resources.ApplyResources(Me.tsSave, "tsSave")
        Me.tsSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsSave.Image = My.Resources.Resources.save2_16
        Me.tsSave.Name = "tsSave"
        '
        'tsCancelEdit
        '
        resources.ApplyResources(Me.tsCancelEdit, "tsCancelEdit")
        Me.tsCancelEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsCancelEdit.Image = My.Resources.Resources.cancel
        Me.tsCancelEdit.Name = "tsCancelEdit"
        '
        'ToolStripSeparator2
        '
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        '
        'tbFontUp
        '
        resources.ApplyResources(Me.tbFontUp, "tbFontUp")
        Me.tbFontUp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbFontUp.Name = "tbFontUp"
        '
        'tbFontDown
        '
        resources.ApplyResources(Me.tbFontDown, "tbFontDown")
        Me.tbFontDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbFontDown.Name = "tbFontDown"
        '
        'TabPage2
        '
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Controls.Add(Me.TableLayoutPanel1)
        Me.TabPage2.Name = "TabPage2"
        Me.ToolTip1.SetToolTip(Me.TabPage2, resources.GetString("TabPage2.ToolTip"))
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.RadioButton2, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lbTitles, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.btndisplay, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.tbtitles, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.RadioButton1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btnAddPlaylist, 0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.ToolTip1.SetToolTip(Me.TableLayoutPanel1, resources.GetString("TableLayoutPanel1.ToolTip"))
        '
        'RadioButton2
        '
        resources.ApplyResources(Me.RadioButton2, "RadioButton2")
        Me.RadioButton2.Name = "RadioButton2"
        Me.ToolTip1.SetToolTip(Me.RadioButton2, resources.GetString("RadioButton2.ToolTip"))
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'lbTitles
        '
        resources.ApplyResources(Me.lbTitles, "lbTitles")
        Me.TableLayoutPanel1.SetColumnSpan(Me.lbTitles, 2)
        Me.lbTitles.ContextMenuStrip = Me.ContextMenuStrip1
        Me.lbTitles.FormattingEnabled = True
        Me.lbTitles.Name = "lbTitles"
        Me.ToolTip1.SetToolTip(Me.lbTitles, resources.GetString("lbTitles.ToolTip"))
        '
        'ContextMenuStrip1
        '
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.nmuPlaylistAdd, Me.DisplayNowToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ToolTip1.SetToolTip(Me.ContextMenuStrip1, resources.GetString("ContextMenuStrip1.ToolTip"))
        '
        'nmuPlaylistAdd
        '
        resources.ApplyResources(Me.nmuPlaylistAdd, "nmuPlaylistAdd")
        Me.nmuPlaylistAdd.Name = "nmuPlaylistAdd"
        '
        'DisplayNowToolStripMenuItem
        '
        resources.ApplyResources(Me.DisplayNowToolStripMenuItem, "DisplayNowToolStripMenuItem")
        Me.DisplayNowToolStripMenuItem.Name = "DisplayNowToolStripMenuItem"
        '
        'btndisplay
        '
        resources.ApplyResources(Me.btndisplay, "btndisplay")
        Me.btndisplay.BackColor = System.Drawing.Color.LightGray
        Me.btndisplay.ForeColor = System.Drawing.Color.Black
        Me.btndisplay.Name = "btndisplay"
        Me.ToolTip1.SetToolTip(Me.btndisplay, resources.GetString("btndisplay.ToolTip"))
        Me.btndisplay.UseVisualStyleBackColor = False
        '
        'tbtitles
        '
        resources.ApplyResources(Me.tbtitles, "tbtitles")
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbtitles, 2)
        Me.tbtitles.Name = "tbtitles"
        Me.ToolTip1.SetToolTip(Me.tbtitles, resources.GetString("tbtitles.ToolTip"))
        '
        'RadioButton1
        '
        resources.ApplyResources(Me.RadioButton1, "RadioButton1")
        Me.RadioButton1.Name = "RadioButton1"
        Me.ToolTip1.SetToolTip(Me.RadioButton1, resources.GetString("RadioButton1.ToolTip"))
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'btnAddPlaylist
        '
        resources.ApplyResources(Me.btnAddPlaylist, "btnAddPlaylist")
        Me.btnAddPlaylist.BackColor = System.Drawing.Color.SteelBlue
        Me.btnAddPlaylist.ForeColor = System.Drawing.Color.White
        Me.btnAddPlaylist.Name = "btnAddPlaylist"
        Me.ToolTip1.SetToolTip(Me.btnAddPlaylist, resources.GetString("btnAddPlaylist.ToolTip"))
        Me.btnAddPlaylist.UseVisualStyleBackColor = False
        '
        'tlpAudio
        '
        resources.ApplyResources(Me.tlpAudio, "tlpAudio")
        Me.tlpAudio.Controls.Add(Me.AxWindowsMediaPlayer1, 0, 1)
        Me.tlpAudio.Controls.Add(Me.chkAudio, 0, 0)
        Me.tlpAudio.Name = "tlpAudio"
        Me.ToolTip1.SetToolTip(Me.tlpAudio, resources.GetString("tlpAudio.ToolTip"))
        '
        'AxWindowsMediaPlayer1
        '
        resources.ApplyResources(Me.AxWindowsMediaPlayer1, "AxWindowsMediaPlayer1")
        Me.AxWindowsMediaPlayer1.Name = "AxWindowsMediaPlayer1"
        Me.AxWindowsMediaPlayer1.OcxState = CType(resources.GetObject("AxWindowsMediaPlayer1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.ToolTip1.SetToolTip(Me.AxWindowsMediaPlayer1, resources.GetString("AxWindowsMediaPlayer1.ToolTip"))
        '
        'chkAudio
        '
        resources.ApplyResources(Me.chkAudio, "chkAudio")
        Me.chkAudio.Name = "chkAudio"
        Me.chkAudio.Tag = ""
        Me.ToolTip1.SetToolTip(Me.chkAudio, resources.GetString("chkAudio.ToolTip"))
        Me.chkAudio.UseVisualStyleBackColor = True
        '
        'gbAudio
        '
        resources.ApplyResources(Me.gbAudio, "gbAudio")
        Me.gbAudio.Controls.Add(Me.llAudio)
        Me.gbAudio.Name = "gbAudio"
        Me.gbAudio.TabStop = False
        Me.ToolTip1.SetToolTip(Me.gbAudio, resources.GetString("gbAudio.ToolTip"))
        '
        'llAudio
        '
        resources.ApplyResources(Me.llAudio, "llAudio")
        Me.llAudio.Name = "llAudio"
        Me.llAudio.TabStop = True
        Me.ToolTip1.SetToolTip(Me.llAudio, resources.GetString("llAudio.ToolTip"))
        '
        'pnlPL
        '
        resources.ApplyResources(Me.pnlPL, "pnlPL")
        Me.pnlPL.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlPL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPL.Controls.Add(Me.scPL)
        Me.pnlPL.Controls.Add(Me.lblPL)
        Me.pnlPL.Name = "pnlPL"
        Me.ToolTip1.SetToolTip(Me.pnlPL, resources.GetString("pnlPL.ToolTip"))
        '
        'lblPL
        '
        resources.ApplyResources(Me.lblPL, "lblPL")
        Me.lblPL.ForeColor = System.Drawing.Color.Crimson
        Me.lblPL.Name = "lblPL"
        Me.ToolTip1.SetToolTip(Me.lblPL, resources.GetString("lblPL.ToolTip"))
        '
        'btnPaging
        '
        resources.ApplyResources(Me.btnPaging, "btnPaging")
        Me.btnPaging.BackColor = System.Drawing.Color.Transparent
        Me.btnPaging.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPaging.Image = My.Resources.Resources.navigationout
        Me.btnPaging.Name = "btnPaging"
        Me.btnPaging.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btnPaging, resources.GetString("btnPaging.ToolTip"))
        Me.btnPaging.UseVisualStyleBackColor = False
        '
        'lblFocus
        '
        resources.ApplyResources(Me.lblFocus, "lblFocus")
        Me.lblFocus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFocus.Name = "lblFocus"
        Me.ToolTip1.SetToolTip(Me.lblFocus, resources.GetString("lblFocus.ToolTip"))
        '
        'btnPL
        '
        resources.ApplyResources(Me.btnPL, "btnPL")
        Me.btnPL.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPL.Image = My.Resources.Resources.Playlistout
        Me.btnPL.Name = "btnPL"
        Me.btnPL.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btnPL, resources.GetString("btnPL.ToolTip"))
        Me.btnPL.UseVisualStyleBackColor = True
        '
        'msOnScreen
        '
        resources.ApplyResources(Me.msOnScreen, "msOnScreen")
        Me.msOnScreen.BackColor = System.Drawing.Color.White
        Me.msOnScreen.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.msOnScreen.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmplus, Me.tsmminus, Me.tsmPlaylist, Me.tsmOSK, Me.tsmNotes, Me.tsmAudio, Me.tsmTempo, Me.tsmBlack, Me.tsmWhite, Me.tsmCloseMenu, Me.tsmEscape})
        Me.msOnScreen.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.msOnScreen.Name = "msOnScreen"
        Me.ToolTip1.SetToolTip(Me.msOnScreen, resources.GetString("msOnScreen.ToolTip"))
        '
        'tsmplus
        '
        resources.ApplyResources(Me.tsmplus, "tsmplus")
        Me.tsmplus.Margin = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.tsmplus.Name = "tsmplus"
        '
        'tsmminus
        '
        resources.ApplyResources(Me.tsmminus, "tsmminus")
        Me.tsmminus.Margin = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.tsmminus.Name = "tsmminus"
        '
        'tsmPlaylist
        '
        resources.ApplyResources(Me.tsmPlaylist, "tsmPlaylist")
        Me.tsmPlaylist.Image = My.Resources.Resources.playlist_32
        Me.tsmPlaylist.Margin = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.tsmPlaylist.Name = "tsmPlaylist"
        '
        'tsmOSK
        '
        resources.ApplyResources(Me.tsmOSK, "tsmOSK")
        Me.tsmOSK.CheckOnClick = True
        Me.tsmOSK.Margin = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.tsmOSK.Name = "tsmOSK"
        Me.tsmOSK.Padding = New System.Windows.Forms.Padding(4, 0, 4, 10)
        '
        'tsmNotes
        '
        resources.ApplyResources(Me.tsmNotes, "tsmNotes")
        Me.tsmNotes.Image = My.Resources.Resources.notes2_blue1_32
        Me.tsmNotes.Margin = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.tsmNotes.Name = "tsmNotes"
        '
        'tsmAudio
        '
        resources.ApplyResources(Me.tsmAudio, "tsmAudio")
        Me.tsmAudio.Image = My.Resources.Resources.audio2_32
        Me.tsmAudio.Margin = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.tsmAudio.Name = "tsmAudio"
        '
        'tsmTempo
        '
        resources.ApplyResources(Me.tsmTempo, "tsmTempo")
        Me.tsmTempo.Image = My.Resources.Resources.metronome_32
        Me.tsmTempo.Margin = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.tsmTempo.Name = "tsmTempo"
        '
        'tsmBlack
        '
        resources.ApplyResources(Me.tsmBlack, "tsmBlack")
        Me.tsmBlack.BackColor = System.Drawing.Color.White
        Me.tsmBlack.Margin = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.tsmBlack.Name = "tsmBlack"
        '
        'tsmWhite
        '
        resources.ApplyResources(Me.tsmWhite, "tsmWhite")
        Me.tsmWhite.Margin = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.tsmWhite.Name = "tsmWhite"
        '
        'tsmCloseMenu
        '
        resources.ApplyResources(Me.tsmCloseMenu, "tsmCloseMenu")
        Me.tsmCloseMenu.Margin = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.tsmCloseMenu.Name = "tsmCloseMenu"
        '
        'tsmEscape
        '
        resources.ApplyResources(Me.tsmEscape, "tsmEscape")
        Me.tsmEscape.Image = My.Resources.Resources.fullscreen_32
        Me.tsmEscape.Name = "tsmEscape"
        '
        'lblpaging
        '
        resources.ApplyResources(Me.lblpaging, "lblpaging")
        Me.lblpaging.BackColor = System.Drawing.Color.Transparent
        Me.lblpaging.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblpaging.Name = "lblpaging"
        Me.ToolTip1.SetToolTip(Me.lblpaging, resources.GetString("lblpaging.ToolTip"))
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'tsbRBroad
        '
        resources.ApplyResources(Me.tsbRBroad, "tsbRBroad")
        Me.tsbRBroad.CheckOnClick = True
        Me.tsbRBroad.Name = "tsbRBroad"
        '
        'tsbRMedium
        '
        resources.ApplyResources(Me.tsbRMedium, "tsbRMedium")
        Me.tsbRMedium.CheckOnClick = True
        Me.tsbRMedium.Name = "tsbRMedium"
        '
        'tsbRFine
        '
        resources.ApplyResources(Me.tsbRFine, "tsbRFine")
        Me.tsbRFine.CheckOnClick = True
        Me.tsbRFine.Name = "tsbRFine"
        '
        'FullScreenNew
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.MistyRose
        Me.ControlBox = False
        Me.Controls.Add(Me.btnPaging)
        Me.Controls.Add(Me.lblpaging)
        Me.Controls.Add(Me.btnPL)
        Me.Controls.Add(Me.lblFocus)
        Me.Controls.Add(Me.pnlPL)
        Me.Controls.Add(Me.msOnScreen)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "FullScreenNew"
        Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.scPL.Panel1.ResumeLayout(False)
        Me.scPL.Panel1.PerformLayout()
        Me.scPL.Panel2.ResumeLayout(False)
        CType(Me.scPL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scPL.ResumeLayout(False)
        Me.cmsPlaylist.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pbKeyboard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.scSongManager.Panel1.ResumeLayout(False)
        Me.scSongManager.Panel2.ResumeLayout(False)
        CType(Me.scSongManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scSongManager.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.tlpAudio.ResumeLayout(False)
        Me.tlpAudio.PerformLayout()
        CType(Me.AxWindowsMediaPlayer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbAudio.ResumeLayout(False)
        Me.gbAudio.PerformLayout()
        Me.pnlPL.ResumeLayout(False)
        Me.pnlPL.PerformLayout()
        Me.msOnScreen.ResumeLayout(False)
        Me.msOnScreen.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
