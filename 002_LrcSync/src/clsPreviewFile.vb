' Pairs an audio file with the lyrics file of the same base name, starting from either one, and
' records whether each exists on disk. An audio path yields the ".lrc" companion, and an ".lrc"
' path probes the audio extensions in turn.
Imports System.IO

Public Class clsPreviewFile
    Private _LyricsFullPath As String = ""
    Private _LyricsFound As Boolean = False
    Private _AudioFullPath As String = ""
    Private _AudioFound As Boolean = False

    Sub New(target As String)
        Dim vLower = target.ToLower
        ' The extension check ignores case, but ChangeExt always appends the lowercase extension,
        ' so "Song.MP3" pairs with "Song.lrc".
        If vLower.EndsWith(".mp3") OrElse vLower.EndsWith(".m4a") OrElse vLower.EndsWith(".flac") Then
            _AudioFullPath = target
            _LyricsFullPath = ChangeExt(target, "lrc")

            _AudioFound = CheckFile(_AudioFullPath)
            _LyricsFound = CheckFile(_LyricsFullPath)

        ElseIf vLower.EndsWith(".lrc") Then
            _LyricsFullPath = target

            Dim vAudioFormats As String() = New String() {".mp3", ".m4a", ".flac"}
            _AudioFound = False
            ' Tries mp3, m4a and flac in that order and stops at the first file that exists; if
            ' none exists, AudioPath is left at the ".flac" candidate and _AudioFound stays False.
            For Each format As String In vAudioFormats
                _AudioFullPath = ChangeExt(target, format.TrimStart("."c))
                If CheckFile(_AudioFullPath) Then
                    _AudioFound = True
                    Exit For
                End If
            Next

            _LyricsFound = CheckFile(_LyricsFullPath)

        Else
            ' Unsupported format
            _LyricsFullPath = ""
            _LyricsFound = False
            _AudioFullPath = ""
            _AudioFound = False
        End If

    End Sub

    Private Function CheckFile(path As String) As Boolean
        If File.Exists(path) Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function ChangeExt(path As String, newExt As String)
        ' Keeps everything up to and including the last ".", e.g. "a.b/song.mp3" with "lrc" gives
        ' "a.b/song.lrc".
        Return path.Substring(0, path.LastIndexOf(".") + 1) & newExt
    End Function

    Public Property LyricsPath As String
        Get
            Return _LyricsFullPath
        End Get
        Set(value As String)
            _LyricsFullPath = value
        End Set
    End Property

    Public Property AudioPath As String
        Get
            Return _AudioFullPath
        End Get
        Set(value As String)
            _AudioFullPath = value
        End Set
    End Property
End Class
