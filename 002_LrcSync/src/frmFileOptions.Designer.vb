<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFileOptions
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
        Dim lblInfo As System.Windows.Forms.Label
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFileOptions))
        Me.btCancel = New System.Windows.Forms.Button()
        Me.btOK = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblLength = New System.Windows.Forms.Label()
        Me.RadioButton7 = New System.Windows.Forms.RadioButton()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.RadioButton6 = New System.Windows.Forms.RadioButton()
        Me.Panel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblOffset = New System.Windows.Forms.Label()
        Me.rbOffset0 = New System.Windows.Forms.RadioButton()
        Me.rbOffset1 = New System.Windows.Forms.RadioButton()
        Me.rbOffset2 = New System.Windows.Forms.RadioButton()
        Me.Panel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.lblEditor = New System.Windows.Forms.Label()
        Me.flpMain = New System.Windows.Forms.FlowLayoutPanel()
        Me.flpButtons = New System.Windows.Forms.FlowLayoutPanel()
        lblInfo = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.flpMain.SuspendLayout()
        Me.flpButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblInfo
        '
        lblInfo.AutoSize = True
        lblInfo.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblInfo.Location = New System.Drawing.Point(3, 0)
        lblInfo.Margin = New System.Windows.Forms.Padding(3, 0, 3, 8)
        lblInfo.Name = "lblInfo"
        lblInfo.Size = New System.Drawing.Size(376, 18)
        lblInfo.TabIndex = 35
        lblInfo.Text = "These options change the handling of LRC file metadata."
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(103, 3)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(94, 36)
        Me.btCancel.TabIndex = 1
        Me.btCancel.Text = "Cancel"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'btOK
        '
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btOK.Location = New System.Drawing.Point(3, 3)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(94, 36)
        Me.btOK.TabIndex = 0
        Me.btOK.Text = "OK"
        Me.btOK.UseVisualStyleBackColor = True
        '
        'flpButtons
        '
        Me.flpButtons.AutoSize = True
        Me.flpButtons.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.flpButtons.Controls.Add(Me.btOK)
        Me.flpButtons.Controls.Add(Me.btCancel)
        Me.flpButtons.Location = New System.Drawing.Point(3, 300)
        Me.flpButtons.Margin = New System.Windows.Forms.Padding(3, 10, 3, 3)
        Me.flpButtons.Name = "flpButtons"
        Me.flpButtons.Size = New System.Drawing.Size(200, 42)
        Me.flpButtons.TabIndex = 9
        '
        'Panel3
        '
        Me.Panel3.AutoSize = True
        Me.Panel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel3.Controls.Add(Me.lblEditor)
        Me.Panel3.Controls.Add(Me.RadioButton1)
        Me.Panel3.Controls.Add(Me.RadioButton2)
        Me.Panel3.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.Panel3.Location = New System.Drawing.Point(3, 29)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(250, 72)
        Me.Panel3.TabIndex = 2
        Me.Panel3.WrapContents = False
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton2.Location = New System.Drawing.Point(15, 50)
        Me.RadioButton2.Margin = New System.Windows.Forms.Padding(15, 3, 3, 0)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(211, 22)
        Me.RadioButton2.TabIndex = 4
        Me.RadioButton2.Text = "Do not change the editor name"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton1.Location = New System.Drawing.Point(15, 25)
        Me.RadioButton1.Margin = New System.Windows.Forms.Padding(15, 3, 3, 0)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(232, 22)
        Me.RadioButton1.TabIndex = 3
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Save ""LrcSync"" as the editor name"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'lblEditor
        '
        Me.lblEditor.AutoSize = True
        Me.lblEditor.BackColor = System.Drawing.Color.LightGray
        Me.lblEditor.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEditor.Location = New System.Drawing.Point(3, 0)
        Me.lblEditor.Margin = New System.Windows.Forms.Padding(3, 0, 3, 4)
        Me.lblEditor.Name = "lblEditor"
        Me.lblEditor.Size = New System.Drawing.Size(46, 18)
        Me.lblEditor.TabIndex = 6
        Me.lblEditor.Text = "Editor"
        '
        'Panel2
        '
        Me.Panel2.AutoSize = True
        Me.Panel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel2.Controls.Add(Me.lblOffset)
        Me.Panel2.Controls.Add(Me.rbOffset0)
        Me.Panel2.Controls.Add(Me.rbOffset1)
        Me.Panel2.Controls.Add(Me.rbOffset2)
        Me.Panel2.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.Panel2.Location = New System.Drawing.Point(3, 104)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(420, 97)
        Me.Panel2.TabIndex = 10
        Me.Panel2.WrapContents = False
        '
        'lblOffset
        '
        Me.lblOffset.AutoSize = True
        Me.lblOffset.BackColor = System.Drawing.Color.LightGray
        Me.lblOffset.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOffset.Location = New System.Drawing.Point(3, 0)
        Me.lblOffset.Margin = New System.Windows.Forms.Padding(3, 0, 3, 4)
        Me.lblOffset.Name = "lblOffset"
        Me.lblOffset.Size = New System.Drawing.Size(46, 18)
        Me.lblOffset.TabIndex = 6
        Me.lblOffset.Text = "Offset"
        '
        'rbOffset0
        '
        Me.rbOffset0.AutoSize = True
        Me.rbOffset0.Checked = True
        Me.rbOffset0.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbOffset0.Location = New System.Drawing.Point(15, 25)
        Me.rbOffset0.Margin = New System.Windows.Forms.Padding(15, 3, 3, 0)
        Me.rbOffset0.Name = "rbOffset0"
        Me.rbOffset0.Size = New System.Drawing.Size(290, 22)
        Me.rbOffset0.TabIndex = 7
        Me.rbOffset0.TabStop = True
        Me.rbOffset0.Text = "Read offset for time display, save as-is"
        Me.rbOffset0.UseVisualStyleBackColor = True
        '
        'rbOffset1
        '
        Me.rbOffset1.AutoSize = True
        Me.rbOffset1.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbOffset1.Location = New System.Drawing.Point(15, 50)
        Me.rbOffset1.Margin = New System.Windows.Forms.Padding(15, 3, 3, 0)
        Me.rbOffset1.Name = "rbOffset1"
        Me.rbOffset1.Size = New System.Drawing.Size(310, 22)
        Me.rbOffset1.TabIndex = 8
        Me.rbOffset1.Text = "Apply offset to lyric times, then clear offset"
        Me.rbOffset1.UseVisualStyleBackColor = True
        '
        'rbOffset2
        '
        Me.rbOffset2.AutoSize = True
        Me.rbOffset2.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbOffset2.Location = New System.Drawing.Point(15, 75)
        Me.rbOffset2.Margin = New System.Windows.Forms.Padding(15, 3, 3, 0)
        Me.rbOffset2.Name = "rbOffset2"
        Me.rbOffset2.Size = New System.Drawing.Size(200, 22)
        Me.rbOffset2.TabIndex = 9
        Me.rbOffset2.Text = "Ignore offset"
        Me.rbOffset2.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel1.Controls.Add(Me.lblLength)
        Me.Panel1.Controls.Add(Me.RadioButton6)
        Me.Panel1.Controls.Add(Me.RadioButton5)
        Me.Panel1.Controls.Add(Me.RadioButton7)
        Me.Panel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.Panel1.Location = New System.Drawing.Point(3, 204)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(383, 97)
        Me.Panel1.TabIndex = 8
        Me.Panel1.WrapContents = False
        '
        'lblLength
        '
        Me.lblLength.AutoSize = True
        Me.lblLength.BackColor = System.Drawing.Color.LightGray
        Me.lblLength.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLength.Location = New System.Drawing.Point(3, 0)
        Me.lblLength.Margin = New System.Windows.Forms.Padding(3, 0, 3, 4)
        Me.lblLength.Name = "lblLength"
        Me.lblLength.Size = New System.Drawing.Size(51, 18)
        Me.lblLength.TabIndex = 6
        Me.lblLength.Text = "Length"
        '
        'RadioButton6
        '
        Me.RadioButton6.AutoSize = True
        Me.RadioButton6.Checked = True
        Me.RadioButton6.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton6.Location = New System.Drawing.Point(15, 25)
        Me.RadioButton6.Margin = New System.Windows.Forms.Padding(15, 3, 3, 0)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(209, 22)
        Me.RadioButton6.TabIndex = 9
        Me.RadioButton6.TabStop = True
        Me.RadioButton6.Text = "Do not change the length value"
        Me.RadioButton6.UseVisualStyleBackColor = True
        '
        'RadioButton5
        '
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton5.Location = New System.Drawing.Point(15, 50)
        Me.RadioButton5.Margin = New System.Windows.Forms.Padding(15, 3, 3, 0)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(262, 22)
        Me.RadioButton5.TabIndex = 10
        Me.RadioButton5.Text = "Populate the length value when it is blank"
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'RadioButton7
        '
        Me.RadioButton7.AutoSize = True
        Me.RadioButton7.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton7.Location = New System.Drawing.Point(15, 75)
        Me.RadioButton7.Margin = New System.Windows.Forms.Padding(15, 3, 3, 0)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.Size = New System.Drawing.Size(365, 22)
        Me.RadioButton7.TabIndex = 11
        Me.RadioButton7.Text = "Change the length value when it does not match the media file"
        Me.RadioButton7.UseVisualStyleBackColor = True
        '
        'flpMain
        '
        Me.flpMain.AutoSize = True
        Me.flpMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.flpMain.Controls.Add(lblInfo)
        Me.flpMain.Controls.Add(Me.Panel3)
        Me.flpMain.Controls.Add(Me.Panel2)
        Me.flpMain.Controls.Add(Me.Panel1)
        Me.flpMain.Controls.Add(Me.flpButtons)
        Me.flpMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flpMain.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flpMain.Location = New System.Drawing.Point(15, 15)
        Me.flpMain.Name = "flpMain"
        Me.flpMain.Size = New System.Drawing.Size(460, 370)
        Me.flpMain.TabIndex = 36
        Me.flpMain.WrapContents = False
        '
        'frmFileOptions
        '
        Me.AcceptButton = Me.btOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(490, 400)
        Me.Controls.Add(Me.flpMain)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFileOptions"
        Me.Padding = New System.Windows.Forms.Padding(15)
        Me.RightToLeftLayout = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "File Options"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.flpMain.ResumeLayout(False)
        Me.flpMain.PerformLayout()
        Me.flpButtons.ResumeLayout(False)
        Me.flpButtons.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents lblLength As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents lblOffset As System.Windows.Forms.Label
    Friend WithEvents rbOffset0 As System.Windows.Forms.RadioButton
    Friend WithEvents rbOffset1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbOffset2 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel3 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents lblEditor As System.Windows.Forms.Label
    Friend WithEvents flpMain As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents flpButtons As System.Windows.Forms.FlowLayoutPanel
End Class
