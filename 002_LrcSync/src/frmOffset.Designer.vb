<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOffset
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblCurrentOffset = New System.Windows.Forms.Label()
        Me.lblCurrentValue = New System.Windows.Forms.Label()
        Me.grpAction = New System.Windows.Forms.GroupBox()
        Me.rbClear = New System.Windows.Forms.RadioButton()
        Me.rbSooner = New System.Windows.Forms.RadioButton()
        Me.rbLater = New System.Windows.Forms.RadioButton()
        Me.nudAmount = New System.Windows.Forms.NumericUpDown()
        Me.lblMs = New System.Windows.Forms.Label()
        Me.btOK = New System.Windows.Forms.Button()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.lblResult = New System.Windows.Forms.Label()
        Me.lblResultValue = New System.Windows.Forms.Label()
        Me.grpAction.SuspendLayout()
        CType(Me.nudAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblCurrentOffset
        '
        Me.lblCurrentOffset.AutoSize = True
        Me.lblCurrentOffset.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrentOffset.Location = New System.Drawing.Point(15, 15)
        Me.lblCurrentOffset.Name = "lblCurrentOffset"
        Me.lblCurrentOffset.Size = New System.Drawing.Size(90, 17)
        Me.lblCurrentOffset.TabIndex = 0
        Me.lblCurrentOffset.Text = "Current offset:"
        '
        'lblCurrentValue
        '
        Me.lblCurrentValue.AutoSize = True
        Me.lblCurrentValue.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrentValue.Location = New System.Drawing.Point(110, 15)
        Me.lblCurrentValue.Name = "lblCurrentValue"
        Me.lblCurrentValue.Size = New System.Drawing.Size(40, 17)
        Me.lblCurrentValue.TabIndex = 1
        Me.lblCurrentValue.Text = "0 ms"
        '
        'grpAction
        '
        Me.grpAction.Controls.Add(Me.rbClear)
        Me.grpAction.Controls.Add(Me.rbSooner)
        Me.grpAction.Controls.Add(Me.rbLater)
        Me.grpAction.Controls.Add(Me.nudAmount)
        Me.grpAction.Controls.Add(Me.lblMs)
        Me.grpAction.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpAction.Location = New System.Drawing.Point(15, 42)
        Me.grpAction.Name = "grpAction"
        Me.grpAction.Size = New System.Drawing.Size(285, 120)
        Me.grpAction.TabIndex = 2
        Me.grpAction.TabStop = False
        Me.grpAction.Text = "Action"
        '
        'rbClear
        '
        Me.rbClear.AutoSize = True
        Me.rbClear.Checked = True
        Me.rbClear.Location = New System.Drawing.Point(15, 25)
        Me.rbClear.Name = "rbClear"
        Me.rbClear.Size = New System.Drawing.Size(109, 21)
        Me.rbClear.TabIndex = 0
        Me.rbClear.TabStop = True
        Me.rbClear.Text = "Clear offset"
        Me.rbClear.UseVisualStyleBackColor = True
        '
        'rbSooner
        '
        Me.rbSooner.AutoSize = True
        Me.rbSooner.Location = New System.Drawing.Point(15, 52)
        Me.rbSooner.Name = "rbSooner"
        Me.rbSooner.Size = New System.Drawing.Size(115, 21)
        Me.rbSooner.TabIndex = 1
        Me.rbSooner.Text = "Display sooner"
        Me.rbSooner.UseVisualStyleBackColor = True
        '
        'rbLater
        '
        Me.rbLater.AutoSize = True
        Me.rbLater.Location = New System.Drawing.Point(15, 79)
        Me.rbLater.Name = "rbLater"
        Me.rbLater.Size = New System.Drawing.Size(103, 21)
        Me.rbLater.TabIndex = 2
        Me.rbLater.Text = "Display later"
        Me.rbLater.UseVisualStyleBackColor = True
        '
        'nudAmount
        '
        Me.nudAmount.Enabled = False
        Me.nudAmount.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudAmount.Location = New System.Drawing.Point(160, 52)
        Me.nudAmount.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.nudAmount.Minimum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudAmount.Name = "nudAmount"
        Me.nudAmount.Size = New System.Drawing.Size(80, 25)
        Me.nudAmount.TabIndex = 3
        Me.nudAmount.Value = New Decimal(New Integer() {500, 0, 0, 0})
        '
        'lblMs
        '
        Me.lblMs.AutoSize = True
        Me.lblMs.Location = New System.Drawing.Point(245, 56)
        Me.lblMs.Name = "lblMs"
        Me.lblMs.Size = New System.Drawing.Size(25, 17)
        Me.lblMs.TabIndex = 4
        Me.lblMs.Text = "ms"
        '
        'lblResult
        '
        Me.lblResult.AutoSize = True
        Me.lblResult.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblResult.Location = New System.Drawing.Point(15, 172)
        Me.lblResult.Name = "lblResult"
        Me.lblResult.Size = New System.Drawing.Size(72, 17)
        Me.lblResult.TabIndex = 3
        Me.lblResult.Text = "New offset:"
        '
        'lblResultValue
        '
        Me.lblResultValue.AutoSize = True
        Me.lblResultValue.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblResultValue.Location = New System.Drawing.Point(110, 172)
        Me.lblResultValue.Name = "lblResultValue"
        Me.lblResultValue.Size = New System.Drawing.Size(40, 17)
        Me.lblResultValue.TabIndex = 4
        Me.lblResultValue.Text = "0 ms"
        '
        'btOK
        '
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btOK.Location = New System.Drawing.Point(100, 200)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(94, 36)
        Me.btOK.TabIndex = 5
        Me.btOK.Text = "OK"
        Me.btOK.UseVisualStyleBackColor = True
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(200, 200)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(94, 36)
        Me.btCancel.TabIndex = 6
        Me.btCancel.Text = "Cancel"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'frmOffset
        '
        Me.AcceptButton = Me.btOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(315, 250)
        Me.Controls.Add(Me.lblCurrentOffset)
        Me.Controls.Add(Me.lblCurrentValue)
        Me.Controls.Add(Me.grpAction)
        Me.Controls.Add(Me.lblResult)
        Me.Controls.Add(Me.lblResultValue)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.btCancel)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOffset"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Set Offset Value"
        Me.grpAction.ResumeLayout(False)
        Me.grpAction.PerformLayout()
        CType(Me.nudAmount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblCurrentOffset As Label
    Friend WithEvents lblCurrentValue As Label
    Friend WithEvents grpAction As GroupBox
    Friend WithEvents rbClear As RadioButton
    Friend WithEvents rbSooner As RadioButton
    Friend WithEvents rbLater As RadioButton
    Friend WithEvents nudAmount As NumericUpDown
    Friend WithEvents lblMs As Label
    Friend WithEvents lblResult As Label
    Friend WithEvents lblResultValue As Label
    Friend WithEvents btOK As Button
    Friend WithEvents btCancel As Button
#End Region
End Class
