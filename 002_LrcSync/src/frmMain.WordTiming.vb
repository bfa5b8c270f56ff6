' Lets the user edit word-level timing for enhanced LRC on the main form. A second grid lists the
' selected lyric line's words with their start and end times. Committed edits go into
' _WordTimestamps, keyed by zero-based line index, and the matching row of the main lyrics grid is
' kept in step. Each word-grid row carries a "line-word" label, and the edit, add and delete
' handlers parse it to find their target; word number 0 is the line's own timing row. The preview
' code caches HTML states per line and picks one by playback time. WithFileTimes temporarily
' shifts all times around a write and restores them afterwards.
Option Strict On
Option Explicit On
Option Infer On

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    ' Runs write with all line and word times shifted by the display offset,
    ' then puts the original times back.
    Private Function WithFileTimes(Of T)(write As Func(Of T)) As T
        Dim offsetMs As Long = DisplayOffsetMs()
        ' With a zero offset nothing is shifted, so write runs directly and no snapshot is taken.
        If offsetMs = 0 Then Return write()
        ' The six line times are saved by catalog position, and the restore loop writes them back
        ' by that same position. The write must therefore leave the catalog's items in the same
        ' order and count.
        Dim lineTimes As New List(Of Long())
        For Each line In _LyricsCatalog.Items
            lineTimes.Add(New Long() {line.StartTimeMs, line.EndTimeMs, line.TriggerTimeMs, line.StartBelowMs, line.EndBelowMs, line.TriggerBelowMs})
        Next
        ' Words from every dictionary entry are flattened into one list. Their order does not
        ' matter, because the restore pairs each saved array with the same object rather than with
        ' a key.
        Dim wordTimes As New List(Of WordTimestamp)
        If _WordTimestamps IsNot Nothing Then
            For Each kvp In _WordTimestamps
                wordTimes.AddRange(kvp.Value)
            Next
        End If
        ' These values are read before the shift below, and savedWordTimes(i) belongs to wordTimes(i);
        ' the restore writes back into the same word objects collected above.
        Dim savedWordTimes As List(Of Long()) = wordTimes.Select(Function(wt) New Long() {wt.StartTimeMs, wt.EndTimeMs, wt.StartBelowMs, wt.EndBelowMs}).ToList()
        ' The shifts run only after both snapshots are taken, so the snapshots hold the unshifted
        ' times.
        ShiftLineTimes(offsetMs)
        ShiftWordTimes(offsetMs)
        ' The Finally block restores the model whether write returns or throws, so the editor
        ' never keeps file-shifted times.
        Try
            ' The return value is computed before the Finally block runs, so write sees the
            ' shifted times and the caller still gets its result.
            Return write()
        Finally
            For i As Integer = 0 To lineTimes.Count - 1
                _LyricsCatalog.Items(i).StartTimeMs = lineTimes(i)(0)
                _LyricsCatalog.Items(i).EndTimeMs = lineTimes(i)(1)
                _LyricsCatalog.Items(i).TriggerTimeMs = lineTimes(i)(2)
                _LyricsCatalog.Items(i).StartBelowMs = lineTimes(i)(3)
                _LyricsCatalog.Items(i).EndBelowMs = lineTimes(i)(4)
                _LyricsCatalog.Items(i).TriggerBelowMs = lineTimes(i)(5)
            Next
            For i As Integer = 0 To wordTimes.Count - 1
                wordTimes(i).StartTimeMs = savedWordTimes(i)(0)
                wordTimes(i).EndTimeMs = savedWordTimes(i)(1)
                wordTimes(i).StartBelowMs = savedWordTimes(i)(2)
                wordTimes(i).EndBelowMs = savedWordTimes(i)(3)
            Next
        End Try
    End Function

    Private Sub mnuFileRevert_Click(sender As System.Object, e As System.EventArgs) Handles mnuFileRevert.Click

        ' An empty target path means there is no file to reload from; the editor is left as it is.
        If String.IsNullOrEmpty(sSelectedTarget) Then
            MsgBox("These lyrics have not been saved to a file yet, so there is nothing to reload.", _
                   MsgBoxStyle.Information, _
                   "Reload LRC file")
            Return
        End If
        ' A path that no longer exists on disk also leaves the editor untouched, after a warning.
        If Not IO.File.Exists(sSelectedTarget) Then
            MsgBox(sSelectedTarget & vbCrLf & vbCrLf & _
                   "was not found (moved, deleted or on a drive that isn't available). " & _
                   "The lyrics in the editor are kept.", _
                   MsgBoxStyle.Exclamation, _
                   "Reload LRC file")
            Return
        End If
        ' Only a Yes answer reloads through DoLoadEditor; No returns with the current edits
        ' intact.
        If MsgBox(sSelectedFile, _
                  MsgBoxStyle.YesNo, _
                  "Reload LRC file?") = MsgBoxResult.Yes Then
            DoLoadEditor()
        End If

    End Sub

    Private Sub btUnsyncClear_Click(sender As System.Object, e As System.EventArgs) Handles btUnsyncClear.Click
        txtRaw.Clear()
    End Sub

    Public Property IsEnhancedMode As Boolean
        Get
            Return _IsEnhancedMode
        End Get
        Set(value As Boolean)
            ' Setting the current value again returns at once, so there is no prompt and no grid
            ' rebuild.
            If value = _IsEnhancedMode Then Return

            If value Then
                ' Switch TO enhanced mode
                _IsEnhancedMode = True
                ' In enhanced mode the word grid is shown in place of the input panel.
                iGridWords.Visible = True
                pnlInput.Visible = False
                UpdateLyricsTabText()
                ' Populate word grid for the currently selected line
                If iGridLyrics.SelectedRows.Count > 0 Then
                    With iGridLyrics.SelectedRows(0)
                        ' CInt of an empty cell gives 0, which PopulateWordGrid treats as "no
                        ' time".
                        Dim startTime As Integer = CInt(.Cells("starttime").Value)
                        Dim endTime As Integer = CInt(.Cells("endtime").Value)
                        PopulateWordGrid(CInt(.Cells("Index").Value) - 1, startTime, endTime)
                    End With
                End If
            Else
                ' Switch FROM enhanced to normal
                If _WordTimestamps.Count > 0 Then
                    If MessageBox.Show("Switching to standard LRC format will discard all word-level timestamps. Continue?",
                                    "Format Change", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then
                        Return
                    End If
                    _WordTimestamps.Clear()
                End If
                _IsEnhancedMode = False
                iGridWords.Visible = False
                pnlInput.Visible = True
                UpdateLyricsTabText()
            End If
        End Set
    End Property

    Private Sub PrepareWordGrid()
        ' The grid starts hidden; the IsEnhancedMode setter is what shows it.
        With iGridWords
            .Dock = DockStyle.Fill
            .Visible = False
            .RowMode = True
            .RowHeader.Visible = False
            .Header.Height = 22
            .DefaultRow.Height = 20
        End With

        ' Clearing the columns first means a repeated call does not add a second set of columns.
        iGridWords.Cols.Clear()
        ' Word index column in "line-wordindex" format e.g. 12-3
        With iGridWords.Cols.Add
            ' The four column keys set here are the names every other method in this file uses to
            ' read and write cells.
            .Key = "WordIndex"
            .Text = "#"
            .Width = 45
            .CellStyle.TextAlign = TenTec.Windows.iGridLib.iGContentAlignment.MiddleCenter
            ' The index column is read-only because the edit, add and delete handlers parse its
            ' "line-word" text to find the word in _WordTimestamps.
            .CellStyle.ReadOnly = TenTec.Windows.iGridLib.iGBool.True
        End With
        ' Word column
        With iGridWords.Cols.Add
            .Key = "Word"
            .Text = "Word"
            .Width = 150
            .CellStyle.TextAlign = TenTec.Windows.iGridLib.iGContentAlignment.MiddleLeft
        End With
        ' Word start time
        With iGridWords.Cols.Add
            .Key = "WordStart"
            .Text = "Start"
            .Width = 70
            .CellStyle.TextAlign = TenTec.Windows.iGridLib.iGContentAlignment.MiddleCenter
        End With
        With iGridWords.Cols.Add
            .Key = "WordEnd"
            .Text = "End"
            .Width = 70
            .CellStyle.TextAlign = TenTec.Windows.iGridLib.iGContentAlignment.MiddleCenter
        End With

        ' The grid is docked to fill pnlLyricsCommands and brought to the front, so when visible
        ' it covers the other controls in that panel.
        pnlLyricsCommands.Controls.Add(iGridWords)
        iGridWords.BringToFront()

        ' The two menu items are added only while the menu is empty, so repeated calls do not
        ' duplicate them.
        If cmWords.Items.Count = 0 Then
            cmWords.Items.Add(mnuWordAdd)
            cmWords.Items.Add(mnuWordDelete)
        End If
        iGridWords.ContextMenuStrip = cmWords
    End Sub

    Private Sub PopulateWordGrid(lineIndex As Integer, lineStart As Integer, lineEnd As Integer)
        ' Rows are rebuilt from scratch on every call; outside enhanced mode the grid is simply
        ' left empty.
        iGridWords.Rows.Clear()

        If _IsEnhancedMode Then
            ' The label shows one-based numbers, and the handlers subtract 1 again. For example,
            ' lineIndex 11 gives labels "12-0", "12-1" and so on.
            Dim lineNumber As Integer = lineIndex + 1

            ' First row: the line timestamp shown as the line's header row
            Dim headerRow As TenTec.Windows.iGridLib.iGRow = iGridWords.Rows.Add
            ' Word number 0 marks the line's own timing row. The edit handler treats it as the
            ' line, the add handler inserts before the first word, and the delete handler refuses
            ' it.
            headerRow.Cells("WordIndex").Value = lineNumber.ToString() & "-0"
            headerRow.Cells("Word").Value = ""
            headerRow.Cells("Word").ReadOnly = TenTec.Windows.iGridLib.iGBool.True
            headerRow.Cells("WordStart").Value = FormatLrcTime(lineStart)
            ' A line end of 0 means none was set, so the cell is left blank.
            headerRow.Cells("WordEnd").Value = If(lineEnd > 0, FormatLrcTime(lineEnd), "")

            ' Stored words are shown with their times; otherwise the words are split from the line
            ' text with no times.
            If _WordTimestamps.ContainsKey(lineIndex) Then
                Dim words As List(Of WordTimestamp) = _WordTimestamps(lineIndex)
                For i As Integer = 0 To words.Count - 1
                    Dim r As TenTec.Windows.iGridLib.iGRow = iGridWords.Rows.Add
                    r.Cells("WordIndex").Value = lineNumber.ToString() & "-" & (i + 1).ToString()
                    r.Cells("Word").Value = words(i).Word
                    ' Start time column shows word's own start time
                    r.Cells("WordStart").Value = If(words(i).StartTimeMs > 0,
                                                    FormatLrcTime(CInt(words(i).StartTimeMs)), "")
                    ' If the last word has no end time recorded, show the line's end time in its end column
                    Dim endText As String = ""
                    ' Only the last word falls back to the line's end. For example, with three
                    ' words, none of them ended, and lineEnd 12340, only row "N-3" shows an end
                    ' time.
                    If words(i).EndTimeMs > 0 Then
                        endText = FormatLrcTime(CInt(words(i).EndTimeMs))
                    ElseIf i = words.Count - 1 AndAlso lineEnd > 0 Then
                        endText = FormatLrcTime(lineEnd)
                    End If
                    r.Cells("WordEnd").Value = endText
                Next
            Else
                ' No word timestamps: extract words from lyric text, don't enter timestamps
                If iGridLyrics.SelectedRows.Count > 0 Then
                    Dim lineText As String = iGridLyrics.SelectedRows(0).Cells("Text").Text
                    If Not String.IsNullOrEmpty(lineText) Then
                        ' The text is split on single spaces, and empty pieces are dropped after
                        ' trimming. For example, "Hello  big world" splits into "Hello", "", "big"
                        ' and "world", which gives three words.
                        Dim words() As String = lineText.Split(" "c)
                        Dim wordTimestamps As New List(Of WordTimestamp)
                        For j As Integer = 0 To words.Length - 1
                            If Not String.IsNullOrEmpty(words(j).Trim()) Then
                                wordTimestamps.Add(New WordTimestamp(words(j).Trim(), 0, 0))
                            End If
                        Next
                        For i As Integer = 0 To wordTimestamps.Count - 1
                            Dim r As TenTec.Windows.iGridLib.iGRow = iGridWords.Rows.Add
                            r.Cells("WordIndex").Value = lineNumber.ToString() & "-" & (i + 1).ToString()
                            r.Cells("Word").Value = wordTimestamps(i).Word
                            r.Cells("WordStart").Value = ""
                            Dim endText As String = ""
                            If i = wordTimestamps.Count - 1 AndAlso lineEnd > 0 Then
                                endText = FormatLrcTime(lineEnd)
                            End If
                            r.Cells("WordEnd").Value = endText
                        Next
                        ' Update the dictionary regardless so word edits are tracked
                        _WordTimestamps(lineIndex) = wordTimestamps
                    End If
                End If
            End If
            iGridWords.BringToFront()
        End If
    End Sub

    Private Sub iGridWords_CellMouseDown(sender As Object, e As TenTec.Windows.iGridLib.iGCellMouseDownEventArgs) Handles iGridWords.CellMouseDown
        ' Only a right click moves the current cell.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' Make the right-clicked cell the current cell so that the context menu handlers can operate on that cell
            iGridWords.SetCurCell(e.RowIndex, e.ColIndex)
        End If
    End Sub

    Private Sub pnlMediaControls_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles pnlMediaControls.Paint

    End Sub

    Private Sub iGridWords_AfterCommitEdit(sender As Object, e As TenTec.Windows.iGridLib.iGAfterCommitEditEventArgs) Handles iGridWords.AfterCommitEdit
        ' The committed cell's row and column key decide which of the branches below runs.
        Dim r As TenTec.Windows.iGridLib.iGRow = iGridWords.Rows(e.RowIndex)
        Dim sKey As String = iGridWords.Cols(e.ColIndex).Key

        ' Only the editable columns are handled; the index column is read-only.
        If sKey = "WordStart" OrElse sKey = "WordEnd" OrElse sKey = "Word" Then
            ' The label is parsed back into indexes. For example, "12-3" gives lineIdx 11 and
            ' wordIdx 2, and "12-0" gives wordIdx -1, the line row.
            Dim parts() As String = r.Cells("WordIndex").Value.ToString().Split("-"c)
            Dim lineNumber As Integer
            Dim wordNumber As Integer

            If parts.Length = 2 AndAlso Integer.TryParse(parts(0), lineNumber) AndAlso Integer.TryParse(parts(1), wordNumber) Then
                Dim lineIdx As Integer = lineNumber - 1
                Dim wordIdx As Integer = wordNumber - 1

                If wordIdx = -1 Then
                    ' This is the line time row (word index 0 = line index)
                    If sKey = "WordStart" Then
                        Dim newStartTime As Integer
                        ' A line start must parse and be greater than zero. Otherwise the cell is
                        ' reset from the main grid's current start through LineStartMs, and
                        ' nothing else changes.
                        If Not TryParseLrcTimeInput(CStr(r.Cells(e.ColIndex).Value), newStartTime) OrElse newStartTime <= 0 Then
                            RefuseTimeInput(r, e.ColIndex, LineStartMs(lineIdx))
                            Return
                        End If
                        ' Find the lyric grid row for this line, update its starttime and sync to the preview/input row
                        Dim lyricsRow As TenTec.Windows.iGridLib.iGRow = Nothing
                        ' The main grid is searched by its one-based Index column, not by row
                        ' position.
                        For Each row As TenTec.Windows.iGridLib.iGRow In iGridLyrics.Rows
                            If CInt(row.Cells("Index").Value) - 1 = lineIdx Then
                                lyricsRow = row
                                Exit For
                            End If
                        Next
                        If lyricsRow IsNot Nothing Then
                            ' The start of the line moved: move every word by the same
                            ' change, so a small fix-up doesn't wipe out the stamped word times.
                            Dim lineDeltaMs As Long = newStartTime - CLng(If(lyricsRow.Cells("starttime").Value, CInt(0)))
                            ShiftLineWords(lineIdx, lineDeltaMs)
                            ' The new start is written to the main grid before SyncLyricRow runs,
                            ' so the sync sees the new value.
                            lyricsRow.Cells("starttime").Value = newStartTime
                            SyncLyricRow(lyricsRow)
                            If lineDeltaMs <> 0 Then
                                ' BeginInvoke delays the rebuild until after this commit event
                                ' finishes, so the grid's rows are not cleared while its own edit
                                ' is still being committed. The lambda rereads the lyrics row, so
                                ' it shows the times as they are when it runs. Redraw is turned
                                ' off during the refill.
                                Me.BeginInvoke(New Action(Sub()
                                                              iGridWords.Redraw = False
                                                              PopulateWordGrid(lineIdx, CInt(lyricsRow.Cells("starttime").Value), CInt(lyricsRow.Cells("endtime").Value))
                                                              iGridWords.Redraw = True
                                                          End Sub))
                            End If
                            ' The start text box is updated only when this line is the main grid's
                            ' current row.
                            If iGridLyrics.CurRow IsNot Nothing AndAlso iGridLyrics.CurRow.Index = lyricsRow.Index Then
                                txtTimeStart.Text = FormatLrcTime(newStartTime)
                            End If
                        End If
                        ' Update the word grid display
                        r.Cells(e.ColIndex).Value = If(newStartTime > 0, FormatLrcTime(newStartTime), "")
                        bDirtyFile = True
                        Me.Text = MyCaption()
                    ElseIf sKey = "WordEnd" Then
                        Dim newEndTime As Integer
                        ' Unlike the start, an end of 0 passes this check; it clears the line end
                        ' and the cell is shown blank.
                        If Not TryParseLrcTimeInput(CStr(r.Cells(e.ColIndex).Value), newEndTime) Then
                            RefuseTimeInput(r, e.ColIndex, LineEndMs(lineIdx))
                            Return
                        End If

                        ' Find the lyric grid row for this line and update its endtime
                        Dim lyricsRow As TenTec.Windows.iGridLib.iGRow = Nothing
                        For Each row As TenTec.Windows.iGridLib.iGRow In iGridLyrics.Rows
                            If CInt(row.Cells("Index").Value) - 1 = lineIdx Then
                                lyricsRow = row
                                Exit For
                            End If
                        Next
                        If lyricsRow IsNot Nothing Then
                            lyricsRow.Cells("endtime").Value = newEndTime
                            SyncLyricRow(lyricsRow)
                            If iGridLyrics.CurRow IsNot Nothing AndAlso iGridLyrics.CurRow.Index = lyricsRow.Index Then
                                txtTimeEnd.Text = If(newEndTime > 0, FormatLrcTime(newEndTime), "")
                            End If
                        End If

                        ' Update the word grid display
                        r.Cells(e.ColIndex).Value = If(newEndTime > 0, FormatLrcTime(newEndTime), "")
                        bDirtyFile = True
                        Me.Text = MyCaption()

                    End If
                ElseIf wordIdx >= 0 AndAlso _WordTimestamps.ContainsKey(lineIdx) Then
                    Dim words As List(Of WordTimestamp) = _WordTimestamps(lineIdx)
                    If wordIdx < words.Count Then
                        Dim targetWord As WordTimestamp = words(wordIdx)
                        If sKey = "Word" Then
                            ' The word text is stored as typed; the line text is rebuilt from all
                            ' words after this block.
                            targetWord.Word = CStr(r.Cells(e.ColIndex).Value)
                        ElseIf sKey = "WordStart" Then
                            Dim newStartTime As Integer
                            ' A word start or end of 0 is accepted and shown blank, matching how
                            ' PopulateWordGrid shows unset word times.
                            If Not TryParseLrcTimeInput(CStr(r.Cells(e.ColIndex).Value), newStartTime) Then
                                RefuseTimeInput(r, e.ColIndex, targetWord.StartTimeMs)
                                Return
                            End If
                            targetWord.StartTimeMs = newStartTime
                            r.Cells(e.ColIndex).Value = If(newStartTime > 0, FormatLrcTime(newStartTime), "")
                            AddHistory($"Changed start time for word: {targetWord.Word}")
                        ElseIf sKey = "WordEnd" Then
                            Dim newEndTime As Integer
                            If Not TryParseLrcTimeInput(CStr(r.Cells(e.ColIndex).Value), newEndTime) Then
                                RefuseTimeInput(r, e.ColIndex, targetWord.EndTimeMs)
                                Return
                            End If
                            targetWord.EndTimeMs = newEndTime
                            r.Cells(e.ColIndex).Value = If(newEndTime > 0, FormatLrcTime(newEndTime), "")
                            AddHistory($"Changed end time for word: {targetWord.Word}")

                            ' When the last word's end time is set, also update the line's ENDTIME
                            ' (This is because the end time of the last word is the end time of the line)
                            If wordIdx = words.Count - 1 Then
                                Dim lyricsRow As TenTec.Windows.iGridLib.iGRow = Nothing
                                For Each row As TenTec.Windows.iGridLib.iGRow In iGridLyrics.Rows
                                    If CInt(row.Cells("Index").Value) - 1 = lineIdx Then
                                        lyricsRow = row
                                        Exit For
                                    End If
                                Next
                                If lyricsRow IsNot Nothing Then
                                    lyricsRow.Cells("endtime").Value = newEndTime
                                    SyncLyricRow(lyricsRow)
                                    If iGridLyrics.CurRow IsNot Nothing AndAlso iGridLyrics.CurRow.Index = lyricsRow.Index Then
                                        txtTimeEnd.Text = FormatLrcTime(newEndTime)
                                    End If
                                End If
                            End If
                        End If
                        ' The dirty flag and caption change for any edit on a valid word row, text
                        ' edits included.
                        bDirtyFile = True
                        Me.Text = MyCaption()
                    End If
                End If
            End If

            ' Only text edits rebuild the line text, using just the line number from the label.
            If sKey = "Word" Then
                ' When a word is changed, also update the full line text to show the latest
                Dim parts2() As String = r.Cells("WordIndex").Value.ToString().Split("-"c)
                Dim lineNumber2 As Integer
                If parts2.Length = 2 AndAlso Integer.TryParse(parts2(0), lineNumber2) Then
                    UpdateLyricsLineTextFromWords(lineNumber2 - 1)
                End If
            End If
        End If
    End Sub

    ' The timestamp isn't in a valid mm:ss format: put the old value back and warn
    Private Sub RefuseTimeInput(r As TenTec.Windows.iGridLib.iGRow, colIndex As Integer, oldMs As Long)
        ' Old times past Integer.MaxValue are clamped to it; zero puts back a blank cell.
        r.Cells(colIndex).Value = If(oldMs > 0, FormatLrcTime(CInt(Math.Min(oldMs, Integer.MaxValue))), "")
        ' Callers return right after this call, so the model keeps its old time. Only the cell
        ' text, the history message and the beep change.
        AddHistory("Time not changed: type it as mm:ss.xx (for example 01:23.45)")
        System.Media.SystemSounds.Beep.Play()
    End Sub

    ' The start time of the lyric line in the main grid
    Private Function LineStartMs(lineIndex As Integer) As Long
        ' The first main-grid row whose one-based Index matches is used. No match or an empty cell
        ' gives 0, which makes RefuseTimeInput blank the cell.
        For Each row As TenTec.Windows.iGridLib.iGRow In iGridLyrics.Rows
            If CInt(row.Cells("Index").Value) - 1 = lineIndex Then
                Return CLng(If(row.Cells("starttime").Value, CInt(0)))
            End If
        Next
        Return 0
    End Function

    ' The end time of the lyric line in the main grid
    Private Function LineEndMs(lineIndex As Integer) As Long
        ' The lookup is the same as in LineStartMs but reads the end column.
        For Each row As TenTec.Windows.iGridLib.iGRow In iGridLyrics.Rows
            If CInt(row.Cells("Index").Value) - 1 = lineIndex Then
                Return CLng(If(row.Cells("endtime").Value, CInt(0)))
            End If
        Next
        Return 0
    End Function

    Private Sub UpdateLyricsLineTextFromWords(lineIndex As Integer)
        ' A line with no entry is left unchanged.
        If _WordTimestamps.ContainsKey(lineIndex) Then
            Dim words As List(Of WordTimestamp) = _WordTimestamps(lineIndex)
            ' The words are trimmed and joined with single spaces. For example, "Hello", " big"
            ' and "world " give "Hello big world".
            Dim sb As New System.Text.StringBuilder()
            For i As Integer = 0 To words.Count - 1
                sb.Append(words(i).Word.Trim())
                If i < words.Count - 1 Then sb.Append(" ")
            Next
            Dim newText As String = sb.ToString()

            ' The main grid row and its input fields are updated first.
            For Each r As TenTec.Windows.iGridLib.iGRow In iGridLyrics.Rows
                If CInt(r.Cells("Index").Value) - 1 = lineIndex Then
                    r.Cells("text").Value = newText
                    RefreshInputFromRow(r)
                    Exit For
                End If
            Next

            ' The catalog item is updated too, by the same zero-based index, but only when that
            ' index is in range.
            If lineIndex >= 0 AndAlso lineIndex < _LyricsCatalog.Items.Count Then
                _LyricsCatalog.Items(lineIndex)._Text = newText
            End If
        End If
    End Sub

    Private Sub mnuWordAdd_Click(sender As Object, e As EventArgs) Handles mnuWordAdd.Click
        ' The new word goes next to the current row, which the right-click handler sets to the
        ' clicked cell.
        If iGridWords.CurRow IsNot Nothing AndAlso _IsEnhancedMode Then
            Dim r As TenTec.Windows.iGridLib.iGRow = iGridWords.CurRow
            Dim parts() As String = r.Cells("WordIndex").Value.ToString().Split("-"c)
            Dim lineNumber As Integer
            Dim wordNumber As Integer
            If parts.Length = 2 AndAlso Integer.TryParse(parts(0), lineNumber) AndAlso Integer.TryParse(parts(1), wordNumber) Then
                Dim lineIndex As Integer = lineNumber - 1
                Dim wordIndex As Integer = wordNumber - 1 ' -1 for the line timestamp row
                ' A line with no entry gets an empty list, so a word can be added before any
                ' exist.
                If Not _WordTimestamps.ContainsKey(lineIndex) Then
                    _WordTimestamps.Add(lineIndex, New List(Of WordTimestamp))
                End If
                Dim words As List(Of WordTimestamp) = _WordTimestamps(lineIndex)
                ' The placeholder has zero times, so it shows blank times. Its trailing space is
                ' trimmed when the line text is rebuilt.
                Dim newWord As New WordTimestamp("... ", 0, 0)
                ' The word is inserted directly below the clicked row. The header row "5-0"
                ' inserts at index 0, and the row "5-2" (wordIndex 1) inserts at index 2, so the
                ' new word becomes "5-3".
                If wordIndex = -1 Then
                    words.Insert(0, newWord)
                Else
                    words.Insert(wordIndex + 1, newWord)
                End If
                bDirtyFile = True
                Me.Text = MyCaption()
                ' Get line start/end times from main grid (for full refresh)
                Dim lineStart As Integer = 0
                Dim lineEnd As Integer = 0
                For Each row As TenTec.Windows.iGridLib.iGRow In iGridLyrics.Rows
                    If CInt(row.Cells("Index").Value) - 1 = lineIndex Then
                        lineStart = CInt(row.Cells("starttime").Value)
                        lineEnd = CInt(row.Cells("endtime").Value)
                        Exit For
                    End If
                Next
                ' The line text is rebuilt before the grid, so both show the new word.
                UpdateLyricsLineTextFromWords(lineIndex)
                PopulateWordGrid(lineIndex, lineStart, lineEnd)
            End If
        End If
    End Sub

    Private Sub mnuWordDelete_Click(sender As Object, e As EventArgs) Handles mnuWordDelete.Click
        If iGridWords.CurRow IsNot Nothing AndAlso _IsEnhancedMode Then
            Dim r As TenTec.Windows.iGridLib.iGRow = iGridWords.CurRow
            Dim parts() As String = r.Cells("WordIndex").Value.ToString().Split("-"c)
            Dim lineNumber As Integer
            Dim wordNumber As Integer
            If parts.Length = 2 AndAlso Integer.TryParse(parts(0), lineNumber) AndAlso Integer.TryParse(parts(1), wordNumber) Then
                Dim lineIndex As Integer = lineNumber - 1
                Dim wordIndex As Integer = wordNumber - 1
                ' The line row stands for the line itself and has no list entry to remove.
                If wordIndex = -1 Then Return ' Don't delete the line time row
                If _WordTimestamps.ContainsKey(lineIndex) Then
                    Dim words As List(Of WordTimestamp) = _WordTimestamps(lineIndex)
                    If wordIndex >= 0 AndAlso wordIndex < words.Count Then
                        ' The remaining words are renumbered when the grid is rebuilt. A list left
                        ' empty keeps its key, so the grid then shows only the header row.
                        words.RemoveAt(wordIndex)
                        bDirtyFile = True
                        Me.Text = MyCaption()
                        ' Get line start/end times from main grid (for full refresh)
                        Dim lineStart As Integer = 0
                        Dim lineEnd As Integer = 0
                        For Each row As TenTec.Windows.iGridLib.iGRow In iGridLyrics.Rows
                            If CInt(row.Cells("Index").Value) - 1 = lineIndex Then
                                lineStart = CInt(row.Cells("starttime").Value)
                                lineEnd = CInt(row.Cells("endtime").Value)
                                Exit For
                            End If
                        Next
                        UpdateLyricsLineTextFromWords(lineIndex)
                        PopulateWordGrid(lineIndex, lineStart, lineEnd)
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub DoApplyEnhancedPreview(currentMs As Integer)
        ' The preview is only driven here in enhanced mode, for a selected line that has word
        ' data.
        If Not _IsEnhancedMode Then Return
        If iGridLyrics.SelectedRows.Count = 0 Then Return

        Dim newLineIndex = CInt(iGridLyrics.SelectedRows(0).Cells("Index").Value) - 1
        If Not _WordTimestamps.ContainsKey(newLineIndex) Then Return

        ' The key includes each word's text and start time plus the colour, so edits to these
        ' invalidate the cached states.
        Dim previewKey As String = PreviewStatesKey(newLineIndex)
        ' Rebuild states whenever the selected line changes, or whenever that
        ' line's word timing has been edited since the states were last built.
        If newLineIndex <> _EnhancedPreviewLineIndex OrElse previewKey <> _EnhancedPreviewKey Then
            BuildEnhancedPreviewStates(newLineIndex)
            _EnhancedPreviewLineIndex = newLineIndex
            _EnhancedPreviewKey = previewKey
            ' Clearing the last preview forces the control to be written below, even if the new
            ' HTML happens to match the old.
            _LastEnhancedPreview = ""
        End If

        ' A 50 ms lead is added, and the scan from the end picks the last state whose key is at or
        ' below that time, which assumes the states are in ascending key order. For example, with
        ' keys 0, 1200 and 1800 and currentMs 1160, the time becomes 1210 and the state with key
        ' 1200 is chosen.
        Dim adjustedMs As Integer = currentMs + 50
        Dim bestHtml As String = ""
        For pi = _EnhancedPreviewStates.Count - 1 To 0 Step -1
            If adjustedMs >= _EnhancedPreviewStates(pi).Key Then
                bestHtml = _EnhancedPreviewStates(pi).Value
                Exit For
            End If
        Next
        ' Before the first key, the first state is shown rather than an empty preview.
        If bestHtml.Length = 0 AndAlso _EnhancedPreviewStates.Count > 0 Then
            bestHtml = _EnhancedPreviewStates(0).Value
        End If
        ' The control is written only when the HTML changes, with layout suspended around the
        ' update.
        If bestHtml <> _LastEnhancedPreview Then
            pnlLyricPreview.SuspendLayout()
            ultraLyricPreview.Value = bestHtml
            pnlLyricPreview.ResumeLayout()
            _LastEnhancedPreview = bestHtml
        End If

    End Sub

    ' Identifies a line's word timing for staleness checks: the word colour,
    ' then each word with its start time.
    Private Function PreviewStatesKey(lineIndex As Integer) As String
        Dim words As List(Of WordTimestamp) = Nothing
        ' A line without words gives an empty key.
        If Not _WordTimestamps.TryGetValue(lineIndex, words) Then Return ""
        ' Characters 1 and 2 separate each word from its start time, so text and numbers cannot
        ' run together. End times are not part of the key, so changing only an end does not
        ' rebuild the states.
        Dim sb As New System.Text.StringBuilder(PreviewWordColor())
        For Each w In words
            sb.Append(ChrW(1)).Append(w.Word).Append(ChrW(2)).Append(w.StartTimeMs)
        Next
        Return sb.ToString()
    End Function

    Private Function PreviewWordColor() As String
        Dim sWordColor As String
        sWordColor = sPreviewColorLightWord
        ' Mode 2 uses the dark colour, mode 3 the custom colour, and any other value the light
        ' colour.
        Select Case iPreviewColorMode
            Case 2 : sWordColor = sPreviewColorDarkWord
            Case 3 : sWordColor = sPreviewColorCustomWord
        End Select
        Dim wordColor As Color
        wordColor = ColorFromSetting(sWordColor)
        ' A colour with zero alpha is passed on as the raw setting string. Any other colour
        ' becomes "#RRGGBB" without alpha, so R 255, G 128, B 0 gives "#FF8000".
        If wordColor.A = 0 Then
            Return sWordColor
        Else
            Return String.Format("#{0:X2}{1:X2}{2:X2}", wordColor.R, wordColor.G, wordColor.B)
        End If
    End Function

    Private Shared Function HtmlEscape(word As String) As String
        ' "&" must be escaped first, or the "&" in "&lt;" and "&gt;" would be escaped again.
        ' Example: "R&B <live>" becomes "R&amp;B &lt;live&gt;".
        Return word.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;")
    End Function

End Class
