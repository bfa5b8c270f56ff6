' Stand-in for AudioGenie4 (native audio tag reader): AUDIOAnalyzeFile reads a file's tags and
' duration with TagLibSharp, and the Shared members below return what it read.
Public NotInheritable Class AudioGenie4
    Private Shared _title As String = ""
    Private Shared _artist As String = ""
    Private Shared _album As String = ""
    Private Shared _durationMs As Integer

    Private Sub New()
    End Sub

    ' The values of the previous file are cleared first, so a file that cannot be read leaves
    ' them empty (and the exception reaches the caller).
    Public Shared Sub AUDIOAnalyzeFile(fileName As String)
        _title = ""
        _artist = ""
        _album = ""
        _durationMs = 0
        Using f As TagLib.File = TagLib.File.Create(fileName)
            _title = If(f.Tag.Title, "")
            _artist = If(f.Tag.FirstPerformer, "")
            _album = If(f.Tag.Album, "")
            _durationMs = CInt(f.Properties.Duration.TotalMilliseconds)
        End Using
    End Sub

    Public Shared ReadOnly Property AUDIOTitle As String
        Get
            Return _title
        End Get
    End Property

    Public Shared ReadOnly Property AUDIOArtist As String
        Get
            Return _artist
        End Get
    End Property

    Public Shared ReadOnly Property AUDIOAlbum As String
        Get
            Return _album
        End Get
    End Property

    Public Shared Function AUDIOGetDurationMillis() As Integer
        Return _durationMs
    End Function
End Class
