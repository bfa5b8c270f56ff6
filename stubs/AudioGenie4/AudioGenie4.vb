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
            _durationMs = CInt(Length(f).TotalMilliseconds)
        End Using
    End Sub

    ' The audio length; the player stand-in reads it the same way.
    Friend Shared Function Length(f As TagLib.File) As TimeSpan
        Dim result As TimeSpan = f.Properties.Duration
        ' TagLibSharp reads a "Xing" header but not the "Info" one that LAME and ffmpeg write
        ' for constant bit rates; it then estimates from the first frame's bit rate, which
        ' ffmpeg sets lower than the stream's. The frame count in that header gives the length.
        For Each h As TagLib.Mpeg.AudioHeader In f.Properties.Codecs.OfType(Of TagLib.Mpeg.AudioHeader)()
            If h.XingHeader.Present OrElse h.AudioSampleRate = 0 Then Exit For
            f.Mode = TagLib.File.AccessMode.Read
            f.Seek(f.InvariantStartPosition)
            Dim head As TagLib.ByteVector = f.ReadBlock(200)
            Dim i As Integer = head.Find(TagLib.ByteVector.FromString("Info", TagLib.StringType.Latin1))
            If i > 0 AndAlso head.Count >= i + 12 AndAlso (head.Mid(i + 4, 4).ToUInt() And 1UI) <> 0 Then
                Dim samples As Long = head.Mid(i + 8, 4).ToUInt() * If(h.Version = TagLib.Mpeg.Version.Version1, 1152L, 576L)
                result = TimeSpan.FromMilliseconds(samples * 1000L \ h.AudioSampleRate)
            End If
        Next
        Return result
    End Function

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
