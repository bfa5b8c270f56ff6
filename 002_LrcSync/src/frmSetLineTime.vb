''' <summary>
''' Modal dialog that edits a start time and a duration, both held as millisecond values and shown
''' in minutes:seconds.milliseconds masked boxes. Initialize stores both values, widens the minute
''' field to fit the largest of start, duration and the optional media length, and then fills the
''' boxes. OK parses both boxes back into StartTimeMs and DurationMs and returns DialogResult.OK.
''' Cancel leaves the values that Initialize set, so the caller should read the properties only
''' after an OK result.
''' </summary>
Public Class frmSetLineTime

    Private _StartTimeMs As Double

    Public Property StartTimeMs() As Double
        Get
            Return _StartTimeMs
        End Get
        Set(ByVal value As Double)
            _StartTimeMs = value
        End Set
    End Property

    Private _DurationMs As Double

    Public Property DurationMs() As Double
        Get
            Return _DurationMs
        End Get
        Set(ByVal value As Double)
            _DurationMs = value
        End Set
    End Property

    ''' <summary>
    ''' Number of minute digits in both masks. It is never below 2, and Initialize recomputes it
    ''' before any formatting.
    ''' </summary>
    Private _MinuteDigits As Integer = 2

    Public Sub Initialize(ByVal startMs As Double, ByVal duration As Double, Optional ByVal mediaMs As Double = 0)
        StartTimeMs = startMs
        DurationMs = duration

        Dim maxMs = Math.Max(Math.Max(startMs, duration), mediaMs)
        ' For example, a maxMs of 6,000,000 gives 100 minutes, which has 3 digits, so the mask
        ' becomes "000:00.000".
        Dim maxMinutes = CLng(Math.Floor(maxMs / 60000))
        _MinuteDigits = Math.Max(2, maxMinutes.ToString.Length)

        Dim maskText = New String("0"c, _MinuteDigits) & ":00.000"
        mtbStart.Mask = maskText
        mtbDuration.Mask = maskText

        mtbStart.Text = FormatMsToMask(startMs)
        mtbDuration.Text = FormatMsToMask(duration)
    End Sub

    Private Function FormatMsToMask(ByVal ms As Double) As String
        ' Negative input is clamped to 0 and the value is rounded to whole milliseconds. For
        ' 75,250.4 ms the result is 75250, which gives 1 minute, 15 seconds and 250 ms, so the
        ' output is "0115250" with two minute digits. The digits fill the mask's editable
        ' positions in order, and the ':' and '.' come from the mask itself.
        Dim total As Long = CLng(Math.Max(0, Math.Round(ms)))
        Dim minutes As Long = total \ 60000
        Dim seconds As Long = (total \ 1000) Mod 60
        Dim milliseconds As Long = total Mod 1000
        Return minutes.ToString(New String("0"c, _MinuteDigits)) & seconds.ToString("00") & milliseconds.ToString("000")
    End Function

    Private Function ParseMaskToMs(ByVal text As String) As Double
        ' Blank mask positions count as zeros. A text without exactly one '.' and one ':' yields
        ' 0, and any part that fails to parse also counts as 0.
        Dim input As String = text.Replace(" ", "0")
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

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        StartTimeMs = ParseMaskToMs(mtbStart.Text)
        DurationMs = ParseMaskToMs(mtbDuration.Text)
        ' Setting DialogResult is how the caller learns that the properties now hold the edited
        ' values.
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmSetLineTime_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim scale = modCommon.GetDpiScaleFactor(Me)
        modCommon.ScaleClientSize(Me, scale)
    End Sub
End Class
