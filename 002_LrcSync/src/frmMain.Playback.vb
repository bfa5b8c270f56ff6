' Drives the editor's playback side: it loads a media file into the player, keeps position and
' duration labels current, highlights the lyric line under the playhead and pauses automatically
' at preview marks. DoMediaLoad enables the controls and calls DoMediaPrepare, which opens the
' media, starts the lyric and display timers and starts waveform generation. MediaTimer_Tick and
' tmrLyrics_Tick then poll iMediaCurrentMs every 50 ms. Waveform generator and renderer events
' write back into the grid and _LyricsCatalog. The metadata, raw-text and rename dialogs edit the
' same shared timeline and catalog and mark the file dirty.
Imports System.IO
Imports TenTec.Windows.iGridLib


Partial Public Class frmMain
    Inherits Form

#Region "Display Functions"

#End Region

#Region "Information/Metadata"
    ''' <summary>
    ''' Copies each grid row's text into _LyricsCatalog. The "Index" column is 1-based, so a row
    ''' with Index 3 writes Items(2). Rows whose index falls outside the catalog are skipped, and a
    ''' Nothing cell becomes an empty string.
    ''' </summary>
    Private Sub SyncCatalogTextFromGrid()
        Dim _Row As iGRow
        For Each _Row In iGridLyrics.Rows
            Dim _Index As Integer = CInt(_Row.Cells("Index").Value) - 1
            If _Index >= 0 AndAlso _Index < _LyricsCatalog.Items.Count Then
                _LyricsCatalog.Items(_Index)._Text = If(_Row.Cells("text").Value, "").ToString
            End If
        Next
    End Sub

    Private Sub lnkProperties_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkProperties.LinkClicked
        ' Playback is stopped before the raw editor opens, so no timer keeps reading lyrics while
        ' they are replaced.
        DoMediaStop()
        Dim _LrcForm As New frmRawEdit
        Try
            _LrcForm.RawText = GetRawLrcText
            If _LrcForm.ShowDialog(Me) = DialogResult.OK Then
                ' The edited raw text is parsed back in, and then the dirty flag, caption and
                ' metadata label are refreshed from the reloaded timeline.
                LoadSyncedLyricsFromString(_LrcForm.RawText, True)
                bDirtyFile = True
                Text = MyCaption()
                UpdateMetaLabel(myTimeline.Title, myTimeline.Artist, myTimeline.Album)
            End If

        Finally
            ' Disposal sits in Finally, so the dialog is released even if reloading the text
            ' throws.
            _LrcForm.Dispose()
        End Try
    End Sub


    Private Sub btnEditProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditProperties.Click
        DoMediaStop()
        DoEditFileMeta()
    End Sub

    ''' <summary>
    ''' Exits at once when no lyrics file is selected. It copies every timeline field into the
    ''' metadata dialog. Only on OK does it write the fields back, mark the file dirty and refresh
    ''' the caption.
    ''' </summary>
    Private Sub DoEditFileMeta()
        If sSelectedFile = "" Then Exit Sub
        Dim _MForm As New frmMetaProperties
        If sDisplayLanguage = "HEB" Then
            _MForm.RightToLeft = Windows.Forms.RightToLeft.Yes
        End If
        With _MForm
            .MetaTitle = myTimeline.Title
            .MetaArtist = myTimeline.Artist
            .MetaAlbum = myTimeline.Album
            .MetaAuthor = myTimeline.Author
            .MetaCreator = myTimeline.Creator
            .MetaLength = myTimeline.Length
            .MetaLrcBy = myTimeline.LrcBy
            .MetaOffset = myTimeline.Offset
            .MetaComment = myTimeline.Comment
            .MetaVersion = myTimeline.Version
            ' Creation and last-write times are filled in only when the target exists on disk. The
            ' "F" format gives the full date and long time.
            If File.Exists(sSelectedTarget) Then
                .MetaFileCreate = File.GetCreationTime(sSelectedTarget).ToString("F")
                .MetaFileLast = File.GetLastWriteTime(sSelectedTarget).ToString("F")
            End If
            .EnhancedMode = _IsEnhancedMode
        End With
        If _MForm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            myTimeline.Title = _MForm.MetaTitle
            myTimeline.Artist = _MForm.MetaArtist
            myTimeline.Album = _MForm.MetaAlbum
            myTimeline.Author = _MForm.MetaAuthor
            myTimeline.Creator = _MForm.MetaCreator
            myTimeline.Length = _MForm.MetaLength
            myTimeline.LrcBy = _MForm.MetaLrcBy
            myTimeline.Offset = _MForm.MetaOffset
            myTimeline.Comment = _MForm.MetaComment
            myTimeline.Version = _MForm.MetaVersion
            ' The loaded file object gets the same ten fields only outside enhanced mode, and only
            ' when one is loaded.
            If Not _IsEnhancedMode AndAlso Not aFile Is Nothing Then
                aFile.Title = myTimeline.Title
                aFile.Artist = myTimeline.Artist
                aFile.Album = myTimeline.Album
                aFile.Author = myTimeline.Author
                aFile.Version = myTimeline.Version
                aFile.LrcBy = myTimeline.LrcBy
                aFile.Creator = myTimeline.Creator
                aFile.Offset = myTimeline.Offset
                aFile.Length = myTimeline.Length
                aFile.Comment = myTimeline.Comment
            End If
            ' The IsEnhancedMode property is assigned only when the dialog's choice differs from
            ' the current mode.
            If _MForm.EnhancedMode <> _IsEnhancedMode Then IsEnhancedMode = _MForm.EnhancedMode
            UpdateMetaLabel(myTimeline.Title, myTimeline.Artist, myTimeline.Album)
            bDirtyFile = True
            Me.Text = MyCaption()
        End If
        _MForm.Dispose()
        ' Focus goes back to the input after the dialog closes, whether or not it was accepted.
        FocusInput()
    End Sub

