''' <summary>
''' Holds the subtitle entries that lrcFile fills, sorts by start and numbers.
''' </summary>
Public Class SubtitleCatalog

    Public Items As New List(Of SubtitleListitem)

    Public Sub New()

    End Sub
End Class
