Partial Class frmMain
     Inherits System.Windows.Forms.Form

     'NOTE: The following procedure is required by the Windows Form Designer
     'It can be modified using the Windows Form Designer.  
     'Do not modify it using the code editor.
     <System.Diagnostics.DebuggerStepThrough()> _
     Private Sub InitializeComponent()
          Me.components = New System.ComponentModel.Container()
          Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
          Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
          Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
          Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
          Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
          Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
          Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
          Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
          Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
          Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
          Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
          Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
          Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
          Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
          Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
          Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
          Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
          Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
          Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
          Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
          Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
          Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
          Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
          Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
          Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
          Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
          Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
          Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
          Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
          Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
          Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
          Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
          Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
          Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
          Me.txtHistory = New System.Windows.Forms.RichTextBox()
          Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
          Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
          Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
          Me.pnlMediaGraph = New System.Windows.Forms.Panel()
          Me.picGraph = New System.Windows.Forms.PictureBox()
          Me.trackProgress = New System.Windows.Forms.TrackBar()
          Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
          Me.txtRaw = New System.Windows.Forms.RichTextBox()
          Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
          Me.btConvertRaw = New System.Windows.Forms.ToolStripButton()
          Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
          Me.btUnsyncClear = New System.Windows.Forms.ToolStripButton()
          Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
          Me.iGridLines = New TenTec.Windows.iGridLib.iGrid()
          Me.IGrid1DefaultCellStyle = New TenTec.Windows.iGridLib.iGCellStyle()
          Me.IGrid1DefaultColHdrStyle = New TenTec.Windows.iGridLib.iGColHdrStyle()
          Me.ToolStrip3 = New System.Windows.Forms.ToolStrip()
          Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
          Me.txtPropertiesView = New System.Windows.Forms.TextBox()
          Me.btnEditProperties = New System.Windows.Forms.Button()
          Me.btPushLyrics = New System.Windows.Forms.ToolStripButton()
          Me.btClearLine = New System.Windows.Forms.ToolStripButton()
          Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
          Me.btClearLines = New System.Windows.Forms.ToolStripButton()
          Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
          Me.iGridLyrics = New TenTec.Windows.iGridLib.iGrid()
          Me.cmLyrics = New System.Windows.Forms.ContextMenuStrip(Me.components)
          Me.cmLyricsAdd = New System.Windows.Forms.ToolStripMenuItem()
          Me.cmLyricsRename = New System.Windows.Forms.ToolStripMenuItem()
          Me.cmLyricsDelete = New System.Windows.Forms.ToolStripMenuItem()
          Me.cmLyricsSeparator1 = New System.Windows.Forms.ToolStripSeparator()
          Me.cmLyricsCopy = New System.Windows.Forms.ToolStripMenuItem()
          Me.pnlLyricsTopRibbon = New System.Windows.Forms.Panel()
          Me.lblMetaInfo = New System.Windows.Forms.Label()
          Me.lnkProperties = New System.Windows.Forms.LinkLabel()
          Me.pnlLyricsCommands = New System.Windows.Forms.Panel()
          Me.pnlInput = New System.Windows.Forms.Panel()
          Me.lblTimeEnd = New System.Windows.Forms.Label()
          Me.txtTimeEnd = New System.Windows.Forms.TextBox()
          Me.lblTimeStart = New System.Windows.Forms.Label()
          Me.txtTimeStart = New System.Windows.Forms.TextBox()
          Me.cmdSetLineTime = New Infragistics.Win.Misc.UltraButton()
          Me.cmdPreview = New Infragistics.Win.Misc.UltraButton()
          Me.cmdApply = New Infragistics.Win.Misc.UltraButton()
          Me.txtInput = New System.Windows.Forms.RichTextBox()
          Me.pnlLyricsEdit = New System.Windows.Forms.Panel()
          Me.pnlMediaControls = New System.Windows.Forms.Panel()
          Me.pnlLyricPreview = New System.Windows.Forms.Panel()
          Me.cmdPreviewColor = New Infragistics.Win.Misc.UltraButton()
          Me.ImageList20 = New System.Windows.Forms.ImageList(Me.components)
          Me.lblPreviewInfo = New System.Windows.Forms.Label()
          Me.ultraLyricPreview = New Infragistics.Win.FormattedLinkLabel.UltraFormattedLinkLabel()
          Me.pnlOutput = New System.Windows.Forms.Panel()
          Me.lblPosition = New System.Windows.Forms.Label()
          Me.chkAutoPreview = New System.Windows.Forms.CheckBox()
          Me.chkAutoSync = New System.Windows.Forms.CheckBox()
          Me.lblSpeed = New System.Windows.Forms.Label()
          Me.cbMediaSpeed = New System.Windows.Forms.ComboBox()
          Me.txtPosition = New System.Windows.Forms.TextBox()
          Me.txtPosition2 = New System.Windows.Forms.TextBox()
          Me.btMediaNext = New Infragistics.Win.Misc.UltraButton()
          Me.btMediaBack = New Infragistics.Win.Misc.UltraButton()
          Me.btMediaRestart = New Infragistics.Win.Misc.UltraButton()
          Me.btPauseHot = New Infragistics.Win.Misc.UltraButton()
          Me.btPlayHot = New Infragistics.Win.Misc.UltraButton()
          Me.lblMediaFile = New System.Windows.Forms.LinkLabel()
          Me.lblTotalTime = New System.Windows.Forms.Label()
          Me.btMediaStop = New Infragistics.Win.Misc.UltraButton()
          Me.btMediaPause = New Infragistics.Win.Misc.UltraButton()
          Me.btMediaPlay = New Infragistics.Win.Misc.UltraButton()
          Me.ImageList32 = New System.Windows.Forms.ImageList(Me.components)
          Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
          Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
          Me.mnuFileNew = New System.Windows.Forms.ToolStripMenuItem()
          Me.mnuFileOpen = New System.Windows.Forms.ToolStripMenuItem()
          Me.mnuFileSave = New System.Windows.Forms.ToolStripMenuItem()
          Me.mnuFileSaveAs = New System.Windows.Forms.ToolStripMenuItem()
          Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
          Me.mnuFileRevert = New System.Windows.Forms.ToolStripMenuItem()
          Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
          Me.mnuFileOptions = New System.Windows.Forms.ToolStripMenuItem()
          Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
          Me.mnuFileExit = New System.Windows.Forms.ToolStripMenuItem()
          Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
          Me.mnuEditRenameLine = New System.Windows.Forms.ToolStripMenuItem()
          Me.mnuEditCopy = New System.Windows.Forms.ToolStripMenuItem()
          Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
          Me.mnuEditDelete = New System.Windows.Forms.ToolStripMenuItem()
          Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
          Me.mnuEditMergePrev = New System.Windows.Forms.ToolStripMenuItem()
          Me.mnuEditMergeNext = New System.Windows.Forms.ToolStripMenuItem()
          Me.ToolStripSeparatorPreferences = New System.Windows.Forms.ToolStripSeparator()
          Me.mnuEditPreferences = New System.Windows.Forms.ToolStripMenuItem()
          Me.mnuSync = New System.Windows.Forms.ToolStripMenuItem()
          Me.mnuSyncAdjustTimes = New System.Windows.Forms.ToolStripMenuItem()
          Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
          Me.mnuSyncSetOffset = New System.Windows.Forms.ToolStripMenuItem()
          Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
          Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
          Me.mnuOnlineGenerate = New System.Windows.Forms.ToolStripMenuItem()
          Me.mnuOnlineSubtitle = New System.Windows.Forms.ToolStripMenuItem()
          Me.mnuLanguage = New System.Windows.Forms.ToolStripMenuItem()
          Me.mnuLanguageEng = New System.Windows.Forms.ToolStripMenuItem()
          Me.mnuLanguageHeb = New System.Windows.Forms.ToolStripMenuItem()
          Me.mnuWindow = New System.Windows.Forms.ToolStripMenuItem()
          Me.mnuWindowUnsync = New System.Windows.Forms.ToolStripMenuItem()
          Me.mnuWindowHistory = New System.Windows.Forms.ToolStripMenuItem()
          Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
          Me.mnuHelpAbout = New System.Windows.Forms.ToolStripMenuItem()
          Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
          Me.pnlBottom = New System.Windows.Forms.Panel()
          Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
          Me.ultraTabs1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
          Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
          Me.ultraTabs2 = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
          Me.UltraTabSharedControlsPage2 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
          Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
          Me.ultraTabs3 = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
          Me.UltraTabSharedControlsPage3 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
          Me.ultraTabs4 = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
          Me.UltraTabSharedControlsPage4 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
          Me.IGrid1RowTextColCellStyle = New TenTec.Windows.iGridLib.iGCellStyle()
          Me.MediaTimer = New System.Windows.Forms.Timer(Me.components)
          Me.tmrLyrics = New System.Windows.Forms.Timer(Me.components)
          Me.UltraTabPageControl1.SuspendLayout()
          Me.ToolStrip2.SuspendLayout()
          Me.UltraTabPageControl2.SuspendLayout()
          Me.pnlMediaGraph.SuspendLayout()
          CType(Me.picGraph, System.ComponentModel.ISupportInitialize).BeginInit()
          CType(Me.trackProgress, System.ComponentModel.ISupportInitialize).BeginInit()
          Me.UltraTabPageControl3.SuspendLayout()
          Me.ToolStrip1.SuspendLayout()
          Me.UltraTabPageControl4.SuspendLayout()
          CType(Me.iGridLines, System.ComponentModel.ISupportInitialize).BeginInit()
          Me.ToolStrip3.SuspendLayout()
          Me.UltraTabPageControl6.SuspendLayout()
          Me.UltraTabPageControl5.SuspendLayout()
          CType(Me.iGridLyrics, System.ComponentModel.ISupportInitialize).BeginInit()
          Me.cmLyrics.SuspendLayout()
          Me.pnlLyricsTopRibbon.SuspendLayout()
          Me.pnlLyricsCommands.SuspendLayout()
          Me.pnlInput.SuspendLayout()
          Me.pnlLyricsEdit.SuspendLayout()
          Me.pnlMediaControls.SuspendLayout()
          Me.pnlLyricPreview.SuspendLayout()
          Me.MenuStrip1.SuspendLayout()
          Me.pnlBottom.SuspendLayout()
          CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
          Me.SplitContainer2.Panel1.SuspendLayout()
          Me.SplitContainer2.Panel2.SuspendLayout()
          Me.SplitContainer2.SuspendLayout()
          CType(Me.ultraTabs1, System.ComponentModel.ISupportInitialize).BeginInit()
          Me.ultraTabs1.SuspendLayout()
          CType(Me.ultraTabs2, System.ComponentModel.ISupportInitialize).BeginInit()
          Me.ultraTabs2.SuspendLayout()
          CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
          Me.SplitContainer1.Panel1.SuspendLayout()
          Me.SplitContainer1.Panel2.SuspendLayout()
          Me.SplitContainer1.SuspendLayout()
          CType(Me.ultraTabs3, System.ComponentModel.ISupportInitialize).BeginInit()
          Me.ultraTabs3.SuspendLayout()
          CType(Me.ultraTabs4, System.ComponentModel.ISupportInitialize).BeginInit()
          Me.ultraTabs4.SuspendLayout()
          Me.SuspendLayout()
          '
          'UltraTabPageControl1
          '
          Me.UltraTabPageControl1.Controls.Add(Me.txtHistory)
          Me.UltraTabPageControl1.Controls.Add(Me.ToolStrip2)
          Me.UltraTabPageControl1.Location = New System.Drawing.Point(1, 26)
          Me.UltraTabPageControl1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
          Me.UltraTabPageControl1.Size = New System.Drawing.Size(419, 161)
          '
          'txtHistory
          '
          Me.txtHistory.BorderStyle = System.Windows.Forms.BorderStyle.None
          Me.txtHistory.Dock = System.Windows.Forms.DockStyle.Fill
          Me.txtHistory.Location = New System.Drawing.Point(0, 25)
          Me.txtHistory.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.txtHistory.Name = "txtHistory"
          Me.txtHistory.Size = New System.Drawing.Size(419, 136)
          Me.txtHistory.TabIndex = 5
          Me.txtHistory.Text = ""
          '
          'ToolStrip2
          '
          Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
          Me.ToolStrip2.ImageScalingSize = New System.Drawing.Size(32, 32)
          Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1})
          Me.ToolStrip2.Location = New System.Drawing.Point(0, 0)
          Me.ToolStrip2.Name = "ToolStrip2"
          Me.ToolStrip2.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
          Me.ToolStrip2.Size = New System.Drawing.Size(419, 25)
          Me.ToolStrip2.TabIndex = 6
          Me.ToolStrip2.Text = "ToolStrip2"
          '
          'ToolStripButton1
          '
          Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
          Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
          Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
          Me.ToolStripButton1.Name = "ToolStripButton1"
          Me.ToolStripButton1.Size = New System.Drawing.Size(79, 22)
          Me.ToolStripButton1.Text = "Clear History"
          '
          'UltraTabPageControl2
          '
          Me.UltraTabPageControl2.Controls.Add(Me.pnlMediaGraph)
          Me.UltraTabPageControl2.Location = New System.Drawing.Point(1, 26)
          Me.UltraTabPageControl2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
          Me.UltraTabPageControl2.Size = New System.Drawing.Size(1067, 161)
          '
          'pnlMediaGraph
          '
          Me.pnlMediaGraph.Controls.Add(Me.picGraph)
          Me.pnlMediaGraph.Controls.Add(Me.trackProgress)
          Me.pnlMediaGraph.Dock = System.Windows.Forms.DockStyle.Fill
          Me.pnlMediaGraph.Location = New System.Drawing.Point(0, 0)
          Me.pnlMediaGraph.Name = "pnlMediaGraph"
          Me.pnlMediaGraph.Size = New System.Drawing.Size(1067, 161)
          Me.pnlMediaGraph.TabIndex = 5
          '
          'picGraph
          '
          Me.picGraph.BackColor = System.Drawing.Color.Black
          Me.picGraph.Dock = System.Windows.Forms.DockStyle.Fill
          Me.picGraph.Location = New System.Drawing.Point(0, 0)
          Me.picGraph.Margin = New System.Windows.Forms.Padding(6)
          Me.picGraph.Name = "picGraph"
          Me.picGraph.Size = New System.Drawing.Size(1067, 116)
          Me.picGraph.TabIndex = 4
          Me.picGraph.TabStop = False
          '
          'trackProgress
          '
          Me.trackProgress.Dock = System.Windows.Forms.DockStyle.Bottom
          Me.trackProgress.Location = New System.Drawing.Point(0, 116)
          Me.trackProgress.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.trackProgress.Maximum = 120
          Me.trackProgress.Name = "trackProgress"
          Me.trackProgress.Size = New System.Drawing.Size(1067, 45)
          Me.trackProgress.TabIndex = 3
          Me.trackProgress.TickFrequency = 10
          '
          'UltraTabPageControl3
          '
          Me.UltraTabPageControl3.Controls.Add(Me.txtRaw)
          Me.UltraTabPageControl3.Controls.Add(Me.ToolStrip1)
          Me.UltraTabPageControl3.Location = New System.Drawing.Point(1, 26)
          Me.UltraTabPageControl3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
          Me.UltraTabPageControl3.Size = New System.Drawing.Size(419, 538)
          '
          'txtRaw
          '
          Me.txtRaw.BorderStyle = System.Windows.Forms.BorderStyle.None
          Me.txtRaw.Dock = System.Windows.Forms.DockStyle.Fill
          Me.txtRaw.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
          Me.txtRaw.Location = New System.Drawing.Point(0, 25)
          Me.txtRaw.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.txtRaw.Name = "txtRaw"
          Me.txtRaw.Size = New System.Drawing.Size(419, 513)
          Me.txtRaw.TabIndex = 2
          Me.txtRaw.Text = ""
          '
          'ToolStrip1
          '
          Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
          Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
          Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btConvertRaw, Me.ToolStripSeparator2, Me.btUnsyncClear})
          Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
          Me.ToolStrip1.Name = "ToolStrip1"
          Me.ToolStrip1.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
          Me.ToolStrip1.Size = New System.Drawing.Size(419, 25)
          Me.ToolStrip1.TabIndex = 3
          Me.ToolStrip1.Text = "ToolStrip1"
          '
          'btConvertRaw
          '
          Me.btConvertRaw.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
          Me.btConvertRaw.Image = CType(resources.GetObject("btConvertRaw.Image"), System.Drawing.Image)
          Me.btConvertRaw.ImageTransparentColor = System.Drawing.Color.Magenta
          Me.btConvertRaw.Name = "btConvertRaw"
          Me.btConvertRaw.Size = New System.Drawing.Size(155, 22)
          Me.btConvertRaw.Text = "Convert to Formatted Lines"
          '
          'ToolStripSeparator2
          '
          Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
          Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
          '
          'btUnsyncClear
          '
          Me.btUnsyncClear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
          Me.btUnsyncClear.Image = CType(resources.GetObject("btUnsyncClear.Image"), System.Drawing.Image)
          Me.btUnsyncClear.ImageTransparentColor = System.Drawing.Color.Magenta
          Me.btUnsyncClear.Name = "btUnsyncClear"
          Me.btUnsyncClear.Size = New System.Drawing.Size(38, 22)
          Me.btUnsyncClear.Text = "Clear"
          '
          'UltraTabPageControl4
          '
          Me.UltraTabPageControl4.Controls.Add(Me.iGridLines)
          Me.UltraTabPageControl4.Controls.Add(Me.ToolStrip3)
          Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
          Me.UltraTabPageControl4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
          Me.UltraTabPageControl4.Size = New System.Drawing.Size(419, 538)
          '
          'iGridLines
          '
          Me.iGridLines.BorderStyle = TenTec.Windows.iGridLib.iGBorderStyle.None
          Me.iGridLines.DefaultAutoGroupRow.Height = 25
          Me.iGridLines.DefaultCol.CellStyle = Me.IGrid1DefaultCellStyle
          Me.iGridLines.DefaultCol.ColHdrStyle = Me.IGrid1DefaultColHdrStyle
          Me.iGridLines.DefaultRow.Height = 25
          Me.iGridLines.DefaultRow.NormalCellHeight = 25
          Me.iGridLines.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
          Me.iGridLines.Header.Height = 23
          Me.iGridLines.Location = New System.Drawing.Point(0, 25)
          Me.iGridLines.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.iGridLines.Name = "iGridLines"
          Me.iGridLines.RowHeader.Width = 18
          Me.iGridLines.Size = New System.Drawing.Size(477, 435)
          Me.iGridLines.TabIndex = 3
          '
          'ToolStrip3
          '
          Me.ToolStrip3.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
          Me.ToolStrip3.ImageScalingSize = New System.Drawing.Size(32, 32)
          Me.ToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btPushLyrics, Me.btClearLine, Me.ToolStripSeparator3, Me.btClearLines})
          Me.ToolStrip3.Location = New System.Drawing.Point(0, 0)
          Me.ToolStrip3.Name = "ToolStrip3"
          Me.ToolStrip3.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
          Me.ToolStrip3.Size = New System.Drawing.Size(419, 25)
          Me.ToolStrip3.TabIndex = 2
          Me.ToolStrip3.Text = "ToolStrip3"
          '
          'UltraTabPageControl6
          '
          Me.UltraTabPageControl6.Controls.Add(Me.txtPropertiesView)
          Me.UltraTabPageControl6.Controls.Add(Me.btnEditProperties)
          Me.UltraTabPageControl6.Location = New System.Drawing.Point(-10000, -10000)
          Me.UltraTabPageControl6.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.UltraTabPageControl6.Name = "UltraTabPageControl6"
          Me.UltraTabPageControl6.Size = New System.Drawing.Size(1067, 538)
          '
          'txtPropertiesView
          '
          Me.txtPropertiesView.BackColor = System.Drawing.Color.White
          Me.txtPropertiesView.BorderStyle = System.Windows.Forms.BorderStyle.None
          Me.txtPropertiesView.Dock = System.Windows.Forms.DockStyle.Fill
          Me.txtPropertiesView.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
          Me.txtPropertiesView.Location = New System.Drawing.Point(0, 36)
          Me.txtPropertiesView.Margin = New System.Windows.Forms.Padding(10)
          Me.txtPropertiesView.Multiline = True
          Me.txtPropertiesView.Name = "txtPropertiesView"
          Me.txtPropertiesView.ReadOnly = True
          Me.txtPropertiesView.ScrollBars = System.Windows.Forms.ScrollBars.Both
          Me.txtPropertiesView.Size = New System.Drawing.Size(1067, 502)
          Me.txtPropertiesView.TabIndex = 1
          Me.txtPropertiesView.Text = ""
          '
          'btnEditProperties
          '
          Me.btnEditProperties.Dock = System.Windows.Forms.DockStyle.Top
          Me.btnEditProperties.Location = New System.Drawing.Point(0, 0)
          Me.btnEditProperties.Name = "btnEditProperties"
          Me.btnEditProperties.Size = New System.Drawing.Size(1067, 36)
          Me.btnEditProperties.TabIndex = 2
          Me.btnEditProperties.Text = "Edit Metadata Properties..."
          Me.btnEditProperties.UseVisualStyleBackColor = True
          '
          'btPushLyrics
          '
          Me.btPushLyrics.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
          Me.btPushLyrics.Image = CType(resources.GetObject("btPushLyrics.Image"), System.Drawing.Image)
          Me.btPushLyrics.ImageTransparentColor = System.Drawing.Color.Magenta
          Me.btPushLyrics.Name = "btPushLyrics"
          Me.btPushLyrics.Size = New System.Drawing.Size(104, 22)
          Me.btPushLyrics.Text = "Add Line to Lyrics"
          '
          'btClearLine
          '
          Me.btClearLine.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
          Me.btClearLine.Image = CType(resources.GetObject("btClearLine.Image"), System.Drawing.Image)
          Me.btClearLine.ImageTransparentColor = System.Drawing.Color.Magenta
          Me.btClearLine.Name = "btClearLine"
          Me.btClearLine.Size = New System.Drawing.Size(63, 22)
          Me.btClearLine.Text = "Clear Line"
          '
          'ToolStripSeparator3
          '
          Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
          Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
          '
          'btClearLines
          '
          Me.btClearLines.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
          Me.btClearLines.Image = CType(resources.GetObject("btClearLines.Image"), System.Drawing.Image)
          Me.btClearLines.ImageTransparentColor = System.Drawing.Color.Magenta
          Me.btClearLines.Name = "btClearLines"
          Me.btClearLines.Size = New System.Drawing.Size(85, 22)
          Me.btClearLines.Text = "Clear All Lines"
          '
          'UltraTabPageControl5
          '
          Me.UltraTabPageControl5.Controls.Add(Me.iGridLyrics)
          Me.UltraTabPageControl5.Controls.Add(Me.pnlLyricsTopRibbon)
          Me.UltraTabPageControl5.Controls.Add(Me.pnlLyricsCommands)
          Me.UltraTabPageControl5.Controls.Add(Me.pnlLyricsEdit)
          Me.UltraTabPageControl5.Location = New System.Drawing.Point(1, 26)
          Me.UltraTabPageControl5.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
          Me.UltraTabPageControl5.Size = New System.Drawing.Size(1067, 538)
          '
          'iGridLyrics
          '
          Me.iGridLyrics.BorderStyle = TenTec.Windows.iGridLib.iGBorderStyle.None
          Me.iGridLyrics.ContextMenuStrip = Me.cmLyrics
          Me.iGridLyrics.DefaultAutoGroupRow.Height = 25
          Me.iGridLyrics.DefaultCol.CellStyle = Me.IGrid1DefaultCellStyle
          Me.iGridLyrics.DefaultCol.ColHdrStyle = Me.IGrid1DefaultColHdrStyle
          Me.iGridLyrics.DefaultRow.Height = 25
          Me.iGridLyrics.DefaultRow.NormalCellHeight = 25
          Me.iGridLyrics.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
          Me.iGridLyrics.Header.Height = 23
          Me.iGridLyrics.Location = New System.Drawing.Point(10, 83)
          Me.iGridLyrics.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.iGridLyrics.Name = "iGridLyrics"
          Me.iGridLyrics.RowHeader.Width = 18
          Me.iGridLyrics.Size = New System.Drawing.Size(469, 220)
          Me.iGridLyrics.TabIndex = 2
          '
          'cmLyrics
          '
          Me.cmLyrics.ImageScalingSize = New System.Drawing.Size(32, 32)
          Me.cmLyrics.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmLyricsAdd, Me.cmLyricsRename, Me.cmLyricsDelete, Me.cmLyricsSeparator1, Me.cmLyricsCopy})
          Me.cmLyrics.Name = "cmLyrics"
          Me.cmLyrics.Size = New System.Drawing.Size(175, 98)
          '
          'cmLyricsAdd
          '
          Me.cmLyricsAdd.Name = "cmLyricsAdd"
          Me.cmLyricsAdd.Size = New System.Drawing.Size(174, 22)
          Me.cmLyricsAdd.Text = "Add Lyrics Line"
          '
          'cmLyricsRename
          '
          Me.cmLyricsRename.Name = "cmLyricsRename"
          Me.cmLyricsRename.Size = New System.Drawing.Size(174, 22)
          Me.cmLyricsRename.Text = "Rename Lyrics Line"
          '
          'cmLyricsDelete
          '
          Me.cmLyricsDelete.Name = "cmLyricsDelete"
          Me.cmLyricsDelete.Size = New System.Drawing.Size(174, 22)
          Me.cmLyricsDelete.Text = "Delete Lyric Line"
          '
          'cmLyricsSeparator1
          '
          Me.cmLyricsSeparator1.Name = "cmLyricsSeparator1"
          Me.cmLyricsSeparator1.Size = New System.Drawing.Size(171, 6)
          '
          'cmLyricsCopy
          '
          Me.cmLyricsCopy.Name = "cmLyricsCopy"
          Me.cmLyricsCopy.Size = New System.Drawing.Size(174, 22)
          Me.cmLyricsCopy.Text = "Copy Lyrics Line"
          '
          'pnlLyricsTopRibbon
          '
          Me.pnlLyricsTopRibbon.BackColor = System.Drawing.Color.WhiteSmoke
          Me.pnlLyricsTopRibbon.Controls.Add(Me.lblMetaInfo)
          Me.pnlLyricsTopRibbon.Controls.Add(Me.lnkProperties)
          Me.pnlLyricsTopRibbon.Dock = System.Windows.Forms.DockStyle.Top
          Me.pnlLyricsTopRibbon.Location = New System.Drawing.Point(0, 0)
          Me.pnlLyricsTopRibbon.Name = "pnlLyricsTopRibbon"
          Me.pnlLyricsTopRibbon.Size = New System.Drawing.Size(610, 36)
          Me.pnlLyricsTopRibbon.TabIndex = 6
          '
          'lblMetaInfo
          '
          Me.lblMetaInfo.AutoSize = True
          Me.lblMetaInfo.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
          Me.lblMetaInfo.Location = New System.Drawing.Point(10, 8)
          Me.lblMetaInfo.Name = "lblMetaInfo"
          Me.lblMetaInfo.Size = New System.Drawing.Size(43, 20)
          Me.lblMetaInfo.TabIndex = 0
          Me.lblMetaInfo.Text = "Meta"
          '
          'lnkProperties
          '
          Me.lnkProperties.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
          Me.lnkProperties.AutoSize = True
          Me.lnkProperties.Location = New System.Drawing.Point(520, 10)
          Me.lnkProperties.Name = "lnkProperties"
          Me.lnkProperties.Size = New System.Drawing.Size(68, 17)
          Me.lnkProperties.TabIndex = 4
          Me.lnkProperties.TabStop = True
          Me.lnkProperties.Text = "Edit Raw"
          '
          'pnlLyricsCommands
          '
          Me.pnlLyricsCommands.Controls.Add(Me.pnlInput)
          Me.pnlLyricsCommands.Dock = System.Windows.Forms.DockStyle.Right
          Me.pnlLyricsCommands.Location = New System.Drawing.Point(610, 0)
          Me.pnlLyricsCommands.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.pnlLyricsCommands.Name = "pnlLyricsCommands"
          Me.pnlLyricsCommands.Size = New System.Drawing.Size(457, 396)
          Me.pnlLyricsCommands.TabIndex = 1
          '
          'pnlInput
          '
          Me.pnlInput.Controls.Add(Me.lblTimeEnd)
          Me.pnlInput.Controls.Add(Me.txtTimeEnd)
          Me.pnlInput.Controls.Add(Me.lblTimeStart)
          Me.pnlInput.Controls.Add(Me.txtTimeStart)
          Me.pnlInput.Controls.Add(Me.cmdSetLineTime)
          Me.pnlInput.Controls.Add(Me.cmdPreview)
          Me.pnlInput.Controls.Add(Me.cmdApply)
          Me.pnlInput.Controls.Add(Me.txtInput)
          Me.pnlInput.Dock = System.Windows.Forms.DockStyle.Fill
          Me.pnlInput.Location = New System.Drawing.Point(0, 0)
          Me.pnlInput.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.pnlInput.Name = "pnlInput"
          Me.pnlInput.Size = New System.Drawing.Size(457, 396)
          Me.pnlInput.TabIndex = 0
          '
          'lblTimeEnd
          '
          Me.lblTimeEnd.AutoSize = True
          Me.lblTimeEnd.BackColor = System.Drawing.Color.Transparent
          Me.lblTimeEnd.ForeColor = System.Drawing.Color.Black
          Me.lblTimeEnd.Location = New System.Drawing.Point(170, 147)
          Me.lblTimeEnd.Name = "lblTimeEnd"
          Me.lblTimeEnd.Size = New System.Drawing.Size(30, 17)
          Me.lblTimeEnd.TabIndex = 22
          Me.lblTimeEnd.Text = "End"
          '
          'txtTimeEnd
          '
          Me.txtTimeEnd.Location = New System.Drawing.Point(215, 145)
          Me.txtTimeEnd.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.txtTimeEnd.Name = "txtTimeEnd"
          Me.txtTimeEnd.ReadOnly = True
          Me.txtTimeEnd.Size = New System.Drawing.Size(85, 25)
          Me.txtTimeEnd.TabIndex = 21
          Me.txtTimeEnd.Text = "00:00.00"
          '
          'lblTimeStart
          '
          Me.lblTimeStart.AutoSize = True
          Me.lblTimeStart.BackColor = System.Drawing.Color.Transparent
          Me.lblTimeStart.ForeColor = System.Drawing.Color.Black
          Me.lblTimeStart.Location = New System.Drawing.Point(18, 148)
          Me.lblTimeStart.Name = "lblTimeStart"
          Me.lblTimeStart.Size = New System.Drawing.Size(35, 17)
          Me.lblTimeStart.TabIndex = 20
          Me.lblTimeStart.Text = "Start"
          '
          'txtTimeStart
          '
          Me.txtTimeStart.Location = New System.Drawing.Point(70, 144)
          Me.txtTimeStart.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.txtTimeStart.Name = "txtTimeStart"
          Me.txtTimeStart.ReadOnly = True
          Me.txtTimeStart.Size = New System.Drawing.Size(85, 25)
          Me.txtTimeStart.TabIndex = 19
          Me.txtTimeStart.Text = "00:00.00"
          '
          'cmdSetLineTime
          '
          Me.cmdSetLineTime.Location = New System.Drawing.Point(311, 142)
          Me.cmdSetLineTime.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.cmdSetLineTime.Name = "cmdSetLineTime"
          Me.cmdSetLineTime.Size = New System.Drawing.Size(100, 30)
          Me.cmdSetLineTime.TabIndex = 18
          Me.cmdSetLineTime.Text = "Set Time"
          '
          'cmdPreview
          '
          Me.cmdPreview.Location = New System.Drawing.Point(311, 81)
          Me.cmdPreview.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.cmdPreview.Name = "cmdPreview"
          Me.cmdPreview.Size = New System.Drawing.Size(100, 30)
          Me.cmdPreview.TabIndex = 17
          Me.cmdPreview.Text = "Preview"
          '
          'cmdApply
          '
          Me.cmdApply.Location = New System.Drawing.Point(311, 43)
          Me.cmdApply.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.cmdApply.Name = "cmdApply"
          Me.cmdApply.Size = New System.Drawing.Size(100, 30)
          Me.cmdApply.TabIndex = 16
          Me.cmdApply.Text = "Apply"
          '
          'txtInput
          '
          Me.txtInput.BorderStyle = System.Windows.Forms.BorderStyle.None
          Me.txtInput.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
          Me.txtInput.Location = New System.Drawing.Point(13, 26)
          Me.txtInput.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.txtInput.Name = "txtInput"
          Me.txtInput.Size = New System.Drawing.Size(292, 110)
          Me.txtInput.TabIndex = 15
          Me.txtInput.Text = ""
          '
          'pnlLyricsEdit
          '
          Me.pnlLyricsEdit.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
          Me.pnlLyricsEdit.Controls.Add(Me.pnlMediaControls)
          Me.pnlLyricsEdit.Dock = System.Windows.Forms.DockStyle.Bottom
          Me.pnlLyricsEdit.Location = New System.Drawing.Point(0, 396)
          Me.pnlLyricsEdit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.pnlLyricsEdit.Name = "pnlLyricsEdit"
          Me.pnlLyricsEdit.Size = New System.Drawing.Size(1067, 142)
          Me.pnlLyricsEdit.TabIndex = 0
          '
          'pnlMediaControls
          '
          Me.pnlMediaControls.BackColor = System.Drawing.SystemColors.ControlLightLight
          Me.pnlMediaControls.Controls.Add(Me.pnlLyricPreview)
          Me.pnlMediaControls.Controls.Add(Me.pnlOutput)
          Me.pnlMediaControls.Controls.Add(Me.lblPosition)
          Me.pnlMediaControls.Controls.Add(Me.chkAutoPreview)
          Me.pnlMediaControls.Controls.Add(Me.chkAutoSync)
          Me.pnlMediaControls.Controls.Add(Me.lblSpeed)
          Me.pnlMediaControls.Controls.Add(Me.cbMediaSpeed)
          Me.pnlMediaControls.Controls.Add(Me.txtPosition)
          Me.pnlMediaControls.Controls.Add(Me.txtPosition2)
          Me.pnlMediaControls.Controls.Add(Me.btMediaNext)
          Me.pnlMediaControls.Controls.Add(Me.btMediaBack)
          Me.pnlMediaControls.Controls.Add(Me.btMediaRestart)
          Me.pnlMediaControls.Controls.Add(Me.btPauseHot)
          Me.pnlMediaControls.Controls.Add(Me.btPlayHot)
          Me.pnlMediaControls.Controls.Add(Me.lblMediaFile)
          Me.pnlMediaControls.Controls.Add(Me.lblTotalTime)
          Me.pnlMediaControls.Controls.Add(Me.btMediaStop)
          Me.pnlMediaControls.Controls.Add(Me.btMediaPause)
          Me.pnlMediaControls.Controls.Add(Me.btMediaPlay)
          Me.pnlMediaControls.Dock = System.Windows.Forms.DockStyle.Bottom
          Me.pnlMediaControls.Location = New System.Drawing.Point(0, 0)
          Me.pnlMediaControls.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.pnlMediaControls.Name = "pnlMediaControls"
          Me.pnlMediaControls.Size = New System.Drawing.Size(1065, 140)
          Me.pnlMediaControls.TabIndex = 69
          '
          'pnlLyricPreview
          '
          Me.pnlLyricPreview.BackColor = System.Drawing.Color.White
          Me.pnlLyricPreview.Controls.Add(Me.cmdPreviewColor)
          Me.pnlLyricPreview.Controls.Add(Me.lblPreviewInfo)
          Me.pnlLyricPreview.Controls.Add(Me.ultraLyricPreview)
          Me.pnlLyricPreview.Dock = System.Windows.Forms.DockStyle.Right
          Me.pnlLyricPreview.Location = New System.Drawing.Point(608, 0)
          Me.pnlLyricPreview.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.pnlLyricPreview.Name = "pnlLyricPreview"
          Me.pnlLyricPreview.Size = New System.Drawing.Size(457, 140)
          Me.pnlLyricPreview.TabIndex = 11
          '
          'cmdPreviewColor
          '
          Me.cmdPreviewColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
          Appearance1.Image = "Colors.png"
          Appearance1.ImageHAlign = Infragistics.Win.HAlign.Center
          Appearance1.ImageVAlign = Infragistics.Win.VAlign.Middle
          Me.cmdPreviewColor.Appearance = Appearance1
          Me.cmdPreviewColor.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
          Me.cmdPreviewColor.ImageList = Me.ImageList20
          Me.cmdPreviewColor.ImageTransparentColor = System.Drawing.Color.White
          Me.cmdPreviewColor.Location = New System.Drawing.Point(415, 3)
          Me.cmdPreviewColor.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.cmdPreviewColor.Name = "cmdPreviewColor"
          Me.cmdPreviewColor.ShowFocusRect = False
          Me.cmdPreviewColor.ShowOutline = False
          Me.cmdPreviewColor.Size = New System.Drawing.Size(35, 39)
          Me.cmdPreviewColor.TabIndex = 13
          '
          'ImageList20
          '
          Me.ImageList20.ImageStream = CType(resources.GetObject("ImageList20.ImageStream"), System.Windows.Forms.ImageListStreamer)
          Me.ImageList20.TransparentColor = System.Drawing.Color.Transparent
          Me.ImageList20.Images.SetKeyName(0, "Colors.png")
          '
          'lblPreviewInfo
          '
          Me.lblPreviewInfo.AutoSize = True
          Me.lblPreviewInfo.BackColor = System.Drawing.Color.Transparent
          Me.lblPreviewInfo.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
          Me.lblPreviewInfo.ForeColor = System.Drawing.Color.Black
          Me.lblPreviewInfo.Location = New System.Drawing.Point(3, 4)
          Me.lblPreviewInfo.Name = "lblPreviewInfo"
          Me.lblPreviewInfo.Size = New System.Drawing.Size(48, 15)
          Me.lblPreviewInfo.TabIndex = 12
          Me.lblPreviewInfo.Text = "Preview"
          '
          'ultraLyricPreview
          '
          Appearance2.AlphaLevel = CType(255, Short)
          Appearance2.FontData.Name = "Calibri"
          Appearance2.FontData.SizeInPoints = 17.0!
          Appearance2.ForeColor = System.Drawing.Color.Black
          Appearance2.TextHAlignAsString = "Center"
          Appearance2.TextVAlignAsString = "Middle"
          Me.ultraLyricPreview.Appearance = Appearance2
          Me.ultraLyricPreview.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
          Me.ultraLyricPreview.Location = New System.Drawing.Point(3, 42)
          Me.ultraLyricPreview.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.ultraLyricPreview.Name = "ultraLyricPreview"
          Me.ultraLyricPreview.Size = New System.Drawing.Size(447, 94)
          Me.ultraLyricPreview.TabIndex = 11
          Me.ultraLyricPreview.TabStop = True
          Me.ultraLyricPreview.TreatValueAs = Infragistics.Win.FormattedLinkLabel.TreatValueAs.FormattedText
          Me.ultraLyricPreview.Value = "-----"
          '
          'pnlOutput
          '
          Me.pnlOutput.BackColor = System.Drawing.Color.Black
          Me.pnlOutput.Location = New System.Drawing.Point(448, 31)
          Me.pnlOutput.Name = "pnlOutput"
          Me.pnlOutput.Size = New System.Drawing.Size(141, 101)
          Me.pnlOutput.TabIndex = 14
          '
          'lblPosition
          '
          Me.lblPosition.AutoSize = True
          Me.lblPosition.BackColor = System.Drawing.Color.White
          Me.lblPosition.ForeColor = System.Drawing.Color.Black
          Me.lblPosition.Location = New System.Drawing.Point(20, 90)
          Me.lblPosition.Name = "lblPosition"
          Me.lblPosition.Size = New System.Drawing.Size(54, 17)
          Me.lblPosition.TabIndex = 13
          Me.lblPosition.Text = "Position"
          '
          'chkAutoPreview
          '
          Me.chkAutoPreview.BackColor = System.Drawing.Color.White
          Me.chkAutoPreview.Checked = True
          Me.chkAutoPreview.CheckState = System.Windows.Forms.CheckState.Checked
          Me.chkAutoPreview.ForeColor = System.Drawing.Color.Black
          Me.chkAutoPreview.Location = New System.Drawing.Point(222, 108)
          Me.chkAutoPreview.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.chkAutoPreview.Name = "chkAutoPreview"
          Me.chkAutoPreview.Size = New System.Drawing.Size(220, 22)
          Me.chkAutoPreview.TabIndex = 7
          Me.chkAutoPreview.Text = "Auto-pause on lyric preview"
          Me.chkAutoPreview.UseVisualStyleBackColor = False
          '
          'chkAutoSync
          '
          Me.chkAutoSync.BackColor = System.Drawing.Color.White
          Me.chkAutoSync.Checked = True
          Me.chkAutoSync.CheckState = System.Windows.Forms.CheckState.Checked
          Me.chkAutoSync.ForeColor = System.Drawing.Color.Black
          Me.chkAutoSync.Location = New System.Drawing.Point(222, 85)
          Me.chkAutoSync.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.chkAutoSync.Name = "chkAutoSync"
          Me.chkAutoSync.Size = New System.Drawing.Size(220, 22)
          Me.chkAutoSync.TabIndex = 6
          Me.chkAutoSync.Text = "Auto-select lyrics while playing"
          Me.chkAutoSync.UseVisualStyleBackColor = False
          '
          'lblSpeed
          '
          Me.lblSpeed.AutoSize = True
          Me.lblSpeed.BackColor = System.Drawing.Color.White
          Me.lblSpeed.ForeColor = System.Drawing.Color.Black
          Me.lblSpeed.Location = New System.Drawing.Point(29, 115)
          Me.lblSpeed.Name = "lblSpeed"
          Me.lblSpeed.Size = New System.Drawing.Size(45, 17)
          Me.lblSpeed.TabIndex = 11
          Me.lblSpeed.Text = "Speed"
          '
          'cbMediaSpeed
          '
          Me.cbMediaSpeed.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
          Me.cbMediaSpeed.FormattingEnabled = True
          Me.cbMediaSpeed.Location = New System.Drawing.Point(79, 111)
          Me.cbMediaSpeed.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.cbMediaSpeed.Name = "cbMediaSpeed"
          Me.cbMediaSpeed.Size = New System.Drawing.Size(65, 25)
          Me.cbMediaSpeed.TabIndex = 12
          '
          'txtPosition
          '
          Me.txtPosition.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
          Me.txtPosition.Location = New System.Drawing.Point(151, 87)
          Me.txtPosition.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.txtPosition.Name = "txtPosition"
          Me.txtPosition.ReadOnly = True
          Me.txtPosition.Size = New System.Drawing.Size(65, 25)
          Me.txtPosition.TabIndex = 1
          Me.txtPosition.Text = "0"
          Me.txtPosition.Visible = False
          '
          'txtPosition2
          '
          Me.txtPosition2.Location = New System.Drawing.Point(80, 87)
          Me.txtPosition2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.txtPosition2.Name = "txtPosition2"
          Me.txtPosition2.ReadOnly = True
          Me.txtPosition2.Size = New System.Drawing.Size(65, 25)
          Me.txtPosition2.TabIndex = 8
          Me.txtPosition2.Text = "00:00.00"
          '
          'btMediaNext
          '
          Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
          Appearance3.ImageHAlign = Infragistics.Win.HAlign.Center
          Appearance3.ImageVAlign = Infragistics.Win.VAlign.Middle
          Me.btMediaNext.Appearance = Appearance3
          Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
          Me.btMediaNext.HotTrackAppearance = Appearance4
          Me.btMediaNext.Location = New System.Drawing.Point(299, 31)
          Me.btMediaNext.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.btMediaNext.Name = "btMediaNext"
          Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
          Me.btMediaNext.PressedAppearance = Appearance5
          Me.btMediaNext.ShowFocusRect = False
          Me.btMediaNext.ShowOutline = False
          Me.btMediaNext.Size = New System.Drawing.Size(52, 41)
          Me.btMediaNext.TabIndex = 8
          '
          'btMediaBack
          '
          Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
          Appearance6.ImageHAlign = Infragistics.Win.HAlign.Center
          Appearance6.ImageVAlign = Infragistics.Win.VAlign.Middle
          Me.btMediaBack.Appearance = Appearance6
          Appearance7.Image = CType(resources.GetObject("Appearance7.Image"), Object)
          Me.btMediaBack.HotTrackAppearance = Appearance7
          Me.btMediaBack.Location = New System.Drawing.Point(67, 31)
          Me.btMediaBack.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.btMediaBack.Name = "btMediaBack"
          Appearance8.Image = CType(resources.GetObject("Appearance8.Image"), Object)
          Me.btMediaBack.PressedAppearance = Appearance8
          Me.btMediaBack.ShowFocusRect = False
          Me.btMediaBack.ShowOutline = False
          Me.btMediaBack.Size = New System.Drawing.Size(52, 41)
          Me.btMediaBack.TabIndex = 7
          '
          'btMediaRestart
          '
          Appearance9.Image = CType(resources.GetObject("Appearance9.Image"), Object)
          Appearance9.ImageHAlign = Infragistics.Win.HAlign.Center
          Appearance9.ImageVAlign = Infragistics.Win.VAlign.Middle
          Me.btMediaRestart.Appearance = Appearance9
          Appearance10.Image = CType(resources.GetObject("Appearance10.Image"), Object)
          Me.btMediaRestart.HotTrackAppearance = Appearance10
          Me.btMediaRestart.Location = New System.Drawing.Point(9, 31)
          Me.btMediaRestart.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.btMediaRestart.Name = "btMediaRestart"
          Appearance11.Image = CType(resources.GetObject("Appearance11.Image"), Object)
          Me.btMediaRestart.PressedAppearance = Appearance11
          Me.btMediaRestart.ShowFocusRect = False
          Me.btMediaRestart.ShowOutline = False
          Me.btMediaRestart.Size = New System.Drawing.Size(52, 41)
          Me.btMediaRestart.TabIndex = 6
          '
          'btPauseHot
          '
          Appearance12.Image = CType(resources.GetObject("Appearance12.Image"), Object)
          Appearance12.ImageHAlign = Infragistics.Win.HAlign.Center
          Appearance12.ImageVAlign = Infragistics.Win.VAlign.Middle
          Me.btPauseHot.Appearance = Appearance12
          Appearance13.Image = CType(resources.GetObject("Appearance13.Image"), Object)
          Me.btPauseHot.HotTrackAppearance = Appearance13
          Me.btPauseHot.Location = New System.Drawing.Point(1110, 7)
          Me.btPauseHot.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.btPauseHot.Name = "btPauseHot"
          Appearance14.Image = CType(resources.GetObject("Appearance14.Image"), Object)
          Me.btPauseHot.PressedAppearance = Appearance14
          Me.btPauseHot.ShowFocusRect = False
          Me.btPauseHot.ShowOutline = False
          Me.btPauseHot.Size = New System.Drawing.Size(52, 41)
          Me.btPauseHot.TabIndex = 5
          Me.btPauseHot.Visible = False
          '
          'btPlayHot
          '
          Appearance15.Image = CType(resources.GetObject("Appearance15.Image"), Object)
          Appearance15.ImageHAlign = Infragistics.Win.HAlign.Center
          Appearance15.ImageVAlign = Infragistics.Win.VAlign.Middle
          Me.btPlayHot.Appearance = Appearance15
          Appearance16.Image = CType(resources.GetObject("Appearance16.Image"), Object)
          Me.btPlayHot.HotTrackAppearance = Appearance16
          Me.btPlayHot.Location = New System.Drawing.Point(1050, 7)
          Me.btPlayHot.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.btPlayHot.Name = "btPlayHot"
          Appearance17.Image = CType(resources.GetObject("Appearance17.Image"), Object)
          Me.btPlayHot.PressedAppearance = Appearance17
          Me.btPlayHot.ShowFocusRect = False
          Me.btPlayHot.ShowOutline = False
          Me.btPlayHot.Size = New System.Drawing.Size(52, 41)
          Me.btPlayHot.TabIndex = 4
          Me.btPlayHot.Visible = False
          '
          'lblMediaFile
          '
          Me.lblMediaFile.AutoSize = True
          Me.lblMediaFile.Location = New System.Drawing.Point(10, 10)
          Me.lblMediaFile.Name = "lblMediaFile"
          Me.lblMediaFile.Size = New System.Drawing.Size(67, 17)
          Me.lblMediaFile.TabIndex = 1
          Me.lblMediaFile.TabStop = True
          Me.lblMediaFile.Text = "No Media"
          '
          'lblTotalTime
          '
          Me.lblTotalTime.AutoSize = True
          Me.lblTotalTime.Location = New System.Drawing.Point(80, 10)
          Me.lblTotalTime.Name = "lblTotalTime"
          Me.lblTotalTime.Size = New System.Drawing.Size(0, 17)
          Me.lblTotalTime.TabIndex = 2
          '
          'btMediaStop
          '
          Appearance18.Image = CType(resources.GetObject("Appearance18.Image"), Object)
          Appearance18.ImageHAlign = Infragistics.Win.HAlign.Center
          Appearance18.ImageVAlign = Infragistics.Win.VAlign.Middle
          Me.btMediaStop.Appearance = Appearance18
          Appearance19.Image = CType(resources.GetObject("Appearance19.Image"), Object)
          Me.btMediaStop.HotTrackAppearance = Appearance19
          Me.btMediaStop.Location = New System.Drawing.Point(241, 31)
          Me.btMediaStop.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.btMediaStop.Name = "btMediaStop"
          Appearance20.Image = CType(resources.GetObject("Appearance20.Image"), Object)
          Me.btMediaStop.PressedAppearance = Appearance20
          Me.btMediaStop.ShowFocusRect = False
          Me.btMediaStop.ShowOutline = False
          Me.btMediaStop.Size = New System.Drawing.Size(52, 41)
          Me.btMediaStop.TabIndex = 2
          '
          'btMediaPause
          '
          Appearance21.Image = CType(resources.GetObject("Appearance21.Image"), Object)
          Appearance21.ImageHAlign = Infragistics.Win.HAlign.Center
          Appearance21.ImageVAlign = Infragistics.Win.VAlign.Middle
          Me.btMediaPause.Appearance = Appearance21
          Appearance22.Image = CType(resources.GetObject("Appearance22.Image"), Object)
          Me.btMediaPause.HotTrackAppearance = Appearance22
          Me.btMediaPause.Location = New System.Drawing.Point(183, 31)
          Me.btMediaPause.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.btMediaPause.Name = "btMediaPause"
          Appearance23.Image = CType(resources.GetObject("Appearance23.Image"), Object)
          Me.btMediaPause.PressedAppearance = Appearance23
          Me.btMediaPause.ShowFocusRect = False
          Me.btMediaPause.ShowOutline = False
          Me.btMediaPause.Size = New System.Drawing.Size(52, 41)
          Me.btMediaPause.TabIndex = 1
          '
          'btMediaPlay
          '
          Appearance24.Image = CType(resources.GetObject("Appearance24.Image"), Object)
          Appearance24.ImageHAlign = Infragistics.Win.HAlign.Center
          Appearance24.ImageVAlign = Infragistics.Win.VAlign.Middle
          Me.btMediaPlay.Appearance = Appearance24
          Appearance25.Image = CType(resources.GetObject("Appearance25.Image"), Object)
          Me.btMediaPlay.HotTrackAppearance = Appearance25
          Me.btMediaPlay.Location = New System.Drawing.Point(125, 31)
          Me.btMediaPlay.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.btMediaPlay.Name = "btMediaPlay"
          Appearance26.Image = CType(resources.GetObject("Appearance26.Image"), Object)
          Me.btMediaPlay.PressedAppearance = Appearance26
          Me.btMediaPlay.ShowFocusRect = False
          Me.btMediaPlay.ShowOutline = False
          Me.btMediaPlay.Size = New System.Drawing.Size(52, 41)
          Me.btMediaPlay.TabIndex = 0
          '
          'ImageList32
          '
          Me.ImageList32.ImageStream = CType(resources.GetObject("ImageList32.ImageStream"), System.Windows.Forms.ImageListStreamer)
          Me.ImageList32.TransparentColor = System.Drawing.Color.Transparent
          Me.ImageList32.Images.SetKeyName(0, "File0.png")
          Me.ImageList32.Images.SetKeyName(1, "Up.bmp")
          Me.ImageList32.Images.SetKeyName(2, "Down.bmp")
          '
          'MenuStrip1
          '
          Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.mnuSync, Me.ToolStripMenuItem1, Me.mnuLanguage, Me.mnuWindow, Me.mnuHelp})
          Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
          Me.MenuStrip1.Name = "MenuStrip1"
          Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(3, 1, 0, 1)
          Me.MenuStrip1.Size = New System.Drawing.Size(1499, 24)
          Me.MenuStrip1.TabIndex = 1
          Me.MenuStrip1.Text = "MenuStrip1"
          '
          'FileToolStripMenuItem
          '
          Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileNew, Me.mnuFileOpen, Me.mnuFileSave, Me.mnuFileSaveAs, Me.ToolStripSeparator4, Me.mnuFileRevert, Me.ToolStripSeparator1, Me.mnuFileOptions, Me.ToolStripSeparator5, Me.mnuFileExit})
          Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
          Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 22)
          Me.FileToolStripMenuItem.Text = "File"
          '
          'mnuFileNew
          '
          Me.mnuFileNew.Name = "mnuFileNew"
          Me.mnuFileNew.Size = New System.Drawing.Size(156, 22)
          Me.mnuFileNew.Text = "New"
          '
          'mnuFileOpen
          '
          Me.mnuFileOpen.Name = "mnuFileOpen"
          Me.mnuFileOpen.Size = New System.Drawing.Size(156, 22)
          Me.mnuFileOpen.Text = "Open"
          '
          'mnuFileSave
          '
          Me.mnuFileSave.Name = "mnuFileSave"
          Me.mnuFileSave.Size = New System.Drawing.Size(156, 22)
          Me.mnuFileSave.Text = "Save"
          '
          'mnuFileSaveAs
          '
          Me.mnuFileSaveAs.Name = "mnuFileSaveAs"
          Me.mnuFileSaveAs.Size = New System.Drawing.Size(156, 22)
          Me.mnuFileSaveAs.Text = "Save As..."
          '
          'ToolStripSeparator4
          '
          Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
          Me.ToolStripSeparator4.Size = New System.Drawing.Size(153, 6)
          '
          'mnuFileRevert
          '
          Me.mnuFileRevert.Name = "mnuFileRevert"
          Me.mnuFileRevert.Size = New System.Drawing.Size(156, 22)
          Me.mnuFileRevert.Text = "Revert Changes"
          '
          'ToolStripSeparator1
          '
          Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
          Me.ToolStripSeparator1.Size = New System.Drawing.Size(153, 6)
          '
          'mnuFileOptions
          '
          Me.mnuFileOptions.Name = "mnuFileOptions"
          Me.mnuFileOptions.Size = New System.Drawing.Size(156, 22)
          Me.mnuFileOptions.Text = "Options"
          '
          'ToolStripSeparator5
          '
          Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
          Me.ToolStripSeparator5.Size = New System.Drawing.Size(153, 6)
          '
          'mnuFileExit
          '
          Me.mnuFileExit.Name = "mnuFileExit"
          Me.mnuFileExit.Size = New System.Drawing.Size(156, 22)
          Me.mnuFileExit.Text = "Exit"
          '
          'EditToolStripMenuItem
          '
          Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditRenameLine, Me.mnuEditCopy, Me.ToolStripSeparator7, Me.mnuEditDelete, Me.ToolStripSeparator8, Me.mnuEditMergePrev, Me.mnuEditMergeNext, Me.ToolStripSeparatorPreferences, Me.mnuEditPreferences})
          Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
          Me.EditToolStripMenuItem.Size = New System.Drawing.Size(39, 22)
          Me.EditToolStripMenuItem.Text = "Edit"
          '
          'mnuEditRenameLine
          '
          Me.mnuEditRenameLine.Name = "mnuEditRenameLine"
          Me.mnuEditRenameLine.ShortcutKeys = System.Windows.Forms.Keys.F2
          Me.mnuEditRenameLine.Size = New System.Drawing.Size(231, 22)
          Me.mnuEditRenameLine.Text = "Rename current Lyrics line"
          '
          'mnuEditCopy
          '
          Me.mnuEditCopy.Name = "mnuEditCopy"
          Me.mnuEditCopy.ShortcutKeys = System.Windows.Forms.Keys.F3
          Me.mnuEditCopy.Size = New System.Drawing.Size(231, 22)
          Me.mnuEditCopy.Text = "Copy Lyrics Line"
          '
          'ToolStripSeparator7
          '
          Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
          Me.ToolStripSeparator7.Size = New System.Drawing.Size(228, 6)
          '
          'mnuEditDelete
          '
          Me.mnuEditDelete.Name = "mnuEditDelete"
          Me.mnuEditDelete.ShortcutKeys = System.Windows.Forms.Keys.F4
          Me.mnuEditDelete.Size = New System.Drawing.Size(231, 22)
          Me.mnuEditDelete.Text = "Delete Lyrics Line"
          '
          'ToolStripSeparator8
          '
          Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
          Me.ToolStripSeparator8.Size = New System.Drawing.Size(228, 6)
          '
          'mnuEditMergePrev
          '
          Me.mnuEditMergePrev.Name = "mnuEditMergePrev"
          Me.mnuEditMergePrev.ShortcutKeys = System.Windows.Forms.Keys.F5
          Me.mnuEditMergePrev.Size = New System.Drawing.Size(231, 22)
          Me.mnuEditMergePrev.Text = "Merge with previous line"
          '
          'mnuEditMergeNext
          '
          Me.mnuEditMergeNext.Name = "mnuEditMergeNext"
          Me.mnuEditMergeNext.Size = New System.Drawing.Size(231, 22)
          Me.mnuEditMergeNext.Text = "Merge next line to current"
          '
          'ToolStripSeparatorPreferences
          '
          Me.ToolStripSeparatorPreferences.Name = "ToolStripSeparatorPreferences"
          Me.ToolStripSeparatorPreferences.Size = New System.Drawing.Size(228, 6)
          '
          'mnuEditPreferences
          '
          Me.mnuEditPreferences.Name = "mnuEditPreferences"
          Me.mnuEditPreferences.Size = New System.Drawing.Size(231, 22)
          Me.mnuEditPreferences.Text = "Preferences..."
          '
          'mnuSync
          '
          Me.mnuSync.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSyncAdjustTimes, Me.ToolStripSeparator9, Me.mnuSyncSetOffset})
          Me.mnuSync.Name = "mnuSync"
          Me.mnuSync.Size = New System.Drawing.Size(104, 22)
          Me.mnuSync.Text = "Synchronization"
          '
          'mnuSyncAdjustTimes
          '
          Me.mnuSyncAdjustTimes.Name = "mnuSyncAdjustTimes"
          Me.mnuSyncAdjustTimes.Size = New System.Drawing.Size(169, 22)
          Me.mnuSyncAdjustTimes.Text = "Adjust All Times..."
          '
          'ToolStripSeparator9
          '
          Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
          Me.ToolStripSeparator9.Size = New System.Drawing.Size(166, 6)
          '
          'mnuSyncSetOffset
          '
          Me.mnuSyncSetOffset.Name = "mnuSyncSetOffset"
          Me.mnuSyncSetOffset.Size = New System.Drawing.Size(169, 22)
          Me.mnuSyncSetOffset.Text = "Set Offset Value..."
          '
          'ToolStripMenuItem1
          '
          Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator6, Me.mnuOnlineGenerate, Me.mnuOnlineSubtitle})
          Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
          Me.ToolStripMenuItem1.Size = New System.Drawing.Size(54, 22)
          Me.ToolStripMenuItem1.Text = "Online"
          '
          'ToolStripSeparator6
          '
          Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
          Me.ToolStripSeparator6.Size = New System.Drawing.Size(190, 6)
          '
          'mnuOnlineGenerate
          '
          Me.mnuOnlineGenerate.Name = "mnuOnlineGenerate"
          Me.mnuOnlineGenerate.Size = New System.Drawing.Size(193, 22)
          Me.mnuOnlineGenerate.Text = "Generate Lyrics with AI"
          '
          'mnuOnlineSubtitle
          '
          Me.mnuOnlineSubtitle.Name = "mnuOnlineSubtitle"
          Me.mnuOnlineSubtitle.Size = New System.Drawing.Size(193, 22)
          Me.mnuOnlineSubtitle.Text = "Subtitle Edit"
          '
          'mnuLanguage
          '
          Me.mnuLanguage.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuLanguageEng, Me.mnuLanguageHeb})
          Me.mnuLanguage.Name = "mnuLanguage"
          Me.mnuLanguage.Size = New System.Drawing.Size(71, 22)
          Me.mnuLanguage.Text = "Language"
          '
          'mnuLanguageEng
          '
          Me.mnuLanguageEng.Checked = True
          Me.mnuLanguageEng.CheckState = System.Windows.Forms.CheckState.Checked
          Me.mnuLanguageEng.Name = "mnuLanguageEng"
          Me.mnuLanguageEng.Size = New System.Drawing.Size(143, 22)
          Me.mnuLanguageEng.Text = "English"
          '
          'mnuLanguageHeb
          '
          Me.mnuLanguageHeb.Name = "mnuLanguageHeb"
          Me.mnuLanguageHeb.Size = New System.Drawing.Size(143, 22)
          Me.mnuLanguageHeb.Text = "Right-to-Left"
          '
          'mnuWindow
          '
          Me.mnuWindow.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuWindowUnsync, Me.mnuWindowHistory})
          Me.mnuWindow.Name = "mnuWindow"
          Me.mnuWindow.Size = New System.Drawing.Size(63, 22)
          Me.mnuWindow.Text = "Window"
          '
          'mnuWindowUnsync
          '
          Me.mnuWindowUnsync.Name = "mnuWindowUnsync"
          Me.mnuWindowUnsync.Size = New System.Drawing.Size(223, 22)
          Me.mnuWindowUnsync.Text = "Show Unsynchronized Lyrics"
          '
          'mnuWindowHistory
          '
          Me.mnuWindowHistory.Name = "mnuWindowHistory"
          Me.mnuWindowHistory.Size = New System.Drawing.Size(223, 22)
          Me.mnuWindowHistory.Text = "Show History"
          '
          'mnuHelp
          '
          Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelpAbout})
          Me.mnuHelp.Name = "mnuHelp"
          Me.mnuHelp.Size = New System.Drawing.Size(44, 22)
          Me.mnuHelp.Text = "Help"
          '
          'mnuHelpAbout
          '
          Me.mnuHelpAbout.Name = "mnuHelpAbout"
          Me.mnuHelpAbout.Size = New System.Drawing.Size(107, 22)
          Me.mnuHelpAbout.Text = "About"
          '
          'StatusStrip1
          '
          Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
          Me.StatusStrip1.Location = New System.Drawing.Point(0, 781)
          Me.StatusStrip1.Name = "StatusStrip1"
          Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 16, 0)
          Me.StatusStrip1.Size = New System.Drawing.Size(1499, 22)
          Me.StatusStrip1.TabIndex = 2
          Me.StatusStrip1.Text = "StatusStrip1"
          '
          'pnlBottom
          '
          Me.pnlBottom.Controls.Add(Me.SplitContainer2)
          Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
          Me.pnlBottom.Location = New System.Drawing.Point(0, 591)
          Me.pnlBottom.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.pnlBottom.Name = "pnlBottom"
          Me.pnlBottom.Size = New System.Drawing.Size(1499, 190)
          Me.pnlBottom.TabIndex = 3
          '
          'SplitContainer2
          '
          Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
          Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
          Me.SplitContainer2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.SplitContainer2.Name = "SplitContainer2"
          '
          'SplitContainer2.Panel1
          '
          Me.SplitContainer2.Panel1.Controls.Add(Me.ultraTabs1)
          '
          'SplitContainer2.Panel2
          '
          Me.SplitContainer2.Panel2.Controls.Add(Me.ultraTabs2)
          Me.SplitContainer2.Size = New System.Drawing.Size(1499, 190)
          Me.SplitContainer2.SplitterDistance = 423
          Me.SplitContainer2.SplitterWidth = 5
          Me.SplitContainer2.TabIndex = 2
          '
          'ultraTabs1
          '
          Me.ultraTabs1.Controls.Add(Me.UltraTabSharedControlsPage1)
          Me.ultraTabs1.Controls.Add(Me.UltraTabPageControl1)
          Me.ultraTabs1.Dock = System.Windows.Forms.DockStyle.Fill
          Me.ultraTabs1.Location = New System.Drawing.Point(0, 0)
          Me.ultraTabs1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.ultraTabs1.Name = "ultraTabs1"
          Me.ultraTabs1.SharedControlsPage = Me.UltraTabSharedControlsPage1
          Me.ultraTabs1.Size = New System.Drawing.Size(423, 190)
          Me.ultraTabs1.TabIndex = 3
          UltraTab1.TabPage = Me.UltraTabPageControl1
          UltraTab1.Text = "History"
          Me.ultraTabs1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1})
          Me.ultraTabs1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[True]
          Me.ultraTabs1.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.VisualStudio2005
          '
          'UltraTabSharedControlsPage1
          '
          Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
          Me.UltraTabSharedControlsPage1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
          Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(419, 161)
          '
          'ultraTabs2
          '
          Me.ultraTabs2.Controls.Add(Me.UltraTabSharedControlsPage2)
          Me.ultraTabs2.Controls.Add(Me.UltraTabPageControl2)
          Me.ultraTabs2.Dock = System.Windows.Forms.DockStyle.Fill
          Me.ultraTabs2.Location = New System.Drawing.Point(0, 0)
          Me.ultraTabs2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.ultraTabs2.Name = "ultraTabs2"
          Me.ultraTabs2.SharedControlsPage = Me.UltraTabSharedControlsPage2
          Me.ultraTabs2.Size = New System.Drawing.Size(1071, 190)
          Me.ultraTabs2.TabIndex = 32
          UltraTab2.TabPage = Me.UltraTabPageControl2
          UltraTab2.Text = "Media"
          Me.ultraTabs2.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab2})
          Me.ultraTabs2.UseOsThemes = Infragistics.Win.DefaultableBoolean.[True]
          Me.ultraTabs2.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.VisualStudio2005
          '
          'UltraTabSharedControlsPage2
          '
          Me.UltraTabSharedControlsPage2.Location = New System.Drawing.Point(-10000, -10000)
          Me.UltraTabSharedControlsPage2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.UltraTabSharedControlsPage2.Name = "UltraTabSharedControlsPage2"
          Me.UltraTabSharedControlsPage2.Size = New System.Drawing.Size(1067, 161)
          '
          'SplitContainer1
          '
          Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
          Me.SplitContainer1.Location = New System.Drawing.Point(0, 24)
          Me.SplitContainer1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.SplitContainer1.Name = "SplitContainer1"
          '
          'SplitContainer1.Panel1
          '
          Me.SplitContainer1.Panel1.Controls.Add(Me.ultraTabs3)
          '
          'SplitContainer1.Panel2
          '
          Me.SplitContainer1.Panel2.Controls.Add(Me.ultraTabs4)
          Me.SplitContainer1.Size = New System.Drawing.Size(1499, 567)
          Me.SplitContainer1.SplitterDistance = 423
          Me.SplitContainer1.SplitterWidth = 5
          Me.SplitContainer1.TabIndex = 4
          '
          'ultraTabs3
          '
          Me.ultraTabs3.Controls.Add(Me.UltraTabSharedControlsPage3)
          Me.ultraTabs3.Controls.Add(Me.UltraTabPageControl3)
          Me.ultraTabs3.Controls.Add(Me.UltraTabPageControl4)
          Me.ultraTabs3.Dock = System.Windows.Forms.DockStyle.Fill
          Me.ultraTabs3.Location = New System.Drawing.Point(0, 0)
          Me.ultraTabs3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.ultraTabs3.Name = "ultraTabs3"
          Me.ultraTabs3.SharedControlsPage = Me.UltraTabSharedControlsPage3
          Me.ultraTabs3.Size = New System.Drawing.Size(423, 567)
          Me.ultraTabs3.TabIndex = 20
          Me.ultraTabs3.TabLayoutStyle = Infragistics.Win.UltraWinTabs.TabLayoutStyle.SingleRowJustified
          UltraTab3.TabPage = Me.UltraTabPageControl3
          UltraTab3.Text = "Unsync Lyrics"
          UltraTab4.TabPage = Me.UltraTabPageControl4
          UltraTab4.Text = "Formatted Lines"
          Me.ultraTabs3.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab3, UltraTab4})
          Me.ultraTabs3.TabsPerRow = 2
          Me.ultraTabs3.UseOsThemes = Infragistics.Win.DefaultableBoolean.[True]
          Me.ultraTabs3.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.VisualStudio2005
          '
          'UltraTabSharedControlsPage3
          '
          Me.UltraTabSharedControlsPage3.Location = New System.Drawing.Point(-10000, -10000)
          Me.UltraTabSharedControlsPage3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.UltraTabSharedControlsPage3.Name = "UltraTabSharedControlsPage3"
          Me.UltraTabSharedControlsPage3.Size = New System.Drawing.Size(419, 538)
          '
          'ultraTabs4
          '
          Me.ultraTabs4.Controls.Add(Me.UltraTabSharedControlsPage4)
          Me.ultraTabs4.Controls.Add(Me.UltraTabPageControl5)
          Me.ultraTabs4.Controls.Add(Me.UltraTabPageControl6)
          Me.ultraTabs4.Dock = System.Windows.Forms.DockStyle.Fill
          Me.ultraTabs4.Location = New System.Drawing.Point(0, 0)
          Me.ultraTabs4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.ultraTabs4.Name = "ultraTabs4"
          Me.ultraTabs4.SharedControlsPage = Me.UltraTabSharedControlsPage4
          Me.ultraTabs4.Size = New System.Drawing.Size(1071, 567)
          Me.ultraTabs4.TabIndex = 0
          UltraTab5.TabPage = Me.UltraTabPageControl5
          UltraTab5.Text = "Lyrics - LRC"
          UltraTab6.TabPage = Me.UltraTabPageControl6
          UltraTab6.Text = "Properties"
          Me.ultraTabs4.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab5, UltraTab6})
          Me.ultraTabs4.UseOsThemes = Infragistics.Win.DefaultableBoolean.[True]
          Me.ultraTabs4.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.VisualStudio2005
          '
          'UltraTabSharedControlsPage4
          '
          Me.UltraTabSharedControlsPage4.Location = New System.Drawing.Point(-10000, -10000)
          Me.UltraTabSharedControlsPage4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.UltraTabSharedControlsPage4.Name = "UltraTabSharedControlsPage4"
          Me.UltraTabSharedControlsPage4.Size = New System.Drawing.Size(1067, 538)
          '
          'frmMain
          '
          Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
          Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
          Me.ClientSize = New System.Drawing.Size(1499, 803)
          Me.Controls.Add(Me.SplitContainer1)
          Me.Controls.Add(Me.pnlBottom)
          Me.Controls.Add(Me.MenuStrip1)
          Me.Controls.Add(Me.StatusStrip1)
          Me.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
          Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
          Me.MainMenuStrip = Me.MenuStrip1
          Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
          Me.MinimumSize = New System.Drawing.Size(1024, 800)
          Me.Name = "frmMain"
          Me.Text = "LrcSync"
          Me.UltraTabPageControl1.ResumeLayout(False)
          Me.UltraTabPageControl1.PerformLayout()
          Me.ToolStrip2.ResumeLayout(False)
          Me.ToolStrip2.PerformLayout()
          Me.UltraTabPageControl2.ResumeLayout(False)
          Me.pnlMediaGraph.ResumeLayout(False)
          Me.pnlMediaGraph.PerformLayout()
          CType(Me.picGraph, System.ComponentModel.ISupportInitialize).EndInit()
          CType(Me.trackProgress, System.ComponentModel.ISupportInitialize).EndInit()
          Me.UltraTabPageControl3.ResumeLayout(False)
          Me.UltraTabPageControl3.PerformLayout()
          Me.ToolStrip1.ResumeLayout(False)
          Me.ToolStrip1.PerformLayout()
          Me.UltraTabPageControl4.ResumeLayout(False)
          Me.UltraTabPageControl4.PerformLayout()
          CType(Me.iGridLines, System.ComponentModel.ISupportInitialize).EndInit()
          Me.ToolStrip3.ResumeLayout(False)
          Me.ToolStrip3.PerformLayout()
          Me.UltraTabPageControl6.ResumeLayout(False)
          Me.UltraTabPageControl6.PerformLayout()
          Me.UltraTabPageControl5.ResumeLayout(False)
          CType(Me.iGridLyrics, System.ComponentModel.ISupportInitialize).EndInit()
          Me.cmLyrics.ResumeLayout(False)
          Me.pnlLyricsTopRibbon.ResumeLayout(False)
          Me.pnlLyricsTopRibbon.PerformLayout()
          Me.pnlLyricsCommands.ResumeLayout(False)
          Me.pnlInput.ResumeLayout(False)
          Me.pnlInput.PerformLayout()
          Me.pnlLyricsEdit.ResumeLayout(False)
          Me.pnlMediaControls.ResumeLayout(False)
          Me.pnlMediaControls.PerformLayout()
          Me.pnlLyricPreview.ResumeLayout(False)
          Me.pnlLyricPreview.PerformLayout()
          Me.MenuStrip1.ResumeLayout(False)
          Me.MenuStrip1.PerformLayout()
          Me.pnlBottom.ResumeLayout(False)
          Me.SplitContainer2.Panel1.ResumeLayout(False)
          Me.SplitContainer2.Panel2.ResumeLayout(False)
          CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
          Me.SplitContainer2.ResumeLayout(False)
          CType(Me.ultraTabs1, System.ComponentModel.ISupportInitialize).EndInit()
          Me.ultraTabs1.ResumeLayout(False)
          CType(Me.ultraTabs2, System.ComponentModel.ISupportInitialize).EndInit()
          Me.ultraTabs2.ResumeLayout(False)
          Me.SplitContainer1.Panel1.ResumeLayout(False)
          Me.SplitContainer1.Panel2.ResumeLayout(False)
          CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
          Me.SplitContainer1.ResumeLayout(False)
          CType(Me.ultraTabs3, System.ComponentModel.ISupportInitialize).EndInit()
          Me.ultraTabs3.ResumeLayout(False)
          CType(Me.ultraTabs4, System.ComponentModel.ISupportInitialize).EndInit()
          Me.ultraTabs4.ResumeLayout(False)
          Me.ResumeLayout(False)
          Me.PerformLayout()

     End Sub

End Class