#End Region

#Region "Option Settings"

    Private Sub mnuFileOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileOptions.Click
        DoShowFileOptions()
    End Sub

    ''' <summary>
    ''' Shows the options dialog right-to-left when the display language is "HEB". The result is
    ''' ignored.
    ''' </summary>
    Private Sub DoShowFileOptions()
        Dim _OForm As New frmFileOptions
        If sDisplayLanguage = "HEB" Then
            _OForm.RightToLeft = Windows.Forms.RightToLeft.Yes
        End If
        _OForm.ShowDialog(Me)
        _OForm.Dispose()
    End Sub

#End Region

#Region "Media Player (External)"

    ''' <summary>
    ''' Looks beside the lyrics file for media with the same base name, checking .mp3, then .m4a,
    ''' then .flac. For song.lrc, song.mp3 wins over song.flac when both exist.
    ''' </summary>
    Private Sub DoMediaSearch()
        Dim sPath As String = Path.GetDirectoryName(sSelectedTarget)
        Dim sFile As String = Path.GetFileNameWithoutExtension(sSelectedTarget)

        Dim sMediaName As String = ""
        For Each sExt As String In New String() {".mp3", ".m4a", ".flac"}
            Dim sSearch As String = Path.Combine(sPath, sFile & sExt)
            If File.Exists(sSearch) Then
                sMediaName = sSearch
                Exit For
            End If
        Next

        ' When no candidate exists the media target is cleared, so a media file found for an
        ' earlier lyrics file is not kept.
        If sMediaName <> "" Then
            sSelectedMediaTarget = sMediaName
        Else
            sSelectedMediaTarget = ""
        End If

    End Sub

    ''' <summary>
    ''' Toggles pause only while media is loaded for playback. The hot-track pause image marks the
    ''' paused state, and the plain image marks playing.
    ''' </summary>
    Private Sub DoMediaPause()
        If Not bIsMediaPlaying Then Exit Sub

        If myPlayer.Paused Then
            btMediaPause.Appearance.Image = btPauseHot.Appearance.Image
            myPlayer.Paused = False
        Else
            btMediaPause.Appearance.Image = btPauseHot.HotTrackAppearance.Image
            myPlayer.Paused = True
        End If
    End Sub

    ''' <summary>
    ''' Prepares the selected media for playback. With no media path it just marks playback as
    ''' inactive.
    ''' </summary>
    Private Sub DoMediaPrepare()
        If String.IsNullOrEmpty(sSelectedMediaTarget) Then
            bIsMediaPlaying = False
            Exit Sub
        End If

        'SET THE PLAYER'S SPEED TO WHAT'S CONFIGURED.
        myPlayer.Speed.Rate = CSng(dMediaPlaybackSpeed)

        '*** START THE MUSIC
        myPlayer.Audio.Volume = 0 '<~~ this prevents the initial burst of audio
        ' The player is started muted, checked for errors, paused and unmuted. This opens the
        ' media and reads its length without audible output.
        myPlayer.Play(sSelectedMediaTarget)
        myPlayer.Display.Window() = pnlOutput

        ' On a player error the message is shown and the method stops before the buttons, timers
        ' or waveform are touched.
        If myPlayer.LastError Then
            bIsMediaPlaying = False
            MessageBox.Show(myPlayer.LastErrorString)
            Exit Sub
        End If

        myPlayer.Pause()
        myPlayer.Audio.Volume = 1 '<~~ restore audio
        bIsMediaPlaying = True

        ' The duration is cached in milliseconds. DoTickUpdate formats it, and DoMediaJumpTo uses
        ' it to bound seeks.
        iMediaDuration = myPlayer.Media.Length.TotalMilliseconds
        iMediaCurrentMs = 0

        ' Cover art from the previous media is released before new metadata may be loaded.
        DisposeMetadata()

        btMediaPlay.Appearance.Image = btPlayHot.HotTrackAppearance.Image
        btMediaPause.Appearance.Image = btPauseHot.HotTrackAppearance.Image

        btMediaRestart.Enabled = True
        btMediaBack.Enabled = True
        btMediaNext.Enabled = True


        ' A file without audio cannot be played
        If Not myPlayer.Has.Audio Then
            ' For media without an audio track the player is stopped again and playback is marked
            ' inactive. The timers are not started.
            myPlayer.Stop()
            _positionSlider.Refresh()
            bIsMediaPlaying = False
            Exit Sub

        End If

        ' For audio-only media the embedded picture fills the output panel, zoomed.
        ' DisposeMetadata later detaches and releases it.
        If myPlayer.Has.AudioOnly Then
            myMetadata = myPlayer.Media.GetMetadata()
            pnlOutput.BackgroundImageLayout = ImageLayout.Zoom
            pnlOutput.BackgroundImage = myMetadata.Image
        End If

        ' Clearing the hot line and change flag lets the lyric timer start its highlighting from
        ' scratch.
        _bTextChange = False
        _HotLine = -1
        tmrLyrics.Interval = 50
        tmrLyrics.Start()

        'start the display timer.
        MediaTimer.Interval = 50
        MediaTimer.Enabled = True

        ' If the waveform isn't loaded for this file, start generation now.
        If Not String.IsNullOrEmpty(sSelectedMediaTarget) AndAlso _
           Not String.Equals(sSelectedMediaTarget, _waveformMediaPath, StringComparison.OrdinalIgnoreCase) Then
            _waveformMediaPath = sSelectedMediaTarget
            _waveformRenderer.Clear()
            _waveformGenerator.GenerateAsync(sSelectedMediaTarget)
        End If

    End Sub

    'MEDIA PLAY WILL TOGGLE ONLY IF PAUSED.
    Private Sub DoMediaPlay()
        ' Does nothing until DoMediaLoad has set bPlayerReady. While media is active it clears any
        ' pending auto-pause and resumes only if paused. Otherwise it prepares the media and
        ' resets the lyric highlight.
        If Not bPlayerReady Then Exit Sub

        If bIsMediaPlaying Then
            UnsetPauseTrigger()

            If myPlayer.Paused Then
                DoMediaResume()
                Exit Sub
            End If
        Else
            DoMediaPrepare()
            If iGridLyrics.Rows.Count > 0 Then ResetLyricsSync()
        End If
        Exit Sub


    End Sub

    Private Sub DoMediaStop()
        ' Play state is reset before the player is stopped. MediaTimer_Tick sees bIsMediaPlaying
        ' False and disables itself on its next tick.
        DoPlayerEnded()
        myPlayer.Stop()

        _positionSlider.Refresh()

        iMediaCurrentMs = 0
    End Sub

    ' Resets the play state when playback ends; DoMediaStop also stops the player.
    Private Sub DoPlayerEnded()
        UnsetPauseTrigger()
        btMediaPlay.Appearance.Image = btPlayHot.Appearance.Image
        btMediaPause.Appearance.Image = btPauseHot.Appearance.Image
        ' The restart, back and next buttons stay disabled until DoMediaPrepare re-enables them.
        ' The lyric timer is stopped here, but the media timer is not.
        btMediaRestart.Enabled = False
        btMediaBack.Enabled = False
        btMediaNext.Enabled = False
        tmrLyrics.Enabled = False
        bIsMediaPlaying = False
    End Sub

    'DISPOSE OF AUDIO FILE METADATA (IF ANY)
    Private Sub DisposeMetadata()
        If myMetadata Is Nothing Then Exit Sub
        ' The panel's picture comes from the metadata object, so it is detached before that object
        ' is disposed. The panel is then never left holding the released image.
        pnlOutput.BackgroundImage = Nothing 'DISPOSE OF THE PICTURE.
        myMetadata.Dispose()
        myMetadata = Nothing
    End Sub

    ''' <summary>
    ''' Returns playback to its empty state. The player is stopped only if one exists, and the play,
    ''' pause and stop buttons are disabled until DoMediaLoad runs again.
    ''' </summary>
    Private Sub DoMediaBlank()
        If Not myPlayer Is Nothing Then DoMediaStop()
        DoPlayerEnded()
        iMediaCurrentMs = 0
        iMediaDuration = 0
        bPlayerReady = False
        btMediaPlay.Enabled = False
        btMediaPause.Enabled = False
        btMediaStop.Enabled = False
        lblMediaFile.Text = "<none>"
        lblTotalTime.Text = ""
        DisposeMetadata()


        ' Clear waveform
        _waveformGenerator.Cancel()
        _waveformMediaPath = ""
        _waveformRenderer.Clear()

    End Sub


    Private Sub DoMediaLoad()
        bPlayerReady = True
        btMediaPlay.Enabled = True
        btMediaPause.Enabled = True
        btMediaStop.Enabled = True
        If String.IsNullOrEmpty(sSelectedMediaTarget) Then
            lblMediaFile.Text = "<none>"
            lblTotalTime.Text = ""
        Else
            lblMediaFile.Text = sSelectedMediaTarget
            AddHistory("Opened media file: " & Path.GetFileName(sSelectedMediaTarget))
        End If

        DoMediaPrepare()

    End Sub

    'WAVEFORM GENERATION EVENT HANDLERS
    Private Sub WaveformGenerator_Complete(sender As Object, peaks As Single(), durationSeconds As Double, wasCached As Boolean, mediaFilePath As String) Handles _waveformGenerator.GenerationComplete
        ' Only process if this is for the currently selected media file
        If Not String.Equals(mediaFilePath, _waveformMediaPath, StringComparison.OrdinalIgnoreCase) Then Return

        ' The history entry is written before the data checks, so a fresh but empty result is
        ' still logged.
        If Not wasCached Then AddHistory("Created PEAKS file for " & Path.GetFileName(mediaFilePath))

        ' Guard against empty/zero data
        If peaks Is Nothing OrElse peaks.Length = 0 OrElse durationSeconds <= 0 Then Return

        ' Render the waveform to the picture box
        If Me.InvokeRequired Then
            ' The event can arrive off the UI thread, so in that case initialization is queued
            ' onto the form's thread. The renderer is given the peaks, the duration, the
            ' generator's peak rate and the target picture box. Lyric segments are synced after
            ' the waveform exists.
            Me.BeginInvoke(Sub()
                               _waveformRenderer.Initialize(peaks, durationSeconds, _waveformGenerator.PeaksPerSecond, _
                                                            picGraph)
                               ' Sync lyrics to waveform segments
                               SyncWaveformLyrics()
                           End Sub)
        Else
            _waveformRenderer.Initialize(peaks, durationSeconds, _waveformGenerator.PeaksPerSecond, _
                                         picGraph)
            ' Sync lyrics to waveform segments
            SyncWaveformLyrics()
        End If
    End Sub

    ''' <summary>
    ''' Clearing the stored path on failure means the next DoMediaPrepare for the same file tries
    ''' generation again.
    ''' </summary>
    Private Sub WaveformGenerator_Failed(sender As Object, errorMessage As String) Handles _waveformGenerator.GenerationFailed
        ' Both the path reset and the history entry are marshalled to the UI thread when needed.
        If Me.InvokeRequired Then
            Me.BeginInvoke(New Action(Sub()
                                          _waveformMediaPath = ""
                                      End Sub))
        Else
            _waveformMediaPath = ""
        End If
        If Me.InvokeRequired Then
            Me.BeginInvoke(New Action(Sub() AddHistory("Waveform generation failed: " & errorMessage)))
        Else
            AddHistory("Waveform generation failed: " & errorMessage)
        End If
    End Sub

    'WAVEFORM USER INTERACTION EVENT HANDLERS
    Private Sub WaveformRenderer_SeekRequested(sender As Object, positionMs As Double) Handles _waveformRenderer.SeekRequested
        ' Seeks from the waveform are honoured only while media is active.
        If bIsMediaPlaying Then myPlayer.Position.FromBegin = TimeSpan.FromMilliseconds(positionMs)
    End Sub

    ''' <summary>
    ''' Applies a drag of a lyric segment on the waveform. entryIndex matches the 1-based "Index"
    ''' column, and only the first matching row is updated.
    ''' </summary>
    Private Sub WaveformRenderer_LyricTimeChanged(sender As Object, entryIndex As Integer, newStartMs As Double, newEndMs As Double) Handles _waveformRenderer.LyricTimeChanged
        ' Find the grid row with matching Index
        For _RowIndex As Integer = 0 To iGridLyrics.Rows.Count - 1
            Dim _Row = iGridLyrics.Rows(_RowIndex)
            If CInt(_Row.Cells("Index").Value) <> entryIndex Then Continue For

            ' Shift word timestamps for this line before updating the row start time
            ShiftLineWords(entryIndex - 1, CLng(newStartMs) - CLng(_Row.Cells("starttime").Value))

            ' Update grid columns directly
            _Row.Cells("starttime").Value = CInt(newStartMs)
            _Row.Cells("endtime").Value = CInt(newEndMs)
            _Row.Cells("TimeMS").Value = CInt(newStartMs)
            _Row.Cells("time").Value = FormatLrcTime(CInt(newStartMs))
            _Row.Cells("FormattedEndTime").Value = FormatLrcTime(CInt(newEndMs))

            ' Update duration
            Dim _NewDuration As Integer = CInt(newEndMs - newStartMs)
            _Row.Cells("duration").Value = _NewDuration
            _Row.Cells("FormattedDuration").Value = (_NewDuration / 1000.0).ToString("0.000")

            ' Update SubtitleListitem directly
            If entryIndex - 1 >= 0 AndAlso entryIndex - 1 < _LyricsCatalog.Items.Count Then
                _LyricsCatalog.Items(entryIndex - 1).StartTimeMs = CLng(newStartMs)
                _LyricsCatalog.Items(entryIndex - 1).EndTimeMs = CLng(newEndMs)
            End If

            ' Mark file as dirty
            bDirtyFile = True
            Me.Text = MyCaption()

            ' Update the text input fields if this row is selected
            If iGridLyrics.SelectedRows.Count = 1 AndAlso iGridLyrics.SelectedRows(0).Index = _RowIndex Then
                txtTimeStart.Text = FormatLrcTime(CInt(newStartMs))
                If CInt(newEndMs) = UnknownEndMs Then
                    txtTimeEnd.Text = "" ' unknown end is displayed as blank
                Else
                    txtTimeEnd.Text = FormatLrcTime(CInt(newEndMs))
                End If
            End If

            Exit For
        Next
    End Sub

