Public Class frmFileOptions

    Private Sub frmFileOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If iOptionEditor = 0 Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If

        Select Case iOptionOffset
            Case 0       '    0 = Read offset for time display, save as-is.
                rbOffset0.Checked = True
            Case 1       '    1 = Alter lyric times using offset, then remove on save.
                rbOffset1.Checked = True
            Case 2       '    2 = Ignore offset.
                rbOffset2.Checked = True
            ' Out-of-range values show as 0 and are saved back as 0 on OK.
            Case Else
                rbOffset0.Checked = True
        End Select

        If iOptionLength = 0 Then        '    0 = Do not change length.
            RadioButton6.Checked = True
        ElseIf iOptionLength = 1 Then    '    1 = Populate length when blank.
            RadioButton5.Checked = True
        Else                             '    2 = Change length when it does not match the media file.
            RadioButton7.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Runs before the OK dialog result closes the form; Cancel leaves every option unchanged.
    ''' </summary>
    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click

        If RadioButton1.Checked Then iOptionEditor = 0
        If RadioButton2.Checked Then iOptionEditor = 1

        If rbOffset0.Checked Then iOptionOffset = 0
        If rbOffset1.Checked Then iOptionOffset = 1
        If rbOffset2.Checked Then iOptionOffset = 2

        If RadioButton6.Checked Then iOptionLength = 0
        If RadioButton5.Checked Then iOptionLength = 1
        If RadioButton7.Checked Then iOptionLength = 2

        SaveFileOptions()

    End Sub

End Class
