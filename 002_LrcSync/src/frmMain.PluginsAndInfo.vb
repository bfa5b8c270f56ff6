' Builds the karaoke-style preview states for a word-timed line, keeps the metadata label, its
' tooltip, the properties text and the lyrics tab caption in step with myTimeline, and loads lyric
' search plugins from a folder into a menu. A plugin menu click reads tags from the selected media
' file, falling back to timeline fields, and hands them to the plugin. If the user accepts the
' result, the plugin's synced LRC text is parsed through a temp file into _LyricsCatalog and the
' grids, or its plain text is placed in txtRaw. The methods share myTimeline, _LyricsCatalog,
' _WordTimestamps, _IsEnhancedMode and bDirtyFile. UpdateMetaLabel also refreshes the properties
' view and tab caption, so callers need only that one call.
Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Text
Imports Infragistics.Win.UltraWinTabControl
Imports TenTec.Windows.iGridLib

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses further down bind to them; ctxRaw_Opening enables
    ''' or disables both items each time the menu opens.
    ''' </summary>
    Private WithEvents mnuRawPaste As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuRawPastePlain As System.Windows.Forms.ToolStripMenuItem

#Region "Enhanced Preview States"

    Private Sub BuildEnhancedPreviewStates(ByVal lineIndex As Integer)
        ' Cleared before the early return, so a line with no word timings leaves an empty list
        ' rather than the previous line's states.
        _EnhancedPreviewStates.Clear()
        If Not _WordTimestamps.ContainsKey(lineIndex) Then Return

        Dim previewSpanColor As String = PreviewWordColor()

        Dim words As List(Of WordTimestamp) = _WordTimestamps(lineIndex)
        Dim initText As String = ""
        For i As Integer = 0 To words.Count - 1
            initText &= HtmlEscape(words(i).Word)
            ' A space goes between words unless the word already ends with one, and no space
            ' follows the last word; the same rule is repeated for every state so the text never
            ' shifts between states.
            If i < words.Count - 1 AndAlso Not words(i).Word.EndsWith(" ") Then initText &= " "
        Next
        _EnhancedPreviewStates.Add(New KeyValuePair(Of Integer, String)(0, initText))

        For wordIdx As Integer = 0 To words.Count - 1
            ' A start of zero or less counts as untimed and gets no state of its own, but it is
            ' still coloured in later states because every index up to wordIdx is wrapped.
            If words(wordIdx).StartTimeMs <= 0 Then Continue For
            Dim stateHtml As String = ""
            For j As Integer = 0 To words.Count - 1
                If j <= wordIdx Then
                    stateHtml &= String.Format("<span style=""color:{0};"">{1}</span>", previewSpanColor, HtmlEscape(words(j).Word))
                Else
                    stateHtml &= HtmlEscape(words(j).Word)
                End If
                If j < words.Count - 1 AndAlso Not words(j).Word.EndsWith(" ") Then stateHtml &= " "
            Next
            ' States are added in word order, not sorted by time, so any consumer relying on time
            ' order depends on the words already being in time order.
            _EnhancedPreviewStates.Add(New KeyValuePair(Of Integer, String)(CInt(words(wordIdx).StartTimeMs), stateHtml))
        Next
    End Sub