#End Region

#Region "Media Player (Internal)"

    Private Sub lblMediaFile_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblMediaFile.LinkClicked
        ' Lets the user pick media by hand. The dialog opens in the lyrics file's folder when one
        ' is selected, and the media is loaded only on OK.
        Using _OpenFileDialog As New OpenFileDialog
            _OpenFileDialog.Filter = "MP3 Audio (*.mp3)|*.mp3|MP4 Audio (*.m4a)|*.m4a|FLAC Audio (*.flac)|*.flac|All Files (*.*)|*.*"
            If Not String.IsNullOrEmpty(sSelectedTarget) Then _OpenFileDialog.InitialDirectory = Path.GetDirectoryName(sSelectedTarget)
            If _OpenFileDialog.ShowDialog(Me) = DialogResult.OK Then
                sSelectedMediaTarget = _OpenFileDialog.FileName
                DoMediaLoad()
            End If
        End Using

    End Sub


    ''' <summary>
    ''' Stops itself once playback is no longer active. While an auto-pause is armed, nothing
    ''' updates while paused, and the position display is skipped on the tick that triggers the
    ''' pause.
    ''' </summary>
    Private Sub MediaTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MediaTimer.Tick
        If Not bIsMediaPlaying Then
            MediaTimer.Enabled = False
            Exit Sub
        End If

        If bPauseTrigger Then
            If myPlayer.Paused Then Exit Sub
            DoCheckPauseTrigger()
            If myPlayer.Paused Then Exit Sub
            DoTickUpdate()
        Else
            DoTickUpdate()
        End If

        ' --- Enhanced Lyrics ---
        If _IsEnhancedMode AndAlso bIsMediaPlaying Then
            ' In enhanced mode the preview is driven from the current playback position.
            DoApplyEnhancedPreview(CInt(iMediaCurrentMs))
        End If

    End Sub

    ''' <summary>
    ''' Pauses once the position passes iPauseMark, using a strict greater-than test. With a mark of
    ''' 15000, a tick at 15020 pauses. The trigger is then unset, so it fires only once.
    ''' </summary>
    Private Sub DoCheckPauseTrigger()
        If myPlayer.Paused = True Then Exit Sub
        If Not bPauseTrigger Then Exit Sub
        If iMediaCurrentMs <= iPauseMark Then Exit Sub
        'REACHED PAUSE MARK
        DoMediaPause()
        UnsetPauseTrigger()

    End Sub

    Private Sub DoTickUpdate()
        ' Update current position only if it changed
        If txtPosition.Tag <> iMediaCurrentMs Then
            If iMediaCurrentMs < 30 Then
                txtPosition.Tag = 0
                txtPosition.Text = "0"
                txtPosition2.Text = FormatLrcTime(0)
            Else
                txtPosition.Tag = iMediaCurrentMs
                txtPosition.Text = iMediaCurrentMs.ToString()
                txtPosition2.Text = FormatLrcTime(iMediaCurrentMs)

            End If

        End If
        ' Update total duration only if valid and changes
        If iMediaDuration > 0 Then
            Dim _ts As TimeSpan = TimeSpan.FromMilliseconds(iMediaDuration)
            ' Minutes are floored from the total rather than taken modulo an hour. 3725000 ms
            ' shows as "[62:05]".
            Dim _durationText As String = String.Format("[{0}:{1:00}]", Math.Floor(_ts.TotalMinutes), _ts.Seconds)
            If lblTotalTime.Text <> _durationText Then
                lblTotalTime.Text = _durationText

            End If
        ElseIf lblTotalTime.Text <> "" Then
            lblTotalTime.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Keeps the total-time label 5 pixels to the right of the file label and top-aligned with it.
    ''' It returns early if that label does not exist yet.
    ''' </summary>
    Private Sub lblMediaFile_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblMediaFile.SizeChanged
        If lblTotalTime Is Nothing Then Exit Sub
        lblTotalTime.Left = lblMediaFile.Right + 5
        lblTotalTime.Top = lblMediaFile.Top
    End Sub

    ''' <summary>
    ''' Seeks ignore inactive playback, an unknown duration and any position at or past the end. The
    ''' cached position is updated at once so lyric lookup uses it before the next tick.
    ''' </summary>
    Sub DoMediaJumpTo(ByVal pos As Long)
        If Not bIsMediaPlaying Then Exit Sub
        'JUMP TO THE SPECIFIED POSITION
        If iMediaDuration <= 0 Then Exit Sub
        If pos >= iMediaDuration Then Exit Sub
        myPlayer.Position.FromBegin = TimeSpan.FromMilliseconds(pos)
        iMediaCurrentMs = pos

    End Sub


    ''' <summary>
    ''' Clears the previous highlight and returns -1 at position 0. Otherwise it scans the catalog
    ''' for the first line whose start and end strictly enclose the position. For a line from 10000
    ''' to 14000 ms, position 10000 is not inside but 10001 is.
    ''' </summary>
    Private Function FindHotLyrics()
        Dim _IsHot As Boolean = False
        Dim _HotIdx As Integer = -1
        If _HotLine > -1 Then ApplyRowStyle(_HotLine, False)
        If iMediaCurrentMs = 0 Then Return _HotIdx
        For Each _SubTitle As SubtitleListitem In _LyricsCatalog.Items
            If iMediaCurrentMs < _SubTitle.EndTimeMs AndAlso iMediaCurrentMs > _SubTitle.StartTimeMs Then
                _IsHot = True
                _HotIdx = _LyricsCatalog.Items.IndexOf(_SubTitle)
                ' The lyric timer's window starts at the line's trigger time, not its start time.
                ' The window is left unchanged when no line matches.
                _CurrentTextStart = _SubTitle.TriggerTimeMs
                _CurrentTextEnd = _SubTitle.EndTimeMs
                _CurrentLyricsIndex = _HotIdx
                If _IsHot Then Exit For
            End If
        Next
        ' The catalog position is used directly as the grid row position.
        If _IsHot Then ApplyRowStyle(_HotIdx, True)
        Return _HotIdx
    End Function

    ''' <summary>
    ''' Only the hot case changes the grid: the current row is deselected, and the target row
    ''' becomes current, scrolls into view and is selected. Out-of-range indexes and hot = False
    ''' leave the grid untouched.
    ''' </summary>
    Private Sub ApplyRowStyle(ByVal index As Integer, ByVal hot As Boolean)
        If index < 0 OrElse index >= iGridLyrics.Rows.Count Then Exit Sub

        ' --- Main grid styling ---
        If hot Then
            If Not IsNothing(iGridLyrics.CurRow) Then
                iGridLyrics.CurRow.Selected = False
            End If
            iGridLyrics.CurRow = iGridLyrics.Rows(index)
            iGridLyrics.Rows(index).EnsureVisible()

            iGridLyrics.Rows(index).Selected = True

        End If

    End Sub


    ''' <summary>
    ''' With auto sync on, it re-finds the hot line only when the position leaves the current
    ''' window. For a window of 10000 to 14000 ms, a position of 14050 triggers a refresh.
    ''' ResetLyricsSync sets the change flag so the next tick refreshes anyway.
    ''' </summary>
    Private Sub tmrLyrics_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrLyrics.Tick
        If bAutoSync Then
            If iMediaCurrentMs > _CurrentTextEnd Then
                _bTextChange = True
            End If
            If iMediaCurrentMs < _CurrentTextStart Then
                _bTextChange = True
            End If
            If _bTextChange Then
                RefreshLyrics()
                _bTextChange = False
            End If
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Clears the old highlight and stores the new hot line index, or -1 when none matches. It does
    ''' nothing unless auto sync is on.
    ''' </summary>
    Private Sub RefreshLyrics()

        If bAutoSync Then
            If _HotLine > -1 Then ApplyRowStyle(_HotLine, False)
            _HotLine = FindHotLyrics()
            Exit Sub
        End If
    End Sub

    Private Sub chkAutoSync_CheckedChanged(sender As Object, e As EventArgs) Handles chkAutoSync.CheckedChanged
        Exit Sub
    End Sub

    Private Sub chkAutoPreview_CheckedChanged(sender As Object, e As EventArgs) Handles chkAutoPreview.CheckedChanged
        Exit Sub
    End Sub

    ''' <summary>
    ''' Both flags are taken from the check boxes on Click.
    ''' </summary>
    Private Sub chkAutoSync_Click(sender As Object, e As EventArgs) Handles chkAutoSync.Click
        bAutoSync = chkAutoSync.Checked
    End Sub

    Private Sub chkAutoPreview_Click(sender As Object, e As EventArgs) Handles chkAutoPreview.Click
        bAutoPreview = chkAutoPreview.Checked
    End Sub

    Private Sub btMediaPlay_Click(sender As Object, e As EventArgs) Handles btMediaPlay.Click
        DoMediaPlay()
    End Sub

    Private Sub btMediaPause_Click(sender As Object, e As EventArgs) Handles btMediaPause.Click
        DoMediaPause()

    End Sub

    Private Sub btMediaStop_Click(sender As Object, e As EventArgs) Handles btMediaStop.Click
        DoMediaStop()
    End Sub

    Private Sub btMediaRestart_Click(sender As Object, e As EventArgs) Handles btMediaRestart.Click
        DoMediaRestart()
    End Sub

    Private Sub btMediaBack_Click(sender As Object, e As EventArgs) Handles btMediaBack.Click
        DoMediaBack()
    End Sub

    Private Sub btMediaNext_Click(sender As Object, e As EventArgs) Handles btMediaNext.Click
        DoMediaNext()
    End Sub

    ''' <summary>
    ''' The -1 sentinels and the raised change flag force the lyric timer to search again on its
    ''' next tick. Grid selection and the current row are cleared so no stale highlight remains.
    ''' </summary>
    Private Sub ResetLyricsSync()
        _HotLine = -1
        _CurrentTextStart = -1
        _CurrentTextEnd = -1

        _bTextChange = True
        If iGridLyrics.Rows.Count > 0 Then
            DoClearLyricsRowSelections()
            iGridLyrics.CurRow = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Jumps to 0 only when playback is active, because DoMediaJumpTo ignores the call otherwise. A
    ''' paused player is resumed through the pause toggle.
    ''' </summary>
    Private Sub DoMediaRestart()

        UnsetPauseTrigger()
        DoMediaJumpTo(0)
        If myPlayer.Paused Then DoMediaPause()
        If iGridLyrics.Rows.Count > 0 Then ResetLyricsSync()

    End Sub

    Private Sub DoClearLyricsRowSelections()

        ' Skips the row scan when nothing is selected.
        If iGridLyrics.SelectedRows.Count <= 0 Then Exit Sub
        Dim _Row As iGRow
        For Each _Row In iGridLyrics.Rows
            If Not _Row.Selected Then Continue For
            _Row.Selected = False
        Next

    End Sub

    ''' <summary>
    ''' Discards any earlier pause mark and arms the auto-pause only when auto preview is checked.
    ''' The player is resumed after navigation if it was paused.
    ''' </summary>
    Private Sub DoMediaBack()
        iPauseMark = NoPauseMark 'reseting trigger
        If chkAutoPreview.Checked Then bPauseTrigger = True Else bPauseTrigger = False
        bForceResume = True
        DoNavigatePreviousLyric()
        If myPlayer.Paused Then DoMediaResume()

    End Sub

    Private Sub DoMediaNext()
        iPauseMark = NoPauseMark 'reseting trigger
        If chkAutoPreview.Checked Then bPauseTrigger = True Else bPauseTrigger = False
        bForceResume = True
        DoNavigateNextLyric()
        If myPlayer.Paused Then DoMediaResume()

    End Sub

    ''' <summary>
    ''' Unpauses without checking play state and restores the playing pause image.
    ''' </summary>
    Private Sub DoMediaResume()
        btMediaPause.Appearance.Image = btPauseHot.Appearance.Image
        myPlayer.Paused = False
    End Sub

    Private Sub trackProgress_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trackProgress.Scroll

    End Sub

    ''' <summary>
    ''' Clicking the progress bar cancels any armed auto-pause.
    ''' </summary>
    Private Sub trackProgress_Click(sender As Object, e As EventArgs) Handles trackProgress.Click
        UnsetPauseTrigger()

    End Sub

    ''' <summary>
    ''' bManualTransition is set only for the duration of DoApplyPreview. The auto-pause trigger and
    ''' forced resume stay set afterwards.
    ''' </summary>
    Private Sub cmdPreview_Click(sender As Object, e As EventArgs) Handles cmdPreview.Click

        bPauseTrigger = True
        bManualTransition = True
        bForceResume = True

        DoApplyPreview()
        bManualTransition = False
        FocusInput()
    End Sub

    Private Sub cbMediaSpeed_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbMediaSpeed.SelectedIndexChanged
        ' Any unlisted entry falls back to normal speed.
        Select Case cbMediaSpeed.SelectedItem
            Case "200%"
                dMediaPlaybackSpeed = 2D
            Case "150%"
                dMediaPlaybackSpeed = 1.5D
            Case "125%"
                dMediaPlaybackSpeed = 1.25D
            Case "50%"
                dMediaPlaybackSpeed = 0.5D
            Case "75%"
                dMediaPlaybackSpeed = 0.75D
            Case Else
                dMediaPlaybackSpeed = 1D
        End Select

        'SET CHANGE TO PLAYER
        If myPlayer.Paused Then
            myPlayer.Speed.Rate = CSng(dMediaPlaybackSpeed)
            Exit Sub
        End If
        myPlayer.Paused = True
        myPlayer.Speed.Rate = CSng(dMediaPlaybackSpeed)
        myPlayer.Paused = False

    End Sub

#End Region

#Region "Menu/Context Invokes (Edit)"

    Private Sub mnuEditRenameLine_Click(sender As Object, e As EventArgs) Handles mnuEditRenameLine.Click, cmLyricsRename.Click
        ' Renames the current row's text. Playback is paused first if running, and a Nothing cell
        ' opens the dialog with an empty string.
        If iGridLyrics.CurRow Is Nothing Then Exit Sub
        ' Pause if playing
        If Not myPlayer Is Nothing AndAlso myPlayer.Playing AndAlso Not myPlayer.Paused Then DoMediaPause()
        Dim sText As String = ""
        If Not iGridLyrics.CurRow.Cells("text").Value Is Nothing Then sText = (iGridLyrics.CurRow.Cells("text").Value).ToString
        Using frm As New frmRenameLine
            frm.OldValue = sText
            frm.NewValue = sText
            If frm.ShowDialog(Me) = DialogResult.OK Then

                ' Sync to SubtitleListitem
                Dim _NewText As String = frm.NewValue
                iGridLyrics.CurRow.Cells("text").Value = _NewText
                Dim _Index As Integer = -1
                If Not iGridLyrics.CurRow.Cells("Index").Value Is Nothing Then
                    ' A missing or unparsable "Index" gives a list index below 0, so the catalog
                    ' and word timings are left alone.
                    Integer.TryParse(iGridLyrics.CurRow.Cells("Index").Value.ToString, _Index)
                End If
                Dim _ListIndex As Integer = _Index - 1
                If _ListIndex >= 0 AndAlso _ListIndex < _LyricsCatalog.Items.Count Then
                    _LyricsCatalog.Items(_ListIndex)._Text = _NewText
                End If

                ' Resync word timings if word count still matches.  If the count changed, clear stale timings.
                Dim _LineWords As List(Of WordTimestamp) = Nothing
                If _ListIndex >= 0 AndAlso _WordTimestamps.TryGetValue(_ListIndex, _LineWords) Then
                    ' Words are split on single spaces with empty entries removed, so "hello  big
                    ' world" counts 3. When the count matches, each existing timing keeps its
                    ' position and takes the new word.
                    Dim _NewWords() As String = _NewText.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                    If _NewWords.Length = _LineWords.Count Then
                        ' Word count matches — keep timestamps, update text
                        For _WordIndex As Integer = 0 To _LineWords.Count - 1
                            _LineWords(_WordIndex).Word = _NewWords(_WordIndex)
                        Next
                    Else
                        ' Word count changed — remove stale timings
                        _WordTimestamps.Remove(_ListIndex)
                        AddHistory("Word timings cleared for renamed line " & _Index.ToString)
                    End If
                End If
                ' Update main preview box
                If _HotLine = iGridLyrics.CurRow.Index Then
                    Dim _PreviewText As String = _NewText
                    _PreviewText = _PreviewText.Replace("<br>", "<br />")
                    _PreviewText = _PreviewText.Replace("<br/>", "<br />")
                    _PreviewText = _PreviewText.Replace("<BR>", "<BR />")
                    _PreviewText = _PreviewText.Replace("<BR/>", "<BR />")
                    _PreviewText = _PreviewText.Replace("<hr>", "<hr/>")
                    _PreviewText = _PreviewText.Replace("<HR>", "<HR/>")
                    ultraLyricPreview.Value = _PreviewText
                End If

                ' Sync all row cells back to input fields
                RefreshInputFromRow(iGridLyrics.CurRow)

                bDirtyFile = True
                Me.Text = MyCaption()
            End If
        End Using
    End Sub

    ''' <summary>
    ''' The edit-menu and context-menu items forward to the shared lyric operations.
    ''' </summary>
    Private Sub mnuEditCopy_Click(sender As Object, e As EventArgs) Handles mnuEditCopy.Click
        DoLyricsCopy()
    End Sub

    Private Sub mnuEditDelete_Click(sender As Object, e As EventArgs) Handles mnuEditDelete.Click
        DoLyricsDelete()
    End Sub

    Private Sub mnuEditMergePrev_Click(sender As Object, e As EventArgs) Handles mnuEditMergePrev.Click
        DoLyricsMergePrevious()
    End Sub


    Private Sub mnuEditMergeNext_Click(sender As Object, e As EventArgs) Handles mnuEditMergeNext.Click
        DoLyricsMergeNext()
    End Sub


    Private Sub cmLyricsCopy_Click(sender As Object, e As EventArgs) Handles cmLyricsCopy.Click
        DoLyricsCopy()
    End Sub

    Private Sub cmLyricsMergeNext_Click(sender As Object, e As EventArgs)
        DoLyricsMergeNext()
    End Sub

    Private Sub cmLyricsMergePrevious_Click(sender As Object, e As EventArgs)
        DoLyricsMergePrevious()
    End Sub

    Private Sub cmLyricsAdd_Click(sender As Object, e As EventArgs) Handles cmLyricsAdd.Click
        DoLyricsAdd()
    End Sub

#End Region


End Class
