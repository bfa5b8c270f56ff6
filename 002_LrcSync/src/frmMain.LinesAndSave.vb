' Keeps three views of the lyrics in step: the grid with one row per timed line, a parallel
' catalog of subtitle items, and a map of word timestamps keyed by zero-based row position, all
' tied together through each row's 1-based Index cell. Applying input text writes it into the
' selected row and the catalog, refreshes the formatted preview, sets a pause mark just before the
' line ends and can seek the player. Navigation and selection handlers move the current row, load
' its text into the input box and then go through DoApplyPreview. Most changes end by resending
' all entries to the waveform renderer. Saving rebuilds LRC text from the grid and header fields
' rather than from the loaded lines, and asks for a path when no target is set.
Imports System.IO
Imports System.IO.Path
Imports System.Text
Imports System.Text.RegularExpressions
Imports TenTec.Windows
Imports TenTec.Windows.iGridLib

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sorts all lyrics chronologically by StartTimeMs and rebuilds the grid.
    ''' Also sorts the associated word timestamps to stay in sync.
    ''' </summary>
    Private Sub SortLyricsChronologically()
        ' An empty grid returns at once, so the catalog and the word map are left as they were.
        If iGridLyrics.Rows.Count = 0 Then Exit Sub

        ' Save current selection before sorting
        Dim sSelectedText As String = ""
        ' The selection is remembered by start time and text rather than by row position, because
        ' sorting changes positions.
        Dim lSelectedStartTime As Integer = -1
        If iGridLyrics.CurRow IsNot Nothing Then
            sSelectedText = If(iGridLyrics.CurRow.Cells("text").Value IsNot Nothing, iGridLyrics.CurRow.Cells("text").Value.ToString(), "")
            lSelectedStartTime = CInt(iGridLyrics.CurRow.Cells("starttime").Value)
        End If

        ' Build a list of (SubtitleListitem, word timestamps) pairs from the grid
        Dim oSortedItems As New List(Of Tuple(Of SubtitleListitem, List(Of WordTimestamp)))()
        ' Each row becomes a new item built from the grid's values, so edits made in the grid win
        ' over what the catalog held.
        For Each oRow As iGridLib.iGRow In iGridLyrics.Rows
            Dim oItem As New SubtitleListitem()
            oItem.StartTimeMs = CLng(oRow.Cells("starttime").Value)
            oItem.EndTimeMs = CLng(oRow.Cells("endtime").Value)
            oItem._Text = If(oRow.Cells("text").Value IsNot Nothing, oRow.Cells("text").Value.ToString(), "")

            ' Preserve StartBelowMs, EndBelowMs, and TriggerBelowMs from original catalog by matching the original index
            Dim iOrigRowIndex As Integer = CInt(oRow.Cells("Index").Value) - 1 ' Index is 1-based, convert to 0-based
            ' The original item is found by the row's Index before renumbering. The below offsets
            ' are copied only where that timestamp is unchanged, so a retimed start drops its
            ' StartBelowMs and TriggerBelowMs.
            If iOrigRowIndex >= 0 AndAlso iOrigRowIndex < _LyricsCatalog.Items.Count Then
                Dim oOrigItem As SubtitleListitem = _LyricsCatalog.Items(iOrigRowIndex)
                ' Copy properties if the timestamps match
                If oOrigItem.StartTimeMs = oItem.StartTimeMs Then
                    oItem.StartBelowMs = oOrigItem.StartBelowMs
                    oItem.TriggerBelowMs = oOrigItem.TriggerBelowMs
                End If
                If oOrigItem.EndTimeMs = oItem.EndTimeMs Then
                    oItem.EndBelowMs = oOrigItem.EndBelowMs
                End If
            End If

            ' Get word timestamps for this item (if any)
            Dim oWords As List(Of WordTimestamp) = Nothing
            ' Word lists are looked up by the old zero-based index. Rows without words carry
            ' Nothing along.
            _WordTimestamps.TryGetValue(CInt(oRow.Cells("Index").Value) - 1, oWords)

            oSortedItems.Add(Tuple.Create(oItem, oWords))
        Next

        ' LINQ OrderBy is a stable sort, so rows with equal start times keep their grid order.
        Dim oSorted As List(Of Tuple(Of SubtitleListitem, List(Of WordTimestamp))) =
           oSortedItems.OrderBy(Function(t) t.Item1.StartTimeMs).ToList()

        ' Clear and rebuild catalog + grid + word dictionary
        _LyricsCatalog.Items.Clear()
        ' A new map keyed by the new positions, so each word list follows its line to its sorted
        ' place.
        Dim oNewWordTimestamps As New Dictionary(Of Integer, List(Of WordTimestamp))()
        Dim i As Integer
        For i = 0 To oSorted.Count - 1
            Dim oItem As SubtitleListitem = oSorted(i).Item1
            ' Renumbering is 1-based. For example, the item sorted to position 0 gets Index 1, and
            ' its words go under key 0.
            oItem._Index = i + 1
            If oSorted(i).Item2 IsNot Nothing Then
                oNewWordTimestamps(i) = oSorted(i).Item2
            End If
            ' A row with no real end (end <= start, or UnknownEndMs) is given 3 seconds
            If oItem.EndTimeMs - oItem.StartTimeMs <= 0 OrElse oItem.EndTimeMs = UnknownEndMs Then
                ' For example, start 12000 with end 0 becomes end 15000. The value is written into
                ' the catalog item itself.
                oItem.EndTimeMs = oItem.StartTimeMs + 3 * 1000
            End If
            _LyricsCatalog.Items.Add(oItem)
        Next
        ' Replaces the old map, whose keys referred to positions before the sort.
        _WordTimestamps = oNewWordTimestamps

        ' Rebuild the grid from the sorted catalog
        iGridLyrics.Rows.Clear()
        ' The grid is rebuilt from the catalog, so its Index, time and duration cells match the
        ' renumbered items.
        For Each oItem As SubtitleListitem In _LyricsCatalog.Items
            Dim oRow As iGridLib.iGRow
            oRow = iGridLyrics.Rows.Add
            oRow.Cells("Index").Value = oItem._Index
            oRow.Cells("TimeMS").Value = CInt(oItem.StartTimeMs)
            oRow.Cells("time").Value = FormatLrcTime(CInt(oItem.StartTimeMs))
            oRow.Cells("FormattedEndTime").Value = FormatLrcTime(CInt(oItem.EndTimeMs))
            Dim lDuration As Double = 0
            If oItem.EndTimeMs > 0 Then
                ' Duration is end minus start in milliseconds and is also shown in seconds with
                ' three decimals, so 3000 shows as 3.000.
                lDuration = CDbl(oItem.EndTimeMs - oItem.StartTimeMs)
            End If
            oRow.Cells("duration").Value = CInt(lDuration)
            oRow.Cells("FormattedDuration").Value = (lDuration / 1000).ToString("0.000")
            oRow.Cells("text").Value = oItem._Text
            oRow.Cells("starttime").Value = CInt(oItem.StartTimeMs)
            oRow.Cells("endtime").Value = CInt(oItem.EndTimeMs)
            ' Restore selection by matching start time and text
            If oItem.StartTimeMs = lSelectedStartTime AndAlso oItem._Text = sSelectedText Then
                ' If several rows share the saved start time and text, each of them is selected
                ' and the last one becomes current.
                oRow.Selected = True
                oRow.EnsureVisible()
                iGridLyrics.CurRow = oRow
            End If
        Next


    End Sub


    ''' <summary>
    ''' The manual-transition flag is cleared first, so applying from the button never triggers the
    ''' auto-preview seek in DoApplyPreview.
    ''' </summary>
    Private Sub cmdApply_Click(sender As Object, e As EventArgs) Handles cmdApply.Click
        bManualTransition = False
        Call DoApplyPreview()

        Call FocusInput()
    End Sub

    Private Sub DoApplyPreview()
        _LastEnhancedPreview = ""
        ' Enhanced mode renders from the current media position. Plain mode shows the input text
        ' directly.
        If _IsEnhancedMode Then
            DoApplyEnhancedPreview(iMediaCurrentMs)
        Else
            Dim sNormalized As String = txtInput.Text

            ' Normalize <br> tags to <br /> and <hr> to <hr/> so the formatted preview control receives well-formed markup
            ' Replace non-self-closing variants first, then fix self-closing to ensure proper XML
            sNormalized = sNormalized.Replace("<br>", "<br />")
            ' For example, a<br>b<hr> becomes a<br />b<hr/>. Only these exact lower-case and
            ' upper-case spellings are rewritten.
            sNormalized = sNormalized.Replace("<br/>", "<br />")
            sNormalized = sNormalized.Replace("<BR>", "<BR />")
            sNormalized = sNormalized.Replace("<BR/>", "<BR />")
            sNormalized = sNormalized.Replace("<hr>", "<hr/>")
            sNormalized = sNormalized.Replace("<HR>", "<HR/>")

            ultraLyricPreview.Value = sNormalized
        End If

        ' The input is kept on one line. Any run of line breaks, with the whitespace around it,
        ' becomes one space, so "one" CRLF "  two" becomes "one two".
        If txtInput.Text.IndexOfAny(New Char() {ControlChars.Cr, ControlChars.Lf}) >= 0 Then
            txtInput.Text = Regex.Replace(txtInput.Text, "\s*[\r\n]+\s*", " ").Trim()
        End If

        ' Only the first selected row is edited, even when several rows are selected.
        If iGridLyrics.SelectedRows.Count > 0 Then
            Dim oRow As iGridLib.iGRow = iGridLyrics.Rows(iGridLyrics.SelectedRows(0).Index)
            Dim sRowText As String = ""
            If oRow.Cells("Text").Value IsNot Nothing Then
                sRowText = oRow.Cells("Text").Value.ToString()
            End If

            ' The write happens only when the text differs from the row and the user changed it
            ' after it was loaded. Reapplying unchanged text neither marks the file dirty nor adds
            ' history.
            If sRowText <> txtInput.Text AndAlso txtInput.Text <> _InputLoadedText Then
                oRow.Cells("Text").Value = txtInput.Text
                _InputLoadedText = txtInput.Text
                ' Sync text back to the catalog so subsequent saves/compares use the edited text
                Dim idx As Integer = CInt(oRow.Cells("Index").Value) - 1
                ' The Index cell is 1-based. An index outside the catalog updates the grid row
                ' only.
                If idx >= 0 AndAlso idx < _LyricsCatalog.Items.Count Then
                    _LyricsCatalog.Items(idx)._Text = txtInput.Text
                End If
                AddHistory("Updated lyric line text: " & txtInput.Text)
                bDirtyFile = True
                Text = MyCaption()
            End If

            ' bManualTransition is True only while prev/next navigation calls the selection
            ' handler, so this seek runs only on those moves and only when auto-preview is on.
            If bManualTransition AndAlso bAutoPreview Then
                Dim lJumpTime As Double = CDbl(oRow.Cells("TimeMs").Value)

                If bForceResume Then
                    If myPlayer.Paused Then
                        Call DoMediaResume()
                    End If
                End If

                ' Without forced resume the jump is made at volume 0, and the volume is then set
                ' to 1 rather than to its earlier level.
                If Not bForceResume Then
                    myPlayer.Audio.Volume = 0
                End If

                Call DoMediaJumpTo(CLng(lJumpTime))

                If Not bForceResume Then
                    myPlayer.Audio.Volume = 1

                End If
            End If

            ' Set the pause mark to the end (or start of next line) to allow listening and applying text changes within the same loop.
            Dim iStartMarker As Long = CLng(If(oRow.Cells("starttime").Value, 0))
            Dim iEndMarker As Long = CLng(If(oRow.Cells("endtime").Value, 0))

            ' A missing end borrows the next row's start. For example, start 10000, end 0 and a
            ' next row at 14500 give a pause mark of 14400.
            If iEndMarker <= iStartMarker OrElse iEndMarker = UnknownEndMs Then
                If oRow.Index + 1 < iGridLyrics.Rows.Count Then
                    iEndMarker = CLng(If(iGridLyrics.Rows(oRow.Index + 1).Cells("starttime").Value, 0))
                End If
            End If

            ' The mark sits 100 ms before the end. The last row with no end, or a next row
            ' starting at the same time, gets NoPauseMark, so playback does not stop.
            iPauseMark = If(iEndMarker > iStartMarker AndAlso iEndMarker <> UnknownEndMs, iEndMarker - 100, NoPauseMark)
        End If

        ' Sync waveform after any text/time modification
        SyncWaveformLyrics()
    End Sub

    ''' <summary>
    ''' The input is cleared through LoadInputText, so the loaded-text baseline is empty as well and
    ''' a later apply sees no user edit.
    ''' </summary>
    Private Sub DoBlankPreview()
        LoadInputText("")
        ultraLyricPreview.Value = txtInput.Text

        txtTimeStart.Text = ""
        txtTimeEnd.Text = ""
    End Sub

    ''' <summary>
    ''' Enter applies the line instead of adding a newline. SuppressKeyPress keeps the key from
    ''' reaching the text box.
    ''' </summary>
    Private Sub txtInput_KeyDown(sender As Object, e As KeyEventArgs) Handles txtInput.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            DoApplyPreview()
            e.SuppressKeyPress = True
        End If
    End Sub

    ''' <summary>
    ''' Appends a line at timeMark, or adds it and re-sorts when it falls before the last row's
    ''' start. Example: the last row starts at 20000 and timeMark is 23500, so that row ends at
    ''' 23500 with duration 3.500 and a row at 23500 is appended. A timeMark of 15000 instead adds
    ''' an open row, and SortLyricsChronologically places it and gives it a 3-second end.
    ''' </summary>
    Private Sub InsertLyricRow(timeMark As Integer, sText As String)
        Dim iCount As Integer = iGridLyrics.Rows.Count

        ' Because the test is >=, a mark equal to the last start still appends and gives the
        ' previous row a zero duration.
        Dim canAppend As Boolean = iCount = 0 OrElse timeMark >= CLng(iGridLyrics.Rows(iCount - 1).Cells("starttime").Value)

        If iCount > 0 Then
            If canAppend Then
                iGridLyrics.Rows(iCount - 1).Cells("endtime").Value = timeMark
                iGridLyrics.Rows(iCount - 1).Cells("FormattedEndTime").Value = FormatLrcTime(timeMark)
                Dim startTimeMs As Integer = CInt(iGridLyrics.Rows(iCount - 1).Cells("starttime").Value)
                Dim durationMs As Integer = timeMark - startTimeMs
                iGridLyrics.Rows(iCount - 1).Cells("duration").Value = durationMs
                iGridLyrics.Rows(iCount - 1).Cells("FormattedDuration").Value = (durationMs / 1000).ToString("0.000")
            End If
        End If

        Dim oIRow As iGridLib.iGRow = iGridLyrics.Rows.Add
        ' The new row's Index is count+1, matching the catalog position it is added at below. An
        ' end of 0 keeps it open until the next mark closes it.
        oIRow.Cells("Index").Value = iCount + 1
        oIRow.Cells("TimeMS").Value = timeMark
        oIRow.Cells("Time").Value = FormatLrcTime(timeMark)
        oIRow.Cells("FormattedEndTime").Value = FormatLrcTime(0)
        oIRow.Cells("FormattedDuration").Value = "0.000"
        oIRow.Cells("duration").Value = 0
        oIRow.Cells("Text").Value = sText
        oIRow.Cells("starttime").Value = timeMark
        oIRow.Cells("endtime").Value = 0

        If iCount > 0 AndAlso canAppend Then
            ' When the catalog holds fewer items than the grid, only the grid row is closed.
            If iCount - 1 < _LyricsCatalog.Items.Count Then
                _LyricsCatalog.Items(iCount - 1).EndTimeMs = timeMark
            End If
        End If

        Dim oNewItem As New SubtitleListitem()
        oNewItem._Index = iCount + 1
        oNewItem.StartTimeMs = timeMark
        oNewItem._Text = sText

        _LyricsCatalog.Items.Add(oNewItem)

        ' Sorting reads the grid and rebuilds the catalog, so the item just added is replaced by a
        ' copy placed by time.
        If Not canAppend Then
            SortLyricsChronologically()
        End If

        bDirtyFile = True
        Text = MyCaption()


        ' Sync waveform lyrics after mark
        SyncWaveformLyrics()

    End Sub

    ''' <summary>
    ''' Sends an updated list of lyric entries to the waveform control.
    ''' </summary>
    Private Sub SyncWaveformLyrics()
        ' Nothing is sent until the renderer is initialized.
        If Not _waveformRenderer.IsInitialized Then Return
        Dim oEntries As New List(Of WaveformLyricEntry)()
        For iGridRow As Integer = 0 To iGridLyrics.Rows.Count - 1
            Dim oGridRow As iGridLib.iGRow = iGridLyrics.Rows(iGridRow)
            Dim lStart As Double = CDbl(oGridRow.Cells("starttime").Value)
            Dim lEnd As Double = CDbl(oGridRow.Cells("endtime").Value)
            Dim sText As String = If(oGridRow.Cells("text").Value IsNot Nothing, oGridRow.Cells("text").Value.ToString(), "")
            Dim idx As Integer = CInt(oGridRow.Cells("Index").Value)
            ' Open rows get a 2-second default here, unlike the 3 seconds used when sorting. For
            ' example, start 8000 with end 0 is drawn to 10000.
            If lEnd <= 0 OrElse lEnd = UnknownEndMs Then lEnd = lStart + 2000
            oEntries.Add(New WaveformLyricEntry() With {.Index = idx, .StartTimeMs = lStart, .EndTimeMs = lEnd, .Text = sText})
        Next
        _waveformRenderer.UpdateLyrics(oEntries)
    End Sub

    ''' <summary>
    ''' Clears both the pending pause and its mark, so playback does not stop at an old line end
    ''' after the user jumps elsewhere.
    ''' </summary>
    Private Sub UnsetPauseTrigger()
        bPauseTrigger = False
        iPauseMark = NoPauseMark
    End Sub


    ''' <summary>
    ''' The navigation buttons cancel forced resume and any pending pause, then move one line.
    ''' </summary>
    Private Sub cmdPrev_Click(sender As Object, e As EventArgs)
        bForceResume = False
        UnsetPauseTrigger()

        DoNavigatePreviousLyric()
    End Sub

    Private Sub cmdNext_Click(sender As Object, e As EventArgs)
        bForceResume = False
        UnsetPauseTrigger()

        DoNavigateNextLyric()
    End Sub


    Private Sub DoNavigatePreviousLyric()
        If iGridLyrics.Rows.Count < 1 Then Exit Sub

        bManualTransition = True
        Dim iCurrentRow As Integer = -1
        If iGridLyrics.CurRow IsNot Nothing Then
            iCurrentRow = iGridLyrics.CurRow.Index
        End If

        ' At the first row, or with no current row, moving back rewinds the media to 0 and resets
        ' lyric sync instead of changing rows.
        If iCurrentRow <= 0 Then
            DoMediaJumpTo(0)
            ResetLyricsSync()
        Else
            If iGridLyrics.CurRow IsNot Nothing Then
                iGridLyrics.CurRow.Selected = False
            End If

            DoClearLyricsRowSelections()

            ' PrevRow moves the current row. Selection is then set by hand and the selection
            ' handler is called directly while bManualTransition is still True, so DoApplyPreview
            ' may seek.
            iGridLyrics.PerformAction(iGridLib.iGActions.PrevRow)
            If iGridLyrics.CurRow IsNot Nothing Then
                iGridLyrics.CurRow.Selected = True
                iGridLyrics_SelectionChanged(Nothing, Nothing)
            End If
        End If
        ' The flag is reset after the handler, so later selection changes from clicks do not
        ' trigger the auto-preview seek.
        bManualTransition = False

        Call FocusInput()

    End Sub

    ''' <summary>
    ''' Puts focus back in the input with the caret after the text and nothing selected, so typing
    ''' continues the line.
    ''' </summary>
    Private Sub FocusInput()
        Me.txtInput.Focus()
        With txtInput
            .SelectionStart = .TextLength + 1
            .SelectionLength = 0
            .ScrollToCaret()
        End With
    End Sub

    Private Sub DoNavigateNextLyric()
        If iGridLyrics.Rows.Count < 1 Then Exit Sub

        bManualTransition = True

        Dim iCurrentRow As Integer = -1
        If iGridLyrics.CurRow IsNot Nothing Then
            iCurrentRow = iGridLyrics.CurRow.Index
        End If

        ' On the last row there is no next row. The row is selected again and applied, so typed
        ' text is still committed.
        If iCurrentRow = iGridLyrics.Rows.Count - 1 Then
            DoClearLyricsRowSelections()
            iGridLyrics.CurRow = iGridLyrics.Rows(iCurrentRow)
            iGridLyrics.Rows(iCurrentRow).Selected = True

            DoApplyPreview()
        Else
            If iGridLyrics.CurRow IsNot Nothing Then
                iGridLyrics.CurRow.Selected = False
            End If

            DoClearLyricsRowSelections()

            ' Same pattern as moving back: the grid action moves the row, then the handler runs
            ' with bManualTransition set.
            iGridLyrics.PerformAction(iGridLib.iGActions.NextRow)
            If iGridLyrics.CurRow IsNot Nothing Then
                iGridLyrics.CurRow.Selected = True
                iGridLyrics_SelectionChanged(Nothing, Nothing)
            End If

        End If
        bManualTransition = False
        Call FocusInput()
    End Sub

    Private Sub LyricGrids_ColHdrClick(sender As Object, e As TenTec.Windows.iGridLib.iGColHdrClickEventArgs) Handles iGridLyrics.ColHdrClick
        ' Cancels the default header-click behavior, so row order stays tied to the Index cells.
        e.DoDefault = False
    End Sub

    ''' <summary>
    ''' Every load made by code goes through here, so _InputLoadedText holds the baseline that
    ''' DoApplyPreview compares against to detect user edits.
    ''' </summary>
    Private Sub LoadInputText(text As String)
        txtInput.Text = text
        _InputLoadedText = txtInput.Text
    End Sub

    Private Sub RefreshInputFromRow(r As iGridLib.iGRow)
        ' Reloads only when r is the single selected row and the input is unchanged since it was
        ' loaded, so pending typing is not overwritten.
        If r IsNot Nothing AndAlso iGridLyrics.SelectedRows.Count = 1 AndAlso iGridLyrics.SelectedRows(0).Index = r.Index AndAlso txtInput.Text = _InputLoadedText Then
            LoadInputText(r.Cells("Text").Text)
        End If
    End Sub

    Private Sub iGridLyrics_SelectionChanged(sender As Object, e As EventArgs) Handles iGridLyrics.SelectionChanged
        ' Runs only when exactly one row is selected. With several selected, the input, times and
        ' preview stay as they were.
        If iGridLyrics.SelectedRows.Count < 1 OrElse iGridLyrics.Rows.Count <= 0 OrElse iGridLyrics.SelectedRows.Count <> 1 Then
            Exit Sub
        End If

        With iGridLyrics.SelectedRows(0)
            LoadInputText(.Cells("Text").Text)

            Dim startMs As Integer = CInt(.Cells("starttime").Value)
            txtTimeStart.Text = FormatLrcTime(startMs)

            Dim endMs As Integer = CInt(.Cells("endtime").Value)
            ' An unknown end shows as an empty end box.
            If endMs = UnknownEndMs Then
                txtTimeEnd.Text = ""
            Else
                txtTimeEnd.Text = FormatLrcTime(endMs)
            End If

            ' When media is playing but paused, the player moves to the line start with mute on,
            ' mute returns to its earlier state, and the position boxes and waveform playhead
            ' follow. A player that is actually running is not moved here.
            If myPlayer IsNot Nothing AndAlso bIsMediaPlaying AndAlso myPlayer.Paused Then
                UnsetPauseTrigger()

                Dim bWasMuted As Boolean = myPlayer.Mute
                myPlayer.Mute = True
                myPlayer.Position.FromBegin = TimeSpan.FromMilliseconds(startMs)
                myPlayer.Mute = bWasMuted

                iMediaCurrentMs = startMs
                txtPosition.Tag = startMs
                txtPosition.Text = startMs.ToString
                txtPosition2.Text = FormatLrcTime(startMs)

                ' Update waveform playhead
                If _waveformRenderer.IsInitialized Then
                    _waveformRenderer.UpdatePosition(startMs)
                    pnlMediaGraph.Invalidate()
                End If
            End If

            ' Apply runs after the row text has been loaded, so its comparison finds no edit and
            ' it only refreshes the preview and pause mark.
            Call DoApplyPreview()
            ' The word grid takes the zero-based index, while the waveform's SelectedLyricIndex
            ' below takes the 1-based Index value.
            PopulateWordGrid(CInt(.Cells("Index").Value) - 1, startMs, endMs)

            ' Sync waveform selection to match selected lyric
            _waveformRenderer.SelectedLyricIndex = CInt(.Cells("Index").Value)
        End With
    End Sub

    Private Sub iGridLyrics_Click(sender As Object, e As EventArgs) Handles iGridLyrics.Click
        If iGridLyrics.SelectedRows.Count > 0 Then
            Dim lStart As Integer = CInt(iGridLyrics.SelectedRows(0).Cells("starttime").Value)
            ' A click during unpaused playback seeks to the first selected row's start and drops
            ' the pause mark. The paused case is handled in the selection handler.
            If myPlayer IsNot Nothing AndAlso bIsMediaPlaying AndAlso Not myPlayer.Paused Then
                myPlayer.Position.FromBegin = TimeSpan.FromMilliseconds(lStart)
                UnsetPauseTrigger()
            End If
        End If

    End Sub

    Private Sub iGridLyrics_DoubleClick(sender As Object, e As EventArgs) Handles iGridLyrics.DoubleClick
        If iGridLyrics.SelectedRows.Count > 0 Then
            ' A double-click runs the preview button's own click handler.
            cmdPreview.PerformClick()
        End If
    End Sub

    Private Sub iGridLyrics_Resize(sender As Object, e As EventArgs) Handles iGridLyrics.Resize
        Try
            If iGridLyrics.Cols.KeyExists("Text") Then
                Dim dpiFactor As Single = GetDpiScaleFactor(Me)
                ' The Text column gets what remains after 385 pixels scaled by DPI. At a factor of
                ' 1.5, CInt(577.5) reserves 578 pixels.
                iGridLyrics.Cols("Text").Width = iGridLyrics.Width - CInt(385 * dpiFactor)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cmdPreviewColor_Click(sender As Object, e As EventArgs) Handles cmdPreviewColor.Click
        Call DoPickPreviewColors()
        Call FocusInput()

    End Sub

    Private Sub SetPreviewColors()
        ' Mode 2 is white on black and mode 3 uses the stored custom strings. Any other value
        ' falls back to black on white.
        Select Case iPreviewColorMode
            Case 2
                ' Black background with white text
                ultraLyricPreview.Appearance.ForeColor = Color.White
                lblPreviewInfo.ForeColor = Color.White
                pnlLyricPreview.BackColor = Color.Black
            Case 3
                ' Custom colors
                ultraLyricPreview.Appearance.ForeColor = ColorFromSetting(sPreviewColorCustomForeground)
                lblPreviewInfo.ForeColor = ColorFromSetting(sPreviewColorCustomForeground)
                pnlLyricPreview.BackColor = ColorFromSetting(sPreviewColorCustomBackground)
            Case Else
                ' White background with black text
                ultraLyricPreview.Appearance.ForeColor = Color.Black
                lblPreviewInfo.ForeColor = Color.Black
                pnlLyricPreview.BackColor = Color.White
        End Select
    End Sub

    Private Sub DoPickPreviewColors()
        ' The dialog is filled with the stored color strings and matching picker colors. The
        ' settings change only on OK, and are then applied and saved.
        Dim frm As New frmPreviewColor
        frm._colorMode = iPreviewColorMode
        frm._ForegroundColor = sPreviewColorCustomForeground
        frm.colorPickForeground.Color = ColorFromSetting(sPreviewColorCustomForeground)
        frm._BackgroundColor = sPreviewColorCustomBackground
        frm.colorPickBackground.Color = ColorFromSetting(sPreviewColorCustomBackground)
        frm._WordColorLight = sPreviewColorLightWord
        frm.UltraColorPicker5.Color = ColorFromSetting(sPreviewColorLightWord)
        frm._WordColorDark = sPreviewColorDarkWord
        frm.UltraColorPicker6.Color = ColorFromSetting(sPreviewColorDarkWord)
        frm._WordColorCustom = sPreviewColorCustomWord
        frm.colorPickWord.Color = ColorFromSetting(sPreviewColorCustomWord)
        Select Case iPreviewColorMode
            Case 2
                frm.button2.Checked = True
            Case 3
                frm.button3.Checked = True
            Case Else
                frm.button1.Checked = True
        End Select

        frm.ShowDialog(Me)
        If frm.DialogResult = DialogResult.OK Then
            iPreviewColorMode = frm._colorMode
            sPreviewColorCustomBackground = frm._BackgroundColor
            sPreviewColorCustomForeground = frm._ForegroundColor
            sPreviewColorLightWord = frm._WordColorLight
            sPreviewColorDarkWord = frm._WordColorDark
            sPreviewColorCustomWord = frm._WordColorCustom
            Call SetPreviewColors()
            Call SavePreviewColors()
        End If

        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        frm.Dispose()
    End Sub


    Private Sub mnuFileSave_Click(sender As Object, e As EventArgs) Handles mnuFileSave.Click
        DoSaveFile()
    End Sub

    Private Sub mnuFileSaveAs_Click(sender As Object, e As EventArgs) Handles mnuFileSaveAs.Click
        DoSaveFileAs()
    End Sub

    ''' <summary>
    ''' Returns True only when a path was chosen and the save succeeded. Cancel returns False and
    ''' leaves the target unchanged.
    ''' </summary>
    Private Function DoSaveFileAs() As Boolean
        Using sfd As New SaveFileDialog
            sfd.Filter = "LRC files (*.lrc)|*.lrc"
            sfd.Title = "Save LRC File As"

            If Not String.IsNullOrEmpty(sSelectedTarget) Then
                sfd.InitialDirectory = System.IO.Path.GetDirectoryName(sSelectedTarget)
                sfd.FileName = System.IO.Path.GetFileName(sSelectedTarget)
            End If

            sfd.OverwritePrompt = True
            If sfd.ShowDialog(Me) = DialogResult.OK Then
                sSelectedTarget = sfd.FileName
                sSelectedFile = System.IO.Path.GetFileNameWithoutExtension(sSelectedTarget)

                ' sSelectedTarget is now set, so DoSaveFile writes directly instead of opening
                ' this dialog again.
                Dim bResult As Boolean = DoSaveFile()

                If bResult Then
                    Call SaveRecentFiles(sSelectedTarget)
                End If

                ' When no media file is linked yet, a media search runs for the newly named lyric
                ' file.
                If String.IsNullOrEmpty(sSelectedMediaTarget) Then
                    DoMediaSearch()
                End If

                Me.Text = MyCaption()

                Return bResult
            End If
        End Using

        Return False
    End Function

    ''' <summary>
    ''' An empty target goes to Save As, which sets the target and calls back here.
    ''' </summary>
    Private Function DoSaveFile() As Boolean
        If String.IsNullOrEmpty(sSelectedTarget) Then
            Return DoSaveFileAs()
        Else
            ' Only write Creator/Version when Editor is selected in preferences
            If iOptionEditor = 0 Then
                myTimeline.Creator = "LrcSync"
                Dim sVersionNum As String = Application.ProductVersion
                If sVersionNum.Length > 2 Then
                    sVersionNum = sVersionNum.Remove(sVersionNum.Length - 2)
                End If
                myTimeline.Version = sVersionNum
            End If

            ' Set length based on option - compare MM:SS formatted strings
            If iMediaDuration > 0 Then
                ' For example, 245500 ms gives "04:05". Minutes are not capped at 59, so 4500000
                ' ms gives "75:00". Option 1 fills only an empty length, option 2 replaces a
                ' different one, and other values leave it as it is.
                Dim ts As New TimeSpan(0, 0, 0, 0, CInt(iMediaDuration))
                Dim sFormattedLength As String = String.Format("{0:00}:{1:00}", Math.Floor(ts.TotalMinutes), ts.Seconds)

                If iOptionLength = 1 AndAlso String.IsNullOrWhiteSpace(myTimeline.Length) Then
                    myTimeline.Length = sFormattedLength
                ElseIf iOptionLength = 2 Then
                    ' Always update - compare formatted strings
                    If myTimeline.Length <> sFormattedLength Then
                        myTimeline.Length = sFormattedLength
                    End If
                End If
            End If

            UpdateMetaLabel(myTimeline.Title, myTimeline.Artist, myTimeline.Album)

            ' Export reconstructed LRC text grid-first, word-enriched
            Dim sLrc As String = GetRawLrcText()
            ' A write failure is reported and returns False. bDirtyFile stays set, so the changes
            ' remain marked unsaved.
            Try
                WriteFileSafely(sSelectedTarget, Sub(sTemp)
                                                     File.WriteAllText(sTemp, sLrc)
                                                 End Sub)
            Catch ex As Exception
                MsgBox("Error saving LRC file: " & ex.Message & vbCrLf & vbCrLf & "Your changes have not been saved.", MsgBoxStyle.OkOnly, "Save Error")
                Return False
            End Try

            AddHistory("Saved lyric file: " & System.IO.Path.GetFileName(sSelectedTarget))
            bDirtyFile = False
            Me.Text = MyCaption()
            Return True
        End If
    End Function

    ''' <summary>
    ''' Enhanced mode passes the catalog and word map to the enhanced writer. Otherwise lines are
    ''' rebuilt here from the grid cells.
    ''' </summary>
    Private Function GetRawLrcText() As String
        'Returns reconstructed LRC text from the current grid + header state.
        'Used for export — always grid-first, never returns the original raw lines.
        If _IsEnhancedMode Then
            ' Ensure catalog Index/Text are in sync with the grid
            SyncCatalogTextFromGrid()
            Return WithFileTimes(Function() EnhancedLrcWriter.GenerateString(_LyricsCatalog, _WordTimestamps, myTimeline.Title, myTimeline.Artist, myTimeline.Album, myTimeline.LrcBy, myTimeline.Offset, myTimeline.Author, myTimeline.Length, myTimeline.Version, myTimeline.Creator, myTimeline.Comment, _ExtraHeaderLines))
        End If

        ' Header order is the comment line, then ti, ar, al, au, re, length, by, offset and ve,
        ' then the extra header lines unchanged. Empty fields are skipped.
        Dim sb As New System.Text.StringBuilder()

        If Not String.IsNullOrEmpty(myTimeline.Comment) Then
            sb.AppendLine("# " & myTimeline.Comment)
        End If
        If Not String.IsNullOrEmpty(myTimeline.Title) Then sb.AppendLine("[ti:" & myTimeline.Title & "]")
        If Not String.IsNullOrEmpty(myTimeline.Artist) Then sb.AppendLine("[ar:" & myTimeline.Artist & "]")
        If Not String.IsNullOrEmpty(myTimeline.Album) Then sb.AppendLine("[al:" & myTimeline.Album & "]")
        If Not String.IsNullOrEmpty(myTimeline.Author) Then sb.AppendLine("[au:" & myTimeline.Author & "]")
        If Not String.IsNullOrEmpty(myTimeline.Creator) Then sb.AppendLine("[re:" & myTimeline.Creator & "]")
        If Not String.IsNullOrEmpty(myTimeline.Length) Then sb.AppendLine("[length:" & myTimeline.Length & "]")
        If Not String.IsNullOrEmpty(myTimeline.LrcBy) Then sb.AppendLine("[by:" & myTimeline.LrcBy & "]")
        If Not String.IsNullOrEmpty(myTimeline.Offset) Then sb.AppendLine("[offset:" & myTimeline.Offset & "]")
        If Not String.IsNullOrEmpty(myTimeline.Version) Then sb.AppendLine("[ve:" & myTimeline.Version & "]")

        For Each hdrLine As String In _ExtraHeaderLines
            sb.AppendLine(hdrLine)
        Next

        Dim iDisplayOffsetMs As Long = DisplayOffsetMs()
        For iRow As Integer = 0 To iGridLyrics.Rows.Count - 1
            Dim dr As iGridLib.iGRow = iGridLyrics.Rows(iRow)
            Dim lTimeMs As Long = CLng(dr.Cells("TimeMS").Value)
            ' Apply display offset and StartBelowMs compensation for correct [mm:ss.xx] stamp matching
            If iDisplayOffsetMs <> 0 Then
                Dim lItemIndex As Integer = CInt(dr.Cells("Index").Value) - 1
                Dim lStartBelowMs As Long = 0
                If lItemIndex >= 0 AndAlso lItemIndex < _LyricsCatalog.Items.Count Then
                    lStartBelowMs = _LyricsCatalog.Items(lItemIndex).StartBelowMs
                End If
                ' For example, TimeMS 5000, StartBelowMs 200 and an offset of 300 give 5100, and
                ' the result never goes below 0. With a display offset of 0, TimeMS is written as
                ' it is, with no StartBelowMs subtracted.
                lTimeMs = Math.Max(0L, lTimeMs - lStartBelowMs + iDisplayOffsetMs)
            End If
            Dim sTime As String = FormatLrcStamp(lTimeMs)
            ' A row with no text still gets its time stamp, followed by nothing.
            Dim sLine As String = If(dr.Cells("Text").Value, "").ToString
            sb.AppendLine("[" & sTime & "]" & sLine)
        Next

        Return sb.ToString()
    End Function
End Class
