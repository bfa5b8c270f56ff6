''' <summary>
''' Dialog for editing one text value. The caller sets OldValue and NewValue before showing it, and
''' loading copies both into the text boxes and renders a preview. OK writes the edited text back to
''' NewValue with an OK result, while Cancel leaves NewValue as it was.
''' </summary>
Public Class frmRenameLine

    Public Property OldValue As String
    Public Property NewValue As String

    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)

        txtOldValue.Text = OldValue
        txtNewValue.Text = NewValue
        UpdatePreview(txtNewValue.Text)

        Dim dpiScale As Single = GetDpiScaleFactor(Me)
        ' Scaling only enlarges the form; at a factor of 1.0 or below the layout stays as
        ' designed.
        If dpiScale > 1.0F Then
            Me.Scale(New SizeF(dpiScale, dpiScale))
        End If
    End Sub

    Private Sub UpdatePreview(text As String)
        ultraLyricPreview.Value = text
        ' Mode 3 reads custom colors from settings and mode 2 is white on black. Any other value
        ' falls back to black on white.
        If iPreviewColorMode = 3 Then
            ultraLyricPreview.Appearance.ForeColor = ColorFromSetting(sPreviewColorCustomForeground)
            ultraLyricPreview.Appearance.BackColor = ColorFromSetting(sPreviewColorCustomBackground)
        ElseIf iPreviewColorMode = 2 Then
            ultraLyricPreview.Appearance.ForeColor = Color.White
            ultraLyricPreview.Appearance.BackColor = Color.Black
        Else
            ultraLyricPreview.Appearance.ForeColor = Color.Black
            ultraLyricPreview.Appearance.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' The preview is not refreshed while typing, only on load and when this button is clicked.
    ''' </summary>
    Private Sub btnPreview_Click(sender As Object, e As EventArgs) Handles btnPreview.Click
        UpdatePreview(txtNewValue.Text)
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        NewValue = txtNewValue.Text
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
