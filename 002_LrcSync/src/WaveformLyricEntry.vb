''' <summary>
''' One timed lyric line: an index, start and end in milliseconds, and its text.
''' </summary>
Public Class WaveformLyricEntry
    Public Property Index As Integer
    Public Property StartTimeMs As Double
    Public Property EndTimeMs As Double
    Public Property Text As String
End Class
