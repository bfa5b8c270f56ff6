''' <summary>
''' A word with start and end milliseconds. Each setter zeroes its BelowMs companion only when the
''' value actually changes, so assigning the same time again keeps it. Values are stored unclamped,
''' unlike SubtitleListitem, and the word-plus-start constructor leaves the end at zero.
''' </summary>
Public Class WordTimestamp

    Public Word As String = ""

    Private _startMs As Long
    Public Property StartTimeMs As Long
        Get
            Return _startMs
        End Get
        Set(value As Long)
            If value <> _startMs Then StartBelowMs = 0
            _startMs = value
        End Set
    End Property

    Private _endMs As Long
    Public Property EndTimeMs As Long
        Get
            Return _endMs
        End Get
        Set(value As Long)
            If value <> _endMs Then EndBelowMs = 0
            _endMs = value
        End Set
    End Property

    Public StartBelowMs As Long
    Public EndBelowMs As Long

    Public Sub New()

    End Sub
    Public Sub New(word As String, startMs As Long)
        Me.Word = word
        StartTimeMs = startMs
    End Sub
    Public Sub New(word As String,
                   startMs As Long,
                   endMs As Long)
        Me.Word = word
        StartTimeMs = startMs
        EndTimeMs = endMs
    End Sub

End Class
