''' <summary>
''' Lets the user edit five fonts and three override flags on working copies, and writes them back
''' to the shared settings only when the form closes with OK. On load, each shared font is cloned
''' into a private field and each override flag is copied into its checkbox. Each font button passes
''' its field ByRef to PickFont, which swaps in a clone of the chosen font and refreshes the
''' matching label. Checkbox changes call UpdateOverrides to enable or disable the matching label
''' and button.
''' </summary>
Public Class frmPreferences
    Private tempAppDefaultFont As Font
    Private tempUnsyncFont As Font
    Private tempFormattedFont As Font
    Private tempGridFont As Font
    Private tempPreviewFont As Font

    Private Sub frmPreferences_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Cloning keeps picks made here away from the live fonts until the form closes with OK.
        tempAppDefaultFont = AppDefaultFont.Clone()
        tempUnsyncFont = UnsyncFont.Clone()
        tempFormattedFont = FormattedFont.Clone()
        tempGridFont = GridFont.Clone()
        tempPreviewFont = PreviewFont.Clone()

        chkUnsyncFontOverride.Checked = UnsyncFontOverride
        chkFormattedFontOverride.Checked = FormattedFontOverride
        chkGridFontOverride.Checked = GridFontOverride

        UpdateFontLabel(tempAppDefaultFont, lblAppDefaultFont)
        UpdateFontLabel(tempUnsyncFont, lblUnsyncFont)
        UpdateFontLabel(tempFormattedFont, lblFormattedFont)
        UpdateFontLabel(tempGridFont, lblGridFont)
        UpdateFontLabel(tempPreviewFont, lblPreviewFont)

        ' Needed even after the checkboxes are set, because CheckedChanged fires only when the
        ' value actually changes, such as an override that stays False.
        UpdateOverrides()
    End Sub

    ''' <summary>
    ''' The caller's field changes only when the user clicks OK in the font dialog. Cancel or a
    ''' caught ArgumentException leaves it as it was.
    ''' </summary>
    Private Sub PickFont(ByRef f As Font, lbl As Label)
        fontDialog.AllowVectorFonts = False
        fontDialog.AllowVerticalFonts = False

        Try
            fontDialog.Font = f

            If fontDialog.ShowDialog(Me) = DialogResult.OK Then
                f = fontDialog.Font.Clone()
                UpdateFontLabel(f, lbl)
            End If
        Catch ex As ArgumentException
            MsgBox("That font cannot be used: " & ex.Message, MsgBoxStyle.Exclamation, "Font")
        End Try
    End Sub

    Private Sub UpdateFontLabel(f As Font, lbl As Label)
        ' A null font leaves the label showing whatever text it already had.
        If f IsNot Nothing Then
            ' A 9-point Arial font shows as "Arial, 9pt". SizeInPoints reports points even if the
            ' font was built in another unit.
            lbl.Text = String.Format("{0}, {1}pt", f.Name, f.SizeInPoints)
        End If
    End Sub

    ''' <summary>
    ''' Unchecking an override only disables its controls. The working font is still kept and is
    ''' saved on OK.
    ''' </summary>
    Private Sub UpdateOverrides()
        lblUnsyncFont.Enabled = chkUnsyncFontOverride.Checked
        btnUnsyncFont.Enabled = chkUnsyncFontOverride.Checked

        lblFormattedFont.Enabled = chkFormattedFontOverride.Checked
        btnFormattedFont.Enabled = chkFormattedFontOverride.Checked

        lblGridFont.Enabled = chkGridFontOverride.Checked
        btnGridFont.Enabled = chkGridFontOverride.Checked
    End Sub

    Private Sub btnAppDefaultFont_Click(sender As Object, e As EventArgs) Handles btnAppDefaultFont.Click
        PickFont(tempAppDefaultFont, lblAppDefaultFont)
    End Sub

    Private Sub chkUnsyncFontOverride_CheckedChanged(sender As Object, e As EventArgs) Handles chkUnsyncFontOverride.CheckedChanged
        UpdateOverrides()
    End Sub

    Private Sub btnUnsyncFont_Click(sender As Object, e As EventArgs) Handles btnUnsyncFont.Click
        PickFont(tempUnsyncFont, lblUnsyncFont)
    End Sub

    Private Sub chkFormattedFontOverride_CheckedChanged(sender As Object, e As EventArgs) Handles chkFormattedFontOverride.CheckedChanged
        UpdateOverrides()
    End Sub

    Private Sub btnFormattedFont_Click(sender As Object, e As EventArgs) Handles btnFormattedFont.Click
        PickFont(tempFormattedFont, lblFormattedFont)
    End Sub

    Private Sub chkGridFontOverride_CheckedChanged(sender As Object, e As EventArgs) Handles chkGridFontOverride.CheckedChanged
        UpdateOverrides()
    End Sub

    Private Sub btnGridFont_Click(sender As Object, e As EventArgs) Handles btnGridFont.Click
        PickFont(tempGridFont, lblGridFont)
    End Sub

    Private Sub btnPreviewFont_Click(sender As Object, e As EventArgs) Handles btnPreviewFont.Click
        PickFont(tempPreviewFont, lblPreviewFont)
    End Sub

    Private Sub frmPreferences_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Any other result, such as Cancel, throws away every working copy.
        If DialogResult = DialogResult.OK Then
            ' Cloning again keeps the stored font a separate object from this form's field.
            AppDefaultFont = tempAppDefaultFont.Clone()

            UnsyncFontOverride = chkUnsyncFontOverride.Checked
            UnsyncFont = tempUnsyncFont.Clone()

            FormattedFontOverride = chkFormattedFontOverride.Checked
            FormattedFont = tempFormattedFont.Clone()

            GridFontOverride = chkGridFontOverride.Checked
            GridFont = tempGridFont.Clone()

            PreviewFont = tempPreviewFont.Clone()
        End If
    End Sub
End Class
