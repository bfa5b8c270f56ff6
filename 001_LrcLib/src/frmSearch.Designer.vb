<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSearch
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSearch))
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.txtTitle = New System.Windows.Forms.TextBox()
        Me.lblArtist = New System.Windows.Forms.Label()
        Me.txtArtist = New System.Windows.Forms.TextBox()
        Me.lblAlbum = New System.Windows.Forms.Label()
        Me.txtAlbum = New System.Windows.Forms.TextBox()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.dgvResults = New System.Windows.Forms.DataGridView()
        Me.colTitle = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colArtist = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAlbum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDuration = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.lnkWebInterface = New System.Windows.Forms.LinkLabel()
        Me.pnlSearch = New System.Windows.Forms.Panel()
        Me.tblSearch = New System.Windows.Forms.TableLayoutPanel()
        Me.splitMain = New System.Windows.Forms.SplitContainer()
        Me.pnlPreview = New System.Windows.Forms.Panel()
        Me.txtLyricsPreview = New System.Windows.Forms.RichTextBox()
        Me.txtMetaPreview = New System.Windows.Forms.TextBox()
        Me.lblPreviewHeader = New System.Windows.Forms.Label()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        CType(Me.dgvResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSearch.SuspendLayout()
        Me.tblSearch.SuspendLayout()
        CType(Me.splitMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitMain.Panel1.SuspendLayout()
        Me.splitMain.Panel2.SuspendLayout()
        Me.splitMain.SuspendLayout()
        Me.pnlPreview.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTitle.AutoSize = True
        Me.lblTitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.lblTitle.Location = New System.Drawing.Point(6, 10)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(6, 6, 3, 6)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(35, 17)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Title:"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTitle
        '
        Me.txtTitle.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(38, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.txtTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTitle.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.txtTitle.Location = New System.Drawing.Point(47, 6)
        Me.txtTitle.Margin = New System.Windows.Forms.Padding(3, 6, 8, 6)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(247, 25)
        Me.txtTitle.TabIndex = 1
        '
        'lblArtist
        '
        Me.lblArtist.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblArtist.AutoSize = True
        Me.lblArtist.ForeColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.lblArtist.Location = New System.Drawing.Point(308, 10)
        Me.lblArtist.Margin = New System.Windows.Forms.Padding(6, 6, 3, 6)
        Me.lblArtist.Name = "lblArtist"
        Me.lblArtist.Size = New System.Drawing.Size(41, 17)
        Me.lblArtist.TabIndex = 2
        Me.lblArtist.Text = "Artist:"
        Me.lblArtist.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtArtist
        '
        Me.txtArtist.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArtist.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(38, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.txtArtist.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtArtist.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.txtArtist.Location = New System.Drawing.Point(355, 6)
        Me.txtArtist.Margin = New System.Windows.Forms.Padding(3, 6, 8, 6)
        Me.txtArtist.Name = "txtArtist"
        Me.txtArtist.Size = New System.Drawing.Size(247, 25)
        Me.txtArtist.TabIndex = 3
        '
        'lblAlbum
        '
        Me.lblAlbum.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAlbum.AutoSize = True
        Me.lblAlbum.ForeColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.lblAlbum.Location = New System.Drawing.Point(616, 10)
        Me.lblAlbum.Margin = New System.Windows.Forms.Padding(6, 6, 3, 6)
        Me.lblAlbum.Name = "lblAlbum"
        Me.lblAlbum.Size = New System.Drawing.Size(48, 17)
        Me.lblAlbum.TabIndex = 4
        Me.lblAlbum.Text = "Album:"
        Me.lblAlbum.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtAlbum
        '
        Me.txtAlbum.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAlbum.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(38, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.txtAlbum.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAlbum.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.txtAlbum.Location = New System.Drawing.Point(670, 6)
        Me.txtAlbum.Margin = New System.Windows.Forms.Padding(3, 6, 8, 6)
        Me.txtAlbum.Name = "txtAlbum"
        Me.txtAlbum.Size = New System.Drawing.Size(248, 25)
        Me.txtAlbum.TabIndex = 5
        '
        'btnSearch
        '
        Me.btnSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearch.AutoSize = True
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(134, Byte), Integer), CType(CType(54, Byte), Integer))
        Me.btnSearch.FlatAppearance.BorderSize = 0
        Me.btnSearch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSearch.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(929, 4)
        Me.btnSearch.Margin = New System.Windows.Forms.Padding(3, 4, 10, 4)
        Me.btnSearch.MinimumSize = New System.Drawing.Size(90, 28)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(162, 30)
        Me.btnSearch.TabIndex = 6
        Me.btnSearch.Text = "Search"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'dgvResults
        '
        Me.dgvResults.AllowUserToAddRows = False
        Me.dgvResults.AllowUserToDeleteRows = False
        Me.dgvResults.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(18, Byte), Integer), CType(CType(22, Byte), Integer), CType(CType(28, Byte), Integer))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(217, Byte), Integer))
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(134, Byte), Integer), CType(CType(54, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.White
        Me.dgvResults.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvResults.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(13, Byte), Integer), CType(CType(17, Byte), Integer), CType(CType(23, Byte), Integer))
        Me.dgvResults.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvResults.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgvResults.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(27, Byte), Integer), CType(CType(34, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(217, Byte), Integer))
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(27, Byte), Integer), CType(CType(34, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.dgvResults.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvResults.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvResults.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colTitle, Me.colArtist, Me.colAlbum, Me.colDuration, Me.colType})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(13, Byte), Integer), CType(CType(17, Byte), Integer), CType(CType(23, Byte), Integer))
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(217, Byte), Integer))
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(134, Byte), Integer), CType(CType(54, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvResults.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvResults.EnableHeadersVisualStyles = False
        Me.dgvResults.GridColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(42, Byte), Integer))
        Me.dgvResults.Location = New System.Drawing.Point(0, 0)
        Me.dgvResults.MultiSelect = False
        Me.dgvResults.Name = "dgvResults"
        Me.dgvResults.ReadOnly = True
        Me.dgvResults.RowHeadersVisible = False
        Me.dgvResults.RowTemplate.Height = 32
        Me.dgvResults.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvResults.Size = New System.Drawing.Size(714, 644)
        Me.dgvResults.TabIndex = 7
        '
        'colTitle
        '
        Me.colTitle.HeaderText = "Title"
        Me.colTitle.Name = "colTitle"
        Me.colTitle.ReadOnly = True
        Me.colTitle.Width = 200
        '
        'colArtist
        '
        Me.colArtist.HeaderText = "Artist"
        Me.colArtist.Name = "colArtist"
        Me.colArtist.ReadOnly = True
        Me.colArtist.Width = 160
        '
        'colAlbum
        '
        Me.colAlbum.HeaderText = "Album"
        Me.colAlbum.Name = "colAlbum"
        Me.colAlbum.ReadOnly = True
        Me.colAlbum.Width = 160
        '
        'colDuration
        '
        Me.colDuration.HeaderText = "Duration"
        Me.colDuration.Name = "colDuration"
        Me.colDuration.ReadOnly = True
        Me.colDuration.Width = 75
        '
        'colType
        '
        Me.colType.HeaderText = "Type"
        Me.colType.Name = "colType"
        Me.colType.ReadOnly = True
        Me.colType.Width = 80
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.ForeColor = System.Drawing.Color.FromArgb(CType(CType(139, Byte), Integer), CType(CType(148, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.lblStatus.Location = New System.Drawing.Point(12, 17)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(221, 17)
        Me.lblStatus.TabIndex = 8
        Me.lblStatus.Text = "Enter search criteria and click Search"
        '
        'btnApply
        '
        Me.btnApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnApply.AutoSize = True
        Me.btnApply.BackColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(134, Byte), Integer), CType(CType(54, Byte), Integer))
        Me.btnApply.Enabled = False
        Me.btnApply.FlatAppearance.BorderSize = 0
        Me.btnApply.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnApply.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnApply.ForeColor = System.Drawing.Color.White
        Me.btnApply.Location = New System.Drawing.Point(965, 8)
        Me.btnApply.Margin = New System.Windows.Forms.Padding(3, 4, 12, 4)
        Me.btnApply.MinimumSize = New System.Drawing.Size(130, 30)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Padding = New System.Windows.Forms.Padding(12, 2, 12, 2)
        Me.btnApply.Size = New System.Drawing.Size(131, 34)
        Me.btnApply.TabIndex = 9
        Me.btnApply.Text = "Apply Selected"
        Me.btnApply.UseVisualStyleBackColor = False
        '
        'lnkWebInterface
        '
        Me.lnkWebInterface.ActiveLinkColor = System.Drawing.Color.DeepSkyBlue
        Me.lnkWebInterface.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkWebInterface.AutoSize = True
        Me.lnkWebInterface.LinkArea = New System.Windows.Forms.LinkArea(0, 18)
        Me.lnkWebInterface.LinkColor = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lnkWebInterface.Location = New System.Drawing.Point(825, 17)
        Me.lnkWebInterface.Name = "lnkWebInterface"
        Me.lnkWebInterface.Size = New System.Drawing.Size(124, 17)
        Me.lnkWebInterface.TabIndex = 10
        Me.lnkWebInterface.TabStop = True
        Me.lnkWebInterface.Text = "Open Web Interface"
        '
        'pnlSearch
        '
        Me.pnlSearch.AutoSize = True
        Me.pnlSearch.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(27, Byte), Integer), CType(CType(34, Byte), Integer))
        Me.pnlSearch.Controls.Add(Me.tblSearch)
        Me.pnlSearch.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSearch.Location = New System.Drawing.Point(0, 0)
        Me.pnlSearch.MinimumSize = New System.Drawing.Size(0, 50)
        Me.pnlSearch.Name = "pnlSearch"
        Me.pnlSearch.Padding = New System.Windows.Forms.Padding(4, 8, 4, 8)
        Me.pnlSearch.Size = New System.Drawing.Size(1109, 54)
        Me.pnlSearch.TabIndex = 10
        '
        'tblSearch
        '
        Me.tblSearch.AutoSize = True
        Me.tblSearch.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tblSearch.BackColor = System.Drawing.Color.Transparent
        Me.tblSearch.ColumnCount = 7
        Me.tblSearch.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblSearch.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33!))
        Me.tblSearch.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblSearch.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33!))
        Me.tblSearch.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblSearch.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.34!))
        Me.tblSearch.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblSearch.Controls.Add(Me.lblTitle, 0, 0)
        Me.tblSearch.Controls.Add(Me.txtTitle, 1, 0)
        Me.tblSearch.Controls.Add(Me.lblArtist, 2, 0)
        Me.tblSearch.Controls.Add(Me.txtArtist, 3, 0)
        Me.tblSearch.Controls.Add(Me.lblAlbum, 4, 0)
        Me.tblSearch.Controls.Add(Me.txtAlbum, 5, 0)
        Me.tblSearch.Controls.Add(Me.btnSearch, 6, 0)
        Me.tblSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblSearch.Location = New System.Drawing.Point(4, 8)
        Me.tblSearch.Name = "tblSearch"
        Me.tblSearch.RowCount = 1
        Me.tblSearch.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblSearch.Size = New System.Drawing.Size(1101, 38)
        Me.tblSearch.TabIndex = 0
        '
        'splitMain
        '
        Me.splitMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(42, Byte), Integer))
        Me.splitMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.splitMain.Location = New System.Drawing.Point(0, 54)
        Me.splitMain.Name = "splitMain"
        '
        'splitMain.Panel1
        '
        Me.splitMain.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(13, Byte), Integer), CType(CType(17, Byte), Integer), CType(CType(23, Byte), Integer))
        Me.splitMain.Panel1.Controls.Add(Me.dgvResults)
        '
        'splitMain.Panel2
        '
        Me.splitMain.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(13, Byte), Integer), CType(CType(17, Byte), Integer), CType(CType(23, Byte), Integer))
        Me.splitMain.Panel2.Controls.Add(Me.pnlPreview)
        Me.splitMain.Size = New System.Drawing.Size(1109, 644)
        Me.splitMain.SplitterDistance = 714
        Me.splitMain.SplitterWidth = 5
        Me.splitMain.TabIndex = 15
        '
        'pnlPreview
        '
        Me.pnlPreview.BackColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(27, Byte), Integer), CType(CType(34, Byte), Integer))
        Me.pnlPreview.Controls.Add(Me.txtLyricsPreview)
        Me.pnlPreview.Controls.Add(Me.txtMetaPreview)
        Me.pnlPreview.Controls.Add(Me.lblPreviewHeader)
        Me.pnlPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPreview.Location = New System.Drawing.Point(0, 0)
        Me.pnlPreview.Name = "pnlPreview"
        Me.pnlPreview.Padding = New System.Windows.Forms.Padding(10, 8, 10, 8)
        Me.pnlPreview.Size = New System.Drawing.Size(390, 644)
        Me.pnlPreview.TabIndex = 0
        '
        'txtLyricsPreview
        '
        Me.txtLyricsPreview.BackColor = System.Drawing.Color.FromArgb(CType(CType(13, Byte), Integer), CType(CType(17, Byte), Integer), CType(CType(23, Byte), Integer))
        Me.txtLyricsPreview.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtLyricsPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtLyricsPreview.Font = New System.Drawing.Font("Consolas", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLyricsPreview.ForeColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.txtLyricsPreview.Location = New System.Drawing.Point(10, 156)
        Me.txtLyricsPreview.Name = "txtLyricsPreview"
        Me.txtLyricsPreview.ReadOnly = True
        Me.txtLyricsPreview.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtLyricsPreview.Size = New System.Drawing.Size(370, 480)
        Me.txtLyricsPreview.TabIndex = 2
        Me.txtLyricsPreview.Text = ""
        '
        'txtMetaPreview
        '
        Me.txtMetaPreview.BackColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(27, Byte), Integer), CType(CType(34, Byte), Integer))
        Me.txtMetaPreview.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtMetaPreview.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtMetaPreview.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMetaPreview.ForeColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.txtMetaPreview.Location = New System.Drawing.Point(10, 36)
        Me.txtMetaPreview.Multiline = True
        Me.txtMetaPreview.Name = "txtMetaPreview"
        Me.txtMetaPreview.ReadOnly = True
        Me.txtMetaPreview.Size = New System.Drawing.Size(370, 120)
        Me.txtMetaPreview.TabIndex = 1
        '
        'lblPreviewHeader
        '
        Me.lblPreviewHeader.AutoSize = True
        Me.lblPreviewHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblPreviewHeader.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPreviewHeader.ForeColor = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblPreviewHeader.Location = New System.Drawing.Point(10, 8)
        Me.lblPreviewHeader.Name = "lblPreviewHeader"
        Me.lblPreviewHeader.Padding = New System.Windows.Forms.Padding(0, 0, 0, 8)
        Me.lblPreviewHeader.Size = New System.Drawing.Size(63, 28)
        Me.lblPreviewHeader.TabIndex = 0
        Me.lblPreviewHeader.Text = "Preview"
        '
        'pnlBottom
        '
        Me.pnlBottom.AutoSize = True
        Me.pnlBottom.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlBottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(27, Byte), Integer), CType(CType(34, Byte), Integer))
        Me.pnlBottom.Controls.Add(Me.lblStatus)
        Me.pnlBottom.Controls.Add(Me.lnkWebInterface)
        Me.pnlBottom.Controls.Add(Me.btnApply)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 698)
        Me.pnlBottom.MinimumSize = New System.Drawing.Size(0, 48)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Padding = New System.Windows.Forms.Padding(8)
        Me.pnlBottom.Size = New System.Drawing.Size(1109, 54)
        Me.pnlBottom.TabIndex = 16
        '
        'frmSearch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(13, Byte), Integer), CType(CType(17, Byte), Integer), CType(CType(23, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1109, 752)
        Me.Controls.Add(Me.splitMain)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlSearch)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(900, 600)
        Me.Name = "frmSearch"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Search LrcLib.Net for LRC data"
        CType(Me.dgvResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSearch.ResumeLayout(False)
        Me.pnlSearch.PerformLayout()
        Me.tblSearch.ResumeLayout(False)
        Me.tblSearch.PerformLayout()
        Me.splitMain.Panel1.ResumeLayout(False)
        Me.splitMain.Panel2.ResumeLayout(False)
        CType(Me.splitMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitMain.ResumeLayout(False)
        Me.pnlPreview.ResumeLayout(False)
        Me.pnlPreview.PerformLayout()
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlBottom.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblTitle As Label
    Friend WithEvents txtTitle As TextBox
    Friend WithEvents lblArtist As Label
    Friend WithEvents txtArtist As TextBox
    Friend WithEvents lblAlbum As Label
    Friend WithEvents txtAlbum As TextBox
    Friend WithEvents btnSearch As Button
    Friend WithEvents dgvResults As DataGridView
    Friend WithEvents colTitle As DataGridViewTextBoxColumn
    Friend WithEvents colArtist As DataGridViewTextBoxColumn
    Friend WithEvents colAlbum As DataGridViewTextBoxColumn
    Friend WithEvents colDuration As DataGridViewTextBoxColumn
    Friend WithEvents colType As DataGridViewTextBoxColumn
    Friend WithEvents lblStatus As Label
    Friend WithEvents btnApply As Button
    Friend WithEvents lnkWebInterface As LinkLabel
    Friend WithEvents pnlSearch As Panel
    Friend WithEvents tblSearch As TableLayoutPanel
    Friend WithEvents splitMain As SplitContainer
    Friend WithEvents pnlPreview As Panel
    Friend WithEvents lblPreviewHeader As Label
    Friend WithEvents txtMetaPreview As TextBox
    Friend WithEvents txtLyricsPreview As RichTextBox
    Friend WithEvents pnlBottom As Panel
End Class
