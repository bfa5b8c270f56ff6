' Loads lyric files into the editor and prepares the form's grids, fonts, menus and language
' layout. Loading runs from DoNewFile, or any caller that sets sSelectedTarget, into DoLoadEditor,
' which guards DoLoadEditorCore. The core parses the file with EnhancedLrcReader or lrcFile,
' copies the header into myTimeline, keeps the lyric lines in _LyricsCatalog and rebuilds
' iGridLyrics from that catalog. The grids must already be built by DoPrepLinesGrid and
' DoPrepLyricsGrid, because rows are filled and read by column key. Scratchpad text flows into the
' lines grid through DoSplitLines, then line by line into the lyrics through DoPushLyricLine.
Imports System.Text
Imports TenTec.Windows
Imports TenTec.Windows.iGridLib

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Word-level timestamp grid, shown only in enhanced mode. DoLoadEditorCore clears its rows
    ''' without a null check, so it must exist before any file is loaded, while ApplyFonts tolerates
    ''' it being Nothing.
    ''' </summary>
    Private WithEvents iGridWords As iGrid

    ''' <summary>
    ''' Each override flag picks between its specific font and AppDefaultFont. Every grid is
    ''' null-checked, so this can run before the grids are created. The preview control takes its
    ''' font piece by piece rather than as a Font object.
    ''' </summary>
    Public Sub ApplyFonts()
        ' Let user override specific fonts if necesary
        Dim UnsyncFont As Font = If(UnsyncFontOverride, modCommon.UnsyncFont, modCommon.AppDefaultFont)
        Dim FormatFont As Font = If(FormattedFontOverride, modCommon.FormattedFont, modCommon.AppDefaultFont)
        Dim GridFont As Font = If(GridFontOverride, modCommon.GridFont, modCommon.AppDefaultFont)

        ' Scratchpad text box
        txtRaw.Font = UnsyncFont

        ' Line input box
        txtInput.Font = GridFont

        ' Lines grid
        If iGridLines IsNot Nothing Then
            iGridLines.Font = FormatFont
            ' The row height is recomputed from the new font. Without this, rows keep the height
            ' of the previous font, and larger text would be clipped.
            iGridLines.DefaultRow.Height = iGridLines.GetPreferredRowHeight(True, True)
        End If

        ' Lyrics grid
        If iGridLyrics IsNot Nothing Then
            iGridLyrics.Font = GridFont
            iGridLyrics.DefaultRow.Height = iGridLyrics.GetPreferredRowHeight(True, True)
        End If

        ' Word-level timestamps grid
        If iGridWords IsNot Nothing Then
            iGridWords.Font = GridFont
            iGridWords.DefaultRow.Height = iGridWords.GetPreferredRowHeight(True, True)
        End If

        ' Lyrics preview
        If ultraLyricPreview IsNot Nothing Then
            ultraLyricPreview.Appearance.FontData.Name = PreviewFont.Name
            ultraLyricPreview.Appearance.FontData.SizeInPoints = PreviewFont.SizeInPoints
            ' Each style flag maps to an explicit True or False, never Default, so the preview
            ' follows PreviewFont exactly.
            ultraLyricPreview.Appearance.FontData.Bold = If(PreviewFont.Bold, Infragistics.Win.DefaultableBoolean.True,
                                                            Infragistics.Win.DefaultableBoolean.False)
            ultraLyricPreview.Appearance.FontData.Italic = If(PreviewFont.Italic, Infragistics.Win.DefaultableBoolean.True,
                                                              Infragistics.Win.DefaultableBoolean.False)
            ultraLyricPreview.Appearance.FontData.Underline = If(PreviewFont.Underline, Infragistics.Win.DefaultableBoolean.True,
                                                                 Infragistics.Win.DefaultableBoolean.False)
        End If
    End Sub

    ''' <summary>
    ''' Six fixed speed entries are added. Calling this twice would duplicate them, because the list
    ''' is not cleared first.
    ''' </summary>
    Private Sub PrepMediaSpeed()
        With Me.cbMediaSpeed
            .Items.Add("50%")
            .Items.Add("75%")
            .Items.Add("100%")
            .Items.Add("125%")
            .Items.Add("150%")
            .Items.Add("200%")

            ' Index 2 is "100%", so media starts at normal speed.
            Me.cbMediaSpeed.SelectedIndex = 2
        End With
    End Sub


    ''' <summary>
    ''' Mirrors the two visibility flags into the menu check marks. Note that bWindowSync drives the
    ''' item named mnuWindowUnsync.
    ''' </summary>
    Private Sub UpdateWindowMenu()
        If Me.bWindowHistory = True Then
            Me.mnuWindowHistory.Checked = True
        Else
            Me.mnuWindowHistory.Checked = False
        End If

        If Me.bWindowSync = True Then
            Me.mnuWindowUnsync.Checked = True
        Else
            Me.mnuWindowUnsync.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' A missing path or file is refused before parsing starts. Any exception raised by the core,
    ''' including one from the grids or the recent-files save, is also reported through
    ''' RefuseUnreadableFile instead of escaping to the caller.
    ''' </summary>
    Private Sub DoLoadEditor()
        If String.IsNullOrEmpty(sSelectedTarget) OrElse Not IO.File.Exists(sSelectedTarget) Then
            RefuseUnreadableFile("The file was not found.")
            Exit Sub
        End If

        Try
            DoLoadEditorCore()
        Catch ex As Exception
            RefuseUnreadableFile(ex.Message)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' The order here matters: parse, copy the header, apply the offset, fill the grid, then clear
    ''' the dirty flag and update the caption. This way the caption and recent-file list reflect a
    ''' fully loaded file.
    ''' </summary>
    Private Sub DoLoadEditorCore()
        ' Reset timestamp data before loading new file
        _WordTimestamps.Clear()
        ' Stale word timings are cleared first because the plain-LRC branch never assigns
        ' _WordTimestamps. Without this, a plain file opened after an enhanced one would keep the
        ' old word data.
        iGridWords.Rows.Clear()

        ' Detect enhanced LRC format
        Dim bIsEnhanced As Boolean = EnhancedLrcReader.IsEnhancedLrc(sSelectedTarget)
        ' The mode is decided by the file's content, not by its extension or by the user's choice.
        _IsEnhancedMode = bIsEnhanced

        ' Show/hide word-timestamp panel and line-edit panel based on mode
        iGridWords.Visible = bIsEnhanced
        ' The word grid and the line-input panel are mutually exclusive: exactly one of them is
        ' visible after a load.
        pnlInput.Visible = Not bIsEnhanced
        ' --- Parse the file ------------------------------------------------
        If bIsEnhanced Then
            ' The enhanced reader is a local object; only its catalog, word timings and header
            ' lines are kept.
            Dim ELR As New EnhancedLrcReader(sSelectedTarget)
            ELR.ParseFile()
            ' On a parse error the method exits after the mode and word grid have already been
            ' reset, but before myTimeline or the lyrics grid change.
            If ELR.LoadError <> "" Then
                RefuseUnreadableFile(ELR.LoadError)
                Exit Sub
            End If

            ' Copy header into Timeline object
            With myTimeline
                ' All ten header fields are copied after ClearMeta, so nothing from the previously
                ' loaded file remains in the timeline's metadata.
                .ClearMeta()
                .Title = ELR.Title
                .Artist = ELR.Artist
                .Album = ELR.Album
                .Author = ELR.Author
                .LrcBy = ELR.LrcBy
                .Creator = ELR.Creator
                .Version = ELR.Version
                .Length = ELR.Length
                .Offset = ELR.Offset
                .Comment = ELR.Comment

                UpdateMetaLabel(.Title, .Artist, .Album)
            End With
            ' The catalog is replaced outright, not merged. It becomes the source for the grid
            ' rows built below.
            _LyricsCatalog = ELR.LyricsEventCatalog  ' Collection of lyric lines
            ' The word-timing collection is swapped for the reader's own, so the Clear above only
            ' matters for the plain branch.
            _WordTimestamps = ELR.WordTimestamps     ' Word-level timings
            _ExtraHeaderLines = ELR.ExtraHeaderLines  ' Extra header lines

            ' Lines without a timestamp are passed to KeepUntimedLines rather than going into the
            ' catalog.
            KeepUntimedLines(ELR.UntimedLines)
        Else
            ' Unlike the enhanced reader, the plain parser is kept in the form-level aFile field
            ' after loading.
            aFile = New lrcFile(sSelectedTarget)
            aFile.ParseFile()
            If aFile.LoadError <> "" Then
                RefuseUnreadableFile(aFile.LoadError)
                Exit Sub
            End If

            ' Copy header into Timeline object
            With myTimeline
                .ClearMeta()
                .Title = aFile.Title
                .Artist = aFile.Artist
                .Album = aFile.Album
                .Author = aFile.Author
                .LrcBy = aFile.LrcBy
                .Creator = aFile.Creator
                .Version = aFile.Version
                .Length = aFile.Length
                .Offset = aFile.Offset
                .Comment = aFile.Comment

                UpdateMetaLabel(.Title, .Artist, .Album)
            End With
            _LyricsCatalog = aFile.LyricsEventCatalog  ' Collection of lyric lines
            _ExtraHeaderLines = aFile.ExtraHeaderLines  ' Extra header lines

            KeepUntimedLines(aFile.UntimedLines)
        End If

        ' Update the offset based on the load setting
        ApplyOffsetOnLoad()

        ' --- Populate the lyric grid --------------------------------------
        ' Clear
        iGridLyrics.Rows.Clear()

        ' Add each lrcEvent as a grid row
        Dim aEvent As SubtitleListitem
        ' Each row stores formatted strings for display and raw millisecond values in the hidden
        ' columns. cmdSetLineTime later reads the raw cells for its arithmetic. For example,
        ' _TotalMilliseconds 2500 shows as a duration of "2.500".
        For Each aEvent In _LyricsCatalog.Items
            With iGridLyrics.Rows.Add()
                ' cmdSetLineTime treats Index - 1 as the position in _LyricsCatalog.Items. The
                ' stored index must therefore be 1-based and follow catalog order.
                .Cells("Index").Value = aEvent._Index
                .Cells("timeMS").Value = aEvent.StartTimeMs
                .Cells("time").Value = FormatLrcTime(aEvent.StartTimeMs)
                .Cells("FormattedEndTime").Value = FormatLrcTime(aEvent.EndTimeMs)
                .Cells("FormattedDuration").Value = (aEvent._TotalMilliseconds / 1000).ToString("0.000")
                .Cells("text").Value = aEvent._Text
                .Cells("starttime").Value = aEvent.StartTimeMs
                .Cells("endtime").Value = aEvent.EndTimeMs
                .Cells("duration").Value = aEvent._TotalMilliseconds
            End With
        Next

        ' Finally, resize the time column to fit the content
        iGridLyrics.Cols("time").AutoWidth()
        ' The properties view counts the catalog's lines, so it is refreshed once they are loaded.
        UpdatePropertiesView()

        ' Reset flag
        bDirtyFile = False

        ' Update window title
        Me.Text = MyCaption()

        ' Store our save folder and recent file
        SaveRecentFiles(sSelectedTarget)

        ' Reset the sync position
        If iGridLyrics.Rows.Count <> 0 Then
            ' The sync position is reset only when there are rows. The waveform refresh below runs
            ' even for an empty file.
            ResetLyricsSync()
        End If
        SyncWaveformLyrics()
    End Sub

    ''' <summary>
    ''' Builds the title text. For example, sSelectedFile "song" with unsaved changes gives
    ''' "*LrcSync [song]". With no file name the result is just "LrcSync", whether or not the file
    ''' is dirty.
    ''' </summary>
    Private Function MyCaption() As String
        If String.IsNullOrEmpty(sSelectedFile) Then Return "LrcSync"
        Dim sCaption As String = "LrcSync [" & sSelectedFile & "]"
        If bDirtyFile = True Then
            Return "*" & sCaption
        Else
            Return sCaption
        End If
    End Function

    ''' <summary>
    ''' If the chosen path already exists, the file is opened rather than overwritten. Only a
    ''' missing path gets a file written: an enhanced one through EnhancedLrcWriter with an empty
    ''' catalog and blank header fields, or a plain one as empty UTF-8 text. A write failure aborts
    ''' before anything is loaded.
    ''' </summary>
    Private Sub DoNewFile()
        Using frm As New frmNew
            If frm.ShowDialog(Me) = DialogResult.OK Then
                Dim newFilePath As String = frm.NewFilePath
                ' This is captured before writing, since after the write the file always exists
                ' and the new/opened distinction would be lost.
                Dim bIsNewFile As Boolean = Not IO.File.Exists(newFilePath)

                If bIsNewFile Then
                    Try
                        If frm.IsEnhanced Then
                            ' Write empty LRC + header lines using EnhancedLrcWriter
                            Dim emptyCatalog As New SubtitleCatalog
                            Dim emptyWordTimestamps As New Dictionary(Of Integer, List(Of WordTimestamp))
                            EnhancedLrcWriter.SaveFile(newFilePath, emptyCatalog, emptyWordTimestamps, "", "", "", "", "", "", "", "", "", "", Nothing)
                        Else
                            ' Plain LRC — create a blank file
                            IO.File.WriteAllText(newFilePath, "", Encoding.UTF8)
                        End If
                    Catch ex As Exception
                        MsgBox("Could not create new LRC file: " & ex.Message, MsgBoxStyle.Exclamation, "File Creation Error")
                        Exit Sub
                    End Try

                    AddHistory("Created new lyric file: " & System.IO.Path.GetFileNameWithoutExtension(newFilePath))
                Else
                    AddHistory("Opened lyric file: " & System.IO.Path.GetFileNameWithoutExtension(newFilePath))
                End If

                ' Load the LRC into the editor
                sSelectedTarget = newFilePath
                sSelectedFile = System.IO.Path.GetFileNameWithoutExtension(sSelectedTarget)
                ' The loading is delegated to DoLoadEditor, so a newly created file goes through
                ' the same parsing and error handling as one opened from disk.
                DoLoadEditor()  ' New object, but the same routine

                ' If the user picked enhanced format and the file is new, switch mode
                If bIsNewFile AndAlso frm.IsEnhanced AndAlso sSelectedTarget = newFilePath Then
                    ' The mode is forced here because the mode DoLoadEditorCore detects comes only
                    ' from file content. This goes through the IsEnhancedMode property rather than
                    ' the _IsEnhancedMode field.
                    Me.IsEnhancedMode = True
                End If

                ' If the user picked media, load it
                If Not String.IsNullOrWhiteSpace(frm.NewAudioPath) Then
                    sSelectedMediaTarget = frm.NewAudioPath
                    ' Loading is followed at once by a stop so playback does not start. When no
                    ' media was chosen, the media target is emptied and the player blanked
                    ' instead.
                    DoMediaLoad()   ' New object, but the same routine
                    ' Do not autostart playback
                    DoMediaStop()   ' Ensures all status are consistent
                Else
                    sSelectedMediaTarget = ""
                    DoMediaBlank()
                End If

                ' If the user picked text, stuff it into the scratchpad
                If Not String.IsNullOrWhiteSpace(frm.NewTxtPath) AndAlso IO.File.Exists(frm.NewTxtPath) Then
                    Try
                        ' A failed TXT read only warns; the lyric file that was just loaded stays
                        ' open.
                        txtRaw.Text = ReadTextFile(frm.NewTxtPath)
                    Catch ex As Exception
                        MsgBox("Could not load TXT file: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
                    End Try
                End If

                ' Update window title
                Me.Text = MyCaption()
            End If
        End Using
    End Sub

    ''' <summary>
    ''' The choice is saved to the INI only when that object exists, and Flush writes it straight
    ''' away. The layout is then applied.
    ''' </summary>
    Private Sub mnuLanguageEng_Click(sender As Object, e As System.EventArgs) Handles mnuLanguageEng.Click
        sDisplayLanguage = "ENG"
        ' ===== Save current state to INI file name =======
        If objRecentFilesIni IsNot Nothing Then
            objRecentFilesIni.WriteString("Settings", "Language", sDisplayLanguage)
            objRecentFilesIni.Flush()
        End If
        DoFormatLanguage()
    End Sub

    Private Sub mnuLanguageHeb_Click(sender As Object, e As System.EventArgs) Handles mnuLanguageHeb.Click
        sDisplayLanguage = "HEB"
        ' ===== Save current state to INI file name =======
        If objRecentFilesIni IsNot Nothing Then
            objRecentFilesIni.WriteString("Settings", "Language", sDisplayLanguage)
            objRecentFilesIni.Flush()
        End If
        DoFormatLanguage()
    End Sub

    ''' <summary>
    ''' Any value other than "HEB", including an empty or unknown code, falls back to the English
    ''' left-to-right layout.
    ''' </summary>
    Private Sub DoFormatLanguage()
        Select Case sDisplayLanguage
            Case "HEB"
                Me.mnuLanguageEng.Checked = False
                Me.mnuLanguageHeb.Checked = True
                ' RightToLeftLayout mirrors the whole form. The progress bar is then forced back
                ' to left-to-right so playback still advances left to right.
                Me.RightToLeftLayout = True
                Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes

                Me.trackProgress.RightToLeft = System.Windows.Forms.RightToLeft.No
            Case Else
                Me.mnuLanguageEng.Checked = True
                Me.mnuLanguageHeb.Checked = False
                Me.RightToLeftLayout = False
                Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        End Select
    End Sub

    ''' <summary>
    ''' All six transport buttons follow bMediaReady together.
    ''' </summary>
    Private Sub DoReadyMedia()
        btMediaRestart.Enabled = bMediaReady
        btMediaBack.Enabled = bMediaReady
        btMediaPlay.Enabled = bMediaReady
        btMediaPause.Enabled = bMediaReady
        btMediaStop.Enabled = bMediaReady
        btMediaNext.Enabled = bMediaReady
    End Sub

    ''' <summary>
    ''' Two throwaway columns and rows are added so GetPreferredRowHeight has cells to measure. They
    ''' are then cleared and the real single Text column is built. BeginUpdate and SuspendLayout are
    ''' paired with their resume calls at the end.
    ''' </summary>
    Private Sub DoPrepLinesGrid()
        ' Suppress drawing
        iGridLines.BeginUpdate()
        iGridLines.SuspendLayout()

        ' Only two columns and two rows - super efficient
        With iGridLines
            .Cols.AddRange(2)
            .Rows.AddRange(2)

            ' Set the default row height
            .DefaultRow.Height = iGridLines.GetPreferredRowHeight(True, True)

            ' Clear the dummy rows
            .Rows.Clear()
            ' Clear the dummy columns
            .Cols.Clear()

            ' Text column
            Dim colText As iGCol = iGridLines.Cols.Add()
            With colText
                .Key = "Text"
                .Text = "Text"
                .AllowGrouping = False
                .AllowSizing = False
                .AllowMoving = True
                .SortOrder = iGSortOrder.Ascending
                ' This width is only a starting value; iGridLines_Resize replaces it whenever the
                ' grid is resized.
                .Width = 180
                .CellStyle.TextAlign = iGContentAlignment.MiddleLeft
            End With

            ' Set up the rows
            .RowMode = True
            .RowHeader.Visible = True ' Why does this generate a top border?
            .RowResizeMode = iGRowResizeMode.None
            .SelectionMode = iGSelectionMode.MultiExtended
            ' The header is hidden because the lines grid is a single-column list.
            .Header.Visible = False
        End With

        ' Resume events
        iGridLines.ResumeLayout()
        iGridLines.EndUpdate()
    End Sub

    ''' <summary>
    ''' Uses the same dummy row and column trick to measure row height, then builds nine columns:
    ''' five visible and four hidden. The hidden ones hold raw milliseconds. Their keys must match
    ''' those used by DoLoadEditorCore and cmdSetLineTime.
    ''' </summary>
    Private Sub DoPrepLyricsGrid()
        ' Suppress drawing
        iGridLyrics.BeginUpdate()
        iGridLyrics.SuspendLayout()

        ' Only two columns and two rows - super efficient
        With iGridLyrics
            .Cols.AddRange(2)
            .Rows.AddRange(2)

            ' Set the default row height
            .DefaultRow.Height = .GetPreferredRowHeight(True, True)

            ' Clear the dummy rows
            .Rows.Clear()
            ' Clear the dummy columns
            .Cols.Clear()

            ' Index column
            Dim colIndex As iGCol = iGridLyrics.Cols.Add()
            With colIndex
                .Key = "Index"
                .Text = "#"
                .AllowGrouping = False
                .AllowSizing = False
                .AllowMoving = True
                .SortOrder = iGSortOrder.Ascending
                .Width = 40
                .CellStyle.TextAlign = iGContentAlignment.MiddleCenter
            End With

            ' This hidden column keeps the start time in milliseconds. cmdSetLineTime updates it
            ' together with StartTime.
            Dim colTimeMS As iGCol = iGridLyrics.Cols.Add()
            With colTimeMS
                .Key = "TimeMS"
                .Text = "TimeMS"
                .Visible = False
            End With

            Dim colTime As iGCol = iGridLyrics.Cols.Add()
            With colTime
                .Key = "Time"
                .Text = "Start time"
                .AllowGrouping = False
                .AllowSizing = True
                .AllowMoving = True
                .SortOrder = iGSortOrder.Ascending
                .Width = 100
                .CellStyle.TextAlign = iGContentAlignment.MiddleLeft
            End With

            Dim colEndTime As iGCol = iGridLyrics.Cols.Add()
            With colEndTime
                .Key = "FormattedEndTime"
                .Text = "End time"
                .AllowGrouping = False
                .AllowSizing = True
                .AllowMoving = True
                .SortOrder = iGSortOrder.Ascending
                .Width = 100
                .CellStyle.TextAlign = iGContentAlignment.MiddleLeft
            End With

            Dim colDuration As iGCol = iGridLyrics.Cols.Add()
            With colDuration
                .Key = "FormattedDuration"
                .Text = "Duration"
                .AllowGrouping = False
                .AllowSizing = True
                .AllowMoving = True
                .SortOrder = iGSortOrder.Ascending
                .Width = 80
                .CellStyle.TextAlign = iGContentAlignment.MiddleLeft
            End With

            Dim colText As iGCol = iGridLyrics.Cols.Add()
            With colText
                .Key = "Text"
                .Text = "Text"
                .AllowGrouping = False
                .AllowSizing = False
                .AllowMoving = True
                .SortOrder = iGSortOrder.Ascending
                .Width = 320
                .CellStyle.TextAlign = iGContentAlignment.MiddleLeft
            End With

            Dim colStartTime As iGCol = iGridLyrics.Cols.Add()
            With colStartTime
                .Key = "StartTime"
                .Text = "StartTime"
                .AllowGrouping = False
                .AllowSizing = False
                .AllowMoving = True
                .SortOrder = iGSortOrder.Ascending
                .Width = 100
                .CellStyle.TextAlign = iGContentAlignment.MiddleLeft
                .Visible = False
            End With

            Dim colEndTimeMS As iGCol = iGridLyrics.Cols.Add()
            With colEndTimeMS
                .Key = "EndTime"
                .Text = "EndTime"
                .AllowGrouping = False
                .AllowSizing = False
                .AllowMoving = True
                .SortOrder = iGSortOrder.Ascending
                .Width = 100
                .CellStyle.TextAlign = iGContentAlignment.MiddleLeft
                .Visible = False
            End With

            Dim colDurationMS As iGCol = iGridLyrics.Cols.Add()
            With colDurationMS
                .Key = "duration"
                .Text = "duration"
                .AllowGrouping = False
                .AllowSizing = False
                .AllowMoving = True
                .SortOrder = iGSortOrder.Ascending
                .Width = 100
                .CellStyle.TextAlign = iGContentAlignment.MiddleLeft
                .Visible = False
            End With

            ' Set up the rows
            .RowMode = True
            .RowHeader.Visible = True ' Why does this generate a top border?
            .RowResizeMode = iGRowResizeMode.None
            .SelectionMode = iGSelectionMode.MultiExtended
            .Header.Visible = True
        End With

        ' Resume events
        iGridLyrics.ResumeLayout()
        iGridLyrics.EndUpdate()
    End Sub

    ''' <summary>
    ''' Splits only on line feeds; CleanText's Trim then removes the carriage return, so CRLF text
    ''' gives the same rows. Blank lines are kept as empty rows. For example, "a\r\n\r\nb" gives the
    ''' three rows "a", "" and "b".
    ''' </summary>
    Private Sub DoSplitLines()
        ' Cut the raw text into grid cells
        ' Add each line from txtRaw to a grid row

        ' Clear existing lines from line grid first
        iGridLines.Rows.Clear()

        ' Split WHOLE lines, then place each cell
        Dim aLine As String
        Dim aRows() As String

        ' Split on line feeds
        aRows = txtRaw.Text.Split(ControlChars.Lf)

        For Each aLine In aRows
            iGridLines.Rows.Add().Cells("text").Value = CleanText(aLine)
        Next
    End Sub

    ''' <summary>
    ''' Trim removes leading and trailing whitespace, including tabs and carriage returns, and
    ''' leaves inner spaces unchanged.
    ''' </summary>
    Private Function CleanText(ByVal input As String) As String
        ' Strip extra Linefeeds/tab/spaces from input string
        Return input.Trim
    End Function

    Private Sub btClearScratchpad_Click(sender As System.Object, e As System.EventArgs)
        txtRaw.Clear()
    End Sub

    Private Sub btClearLines_Click(sender As Object, e As System.EventArgs) Handles btClearLines.Click
        ' Wipe the grid
        iGridLines.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Toggles the sync panel's flag, refreshes the menu check marks, then collapses or shows
    ''' Panel1 of SplitContainer1.
    ''' </summary>
    Private Sub mnuWindowUnsync_Click(sender As Object, e As System.EventArgs) Handles mnuWindowUnsync.Click
        If bWindowSync = True Then
            bWindowSync = False
        Else
            bWindowSync = True
        End If

        UpdateWindowMenu()
        ShowSyncWindow(bWindowSync)
    End Sub

    Private Sub ShowSyncWindow(ByVal bVisible As Boolean)
        If bVisible Then
            Me.SplitContainer1.Panel1Collapsed = False
        Else
            SplitContainer1.Panel1Collapsed = True
        End If
    End Sub

    Private Sub ShowHistoryWindow(ByVal bVisible As Boolean)
        If bVisible Then
            Me.SplitContainer2.Panel1Collapsed = False
        Else
            SplitContainer2.Panel1Collapsed = True
        End If
    End Sub

    ''' <summary>
    ''' This works the same way as the sync toggle, but for the history panel in SplitContainer2.
    ''' </summary>
    Private Sub mnuWindowHistory_Click(sender As Object, e As System.EventArgs) Handles mnuWindowHistory.Click
        If bWindowHistory = True Then
            Me.bWindowHistory = False
        Else
            Me.bWindowHistory = True
        End If

        UpdateWindowMenu()
        ShowHistoryWindow(bWindowHistory)
    End Sub

    ''' <summary>
    ''' Only a truly empty scratchpad is rejected; text made only of whitespace still splits into
    ''' blank rows.
    ''' </summary>
    Private Sub btConvertRaw_Click(sender As Object, e As System.EventArgs) Handles btConvertRaw.Click
        ' Only if the raw text isn't empty
        If txtRaw.Text.Length < 1 Then
            MsgBox("No unsynchronized lyrics to split into formatted lines.", MsgBoxStyle.OkOnly, "Error: Blank")
            Exit Sub
        End If

        ' Cut the raw text into grid cells
        DoSplitLines()

        ' Switch to the "Paste Grid" tab
        ultraTabs3.SelectedTab = ultraTabs3.Tabs(1)

        ' Format controls
        FormatLineControls()
    End Sub

    ''' <summary>
    ''' Pushes the selected line, then advances the position box by 100. A non-numeric value counts
    ''' as 0 and becomes "100", and "2300" becomes "2400". The box advances even when no line was
    ''' selected.
    ''' </summary>
    Private Sub btPushLyrics_Click(sender As Object, e As System.EventArgs) Handles btPushLyrics.Click
        ' Move the selected lyric text into the position described
        DoPushLyricLine()

        ' Increment
        Dim tmpPos As Integer
        If Not Integer.TryParse(txtPosition.Text, tmpPos) Then tmpPos = 0

        tmpPos += 100
        txtPosition.Text = tmpPos.ToString

    End Sub

    ''' <summary>
    ''' Only the first selected row is used, even though the grid allows multiple selection. Its
    ''' text is read and passed to InsertLyricRow before the row is removed; reversing that order
    ''' would lose the text.
    ''' </summary>
    Private Sub DoPushLyricLine()
        If iGridLines.SelectedRows.Count > 0 Then
            Dim tmpPos As Integer
            ' Get position from text box
            If Not Integer.TryParse(txtPosition.Text, tmpPos) Then tmpPos = 0

            ' Push the new text
            InsertLyricRow(tmpPos, iGridLines.Cells(iGridLines.SelectedRows(0).Index, "Text").Text)

            ' Clear the line
            iGridLines.Rows.RemoveAt(iGridLines.SelectedRows(0).Index)
        End If

        ' Format Controls
        FormatLineControls()
    End Sub

    Private Sub DoClearOneLine()
        If iGridLines.SelectedRows.Count > 0 Then
            ' Clear the line
            iGridLines.Rows.RemoveAt(iGridLines.SelectedRows(0).Index)
        End If

        ' Format Controls
        FormatLineControls()

    End Sub

    ''' <summary>
    ''' Setting DoDefault to False cancels every in-place edit request, so lyric rows change only
    ''' through the commands.
    ''' </summary>
    Private Sub iGridLyrics_RequestEdit(sender As Object, e As iGRequestEditEventArgs) Handles iGridLyrics.RequestEdit
        ' Prevent editing (though it should be disabled in grid properties
        e.DoDefault = False
    End Sub

    ''' <summary>
    ''' The line buttons are enabled only while the lines grid has rows, so pushing or clearing
    ''' never runs on an empty list.
    ''' </summary>
    Private Sub FormatLineControls()
        ' Buttons not available when no lines loaded
        If iGridLines.Rows.Count <> 0 Then
            btClearLines.Enabled = True
            btClearLine.Enabled = True
            btPushLyrics.Enabled = True

            ' Automatically format the line text
            iGridLines.PerformAction(iGActions.AutoExpandRowsWithTextMore)
        Else
            btClearLines.Enabled = False
            btClearLine.Enabled = False
            btPushLyrics.Enabled = False
        End If
    End Sub

    Private Sub iGridLines_Click(sender As System.Object, e As System.EventArgs) Handles iGridLines.Click
    End Sub

    Private Sub iGridLines_RequestEdit(sender As Object, e As iGRequestEditEventArgs) Handles iGridLines.RequestEdit
        ' Prevent editing
        e.DoDefault = False
    End Sub

    Private Sub btClearLine_Click(sender As Object, e As System.EventArgs) Handles btClearLine.Click
        ' Clear the selected line
        DoClearOneLine()
    End Sub

    ''' <summary>
    ''' The Text column fills the grid width minus 40 pixels scaled for DPI; for example, a width of
    ''' 400 at scale 1.5 gives 340. KeyExists guards against Resize firing before DoPrepLinesGrid
    ''' has created the column.
    ''' </summary>
    Private Sub iGridLines_Resize(sender As Object, e As System.EventArgs) Handles iGridLines.Resize
        ' Set cell width to maximum available
        If iGridLines.Cols.KeyExists("Text") Then
            Dim scale As Single = modCommon.GetDpiScaleFactor(Me)
            iGridLines.Cols("Text").Width = iGridLines.Width - CInt(40 * scale)
        End If
    End Sub

    ''' <summary>
    ''' The dialog receives the row's raw start and duration in milliseconds. The new end is
    ''' computed as start + duration. The grid row, the catalog entry and the word timings are all
    ''' updated, then the lyrics are re-sorted, marked dirty and redrawn on the waveform.
    ''' </summary>
    Private Sub cmdSetLineTime_Click(sender As System.Object, e As System.EventArgs) Handles cmdSetLineTime.Click
        If iGridLyrics.CurRow Is Nothing Then Exit Sub

        Dim CurRow As iGRow = iGridLyrics.CurRow

        ' These values come from the hidden millisecond columns, not the formatted text.
        Dim origStart As Double = CDbl(CurRow.Cells("starttime").Value)
        Dim origDuration As Double = CDbl(CurRow.Cells("duration").Value)

        Using frm As New frmSetLineTime()
            frm.Initialize(origStart, origDuration, iMediaDuration)
            If frm.ShowDialog(Me) = DialogResult.OK Then
                Dim newStart As Double = frm.StartTimeMs
                Dim newDuration As Double = frm.DurationMs
                ' For example, a start of 12000 and a duration of 2500 give an end of 14500.
                Dim newEnd As Double = newStart + newDuration

                ' Shift word timestamps by the same delta as the line start
                ShiftLineWords(CInt(CurRow.Cells("Index").Value) - 1, _
                               CLng(newStart) - CLng(CurRow.Cells("starttime").Value))

                ' Update the grid row
                CurRow.Cells("starttime").Value = CInt(newStart)
                ' Word timestamps are shifted before this block overwrites starttime, because the
                ' delta reads the old cell value. For example, moving the start from 12000 to
                ' 12500 shifts the line's words by 500.
                CurRow.Cells("endtime").Value = CInt(newEnd)
                CurRow.Cells("duration").Value = CInt(newDuration)
                CurRow.Cells("TimeMS").Value = CInt(newStart)
                CurRow.Cells("time").Value = FormatLrcTime(CInt(newStart))
                CurRow.Cells("FormattedEndTime").Value = FormatLrcTime(CInt(newEnd))
                CurRow.Cells("FormattedDuration").Value = (newDuration / 1000).ToString("0.000")

                ' Update the catalog item
                Dim iIndex As Integer = CInt(CurRow.Cells("Index").Value)
                ' An index outside the catalog leaves the catalog untouched, even though the grid
                ' row has already been changed.
                If iIndex - 1 >= 0 AndAlso iIndex - 1 < _LyricsCatalog.Items.Count Then
                    _LyricsCatalog.Items(iIndex - 1).StartTimeMs = CLng(newStart)
                    _LyricsCatalog.Items(iIndex - 1).EndTimeMs = CLng(newEnd)
                End If

                ' Log the change
                AddHistory("Changed timecode for lyric line: " & If(CurRow.Cells("text").Value IsNot Nothing, CurRow.Cells("text").Value.ToString, ""))

                ' Resort (in case the start is different than before)
                SortLyricsChronologically()

                ' The dirty flag is set before the caption is rebuilt, so the title gains its "*"
                ' prefix.
                bDirtyFile = True
                Me.Text = MyCaption()

                ' Update Waveform -- It shows the new location
                SyncWaveformLyrics()
            End If
        End Using
    End Sub

End Class
