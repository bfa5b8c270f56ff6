''' <summary>
''' Dialog that shows a current offset in milliseconds and builds a new one from three radio choices
''' and an amount. Every control change reruns UpdateResult, which sets NewOffsetMs and displays it.
''' The new value replaces the current one rather than adding to it. CurrentOffsetMs is shown only
''' once, in Load, so it must be set before the form loads.
''' </summary>
Public Class frmOffset
    Public Property CurrentOffsetMs As Long = 0
    Public Property NewOffsetMs As Long = 0

    Private Sub frmOffset_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblCurrentValue.Text = FormatOffset(CurrentOffsetMs)
        UpdateResult()
    End Sub

    Private Sub rbClear_CheckedChanged(sender As Object, e As EventArgs) Handles rbClear.CheckedChanged
        nudAmount.Enabled = False
        UpdateResult()
    End Sub

    Private Sub rbSooner_CheckedChanged(sender As Object, e As EventArgs) Handles rbSooner.CheckedChanged
        nudAmount.Enabled = rbSooner.Checked
        UpdateResult()
    End Sub

    Private Sub rbLater_CheckedChanged(sender As Object, e As EventArgs) Handles rbLater.CheckedChanged
        nudAmount.Enabled = rbLater.Checked
        UpdateResult()
    End Sub

    Private Sub nudAmount_ValueChanged(sender As Object, e As EventArgs) Handles nudAmount.ValueChanged
        UpdateResult()
    End Sub

    ''' <summary>
    ''' If no radio button is checked, NewOffsetMs keeps its previous value. Sooner gives a positive
    ''' offset and Later a negative one, so an amount of 250 yields +250 or -250.
    ''' </summary>
    Private Sub UpdateResult()
        If rbClear.Checked Then
            NewOffsetMs = 0
        ElseIf rbSooner.Checked Then
            NewOffsetMs = Convert.ToInt64(nudAmount.Value)
        ElseIf rbLater.Checked Then
            NewOffsetMs = -Convert.ToInt64(nudAmount.Value)
        End If

        lblResultValue.Text = FormatOffset(NewOffsetMs)
    End Sub

    Private Sub btOK_Click(sender As Object, e As EventArgs) Handles btOK.Click
        UpdateResult()
    End Sub

    ''' <summary>
    ''' Positive values get an explicit plus sign, so 40 shows "+40" and -40 shows "-40".
    ''' </summary>
    Private Function FormatOffset(value As Long) As String
        If value = 0 Then
            Return "0"
        ElseIf value > 0 Then
            Return "+" & value.ToString()
        Else
            Return value.ToString()
        End If
    End Function

End Class
