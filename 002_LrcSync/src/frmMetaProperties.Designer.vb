<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMetaProperties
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMetaProperties))
        Me.btCancel = New System.Windows.Forms.Button()
        Me.btOK = New System.Windows.Forms.Button()
        Me.chkEnhancedMode = New System.Windows.Forms.CheckBox()
        Me.iGridMeta = New TenTec.Windows.iGridLib.iGrid()
        CType(Me.iGridMeta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(303, 572)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(111, 53)
        Me.btCancel.TabIndex = 11
        Me.btCancel.Text = "Cancel"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'btOK
        '
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btOK.Location = New System.Drawing.Point(181, 572)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(111, 53)
        Me.btOK.TabIndex = 10
        Me.btOK.Text = "OK"
        Me.btOK.UseVisualStyleBackColor = True
        '
        'chkEnhancedMode
        '
        Me.chkEnhancedMode.AutoSize = True
        Me.chkEnhancedMode.Location = New System.Drawing.Point(12, 588)
        Me.chkEnhancedMode.Name = "chkEnhancedMode"
        Me.chkEnhancedMode.Size = New System.Drawing.Size(148, 21)
        Me.chkEnhancedMode.TabIndex = 12
        Me.chkEnhancedMode.Text = "Enable eLRC format"
        Me.chkEnhancedMode.UseVisualStyleBackColor = True
        '
        'iGridMeta
        '
        Me.iGridMeta.Header.Height = 21
        Me.iGridMeta.Location = New System.Drawing.Point(12, 14)
        Me.iGridMeta.Name = "iGridMeta"
        Me.iGridMeta.RowHeader.Width = 18
        Me.iGridMeta.Size = New System.Drawing.Size(571, 533)
        Me.iGridMeta.TabIndex = 0
        '
        'frmMetaProperties
        '
        Me.AcceptButton = Me.btOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(595, 654)
        Me.Controls.Add(Me.chkEnhancedMode)
        Me.Controls.Add(Me.iGridMeta)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btOK)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMetaProperties"
        Me.RightToLeftLayout = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Meta Properties"
        CType(Me.iGridMeta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btCancel As Button
    Friend WithEvents btOK As Button
    Friend WithEvents chkEnhancedMode As CheckBox
    Friend WithEvents iGridMeta As TenTec.Windows.iGridLib.iGrid
End Class