#End Region

    ' used to push message to history control
    Private Sub AddHistory(msg As String)
        ' Invoke blocks until the UI thread runs the call; the re-entered call then sees
        ' InvokeRequired as False and appends directly.
        If txtHistory.InvokeRequired Then
            ' This code is running on a background thread and needs to use Invoke to 
            ' pass around calls to the main thread.
            txtHistory.Invoke(New Action(Of String)(AddressOf AddHistory), msg)
        Else
            ' Local 24-hour time only, with no date, so entries from different days cannot be told
            ' apart.
            Dim timestamp As String = DateTime.Now.ToString("HH:mm:ss")
            txtHistory.AppendText($"[{timestamp}] {msg}" & vbCrLf)
            txtHistory.ScrollToCaret()
        End If
    End Sub

    ' Show the Title tag on lblMetaInfo and all available tags as a tooltip.
    Private Sub UpdateMetaLabel(title As String, artist As String, album As String)
        ' The label shows only the title, while the tooltip lists each non-empty tag on its own
        ' line; TrimEnd drops the final line break, and with all three tags empty the tooltip is
        ' empty.
        lblMetaInfo.Text = If(String.IsNullOrEmpty(title), "", title)
        Dim sb As New System.Text.StringBuilder()
        If Not String.IsNullOrEmpty(title) Then sb.AppendLine("Title: " & title)
        If Not String.IsNullOrEmpty(artist) Then sb.AppendLine("Artist: " & artist)
        If Not String.IsNullOrEmpty(album) Then sb.AppendLine("Album: " & album)
        MetaToolTip.SetToolTip(lblMetaInfo, sb.ToString().TrimEnd())
        ' These two read from myTimeline and _IsEnhancedMode, not from the parameters, so the
        ' timeline must already hold the values being shown.
        UpdatePropertiesView()
        UpdateLyricsTabText()
    End Sub

    ' Reflect Author (Lyrics/Instrumental) and Format (LRC/eLRC) on tab 0
    Private Sub UpdateLyricsTabText()
        ' Guard for when the tab control has not been created or has no tabs yet.
        If ultraTabs4 Is Nothing OrElse ultraTabs4.Tabs.Count = 0 Then Return
        Dim tabLabel As String = "Lyrics"
        ' The comparison ignores case, so an Author of "instrumental" in enhanced mode gives the
        ' caption "Instrumental - eLRC".
        If String.Equals(myTimeline.Author, "Instrumental", StringComparison.OrdinalIgnoreCase) Then
            tabLabel = "Instrumental"
        End If
        Dim fmt As String = If(_IsEnhancedMode, "eLRC", "LRC")
        ultraTabs4.Tabs(0).Text = $"{tabLabel} - {fmt}"
    End Sub

    Private Sub UpdatePropertiesView()
        If txtPropertiesView Is Nothing Then Return
        Dim sb As New System.Text.StringBuilder()
        sb.AppendLine("Title: " & myTimeline.Title)
        sb.AppendLine("Artist: " & myTimeline.Artist)
        sb.AppendLine("Album: " & myTimeline.Album)
        sb.AppendLine("Author: " & myTimeline.Author)
        ' Editor and Version share one line and the line is left out when both are empty; Creator
        ' "X" with no Version gives "Editor: X".
        Dim editorVer As String = ""
        If Not String.IsNullOrEmpty(myTimeline.Creator) Then editorVer &= "Editor: " & myTimeline.Creator
        If Not String.IsNullOrEmpty(myTimeline.Version) Then
            If editorVer <> "" Then editorVer &= ", "
            editorVer &= "Version: " & myTimeline.Version
        End If
        If editorVer <> "" Then sb.AppendLine(editorVer)
        sb.AppendLine("Length: " & myTimeline.Length)
        sb.AppendLine("LRC By: " & myTimeline.LrcBy)
        sb.AppendLine("Offset: " & myTimeline.Offset)
        sb.AppendLine("Comment: " & myTimeline.Comment)
        ' Shows 0 when no catalog has been loaded yet.
        sb.AppendLine("Lines: " & If(_LyricsCatalog IsNot Nothing, _LyricsCatalog.Items.Count.ToString(), "0"))
        ' The file block appears only when the open LRC path exists on disk; "F" is the current
        ' culture's full date and long time pattern.
        If IO.File.Exists(sSelectedTarget) Then
            sb.AppendLine()
            sb.AppendLine("File Info:")
            sb.AppendLine("File Created: " & IO.File.GetCreationTime(sSelectedTarget).ToString("F"))
            sb.AppendLine("File Last Modified: " & IO.File.GetLastWriteTime(sSelectedTarget).ToString("F"))
        End If
        sb.AppendLine()
        sb.AppendLine("Format: " & If(_IsEnhancedMode, "Enhanced LRC", "Standard LRC"))
        txtPropertiesView.Text = sb.ToString()
    End Sub

    ''' <summary>
    ''' These attributes let the .NET Framework deliver an AccessViolationException to the Catch
    ''' below instead of ending the process.
    ''' </summary>
    <HandleProcessCorruptedStateExceptions, Security.SecurityCritical>
    Private Shared Sub TryReadMediaTags(ByVal pathName As String,
                                        ByRef title As String,
                                        ByRef artist As String,
                                        ByRef album As String)
        ' Once the shared crash flag on frmExplore is set, the tag library is never called again;
        ' the ByRef arguments then keep whatever values the caller passed in.
        If frmExplore._audioGenieCrashed Then Exit Sub
        Try
            ' If a step throws partway through, any tags assigned before the throw stay in the
            ' ByRef arguments.
            AudioGenie4.AUDIOAnalyzeFile(pathName)
            title = AudioGenie4.AUDIOTitle
            artist = AudioGenie4.AUDIOArtist
            album = AudioGenie4.AUDIOAlbum
        Catch ex As AccessViolationException
            ' Sets the flag shared with frmExplore, so later tag reads from either form skip the
            ' library.
            frmExplore._audioGenieCrashed = True
        Catch ex As Exception
        End Try
    End Sub

    ' Called when a search-source menu item is clicked. Hands the track tags to the plugin, shows
    ' its search dialog and loads the result.
    Private Sub OnSearchPluginClick(sender As Object, e As EventArgs)
        ' The plugin instance was stored in the menu item's Tag by LoadSearchPlugins.
        Dim plugin As ILrcSearchPlugin = CType(CType(sender, ToolStripMenuItem).Tag, ILrcSearchPlugin)

        Dim syncTitle As String = ""
        Dim syncArtist As String = ""
        Dim syncAlbum As String = ""
        ' Tags from the media file take priority, and each empty one falls back separately to the
        ' matching timeline field.
        If Not String.IsNullOrEmpty(sSelectedMediaTarget) AndAlso File.Exists(sSelectedMediaTarget) Then
            TryReadMediaTags(sSelectedMediaTarget, syncTitle, syncArtist, syncAlbum)
        End If
        If String.IsNullOrEmpty(syncTitle) Then syncTitle = myTimeline.Title
        If String.IsNullOrEmpty(syncArtist) Then syncArtist = myTimeline.Artist
        If String.IsNullOrEmpty(syncAlbum) Then syncAlbum = myTimeline.Album
        ' The context must be set before ShowSearchDialog so the dialog can start from these
        ' values.
        plugin.SetContext(sSelectedMediaTarget, syncTitle, syncArtist, syncAlbum)

        If plugin.ShowSearchDialog(Me) = DialogResult.OK Then
            ' Confirmation is asked only when a synced result would replace existing grid rows;
            ' answering No leaves both the metadata and the lyrics unchanged.
            If Not String.IsNullOrEmpty(plugin.SelectedSyncedLyrics) AndAlso
               iGridLyrics.Rows.Count > 0 Then
                If MsgBox("Replace the " & iGridLyrics.Rows.Count.ToString() & " lyric line(s) in the editor with the downloaded lyrics?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Replace Lyrics") <> MsgBoxResult.Yes Then Exit Sub
            End If
            ' For a plain-only result, confirmation is asked only when txtRaw holds non-blank text
            ' that differs from the download.
            If String.IsNullOrEmpty(plugin.SelectedSyncedLyrics) AndAlso Not String.IsNullOrEmpty(plugin.SelectedPlainLyrics) Then
                If txtRaw.Text.Trim() <> "" AndAlso txtRaw.Text <> plugin.SelectedPlainLyrics Then
                    If MsgBox("Replace the unsynced text in the editor with the downloaded lyrics?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Replace Lyrics") <> MsgBoxResult.Yes Then Exit Sub
                End If
            End If
            ' Only non-empty fields from the plugin overwrite the timeline, and the file is marked
            ' dirty even if the plugin returned no lyrics at all.
            If Not String.IsNullOrEmpty(plugin.SelectedTrackTitle) Then myTimeline.Title = plugin.SelectedTrackTitle
            If Not String.IsNullOrEmpty(plugin.SelectedTrackArtist) Then myTimeline.Artist = plugin.SelectedTrackArtist
            If Not String.IsNullOrEmpty(plugin.SelectedTrackAlbum) Then myTimeline.Album = plugin.SelectedTrackAlbum
            UpdateMetaLabel(myTimeline.Title, myTimeline.Artist, myTimeline.Album)
            bDirtyFile = True
            Me.Text = MyCaption()
            ' Synced lyrics win when the plugin returns both kinds.
            If Not String.IsNullOrEmpty(plugin.SelectedSyncedLyrics) Then
                LoadSyncedLyricsFromString(plugin.SelectedSyncedLyrics)
                AddHistory("Loaded synced lyrics from " & plugin.MenuText & ": " & plugin.SelectedTrackTitle)
            ElseIf Not String.IsNullOrEmpty(plugin.SelectedPlainLyrics) Then
                txtRaw.Text = plugin.SelectedPlainLyrics
                AddHistory("Loaded plain lyrics from " & plugin.MenuText & ": " & plugin.SelectedTrackTitle)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Scans the search/ subfolder for DLLs and registers any ILrcSearchPlugin implementations
    ''' as menu items of ToolStripMenuItem1.
    ''' </summary>
    Private Sub LoadSearchPlugins()
        ' Looks for plugins in a "search" folder next to the executable and returns quietly when
        ' that folder is missing.
        Dim searchDir As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "search")
        If Not Directory.Exists(searchDir) Then Return

        ' Find insertion point: first separator in the menu
        Dim menu As ToolStripMenuItem = ToolStripMenuItem1
        ' Plugin items go just above the first separator; if the menu has no separator, insertIdx
        ' stays 0 and the items go at the top.
        Dim insertIdx As Integer = 0
        For idx As Integer = 0 To menu.DropDownItems.Count - 1
            If TypeOf menu.DropDownItems(idx) Is ToolStripSeparator Then
                insertIdx = idx
                Exit For
            End If
        Next
        Dim plugins As New List(Of ILrcSearchPlugin)()
        ' Keyed by assembly full name, ignoring case, so two copies of the same assembly under
        ' different file names are loaded only once.
        Dim seen As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        For Each dllPath As String In Directory.GetFiles(searchDir, "*.dll")
            Dim asmName As AssemblyName
            Try
                ' GetAssemblyName reads the assembly metadata without loading it; a native DLL
                ' throws BadImageFormatException and is skipped with no history entry.
                asmName = AssemblyName.GetAssemblyName(dllPath)
            Catch ex As BadImageFormatException
                Continue For
            Catch ex As Exception
                AddHistory("Failed to load search plugin: " & Path.GetFileName(dllPath) & " — " & ex.Message)
                Continue For
            End Try
            ' HashSet.Add returns False for a name already seen.
            If Not seen.Add(asmName.FullName) Then Continue For
            Try
                Dim asm As Assembly = Assembly.LoadFrom(dllPath)
                ' Only public types are checked, and each concrete implementer needs a public
                ' parameterless constructor; because the Try wraps the whole loop, one failing
                ' type also skips the remaining types in that DLL.
                For Each t As Type In asm.GetExportedTypes()
                    If GetType(ILrcSearchPlugin).IsAssignableFrom(t) AndAlso
                            Not t.IsInterface AndAlso Not t.IsAbstract Then
                        Dim plugin As ILrcSearchPlugin = CType(Activator.CreateInstance(t), ILrcSearchPlugin)
                        plugins.Add(plugin)
                        AddHistory("Loaded module " & plugin.MenuText)
                    End If
                Next
            Catch ex As Exception
                AddHistory("Failed to load search plugin: " & Path.GetFileName(dllPath) & " — " & ex.Message)
            End Try
        Next

        ' Sorted by ascending Priority; List.Sort is not stable, so plugins with equal priority
        ' may appear in either order.
        plugins.Sort(Function(p1, p2) p1.Priority.CompareTo(p2.Priority))

        For Each plugin As ILrcSearchPlugin In plugins
            Dim item As New ToolStripMenuItem(plugin.MenuText)
            item.Tag = plugin
            AddHandler item.Click, AddressOf OnSearchPluginClick
            ' Incrementing after each insert keeps the sorted order: with the separator at 3 and
            ' two plugins, they land at 3 and 4 and the separator moves to 5.
            menu.DropDownItems.Insert(insertIdx, item)
            insertIdx += 1
        Next
    End Sub

    ''' <summary>
    ''' Loads synced lyrics from a string (e.g. downloaded from search sources).
    ''' Writes the text to a temp file, parses it, populates the grid and catalog.
    ''' Does NOT change the open file path — the caller should save to the correct LRC path after.
    ''' </summary>
    Private Sub LoadSyncedLyricsFromString(lrcText As String, Optional overwriteAllMeta As Boolean = False)
        ' The readers take a file path, so the text is written to a temp file with a GUID name to
        ' avoid clashes; the file is removed in the Finally block.
        Dim tempPath As String = Path.Combine(Path.GetTempPath(),
            "lrcsync_lrclib_" & Guid.NewGuid().ToString("N") & ".lrc")
        Try
            IO.File.WriteAllText(tempPath, lrcText, Encoding.UTF8)

            Dim title, artist, album, authorTag, lrcByTag, commentTag As String
            Dim creatorTag, versionTag, offsetTag, lengthValue As String
            ' The format check decides which reader parses the text and whether enhanced mode is
            ' switched on below.
            Dim isEnhanced As Boolean = EnhancedLrcReader.IsEnhancedLrc(tempPath)
            If isEnhanced Then
                Dim reader As New EnhancedLrcReader(tempPath)
                reader.ParseFile()
                title = reader.Title : artist = reader.Artist : album = reader.Album
                authorTag = reader.Author : lrcByTag = reader.LrcBy : commentTag = reader.Comment
                creatorTag = reader.Creator : versionTag = reader.Version : offsetTag = reader.Offset
                lengthValue = reader.Length
                _LyricsCatalog = reader.LyricsEventCatalog
                _WordTimestamps = reader.WordTimestamps
                ' Extra header lines are replaced only when all metadata is overwritten; otherwise
                ' the current ones are kept.
                If overwriteAllMeta Then _ExtraHeaderLines = reader.ExtraHeaderLines
                KeepUntimedLines(reader.UntimedLines)
            Else
                Dim lrcReader As New lrcFile(tempPath)
                lrcReader.ParseFile()
                title = lrcReader.Title : artist = lrcReader.Artist : album = lrcReader.Album
                authorTag = lrcReader.Author : lrcByTag = lrcReader.LrcBy : commentTag = lrcReader.Comment
                creatorTag = lrcReader.Creator : versionTag = lrcReader.Version : offsetTag = lrcReader.Offset
                lengthValue = lrcReader.Length
                _LyricsCatalog = lrcReader.LyricsEventCatalog
                ' Standard LRC has no per-word timing, so the old word timestamps are cleared
                ' rather than left attached to the new lines.
                _WordTimestamps.Clear()
                If overwriteAllMeta Then _ExtraHeaderLines = lrcReader.ExtraHeaderLines
                KeepUntimedLines(lrcReader.UntimedLines)
            End If
            ' Without overwriteAllMeta, only non-empty Author, LrcBy and Comment replace the
            ' timeline values, and Title, Artist, Album, Creator, Version and Length are kept;
            ' Offset is always replaced, even by an empty value.
            If overwriteAllMeta Then
                myTimeline.Title = title
                myTimeline.Artist = artist
                myTimeline.Album = album
                myTimeline.Author = authorTag
                myTimeline.LrcBy = lrcByTag
                myTimeline.Comment = commentTag
                myTimeline.Creator = creatorTag
                myTimeline.Version = versionTag
                myTimeline.Offset = offsetTag
                myTimeline.Length = lengthValue
            Else
                If Not String.IsNullOrEmpty(authorTag) Then myTimeline.Author = authorTag
                If Not String.IsNullOrEmpty(lrcByTag) Then myTimeline.LrcBy = lrcByTag
                If Not String.IsNullOrEmpty(commentTag) Then myTimeline.Comment = commentTag
                myTimeline.Offset = offsetTag
            End If
            ' Runs after Offset has been set, so the offset just read is the one applied.
            ApplyOffsetOnLoad()

            ' stay in enhanced mode if it is already active
            If _IsEnhancedMode AndAlso Not isEnhanced Then
                ' Once enhanced mode is on, loading standard LRC does not switch it off, so the
                ' words grid stays visible.
                isEnhanced = True
            End If
            _IsEnhancedMode = isEnhanced

            ' enhanced lyrics show the words grid, standard lyrics show the input panel
            iGridWords.Visible = isEnhanced
            pnlInput.Visible = Not isEnhanced

            UpdateLyricsTabText()

            ' we need to get grids back to a default state
            iGridLyrics.Rows.Clear()
            iGridWords.Rows.Clear()
            ' Rows follow catalog order; the duration column shows seconds with three decimals, so
            ' 2500 ms becomes "2.500".
            For Each item As SubtitleListitem In _LyricsCatalog.Items
                Dim igr = iGridLyrics.Rows.Add()
                igr.Cells("Index").Value = item._Index
                igr.Cells("timeMS").Value = item.StartTimeMs
                igr.Cells("time").Value = FormatLrcTime(item.StartTimeMs)
                igr.Cells("FormattedEndTime").Value = FormatLrcTime(item.EndTimeMs)
                igr.Cells("FormattedDuration").Value = (item._TotalMilliseconds / 1000).ToString("0.000")
                igr.Cells("text").Value = item._Text
                igr.Cells("starttime").Value = item.StartTimeMs
                igr.Cells("endtime").Value = item.EndTimeMs
                igr.Cells("duration").Value = item._TotalMilliseconds
            Next

            ' now that grid is populated with times etc, do an autowidth to fit all text
            iGridLyrics.Cols("time").AutoWidth()

            ' The loaded lyrics exist only in memory until saved, so the file is marked dirty and
            ' the caption is refreshed.
            bDirtyFile = True
            Me.Text = MyCaption()

            ' reset line tracking and clear the row selection
            If iGridLyrics.Rows.Count > 0 Then ResetLyricsSync()

            SyncWaveformLyrics()
        Catch ex As Exception
            ' Fields assigned before a failure keep their new values, so after this message the
            ' catalog or metadata may already be partly replaced.
            MessageBox.Show("Failed to load synced lyrics: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Try
                ' A failure to delete the temp file is ignored so it cannot hide the load result.
                If IO.File.Exists(tempPath) Then File.Delete(tempPath)
            Catch
            End Try
        End Try
    End Sub

    Private Sub mnuOnlineGenerate_Click(sender As Object, e As EventArgs) Handles mnuOnlineGenerate.Click
        ' The Using block disposes the dialog once its modal session closes.
        Using dlg As New frmOnlineGenerate()
            dlg.ShowDialog(Me)
        End Using
    End Sub

    Private Sub mnuOnlineSubtitle_Click(sender As Object, e As EventArgs) Handles mnuOnlineSubtitle.Click
        Using dlg As New frmOnlineSubtitle()
            dlg.ShowDialog(Me)
        End Using
    End Sub

    Private Sub ctxRaw_Opening(sender As Object, e As CancelEventArgs) Handles ctxRaw.Opening
        ' Both paste items are enabled only when the clipboard holds text.
        Dim hasText As Boolean = Clipboard.ContainsText()
        mnuRawPaste.Enabled = hasText
        mnuRawPastePlain.Enabled = hasText
    End Sub

    Private Sub mnuRawPaste_Click(sender As Object, e As EventArgs) Handles mnuRawPaste.Click
        If Clipboard.ContainsText() Then txtRaw.Paste()
    End Sub

    Private Sub mnuRawPastePlain_Click(sender As Object, e As EventArgs) Handles mnuRawPastePlain.Click
        ' Assigning SelectedText inserts only the clipboard's text string at the caret, replacing
        ' any selection, without going through the control's own paste handling.
        If Clipboard.ContainsText() Then txtRaw.SelectedText = Clipboard.GetText()
    End Sub

    Private Sub mnuRawClear_Click(sender As Object, e As EventArgs) Handles mnuRawClear.Click
        txtRaw.Clear()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container is disposed only on an explicit Dispose, and the Finally makes
        ' sure the base form is always disposed.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
