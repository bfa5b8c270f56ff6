Imports LrcSync
Imports TenTec.Windows.iGridLib

' Editing a loaded file in the main window, through its own handlers and dialogs.
Public Class EditJobsTests

    ''' <summary>
    ''' Three timed lines one second apart, so a line's end time is the next line's start: "two"
    ''' runs from 2000 to 3000 ms.
    ''' </summary>
    Private Const Plain As String = "[ti:Song]" & vbCrLf & "[00:01.00]one" & vbCrLf & "[00:02.00]two" & vbCrLf & "[00:03.00]three" & vbCrLf
    ''' <summary>
    ''' Two enhanced lines: "Hello" starts at 2000 and "world" at 2500, and the stamp after "world"
    ''' closes the line at 3000; "Bye" starts at 4000 and closes at 4500.
    ''' </summary>
    Private Const Enhanced As String = "[00:02.00]<00:02.00>Hello <00:02.50>world <00:03.00>" & vbCrLf & "[00:04.00]<00:04.00>Bye <00:04.50>" & vbCrLf

    ''' <summary>
    ''' Reads the cell named by key from every row of the lyrics grid, in grid order, so the
    ''' assertions compare whole columns at once.
    ''' </summary>
    Private Shared Function Col(f As frmMain, key As String) As Object()
        Return Enumerable.Range(0, f.iGridLyrics.Rows.Count).Select(Function(i) f.iGridLyrics.Rows(i).Cells(key).Value).ToArray()
    End Function

    ''' <summary>
    ''' CLng turns each start-time cell into a Long, so the assertions can compare against Long
    ''' arrays such as {1000L, 2000L}.
    ''' </summary>
    Private Shared Function Times(f As frmMain) As Long()
        Return Col(f, "starttime").Select(Function(v) CLng(v)).ToArray()
    End Function

    ''' <summary>
    ''' Looks up one line's word list in the window's private word-timestamp dictionary and writes
    ''' each word as trimmed text, "@", then its start in ms, for example "Hello@2000". The
    ''' Dictionary indexer throws if the line has no entry.
    ''' </summary>
    Private Shared Function Words(f As frmMain, line As Integer) As String()
        Dim all As Dictionary(Of Integer, List(Of WordTimestamp)) = Peek(f, "_WordTimestamps")
        Return all(line).Select(Function(w) w.Word.Trim() & "@" & w.StartTimeMs).ToArray()
    End Function

    <Fact>
    Public Sub SelectingLine_ShowsIt_ApplyAndEnterChangeIt()
        ' With -1 no row is selected at load, so choosing row 1 is what fills the input box, the
        ' start box, the end box (taken from the next line's start) and the preview.
        WithLrc(Plain, -1, Sub(f)
            f.iGridLyrics.SetCurRow(1)
            Assert.Equal("two", f.txtInput.Text)
            Assert.Equal("00:02.00", f.txtTimeStart.Text)
            Assert.Equal("00:03.00", f.txtTimeEnd.Text)
            Assert.Equal("two", f.ultraLyricPreview.Value)
            ' The preview renders "<br>" as "<br />", while the grid keeps the text exactly as
            ' typed, as the final column check shows.
            f.txtInput.Text = "two<br>b"
            f.cmdApply.PerformClick()
            Assert.Equal("two<br />b", f.ultraLyricPreview.Value)
            Assert.StartsWith("*", f.Text)
            f.iGridLyrics.SetCurRow(2)
            f.txtInput.Text = "3"
            ' The KeyDown handler is run by name with an Enter key; Enter commits the input box to
            ' row 2 just as Apply did for row 1.
            Run(f, "txtInput_KeyDown", f.txtInput, New KeyEventArgs(Keys.Enter))
            f.cmdPreview.PerformClick()
            ' Both edits are in the grid: row 1 by Apply and row 2 by Enter, and the untouched row
            ' 0 still reads "one".
            Assert.Equal({"one", "two<br>b", "3"}, Col(f, "text"))
        End Sub)
    End Sub

    <Fact>
    Public Sub RenameLine_KeepsWordTimesOnlyWhileTheWordCountMatches()
        WithLrc(Enhanced, 0, Sub(f)
            ' The handler is registered before the click that opens the dialog, so it fills in the
            ' dialog and presses OK once the dialog appears.
            WhenShown(Of frmRenameLine)(Sub(d)
                                            Peek(d, "txtNewValue").Text = "Hi there"
                                            Peek(d, "btnOK").PerformClick()
                                        End Sub)
            f.mnuEditRenameLine.PerformClick()
            ' "Hello world" becomes "Hi there": the word count stays at two, so each new word
            ' takes the old start in order, 2000 and 2500.
            Assert.Equal({"Hi@2000", "there@2500"}, Words(f, 0))
            f.iGridLyrics.SetCurRow(1)
            WhenShown(Of frmRenameLine)(Sub(d)
                                            Peek(d, "txtNewValue").Text = "Good bye now"
                                            Peek(d, "btnOK").PerformClick()
                                        End Sub)
            ' The context-menu Rename opens the same dialog. Renaming the one-word "Bye" to three
            ' words cannot map its timings, so the line's entry is dropped from the word
            ' dictionary rather than kept with a wrong count.
            f.cmLyricsRename.PerformClick()
            Assert.Equal({"Hi there", "Good bye now"}, Col(f, "text"))
            Assert.False(CType(Peek(f, "_WordTimestamps"), Dictionary(Of Integer, List(Of WordTimestamp))).ContainsKey(1))
            Assert.StartsWith("*", f.Text)
        End Sub)
    End Sub

    <Fact>
    Public Sub CopyAndDelete_DuplicateAndRemoveTheLine()
        WithLrc(Enhanced, 0, Sub(f)
            f.mnuEditCopy.PerformClick()
            Assert.Equal({"Hello world", "Hello world", "Bye"}, Col(f, "text"))
            Assert.Equal({"Hello@2000", "world@2500"}, Words(f, 1))
            Assert.Equal({"Bye@4000"}, Words(f, 2))
            ' Each delete asks for confirmation first; a Yes answer is queued before each click so
            ' the box does not block the test.
            AnswerMessageBox(DialogResult.Yes)
            f.mnuEditDelete.PerformClick()
            AnswerMessageBox(DialogResult.Yes)
            f.cmLyricsDelete.PerformClick()
            ' After two deletes only one line is left, and its Index is renumbered to 1.
            Assert.Equal({"Hello world"}, Col(f, "text"))
            Assert.Equal({1}, Col(f, "Index"))
            Assert.StartsWith("*", f.Text)
        End Sub)
    End Sub

    <Fact>
    Public Sub MergePreviousAndNext_JoinTextAndTimes()
        WithLrc(Plain, 1, Sub(f)
            ' Row 1 ("two") is merged into the previous row: the text is joined with a space, the
            ' start of "one" (1000) is kept, and the end becomes the start of "three" (3000).
            f.mnuEditMergePrev.PerformClick()
            Assert.Equal({"one two", "three"}, Col(f, "text"))
            Assert.Equal({1000L, 3000L}, Times(f))
            Assert.Equal(3000, f.iGridLyrics.Rows(0).Cells("endtime").Value)
            ' Merge Next then joins the remaining pair into one line. The count of the private
            ' catalog confirms that the grid and its backing catalog shrink together.
            f.mnuEditMergeNext.PerformClick()
            Assert.Equal({"one two three"}, Col(f, "text"))
            Assert.Equal(1, CType(Peek(f, "_LyricsCatalog"), SubtitleCatalog).Items.Count)
            Assert.StartsWith("*", f.Text)
        End Sub)
    End Sub

    <Fact>
    Public Sub AddLine_InsertsAnEmptyLineAfterTheCurrentOne()
        WithLrc(Plain, 0, Sub(f)
            ' Add inserts an empty row after row 0, makes it the current row and renumbers every
            ' Index. With this file its start comes out at 500 ms.
            f.cmLyricsAdd.PerformClick()
            Assert.Equal({"one", "", "two", "three"}, Col(f, "text"))
            Assert.Equal({1, 2, 3, 4}, Col(f, "Index"))
            Assert.Equal(1, f.iGridLyrics.CurRow.Index)
            Assert.Equal(500, f.iGridLyrics.CurRow.Cells("starttime").Value)
            Assert.StartsWith("*", f.Text)
        End Sub)
    End Sub

    <Fact>
    Public Sub AdjustAllTimes_ShiftsTheChosenLines_EscapeCloses()
        WithLrc(Plain, 1, Sub(f)
            Dim escaped As Boolean
            ' Worked through the dialog: the selected-lines-forward choice with the current row at
            ' 1 moves rows 1 and 2 by 1500 ms (2000→3500, 3000→4500). The all-lines earlier choice
            ' then takes 500 ms from every row, giving 500, 3000 and 4000.
            WhenShown(Of frmAdjustTimes)(Sub(d)
                                             d.rbSelectedLinesForward.Checked = True
                                             d.mtbAdjustTime.Text = "0001500"
                                             d.btnShowLater.PerformClick()
                                             d.rbAllLines.Checked = True
                                             d.mtbAdjustTime.Text = "0000500"
                                             d.btnShowEarlier.PerformClick()
                                             ' Escape pressed in the time box closes the dialog.
                                             Run(d.mtbAdjustTime, "WndProc", Message.Create(d.mtbAdjustTime.Handle, &H100, New IntPtr(Keys.Escape), IntPtr.Zero))
                                             ' A hidden dialog means Escape closed it. Close is
                                             ' still called afterwards so the test goes on even if
                                             ' Escape did nothing.
                                             escaped = Not d.Visible
                                             d.Close()
                                         End Sub)
            f.mnuSyncAdjustTimes.PerformClick()
            Assert.True(escaped)
            Assert.Equal({500L, 3000L, 4000L}, Times(f))
            Assert.StartsWith("*", f.Text)
        End Sub)
    End Sub

    <Fact>
    Public Sub SetOffset_RebasesTheShownTimesOfAnOffsetFile()
        ' The file's stamps are 1000 and 2000 with an offset of +500, and the grid shows each
        ' stamp minus the offset, 500 and 1500.
        WithLrc("[ti:T]" & vbCrLf & "[ar:A]" & vbCrLf & "[offset:+500]" & vbCrLf & "[00:01.00]one" & vbCrLf & "[00:02.00]two" & vbCrLf, -1, Sub(f)
            Assert.Equal({500L, 1500L}, Times(f))
            WhenShown(Of frmOffset)(Sub(d)
                                        d.rbLater.Checked = True
                                        d.nudAmount.Value = 200
                                        d.btOK.PerformClick()
                                    End Sub)
            f.mnuSyncSetOffset.PerformClick()
            ' Setting the offset 200 ms later stores "-200", and the shown times are rebased as
            ' stamp minus offset: 1000 − (−200) = 1200.
            Assert.Equal({1200L, 2200L}, Times(f))
            Assert.Equal("-200", f.myTimeline.Offset)
            ' Only the offset tag changes; the time stamps in the file text stay as they were.
            Assert.Contains("[00:01.00]one", CStr(Run(f, "GetRawLrcText")))
            Assert.StartsWith("*", f.Text)
        End Sub)
        ' An open end (0, as a line sharing its time with the next one gets) stays open under the file's offset.
        WithLrc("[offset:-500]" & vbCrLf & "[00:00.00]one" & vbCrLf & "[00:00.00]two" & vbCrLf, -1, Sub(f) Assert.Equal(0, f.iGridLyrics.Rows(0).Cells("endtime").Value))
    End Sub

    <Fact>
    Public Sub SetLineTime_MovesTheLineAndResorts()
        WithLrc(Plain, 0, Sub(f)
            WhenShown(Of frmSetLineTime)(Sub(d)
                                             ' Masked input "0005500" is a start of 5500 ms and
                                             ' "0001000" is a duration of 1000 ms, so the end
                                             ' becomes 6500.
                                             d.mtbStart.Text = "0005500"
                                             d.mtbDuration.Text = "0001000"
                                             d.btnOK.PerformClick()
                                         End Sub)
            f.cmdSetLineTime.PerformClick()
            ' The moved line is re-sorted by start time to the end of the list and stays the
            ' current row.
            Assert.Equal({"two", "three", "one"}, Col(f, "text"))
            Assert.Equal({2000L, 3000L, 5500L}, Times(f))
            Assert.Equal(6500, f.iGridLyrics.Rows(2).Cells("endtime").Value)
            Assert.Equal("one", f.iGridLyrics.CurRow.Cells("text").Value)
            Assert.StartsWith("*", f.Text)
        End Sub)
    End Sub

    <Fact>
    Public Sub EditMetadata_ChangesTagsAndSwitchesToEnhanced()
        WithLrc(Plain, -1, Sub(f)
            Dim title As String = Nothing
            WhenShown(Of frmMetaProperties)(Sub(d)
                                                ' The dialog opens with the title read from the
                                                ' file's [ti:Song] tag. Artist and enhanced mode are
                                                ' changed, and both carry back to the window on OK.
                                                title = d.MetaTitle
                                                d.MetaArtist = "Band"
                                                d.EnhancedMode = True
                                                d.btOK.PerformClick()
                                            End Sub)
            f.ultraTabs4.SelectedTab = f.ultraTabs4.Tabs(1)
            f.btnEditProperties.PerformClick()
            Assert.Equal("Song", title)
            Assert.Equal("Band", f.myTimeline.Artist)
            Assert.True(f.IsEnhancedMode)
            Assert.StartsWith("*", f.Text)
        End Sub)
    End Sub

    <Fact>
    Public Sub EditMetadata_LeavingEnhancedAsksBeforeDroppingWordTimes()
        WithLrc(Enhanced, -1, Sub(f)
            f.ultraTabs4.SelectedTab = f.ultraTabs4.Tabs(1)
            ' The same switch is tried twice. No keeps enhanced mode and the word times; Yes then
            ' leaves enhanced mode and clears the word dictionary.
            For Each answer As DialogResult In {DialogResult.No, DialogResult.Yes}
                WhenShown(Of frmMetaProperties)(Sub(d)
                                                    d.EnhancedMode = False
                                                    AnswerMessageBox(answer)
                                                    d.btOK.PerformClick()
                                                End Sub)
                f.btnEditProperties.PerformClick()
                Assert.Equal(answer = DialogResult.No, f.IsEnhancedMode)
                Assert.Equal(answer = DialogResult.No, CType(Peek(f, "_WordTimestamps"), Dictionary(Of Integer, List(Of WordTimestamp))).Count > 0)
            Next
            f.ultraTabs4.SelectedTab = f.ultraTabs4.Tabs(0)
            ' Back on the first tab after leaving enhanced mode, the plain input panel is shown.
            Assert.True(f.pnlInput.Visible)
        End Sub)
    End Sub

    <Fact>
    Public Sub EditRaw_ReloadsTheLinesFromTheEditedText()
        WithLrc(Plain, -1, Sub(f)
            Dim shown As String = Nothing
            WhenShown(Of frmRawEdit)(Sub(d)
                                         shown = d.RawText
                                         ' LF-only text is handed back, so the reload is not tied
                                         ' to CRLF line ends.
                                         d.RawText = "[ti:New]" & vbLf & "[00:05.00]five" & vbLf
                                         d.btnOK.PerformClick()
                                     End Sub)
            ' The link handler is run by name; it shows the current raw text, which still holds
            ' "[00:02.00]two", and reloads the lines from what comes back.
            Run(f, "lnkProperties_LinkClicked", f.lnkProperties, New LinkLabelLinkClickedEventArgs(Nothing))
            Assert.Contains("[00:02.00]two", shown)
            Assert.Equal({"five"}, Col(f, "text"))
            Assert.Equal("New", f.myTimeline.Title)
            Assert.StartsWith("*", f.Text)
        End Sub)
    End Sub

    <Fact>
    Public Sub ConvertRaw_PushAndClearLines()
        WithLrc(Plain, -1, Sub(f)
            f.txtRaw.Text = "alpha" & vbCrLf & "beta" & vbCrLf & "gamma"
            ' Convert splits the unsynced box into one pending row per line: alpha, beta and
            ' gamma.
            f.btConvertRaw.PerformClick()
            Assert.Equal(3, f.iGridLines.Rows.Count)
            f.iGridLines.SetCurRow(0)
            f.txtPosition.Text = "4000"
            ' Pushing alpha at position 4000 appends it as a new last line. The previous last line
            ' ("three") gets 4000 as its end, and the position moves on by 100 ms to 4100.
            f.btPushLyrics.PerformClick()
            Assert.Equal({"one", "two", "three", "alpha"}, Col(f, "text"))
            Assert.Equal("4100", f.txtPosition.Text)
            Assert.Equal(4000, f.iGridLyrics.Rows(2).Cells("endtime").Value)
            f.iGridLines.SetCurRow(0)
            ' The pushed line has left the pending list, so clearing the current row removes beta
            ' and leaves gamma first.
            f.btClearLine.PerformClick()
            Assert.Equal("gamma", f.iGridLines.Rows(0).Cells("Text").Value)
            f.btClearLines.PerformClick()
            Assert.Equal(0, f.iGridLines.Rows.Count)
            Assert.StartsWith("*", f.Text)
        End Sub)
    End Sub

    <Fact>
    Public Sub WordGrid_EditingTimesChecksAndAppliesThem()
        WithLrc(Enhanced, 0, Sub(f)
            Dim g As iGrid = Peek(f, "iGridWords")
            ' The word grid is visible because the file is enhanced and a line is selected.
            Assert.True(g.Visible)
            ' The selected line's row, then its words with their starts.
            Assert.Equal({"1-0  00:02.00", "1-1 Hello 00:02.00", "1-2 world 00:02.50"}, Enumerable.Range(0, g.Rows.Count).Select(Function(i) String.Join(" ", {"WordIndex", "Word", "WordStart"}.Select(Function(k) g.Rows(i).Cells(k).Text))).ToArray())
            ' A word's start as the user types it, then text that is no time.
            EditCell(g, 2, "WordStart", "00:02.70")
            ' The edited start is parsed and stored in ms: 00:02.70 → 2700 for "world".
            Assert.Equal({"Hello@2000", "world@2700"}, Words(f, 0))
            EditCell(g, 2, "WordStart", "soon")
            ' Text that is no time is rejected, and the cell goes back to the last good value.
            Assert.Equal("00:02.70", g.Rows(2).Cells("WordStart").Text)
            ' The line row's start moves the line and its words.
            EditCell(g, 0, "WordStart", "00:02.10")
            ' Moving the line row from 2000 to 2100 shifts every word by the same 100 ms:
            ' 2000→2100 and 2700→2800.
            Assert.Equal({"Hello@2100", "world@2800"}, Words(f, 0))
            Assert.Equal(2100, f.iGridLyrics.Rows(0).Cells("starttime").Value)
            EditCell(g, 1, "Word", "Howdy")
            ' Changing a word's text rebuilds the line's text in the lyrics grid.
            Assert.Equal("Howdy world", f.iGridLyrics.Rows(0).Cells("text").Value)
            Assert.StartsWith("*", f.Text)
        End Sub)
    End Sub

    ' Types into a cell of the grid and commits it, as a user's edit does.
    Private Shared Sub EditCell(g As iGrid, row As Integer, key As String, text As String)
        g.SetCurCell(row, g.Cols(key).Index)
        ' BeginEdit must succeed, or the text would go to no editing control and the test would
        ' check nothing.
        Assert.True(g.BeginEdit(True))
        g.EditingControl.Text = text
        g.EndEdit()
        ' DoEvents lets handlers that run after EndEdit finish before the caller asserts.
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub WordGrid_AddAndDeleteWord()
        WithLrc(Enhanced, 0, Sub(f)
            Dim g As iGrid = Peek(f, "iGridWords")
            ' Row 1, column 1 is the "Hello" word, so Add inserts "..." after it and the grid
            ' grows to the line row plus three words.
            g.SetCurCell(1, 1)
            f.mnuWordAdd.PerformClick()
            Assert.Equal("Hello ... world", f.iGridLyrics.Rows(0).Cells("text").Value)
            Assert.Equal(4, g.Rows.Count)
            ' Row 3 is now "world"; deleting it leaves Hello and the added "...", whose start is
            ' 0, meaning no time.
            g.SetCurCell(3, 1)
            f.mnuWordDelete.PerformClick()
            Assert.Equal({"Hello@2000", "...@0"}, Words(f, 0))
            Assert.Equal("Hello ...", f.iGridLyrics.Rows(0).Cells("text").Value)
            Assert.StartsWith("*", f.Text)
        End Sub)
    End Sub

    <Fact>
    Public Sub UnsyncedBoxMenu_PastesAndClears()
        WithLrc(Plain, -1, Sub(f)
            ' Paste-as-plain replaces the selected "x" with the clipboard text. Plain Paste then
            ' inserts at the caret placed at the end, doubling the text.
            Clipboard.SetText("pasted")
            f.txtRaw.Text = "x"
            f.txtRaw.SelectAll()
            Peek(f, "mnuRawPastePlain").PerformClick()
            Assert.Equal("pasted", f.txtRaw.Text)
            f.txtRaw.Select(f.txtRaw.TextLength, 0)
            Peek(f, "mnuRawPaste").PerformClick()
            Assert.Equal("pastedpasted", f.txtRaw.Text)
            f.mnuRawClear.PerformClick()
            Assert.Equal("", f.txtRaw.Text)
        End Sub)
    End Sub

End Class
