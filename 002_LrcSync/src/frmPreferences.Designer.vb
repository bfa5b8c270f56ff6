Imports Microsoft.VisualBasic.CompilerServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPreferences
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPreferences))
        Me.gbGlobal = New System.Windows.Forms.GroupBox()
        Me.lblAppDefaultFontLabel = New System.Windows.Forms.Label()
        Me.lblAppDefaultFont = New System.Windows.Forms.Label()
        Me.btnAppDefaultFont = New System.Windows.Forms.Button()
        Me.gbOverrides = New System.Windows.Forms.GroupBox()
        Me.chkUnsyncFontOverride = New System.Windows.Forms.CheckBox()
        Me.lblUnsyncFont = New System.Windows.Forms.Label()
        Me.btnUnsyncFont = New System.Windows.Forms.Button()
        Me.chkFormattedFontOverride = New System.Windows.Forms.CheckBox()
        Me.lblFormattedFont = New System.Windows.Forms.Label()
        Me.btnFormattedFont = New System.Windows.Forms.Button()
        Me.chkGridFontOverride = New System.Windows.Forms.CheckBox()
        Me.lblGridFont = New System.Windows.Forms.Label()
        Me.btnGridFont = New System.Windows.Forms.Button()
        Me.gbPreview = New System.Windows.Forms.GroupBox()
        Me.lblPreviewFontLabel = New System.Windows.Forms.Label()
        Me.lblPreviewFont = New System.Windows.Forms.Label()
        Me.btnPreviewFont = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.fontDialog = New System.Windows.Forms.FontDialog()
        Me.gbGlobal.SuspendLayout()
        Me.gbOverrides.SuspendLayout()
        Me.gbPreview.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbGlobal
        '
        Me.gbGlobal.Controls.Add(Me.lblAppDefaultFontLabel)
        Me.gbGlobal.Controls.Add(Me.lblAppDefaultFont)
        Me.gbGlobal.Controls.Add(Me.btnAppDefaultFont)
        Me.gbGlobal.Location = New System.Drawing.Point(12, 13)
        Me.gbGlobal.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gbGlobal.Name = "gbGlobal"
        Me.gbGlobal.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gbGlobal.Size = New System.Drawing.Size(478, 78)
        Me.gbGlobal.TabIndex = 0
        Me.gbGlobal.TabStop = False
        Me.gbGlobal.Text = "Global Fonts"
        '
        'lblAppDefaultFontLabel
        '
        Me.lblAppDefaultFontLabel.AutoSize = True
        Me.lblAppDefaultFontLabel.Location = New System.Drawing.Point(12, 33)
        Me.lblAppDefaultFontLabel.Name = "lblAppDefaultFontLabel"
        Me.lblAppDefaultFontLabel.Size = New System.Drawing.Size(109, 17)
        Me.lblAppDefaultFontLabel.TabIndex = 0
        Me.lblAppDefaultFontLabel.Text = "App Default Font:"
        '
        'lblAppDefaultFont
        '
        Me.lblAppDefaultFont.AutoSize = True
        Me.lblAppDefaultFont.Location = New System.Drawing.Point(140, 33)
        Me.lblAppDefaultFont.Name = "lblAppDefaultFont"
        Me.lblAppDefaultFont.Size = New System.Drawing.Size(0, 17)
        Me.lblAppDefaultFont.TabIndex = 1
        '
        'btnAppDefaultFont
        '
        Me.btnAppDefaultFont.Location = New System.Drawing.Point(373, 26)
        Me.btnAppDefaultFont.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnAppDefaultFont.Name = "btnAppDefaultFont"
        Me.btnAppDefaultFont.Size = New System.Drawing.Size(87, 30)
        Me.btnAppDefaultFont.TabIndex = 2
        Me.btnAppDefaultFont.Text = "Change..."
        Me.btnAppDefaultFont.UseVisualStyleBackColor = True
        '
        'gbOverrides
        '
        Me.gbOverrides.Controls.Add(Me.chkUnsyncFontOverride)
        Me.gbOverrides.Controls.Add(Me.lblUnsyncFont)
        Me.gbOverrides.Controls.Add(Me.btnUnsyncFont)
        Me.gbOverrides.Controls.Add(Me.chkFormattedFontOverride)
        Me.gbOverrides.Controls.Add(Me.lblFormattedFont)
        Me.gbOverrides.Controls.Add(Me.btnFormattedFont)
        Me.gbOverrides.Controls.Add(Me.chkGridFontOverride)
        Me.gbOverrides.Controls.Add(Me.lblGridFont)
        Me.gbOverrides.Controls.Add(Me.btnGridFont)
        Me.gbOverrides.Location = New System.Drawing.Point(12, 105)
        Me.gbOverrides.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gbOverrides.Name = "gbOverrides"
        Me.gbOverrides.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gbOverrides.Size = New System.Drawing.Size(478, 183)
        Me.gbOverrides.TabIndex = 1
        Me.gbOverrides.TabStop = False
        Me.gbOverrides.Text = "Editor Overrides"
        '
        'chkUnsyncFontOverride
        '
        Me.chkUnsyncFontOverride.AutoSize = True
        Me.chkUnsyncFontOverride.Location = New System.Drawing.Point(12, 33)
        Me.chkUnsyncFontOverride.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkUnsyncFontOverride.Name = "chkUnsyncFontOverride"
        Me.chkUnsyncFontOverride.Size = New System.Drawing.Size(188, 21)
        Me.chkUnsyncFontOverride.TabIndex = 0
        Me.chkUnsyncFontOverride.Text = "Override UnSync Lyrics Font"
        Me.chkUnsyncFontOverride.UseVisualStyleBackColor = True
        '
        'lblUnsyncFont
        '
        Me.lblUnsyncFont.AutoSize = True
        Me.lblUnsyncFont.Location = New System.Drawing.Point(233, 34)
        Me.lblUnsyncFont.Name = "lblUnsyncFont"
        Me.lblUnsyncFont.Size = New System.Drawing.Size(0, 17)
        Me.lblUnsyncFont.TabIndex = 1
        '
        'btnUnsyncFont
        '
        Me.btnUnsyncFont.Location = New System.Drawing.Point(373, 29)
        Me.btnUnsyncFont.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnUnsyncFont.Name = "btnUnsyncFont"
        Me.btnUnsyncFont.Size = New System.Drawing.Size(87, 30)
        Me.btnUnsyncFont.TabIndex = 2
        Me.btnUnsyncFont.Text = "Change..."
        Me.btnUnsyncFont.UseVisualStyleBackColor = True
        '
        'chkFormattedFontOverride
        '
        Me.chkFormattedFontOverride.AutoSize = True
        Me.chkFormattedFontOverride.Location = New System.Drawing.Point(12, 78)
        Me.chkFormattedFontOverride.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkFormattedFontOverride.Name = "chkFormattedFontOverride"
        Me.chkFormattedFontOverride.Size = New System.Drawing.Size(204, 21)
        Me.chkFormattedFontOverride.TabIndex = 3
        Me.chkFormattedFontOverride.Text = "Override Formatted Lines Font"
        Me.chkFormattedFontOverride.UseVisualStyleBackColor = True
        '
        'lblFormattedFont
        '
        Me.lblFormattedFont.AutoSize = True
        Me.lblFormattedFont.Location = New System.Drawing.Point(233, 80)
        Me.lblFormattedFont.Name = "lblFormattedFont"
        Me.lblFormattedFont.Size = New System.Drawing.Size(0, 17)
        Me.lblFormattedFont.TabIndex = 4
        '
        'btnFormattedFont
        '
        Me.btnFormattedFont.Location = New System.Drawing.Point(373, 75)
        Me.btnFormattedFont.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnFormattedFont.Name = "btnFormattedFont"
        Me.btnFormattedFont.Size = New System.Drawing.Size(87, 30)
        Me.btnFormattedFont.TabIndex = 5
        Me.btnFormattedFont.Text = "Change..."
        Me.btnFormattedFont.UseVisualStyleBackColor = True
        '
        'chkGridFontOverride
        '
        Me.chkGridFontOverride.AutoSize = True
        Me.chkGridFontOverride.Location = New System.Drawing.Point(12, 124)
        Me.chkGridFontOverride.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkGridFontOverride.Name = "chkGridFontOverride"
        Me.chkGridFontOverride.Size = New System.Drawing.Size(175, 21)
        Me.chkGridFontOverride.TabIndex = 6
        Me.chkGridFontOverride.Text = "Override Lyrics Lines Font"
        Me.chkGridFontOverride.UseVisualStyleBackColor = True
        '
        'lblGridFont
        '
        Me.lblGridFont.AutoSize = True
        Me.lblGridFont.Location = New System.Drawing.Point(233, 126)
        Me.lblGridFont.Name = "lblGridFont"
        Me.lblGridFont.Size = New System.Drawing.Size(0, 17)
        Me.lblGridFont.TabIndex = 7
        '
        'btnGridFont
        '
        Me.btnGridFont.Location = New System.Drawing.Point(373, 120)
        Me.btnGridFont.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnGridFont.Name = "btnGridFont"
        Me.btnGridFont.Size = New System.Drawing.Size(87, 30)
        Me.btnGridFont.TabIndex = 8
        Me.btnGridFont.Text = "Change..."
        Me.btnGridFont.UseVisualStyleBackColor = True
        '
        'gbPreview
        '
        Me.gbPreview.Controls.Add(Me.lblPreviewFontLabel)
        Me.gbPreview.Controls.Add(Me.lblPreviewFont)
        Me.gbPreview.Controls.Add(Me.btnPreviewFont)
        Me.gbPreview.Location = New System.Drawing.Point(12, 301)
        Me.gbPreview.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gbPreview.Name = "gbPreview"
        Me.gbPreview.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gbPreview.Size = New System.Drawing.Size(478, 78)
        Me.gbPreview.TabIndex = 2
        Me.gbPreview.TabStop = False
        Me.gbPreview.Text = "Preview"
        '
        'lblPreviewFontLabel
        '
        Me.lblPreviewFontLabel.AutoSize = True
        Me.lblPreviewFontLabel.Location = New System.Drawing.Point(12, 33)
        Me.lblPreviewFontLabel.Name = "lblPreviewFontLabel"
        Me.lblPreviewFontLabel.Size = New System.Drawing.Size(84, 17)
        Me.lblPreviewFontLabel.TabIndex = 0
        Me.lblPreviewFontLabel.Text = "Preview Font:"
        '
        'lblPreviewFont
        '
        Me.lblPreviewFont.AutoSize = True
        Me.lblPreviewFont.Location = New System.Drawing.Point(140, 33)
        Me.lblPreviewFont.Name = "lblPreviewFont"
        Me.lblPreviewFont.Size = New System.Drawing.Size(0, 17)
        Me.lblPreviewFont.TabIndex = 1
        '
        'btnPreviewFont
        '
        Me.btnPreviewFont.Location = New System.Drawing.Point(373, 26)
        Me.btnPreviewFont.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnPreviewFont.Name = "btnPreviewFont"
        Me.btnPreviewFont.Size = New System.Drawing.Size(87, 30)
        Me.btnPreviewFont.TabIndex = 2
        Me.btnPreviewFont.Text = "Change..."
        Me.btnPreviewFont.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(292, 405)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(93, 39)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(397, 405)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(93, 39)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmPreferences
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(506, 472)
        Me.Controls.Add(Me.gbGlobal)
        Me.Controls.Add(Me.gbOverrides)
        Me.Controls.Add(Me.gbPreview)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(522, 511)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(522, 511)
        Me.Name = "frmPreferences"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Preferences - Fonts"
        Me.gbGlobal.ResumeLayout(False)
        Me.gbGlobal.PerformLayout()
        Me.gbOverrides.ResumeLayout(False)
        Me.gbOverrides.PerformLayout()
        Me.gbPreview.ResumeLayout(False)
        Me.gbPreview.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents gbGlobal As GroupBox
    Friend WithEvents lblAppDefaultFontLabel As Label
    Friend WithEvents lblAppDefaultFont As Label
    Friend WithEvents btnAppDefaultFont As Button
    Friend WithEvents gbOverrides As GroupBox
    Friend WithEvents chkUnsyncFontOverride As CheckBox
    Friend WithEvents lblUnsyncFont As Label
    Friend WithEvents btnUnsyncFont As Button
    Friend WithEvents chkFormattedFontOverride As CheckBox
    Friend WithEvents lblFormattedFont As Label
    Friend WithEvents btnFormattedFont As Button
    Friend WithEvents chkGridFontOverride As CheckBox
    Friend WithEvents lblGridFont As Label
    Friend WithEvents btnGridFont As Button
    Friend WithEvents gbPreview As GroupBox
    Friend WithEvents lblPreviewFontLabel As Label
    Friend WithEvents lblPreviewFont As Label
    Friend WithEvents btnPreviewFont As Button
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents fontDialog As FontDialog
End Class
