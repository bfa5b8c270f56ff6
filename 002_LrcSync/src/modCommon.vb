Imports System.ComponentModel
Imports System.IO

Module modCommon
    Public sConfigPath As String
    Public lyricsPreviewFile As lrcFile
    ''' <summary>
    ''' Both lists are 1-based and packed from index 1; index 0 is never used, so (5) holds five
    ''' entries and (20) holds twenty.
    ''' </summary>
    Public sRecentFolders(5) As String
    Public sRecentFiles(20) As String
    Public objRecentFilesIni, objPreviewColorIni, objFileOptionsIni As clsINI
    Public iLyricsScrollIncrement As Integer = 10
    Public iLyricsScrollInterval As Integer = 60
    Public iPreviewColorMode As Integer = 0
    Public sPreviewColorCustomForeground As String = "Gold"
    Public sPreviewColorCustomBackground As String = "Black"
    Public sPreviewColorLightWord As String = "LimeGreen"
    Public sPreviewColorDarkWord As String = "LimeGreen"
    Public sPreviewColorCustomWord As String = "LimeGreen"
    Public iOptionEditor As Integer = 0
    Public iOptionOffset As Integer = 0
    Public iOptionLength As Integer = 1
    Public AppDefaultFont As Font = New System.Drawing.Font("Segoe UI", 12)
    Public UnsyncFontOverride As Boolean = False
    Public UnsyncFont As Font = New System.Drawing.Font("Segoe UI", 12)
    Public FormattedFontOverride As Boolean = False
    Public FormattedFont As Font = New System.Drawing.Font("Segoe UI", 12)
    Public GridFontOverride As Boolean = False
    Public GridFont As Font = New System.Drawing.Font("Segoe UI", 12)
    Public PreviewFont As Font = New System.Drawing.Font("Calibri", 14, System.Drawing.FontStyle.Bold)

    'aFile is the generic alias for the most recently opened lrcFile
    Public aFile As lrcFile

    ''' <summary>
    ''' The folder ends in LrcSync\xml under the shared application-data folder. PrepareRecentFiles
    ''' must run before the other Prepare methods, because they build their paths from sConfigPath.
    ''' </summary>
    Public Sub CreateConfigDirectory()
        sConfigPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
        If sConfigPath = "" Then sConfigPath = "C:\"
        sConfigPath = Path.Combine(sConfigPath, "LrcSync")
        CheckMakePath(sConfigPath)
        sConfigPath = Path.Combine(sConfigPath, "xml")
        CheckMakePath(sConfigPath)
    End Sub
    Private Sub CheckMakePath(path As String)
        If Directory.Exists(path) = False Then
            Directory.CreateDirectory(path)
        End If
    End Sub

    Public Sub PrepareRecentFiles()
        CreateConfigDirectory()

        ' This re-reads the recent lists written by other running instances.
        objRecentFilesIni = New clsINI(sConfigPath & "\RecentFolders.ini")
        objRecentFilesIni.Load()
        LoadRecentPaths()
        LoadRecentFiles()
    End Sub

    Public Sub PreparePreviewColors()
        objPreviewColorIni = New clsINI(sConfigPath & "\Colors.ini")
        objPreviewColorIni.Load()
        LoadPreviewColors()
    End Sub

    Public Sub PrepareFileOptions()
        objFileOptionsIni = New clsINI(sConfigPath & "\Options.ini")
        objFileOptionsIni.Load()
        LoadFileOptions()
    End Sub
    Private Sub LoadFileOptions()
        Dim sEditor = objFileOptionsIni.GetString("Options", "Editor", "0")
        Dim sOffset = objFileOptionsIni.GetString("Options", "Offset", "0")
        Dim sLength = objFileOptionsIni.GetString("Options", "Length", "1")
        ' A value that fails to parse sets the option to 0, not to the default passed to
        ' GetString.
        Integer.TryParse(sEditor, iOptionEditor)
        Integer.TryParse(sOffset, iOptionOffset)
        Integer.TryParse(sLength, iOptionLength)
        AppDefaultFont = ReadFontSetting("AppDefaultFont", New Font("Segoe UI", 12))
        PreviewFont = ReadFontSetting("PreviewFont", New Font("Calibri", 14, FontStyle.Bold))
        ' Only the exact text "True" turns an override on; anything else counts as off.
        UnsyncFontOverride = objFileOptionsIni.GetString("Fonts", "UnsyncFontOverride", "False") = "True"
        UnsyncFont = ReadFontSetting("UnsyncFont", New Font("Segoe UI", 12))
        FormattedFontOverride = objFileOptionsIni.GetString("Fonts", "FormattedFontOverride", "False") = "True"
        FormattedFont = ReadFontSetting("FormattedFont", New Font("Segoe UI", 12))
        GridFontOverride = objFileOptionsIni.GetString("Fonts", "GridFontOverride", "False") = "True"
        GridFont = ReadFontSetting("GridFont", New Font("Segoe UI", 12))
    End Sub
    Private Function ReadFontSetting(key As String, defaultFont As Font) As Font
        Dim sFont As String = objFileOptionsIni.GetString("Fonts", key, "")
        If sFont = "" Then Return defaultFont
        Dim converter As TypeConverter = TypeDescriptor.GetConverter(GetType(Font))
        Try
            ' SaveFileOptions writes this marker. Entries without it are read with the current
            ' culture, so a size written with a decimal comma still converts.
            If objFileOptionsIni.GetString("Fonts", "FontFormat", "") = "Invariant" Then
                Return DirectCast(converter.ConvertFromInvariantString(sFont), Font)
            End If
            Return DirectCast(converter.ConvertFromString(sFont), Font)
        Catch
            Return defaultFont
        End Try
    End Function

    Public Sub SaveFileOptions()
        objFileOptionsIni.WriteString("Options", "Editor", iOptionEditor.ToString)
        objFileOptionsIni.WriteString("Options", "Offset", iOptionOffset.ToString)
        objFileOptionsIni.WriteString("Options", "Length", iOptionLength.ToString)
        Dim converter As TypeConverter = TypeDescriptor.GetConverter(GetType(Font))
        ' Fonts are always saved in invariant form, so a change of system culture cannot break
        ' them on the next load.
        objFileOptionsIni.WriteString("Fonts", "FontFormat", "Invariant")
        objFileOptionsIni.WriteString("Fonts", "AppDefaultFont", converter.ConvertToInvariantString(AppDefaultFont))
        objFileOptionsIni.WriteString("Fonts", "PreviewFont", converter.ConvertToInvariantString(PreviewFont))
        objFileOptionsIni.WriteString("Fonts", "UnsyncFontOverride", If(UnsyncFontOverride, "True", "False"))
        objFileOptionsIni.WriteString("Fonts", "UnsyncFont", converter.ConvertToInvariantString(UnsyncFont))
        objFileOptionsIni.WriteString("Fonts", "FormattedFontOverride", If(FormattedFontOverride, "True", "False"))
        objFileOptionsIni.WriteString("Fonts", "FormattedFont", converter.ConvertToInvariantString(FormattedFont))
        objFileOptionsIni.WriteString("Fonts", "GridFontOverride", If(GridFontOverride, "True", "False"))
        objFileOptionsIni.WriteString("Fonts", "GridFont", converter.ConvertToInvariantString(GridFont))
        objFileOptionsIni.Flush()
    End Sub
    Private Sub LoadPreviewColors()
        ' An unknown or missing mode maps to 1 (Light). The initial 0 therefore only lasts until
        ' settings are loaded.
        Select Case objPreviewColorIni.GetString("Preview", "Mode", "Light")
            Case "Dark"
                iPreviewColorMode = 2
            Case "Custom"
                iPreviewColorMode = 3
            Case Else
                iPreviewColorMode = 1
        End Select
        sPreviewColorCustomBackground = objPreviewColorIni.GetString("Custom", "BackColor", "Black")
        sPreviewColorCustomForeground = objPreviewColorIni.GetString("Custom", "ForeColor", "Gold")
        sPreviewColorLightWord = objPreviewColorIni.GetString("Light", "WordColor", "LimeGreen")
        sPreviewColorDarkWord = objPreviewColorIni.GetString("Dark", "WordColor", "LimeGreen")
        sPreviewColorCustomWord = objPreviewColorIni.GetString("Custom", "WordColor", "LimeGreen")
    End Sub
    Public Sub SavePreviewColors()
        ' Any mode other than 2 or 3 is saved as Light, mirroring LoadPreviewColors.
        Select Case iPreviewColorMode
            Case 2
                objPreviewColorIni.WriteString("Preview", "Mode", "Dark")
            Case 3
                objPreviewColorIni.WriteString("Preview", "Mode", "Custom")
            Case Else
                objPreviewColorIni.WriteString("Preview", "Mode", "Light")
        End Select
        objPreviewColorIni.WriteString("Custom", "BackColor", sPreviewColorCustomBackground)
        objPreviewColorIni.WriteString("Custom", "ForeColor", sPreviewColorCustomForeground)
        objPreviewColorIni.WriteString("Light", "WordColor", sPreviewColorLightWord)
        objPreviewColorIni.WriteString("Dark", "WordColor", sPreviewColorDarkWord)
        objPreviewColorIni.WriteString("Custom", "WordColor", sPreviewColorCustomWord)
        objPreviewColorIni.Flush()
    End Sub

    'Determine type of drive (network paths don't support ShellAPI)
    Public Function IsNetworkPath(path As String) As Boolean
        Try
            If String.IsNullOrEmpty(path) Then Return False
            ' A UNC path is treated as network without a drive lookup. A mapped drive is checked
            ' through DriveInfo. A path that raises an error counts as local.
            If path.StartsWith("\\") Then Return True
            Dim root = System.IO.Path.GetPathRoot(path)
            If String.IsNullOrEmpty(root) Then Return False
            Dim di = New DriveInfo(root)
            Return di.DriveType = DriveType.Network
        Catch
            Return False
        End Try
    End Function
    Private Sub LoadRecentPaths()
        ReDim sRecentFolders(5)
        Dim sTemp As String = ""
        Dim intCount As Integer = 0
        For i As Integer = 1 To 5
            sTemp = objRecentFilesIni.GetString("RecentFolder", i.ToString, "")
            If String.IsNullOrWhiteSpace(sTemp) Then Continue For
            ' Network folders are kept without an existence check. Local folders that no longer
            ' exist are dropped, and the list stays packed.
            If IsNetworkPath(sTemp) Then
                'Do not verify path
                intCount = intCount + 1
                sRecentFolders(intCount) = sTemp
            ElseIf Directory.Exists(sTemp) Then
                'Verify that the folder path exists
                intCount = intCount + 1
                sRecentFolders(intCount) = sTemp
            End If
        Next
    End Sub
    Private Sub LoadRecentFiles()
        For i As Integer = 1 To 20
            sRecentFiles(i) = objRecentFilesIni.GetString("RecentFile", i.ToString, "")
        Next
    End Sub
    'Reload the lists from the files (Multiple instances)
    Private Sub ReloadRecentLists()
        objRecentFilesIni.Load()
        LoadRecentFiles()
        Dim sTemp As String
        Dim sFolders(5) As String
        Dim intCount As Integer = 0
        ' Unlike LoadRecentPaths, this keeps every non-empty entry without checking that it
        ' exists.
        For i As Integer = 1 To 5
            sTemp = objRecentFilesIni.GetString("RecentFolder", i.ToString, "")
            If sTemp = "" Then Continue For
            intCount = intCount + 1
            sFolders(intCount) = sTemp
        Next
        sRecentFolders = sFolders
    End Sub
    Public Sub SaveRecentPaths(target As String)
        'reload the lists from the files (Multiple instances)
        ReloadRecentLists()
        'Now insert the newly added folder at the front of the list
        Dim count As Integer = 0
        Dim temp(5) As String
        temp(1) = target
        count = 1
        For i = 1 To 5
            ' Caps the list at five, with the new target in slot 1. Saving B into [A,B,C] gives
            ' [B,A,C].
            If count >= 5 Then Exit For
            If Not String.IsNullOrEmpty(sRecentFolders(i)) Then
                If sRecentFolders(i) <> target Then
                    count = count + 1
                    temp(count) = sRecentFolders(i)
                End If
            End If
        Next
        'Save each of the temp folders
        For i = 1 To 5
            sRecentFolders(i) = temp(i)
            objRecentFilesIni.WriteString("RecentFolder", i.ToString, sRecentFolders(i))
        Next
        objRecentFilesIni.Flush()
    End Sub
    Public Sub SaveRecentFiles(target As String)
        'reload the lists from the files (Multiple instances)
        ReloadRecentLists()
        'Now insert the newly added file at the front of the list
        Dim count As Integer = 0
        Dim temp(20) As String
        count = 1
        temp(count) = target
        For i = 1 To 20
            ' Same move-to-front rule as the folders: the target is placed first, its duplicates
            ' are removed, and the list is capped at twenty.
            If count >= 20 Then Exit For
            If Not String.IsNullOrEmpty(sRecentFiles(i)) Then
                If sRecentFiles(i) <> target Then
                    count = count + 1
                    temp(count) = sRecentFiles(i)
                End If
            End If
        Next
        'Save each of the temp files
        For i = 1 To 20
            sRecentFiles(i) = temp(i)
            objRecentFilesIni.WriteString("RecentFile", i.ToString, sRecentFiles(i))
        Next
        objRecentFilesIni.Flush()
    End Sub
    ''' <summary>
    ''' Update an existing recent-file entry in place when the file is renamed
    ''' from oldPath to newPath. This preserves LRU order instead of evicting
    ''' and re-adding (which would push the entry to the top of the list).
    ''' </summary>
    Public Sub RenameRecentFile(oldPath As String, newPath As String)
        ReloadRecentLists()
        Dim changed = False
        For i = 1 To 20
            ' Matching ignores case, and every slot holding oldPath is updated.
            If String.Equals(sRecentFiles(i), oldPath, StringComparison.OrdinalIgnoreCase) Then
                sRecentFiles(i) = newPath
                objRecentFilesIni.WriteString("RecentFile", i.ToString, newPath)
                changed = True
            End If
        Next
        If changed Then objRecentFilesIni.Flush()
    End Sub
    ''' <summary>
    ''' Remove target from the recent-files list in place (preserves order of remaining entries)
    ''' </summary>
    Public Sub RemoveRecentFile(target As String)
        ReloadRecentLists()
        Dim count As Integer = 0
        Dim temp(20) As String
        For i = 1 To 20
            ' The remaining entries shift up to stay packed. Emptied tail slots are written as
            ' blank.
            If Not String.IsNullOrEmpty(sRecentFiles(i)) AndAlso sRecentFiles(i) <> target Then
                count = count + 1
                If count <= 20 Then temp(count) = sRecentFiles(i)
            End If
        Next
        For i = 1 To 20
            sRecentFiles(i) = temp(i)
            objRecentFilesIni.WriteString("RecentFile", i.ToString, sRecentFiles(i))
        Next
        objRecentFilesIni.Flush()
    End Sub
    Public Function FormatLrcTime(timeMS As Long) As String
        If timeMS < 0 Then timeMS = 0
        ' Truncates to hundredths: 61,234 ms gives "01:01.23". Minutes widen past two digits, so
        ' 6,000,000 ms gives "100:00.00".
        Return String.Format("{0:00}", timeMS \ 60000) & ":" & _
               String.Format("{0:00}", (timeMS \ 1000) Mod 60) & "." & _
               String.Format("{0:00}", (timeMS Mod 1000) \ 10)
    End Function
    Public Function FormatLrcStamp(timeMS As Long) As String
        ' Format a time value (in milliseconds) as an LRC stamp string "mm:ss.xx" or "mm:ss.xxx".
        If timeMS < 0 Then timeMS = 0
        Dim ms = timeMS Mod 1000
        ' Keeps two digits when no precision is lost, otherwise three: 61,230 gives "01:01.23" and
        ' 61,234 gives "01:01.234".
        Dim fraction = If(ms Mod 10 = 0, String.Format("{0:00}", ms \ 10), String.Format("{0:000}", ms))
        Return String.Format("{0:00}", timeMS \ 60000) & ":" & _
               String.Format("{0:00}", (timeMS \ 1000) Mod 60) & "." & fraction
    End Function
    Public Function TryParseLrcTimeInput(input As String, ByRef timeMs As Integer) As Boolean
        timeMs = 0
        ' Blank input counts as a valid zero, not a failure.
        If String.IsNullOrWhiteSpace(input) Then Return True
        Dim value = input.Trim().Replace("<", "").Replace(">", "").Replace("[", "").Replace("]", "").Trim()
        If value = "" Then Return True
        ' Seconds may run past two digits only when no minutes part is given, e.g. "90.5". The
        ' fraction separator may be '.', ',' or ':'.
        Dim match = System.Text.RegularExpressions.Regex.Match(value, "^(?:(\d{1,5}):)?(\d{1,2}|\d+(?=[.,]|$))(?:[.:,](\d{1,3}))?$")
        If Not match.Success Then Return False
        Dim minutes = If(match.Groups(1).Success, Long.Parse(match.Groups(1).Value, System.Globalization.CultureInfo.InvariantCulture), 0L)
        Dim seconds = Long.Parse(match.Groups(2).Value, System.Globalization.CultureInfo.InvariantCulture)
        ' With minutes present, seconds above 59 are rejected, so "1:75" fails.
        If match.Groups(1).Success AndAlso seconds > 59L Then Return False
        Dim fraction As Long = 0L
        ' The fraction is scaled by its digit count: ".5" is 500 ms and ".34" is 340 ms, so
        ' "01:02.34" gives 62,340.
        If match.Groups(3).Success Then fraction = Long.Parse(match.Groups(3).Value, System.Globalization.CultureInfo.InvariantCulture) * CLng(Math.Pow(10, 3 - match.Groups(3).Value.Length))
        Dim totalMs = (minutes * 60L + seconds) * 1000L + fraction
        ' Up to 99999 minutes can match, which overflows Integer. Such input is rejected, not
        ' wrapped.
        If totalMs > Integer.MaxValue Then Return False
        timeMs = CInt(totalMs)
        Return True
    End Function

    ''' <summary>
    ''' The lenient counterpart never fails. Parts that cannot be parsed become 0, and input with
    ''' more than one colon yields 0.
    ''' </summary>
    Public Function ParseLrcTimeInput(input As String) As Integer
        ' Parse manually entered LRC-time-strings and convert the input to milliseconds.
        ' Best accepted Examples: [12.34], [01:12.34], [01:12]... The user should be
        ' advised that wrong formatted input will automatically be converted to compatible time-strings.
        If String.IsNullOrWhiteSpace(input) Then Return 0
        input = input.Trim()
        input = input.Replace("<", "").Replace(">", "").Replace("[", "").Replace("]", "")

        Dim minutes As Integer = 0
        Dim seconds As Double = 0
        Dim parts As String() = input.Split(New Char() {":"c})
        If parts.Length = 2 Then
            Integer.TryParse(parts(0), minutes)
            Double.TryParse(parts(1), System.Globalization.NumberStyles.Any, System.Globalization.CultureInfo.InvariantCulture, seconds)
        ElseIf parts.Length = 1 Then
            Double.TryParse(parts(0), System.Globalization.NumberStyles.Any, System.Globalization.CultureInfo.InvariantCulture, seconds)
        End If

        ' "01:12.34" gives 60,000 + 12,340 = 72,340 ms. Negative totals return 0, and large totals
        ' are clamped to Integer.MaxValue.
        Dim total As Double = minutes * 60000.0 + seconds * 1000.0
        If Double.IsNaN(total) OrElse total < 0 Then Return 0
        Return CInt(Math.Min(Math.Round(total), Integer.MaxValue))
    End Function
    Public Function ColorFromSetting(value As String) As System.Drawing.Color
        If String.IsNullOrWhiteSpace(value) Then Return System.Drawing.Color.Empty
        Dim text = value.Trim().TrimStart("#"c)
        Dim argb As Integer
        ' With HexNumber, eight digits can set the sign bit. "FF000000" parses as a negative
        ' Integer, which FromArgb takes as an opaque alpha.
        If text.Length = 8 AndAlso Integer.TryParse(text, System.Globalization.NumberStyles.HexNumber, System.Globalization.CultureInfo.InvariantCulture, argb) Then Return System.Drawing.Color.FromArgb(argb)
        ' Six digits carry no alpha, so the colour is forced fully opaque.
        If text.Length = 6 AndAlso Integer.TryParse(text, System.Globalization.NumberStyles.HexNumber, System.Globalization.CultureInfo.InvariantCulture, argb) Then Return System.Drawing.Color.FromArgb(255, System.Drawing.Color.FromArgb(argb))
        Return System.Drawing.Color.FromName(value.Trim())
    End Function
    ''' <summary>
    ''' Requiring digits on both sides of the colon keeps metadata tags such as [ti:...] from
    ''' matching. The fraction may use '.' or ':' and may be empty.
    ''' </summary>
    Private ReadOnly regexLeadingStamp As New System.Text.RegularExpressions.Regex("^\s*\[(\d+:\d+(?:[.:]\d*)?)\]", System.Text.RegularExpressions.RegexOptions.Compiled)
    ''' <summary>
    ''' Parses a single LRC time stamp (e.g. "01:02.34") into milliseconds.
    ''' Returns -1 if the string is not a valid time stamp.
    ''' </summary>
    Public Function ParseLrcTimeMs(stamp As String) As Long
        If stamp Is Nothing Then Return -1
        ' Splitting on both ':' and '.' means "01:02:34" is read the same as "01:02.34".
        Dim parts = stamp.Trim().Split(New Char() {":"c, "."c})
        If parts.Length < 2 OrElse parts.Length > 3 Then Return -1
        Dim minutes As Integer
        If Not Integer.TryParse(parts(0), minutes) OrElse minutes < 0 Then Return -1
        Dim seconds As Integer
        If Not Integer.TryParse(parts(1), seconds) OrElse seconds < 0 OrElse seconds > 59 Then Return -1
        Dim fraction As Integer = 0
        If parts.Length = 3 Then
            Dim ms As String = parts(2)
            ' The fraction is cut to three digits and right-padded. "34" gives 340 ms, "5" gives
            ' 500 and "" gives 0.
            If ms.Length > 3 Then ms = ms.Substring(0, 3)
            If ms.Length > 0 AndAlso (Not Integer.TryParse(ms.PadRight(3, "0"c), fraction) OrElse fraction < 0) Then Return -1
        End If
        Return ((CLng(minutes) * 60) + seconds) * 1000 + fraction
    End Function

    Public Function SplitLeadingStamps(line As String, ByRef text As String) As List(Of Long)
        ' Strips all leading [mm:ss.xxx] timestamps from the line and returns
        ' their times. Only these real LRC time tags are stripped (a stamp at
        ' the very start of the line followed directly by text) - metadata
        ' tags such as [ti:], [ar:], [al:] are never touched.
        Dim stamps As New List(Of Long)()
        ' A null line yields empty text and no stamps.
        Dim remainder As String = If(line, "")
        Dim m = regexLeadingStamp.Match(remainder)
        Do While m.Success
            Dim timeMs As Long = ParseLrcTimeMs(m.Groups(1).Value)
            ' A stamp with out-of-range seconds stops stripping and stays in the returned text.
            If timeMs < 0 Then Exit Do
            stamps.Add(timeMs)
            ' Repeated stamps such as "[00:12.00][01:30.00]text" each add one time.
            remainder = remainder.Substring(m.Length)
            m = regexLeadingStamp.Match(remainder)
        Loop
        text = remainder.Trim()
        Return stamps
    End Function
    ''' <summary>
    ''' Return the value portion of an LRC tag line ([xx:value] -> value).
    ''' Returns an empty string if the line isn't a tag.
    ''' </summary>
    Public Function LrcTagValue(line As String) As String
        Dim s = line.Trim()
        Dim i = s.IndexOf(":"c)
        If i < 0 Then Return ""
        s = s.Substring(i + 1)
        ' "[ti:Song]" gives "Song". The value is not trimmed.
        If s.EndsWith("]") Then s = s.Substring(0, s.Length - 1)
        Return s
    End Function
    ''' <summary>
    ''' Reads any text file, detecting its encoding from the BOM (UTF-8,
    ''' UTF-16 LE/BE). Legacy files without a BOM are decoded as UTF-8 when
    ''' valid, falling back to the system default codepage otherwise.
    ''' </summary>
    Public Function ReadTextFile(path As String) As String
        Dim bytes = System.IO.File.ReadAllBytes(path)
        ' BOMs are checked before any guessing and stripped from the result.
        If bytes.Length >= 3 AndAlso bytes(0) = &HEF AndAlso bytes(1) = &HBB AndAlso bytes(2) = &HBF Then
            Return System.Text.Encoding.UTF8.GetString(bytes, 3, bytes.Length - 3)
        End If
        If bytes.Length >= 2 AndAlso bytes(0) = &HFF AndAlso bytes(1) = &HFE Then
            Return System.Text.Encoding.Unicode.GetString(bytes, 2, bytes.Length - 2)
        End If
        If bytes.Length >= 2 AndAlso bytes(0) = &HFE AndAlso bytes(1) = &HFF Then
            Return System.Text.Encoding.BigEndianUnicode.GetString(bytes, 2, bytes.Length - 2)
        End If
        Try
            ' The throwing decoder is what lets invalid UTF-8 reach the fallback. Plain ASCII
            ' decodes here unchanged.
            Return New System.Text.UTF8Encoding(False, True).GetString(bytes)
        Catch ex As System.Text.DecoderFallbackException
            ' Common legacy encoding in Windows Hebrew LRC files. Only use it
            ' when the content actually looks like Hebrew single-byte text.
            If System.Text.Encoding.Default.CodePage <> 1255 AndAlso LooksLikeHebrew1255(bytes) Then
                Return System.Text.Encoding.GetEncoding(1255).GetString(bytes)
            End If
            Return System.Text.Encoding.Default.GetString(bytes)
        End Try
    End Function

    ''' <summary>
    ''' Reads any text file into lines using ReadTextFile's encoding detection
    ''' (handles UTF-8/UTF-16, not just the system default codepage).
    ''' </summary>
    Public Function ReadTextFileLines(path As String) As List(Of String)
        Dim lines As New List(Of String)()
        Using reader As New System.IO.StringReader(ReadTextFile(path))
            Dim line = reader.ReadLine()
            Do While line IsNot Nothing
                lines.Add(line)
                line = reader.ReadLine()
            Loop
        End Using
        Return lines
    End Function

    Private Function LooksLikeHebrew1255(bytes As Byte()) As Boolean
        Dim highBytes As Integer = 0
        Dim letters As Integer = 0
        Dim run As Integer = 0
        Dim consonantRun As Integer = 0
        ' Running one index past the end acts as a sentinel, closing any run that reaches the last
        ' byte. The i < bytes.Length guards keep that step from reading the array.
        For i = 0 To bytes.Length
            Dim letter = i < bytes.Length AndAlso bytes(i) >= &HE0 AndAlso bytes(i) <= &HFA
            Dim vowel = i < bytes.Length AndAlso bytes(i) >= &HC0 AndAlso bytes(i) <= &HD3
            If i < bytes.Length AndAlso bytes(i) >= &H80 Then highBytes += 1
            ' Vowel-point bytes only extend a run that a letter byte started.
            If letter OrElse (vowel AndAlso run > 0) Then
                run += 1
                If letter Then consonantRun += 1
            Else
                ' Only runs with at least three letter bytes count as words.
                If consonantRun >= 3 Then letters += run
                run = 0
                consonantRun = 0
            End If
        Next
        ' More than half of the high bytes must sit in word runs: 6 of 10 gives 12 > 10. An empty
        ' or pure-ASCII file returns False.
        Return highBytes > 0 AndAlso letters * 2 > highBytes
    End Function

    ''' <summary>
    ''' Writes via a temp file and a process-id-unique temp name, replacing
    ''' the target only on success and deleting the temp file on failure - so
    ''' concurrent saves can't clobber each other's temp files and a crash
    ''' leaves no orphaned temp file behind.
    ''' </summary>
    Public Sub WriteFileSafely(target As String, write As Action(Of String))
        ' "song.lrc" becomes "song.lrc.1234.tmp". The write delegate must create the file at the
        ' path it is given.
        Dim tempPath As String = target & "." & System.Diagnostics.Process.GetCurrentProcess().Id.ToString() & ".tmp"
        Try
            write(tempPath)
        Catch
            Try
                IO.File.Delete(tempPath)
            Catch
            End Try
            Throw
        End Try
        Try
            If IO.File.Exists(target) Then
                ' File.Replace swaps the file in one step but requires an NTFS volume;
                ' fall back to a straight overwrite on file systems without replace support.
                Try
                    ' No backup copy is kept.
                    IO.File.Replace(tempPath, target, Nothing)
                Catch ex As IO.IOException
                    IO.File.Copy(tempPath, target, True)
                    IO.File.Delete(tempPath)
                End Try
            Else
                IO.File.Move(tempPath, target)
            End If
        Catch
            Try
                If IO.File.Exists(tempPath) Then IO.File.Delete(tempPath)
            Catch
            End Try
            Throw
        End Try
    End Sub

    Public Sub OpenLink(sTargetPath As String)
        If String.IsNullOrEmpty(sTargetPath) Then Exit Sub
        ' Launching on a pool thread keeps a slow shell start from blocking the UI. The error box
        ' is therefore shown from that thread.
        Task.Run(Sub() DoShell(sTargetPath))
    End Sub
    Private Sub DoShell(targetPath As String)
        Try
            ShellStart(targetPath)
        Catch ex As Exception
            MsgBox("Unable to run " & targetPath & vbCrLf & "Error: " & ex.Message, MsgBoxStyle.OkOnly, "File Error")
        End Try
    End Sub
    ''' <summary>
    ''' Opens an address or file as the shell does. Mono 6 on Linux no longer hands a shell start
    ''' of an address to xdg-open ("Cannot find the specified file", mono/mono#19836), so there
    ''' xdg-open is started by name.
    ''' </summary>
    Public Sub ShellStart(target As String)
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            Process.Start("xdg-open", """" & target & """")
        Else
            Process.Start(target)
        End If
    End Sub
    ''' <summary>
    ''' Returns the DPI scale factor relative to the 96 DPI baseline.
    ''' 1.0 = standard 100% scaling; 1.5 = 150%; 2.0 = 200%; etc.
    ''' </summary>
    Public Function GetDpiScaleFactor(f As Form) As Single
        Try
            ' 144 DPI gives 1.5. A failed DPI read means no scaling.
            Using g As Graphics = f.CreateGraphics()
                Return g.DpiX / 96.0F
            End Using
        Catch ex As Exception
            Return 1.0F
        End Try
    End Function
    ''' <summary>
    ''' Scales the form's ClientSize based on the monitor DPI factor
    ''' when WinForms AutoScaleMode has not already scaled it.
    ''' </summary>
    ''' <param name="f">Form to scale</param>
    ''' <param name="scaleFactor">DPI factor (1.0 = 100% scaling at base 96 DPI)</param>
    Public Sub ScaleClientSize(f As Form, scaleFactor As Single)
        ' Scaling only when WinForms has not already done so avoids doubling the size. At 1.5,
        ' 800x600 becomes 1200x900.
        If scaleFactor > 1.0F AndAlso Not IsAutoScaled(f) Then
            f.ClientSize = New Size(CInt(f.ClientSize.Width * scaleFactor), _
                            CInt(f.ClientSize.Height * scaleFactor))
        End If
        FitToWorkingArea(f)
    End Sub
    Private Function IsAutoScaled(f As Form) As Boolean
        If f.AutoScaleMode = AutoScaleMode.None OrElse f.AutoScaleMode = AutoScaleMode.Inherit Then
            Return False
        ElseIf f.AutoScaleDimensions.Width <= 0.0F Then
            Return False
        Else
            ' A ratio of 144/96 = 1.5 means already scaled. The 5% margin absorbs rounding in
            ' font-based dimensions.
            Return (f.CurrentAutoScaleDimensions.Width / f.AutoScaleDimensions.Width) > 1.05F
        End If
    End Function
    ''' <summary>
    ''' Keeps a form from being larger than the screen on 100% scaled monitors,
    ''' clamps the Form's MinimumSize so it never demands more space than the
    ''' working area (which would request an off-screen window), and re-clamps
    ''' the current size and position to the working area.
    ''' </summary>
    Public Sub FitToWorkingArea(f As Form)
        Dim wa = Screen.FromControl(f).WorkingArea
        ' MinimumSize is shrunk before Size, because a Size below MinimumSize would be pushed back
        ' up.
        If f.MinimumSize.Width > wa.Width OrElse f.MinimumSize.Height > wa.Height Then
            f.MinimumSize = New Size( _
                Math.Min(f.MinimumSize.Width, wa.Width), _
                Math.Min(f.MinimumSize.Height, wa.Height))
        End If
        If f.Width > wa.Width OrElse f.Height > wa.Height Then
            f.Size = New Size( _
                Math.Min(f.Width, wa.Width), _
                Math.Min(f.Height, wa.Height))
        End If
        ' Maximized and minimized windows are left alone. Width and height already fit, so
        ' clamping both edges keeps the whole window inside.
        If Not wa.Contains(f.Bounds) AndAlso f.WindowState = FormWindowState.Normal Then
            f.Location = New Point( _
                Math.Max(wa.Left, Math.Min(f.Left, wa.Right - f.Width)), _
                Math.Max(wa.Top, Math.Min(f.Top, wa.Bottom - f.Height)))
        End If
    End Sub

End Module
