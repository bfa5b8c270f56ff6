' Reads LRC header tags and timed lines into string fields and a map from start time in seconds to
' text, unlike lrcFile, whose LyricsEvents is keyed in milliseconds. ProcessLine takes one line at
' a time. Each header tag overwrites its field, so the last occurrence wins, and a timed line adds
' one event per leading stamp. ClearMeta resets every field to an empty string and empties the
' map.
Imports System.Text.RegularExpressions


Public Class lrcTimeline

    Private _Title As String
    Private _Artist As String
    Private _Album As String
    Private _Author As String


    Private _Version As String

    ' The key is the duration from start to the line start
    Public LyricsEvents As New SortedDictionary(Of Double, String)

    Private _lrcBy As String
    Private _Offset As String
    Private _Length As String
    Private _Comment As String
    Private _Creator As String

    Public Property Title As String
        Get
            Return _Title
        End Get
        Set(value As String)
            _Title = value
        End Set
    End Property
    Public Property Artist As String
        Get
            Return _Artist
        End Get
        Set(value As String)
            _Artist = value
        End Set
    End Property
    Public Property Album As String
        Get
            Return _Album
        End Get
        Set(value As String)
            _Album = value
        End Set
    End Property
    Public Property Author As String
        Get
            Return _Author
        End Get
        Set(value As String)
            _Author = value
        End Set
    End Property

    Public Property LrcBy As String
        Get
            Return _lrcBy
        End Get
        Set(value As String)
            _lrcBy = value
        End Set
    End Property

    Public Property Offset As String
        Get
            Return _Offset
        End Get
        Set(value As String)
            _Offset = value
        End Set
    End Property

    Public Property Length
        Get
            Return _Length
        End Get
        Set(value)
            _Length = value
        End Set
    End Property

    Public Property Version As String
        Get
            Return _Version
        End Get
        Set(value As String)
            _Version = value
        End Set
    End Property

    Public Property Comment As String
        Get
            Return _Comment
        End Get
        Set(value As String)
            _Comment = value
        End Set
    End Property
    Public Property Creator As String
        Get
            Return _Creator
        End Get
        Set(value As String)
            _Creator = value
        End Set
    End Property

    ''' <summary>
    ''' Takes everything after the first colon and strips trailing ']' characters, so '[ar:Name]'
    ''' gives 'Name'. Only brackets at the very end are removed, so trailing spaces after the
    ''' bracket keep it in the value.
    ''' </summary>
    Private Function InterpretLine(line As String) As String
        Return line.Substring(line.IndexOf(":") + 1).TrimEnd("]"c)
    End Function

    ''' <summary>
    ''' Fields become empty strings, not Nothing, so readers see an empty value after a reset.
    ''' </summary>
    Public Sub ClearMeta()
        _Title = ""
        _Artist = ""
        _Album = ""
        _Author = ""
        _Version = ""
        _lrcBy = ""
        _Offset = ""
        _Length = ""
        _Comment = ""
        _Creator = ""
        LyricsEvents.Clear()
    End Sub

    ''' <summary>
    ''' Prefixes are case-sensitive and must start at the first character, so ' [ti:x]' or '[TI:x]'
    ''' falls through to the timed-line branch.
    ''' </summary>
    Private Sub ProcessLine(line As String)

        ' ---------- load extra property ----------
        Select Case True
            Case line.StartsWith("[ti:")
                _Title = InterpretLine(line)
            Case line.StartsWith("[ar:")
                _Artist = InterpretLine(line)
            Case line.StartsWith("[al:")
                _Album = InterpretLine(line)
            Case line.StartsWith("[au:")
                _Author = InterpretLine(line)
            Case line.StartsWith("[by:")
                _lrcBy = InterpretLine(line)

            ' Three tag names feed Creator; whichever appears last is kept.
            Case line.StartsWith("[re:") OrElse line.StartsWith("[lr:") OrElse line.StartsWith("[tool:")

                _Creator = InterpretLine(line)

            Case line.StartsWith("[ve:")
                _Version = InterpretLine(line)

            Case line.StartsWith("[offset:")
                _Offset = InterpretLine(line)
            Case line.StartsWith("[length:")
                _Length = InterpretLine(line)
            ' This check comes before the bare '#' one; both trim, so '# note' and '#note' give
            ' the same comment.
            Case line.StartsWith("# ")
                _Comment = line.Substring(2).Trim
            Case line.StartsWith("#")
                _Comment = line.Substring(1).Trim
            Case Else
                ' the rest are time & lyric lines...
                Dim regValue1 As New Regex("\[([0-9.:]*)\]+(.*)",
                                      RegexOptions.Compiled)
                Dim match1 As Match
                match1 = regValue1.Match(line)
                If match1.Success Then
                    ' Prefixing '00:' makes mm:ss.xx parse as hours:minutes:seconds, so '01:30.50'
                    ' becomes 00:01:30.50, which is 90.5 seconds.
                    Dim ThisEventTime As Double = TimeSpan.Parse("00:" & match1.Groups(1).Value).TotalSeconds
                    Dim ThisEventText As String = ""
                    ' Further leading stamps, as in "[00:12.00][01:30.00]text", each add an event with
                    ' the same text.
                    Dim MoreEventMs As List(Of Long) = SplitLeadingStamps(match1.Groups(2).ToString, ThisEventText)
                    ' For a repeated time the first text wins, as in lrcFile.
                    If Not LyricsEvents.ContainsKey(ThisEventTime) Then LyricsEvents.Add(ThisEventTime, ThisEventText)
                    For Each lStartMs As Long In MoreEventMs
                        ' The '/' operator on Longs yields a Double, so 90500 ms becomes the key
                        ' 90.5 and lines up with the seconds keys.
                        If Not LyricsEvents.ContainsKey(lStartMs / 1000) Then LyricsEvents.Add(lStartMs / 1000, ThisEventText)
                    Next
                End If

        End Select

    End Sub

End Class
