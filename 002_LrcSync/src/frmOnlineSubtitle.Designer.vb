<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmOnlineSubtitle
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOnlineSubtitle))
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.lnkNikse = New System.Windows.Forms.LinkLabel()
        Me.Label1 = New System.Windows.Forms.Label()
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
        Me.lblMessage.Size = New System.Drawing.Size(366, 21)
        Me.lblMessage.TabIndex = 0
        Me.lblMessage.Text = "The king of subtitle editing software is SubTitle Edit."
        '
        'lnkNikse
        '
        Me.lnkNikse.ActiveLinkColor = System.Drawing.Color.LightSkyBlue
        Me.lnkNikse.AutoSize = True
        Me.lnkNikse.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkNikse.LinkArea = New System.Windows.Forms.LinkArea(40, 20)
        Me.lnkNikse.LinkColor = System.Drawing.Color.DeepSkyBlue
        Me.lnkNikse.Location = New System.Drawing.Point(26, 150)
        Me.lnkNikse.Name = "lnkNikse"
        Me.lnkNikse.Size = New System.Drawing.Size(468, 27)
        Me.lnkNikse.TabIndex = 1
        Me.lnkNikse.TabStop = True
        Me.lnkNikse.Text = "You can download the FREE software from https://www.nikse.dk"
        Me.lnkNikse.UseCompatibleTextRendering = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.LightGray
        Me.Label1.Location = New System.Drawing.Point(26, 105)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(457, 21)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "This FREE software supports LRC and hundreds of other formats."
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Segoe UI Semibold", 20.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblTitle.Location = New System.Drawing.Point(23, 20)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(166, 37)
        Me.lblTitle.TabIndex = 3
        Me.lblTitle.Text = "Subtitle Edit"
        '
        'frmOnlineSubtitle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(34, Byte), Integer), CType(CType(34, Byte), Integer), CType(CType(34, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(540, 220)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lnkNikse)
        Me.Controls.Add(Me.lblMessage)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOnlineSubtitle"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Subtitle Edit"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblMessage As Label
    Friend WithEvents lnkNikse As LinkLabel
    Friend WithEvents Label1 As Label
    Friend WithEvents lblTitle As Label
End Class
