<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExplore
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
        Me.components = New System.ComponentModel.Container()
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExplore))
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
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.pnlLeft = New System.Windows.Forms.Panel()
        Me.cmdHot2 = New Infragistics.Win.Misc.UltraButton()
        Me.cmdCold2 = New Infragistics.Win.Misc.UltraButton()
        Me.cmdHot = New Infragistics.Win.Misc.UltraButton()
        Me.cmdCold = New Infragistics.Win.Misc.UltraButton()
        Me.UltraButton1 = New Infragistics.Win.Misc.UltraButton()
        Me.cmdBrowse2 = New Infragistics.Win.Misc.UltraButton()
        Me.cmdBrowse1 = New Infragistics.Win.Misc.UltraButton()
        Me.cmdCancel = New Infragistics.Win.Misc.UltraButton()
        Me.IGrid1DefaultCellStyle = New TenTec.Windows.iGridLib.iGCellStyle()
        Me.IGrid1DefaultColHdrStyle = New TenTec.Windows.iGridLib.iGColHdrStyle()
        Me.ImageList32 = New System.Windows.Forms.ImageList(Me.components)
        Me.IGrid1RowTextColCellStyle = New TenTec.Windows.iGridLib.iGCellStyle()
        Me.lblSelected = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.pnlLeft2 = New System.Windows.Forms.Panel()
        Me.lblBrowseHeader = New System.Windows.Forms.Label()
        Me.lblRecentFilesHeader = New System.Windows.Forms.Label()
        Me.lblFolderHeader = New System.Windows.Forms.Label()
        Me.cmdRecentFolder5 = New Infragistics.Win.Misc.UltraButton()
        Me.cmdRecentFolder4 = New Infragistics.Win.Misc.UltraButton()
        Me.cmdRecentFolder3 = New Infragistics.Win.Misc.UltraButton()
        Me.cmdRecentFolder2 = New Infragistics.Win.Misc.UltraButton()
        Me.cmdRecentFolder1 = New Infragistics.Win.Misc.UltraButton()
        Me.cmdBrowseFolder = New Infragistics.Win.Misc.UltraButton()
        Me.cmdRecentFiles = New Infragistics.Win.Misc.UltraButton()
        Me.lblTopTitle = New System.Windows.Forms.Label()
        Me.pnlFiles = New System.Windows.Forms.Panel()
        Me.panelFileGrid = New System.Windows.Forms.TableLayoutPanel()
        Me.iGridFiles = New TenTec.Windows.iGridLib.iGrid()
        Me.pnlFileFooter = New System.Windows.Forms.Panel()
        Me.pnlFilesTop = New System.Windows.Forms.Panel()
        Me.lblFilesHeader = New System.Windows.Forms.Label()
        Me.btClear = New System.Windows.Forms.Button()
        Me.lblSearch = New System.Windows.Forms.Label()
        Me.txtSearch = New System.Windows.Forms.TextBox()
        Me.panelPreviewLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlMp3Preview = New System.Windows.Forms.Panel()
        Me.panelMetaMp3Fill = New System.Windows.Forms.TableLayoutPanel()
        Me.txtMetaMp3 = New System.Windows.Forms.TextBox()
        Me.pnlMetaMp3Top = New System.Windows.Forms.Panel()
        Me.lblInfo3 = New System.Windows.Forms.Label()
        Me.pnlFileDetails = New System.Windows.Forms.Panel()
        Me.panelMetaFill = New System.Windows.Forms.TableLayoutPanel()
        Me.txtMeta = New System.Windows.Forms.TextBox()
        Me.panelLrcFill = New System.Windows.Forms.TableLayoutPanel()
        Me.txtLrcPreview = New System.Windows.Forms.RichTextBox()
        Me.pnlMetaTop = New System.Windows.Forms.Panel()
        Me.btOpen = New System.Windows.Forms.Button()
        Me.lblInfo1 = New System.Windows.Forms.Label()
        Me.pnlLeft.SuspendLayout()
        Me.pnlLeft2.SuspendLayout()
        Me.pnlFiles.SuspendLayout()
        Me.panelFileGrid.SuspendLayout()
        CType(Me.iGridFiles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFilesTop.SuspendLayout()
        Me.panelPreviewLayout.SuspendLayout()
        Me.pnlMp3Preview.SuspendLayout()
        Me.panelMetaMp3Fill.SuspendLayout()
        Me.pnlMetaMp3Top.SuspendLayout()
        Me.pnlFileDetails.SuspendLayout()
        Me.panelMetaFill.SuspendLayout()
        Me.panelLrcFill.SuspendLayout()
        Me.pnlMetaTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlLeft
        '
        Me.pnlLeft.BackColor = System.Drawing.Color.FromArgb(CType(CType(43, Byte), Integer), CType(CType(87, Byte), Integer), CType(CType(154, Byte), Integer))
        Me.pnlLeft.Controls.Add(Me.cmdHot2)
        Me.pnlLeft.Controls.Add(Me.cmdCold2)
        Me.pnlLeft.Controls.Add(Me.cmdHot)
        Me.pnlLeft.Controls.Add(Me.cmdCold)
        Me.pnlLeft.Controls.Add(Me.UltraButton1)
        Me.pnlLeft.Controls.Add(Me.cmdBrowse2)
        Me.pnlLeft.Controls.Add(Me.cmdBrowse1)
        Me.pnlLeft.Controls.Add(Me.cmdCancel)
        Me.pnlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLeft.Location = New System.Drawing.Point(0, 0)
        Me.pnlLeft.Name = "pnlLeft"
        Me.pnlLeft.Size = New System.Drawing.Size(163, 841)
        Me.pnlLeft.TabIndex = 0
        '
        'cmdHot2
        '
        Appearance1.BackColor = System.Drawing.Color.FromArgb(CType(CType(165, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(209, Byte), Integer))
        Appearance1.ForeColor = System.Drawing.Color.Black
        Me.cmdHot2.Appearance = Appearance1
        Me.cmdHot2.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Wp7FlatButton
        Me.cmdHot2.Location = New System.Drawing.Point(7, 775)
        Me.cmdHot2.Name = "cmdHot2"
        Me.cmdHot2.Size = New System.Drawing.Size(131, 36)
        Me.cmdHot2.TabIndex = 8
        Me.cmdHot2.Text = "Hot2"
        Me.cmdHot2.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        Me.cmdHot2.Visible = False
        '
        'cmdCold2
        '
        Appearance2.BackColor = System.Drawing.Color.White
        Appearance2.ForeColor = System.Drawing.Color.Black
        Me.cmdCold2.Appearance = Appearance2
        Me.cmdCold2.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Wp7FlatButton
        Me.cmdCold2.Location = New System.Drawing.Point(7, 723)
        Me.cmdCold2.Name = "cmdCold2"
        Me.cmdCold2.Size = New System.Drawing.Size(131, 45)
        Me.cmdCold2.TabIndex = 7
        Me.cmdCold2.Text = "Cold2"
        Me.cmdCold2.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        Me.cmdCold2.Visible = False
        '
        'cmdHot
        '
        Appearance3.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(80, Byte), Integer))
        Appearance3.ForeColor = System.Drawing.Color.White
        Me.cmdHot.Appearance = Appearance3
        Me.cmdHot.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Wp7FlatButton
        Me.cmdHot.Location = New System.Drawing.Point(3, 663)
        Me.cmdHot.Name = "cmdHot"
        Me.cmdHot.Size = New System.Drawing.Size(141, 39)
        Me.cmdHot.TabIndex = 6
        Me.cmdHot.Text = "Hot"
        Me.cmdHot.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        Me.cmdHot.Visible = False
        '
        'cmdCold
        '
        Appearance4.BackColor = System.Drawing.Color.FromArgb(CType(CType(43, Byte), Integer), CType(CType(87, Byte), Integer), CType(CType(154, Byte), Integer))
        Appearance4.ForeColor = System.Drawing.Color.White
        Me.cmdCold.Appearance = Appearance4
        Me.cmdCold.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Wp7FlatButton
        Appearance5.BackColor = System.Drawing.Color.FromArgb(CType(CType(18, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(120, Byte), Integer))
        Me.cmdCold.HotTrackAppearance = Appearance5
        Me.cmdCold.Location = New System.Drawing.Point(3, 617)
        Me.cmdCold.Name = "cmdCold"
        Me.cmdCold.Size = New System.Drawing.Size(141, 39)
        Me.cmdCold.TabIndex = 5
        Me.cmdCold.Text = "Cold"
        Me.cmdCold.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        Me.cmdCold.Visible = False
        '
        'UltraButton1
        '
        Appearance6.BackColor = System.Drawing.Color.FromArgb(CType(CType(43, Byte), Integer), CType(CType(87, Byte), Integer), CType(CType(154, Byte), Integer))
        Appearance6.ForeColor = System.Drawing.Color.White
        Me.UltraButton1.Appearance = Appearance6
        Me.UltraButton1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Wp7FlatButton
        Me.UltraButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Appearance7.BackColor = System.Drawing.Color.FromArgb(CType(CType(18, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(120, Byte), Integer))
        Appearance7.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalUp
        Me.UltraButton1.HotTrackAppearance = Appearance7
        Me.UltraButton1.Location = New System.Drawing.Point(7, 540)
        Me.UltraButton1.Name = "UltraButton1"
        Me.UltraButton1.Size = New System.Drawing.Size(138, 59)
        Me.UltraButton1.TabIndex = 4
        Me.UltraButton1.Text = "Test"
        Me.UltraButton1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        Me.UltraButton1.Visible = False
        '
        'cmdBrowse2
        '
        Appearance8.BackColor = System.Drawing.Color.FromArgb(CType(CType(43, Byte), Integer), CType(CType(87, Byte), Integer), CType(CType(154, Byte), Integer))
        Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalUp
        Appearance8.ForeColor = System.Drawing.Color.White
        Me.cmdBrowse2.Appearance = Appearance8
        Me.cmdBrowse2.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Wp7FlatButton
        Appearance9.BackColor = System.Drawing.Color.FromArgb(CType(CType(18, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(120, Byte), Integer))
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalUp
        Me.cmdBrowse2.HotTrackAppearance = Appearance9
        Me.cmdBrowse2.Location = New System.Drawing.Point(2, 115)
        Me.cmdBrowse2.Name = "cmdBrowse2"
        Appearance10.BackColor = System.Drawing.Color.FromArgb(CType(CType(18, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(120, Byte), Integer))
        Me.cmdBrowse2.PressedAppearance = Appearance10
        Me.cmdBrowse2.Size = New System.Drawing.Size(159, 46)
        Me.cmdBrowse2.TabIndex = 3
        Me.cmdBrowse2.Text = "Browse audio files"
        Me.cmdBrowse2.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'cmdBrowse1
        '
        Appearance11.BackColor = System.Drawing.Color.FromArgb(CType(CType(43, Byte), Integer), CType(CType(87, Byte), Integer), CType(CType(154, Byte), Integer))
        Appearance11.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalUp
        Appearance11.ForeColor = System.Drawing.Color.White
        Me.cmdBrowse1.Appearance = Appearance11
        Me.cmdBrowse1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Wp7FlatButton
        Appearance12.BackColor = System.Drawing.Color.FromArgb(CType(CType(18, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(120, Byte), Integer))
        Appearance12.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalUp
        Me.cmdBrowse1.HotTrackAppearance = Appearance12
        Me.cmdBrowse1.Location = New System.Drawing.Point(2, 58)
        Me.cmdBrowse1.Name = "cmdBrowse1"
        Appearance13.BackColor = System.Drawing.Color.FromArgb(CType(CType(18, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(120, Byte), Integer))
        Me.cmdBrowse1.PressedAppearance = Appearance13
        Me.cmdBrowse1.Size = New System.Drawing.Size(159, 46)
        Me.cmdBrowse1.TabIndex = 2
        Me.cmdBrowse1.Text = "Open LRC files"
        Me.cmdBrowse1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'cmdCancel
        '
        Appearance14.BackColor = System.Drawing.Color.FromArgb(CType(CType(43, Byte), Integer), CType(CType(87, Byte), Integer), CType(CType(154, Byte), Integer))
        Appearance14.ForeColor = System.Drawing.Color.White
        Appearance14.Image = "Back.png"
        Me.cmdCancel.Appearance = Appearance14
        Me.cmdCancel.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Onenote2007MonthCalendarNSDayButton
        Appearance15.BackColor = System.Drawing.Color.FromArgb(CType(CType(18, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(120, Byte), Integer))
        Appearance15.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalUp
        Me.cmdCancel.HotTrackAppearance = Appearance15
        Me.cmdCancel.Location = New System.Drawing.Point(2, 2)
        Me.cmdCancel.Name = "cmdCancel"
        Appearance16.BackColor = System.Drawing.Color.FromArgb(CType(CType(43, Byte), Integer), CType(CType(87, Byte), Integer), CType(CType(154, Byte), Integer))
        Me.cmdCancel.PressedAppearance = Appearance16
        Me.cmdCancel.Size = New System.Drawing.Size(159, 46)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmdCancel.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'ImageList32
        '
        Me.ImageList32.ImageStream = CType(resources.GetObject("ImageList32.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList32.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList32.Images.SetKeyName(0, "File.png")
        Me.ImageList32.Images.SetKeyName(1, "File1.png")
        Me.ImageList32.Images.SetKeyName(2, "Music File.png")
        '
        'lblSelected
        '
        Me.lblSelected.AutoSize = True
        Me.lblSelected.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelected.Location = New System.Drawing.Point(26, 65)
        Me.lblSelected.Name = "lblSelected"
        Me.lblSelected.Size = New System.Drawing.Size(24, 20)
        Me.lblSelected.TabIndex = 14
        Me.lblSelected.Text = "---"
        Me.lblSelected.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'pnlLeft2
        '
        Me.pnlLeft2.Controls.Add(Me.lblBrowseHeader)
        Me.pnlLeft2.Controls.Add(Me.lblRecentFilesHeader)
        Me.pnlLeft2.Controls.Add(Me.lblFolderHeader)
        Me.pnlLeft2.Controls.Add(Me.cmdRecentFolder5)
        Me.pnlLeft2.Controls.Add(Me.cmdRecentFolder4)
        Me.pnlLeft2.Controls.Add(Me.cmdRecentFolder3)
        Me.pnlLeft2.Controls.Add(Me.cmdRecentFolder2)
        Me.pnlLeft2.Controls.Add(Me.cmdRecentFolder1)
        Me.pnlLeft2.Controls.Add(Me.cmdBrowseFolder)
        Me.pnlLeft2.Controls.Add(Me.cmdRecentFiles)
        Me.pnlLeft2.Controls.Add(Me.lblTopTitle)
        Me.pnlLeft2.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLeft2.Location = New System.Drawing.Point(163, 0)
        Me.pnlLeft2.Name = "pnlLeft2"
        Me.pnlLeft2.Size = New System.Drawing.Size(384, 841)
        Me.pnlLeft2.TabIndex = 19
        '
        'lblBrowseHeader
        '
        Me.lblBrowseHeader.BackColor = System.Drawing.Color.Gainsboro
        Me.lblBrowseHeader.Location = New System.Drawing.Point(27, 172)
        Me.lblBrowseHeader.Name = "lblBrowseHeader"
        Me.lblBrowseHeader.Size = New System.Drawing.Size(338, 31)
        Me.lblBrowseHeader.TabIndex = 29
        Me.lblBrowseHeader.Text = "Select a folder"
        Me.lblBrowseHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRecentFilesHeader
        '
        Me.lblRecentFilesHeader.BackColor = System.Drawing.Color.Gainsboro
        Me.lblRecentFilesHeader.Location = New System.Drawing.Point(27, 65)
        Me.lblRecentFilesHeader.Name = "lblRecentFilesHeader"
        Me.lblRecentFilesHeader.Size = New System.Drawing.Size(338, 31)
        Me.lblRecentFilesHeader.TabIndex = 28
        Me.lblRecentFilesHeader.Text = "Recent Files"
        Me.lblRecentFilesHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFolderHeader
        '
        Me.lblFolderHeader.BackColor = System.Drawing.Color.Gainsboro
        Me.lblFolderHeader.Location = New System.Drawing.Point(27, 279)
        Me.lblFolderHeader.Name = "lblFolderHeader"
        Me.lblFolderHeader.Size = New System.Drawing.Size(338, 31)
        Me.lblFolderHeader.TabIndex = 27
        Me.lblFolderHeader.Text = "Recent Folders"
        Me.lblFolderHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdRecentFolder5
        '
        Appearance17.BackColor = System.Drawing.Color.White
        Appearance17.ForeColor = System.Drawing.Color.Black
        Me.cmdRecentFolder5.Appearance = Appearance17
        Me.cmdRecentFolder5.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Wp7FlatButton
        Me.cmdRecentFolder5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance18.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(250, Byte), Integer))
        Appearance18.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalUp
        Me.cmdRecentFolder5.HotTrackAppearance = Appearance18
        Me.cmdRecentFolder5.Location = New System.Drawing.Point(27, 605)
        Me.cmdRecentFolder5.Name = "cmdRecentFolder5"
        Appearance19.BackColor = System.Drawing.Color.FromArgb(CType(CType(165, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(209, Byte), Integer))
        Appearance19.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalUp
        Me.cmdRecentFolder5.PressedAppearance = Appearance19
        Me.cmdRecentFolder5.Size = New System.Drawing.Size(338, 69)
        Me.cmdRecentFolder5.TabIndex = 26
        Me.cmdRecentFolder5.Text = "Recent Folder 5"
        Me.cmdRecentFolder5.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'cmdRecentFolder4
        '
        Appearance20.BackColor = System.Drawing.Color.White
        Appearance20.ForeColor = System.Drawing.Color.Black
        Me.cmdRecentFolder4.Appearance = Appearance20
        Me.cmdRecentFolder4.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Wp7FlatButton
        Me.cmdRecentFolder4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance21.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(250, Byte), Integer))
        Appearance21.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalUp
        Me.cmdRecentFolder4.HotTrackAppearance = Appearance21
        Me.cmdRecentFolder4.Location = New System.Drawing.Point(27, 532)
        Me.cmdRecentFolder4.Name = "cmdRecentFolder4"
        Appearance22.BackColor = System.Drawing.Color.FromArgb(CType(CType(165, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(209, Byte), Integer))
        Appearance22.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalUp
        Me.cmdRecentFolder4.PressedAppearance = Appearance22
        Me.cmdRecentFolder4.Size = New System.Drawing.Size(338, 69)
        Me.cmdRecentFolder4.TabIndex = 25
        Me.cmdRecentFolder4.Text = "Recent Folder 4"
        Me.cmdRecentFolder4.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'cmdRecentFolder3
        '
        Appearance23.BackColor = System.Drawing.Color.White
        Appearance23.ForeColor = System.Drawing.Color.Black
        Me.cmdRecentFolder3.Appearance = Appearance23
        Me.cmdRecentFolder3.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Wp7FlatButton
        Me.cmdRecentFolder3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance24.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(250, Byte), Integer))
        Appearance24.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalUp
        Me.cmdRecentFolder3.HotTrackAppearance = Appearance24
        Me.cmdRecentFolder3.Location = New System.Drawing.Point(27, 459)
        Me.cmdRecentFolder3.Name = "cmdRecentFolder3"
        Appearance25.BackColor = System.Drawing.Color.FromArgb(CType(CType(165, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(209, Byte), Integer))
        Appearance25.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalUp
        Me.cmdRecentFolder3.PressedAppearance = Appearance25
        Me.cmdRecentFolder3.Size = New System.Drawing.Size(338, 69)
        Me.cmdRecentFolder3.TabIndex = 24
        Me.cmdRecentFolder3.Text = "Recent Folder 3"
        Me.cmdRecentFolder3.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'cmdRecentFolder2
        '
        Appearance26.BackColor = System.Drawing.Color.White
        Appearance26.ForeColor = System.Drawing.Color.Black
        Me.cmdRecentFolder2.Appearance = Appearance26
        Me.cmdRecentFolder2.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Wp7FlatButton
        Me.cmdRecentFolder2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance27.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(250, Byte), Integer))
        Appearance27.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalUp
        Me.cmdRecentFolder2.HotTrackAppearance = Appearance27
        Me.cmdRecentFolder2.Location = New System.Drawing.Point(27, 387)
        Me.cmdRecentFolder2.Name = "cmdRecentFolder2"
        Appearance28.BackColor = System.Drawing.Color.FromArgb(CType(CType(165, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(209, Byte), Integer))
        Appearance28.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalUp
        Me.cmdRecentFolder2.PressedAppearance = Appearance28
        Me.cmdRecentFolder2.Size = New System.Drawing.Size(337, 69)
        Me.cmdRecentFolder2.TabIndex = 23
        Me.cmdRecentFolder2.Text = "Recent Folder 2"
        Me.cmdRecentFolder2.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'cmdRecentFolder1
        '
        Appearance29.BackColor = System.Drawing.Color.White
        Appearance29.ForeColor = System.Drawing.Color.Black
        Me.cmdRecentFolder1.Appearance = Appearance29
        Me.cmdRecentFolder1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Wp7FlatButton
        Me.cmdRecentFolder1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance30.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(250, Byte), Integer))
        Appearance30.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalUp
        Me.cmdRecentFolder1.HotTrackAppearance = Appearance30
        Me.cmdRecentFolder1.Location = New System.Drawing.Point(27, 314)
        Me.cmdRecentFolder1.Name = "cmdRecentFolder1"
        Appearance31.BackColor = System.Drawing.Color.FromArgb(CType(CType(165, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(209, Byte), Integer))
        Appearance31.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalUp
        Me.cmdRecentFolder1.PressedAppearance = Appearance31
        Me.cmdRecentFolder1.Size = New System.Drawing.Size(338, 69)
        Me.cmdRecentFolder1.TabIndex = 22
        Me.cmdRecentFolder1.Text = "Recent Folder 1"
        Me.cmdRecentFolder1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'cmdBrowseFolder
        '
        Appearance32.BackColor = System.Drawing.Color.White
        Appearance32.ForeColor = System.Drawing.Color.Black
        Me.cmdBrowseFolder.Appearance = Appearance32
        Me.cmdBrowseFolder.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Wp7FlatButton
        Me.cmdBrowseFolder.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance33.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(250, Byte), Integer))
        Appearance33.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalUp
        Me.cmdBrowseFolder.HotTrackAppearance = Appearance33
        Me.cmdBrowseFolder.Location = New System.Drawing.Point(27, 207)
        Me.cmdBrowseFolder.Name = "cmdBrowseFolder"
        Appearance34.BackColor = System.Drawing.Color.FromArgb(CType(CType(165, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(209, Byte), Integer))
        Appearance34.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalUp
        Me.cmdBrowseFolder.PressedAppearance = Appearance34
        Me.cmdBrowseFolder.Size = New System.Drawing.Size(338, 69)
        Me.cmdBrowseFolder.TabIndex = 21
        Me.cmdBrowseFolder.Text = "Browse"
        Me.cmdBrowseFolder.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'cmdRecentFiles
        '
        Appearance35.BackColor = System.Drawing.Color.White
        Appearance35.ForeColor = System.Drawing.Color.Black
        Me.cmdRecentFiles.Appearance = Appearance35
        Me.cmdRecentFiles.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Wp7FlatButton
        Me.cmdRecentFiles.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance36.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(250, Byte), Integer))
        Appearance36.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalUp
        Me.cmdRecentFiles.HotTrackAppearance = Appearance36
        Me.cmdRecentFiles.Location = New System.Drawing.Point(27, 99)
        Me.cmdRecentFiles.Name = "cmdRecentFiles"
        Appearance37.BackColor = System.Drawing.Color.FromArgb(CType(CType(165, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(209, Byte), Integer))
        Appearance37.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalUp
        Me.cmdRecentFiles.PressedAppearance = Appearance37
        Me.cmdRecentFiles.Size = New System.Drawing.Size(338, 69)
        Me.cmdRecentFiles.TabIndex = 20
        Me.cmdRecentFiles.Text = "Recent Files"
        Me.cmdRecentFiles.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'lblTopTitle
        '
        Me.lblTopTitle.AutoSize = True
        Me.lblTopTitle.Font = New System.Drawing.Font("Calibri Light", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTopTitle.Location = New System.Drawing.Point(22, 3)
        Me.lblTopTitle.Name = "lblTopTitle"
        Me.lblTopTitle.Size = New System.Drawing.Size(119, 39)
        Me.lblTopTitle.TabIndex = 19
        Me.lblTopTitle.Text = "TopTitle"
        '
        'pnlFiles
        '
        Me.pnlFiles.Controls.Add(Me.panelFileGrid)
        Me.pnlFiles.Controls.Add(Me.pnlFileFooter)
        Me.pnlFiles.Controls.Add(Me.pnlFilesTop)
        Me.pnlFiles.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlFiles.Location = New System.Drawing.Point(547, 0)
        Me.pnlFiles.Name = "pnlFiles"
        Me.pnlFiles.Size = New System.Drawing.Size(544, 841)
        Me.pnlFiles.TabIndex = 20
        '
        'panelFileGrid
        '
        Me.panelFileGrid.ColumnCount = 3
        Me.panelFileGrid.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 14.0!))
        Me.panelFileGrid.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panelFileGrid.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 14.0!))
        Me.panelFileGrid.Controls.Add(Me.iGridFiles, 1, 0)
        Me.panelFileGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelFileGrid.Location = New System.Drawing.Point(0, 188)
        Me.panelFileGrid.Name = "panelFileGrid"
        Me.panelFileGrid.RowCount = 1
        Me.panelFileGrid.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panelFileGrid.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 630.0!))
        Me.panelFileGrid.Size = New System.Drawing.Size(544, 630)
        Me.panelFileGrid.TabIndex = 22
        '
        'iGridFiles
        '
        Me.iGridFiles.BorderStyle = TenTec.Windows.iGridLib.iGBorderStyle.FixedSingle
        Me.iGridFiles.DefaultAutoGroupRow.Height = 24
        Me.iGridFiles.DefaultCol.CellStyle = Me.IGrid1DefaultCellStyle
        Me.iGridFiles.DefaultCol.ColHdrStyle = Me.IGrid1DefaultColHdrStyle
        Me.iGridFiles.DefaultRow.Height = 24
        Me.iGridFiles.DefaultRow.NormalCellHeight = 24
        Me.iGridFiles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.iGridFiles.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.iGridFiles.GridLines.Mode = TenTec.Windows.iGridLib.iGGridLinesMode.None
        Me.iGridFiles.Header.Height = 22
        Me.iGridFiles.ImageList = Me.ImageList32
        Me.iGridFiles.Location = New System.Drawing.Point(17, 3)
        Me.iGridFiles.Name = "iGridFiles"
        Me.iGridFiles.RowHeader.Width = 18
        Me.iGridFiles.Size = New System.Drawing.Size(510, 624)
        Me.iGridFiles.TabIndex = 21
        '
        'pnlFileFooter
        '
        Me.pnlFileFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFileFooter.Location = New System.Drawing.Point(0, 818)
        Me.pnlFileFooter.Name = "pnlFileFooter"
        Me.pnlFileFooter.Size = New System.Drawing.Size(544, 23)
        Me.pnlFileFooter.TabIndex = 23
        '
        'pnlFilesTop
        '
        Me.pnlFilesTop.Controls.Add(Me.lblFilesHeader)
        Me.pnlFilesTop.Controls.Add(Me.btClear)
        Me.pnlFilesTop.Controls.Add(Me.lblSearch)
        Me.pnlFilesTop.Controls.Add(Me.txtSearch)
        Me.pnlFilesTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFilesTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlFilesTop.Name = "pnlFilesTop"
        Me.pnlFilesTop.Size = New System.Drawing.Size(544, 188)
        Me.pnlFilesTop.TabIndex = 21
        '
        'lblFilesHeader
        '
        Me.lblFilesHeader.BackColor = System.Drawing.Color.Gainsboro
        Me.lblFilesHeader.Location = New System.Drawing.Point(7, 65)
        Me.lblFilesHeader.Name = "lblFilesHeader"
        Me.lblFilesHeader.Size = New System.Drawing.Size(491, 31)
        Me.lblFilesHeader.TabIndex = 24
        Me.lblFilesHeader.Text = "Files Header"
        Me.lblFilesHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btClear
        '
        Me.btClear.Location = New System.Drawing.Point(411, 121)
        Me.btClear.Name = "btClear"
        Me.btClear.Size = New System.Drawing.Size(87, 27)
        Me.btClear.TabIndex = 23
        Me.btClear.Text = "Clear"
        Me.btClear.UseVisualStyleBackColor = True
        '
        'lblSearch
        '
        Me.lblSearch.AutoSize = True
        Me.lblSearch.Location = New System.Drawing.Point(7, 130)
        Me.lblSearch.Name = "lblSearch"
        Me.lblSearch.Size = New System.Drawing.Size(42, 15)
        Me.lblSearch.TabIndex = 22
        Me.lblSearch.Text = "Search"
        '
        'txtSearch
        '
        Me.txtSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSearch.Location = New System.Drawing.Point(62, 121)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(341, 26)
        Me.txtSearch.TabIndex = 21
        '
        'panelPreviewLayout
        '
        Me.panelPreviewLayout.ColumnCount = 3
        Me.panelPreviewLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.panelPreviewLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panelPreviewLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.panelPreviewLayout.Controls.Add(Me.lblSelected, 1, 1)
        Me.panelPreviewLayout.Controls.Add(Me.pnlMp3Preview, 1, 3)
        Me.panelPreviewLayout.Controls.Add(Me.pnlFileDetails, 1, 2)
        Me.panelPreviewLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelPreviewLayout.Location = New System.Drawing.Point(1091, 0)
        Me.panelPreviewLayout.Name = "panelPreviewLayout"
        Me.panelPreviewLayout.RowCount = 5
        Me.panelPreviewLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
        Me.panelPreviewLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 46.0!))
        Me.panelPreviewLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.panelPreviewLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.panelPreviewLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.panelPreviewLayout.Size = New System.Drawing.Size(827, 841)
        Me.panelPreviewLayout.TabIndex = 21
        '
        'pnlMp3Preview
        '
        Me.pnlMp3Preview.Controls.Add(Me.panelMetaMp3Fill)
        Me.pnlMp3Preview.Controls.Add(Me.pnlMetaMp3Top)
        Me.pnlMp3Preview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMp3Preview.Location = New System.Drawing.Point(26, 644)
        Me.pnlMp3Preview.Name = "pnlMp3Preview"
        Me.pnlMp3Preview.Size = New System.Drawing.Size(775, 170)
        Me.pnlMp3Preview.TabIndex = 15
        '
        'panelMetaMp3Fill
        '
        Me.panelMetaMp3Fill.ColumnCount = 3
        Me.panelMetaMp3Fill.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.panelMetaMp3Fill.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panelMetaMp3Fill.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.panelMetaMp3Fill.Controls.Add(Me.txtMetaMp3, 1, 1)
        Me.panelMetaMp3Fill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelMetaMp3Fill.Location = New System.Drawing.Point(0, 44)
        Me.panelMetaMp3Fill.Name = "panelMetaMp3Fill"
        Me.panelMetaMp3Fill.RowCount = 3
        Me.panelMetaMp3Fill.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.panelMetaMp3Fill.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panelMetaMp3Fill.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.panelMetaMp3Fill.Size = New System.Drawing.Size(775, 126)
        Me.panelMetaMp3Fill.TabIndex = 0
        '
        'txtMetaMp3
        '
        Me.txtMetaMp3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMetaMp3.Location = New System.Drawing.Point(26, 26)
        Me.txtMetaMp3.Multiline = True
        Me.txtMetaMp3.Name = "txtMetaMp3"
        Me.txtMetaMp3.ReadOnly = True
        Me.txtMetaMp3.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMetaMp3.Size = New System.Drawing.Size(723, 74)
        Me.txtMetaMp3.TabIndex = 3
        '
        'pnlMetaMp3Top
        '
        Me.pnlMetaMp3Top.Controls.Add(Me.lblInfo3)
        Me.pnlMetaMp3Top.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMetaMp3Top.Location = New System.Drawing.Point(0, 0)
        Me.pnlMetaMp3Top.Name = "pnlMetaMp3Top"
        Me.pnlMetaMp3Top.Size = New System.Drawing.Size(775, 44)
        Me.pnlMetaMp3Top.TabIndex = 1
        '
        'lblInfo3
        '
        Me.lblInfo3.AutoSize = True
        Me.lblInfo3.Location = New System.Drawing.Point(34, 15)
        Me.lblInfo3.Name = "lblInfo3"
        Me.lblInfo3.Size = New System.Drawing.Size(84, 15)
        Me.lblInfo3.TabIndex = 5
        Me.lblInfo3.Text = "Audio File Info"
        '
        'pnlFileDetails
        '
        Me.pnlFileDetails.Controls.Add(Me.panelLrcFill)
        Me.pnlFileDetails.Controls.Add(Me.panelMetaFill)
        Me.pnlFileDetails.Controls.Add(Me.pnlMetaTop)
        Me.pnlFileDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFileDetails.Location = New System.Drawing.Point(26, 114)
        Me.pnlFileDetails.Name = "pnlFileDetails"
        Me.pnlFileDetails.Size = New System.Drawing.Size(775, 524)
        Me.pnlFileDetails.TabIndex = 16
        '
        'panelMetaFill
        '
        Me.panelMetaFill.ColumnCount = 3
        Me.panelMetaFill.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.panelMetaFill.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panelMetaFill.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.panelMetaFill.Controls.Add(Me.txtMeta, 1, 1)
        Me.panelMetaFill.Dock = System.Windows.Forms.DockStyle.Top
        Me.panelMetaFill.Location = New System.Drawing.Point(0, 89)
        Me.panelMetaFill.Name = "panelMetaFill"
        Me.panelMetaFill.RowCount = 3
        Me.panelMetaFill.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.panelMetaFill.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panelMetaFill.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.panelMetaFill.Size = New System.Drawing.Size(775, 210)
        Me.panelMetaFill.TabIndex = 1
        '
        'txtMeta
        '
        Me.txtMeta.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMeta.Location = New System.Drawing.Point(26, 26)
        Me.txtMeta.Multiline = True
        Me.txtMeta.Name = "txtMeta"
        Me.txtMeta.ReadOnly = True
        Me.txtMeta.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMeta.Size = New System.Drawing.Size(723, 110)
        Me.txtMeta.TabIndex = 0
        '
        'panelLrcFill
        '
        Me.panelLrcFill.ColumnCount = 3
        Me.panelLrcFill.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.panelLrcFill.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panelLrcFill.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.panelLrcFill.Controls.Add(Me.txtLrcPreview, 1, 1)
        Me.panelLrcFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelLrcFill.Location = New System.Drawing.Point(0, 249)
        Me.panelLrcFill.Name = "panelLrcFill"
        Me.panelLrcFill.RowCount = 3
        Me.panelLrcFill.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.panelLrcFill.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panelLrcFill.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.panelLrcFill.Size = New System.Drawing.Size(775, 275)
        Me.panelLrcFill.TabIndex = 2
        '
        'txtLrcPreview
        '
        Me.txtLrcPreview.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtLrcPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtLrcPreview.Font = New System.Drawing.Font("Consolas", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLrcPreview.Location = New System.Drawing.Point(26, 8)
        Me.txtLrcPreview.Name = "txtLrcPreview"
        Me.txtLrcPreview.ReadOnly = True
        Me.txtLrcPreview.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtLrcPreview.Size = New System.Drawing.Size(723, 259)
        Me.txtLrcPreview.TabIndex = 0
        '
        'pnlMetaTop
        '
        Me.pnlMetaTop.Controls.Add(Me.btOpen)
        Me.pnlMetaTop.Controls.Add(Me.lblInfo1)
        Me.pnlMetaTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMetaTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlMetaTop.Name = "pnlMetaTop"
        Me.pnlMetaTop.Size = New System.Drawing.Size(775, 89)
        Me.pnlMetaTop.TabIndex = 0
        '
        'btOpen
        '
        Me.btOpen.Location = New System.Drawing.Point(27, 9)
        Me.btOpen.Name = "btOpen"
        Me.btOpen.Size = New System.Drawing.Size(87, 27)
        Me.btOpen.TabIndex = 1
        Me.btOpen.Text = "Open"
        Me.btOpen.UseVisualStyleBackColor = True
        '
        'lblInfo1
        '
        Me.lblInfo1.AutoSize = True
        Me.lblInfo1.Location = New System.Drawing.Point(34, 58)
        Me.lblInfo1.Name = "lblInfo1"
        Me.lblInfo1.Size = New System.Drawing.Size(71, 15)
        Me.lblInfo1.TabIndex = 0
        Me.lblInfo1.Text = "LRC file info"
        '
        'frmExplore
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1918, 841)
        Me.Controls.Add(Me.panelPreviewLayout)
        Me.Controls.Add(Me.pnlFiles)
        Me.Controls.Add(Me.pnlLeft2)
        Me.Controls.Add(Me.pnlLeft)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(1192, 880)
        Me.Name = "frmExplore"
        Me.RightToLeftLayout = True
        Me.Text = "Open"
        Me.pnlLeft.ResumeLayout(False)
        Me.pnlLeft2.ResumeLayout(False)
        Me.pnlLeft2.PerformLayout()
        Me.pnlFiles.ResumeLayout(False)
        Me.panelFileGrid.ResumeLayout(False)
        CType(Me.iGridFiles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFilesTop.ResumeLayout(False)
        Me.pnlFilesTop.PerformLayout()
        Me.panelPreviewLayout.ResumeLayout(False)
        Me.panelPreviewLayout.PerformLayout()
        Me.pnlMp3Preview.ResumeLayout(False)
        Me.panelMetaMp3Fill.ResumeLayout(False)
        Me.panelMetaMp3Fill.PerformLayout()
        Me.pnlMetaMp3Top.ResumeLayout(False)
        Me.pnlMetaMp3Top.PerformLayout()
        Me.pnlFileDetails.ResumeLayout(False)
        Me.panelMetaFill.ResumeLayout(False)
        Me.panelMetaFill.PerformLayout()
        Me.panelLrcFill.ResumeLayout(False)
        Me.pnlMetaTop.ResumeLayout(False)
        Me.pnlMetaTop.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnlLeft As Panel
    Friend WithEvents cmdCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdBrowse2 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdBrowse1 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraButton1 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdHot As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdCold As Infragistics.Win.Misc.UltraButton
    Friend WithEvents IGrid1DefaultCellStyle As TenTec.Windows.iGridLib.iGCellStyle
    Friend WithEvents IGrid1DefaultColHdrStyle As TenTec.Windows.iGridLib.iGColHdrStyle
    Friend WithEvents IGrid1RowTextColCellStyle As TenTec.Windows.iGridLib.iGCellStyle
    Friend WithEvents lblSelected As Label
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents ImageList32 As ImageList
    Friend WithEvents cmdHot2 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdCold2 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents pnlLeft2 As Panel
    Friend WithEvents lblBrowseHeader As Label
    Friend WithEvents lblRecentFilesHeader As Label
    Friend WithEvents lblFolderHeader As Label
    Friend WithEvents cmdRecentFolder5 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdRecentFolder4 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdRecentFolder3 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdRecentFolder2 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdRecentFolder1 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdBrowseFolder As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdRecentFiles As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblTopTitle As Label
    Friend WithEvents pnlFiles As Panel
    Friend WithEvents panelFileGrid As TableLayoutPanel
    Friend WithEvents iGridFiles As TenTec.Windows.iGridLib.iGrid
    Friend WithEvents pnlFilesTop As Panel
    Friend WithEvents lblFilesHeader As Label
    Friend WithEvents btClear As Button
    Friend WithEvents lblSearch As Label
    Friend WithEvents txtSearch As TextBox
    Friend WithEvents panelPreviewLayout As TableLayoutPanel
    Friend WithEvents pnlMp3Preview As Panel
    Friend WithEvents pnlFileDetails As Panel
    Friend WithEvents pnlMetaTop As Panel
    Friend WithEvents lblInfo1 As Label
    Friend WithEvents panelMetaFill As TableLayoutPanel
    Friend WithEvents txtMeta As TextBox
    Friend WithEvents btOpen As Button
    Friend WithEvents panelMetaMp3Fill As TableLayoutPanel
    Friend WithEvents txtMetaMp3 As TextBox
    Friend WithEvents pnlMetaMp3Top As Panel
    Friend WithEvents lblInfo3 As Label
    Friend WithEvents pnlFileFooter As Panel
    Friend WithEvents panelLrcFill As TableLayoutPanel
    Friend WithEvents txtLrcPreview As RichTextBox
End Class
