''' <summary>
''' One timed text entry: text, an index, and start, end and trigger times kept as TimeSpans behind
''' millisecond properties. Each setter clamps its input through ClampMs to 0..Integer.MaxValue, so
''' -20 stores 0, and zeroes the matching BelowMs field when the stored time changes. Setting
''' StartTimeMs also moves the trigger when it is zero or still equal to the old start, so a trigger
''' set apart stays put. Setting EndTimeMs recomputes _TotalMilliseconds from the current start, so
''' set the start first: start 1500 then end 4000 gives 2500. Duration is computed on each read from
''' end minus start.
''' </summary>
Public Class SubtitleListitem

    Public _Index As Integer

    Public ReadOnly Property Duration As Long
        Get
            Return Convert.ToInt64((_EndTime - _StartTime).TotalMilliseconds)
        End Get
    End Property

    Public _Text As String

    Public _StartTime As New TimeSpan
    Public _EndTime As New TimeSpan
    Public _TriggerTime As New TimeSpan

    Public _TotalMilliseconds As Long

    Public StartBelowMs As Long
    Public EndBelowMs As Long
    Public TriggerBelowMs As Long

    Public Shared Function ClampMs(value As Long) As Integer
        If value < 0 Then
            Return 0
        ElseIf value > Integer.MaxValue Then
            Return Integer.MaxValue
        Else
            Return CInt(value)
        End If
    End Function

    Public Property StartTimeMs As Long
        Get
            Return _StartTime.TotalMilliseconds
        End Get
        Set(value As Long)
            Dim old = _StartTime
            _StartTime = New TimeSpan(0, 0, 0, 0, ClampMs(value))
            If _StartTime <> old Then StartBelowMs = 0
            If _TriggerTime = Nothing OrElse _TriggerTime = old Then
                If _TriggerTime <> _StartTime Then TriggerBelowMs = 0
                _TriggerTime = _StartTime
            End If
        End Set
    End Property
    Public Property EndTimeMs As Long
        Get
            Return _EndTime.TotalMilliseconds
        End Get
        Set(value As Long)
            Dim old = _EndTime
            _EndTime = New TimeSpan(0, 0, 0, 0, ClampMs(value))
            If _EndTime <> old Then EndBelowMs = 0
            CalculateLengthMs()
        End Set
    End Property
    Public Property TriggerTimeMs As Long
        Get
            Return _TriggerTime.TotalMilliseconds
        End Get
        Set(value As Long)
            Dim old = _TriggerTime
            _TriggerTime = New TimeSpan(0, 0, 0, 0, ClampMs(value))
            If _TriggerTime <> old Then TriggerBelowMs = 0
        End Set
    End Property

    Private Sub CalculateLengthMs()
        Dim Total As TimeSpan = _EndTime - _StartTime
        _TotalMilliseconds = Total.TotalMilliseconds
    End Sub

End Class
