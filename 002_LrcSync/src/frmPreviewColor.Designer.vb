<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPreviewColor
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
        Dim lblLightForeground As System.Windows.Forms.Label
        Dim lblDarkForeground As System.Windows.Forms.Label
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPreviewColor))
        Me.lblCustomForeground = New System.Windows.Forms.Label()
        Me.button1 = New System.Windows.Forms.RadioButton()
        Me.button2 = New System.Windows.Forms.RadioButton()
        Me.button3 = New System.Windows.Forms.RadioButton()
        Me.btOK = New System.Windows.Forms.Button()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.pnlLight = New System.Windows.Forms.Panel()
        Me.pnlDark = New System.Windows.Forms.Panel()
        Me.pnlCustom = New System.Windows.Forms.Panel()
        Me.colorPickForeground = New Infragistics.Win.UltraWinEditors.UltraColorPicker()
        Me.colorPickBackground = New Infragistics.Win.UltraWinEditors.UltraColorPicker()
        Me.UltraColorPicker1 = New Infragistics.Win.UltraWinEditors.UltraColorPicker()
        Me.UltraColorPicker2 = New Infragistics.Win.UltraWinEditors.UltraColorPicker()
        Me.UltraColorPicker3 = New Infragistics.Win.UltraWinEditors.UltraColorPicker()
        Me.UltraColorPicker4 = New Infragistics.Win.UltraWinEditors.UltraColorPicker()
        Me.UltraColorPicker5 = New Infragistics.Win.UltraWinEditors.UltraColorPicker()
        Me.UltraColorPicker6 = New Infragistics.Win.UltraWinEditors.UltraColorPicker()
        Me.colorPickWord = New Infragistics.Win.UltraWinEditors.UltraColorPicker()
        Me.lblWordName = New System.Windows.Forms.Label()
        Me.lblTextName = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        lblLightForeground = New System.Windows.Forms.Label()
        lblDarkForeground = New System.Windows.Forms.Label()
        Me.pnlLight.SuspendLayout()
        Me.pnlDark.SuspendLayout()
        Me.pnlCustom.SuspendLayout()
        CType(Me.colorPickForeground, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.colorPickBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraColorPicker1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraColorPicker2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraColorPicker3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraColorPicker4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraColorPicker5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraColorPicker6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.colorPickWord, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblLightForeground
        '
        lblLightForeground.AutoSize = True
        lblLightForeground.Location = New System.Drawing.Point(15, 11)
        lblLightForeground.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        lblLightForeground.Name = "lblLightForeground"
        lblLightForeground.Size = New System.Drawing.Size(67, 17)
        lblLightForeground.TabIndex = 0
        lblLightForeground.Text = "Text Color"
        '
        'lblDarkForeground
        '
        lblDarkForeground.AutoSize = True
        lblDarkForeground.BackColor = System.Drawing.Color.Transparent
        lblDarkForeground.ForeColor = System.Drawing.Color.White
        lblDarkForeground.Location = New System.Drawing.Point(15, 11)
        lblDarkForeground.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        lblDarkForeground.Name = "lblDarkForeground"
        lblDarkForeground.Size = New System.Drawing.Size(67, 17)
        lblDarkForeground.TabIndex = 1
        lblDarkForeground.Text = "Text Color"
        '
        'lblCustomForeground
        '
        Me.lblCustomForeground.AutoSize = True
        Me.lblCustomForeground.BackColor = System.Drawing.Color.Transparent
        Me.lblCustomForeground.Location = New System.Drawing.Point(15, 11)
        Me.lblCustomForeground.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblCustomForeground.Name = "lblCustomForeground"
        Me.lblCustomForeground.Size = New System.Drawing.Size(67, 17)
        Me.lblCustomForeground.TabIndex = 1
        Me.lblCustomForeground.Text = "Text Color"
        '
        'button1
        '
        Me.button1.AutoSize = True
        Me.button1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.button1.Checked = True
        Me.button1.Margin = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.button1.Name = "button1"
        Me.button1.TabIndex = 0
        Me.button1.TabStop = True
        Me.button1.Text = "Light Background"
        Me.button1.UseVisualStyleBackColor = True
        '
        'button2
        '
        Me.button2.AutoSize = True
        Me.button2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.button2.Margin = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.button2.Name = "button2"
        Me.button2.TabIndex = 1
        Me.button2.Text = "Dark Background"
        Me.button2.UseVisualStyleBackColor = True
        '
        'button3
        '
        Me.button3.AutoSize = True
        Me.button3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.button3.Margin = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.button3.Name = "button3"
        Me.button3.TabIndex = 2
        Me.button3.Text = "Custom Colors"
        Me.button3.UseVisualStyleBackColor = True
        '
        'btOK
        '
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btOK.Margin = New System.Windows.Forms.Padding(5)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(83, 36)
        Me.btOK.TabIndex = 3
        Me.btOK.Text = "OK"
        Me.btOK.UseVisualStyleBackColor = True
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Margin = New System.Windows.Forms.Padding(5)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(83, 36)
        Me.btCancel.TabIndex = 4
        Me.btCancel.Text = "Cancel"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'pnlLight
        '
        Me.pnlLight.BackColor = System.Drawing.Color.White
        Me.pnlLight.Controls.Add(lblLightForeground)
        Me.pnlLight.Margin = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.pnlLight.MinimumSize = New System.Drawing.Size(155, 41)
        Me.pnlLight.Name = "pnlLight"
        Me.pnlLight.Size = New System.Drawing.Size(155, 41)
        Me.pnlLight.TabIndex = 5
        Me.pnlLight.Anchor = AnchorStyles.None
        '
        'pnlDark
        '
        Me.pnlDark.BackColor = System.Drawing.Color.Black
        Me.pnlDark.Controls.Add(lblDarkForeground)
        Me.pnlDark.Margin = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.pnlDark.MinimumSize = New System.Drawing.Size(155, 41)
        Me.pnlDark.Name = "pnlDark"
        Me.pnlDark.Size = New System.Drawing.Size(155, 41)
        Me.pnlDark.TabIndex = 6
        Me.pnlDark.Anchor = AnchorStyles.None
        '
        'pnlCustom
        '
        Me.pnlCustom.BackColor = System.Drawing.Color.White
        Me.pnlCustom.Controls.Add(Me.lblCustomForeground)
        Me.pnlCustom.Margin = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.pnlCustom.MinimumSize = New System.Drawing.Size(155, 41)
        Me.pnlCustom.Name = "pnlCustom"
        Me.pnlCustom.Size = New System.Drawing.Size(155, 41)
        Me.pnlCustom.TabIndex = 7
        Me.pnlCustom.Anchor = AnchorStyles.None
        '
        'colorPickForeground
        '
        Me.colorPickForeground.Color = System.Drawing.Color.Gold
        Me.colorPickForeground.Margin = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.colorPickForeground.Name = "colorPickForeground"
        Me.colorPickForeground.Style = Infragistics.Win.UltraColorPalette.ColorPickerEditorStyle.SlimPopup
        Me.colorPickForeground.TabIndex = 8
        Me.colorPickForeground.Text = "Gold"
        Me.colorPickForeground.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        '
        'colorPickBackground
        '
        Me.colorPickBackground.Color = System.Drawing.Color.Black
        Me.colorPickBackground.Margin = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.colorPickBackground.Name = "colorPickBackground"
        Me.colorPickBackground.Style = Infragistics.Win.UltraColorPalette.ColorPickerEditorStyle.SlimPopup
        Me.colorPickBackground.TabIndex = 9
        Me.colorPickBackground.Text = "Black"
        Me.colorPickBackground.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        '
        'UltraColorPicker1
        '
        Me.UltraColorPicker1.Color = System.Drawing.Color.Black
        Me.UltraColorPicker1.Margin = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.UltraColorPicker1.Name = "UltraColorPicker1"
        Me.UltraColorPicker1.ReadOnly = True
        Me.UltraColorPicker1.TabIndex = 10
        Me.UltraColorPicker1.Text = "Black"
        Me.UltraColorPicker1.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        '
        'UltraColorPicker2
        '
        Me.UltraColorPicker2.Color = System.Drawing.Color.White
        Me.UltraColorPicker2.Margin = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.UltraColorPicker2.Name = "UltraColorPicker2"
        Me.UltraColorPicker2.ReadOnly = True
        Me.UltraColorPicker2.TabIndex = 11
        Me.UltraColorPicker2.Text = "White"
        Me.UltraColorPicker2.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        '
        'UltraColorPicker3
        '
        Me.UltraColorPicker3.Color = System.Drawing.Color.White
        Me.UltraColorPicker3.Margin = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.UltraColorPicker3.Name = "UltraColorPicker3"
        Me.UltraColorPicker3.ReadOnly = True
        Me.UltraColorPicker3.TabIndex = 12
        Me.UltraColorPicker3.Text = "White"
        Me.UltraColorPicker3.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        '
        'UltraColorPicker4
        '
        Me.UltraColorPicker4.Color = System.Drawing.Color.Black
        Me.UltraColorPicker4.Margin = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.UltraColorPicker4.Name = "UltraColorPicker4"
        Me.UltraColorPicker4.ReadOnly = True
        Me.UltraColorPicker4.TabIndex = 13
        Me.UltraColorPicker4.Text = "Black"
        Me.UltraColorPicker4.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        '
        'UltraColorPicker5
        '
        Me.UltraColorPicker5.Color = System.Drawing.Color.LimeGreen
        Me.UltraColorPicker5.Margin = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.UltraColorPicker5.Name = "UltraColorPicker5"
        Me.UltraColorPicker5.ReadOnly = False
        Me.UltraColorPicker5.TabIndex = 16
        Me.UltraColorPicker5.Text = "LimeGreen"
        Me.UltraColorPicker5.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        '
        'UltraColorPicker6
        '
        Me.UltraColorPicker6.Color = System.Drawing.Color.LimeGreen
        Me.UltraColorPicker6.Margin = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.UltraColorPicker6.Name = "UltraColorPicker6"
        Me.UltraColorPicker6.ReadOnly = False
        Me.UltraColorPicker6.TabIndex = 17
        Me.UltraColorPicker6.Text = "LimeGreen"
        Me.UltraColorPicker6.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        '
        'colorPickWord
        '
        Me.colorPickWord.Color = System.Drawing.Color.LimeGreen
        Me.colorPickWord.Margin = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.colorPickWord.Name = "colorPickWord"
        Me.colorPickWord.Style = Infragistics.Win.UltraColorPalette.ColorPickerEditorStyle.SlimPopup
        Me.colorPickWord.TabIndex = 18
        Me.colorPickWord.Text = "LimeGreen"
        Me.colorPickWord.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        '
        'lblWordName
        '
        Me.lblWordName.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblWordName.Name = "lblWordName"
        Me.lblWordName.TabIndex = 19
        Me.lblWordName.Text = "Word Color"
        Me.lblWordName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblWordName.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Me.lblWordName.AutoSize = True
        '
        'lblTextName
        '
        Me.lblTextName.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblTextName.Name = "lblTextName"
        Me.lblTextName.TabIndex = 14
        Me.lblTextName.Text = "Text Color"
        Me.lblTextName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblTextName.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Me.lblTextName.AutoSize = True
        '
        'Label1
        '
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "Background Color"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label1.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Me.Label1.AutoSize = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.ColumnCount = 5
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblTextName, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblWordName, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.button1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.UltraColorPicker1, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.UltraColorPicker2, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.UltraColorPicker5, 3, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlLight, 4, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.button2, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.UltraColorPicker3, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.UltraColorPicker4, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.UltraColorPicker6, 3, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlDark, 4, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.button3, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.colorPickForeground, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.colorPickBackground, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.colorPickWord, 3, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlCustom, 4, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel1, 0, 4)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.Padding = New System.Windows.Forms.Padding(10)
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.SetColumnSpan(Me.FlowLayoutPanel1, 5)
        Me.FlowLayoutPanel1.Controls.Add(Me.btCancel)
        Me.FlowLayoutPanel1.Controls.Add(Me.btOK)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(10, 200)
        Me.FlowLayoutPanel1.Margin = New System.Windows.Forms.Padding(0, 20, 0, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.TabIndex = 1
        Me.FlowLayoutPanel1.WrapContents = False
        '
        'frmPreviewColor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPreviewColor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Preview Color"
        Me.pnlLight.ResumeLayout(False)
        Me.pnlLight.PerformLayout()
        Me.pnlDark.ResumeLayout(False)
        Me.pnlDark.PerformLayout()
        Me.pnlCustom.ResumeLayout(False)
        Me.pnlCustom.PerformLayout()
        CType(Me.colorPickForeground, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.colorPickBackground, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraColorPicker1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraColorPicker2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraColorPicker3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraColorPicker4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraColorPicker5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraColorPicker6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.colorPickWord, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents button1 As System.Windows.Forms.RadioButton
    Friend WithEvents button2 As System.Windows.Forms.RadioButton
    Friend WithEvents button3 As System.Windows.Forms.RadioButton
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents pnlLight As System.Windows.Forms.Panel
    Friend WithEvents pnlDark As System.Windows.Forms.Panel
    Friend WithEvents pnlCustom As System.Windows.Forms.Panel
    Friend WithEvents colorPickForeground As Infragistics.Win.UltraWinEditors.UltraColorPicker
    Friend WithEvents colorPickBackground As Infragistics.Win.UltraWinEditors.UltraColorPicker
    Friend WithEvents UltraColorPicker1 As Infragistics.Win.UltraWinEditors.UltraColorPicker
    Friend WithEvents UltraColorPicker2 As Infragistics.Win.UltraWinEditors.UltraColorPicker
    Friend WithEvents UltraColorPicker3 As Infragistics.Win.UltraWinEditors.UltraColorPicker
    Friend WithEvents UltraColorPicker4 As Infragistics.Win.UltraWinEditors.UltraColorPicker
    Friend WithEvents UltraColorPicker5 As Infragistics.Win.UltraWinEditors.UltraColorPicker
    Friend WithEvents UltraColorPicker6 As Infragistics.Win.UltraWinEditors.UltraColorPicker
    Friend WithEvents colorPickWord As Infragistics.Win.UltraWinEditors.UltraColorPicker
    Friend WithEvents lblWordName As System.Windows.Forms.Label
    Friend WithEvents lblTextName As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblCustomForeground As Label
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
End Class
