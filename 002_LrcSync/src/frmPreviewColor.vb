''' <summary>
''' Lets the user choose one of three color modes and pick custom colors, keeping each choice in
''' public fields for the calling code to read. Radio buttons button1 to button3 set _colorMode to
''' 1, 2 or 3. Clicking a preview panel, or clicking any of the three custom pickers, checks the
''' matching button. The mode therefore follows whichever preview or picker was touched last. Each
''' picker stores its Color.Name string in a field, and the custom foreground and background pickers
''' also repaint the custom preview.
''' </summary>
Public Class frmPreviewColor

    Public _colorMode As Integer
    Public _ForegroundColor As String
    Public _BackgroundColor As String
    Public _WordColorLight As String
    Public _WordColorDark As String
    Public _WordColorCustom As String

    Private Sub colorPickBackground_ColorChanged(sender As Object, e As EventArgs) Handles colorPickBackground.ColorChanged
        ' Color.Name gives a known color name or a hex ARGB string, and that string is passed back
        ' through ColorFromSetting to paint the preview.
        _BackgroundColor = colorPickBackground.Color.Name
        pnlCustom.BackColor = ColorFromSetting(_BackgroundColor)
    End Sub

    Private Sub colorPickForeground_ColorChanged(sender As Object, e As EventArgs) Handles colorPickForeground.ColorChanged
        _ForegroundColor = colorPickForeground.Color.Name
        lblCustomForeground.ForeColor = ColorFromSetting(_ForegroundColor)
    End Sub

    Private Sub frmPreviewColor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Client size is scaled by the form's DPI factor once, at load.
        Dim dpiScale = GetDpiScaleFactor(Me)
        ScaleClientSize(Me, dpiScale)
    End Sub

    Private Sub button1_CheckedChanged(sender As Object, e As EventArgs) Handles button1.CheckedChanged
        ' CheckedChanged also fires on unchecking, so only the newly checked button writes the
        ' mode.
        If button1.Checked Then
            _colorMode = 1
        End If
    End Sub

    Private Sub button2_CheckedChanged(sender As Object, e As EventArgs) Handles button2.CheckedChanged
        If button2.Checked Then
            _colorMode = 2
        End If
    End Sub

    Private Sub button3_CheckedChanged(sender As Object, e As EventArgs) Handles button3.CheckedChanged
        If button3.Checked Then
            _colorMode = 3
        End If
    End Sub

    Private Sub pnlLight_Click(sender As Object, e As EventArgs) Handles pnlLight.Click
        ' Setting Checked raises button1_CheckedChanged, which sets _colorMode indirectly.
        button1.Checked = True
    End Sub

    Private Sub pnlDark_Click(sender As Object, e As EventArgs) Handles pnlDark.Click
        button2.Checked = True
    End Sub

    Private Sub pnlCustom_Click(sender As Object, e As EventArgs) Handles pnlCustom.Click
        button3.Checked = True
    End Sub

    Private Sub colorPickForeground_Click(sender As Object, e As EventArgs) Handles colorPickForeground.Click
        button3.Checked = True
    End Sub

    Private Sub colorPickBackground_Click(sender As Object, e As EventArgs) Handles colorPickBackground.Click
        button3.Checked = True
    End Sub

    Private Sub UltraColorPicker5_ColorChanged(sender As Object, e As EventArgs) Handles UltraColorPicker5.ColorChanged
        ' The word color fields only record names; no preview is repainted.
        _WordColorLight = UltraColorPicker5.Color.Name
    End Sub

    Private Sub UltraColorPicker6_ColorChanged(sender As Object, e As EventArgs) Handles UltraColorPicker6.ColorChanged
        _WordColorDark = UltraColorPicker6.Color.Name
    End Sub

    Private Sub colorPickWord_ColorChanged(sender As Object, e As EventArgs) Handles colorPickWord.ColorChanged
        _WordColorCustom = colorPickWord.Color.Name
    End Sub

    Private Sub colorPickWord_Click(sender As Object, e As EventArgs) Handles colorPickWord.Click
        button3.Checked = True
    End Sub

    Private Sub btOK_Click(sender As Object, e As EventArgs) Handles btOK.Click

    End Sub

End Class
