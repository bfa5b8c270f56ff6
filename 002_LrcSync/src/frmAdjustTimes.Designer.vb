<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdjustTimes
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
        Me.lblFormat = New System.Windows.Forms.Label()
        Me.mtbAdjustTime = New System.Windows.Forms.MaskedTextBox()
        Me.btnShowEarlier = New System.Windows.Forms.Button()
        Me.btnShowLater = New System.Windows.Forms.Button()
        Me.lblTotalAdjustment = New System.Windows.Forms.Label()
        Me.rbAllLines = New System.Windows.Forms.RadioButton()
        Me.rbSelectedLines = New System.Windows.Forms.RadioButton()
        Me.rbSelectedLinesForward = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblFormat
        '
        Me.lblFormat.AutoSize = True
        Me.lblFormat.Location = New System.Drawing.Point(12, 15)
        Me.lblFormat.Name = "lblFormat"
        Me.lblFormat.Size = New System.Drawing.Size(127, 13)
        Me.lblFormat.TabIndex = 0
        Me.lblFormat.Text = "Minutes:Seconds.Milliseconds"
        '
        'mtbAdjustTime
        '
        Me.mtbAdjustTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mtbAdjustTime.Location = New System.Drawing.Point(15, 31)
        Me.mtbAdjustTime.Mask = "00:00.000"
        Me.mtbAdjustTime.Name = "mtbAdjustTime"
        Me.mtbAdjustTime.Size = New System.Drawing.Size(80, 22)
        Me.mtbAdjustTime.TabIndex = 1
        Me.mtbAdjustTime.Text = "0000000"
        '
        'btnShowEarlier
        '
        Me.btnShowEarlier.Location = New System.Drawing.Point(122, 29)
        Me.btnShowEarlier.Name = "btnShowEarlier"
        Me.btnShowEarlier.Size = New System.Drawing.Size(89, 25)
        Me.btnShowEarlier.TabIndex = 2
        Me.btnShowEarlier.Text = "Show earlier"
        Me.btnShowEarlier.UseVisualStyleBackColor = True
        '
        'btnShowLater
        '
        Me.btnShowLater.Location = New System.Drawing.Point(217, 29)
        Me.btnShowLater.Name = "btnShowLater"
        Me.btnShowLater.Size = New System.Drawing.Size(89, 25)
        Me.btnShowLater.TabIndex = 3
        Me.btnShowLater.Text = "Show later"
        Me.btnShowLater.UseVisualStyleBackColor = True
        '
        'lblTotalAdjustment
        '
        Me.lblTotalAdjustment.AutoSize = True
        Me.lblTotalAdjustment.Location = New System.Drawing.Point(12, 185)
        Me.lblTotalAdjustment.Name = "lblTotalAdjustment"
        Me.lblTotalAdjustment.Size = New System.Drawing.Size(122, 13)
        Me.lblTotalAdjustment.TabIndex = 5
        Me.lblTotalAdjustment.Text = "Total adjustment: 0 ms"
        '
        'rbAllLines
        '
        Me.rbAllLines.AutoSize = True
        Me.rbAllLines.Checked = True
        Me.rbAllLines.Location = New System.Drawing.Point(15, 23)
        Me.rbAllLines.Name = "rbAllLines"
        Me.rbAllLines.Size = New System.Drawing.Size(60, 17)
        Me.rbAllLines.TabIndex = 0
        Me.rbAllLines.TabStop = True
        Me.rbAllLines.Text = "All lines"
        Me.rbAllLines.UseVisualStyleBackColor = True
        '
        'rbSelectedLines
        '
        Me.rbSelectedLines.AutoSize = True
        Me.rbSelectedLines.Location = New System.Drawing.Point(15, 46)
        Me.rbSelectedLines.Name = "rbSelectedLines"
        Me.rbSelectedLines.Size = New System.Drawing.Size(113, 17)
        Me.rbSelectedLines.TabIndex = 1
        Me.rbSelectedLines.Text = "Selected lines only"
        Me.rbSelectedLines.UseVisualStyleBackColor = True
        '
        'rbSelectedLinesForward
        '
        Me.rbSelectedLinesForward.AutoSize = True
        Me.rbSelectedLinesForward.Location = New System.Drawing.Point(15, 69)
        Me.rbSelectedLinesForward.Name = "rbSelectedLinesForward"
        Me.rbSelectedLinesForward.Size = New System.Drawing.Size(155, 17)
        Me.rbSelectedLinesForward.TabIndex = 2
        Me.rbSelectedLinesForward.Text = "Selected line(s) and forward"
        Me.rbSelectedLinesForward.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbAllLines)
        Me.GroupBox1.Controls.Add(Me.rbSelectedLinesForward)
        Me.GroupBox1.Controls.Add(Me.rbSelectedLines)
        Me.GroupBox1.Location = New System.Drawing.Point(15, 71)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(291, 100)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Apply to"
        '
        'frmAdjustTimes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(325, 215)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblTotalAdjustment)
        Me.Controls.Add(Me.btnShowLater)
        Me.Controls.Add(Me.btnShowEarlier)
        Me.Controls.Add(Me.mtbAdjustTime)
        Me.Controls.Add(Me.lblFormat)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAdjustTimes"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Show selected lines earlier/later"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblFormat As System.Windows.Forms.Label
    Friend WithEvents mtbAdjustTime As System.Windows.Forms.MaskedTextBox
    Friend WithEvents btnShowEarlier As System.Windows.Forms.Button
    Friend WithEvents btnShowLater As System.Windows.Forms.Button
    Friend WithEvents lblTotalAdjustment As System.Windows.Forms.Label
    Friend WithEvents rbAllLines As System.Windows.Forms.RadioButton
    Friend WithEvents rbSelectedLines As System.Windows.Forms.RadioButton
    Friend WithEvents rbSelectedLinesForward As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
End Class
