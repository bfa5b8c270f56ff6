' One lyric record from lrclib.net's search API (GET /api/search), as the search dialog shows it.

''' <summary>
''' One record of an lrclib.net search answer. <see cref="LrcLibClient.Search"/> fills it from the
''' JSON record (trackName, artistName, albumName, duration, instrumental, plainLyrics, syncedLyrics).
''' </summary>
Public Class LrcLibSearchResult

    ''' <summary>Track title (trackName).</summary>
    Public Property Name As String = ""
    ''' <summary>artistName.</summary>
    Public Property ArtistName As String = ""
    ''' <summary>albumName.</summary>
    Public Property AlbumName As String = ""
    ''' <summary>Length as m:ss (from duration in seconds); empty when the record has no duration.</summary>
    Public Property DurationFormatted As String = ""
    ''' <summary>True when the record is marked instrumental.</summary>
    Public Property Instrumental As Boolean
    ''' <summary>LRC text with [mm:ss.xx] time tags, or empty.</summary>
    Public Property SyncedLyrics As String = ""
    ''' <summary>Lyrics without time tags, or empty.</summary>
    Public Property PlainLyrics As String = ""

    ''' <summary>"Instrumental", "Synced", "Plain", or "None" when the record carries no lyrics.</summary>
    Public ReadOnly Property LyricsType As String
        Get
            If Instrumental Then Return "Instrumental"
            If Not String.IsNullOrEmpty(SyncedLyrics) Then Return "Synced"
            If Not String.IsNullOrEmpty(PlainLyrics) Then Return "Plain"
            Return "None"
        End Get
    End Property

End Class
