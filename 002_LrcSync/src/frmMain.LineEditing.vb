Option Strict On
Option Explicit On
Option Infer Off

Imports TenTec.Windows.iGridLib

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Lyrics"

    ' ------------------------------------------------------------------------------
    Private Sub DoLyricsAdd()

        ' Insert a new line in the currently selected position which matches the current media position
        Dim index As Integer = 0     ' Where to add the new line
        Dim lyricline As iGRow
        Dim lineDuration As Integer  ' in ms
        Dim start As Integer         ' in ms
        Dim endt As Integer          ' in ms

        ' Insert after the current row, or at the end if there is none
        index = iGridLyrics.Rows.Count

        If iGridLyrics.CurRow IsNot Nothing Then
            index = iGridLyrics.CurRow.Index + 1
        End If

        ' Parameters
        start = 0
        endt = 0
        lineDuration = 0
        ' When media is playing, the line starts at the media position and lasts 2 seconds. For
        ' example, 12345 becomes 12345–14345. Without media, it defaults to 500–3500.
        If iMediaCurrentMs > 0 Then
            start = CInt(iMediaCurrentMs)
            lineDuration = 2000
            endt = start + lineDuration
        Else
            start = 500      ' ms
            lineDuration = 3000
            endt = start + lineDuration
        End If

        ' Add a row to the appropriate spot
        If index >= iGridLyrics.Rows.Count Then
            lyricline = iGridLyrics.Rows.Add
        Else
            lyricline = iGridLyrics.Rows.Insert(index)
        End If

        ' Set the necessary values for it
        lyricline.Cells("Index").Value = 0
        lyricline.Cells("TimeMS").Value = start
        lyricline.Cells("time").Value = FormatLrcTime(start)
        lyricline.Cells("FormattedEndTime").Value = FormatLrcTime(endt)
        lyricline.Cells("FormattedDuration").Value = (lineDuration / 1000).ToString("0.000")
        lyricline.Cells("text").Value = ""

        ' Hidden columns for convenience
        lyricline.Cells("starttime").Value = start
        lyricline.Cells("endtime").Value = endt
        lyricline.Cells("duration").Value = lineDuration

        lyricline.Cells("Index").Value = 0

        AddHistory("Added new lyric line at " + FormatLrcTime(start))

        ' Correct the catalog to reflect the line I just inserted
        Dim newitem As SubtitleListitem
        ' The rows are renumbered 1-based, because the catalog and word lookups read the Index
        ' cell.
        For iCurRow As Integer = 0 To iGridLyrics.Rows.Count - 1
            iGridLyrics.Rows(iCurRow).Cells("Index").Value = iCurRow + 1
        Next

        newitem = New SubtitleListitem
        newitem._Index = index + 1
        newitem.StartTimeMs = start
        newitem.EndTimeMs = endt
        newitem._Text = ""

        ' The catalog can be shorter than the grid, so the line is appended when the position is
        ' past its end.
        If index <= _LyricsCatalog.Items.Count Then
            _LyricsCatalog.Items.Insert(index, newitem)
        Else
            _LyricsCatalog.Items.Add(newitem)
        End If
        ' Existing word timestamps from index on move down one key, so the new line starts with
        ' none.
        ShiftWordKeys(index, 1)

        ' Bring index numbers into sync!
        For iCurRow As Integer = 0 To _LyricsCatalog.Items.Count - 1
            _LyricsCatalog.Items(iCurRow)._Index = iCurRow + 1
        Next

        ' Make the new row visible, and only the new row is selected
        lyricline.EnsureVisible()
        iGridLyrics.CurRow = lyricline
        lyricline.Selected = True

        ' Set the app state to reflect there's something to save
        bDirtyFile = True
        Me.Text = MyCaption()

        ' Show the new line as a range marker in the waveform.
        SyncWaveformLyrics()

    End Sub

    ' ------------------------------------------------------------------------------
    ' Copy the selected line to the line below it
    Private Sub DoLyricsCopy()

        Dim iSelectedRow As Integer
        Dim sText As String
        Dim iStart As Integer
        Dim iEnd As Integer
        Dim iDuration As Integer

        If iGridLyrics.Rows.Count < 1 Then Exit Sub

        ' Make sure that something is actually selected
        If IsNothing(iGridLyrics.CurRow) Then Exit Sub

        ' What should be copied?
        With iGridLyrics.CurRow
            ' This is the 0-based position directly below the current row, where the copy goes.
            iSelectedRow = .Index + 1
            iStart = CInt(.Cells("starttime").Value)
            iEnd = CInt(.Cells("endtime").Value)
            iDuration = If(
                .Cells("duration").Value IsNot Nothing,
                CInt(.Cells("duration").Value),
                0
            )
            sText = If(.Cells("text").Value IsNot Nothing, .Cells("text").Value.ToString, "")
        End With

        ' Add a line
        Dim newrow As iGRow = iGridLyrics.Rows.Insert(iSelectedRow)

        ' Set the necessary values for it
        newrow.Cells("Index").Value = 0
        newrow.Cells("TimeMS").Value = iStart
        newrow.Cells("time").Value = FormatLrcTime(iStart)
        newrow.Cells("FormattedEndTime").Value = FormatLrcTime(iEnd)
        newrow.Cells("FormattedDuration").Value = (iDuration / 1000).ToString("0.000")
        newrow.Cells("text").Value = sText

        ' Hidden columns
        newrow.Cells("starttime").Value = iStart
        newrow.Cells("endtime").Value = iEnd
        newrow.Cells("duration").Value = iDuration

        ' Bring index up to date
        For iCurRow As Integer = 0 To iGridLyrics.Rows.Count - 1
            iGridLyrics.Rows(iCurRow).Cells("Index").Value = iCurRow + 1
        Next

        ' Take care of the behind-the-scenes catalog
        If iSelectedRow >= 0 AndAlso iSelectedRow <= _LyricsCatalog.Items.Count Then
            Dim newitem As New SubtitleListitem()
            newitem._Index = iSelectedRow + 1
            newitem.StartTimeMs = iStart
            newitem.EndTimeMs = iEnd
            newitem._Text = sText
            _LyricsCatalog.Items.Insert(iSelectedRow, newitem)

            ShiftWordKeys(iSelectedRow, 1)

            ' The copy inherits the source line's word timestamps (at its original timing).
            Dim srcWords As List(Of WordTimestamp) = Nothing
            ' After re-keying, the source line's words are still at iSelectedRow - 1, because keys
            ' below the insertion point don't move. New WordTimestamp objects are built, so later
            ' shifts of one line don't move the other.
            If _WordTimestamps.TryGetValue(iSelectedRow - 1, srcWords) Then
                _WordTimestamps(iSelectedRow) = srcWords.Select(Function(w) New WordTimestamp(w.Word, w.StartTimeMs, w.EndTimeMs)).ToList()
            End If

            ' Bring index numbers into sync!
            For iCurRow As Integer = 0 To _LyricsCatalog.Items.Count - 1
                _LyricsCatalog.Items(iCurRow)._Index = iCurRow + 1
            Next
        End If

        ' Make the new row visible, and only the new row is selected
        newrow.EnsureVisible()
        iGridLyrics.CurRow = newrow
        newrow.Selected = True

        ' Set the app state to reflect there's something to save
        bDirtyFile = True
        Me.Text = MyCaption()

        ' Show the new (duplicate) line as a range marker in the waveform.
        SyncWaveformLyrics()

    End Sub

    ' ------------------------------------------------------------------------------
    ' Delete the selected line
    ' ------------------------------------------------------------------------------

    Private Sub cmLyricsDelete_Click(sender As System.Object, e As System.EventArgs) Handles cmLyricsDelete.Click
        DoLyricsDelete()
    End Sub

    Private Sub DoLyricsDelete()

        Try
            ' Check if there are any rows
            If iGridLyrics.Rows.Count < 1 Then Exit Sub
            If IsNothing(iGridLyrics.CurRow) Then Exit Sub

            Dim row As iGRow = iGridLyrics.CurRow
            Dim rowIndex As Integer = row.Index

            Dim deletedText As String = ""
            If Not IsNothing(row.Cells("text").Value) Then
                deletedText = row.Cells("text").Value.ToString()
            End If

            If MsgBox("Do you want to remove this line?" + vbCrLf + "---" + vbCrLf + deletedText, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Delete Lyric Line") = MsgBoxResult.Yes Then
                AddHistory("Removed lyric line: " + deletedText)

                ' rowIndex was read before removal, and it addresses the grid, the catalog and the
                ' word keys alike.
                iGridLyrics.Rows.RemoveAt(rowIndex)

                If rowIndex < _LyricsCatalog.Items.Count Then
                    _LyricsCatalog.Items.RemoveAt(rowIndex)
                End If

                ' Remove (and re-key) the deleted line's word timestamps.
                If _WordTimestamps.ContainsKey(rowIndex) Then _WordTimestamps.Remove(rowIndex)
                ' The deleted key is dropped and every later key moves down one, so the word
                ' timestamps follow their lines.
                Dim rekeyed As New Dictionary(Of Integer, List(Of WordTimestamp))()
                For Each kvp As KeyValuePair(Of Integer, List(Of WordTimestamp)) In _WordTimestamps
                    If kvp.Key > rowIndex Then
                        rekeyed.Add(kvp.Key - 1, kvp.Value)
                    ElseIf kvp.Key < rowIndex Then
                        rekeyed.Add(kvp.Key, kvp.Value)
                    End If
                Next
                _WordTimestamps = rekeyed

                For iCurRow As Integer = 0 To iGridLyrics.Rows.Count - 1
                    iGridLyrics.Rows(iCurRow).Cells("Index").Value = iCurRow + 1
                Next

                For iCurRow As Integer = 0 To _LyricsCatalog.Items.Count - 1
                    _LyricsCatalog.Items(iCurRow)._Index = iCurRow + 1
                Next

                bDirtyFile = True
                Me.Text = MyCaption()

                ' Rebuild the waveform's markers from the updated list.
                SyncWaveformLyrics()

                If _IsEnhancedMode Then
                    ' Line indices have moved, so the preview index is reset to force a redraw of
                    ' the current line.
                    _EnhancedPreviewLineIndex = -1
                    DoApplyEnhancedPreview(CInt(iMediaCurrentMs))
                End If

                If iGridLyrics.Rows.Count > 0 Then
                    ' Selection moves to the row that took the deleted row's place, or to the new
                    ' last row.
                    If rowIndex < iGridLyrics.Rows.Count Then
                        iGridLyrics.CurRow = iGridLyrics.Rows(rowIndex)
                    Else
                        iGridLyrics.CurRow = iGridLyrics.Rows(iGridLyrics.Rows.Count - 1)
                    End If
                    iGridLyrics.CurRow.Selected = True
                    iGridLyrics.CurRow.EnsureVisible()
                Else
                    ' With no rows left, the preview and the word grid are emptied.
                    DoBlankPreview()
                    iGridWords.Rows.Clear()
                End If

            End If

        Catch ex As Exception
            MsgBox("Error deleting lyric line: " + ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try

    End Sub


    ' ------------------------------------------------------------------------------
    ' Merge the selected line with the line below it.  Merging up is the same as merging down
    ' from the line above, so we can reuse the same code for both.

    Private Sub DoLyricsMergeNext()

        If iGridLyrics.Rows.Count < 2 Then Return
        If IsNothing(iGridLyrics.CurRow) Then Exit Sub
        MergeLyricLines(iGridLyrics.CurRow.Index)

    End Sub
    Private Sub DoLyricsMergePrevious()

        If iGridLyrics.Rows.Count < 2 Then Return
        If IsNothing(iGridLyrics.CurRow) Then Exit Sub

        ' On the top row this passes -1, and MergeLyricLines then does nothing.
        MergeLyricLines(iGridLyrics.CurRow.Index - 1)

    End Sub


    Private Sub MergeLyricLines(first As Integer)

        ' Merge the line at index 'first' with the line at index 'second' (first + 1)
        ' Combined text is "first_text second_text", timing spans both lines.
        Dim second As Integer = first + 1

        ' This also covers the -1 passed by DoLyricsMergePrevious on the top row.
        If first < 0 OrElse second >= iGridLyrics.Rows.Count Then Exit Sub

        Try

            Dim rowFirst As iGRow = iGridLyrics.Rows(first)
            Dim rowSecond As iGRow = iGridLyrics.Rows(second)

            ' Combine text
            Dim textFirst As String = If(rowFirst.Cells("text").Value, "").ToString()
            Dim textSecond As String = If(rowSecond.Cells("text").Value, "").ToString()
            ' Trim drops the joining space when one side is empty. For example, "" and "b" merge
            ' to "b".
            Dim combinedText As String = (textFirst + " " + textSecond).Trim()

            ' Combine timing: start comes from first line, end comes from second line
            Dim endtimeFirst As Integer = If(rowFirst.Cells("endtime").Value Is Nothing, 0, CInt(rowFirst.Cells("endtime").Value))
            Dim endtimeSecond As Integer = If(rowSecond.Cells("endtime").Value Is Nothing, 0, CInt(rowSecond.Cells("endtime").Value))

            ' Concatenate the words of the two lines into one, as completely as possible.
            Dim wordsFirst As List(Of WordTimestamp) = Nothing
            Dim wordsSecond As List(Of WordTimestamp) = Nothing
            _WordTimestamps.TryGetValue(first, wordsFirst)
            _WordTimestamps.TryGetValue(second, wordsSecond)
            ' If only one of the lines has word times, the other line's text is split into untimed
            ' words. This keeps the word list in the same order as the combined text. If neither
            ' line has word times, no entry is created.
            If wordsFirst IsNot Nothing OrElse wordsSecond IsNot Nothing Then
                Dim combinedWords As New List(Of WordTimestamp)()
                combinedWords.AddRange(If(wordsFirst, UntimedWords(textFirst)))
                combinedWords.AddRange(If(wordsSecond, UntimedWords(textSecond)))
                _WordTimestamps(first) = combinedWords
            End If

            ' Remove the now-deleted second line's word timestamps
            ' plus re-key each line after that by -1
            _WordTimestamps.Remove(second)
            ShiftWordKeys(second + 1, -1)

            ' Update the first row with merged content
            rowFirst.Cells("text").Value = combinedText
            ' The merged line keeps the first start and the later of the two ends. For example,
            ' ends of 5000 and 0 give 5000.
            rowFirst.Cells("endtime").Value = Math.Max(endtimeFirst, endtimeSecond)

            ' Update the catalog item for the first line
            If first < _LyricsCatalog.Items.Count Then
                _LyricsCatalog.Items(first)._Text = combinedText
            End If

            ' Remove the second row from the grid
            iGridLyrics.Rows.RemoveAt(second)

            ' Remove the second catalog item
            If second < _LyricsCatalog.Items.Count Then
                _LyricsCatalog.Items.RemoveAt(second)
            End If

            ' Re-index all rows and catalog items
            For iCurRow As Integer = 0 To iGridLyrics.Rows.Count - 1
                iGridLyrics.Rows(iCurRow).Cells("Index").Value = iCurRow + 1
            Next

            For iCurRow As Integer = 0 To _LyricsCatalog.Items.Count - 1
                _LyricsCatalog.Items(iCurRow)._Index = iCurRow + 1
            Next

            ' SyncLyricRow finds the catalog item by the Index cell, so it must run after the
            ' re-indexing above. It also recomputes the duration from the new span.
            SyncLyricRow(rowFirst)

            AddHistory("Merged lyric lines " + (first + 1).ToString() + " and " + (second + 1).ToString())

            ' Select the merged row
            iGridLyrics.CurRow = rowFirst
            rowFirst.Selected = True
            rowFirst.EnsureVisible()
            RefreshInputFromRow(rowFirst)

            bDirtyFile = True
            Me.Text = MyCaption()

            If _IsEnhancedMode Then
                _EnhancedPreviewLineIndex = -1
                DoApplyEnhancedPreview(CInt(iMediaCurrentMs))
            End If

        Catch ex As Exception
            MsgBox("Error merging lyric lines: " + ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try

    End Sub

    ' Build a basic word-timestamp list from a line's text so a merged line's words can be timed later.
    Private Shared Function UntimedWords(text As String) As List(Of WordTimestamp)
        ' Only single spaces split words, and empty pieces are dropped. Each word gets time 0,
        ' which marks it as untimed.
        Dim pieces() As String = text.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        Return pieces.Select(Function(w) New WordTimestamp(w, 0L)).ToList()
    End Function


    ' ------------------------------------------------------------------------------
    ' Adjust the time for each line

    Private Sub mnuSyncAdjustTimes_Click(sender As System.Object, e As System.EventArgs) Handles mnuSyncAdjustTimes.Click
        ' Show the dialog, and pass in the adjustment to make once user is done
        ' Snapshot the selection now, so the adjustment applies to the rows
        ' that were selected when the dialog was opened.
        _adjustSelected = iGridLyrics.SelectedRows.Cast(Of iGRow)().ToList()
        _adjustFromRow = iGridLyrics.CurRow
        Using dlg As New frmAdjustTimes()
            dlg.Initialize(New frmAdjustTimes.AdjustEventHandler(AddressOf OnAdjustTimes),
                           iGridLyrics.SelectedRows.Count > 0)
            dlg.ShowDialog(Me)
        End Using
    End Sub

    Private Sub OnAdjustTimes(adjustMs As Double, selection As frmAdjustTimes.SelectionChoice)
        ' Called when user OKs the ADJUST TIME dialog
        ' selection: SelectionOnly = only the selected lines; SelectionAndForward = from the
        ' anchor row to the last line; otherwise all lines are shifted.
        ' Use the snapshot taken in mnuSyncAdjustTimes_Click, falling back to the live
        ' selection if there is no snapshot.

        Dim iFrom, iTo As Integer
        Dim selRows As List(Of iGRow)
        Dim anchor As iGRow     ' the row the shift starts from

        If iGridLyrics.Rows.Count = 0 Then Exit Sub

        iFrom = 0
        iTo = iGridLyrics.Rows.Count - 1

        ' The snapshot taken when the dialog opened wins over the current selection.
        selRows = If(_adjustSelected, iGridLyrics.SelectedRows.Cast(Of iGRow).ToList())
        anchor = If(_adjustSelected IsNot Nothing, _adjustFromRow, iGridLyrics.CurRow)

        ' SelectionOnly with an empty selection falls through to the range shift below, which
        ' moves every line.
        If selection = frmAdjustTimes.SelectionChoice.SelectionOnly AndAlso selRows.Count > 0 Then
            ' Shift only the lines that are within the selection
            For Each row As iGRow In selRows
                AdjustRowTime(row, adjustMs)
            Next
            AddHistory("Mass synchronized " & selRows.Count & " line(s) by " & adjustMs & "ms")
        Else
            ' Without an anchor row, SelectionAndForward shifts every line from the first.
            If selection = frmAdjustTimes.SelectionChoice.SelectionAndForward AndAlso anchor IsNot Nothing Then
                iFrom = anchor.Index
            End If

            ' Shift from the starting row to the last line
            For row As Integer = iFrom To iTo
                AdjustRowTime(iGridLyrics.Rows(row), adjustMs)
            Next
            AddHistory("Mass synchronized " + (iTo - iFrom + 1).ToString() + " line(s) by " & adjustMs & "ms")
        End If

        bDirtyFile = True
        Me.Text = MyCaption()

        ' If we broke chronological order, re-sort the lyrics, then redraw the waveform, then refresh the preview
        SortIfOutOfOrder()
        SyncWaveformLyrics()
        DoApplyPreview()

    End Sub

    Private Sub SortIfOutOfOrder()

        ' Only adjacent pairs are compared. The first inversion triggers a single full sort, and
        ' zero or one row does nothing.
        For iCurRow As Integer = 1 To iGridLyrics.Rows.Count - 1
            If CLng(iGridLyrics.Rows(iCurRow).Cells("starttime").Value) <
               CLng(iGridLyrics.Rows(iCurRow - 1).Cells("starttime").Value) Then
                SortLyricsChronologically()
                Return
            End If
        Next
    End Sub

    Private Sub AdjustRowTime(row As iGRow, adjustMs As Double)
        ' Do the adjustment
        ' Our adjustMS is an offset, not the new time for the line.

        Dim iOldStartMs As Double = CType(row.Cells("starttime").Value, Double)
        Dim iNewStartMs As Double = iOldStartMs
        Dim iOldEndMs As Double = CType(row.Cells("endtime").Value, Double)
        Dim iNewEndMs As Double = iOldEndMs
        Dim iLineIndex As Integer

        iNewStartMs = iNewStartMs + adjustMs
        ' Ends of 0 and 999999 are open ends and don't move. Any other end moves with the start.
        ' For example, 1000–3000 adjusted by -1500 becomes 0–1500.
        If iOldEndMs <> 0 AndAlso iOldEndMs <> UnknownEndMs Then
            ' end time shifts by the same amount the start time does (ignoring 0 & max)
            iNewEndMs = iNewEndMs + adjustMs
        End If

        ' don't let it go negative
        If iNewStartMs < 0 Then iNewStartMs = 0
        If iNewEndMs < 0 Then iNewEndMs = 0

        ' Update the grid display
        row.Cells("starttime").Value = CInt(iNewStartMs)
        row.Cells("endtime").Value = CInt(iNewEndMs)
        row.Cells("TimeMS").Value = CInt(iNewStartMs)
        row.Cells("time").Value = FormatLrcTime(CInt(iNewStartMs))
        row.Cells("FormattedEndTime").Value = FormatLrcTime(CInt(iNewEndMs))
        ' The duration follows a clamped start or an open end, as in SyncLyricRow.
        Dim iNewDurationMs As Integer = If(iNewEndMs > iNewStartMs, CInt(iNewEndMs - iNewStartMs), 0)
        row.Cells("duration").Value = iNewDurationMs
        row.Cells("FormattedDuration").Value = (iNewDurationMs / 1000).ToString("0.000")

        ' Update the backing catalog (also behind the scenes)
        iLineIndex = CInt(row.Cells("Index").Value)        ' 1-based
        If iLineIndex - 1 >= 0 AndAlso iLineIndex - 1 < _LyricsCatalog.Items.Count Then
            _LyricsCatalog.Items(iLineIndex - 1).StartTimeMs = CLng(iNewStartMs)
            _LyricsCatalog.Items(iLineIndex - 1).EndTimeMs = CLng(iNewEndMs)
        End If

        ' Shift the line's word timestamps by the delta the line start just moved.
        ShiftLineWords(iLineIndex - 1, CLng(iNewStartMs) - CLng(iOldStartMs))

    End Sub


    ' ------------------------------------------------------------------------------
    ' Offset! All the lyrics (or the LRC) are based on a certain offset.
    ' ------------------------------------------------------------------------------

    Private Sub mnuSyncSetOffset_Click(sender As System.Object, e As System.EventArgs) Handles mnuSyncSetOffset.Click
        DoShowOffsetDialog()
    End Sub

    Public Sub DoShowOffsetDialog()
        Using dlg As frmOffset = New frmOffset()
            Dim OldOffsetMs As Long = 0

            If Not String.IsNullOrWhiteSpace(myTimeline.Offset) Then
                ' If TryParse fails, the old offset counts as 0.
                Long.TryParse(myTimeline.Offset, OldOffsetMs)
            End If
            dlg.CurrentOffsetMs = OldOffsetMs

            ' Show the dialog; apply the new offset only if OK was clicked.
            If (dlg.ShowDialog(Me) = DialogResult.OK) Then

                Dim newms As Long = dlg.NewOffsetMs

                ' Store the new offset in the meta data (writer decides whether to use it)
                If newms = 0 Then
                    myTimeline.Offset = ""
                Else
                    myTimeline.Offset = newms.ToString
                End If

                ' For any other option value, the new offset is only stored in the meta data, and
                ' the times are left as they are.
                If iOptionOffset = 0 Then
                    ' Display only: the shown times are re-based by the change in offset,
                    ' so changing the offset back restores them exactly.
                    Dim delta As Long = _ShownOffsetMs - newms
                    If delta <> 0 Then
                        ApplyOffsetDelta(delta)
                        AddHistory("Offset changed from " + OldOffsetMs.ToString + " to " + newms.ToString + " ms (display adjusted)")
                    End If
                    _ShownOffsetMs = newms
                ElseIf iOptionOffset = 1 Then
                    ' Bake in: the offset is applied to the lyric times now and the meta
                    ' offset is cleared. Changing the offset later compounds on the baked time.
                    If newms <> 0 Then
                        ' The times are moved by the full new offset because the meta offset is
                        ' cleared below. A later offset change starts again from these baked
                        ' times.
                        ApplyOffsetDelta(-newms)
                        AddHistory("Applied new offset (" + newms.ToString + " ms) to lyric times")
                    End If
                    myTimeline.Offset = ""
                End If

                bDirtyFile = True
                Me.Text = MyCaption()

                ' Refresh the waveform markers with the adjusted times.
                SyncWaveformLyrics()
                ' Scroll/opacity preview uses the (now adjusted) lyric times, so refresh it.
                DoApplyPreview()
            End If
        End Using
    End Sub

    Private Sub ApplyOffsetDelta(ByVal deltaMs As Long)
        ' Shift the shown line times (and word times) by deltaMs. Only times move;
        ' line text is untouched.
        For row As Integer = 0 To iGridLyrics.Rows.Count - 1
            Dim r As iGRow = iGridLyrics.Rows(row)
            Dim st As Long = CLng(r.Cells("starttime").Value)
            Dim et As Long = CLng(r.Cells("endtime").Value)
            ' End times of 0 or 999999 mean an open end. They are kept as they are rather than
            ' shifted.
            Dim unbounded As Boolean = (et = 0 OrElse et = UnknownEndMs)

            Dim idx As Integer = CInt(r.Cells("Index").Value) - 1
            If idx >= 0 AndAlso idx < _LyricsCatalog.Items.Count Then
                ' Shift through the catalog item, which remembers how much was clipped
                ' below zero so that a later opposite shift restores it.
                Dim li As SubtitleListitem = _LyricsCatalog.Items(idx)
                ' The grid times are copied into the catalog item first, so the shift starts from
                ' what is shown. The item's below amounts are kept, so earlier clipping can still
                ' be undone.
                li.StartTimeMs = st
                li.EndTimeMs = et
                ' ShiftLine leaves an open end as it is.
                ShiftLine(li, deltaMs)
                st = li.StartTimeMs
                et = li.EndTimeMs
            Else
                ' Rows without a catalog item have no below memory, so clipping at zero here can't
                ' be undone later.
                st = Math.Max(0L, st + deltaMs)
                If Not unbounded Then
                    et = Math.Max(0L, et + deltaMs)
                End If
            End If
            r.Cells("starttime").Value = CInt(st)
            r.Cells("endtime").Value = CInt(et)
            r.Cells("TimeMS").Value = CInt(st)
            r.Cells("time").Value = FormatLrcTime(CInt(st))
            r.Cells("FormattedEndTime").Value = FormatLrcTime(CInt(et))
        Next

        ShiftWordTimes(deltaMs)

        ' Only the first selected row's word grid is rebuilt, because the word grid shows one
        ' line.
        If _IsEnhancedMode AndAlso iGridLyrics.SelectedRows.Count > 0 Then
            Dim sel As iGRow = iGridLyrics.SelectedRows(0)
            PopulateWordGrid(CInt(sel.Cells("Index").Value) - 1, CInt(sel.Cells("starttime").Value), CInt(sel.Cells("endtime").Value))
        End If
    End Sub


    ' ------------------------------------------------------------------------------
    ' Loading

    Private Sub RefuseUnreadableFile(ByVal sError As String)

        ' Couldn't open the file for some reason. Show an alert, then
        ' get the program back into a blank state as if no initialization were ever requested.
        MsgBox("Could not read " + sSelectedTarget + vbCrLf + vbCrLf + sError,
                         MsgBoxStyle.Exclamation, "Open Lyric File")
        AddHistory("Could not read lyric file: " + IO.Path.GetFileName(sSelectedTarget))

        sSelectedTarget = ""
        sSelectedFile = ""
        _LyricsCatalog = New SubtitleCatalog
        _WordTimestamps.Clear()
        _ExtraHeaderLines = New List(Of String)
        iGridLyrics.Rows.Clear()
        myTimeline.ClearMeta()
        ' The offset state is reset so the next file starts with no display offset.
        _ShownOffsetMs = 0
        UpdateMetaLabel("", "", "")
        bDirtyFile = False
        Me.Text = MyCaption()

        ' Empty the waveform along with the grid.
        SyncWaveformLyrics()
    End Sub

    Private Sub KeepUntimedLines(ByVal lines As List(Of String))
        ' Untimed lines can't be used as synchronized lyrics, so instead of dropping
        ' them we keep them in the unsynced text.
        If lines Is Nothing OrElse lines.Count = 0 Then Return

        Dim text As String = String.Join(vbCrLf, lines)
        If String.IsNullOrWhiteSpace(txtRaw.Text) Then
            txtRaw.Text = text
        ElseIf Not txtRaw.Text.Replace(vbCr, "").Contains(String.Join(vbLf, lines)) Then
            txtRaw.AppendText(vbCrLf + text)
        End If

        AddHistory(lines.Count.ToString() + " line(s) without a time stamp moved to the unsynced text; they are not saved until synced")
    End Sub

    ' After the lyric times are read from disk, handle the file's offset according to
    ' the offset option: options 0 and 1 apply it to the loaded times (option 0 keeps it
    ' as the shown offset, option 1 clears it); option 2 clears the meta offset and
    ' leaves the times exactly as they are stored.
    Private Sub ApplyOffsetOnLoad()

        ' This is reset first, so option 2 and unknown options always start with no display
        ' offset.
        _ShownOffsetMs = 0

        If iOptionOffset = 0 OrElse iOptionOffset = 1 Then

            ' Apply the file's offset to the loaded times.
            Dim oldms As Long = 0
            ' A missing or unparsable offset counts as 0, so nothing is shifted.
            If Not String.IsNullOrWhiteSpace(myTimeline.Offset) Then
                Long.TryParse(myTimeline.Offset, oldms)
            End If

            If oldms <> 0 Then
                ' Loaded times become stored minus offset. In display mode, that is the relation
                ' DoShowOffsetDialog relies on when it re-bases.
                ShiftLineTimes(-oldms)
                ShiftWordTimes(-oldms)
                AddHistory("Applied offset (" + oldms.ToString + " ms) to lyric times")
            End If

            If iOptionOffset = 1 Then
                ' Bake in: the offset is now part of the times, so clear it.
                myTimeline.Offset = ""
            Else
                ' Show as-is; the base offset is carried as the ongoing display offset,
                ' so changing it later re-bases the displayed times (true round-trip).
                _ShownOffsetMs = oldms
            End If

        ElseIf iOptionOffset = 2 Then

            ' Pure mirror: keep the times exactly as stored and lose the base offset.
            myTimeline.Offset = ""

        End If

    End Sub

    ' Shift a time by deltaMs, never below floor. The amount that was cut off at the floor
    ' is kept in 'below' so that a later shift in the other direction restores it.
    Private Shared Function ShiftKeepingBelow(shown As Long, ByRef below As Long, deltaMs As Long, floor As Long) As Long
        ' The below amount is added back before shifting, so a time clipped at the floor can be
        ' restored. For example, a time of 200 shifted by -500 gives a target of -300, so the
        ' result is 0 and below becomes 300. Shifting that by +500 gives 0 - 300 + 500 = 200, the
        ' original time.
        Dim result As Long
        Dim target As Long = shown - below + deltaMs
        If target < floor Then
            below = floor - target
            result = floor
        Else
            below = 0
            result = target
        End If
        Return result
    End Function

    ' Shift the start, end and trigger times of a catalog line.
    Private Shared Sub ShiftLine(li As SubtitleListitem, deltaMs As Long)
        ' The below amounts are copied into locals, updated by ShiftKeepingBelow, and then written
        ' back. Lines use a floor of 0.
        Dim startBelow As Long = li.StartBelowMs
        Dim endBelow As Long = li.EndBelowMs
        Dim triggerBelow As Long = li.TriggerBelowMs
        Dim newTrigger As Long = ShiftKeepingBelow(li.TriggerTimeMs, triggerBelow, deltaMs, 0L)
        li.StartTimeMs = ShiftKeepingBelow(li.StartTimeMs, startBelow, deltaMs, 0L)
        ' Ends of 0 and 999999 are open ends and stay as they are, as in AdjustRowTime.
        If li.EndTimeMs <> 0 AndAlso li.EndTimeMs <> UnknownEndMs Then
            li.EndTimeMs = ShiftKeepingBelow(li.EndTimeMs, endBelow, deltaMs, 0L)
        End If
        li.TriggerTimeMs = newTrigger
        li.StartBelowMs = startBelow
        li.EndBelowMs = endBelow
        li.TriggerBelowMs = triggerBelow
    End Sub

    ' Shift a word's times; untimed (zero) times stay untimed.
    Private Shared Sub ShiftWord(wt As WordTimestamp, deltaMs As Long)
        ' Word times of zero are untimed, so they stay zero whatever the delta.
        If wt.StartTimeMs > 0 Then
            Dim startBelow As Long = wt.StartBelowMs
            ' Words use a floor of 1, not 0, because a zero time means "untimed" and ShiftWord
            ' leaves it alone. A shift must never turn a timed word into an untimed one. For
            ' example, 100 shifted by -500 gives 1 with below 401, and +500 then gives back 100.
            wt.StartTimeMs = ShiftKeepingBelow(wt.StartTimeMs, startBelow, deltaMs, 1L)
            wt.StartBelowMs = startBelow
        End If
        If wt.EndTimeMs > 0 Then
            Dim endBelow As Long = wt.EndBelowMs
            wt.EndTimeMs = ShiftKeepingBelow(wt.EndTimeMs, endBelow, deltaMs, 1L)
            wt.EndBelowMs = endBelow
        End If
    End Sub

    ' Shift every line in the catalog.
    Private Sub ShiftLineTimes(deltaMs As Long)
        If deltaMs = 0 Then Return
        For Each li As SubtitleListitem In _LyricsCatalog.Items
            ShiftLine(li, deltaMs)
        Next
    End Sub

    ' Bring a row's display columns and its catalog item in line with its start and end times.
    Private Sub SyncLyricRow(lr As iGRow)
        Dim startMs As Integer = CInt(lr.Cells("starttime").Value)
        Dim endMs As Integer = CInt(If(lr.Cells("endtime").Value, 0))
        lr.Cells("TimeMS").Value = startMs
        lr.Cells("time").Value = FormatLrcTime(startMs)
        lr.Cells("FormattedEndTime").Value = FormatLrcTime(endMs)
        ' The duration is 0 when the end isn't after the start, which covers an open end of 0.
        Dim durationMs As Integer = If(endMs > startMs, endMs - startMs, 0)
        lr.Cells("duration").Value = durationMs
        lr.Cells("FormattedDuration").Value = (durationMs / 1000).ToString("0.000")
        Dim idx As Integer = CInt(lr.Cells("Index").Value) - 1
        If idx >= 0 AndAlso idx < _LyricsCatalog.Items.Count Then
            _LyricsCatalog.Items(idx).StartTimeMs = startMs
            _LyricsCatalog.Items(idx).EndTimeMs = endMs
        End If
        SyncWaveformLyrics()
    End Sub

    ' Shift the word timestamps of one line.
    Private Sub ShiftLineWords(lineIndex As Integer, deltaMs As Long)
        If deltaMs = 0 OrElse _WordTimestamps Is Nothing Then Return
        Dim words As List(Of WordTimestamp) = Nothing
        If _WordTimestamps.TryGetValue(lineIndex, words) Then
            For Each wt As WordTimestamp In words
                ShiftWord(wt, deltaMs)
            Next
        End If
    End Sub

    ' Re-key the word timestamps of every line from fromIndex on by delta.
    Private Sub ShiftWordKeys(fromIndex As Integer, delta As Integer)
        ' Keys at or after fromIndex move by delta, and a key that would become negative is
        ' dropped. Writing by indexer means a moved key can overwrite a key below fromIndex. With
        ' a negative delta, the caller must first empty the keys the moved entries will land on,
        ' as MergeLyricLines does.
        If delta = 0 OrElse _WordTimestamps Is Nothing OrElse _WordTimestamps.Count = 0 Then Return
        ' A new dictionary is built because the one being enumerated can't have keys changed
        ' during the loop.
        Dim rekeyed As New Dictionary(Of Integer, List(Of WordTimestamp))()
        For Each kvp As KeyValuePair(Of Integer, List(Of WordTimestamp)) In _WordTimestamps
            If kvp.Key >= fromIndex Then
                If kvp.Key + delta >= 0 Then
                    rekeyed(kvp.Key + delta) = kvp.Value
                End If
            Else
                rekeyed(kvp.Key) = kvp.Value
            End If
        Next
        _WordTimestamps = rekeyed
    End Sub

    ' Shift the word timestamps of all lines.
    Private Sub ShiftWordTimes(deltaMs As Long)
        If deltaMs = 0 OrElse _WordTimestamps Is Nothing Then Return
        For Each kvp As KeyValuePair(Of Integer, List(Of WordTimestamp)) In _WordTimestamps
            For Each wt As WordTimestamp In kvp.Value
                ShiftWord(wt, deltaMs)
            Next
        Next
    End Sub

    Private Function DisplayOffsetMs() As Long
        Return _ShownOffsetMs
    End Function

#End Region

End Class
