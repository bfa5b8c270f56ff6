Partial Class frmRenameLine
    Inherits System.Windows.Forms.Form

    Private lblPreviewHeader As Label
    Private ultraLyricPreview As Infragistics.Win.FormattedLinkLabel.UltraFormattedLinkLabel
    Private lblOldValue As Label
    Private txtOldValue As TextBox
    Private lblNewValue As Label
    Private txtNewValue As TextBox
    Private WithEvents btnPreview As Button
    Private WithEvents btnOK As Button
    Private WithEvents btnCancel As Button

    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRenameLine))
        Me.lblPreviewHeader = New System.Windows.Forms.Label()
        Me.ultraLyricPreview = New Infragistics.Win.FormattedLinkLabel.UltraFormattedLinkLabel()
        Me.lblOldValue = New System.Windows.Forms.Label()
        Me.txtOldValue = New System.Windows.Forms.TextBox()
        Me.lblNewValue = New System.Windows.Forms.Label()
        Me.txtNewValue = New System.Windows.Forms.TextBox()
        Me.btnPreview = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblPreviewHeader
        '
        Me.lblPreviewHeader.AutoSize = True
        Me.lblPreviewHeader.Location = New System.Drawing.Point(10, 10)
        Me.lblPreviewHeader.Name = "lblPreviewHeader"
        Me.lblPreviewHeader.Size = New System.Drawing.Size(55, 17)
        Me.lblPreviewHeader.TabIndex = 0
        Me.lblPreviewHeader.Text = "Preview:"
        '
        'ultraLyricPreview
        '
        Appearance1.FontData.Name = "Calibri"
        Appearance1.FontData.SizeInPoints = 17.0!
        Appearance1.TextHAlignAsString = "Center"
        Appearance1.TextVAlignAsString = "Middle"
        Me.ultraLyricPreview.Appearance = Appearance1
        Me.ultraLyricPreview.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.ultraLyricPreview.Location = New System.Drawing.Point(10, 30)
        Me.ultraLyricPreview.Name = "ultraLyricPreview"
        Me.ultraLyricPreview.Size = New System.Drawing.Size(480, 60)
        Me.ultraLyricPreview.TabIndex = 10
        Me.ultraLyricPreview.TabStop = True
        Me.ultraLyricPreview.TreatValueAs = Infragistics.Win.FormattedLinkLabel.TreatValueAs.FormattedText
        '
        'lblOldValue
        '
        Me.lblOldValue.AutoSize = True
        Me.lblOldValue.Location = New System.Drawing.Point(10, 100)
        Me.lblOldValue.Name = "lblOldValue"
        Me.lblOldValue.Size = New System.Drawing.Size(67, 17)
        Me.lblOldValue.TabIndex = 2
        Me.lblOldValue.Text = "Old Value:"
        '
        'txtOldValue
        '
        Me.txtOldValue.BackColor = System.Drawing.SystemColors.Control
        Me.txtOldValue.Location = New System.Drawing.Point(80, 97)
        Me.txtOldValue.Name = "txtOldValue"
        Me.txtOldValue.ReadOnly = True
        Me.txtOldValue.Size = New System.Drawing.Size(400, 25)
        Me.txtOldValue.TabIndex = 11
        '
        'lblNewValue
        '
        Me.lblNewValue.AutoSize = True
        Me.lblNewValue.Location = New System.Drawing.Point(10, 130)
        Me.lblNewValue.Name = "lblNewValue"
        Me.lblNewValue.Size = New System.Drawing.Size(72, 17)
        Me.lblNewValue.TabIndex = 4
        Me.lblNewValue.Text = "New Value:"
        '
        'txtNewValue
        '
        Me.txtNewValue.Location = New System.Drawing.Point(80, 127)
        Me.txtNewValue.Name = "txtNewValue"
        Me.txtNewValue.Size = New System.Drawing.Size(400, 25)
        Me.txtNewValue.TabIndex = 0
        '
        'btnPreview
        '
        Me.btnPreview.Location = New System.Drawing.Point(80, 160)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(100, 30)
        Me.btnPreview.TabIndex = 1
        Me.btnPreview.Text = "Preview"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(280, 210)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(100, 30)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(390, 210)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 30)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        '
        'frmRenameLine
        '
        Me.ClientSize = New System.Drawing.Size(500, 260)
        Me.Controls.Add(Me.lblPreviewHeader)
        Me.Controls.Add(Me.ultraLyricPreview)
        Me.Controls.Add(Me.lblOldValue)
        Me.Controls.Add(Me.txtOldValue)
        Me.Controls.Add(Me.lblNewValue)
        Me.Controls.Add(Me.txtNewValue)
        Me.Controls.Add(Me.btnPreview)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRenameLine"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Rename Lyrics Line"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
