<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmOnlineGenerate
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOnlineGenerate))
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.lnkQuickLrc = New System.Windows.Forms.LinkLabel()
        Me.lblMessage2 = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblMessage
        '
        Me.lblMessage.AutoSize = True
        Me.lblMessage.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.ForeColor = System.Drawing.Color.LightGray
        Me.lblMessage.Location = New System.Drawing.Point(26, 75)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(351, 21)
        Me.lblMessage.TabIndex = 0
        Me.lblMessage.Text = "LrcSync does not have built in generative AI yet."
        '
        'lnkQuickLrc
        '
        Me.lnkQuickLrc.ActiveLinkColor = System.Drawing.Color.MediumPurple
        Me.lnkQuickLrc.AutoSize = True
        Me.lnkQuickLrc.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkQuickLrc.LinkArea = New System.Windows.Forms.LinkArea(0, 12)
        Me.lnkQuickLrc.LinkColor = System.Drawing.Color.BlueViolet
        Me.lnkQuickLrc.Location = New System.Drawing.Point(26, 145)
        Me.lnkQuickLrc.Name = "lnkQuickLrc"
        Me.lnkQuickLrc.Size = New System.Drawing.Size(103, 27)
        Me.lnkQuickLrc.TabIndex = 1
        Me.lnkQuickLrc.TabStop = True
        Me.lnkQuickLrc.Text = "QuickLrc.com"
        Me.lnkQuickLrc.UseCompatibleTextRendering = True
        '
        'lblMessage2
        '
        Me.lblMessage2.AutoSize = True
        Me.lblMessage2.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage2.ForeColor = System.Drawing.Color.LightGray
        Me.lblMessage2.Location = New System.Drawing.Point(26, 105)
        Me.lblMessage2.Name = "lblMessage2"
        Me.lblMessage2.Size = New System.Drawing.Size(400, 21)
        Me.lblMessage2.TabIndex = 2
        Me.lblMessage2.Text = "If you need this functionality I recommend QuickLrc.com"
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Segoe UI Semibold", 20.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblTitle.Location = New System.Drawing.Point(23, 20)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(227, 37)
        Me.lblTitle.TabIndex = 3
        Me.lblTitle.Text = "AI LRC Generator"
        '
        'frmOnlineGenerate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(520, 200)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.lblMessage2)
        Me.Controls.Add(Me.lnkQuickLrc)
        Me.Controls.Add(Me.lblMessage)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOnlineGenerate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "AI Generation"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblMessage As Label
    Friend WithEvents lnkQuickLrc As LinkLabel
    Friend WithEvents lblMessage2 As Label
    Friend WithEvents lblTitle As Label
End Class
