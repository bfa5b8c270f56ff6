Imports LrcSync

' The LRC reading and writing that every file job rests on.
Public Class LrcFormatTests

    Private Shared Function TempLrc(text As String) As String
        ' A GUID name keeps files from separate tests apart in the shared temp folder.
        Dim p As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".lrc")
        File.WriteAllText(p, text, System.Text.Encoding.UTF8)
        Return p
    End Function

    <Fact>
    Public Sub PlainFile_ReadsTagsSortsRepeatsAndEndsLines()
        ' The first timed line carries two stamps, so "Chorus" is entered twice. The loose text
        ' and the unknown [xx:foo] tag are kept aside rather than dropped.
        Dim f As New lrcFile(TempLrc("[ti:Song]" & vbCrLf & "[ar:Band]" & vbCrLf & "[offset:+250]" & vbCrLf &
                                     "[00:05.00][00:20.50]Chorus" & vbCrLf & "[00:10.00]Verse" & vbCrLf & "loose text" & vbCrLf & "[xx:foo]"))
        f.ParseFile()
        Assert.Equal("", f.LoadError)
        Assert.Equal("Song", f.Title)
        Assert.Equal("Band", f.Artist)
        Assert.Equal("+250", f.Offset)
        Dim items = f.LyricsEventCatalog.Items
        ' Items are sorted by start time and numbered 1 to 3 after sorting.
        Assert.Equal({5000L, 10000L, 20500L}, items.Select(Function(i) i.StartTimeMs).ToArray())
        Assert.Equal({"Chorus", "Verse", "Chorus"}, items.Select(Function(i) i._Text).ToArray())
        Assert.Equal({1, 2, 3}, items.Select(Function(i) i._Index).ToArray())
        ' A line ends where the next starts: 5000→10000. The last line here ends 3000 ms after its
        ' start, 20500 + 3000 = 23500.
        Assert.Equal(10000L, items(0).EndTimeMs)
        Assert.Equal(23500L, items(2).EndTimeMs)
        Assert.Contains("loose text", f.UntimedLines)
        Assert.Contains("[xx:foo]", f.ExtraHeaderLines)
        ' Parsing again after the file was edited reads the new tags, not the old ones as extra lines.
        File.WriteAllText(f.Path, "[ti:New]" & vbCrLf & "[00:01.00]One")
        f.ParseFile()
        Assert.Equal("New", f.Title)
        ' A second parse clears the fields from the first one: Artist is Nothing and the old tags
        ' are not kept as extra lines.
        Assert.Null(f.Artist)
        Assert.Empty(f.ExtraHeaderLines)
    End Sub

    <Fact>
    Public Sub EnhancedFile_ReadsWordTimesAndWritesThemBack()
        Dim p As String = TempLrc("[ti:Song]" & vbCrLf & "[00:02.00]<00:02.00>Hello <00:02.50>big world <00:03.40>" & vbCrLf & "[00:01.00]Intro")
        Assert.True(EnhancedLrcReader.IsEnhancedLrc(p))
        Dim r As New EnhancedLrcReader(p)
        r.ParseFile()
        Assert.Equal("", r.LoadError)
        ' Sorted by time: the intro comes first, so the timed words are keyed to line 1.
        Assert.Equal("Intro", r.LyricsEventCatalog.Items(0)._Text)
        Assert.Equal("Hello big world", r.LyricsEventCatalog.Items(1)._Text)
        Dim words = r.WordTimestamps(1)
        Assert.Equal({"Hello", "big", "world"}, words.Select(Function(w) w.Word).ToArray())
        ' The stamp before "big world" times only "big"; "world" gets start 0 (no time) and takes
        ' its end from the closing 00:03.40 stamp. Hello ends at the next stamp, 2500.
        Assert.Equal({2000L, 2500L, 0L}, words.Select(Function(w) w.StartTimeMs).ToArray())
        Assert.Equal(2500L, words(0).EndTimeMs)
        Assert.Equal(3400L, words(2).EndTimeMs)

        ' The comment is written first with "# ", then the tags, with the offset written as given.
        ' The enhanced line is rebuilt exactly, with the untimed word written without a stamp.
        Dim text As String = EnhancedLrcWriter.GenerateString(r.LyricsEventCatalog, r.WordTimestamps, title:="Song", offset:="100", comment:="made here")
        Dim lines = text.Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
        Assert.Equal({"# made here", "[ti:Song]", "[offset:100]", "[00:01.00]Intro",
                      "[00:02.00]<00:02.00>Hello <00:02.50>big world <00:03.40>"}, lines)
    End Sub

    <Fact>
    Public Sub EnhancedWriter_KeepsZeroStampAndFallsBackToPlainText()
        Dim cat As New SubtitleCatalog
        cat.Items.Add(New SubtitleListitem With {.StartTimeMs = 0, ._Text = "Start"})
        cat.Items.Add(New SubtitleListitem With {.StartTimeMs = 61234, ._Text = "Untimed words"})
        Dim words As New Dictionary(Of Integer, List(Of WordTimestamp))
        ' 1 ms stands for a real 00:00.00 stamp; a list with no timed word is written as plain text.
        words(0) = New List(Of WordTimestamp) From {New WordTimestamp("Start", 1)}
        words(1) = New List(Of WordTimestamp) From {New WordTimestamp("Untimed", 0)}
        Dim lines = EnhancedLrcWriter.GenerateString(cat, words).Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
        ' A start of 0 ms with no words is written as a plain line. 61234 ms is written with all
        ' three millisecond digits, 01:01.234.
        Assert.Equal({"[00:00.00]<00:00.00>Start", "[01:01.234]Untimed words"}, lines)
    End Sub

    <Fact>
    Public Sub TimeFormattingAndParsing()
        ' FormatLrcTime cuts to hundredths (61234 → 01:01.23) and writes negatives as 00:00.00.
        Assert.Equal("01:01.23", FormatLrcTime(61234))
        Assert.Equal("00:00.00", FormatLrcTime(-5))
        ' FormatLrcStamp uses two fraction digits when the ms value is a multiple of 10 and three
        ' otherwise.
        Assert.Equal("01:01.23", FormatLrcStamp(61230))
        Assert.Equal("01:01.234", FormatLrcStamp(61234))
        Assert.Equal(62340L, ParseLrcTimeMs("01:02.34"))
        ' Seconds of 60 or more and non-time tags both give −1.
        Assert.Equal(-1L, ParseLrcTimeMs("01:75.00"))
        Assert.Equal(-1L, ParseLrcTimeMs("ti:x"))
        Dim ms As Integer
        ' Input may carry brackets. A single fraction digit is tenths (.5 → 500 ms), and bare
        ' seconds work too: 90.5 → 90500.
        Assert.True(TryParseLrcTimeInput("[01:02.5]", ms))
        Assert.Equal(62500, ms)
        Assert.True(TryParseLrcTimeInput("90.5", ms))
        Assert.Equal(90500, ms)
        Assert.False(TryParseLrcTimeInput("1:75", ms))
        Assert.False(TryParseLrcTimeInput("abc", ms))
        Assert.Equal(72340, ParseLrcTimeInput("01:12.34"))
        ' Input with too many colons parses to 0 instead of failing.
        Assert.Equal(0, ParseLrcTimeInput("1:2:3"))
    End Sub

End Class
