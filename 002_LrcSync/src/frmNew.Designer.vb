<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNew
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNew))
        Me.pnlLeft = New System.Windows.Forms.Panel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.pnlCards = New System.Windows.Forms.Panel()
        Me.rbLrcFromTxt = New System.Windows.Forms.RadioButton()
        Me.rbLRC = New System.Windows.Forms.RadioButton()
        Me.rbELRC = New System.Windows.Forms.RadioButton()
        Me.pnlPath = New System.Windows.Forms.Panel()
        Me.lblTxtPath = New System.Windows.Forms.Label()
        Me.txtTxtPath = New System.Windows.Forms.TextBox()
        Me.btnBrowseTxt = New System.Windows.Forms.Button()
        Me.lblPath = New System.Windows.Forms.Label()
        Me.txtPath = New System.Windows.Forms.TextBox()
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.lblAudioPath = New System.Windows.Forms.Label()
        Me.txtAudioPath = New System.Windows.Forms.TextBox()
        Me.btnBrowseAudio = New System.Windows.Forms.Button()
        Me.btnCreate = New System.Windows.Forms.Button()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.OpenFileDialog2 = New System.Windows.Forms.OpenFileDialog()
        Me.pnlLeft.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        Me.pnlCards.SuspendLayout()
        Me.pnlPath.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlLeft
        '
        Me.pnlLeft.BackColor = System.Drawing.Color.FromArgb(CType(CType(43, Byte), Integer), CType(CType(87, Byte), Integer), CType(CType(154, Byte), Integer))
        Me.pnlLeft.Controls.Add(Me.btnCancel)
        Me.pnlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLeft.Location = New System.Drawing.Point(0, 0)
        Me.pnlLeft.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlLeft.Name = "pnlLeft"
        Me.pnlLeft.Size = New System.Drawing.Size(140, 734)
        Me.pnlLeft.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnCancel.FlatAppearance.BorderSize = 0
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(0, 0)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(140, 65)
        Me.btnCancel.TabIndex = 0
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.Color.White
        Me.pnlMain.Controls.Add(Me.pnlCards)
        Me.pnlMain.Controls.Add(Me.pnlPath)
        Me.pnlMain.Controls.Add(Me.lblTitle)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(140, 0)
        Me.pnlMain.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Padding = New System.Windows.Forms.Padding(47, 52, 47, 52)
        Me.pnlMain.Size = New System.Drawing.Size(775, 734)
        Me.pnlMain.TabIndex = 1
        '
        'pnlCards
        '
        Me.pnlCards.Controls.Add(Me.rbLrcFromTxt)
        Me.pnlCards.Controls.Add(Me.rbLRC)
        Me.pnlCards.Controls.Add(Me.rbELRC)
        Me.pnlCards.Location = New System.Drawing.Point(56, 131)
        Me.pnlCards.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlCards.Name = "pnlCards"
        Me.pnlCards.Size = New System.Drawing.Size(583, 262)
        Me.pnlCards.TabIndex = 1
        '
        'rbLrcFromTxt
        '
        Me.rbLrcFromTxt.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbLrcFromTxt.Checked = True
        Me.rbLrcFromTxt.FlatAppearance.BorderColor = System.Drawing.Color.LightGray
        Me.rbLrcFromTxt.FlatAppearance.CheckedBackColor = System.Drawing.Color.WhiteSmoke
        Me.rbLrcFromTxt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbLrcFromTxt.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbLrcFromTxt.Location = New System.Drawing.Point(0, 0)
        Me.rbLrcFromTxt.Margin = New System.Windows.Forms.Padding(0, 0, 23, 0)
        Me.rbLrcFromTxt.Name = "rbLrcFromTxt"
        Me.rbLrcFromTxt.Size = New System.Drawing.Size(163, 235)
        Me.rbLrcFromTxt.TabIndex = 0
        Me.rbLrcFromTxt.TabStop = True
        Me.rbLrcFromTxt.Text = "LRC from TXT"
        Me.rbLrcFromTxt.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rbLrcFromTxt.UseVisualStyleBackColor = True
        '
        'rbLRC
        '
        Me.rbLRC.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbLRC.FlatAppearance.BorderColor = System.Drawing.Color.LightGray
        Me.rbLRC.FlatAppearance.CheckedBackColor = System.Drawing.Color.WhiteSmoke
        Me.rbLRC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbLRC.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbLRC.Location = New System.Drawing.Point(186, 0)
        Me.rbLRC.Margin = New System.Windows.Forms.Padding(0, 0, 23, 0)
        Me.rbLRC.Name = "rbLRC"
        Me.rbLRC.Size = New System.Drawing.Size(163, 235)
        Me.rbLRC.TabIndex = 1
        Me.rbLRC.Text = "Blank LRC Document"
        Me.rbLRC.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rbLRC.UseVisualStyleBackColor = True
        '
        'rbELRC
        '
        Me.rbELRC.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbELRC.FlatAppearance.BorderColor = System.Drawing.Color.LightGray
        Me.rbELRC.FlatAppearance.CheckedBackColor = System.Drawing.Color.WhiteSmoke
        Me.rbELRC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbELRC.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbELRC.Location = New System.Drawing.Point(372, 0)
        Me.rbELRC.Margin = New System.Windows.Forms.Padding(0)
        Me.rbELRC.Name = "rbELRC"
        Me.rbELRC.Size = New System.Drawing.Size(163, 235)
        Me.rbELRC.TabIndex = 2
        Me.rbELRC.Text = "Blank Enhanced LRC"
        Me.rbELRC.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rbELRC.UseVisualStyleBackColor = True
        '
        'pnlPath
        '
        Me.pnlPath.Controls.Add(Me.lblTxtPath)
        Me.pnlPath.Controls.Add(Me.txtTxtPath)
        Me.pnlPath.Controls.Add(Me.btnBrowseTxt)
        Me.pnlPath.Controls.Add(Me.lblPath)
        Me.pnlPath.Controls.Add(Me.txtPath)
        Me.pnlPath.Controls.Add(Me.btnBrowse)
        Me.pnlPath.Controls.Add(Me.lblAudioPath)
        Me.pnlPath.Controls.Add(Me.txtAudioPath)
        Me.pnlPath.Controls.Add(Me.btnBrowseAudio)
        Me.pnlPath.Controls.Add(Me.btnCreate)
        Me.pnlPath.Location = New System.Drawing.Point(56, 392)
        Me.pnlPath.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlPath.Name = "pnlPath"
        Me.pnlPath.Size = New System.Drawing.Size(583, 275)
        Me.pnlPath.TabIndex = 2
        '
        'lblTxtPath
        '
        Me.lblTxtPath.AutoSize = True
        Me.lblTxtPath.Location = New System.Drawing.Point(0, 0)
        Me.lblTxtPath.Name = "lblTxtPath"
        Me.lblTxtPath.Size = New System.Drawing.Size(85, 17)
        Me.lblTxtPath.TabIndex = 0
        Me.lblTxtPath.Text = "TXT File Path:"
        '
        'txtTxtPath
        '
        Me.txtTxtPath.Location = New System.Drawing.Point(0, 26)
        Me.txtTxtPath.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtTxtPath.Name = "txtTxtPath"
        Me.txtTxtPath.ReadOnly = True
        Me.txtTxtPath.Size = New System.Drawing.Size(466, 25)
        Me.txtTxtPath.TabIndex = 1
        '
        'btnBrowseTxt
        '
        Me.btnBrowseTxt.Location = New System.Drawing.Point(478, 24)
        Me.btnBrowseTxt.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnBrowseTxt.Name = "btnBrowseTxt"
        Me.btnBrowseTxt.Size = New System.Drawing.Size(87, 30)
        Me.btnBrowseTxt.TabIndex = 2
        Me.btnBrowseTxt.Text = "Browse..."
        Me.btnBrowseTxt.UseVisualStyleBackColor = True
        '
        'lblPath
        '
        Me.lblPath.AutoSize = True
        Me.lblPath.Location = New System.Drawing.Point(0, 65)
        Me.lblPath.Name = "lblPath"
        Me.lblPath.Size = New System.Drawing.Size(85, 17)
        Me.lblPath.TabIndex = 3
        Me.lblPath.Text = "LRC File Path:"
        '
        'txtPath
        '
        Me.txtPath.Location = New System.Drawing.Point(0, 92)
        Me.txtPath.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.ReadOnly = True
        Me.txtPath.Size = New System.Drawing.Size(466, 25)
        Me.txtPath.TabIndex = 4
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(478, 89)
        Me.btnBrowse.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(87, 30)
        Me.btnBrowse.TabIndex = 5
        Me.btnBrowse.Text = "Browse..."
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'lblAudioPath
        '
        Me.lblAudioPath.AutoSize = True
        Me.lblAudioPath.Location = New System.Drawing.Point(0, 131)
        Me.lblAudioPath.Name = "lblAudioPath"
        Me.lblAudioPath.Size = New System.Drawing.Size(97, 17)
        Me.lblAudioPath.TabIndex = 6
        Me.lblAudioPath.Text = "Audio File Path:"
        '
        'txtAudioPath
        '
        Me.txtAudioPath.Location = New System.Drawing.Point(0, 157)
        Me.txtAudioPath.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtAudioPath.Name = "txtAudioPath"
        Me.txtAudioPath.ReadOnly = True
        Me.txtAudioPath.Size = New System.Drawing.Size(466, 25)
        Me.txtAudioPath.TabIndex = 7
        '
        'btnBrowseAudio
        '
        Me.btnBrowseAudio.Location = New System.Drawing.Point(478, 154)
        Me.btnBrowseAudio.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnBrowseAudio.Name = "btnBrowseAudio"
        Me.btnBrowseAudio.Size = New System.Drawing.Size(87, 30)
        Me.btnBrowseAudio.TabIndex = 8
        Me.btnBrowseAudio.Text = "Browse..."
        Me.btnBrowseAudio.UseVisualStyleBackColor = True
        '
        'btnCreate
        '
        Me.btnCreate.Enabled = False
        Me.btnCreate.Location = New System.Drawing.Point(0, 209)
        Me.btnCreate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnCreate.Name = "btnCreate"
        Me.btnCreate.Size = New System.Drawing.Size(117, 39)
        Me.btnCreate.TabIndex = 9
        Me.btnCreate.Text = "Create"
        Me.btnCreate.UseVisualStyleBackColor = True
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Segoe UI", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(47, 52)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(84, 45)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "New"
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.Filter = "LRC files (*.lrc)|*.lrc|All files (*.*)|*.*"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "MP3 Audio (*.mp3)|*.mp3|MP4 Audio (*.m4a)|*.m4a|FLAC Audio (*.flac)|*.flac|All fi" & _
    "les (*.*)|*.*"
        '
        'OpenFileDialog2
        '
        Me.OpenFileDialog2.Filter = "Text files (*.txt)|*.txt|All files (*.*)|*.*"
        '
        'frmNew
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(915, 734)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlLeft)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmNew"
        Me.RightToLeftLayout = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "New Document"
        Me.pnlLeft.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        Me.pnlCards.ResumeLayout(False)
        Me.pnlPath.ResumeLayout(False)
        Me.pnlPath.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnlLeft As Panel
    Friend WithEvents btnCancel As Button
    Friend WithEvents pnlMain As Panel
    Friend WithEvents lblTitle As Label
    Friend WithEvents pnlCards As Panel
    Friend WithEvents rbLrcFromTxt As RadioButton
    Friend WithEvents rbLRC As RadioButton
    Friend WithEvents rbELRC As RadioButton
    Friend WithEvents pnlPath As Panel
    Friend WithEvents lblTxtPath As Label
    Friend WithEvents txtTxtPath As TextBox
    Friend WithEvents btnBrowseTxt As Button
    Friend WithEvents lblPath As Label
    Friend WithEvents txtPath As TextBox
    Friend WithEvents btnBrowse As Button
    Friend WithEvents lblAudioPath As Label
    Friend WithEvents txtAudioPath As TextBox
    Friend WithEvents btnBrowseAudio As Button
    Friend WithEvents btnCreate As Button
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents OpenFileDialog2 As OpenFileDialog
End Class
