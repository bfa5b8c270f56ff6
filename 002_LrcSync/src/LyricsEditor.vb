Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>
''' Parses enhanced LRC lyrics files
''' </summary>
Public Class EnhancedLrcReader
	Private _FileInfo As System.IO.FileInfo
	Private _Found As Boolean
	Private _Title As String = ""
	Private _Artist As String = ""
	Private _Album As String = ""
	Private _Author As String = ""
	Private _LrcBy As String = ""
	Private _Creator As String = ""
	Private _Comment As String = ""
	Private _Offset As String = ""
	Private _Length As String = ""
	Private _Version As String = ""
	Public LyricsEventCatalog As New SubtitleCatalog

	''' <summary>
	''' Maps line index → list of WordTimestamp entries.
	''' Populated during ParseFile; empty for plain LRC files.
	''' </summary>
	Public WordTimestamps As New Dictionary(Of Integer, List(Of WordTimestamp))

	' Pattern for extracting individual word timestamps from enhanced LRC lines
	Private Const WordStampPattern As String = "<(\d+:\d+(?:[.:]\d*)?)>"
	''' <summary>
	''' Group 1 is the stamp and group 2 is all text up to the next stamp or the end of the line, so
	''' each match pairs one stamp with the words it times.
	''' </summary>
	Private Shared ReadOnly regexWordTime As New Regex("<(\d+:\d+(?:[.:]\d*)?)>((?:(?!<(\d+:\d+(?:[.:]\d*)?)>).)*)", RegexOptions.Compiled)
	Private Shared ReadOnly regexEnhancedDetect As New Regex(WordStampPattern, RegexOptions.Compiled)
	''' <summary>
	''' Only letters and # are allowed before the colon, so timed lines such as [00:12.34] never
	''' match and stay lyric lines.
	''' </summary>
	Private Shared ReadOnly regexTag As New Regex("^\s*\[([A-Za-z#]+):.*\]\s*$", RegexOptions.Compiled)

	''' <summary>
	''' Extra header lines not recognized as a known LRC tag — stored for round-trip fidelity
	''' </summary>
	Public ExtraHeaderLines As New List(Of String)

	''' <summary>
	''' Untimed lines encountered during parsing
	''' </summary>
	Public UntimedLines As New List(Of String)

	''' <summary>
	''' Set to the exception message if ParseFile() failed to read the file, empty otherwise.
	''' </summary>
	Public LoadError As String = ""

	''' <summary>
	''' True as soon as any line holds a &lt;mm:ss&gt; word stamp; a file that can't be read gives
	''' False rather than an error.
	''' </summary>
	Public Shared Function IsEnhancedLrc(filePath As String) As Boolean
		Try
			For Each sLine In ReadTextFileLines(filePath)
				If regexEnhancedDetect.IsMatch(sLine) Then Return True
			Next
		Catch ex As Exception
		End Try
		Return False
	End Function

	Public Sub New(filePath As String)
		_FileInfo = New System.IO.FileInfo(filePath)
		_Found = _FileInfo.Exists
	End Sub

	Public Sub ParseFile()
		' A missing file leaves every list empty and LoadError unset, so callers check Found to
		' tell this apart from an empty file.
		If Not _Found Then Exit Sub
		Dim iEventNumber As Integer = 0
		Dim lTextLines As New List(Of String)
		Dim dicRepeatTimestamps As New Dictionary(Of Integer, List(Of Long))
		ExtraHeaderLines.Clear()
		UntimedLines.Clear()
		' Lines, word timings and tags of an earlier call are dropped, so a reload reads them afresh.
		LyricsEventCatalog = New SubtitleCatalog
		WordTimestamps = New Dictionary(Of Integer, List(Of WordTimestamp))
		_Title = ""
		_Artist = ""
		_Album = ""
		_Author = ""
		_LrcBy = ""
		_Creator = ""
		_Comment = ""
		_Offset = ""
		_Length = ""
		_Version = ""

		Try
			For Each sTempLine In ReadTextFileLines(_FileInfo.FullName)
				Dim sTrim As String = sTempLine.TrimStart()
				Dim sLower As String = sTrim.ToLowerInvariant()

				If sLower.StartsWith("[ti:") Then
					_Title = FirstTag(_Title, sTempLine, sTrim)
				ElseIf sLower.StartsWith("[ar:") Then
					_Artist = FirstTag(_Artist, sTempLine, sTrim)
				ElseIf sLower.StartsWith("[al:") Then
					_Album = FirstTag(_Album, sTempLine, sTrim)
				ElseIf sLower.StartsWith("[au:") Then
					_Author = FirstTag(_Author, sTempLine, sTrim)
				ElseIf sLower.StartsWith("[by:") Then
					_LrcBy = FirstTag(_LrcBy, sTempLine, sTrim)
				ElseIf sLower.StartsWith("[re:") Then
					_Creator = FirstTag(_Creator, sTempLine, sTrim)
				ElseIf sLower.StartsWith("[offset:") Then
					' Offset, length and version don't go through FirstTag, so a later duplicate
					' overwrites the earlier value.
					_Offset = InterpretLine(sTempLine)
				ElseIf sLower.StartsWith("[length:") Then
					_Length = InterpretLine(sTempLine)
				ElseIf sLower.StartsWith("[ve:") Then
					_Version = InterpretLine(sTempLine)
				ElseIf sTrim.StartsWith("#") Then
					' Only preserve the first non-empty comment as Comment;
					' subsequent comments are stored as ExtraHeaderLines
					If String.IsNullOrEmpty(_Comment) Then
						_Comment = sTrim.TrimStart("#"c).Trim()
					Else
						ExtraHeaderLines.Add(sTrim)
					End If
				ElseIf regexTag.IsMatch(sTrim) Then
					' Preserve unrecognized header tags (e.g. [#FOOTER:...])
					' so they survive save/load round-trips, but skip timed
					' lyrics like [00:12.34]...
					ExtraHeaderLines.Add(sTrim)
				Else
					lTextLines.Add(sTempLine)
				End If
			Next
		Catch ex As Exception
			' A read failure stops before any lyric line is processed, so the catalog gets nothing
			' from this file.
			LoadError = ex.Message
			Exit Sub
		End Try

		' Process each text line to extract line-level and word-level timestamps
		For Each sTempLine In lTextLines
			Dim sLineText As String = ""
			Dim lLineTimestamps = SplitLeadingStamps(sTempLine, sLineText)

			If lLineTimestamps.Count = 0 Then
				' No leading line timestamp — capture as untimed line
				If sTempLine.Trim() <> "" Then
					UntimedLines.Add(sTempLine.Trim())
				End If
			Else
				If lLineTimestamps.Count > 1 Then
					' The first stamp becomes the item's start and the rest are kept under this
					' event number for ExpandAndSortLines, e.g. [00:10.00][01:20.00]Chorus gives a
					' start of 10000 and a repeat list of {80000}.
					dicRepeatTimestamps(iEventNumber) = lLineTimestamps.GetRange(1, lLineTimestamps.Count - 1)
				End If

				' Extract clean lyric text by removing all <word> timestamp tags
				Dim sText As String = regexWordTime.Replace(sLineText, Function(m) m.Groups(2).Value).Trim()
				If String.IsNullOrEmpty(sText) Then
					' Fallback: strip only <timestamp> tags
					sText = regexEnhancedDetect.Replace(sLineText, "").Trim()
				End If

				Dim oItem = New SubtitleListitem()
				' A provisional 1-based index; ExpandAndSortLines renumbers every line after
				' sorting.
				oItem._Index = iEventNumber + 1
				oItem.StartTimeMs = lLineTimestamps(0)
				oItem._Text = sText
				LyricsEventCatalog.Items.Add(oItem)

				' Check for <word-timestamp> tags after the line timestamp
				Dim wordMatches = regexWordTime.Matches(sLineText)
				If wordMatches.Count > 0 Then
					Dim words As New List(Of WordTimestamp)
					' Words before the first stamp get no timestamp
					Dim prefix = sLineText.Substring(0, wordMatches(0).Index).Trim()
					Dim firstWords = prefix.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
					For Each sWord In firstWords
						words.Add(New WordTimestamp(sWord, 0))
					Next
					' Each <mm:ss.xx> stamp is the start time of the word that follows it
					For Each m As Match In wordMatches
						Dim timestampMs As Long = ParseLrcTimeMs(m.Groups(1).Value)
						' 0 is reserved for "untimed", so a real 00:00.00 stamp is stored as 1 ms.
						' The writer turns 1 back into 00:00.00.
						If timestampMs = 0 Then timestampMs = 1
						' A negative parse result is treated as untimed.
						If timestampMs < 0 Then timestampMs = 0
						Dim wordText As String = m.Groups(2).Value.Trim()
						If Not String.IsNullOrEmpty(wordText) Then
							Dim wordParts = wordText.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
							' First word after the stamp gets its time
							words.Add(New WordTimestamp(wordParts(0), timestampMs))
							' Any additional words after spaces don't have timestamps
							For i As Integer = 1 To wordParts.Length - 1
								words.Add(New WordTimestamp(wordParts(i), 0))
							Next
						Else
							' Empty text between stamps = end timestamp for last word
							If words.Count > 0 AndAlso timestampMs > 0 Then
								words(words.Count - 1).EndTimeMs = timestampMs
							End If
						End If
					Next
					' Fill missing end times from the next word's start time
					For i As Integer = 0 To words.Count - 2
						' Only timed words take or lend an end time. E.g. word A starts at 1200
						' and word B at 1800, so A ends at 1800.
						If words(i).EndTimeMs = 0 AndAlso words(i).StartTimeMs > 0 AndAlso words(i + 1).StartTimeMs > 0 Then
							words(i).EndTimeMs = words(i + 1).StartTimeMs
						End If
					Next
					' Keyed by iEventNumber, which counts only timed lines, so the key equals the
					' item's position in the catalog before sorting.
					WordTimestamps(iEventNumber) = words
				End If

				iEventNumber += 1
			End If
		Next

		' Expand entries for multiple line timestamps and sort lines in ascending chronological order.
		' Stable sort preserves original file order for same-timestamp lines.
		ExpandAndSortLines(dicRepeatTimestamps)

		'Set the end execution time of the preceding line to the start of the next line
		For i = 0 To LyricsEventCatalog.Items.Count - 2
			LyricsEventCatalog.Items(i).EndTimeMs = LyricsEventCatalog.Items(i + 1).StartTimeMs
		Next
		If LyricsEventCatalog.Items.Count > 0 Then
			' Last line: give it a default 3-second duration
			With LyricsEventCatalog.Items(LyricsEventCatalog.Items.Count - 1)
				' The last line has no successor, so it ends 3000 ms after its start.
				.EndTimeMs = .StartTimeMs + 3000
			End With
		End If
	End Sub

	''' <summary>
	''' Expands repeating line timestamps and sorts all lines in ascending chronological order.
	''' Uses LINQ's OrderBy which is a stable sort (preserves file order for same-timestamp entries).
	''' </summary>
	Private Sub ExpandAndSortLines(repeatTimes As Dictionary(Of Integer, List(Of Long)))
		' Collect all (item, wordTimestamps) pairs including repeats of repeating lines
		Dim expanded As New List(Of KeyValuePair(Of SubtitleListitem, List(Of WordTimestamp)))
		' Relies on item position i matching the keys of WordTimestamps and repeatTimes, as
		' ParseFile builds them.
		For i = 0 To LyricsEventCatalog.Items.Count - 1
			Dim oItem = LyricsEventCatalog.Items(i)
			Dim words As List(Of WordTimestamp) = Nothing
			WordTimestamps.TryGetValue(i, words)
			expanded.Add(New KeyValuePair(Of SubtitleListitem, List(Of WordTimestamp))(oItem, words))
			Dim repeats As List(Of Long) = Nothing
			If repeatTimes.TryGetValue(i, repeats) Then
				For Each timestampMs In repeats
					Dim newItem = New SubtitleListitem()
					newItem._Text = oItem._Text
					newItem.StartTimeMs = timestampMs
					Dim newWords As List(Of WordTimestamp) = Nothing
					If words IsNot Nothing Then
						' Repeat copies shift every word by the gap between the two line starts.
						' E.g. original 10000, repeat 80000: a word at 10500 moves to 80500.
						' Max(1, …) keeps a shifted timed word from turning into 0 (untimed) or
						' going negative.
						Dim timeDelta As Long = timestampMs - oItem.StartTimeMs
						newWords = New List(Of WordTimestamp)
						For Each w In words
							Dim newStart As Long = If(w.StartTimeMs > 0, Math.Max(1L, w.StartTimeMs + timeDelta), 0)
							Dim newEnd As Long = If(w.EndTimeMs > 0, Math.Max(1L, w.EndTimeMs + timeDelta), 0)
							newWords.Add(New WordTimestamp(w.Word, newStart, newEnd))
						Next
					End If
					expanded.Add(New KeyValuePair(Of SubtitleListitem, List(Of WordTimestamp))(newItem, newWords))
				Next
			End If
		Next

		' Stable sort: preserves original file order for lines with the same timestamp
		Dim sorted = expanded.Select(Function(e, n) New With {.Entry = e, .N = n}).
			OrderBy(Function(x) x.Entry.Key.StartTimeMs).
			ThenBy(Function(x) x.N).
			Select(Function(x) x.Entry).ToList()

		' Rebuild collections
		LyricsEventCatalog.Items.Clear()
		WordTimestamps.Clear()
		For i = 0 To sorted.Count - 1
			sorted(i).Key._Index = i + 1
			LyricsEventCatalog.Items.Add(sorted(i).Key)
			' Word lists are re-keyed by sorted position to match the renumbered items; lines
			' without word timing get no key.
			If sorted(i).Value IsNot Nothing Then WordTimestamps(i) = sorted(i).Value
		Next
	End Sub

	''' <summary>
	''' Handles the logic for setting tag values. The first occurance of a tag is
	''' stored in the class property. Duplicate tags are preserved as ExtraHeaderLines
	''' to avoid silent data loss.
	''' </summary>
	''' <returns>The new value if this is the first occurrance of the tag, else the current value</returns>
	Private Function FirstTag(current As String, line As String, sTrim As String) As String
		' An empty stored value counts as absent, so a tag with an empty value is replaced by a
		' later duplicate instead of that duplicate going to ExtraHeaderLines.
		If String.IsNullOrEmpty(current) Then Return InterpretLine(line)
		' Duplicate tag — preserve it as an extra header line
		ExtraHeaderLines.Add(sTrim)
		Return current
	End Function

	Private Function InterpretLine(line As String) As String
		Return LrcTagValue(line)
	End Function

	Public ReadOnly Property Title() As String
		Get
			Return _Title
		End Get
	End Property
	Public ReadOnly Property Artist() As String
		Get
			Return _Artist
		End Get
	End Property
	Public ReadOnly Property Album() As String
		Get
			Return _Album
		End Get
	End Property
	Public ReadOnly Property Author() As String
		Get
			Return _Author
		End Get
	End Property
	Public ReadOnly Property LrcBy() As String
		Get
			Return _LrcBy
		End Get
	End Property
	Public ReadOnly Property Creator() As String
		Get
			Return _Creator
		End Get
	End Property
	Public ReadOnly Property Comment() As String
		Get
			Return _Comment
		End Get
	End Property
	Public ReadOnly Property Offset() As String
		Get
			Return _Offset
		End Get
	End Property
	Public ReadOnly Property Length() As String
		Get
			Return _Length
		End Get
	End Property
	Public ReadOnly Property Version() As String
		Get
			Return _Version
		End Get
	End Property
	Public ReadOnly Property Found() As Boolean
		Get
			Return _Found
		End Get
	End Property
End Class


''' <summary>
''' Writes enhanced LRC lyrics files
''' </summary>
Public Class EnhancedLrcWriter
	''' <summary>
	''' Saves the given lyrics events to an enhanced LRC file with new header tags
	''' </summary>
	''' <param name="filePath">The output file path</param>
	''' <param name="catalog">List of lyrics entries with timing and text data to use in generating the output file</param>
	''' <param name="wordTimestamps">Optional dictionary mapping line index to per-word timestamps. If provided and a line has word timestamps, enhanced &lt;word&gt; format is written for that line.</param>
	''' <param name="title">Title for [ti: ] header tag. If empty, the tag is not written</param>
	''' <param name="artist">Artist for [ar: ] header tag. If empty, the tag is not written</param>
	''' <param name="album">Album for [al: ] header tag. If empty, the tag is not written</param>
	''' <param name="editor">Editor for [by: ] header tag. If empty, the tag is not written</param>
	''' <param name="offset">Offset for [offset: ] header tag. If empty, the tag is not written</param>
	''' <param name="author">Author for [au: ] header tag. If empty, the tag is not written</param>
	''' <param name="length">Length for [length: ] header tag. If empty, the tag is not written</param>
	''' <param name="version">Version for [ve: ] header tag. If empty, the tag is not written</param>
	''' <param name="creator">Creator for [re: ] header tag. If empty, the tag is not written</param>
	''' <param name="comment">Comment for the first line of the file, written after a #. If empty, it is not written</param>
	Public Shared Sub SaveFile(filePath As String, catalog As SubtitleCatalog, wordTimestamps As Dictionary(Of Integer, List(Of WordTimestamp)), Optional title As String = "", Optional artist As String = "", Optional album As String = "", Optional editor As String = "", Optional offset As String = "", Optional author As String = "", Optional length As String = "", Optional version As String = "", Optional creator As String = "", Optional comment As String = "", Optional extraHeaderLines As IEnumerable(Of String) = Nothing)
		' The whole text is built before the write starts, so a failure here throws before any
		' file is touched.
		Dim sContent As String = GenerateString(catalog, wordTimestamps, title, artist, album, editor, offset, author, length, version, creator, comment, extraHeaderLines)
		' Encoding.UTF8 writes a byte order mark at the start of the file.
		modCommon.WriteFileSafely(filePath, Sub(sTemp) System.IO.File.WriteAllText(sTemp, sContent, System.Text.Encoding.UTF8))
	End Sub

	''' <summary>
	''' Generates a string of enhanced LRC lyrics text from the given lyrics events
	''' </summary>
	Public Shared Function GenerateString(catalog As SubtitleCatalog, wordTimestamps As Dictionary(Of Integer, List(Of WordTimestamp)), Optional title As String = "", Optional artist As String = "", Optional album As String = "", Optional editor As String = "", Optional offset As String = "", Optional author As String = "", Optional length As String = "", Optional version As String = "", Optional creator As String = "", Optional comment As String = "", Optional extraHeaderLines As IEnumerable(Of String) = Nothing) As String
		Dim sb As New StringBuilder()

		' Header tags are written in this fixed order, not in the order they were read, with the #
		' comment first.
		If Not String.IsNullOrEmpty(comment) Then sb.AppendLine("# " & comment)
		If Not String.IsNullOrEmpty(title) Then sb.AppendLine("[ti:" & title & "]")
		If Not String.IsNullOrEmpty(artist) Then sb.AppendLine("[ar:" & artist & "]")
		If Not String.IsNullOrEmpty(album) Then sb.AppendLine("[al:" & album & "]")
		If Not String.IsNullOrEmpty(author) Then sb.AppendLine("[au:" & author & "]")
		If Not String.IsNullOrEmpty(creator) Then sb.AppendLine("[re:" & creator & "]")
		If Not String.IsNullOrEmpty(length) Then sb.AppendLine("[length:" & length & "]")
		If Not String.IsNullOrEmpty(editor) Then sb.AppendLine("[by:" & editor & "]")
		If Not String.IsNullOrEmpty(offset) Then sb.AppendLine("[offset:" & offset & "]")
		If Not String.IsNullOrEmpty(version) Then sb.AppendLine("[ve:" & version & "]")
		If extraHeaderLines IsNot Nothing Then
			For Each sLine In extraHeaderLines
				sb.AppendLine(sLine)
			Next
		End If

		For lineIndex = 0 To catalog.Items.Count - 1
			Dim item As SubtitleListitem = catalog.Items(lineIndex)
			Dim sLineTimestamp As String = FormatTime(item.StartTimeMs)

			' Check if this line has per-word timestamps
			Dim words As List(Of WordTimestamp) = Nothing
			' Keys must be positions in catalog.Items as they stand now, so any reordering of the
			' items has to re-key this dictionary too.
			If wordTimestamps IsNot Nothing AndAlso wordTimestamps.ContainsKey(lineIndex) Then
				words = wordTimestamps(lineIndex)
			End If

			' The enhanced form is built from the words alone, so item._Text is not written for
			' such lines. Lists with no timed word fall back to the plain form.
			If words IsNot Nothing AndAlso words.Any(Function(w) w.StartTimeMs > 0) Then
				' Enhanced LRC format: [line-time]<word-time>word <end-time>
				Dim sbLine As New System.Text.StringBuilder()
				sbLine.Append("[" & sLineTimestamp & "]")
				For Each w As WordTimestamp In words
					' Untimed words get no stamp and simply follow the previous word, separated by
					' a space.
					If w.StartTimeMs > 0 Then sbLine.Append("<" & FormatTime(If(w.StartTimeMs = 1, 0, w.StartTimeMs)) & ">")
					sbLine.Append(w.Word & " ")
				Next
				' Append end timestamp on the last word if present
				Dim lastWord = words(words.Count - 1)
				' Only the last word's end time is written. Inner end times are derived again from
				' the next word's start when the file is read.
				If lastWord.EndTimeMs > 0 AndAlso lastWord.EndTimeMs > lastWord.StartTimeMs Then
					sbLine.Append("<" & FormatTime(lastWord.EndTimeMs) & ">")
				End If
				sb.AppendLine(sbLine.ToString().TrimEnd())
			Else
				' Plain LRC line
				sb.AppendLine("[" & sLineTimestamp & "]" & item._Text)
			End If
		Next

		Return sb.ToString()
	End Function

	Private Shared Function FormatTime(timeMs As Long) As String
		Return FormatLrcStamp(timeMs)
	End Function
End Class
