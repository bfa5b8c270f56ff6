''' <summary>
''' Lets the user shift times earlier or later by a typed minutes:seconds.milliseconds amount,
''' handing each shift to a callback together with the scope picked by the radio buttons. Initialize
''' must run before any button click, because it stores the callback that the click handlers invoke
''' and it resets the running total. Each accepted click parses the masked text into milliseconds,
''' passes a signed amount to the callback, adds the same amount to the total and refreshes the
''' total label.
''' </summary>
Public Class frmAdjustTimes

    Public Enum SelectionChoice
        AllLines = 0
        SelectionOnly = 1
        SelectionAndForward = 2
    End Enum

    Public Delegate Sub AdjustEventHandler(adjustMilliseconds As Double, selection As SelectionChoice)
    Private _adjustCallback As AdjustEventHandler
    ''' <summary>
    ''' Signed sum, in milliseconds, of every shift applied since the last Initialize; a negative
    ''' value means the net shift is earlier.
    ''' </summary>
    Private _totalAdjustmentMs As Double = 0

    Public Sub Initialize(adjustCallback As AdjustEventHandler, onlySelected As Boolean)
        _adjustCallback = adjustCallback
        If onlySelected Then
            rbSelectedLines.Checked = True
        Else
            rbAllLines.Checked = True
        End If
        ResetTotalAdjustment()
    End Sub

    Private Sub frmAdjustTimes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim scale = modCommon.GetDpiScaleFactor(Me)
        modCommon.ScaleClientSize(Me, scale)
    End Sub

    Private Sub ResetTotalAdjustment()
        _totalAdjustmentMs = 0
        Call ShowTotalAdjustment()
    End Sub

    Private Sub ShowTotalAdjustment()
        ' Shows the total in seconds with three decimals, so -1500 ms appears as "-1.500 s".
        Me.lblTotalAdjustment.Text = String.Format("Total adjustment: {0} s", (_totalAdjustmentMs / 1000.0).ToString("0.000"))
    End Sub

    ''' <summary>
    ''' Falls back to AllLines when neither selection radio button is checked.
    ''' </summary>
    Private Function GetSelectionChoice() As SelectionChoice
        If rbSelectedLines.Checked Then
            Return SelectionChoice.SelectionOnly
        ElseIf rbSelectedLinesForward.Checked Then
            Return SelectionChoice.SelectionAndForward
        Else
            Return SelectionChoice.AllLines
        End If
    End Function

    Private Function GetMillisecondsFromInput() As Double
        ' Unfilled mask positions arrive as spaces and become zeros. For "00:02.500", the text
        ' splits into "00:02" and "500", giving 0*60000 + 2*1000 + 500 = 2500. Any part that
        ' TryParse rejects counts as 0, and a text of the wrong shape returns 0 overall.
        Dim input = mtbAdjustTime.Text.Replace(" ", "0")
        Dim tokens = input.Split("."c)
        If tokens.Length <> 2 Then
            Return 0
        End If
        Dim tokens_minutesSeconds = tokens(0).Split(":"c)
        If tokens_minutesSeconds.Length <> 2 Then
            Return 0
        End If
        Dim minutes As Double = 0
        Dim seconds As Double = 0
        Dim milliseconds As Double = 0
        Double.TryParse(tokens_minutesSeconds(0), minutes)
        Double.TryParse(tokens_minutesSeconds(1), seconds)
        Double.TryParse(tokens(1), milliseconds)
        Return minutes * 60000 + seconds * 1000 + milliseconds
    End Function

    Private Sub btnShowEarlier_Click(sender As Object, e As EventArgs) Handles btnShowEarlier.Click
        Dim msAdjust = GetMillisecondsFromInput()
        ' A zero result from empty or malformed input does nothing. Otherwise the callback
        ' receives the amount negated, so the times move earlier.
        If msAdjust > 0 Then
            _adjustCallback.Invoke(-msAdjust, GetSelectionChoice())
            _totalAdjustmentMs -= msAdjust
            Call ShowTotalAdjustment()
        End If
    End Sub

    Private Sub btnShowLater_Click(sender As Object, e As EventArgs) Handles btnShowLater.Click
        Dim msAdjust = GetMillisecondsFromInput()
        ' The amount goes to the callback unchanged, so the times move later, and the total grows
        ' by the same amount.
        If msAdjust > 0 Then
            _adjustCallback.Invoke(msAdjust, GetSelectionChoice())
            _totalAdjustmentMs += msAdjust
            Call ShowTotalAdjustment()
        End If
    End Sub

    Private Sub frmAdjustTimes_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub
End Class
