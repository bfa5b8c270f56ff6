Imports LrcSync

' Media playback and the waveform, driven through frmMain as its buttons and handlers join them.
Public Class MediaTests

    Private Const Song As String = "[ti:T]" & vbLf & "[00:00.50]One" & vbLf & "[00:02.00]Two" & vbLf & "[00:03.50]Three" & vbLf & "[00:05.00]Four" & vbLf

    ' A tagged tone made by ffmpeg; a new file each time, so the waveform cache has never seen it.
    Private Shared Function Audio(ext As String) As String
        Dim p As String = Path.Combine(Path.GetTempPath(), "lrcsync-" & Guid.NewGuid().ToString("N") & ext)
        Dim args As String = "-nostdin -loglevel error -f lavfi -i sine=frequency=440:duration=6 -metadata title=T -metadata artist=A """ & p & """"
        Process.Start(New ProcessStartInfo("/usr/bin/ffmpeg", args) With {.UseShellExecute = False}).WaitForExit()
        Return p
    End Function

    ' The main window with the lyrics open and the media loaded as the media link loads a chosen file.
    Private Shared Function Opened(media As String, Optional lrc As String = Song) As frmMain
        Dim f As frmMain = Ui.Opened(lrc)
        LoadMedia(f, media)
        Return f
    End Function

    Private Shared Sub LoadMedia(f As frmMain, media As String)
        f.sSelectedMediaTarget = media
        Run(f, "DoMediaLoad")
    End Sub

    Private Shared Sub WaitFor(done As Func(Of Boolean))
        Dim sw As Stopwatch = Stopwatch.StartNew()
        While Not done() AndAlso sw.ElapsedMilliseconds < 20000
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Assert.True(done())
    End Sub

    ' Moves the (paused) player and lets both timers of the window tick once.
    Private Shared Sub MoveTo(f As frmMain, ms As Integer)
        f.myPlayer.Position.FromBegin = TimeSpan.FromMilliseconds(ms)
        Run(f, "MediaTimer_Tick", Nothing, EventArgs.Empty)
        Run(f, "tmrLyrics_Tick", Nothing, EventArgs.Empty)
    End Sub

    Private Shared Function Selected(f As frmMain) As Integer()
        Return f.iGridLyrics.SelectedRows.Select(Function(r) r.Index).ToArray()
    End Function

    <Fact>
    Public Sub TransportButtons_SpeedAndProgressBar_DriveThePlayer()
        Dim f As frmMain = Opened(Audio(".mp3"))
        Try
            ' Loading leaves the player paused at the start; Play goes on from there.
            Assert.True(f.myPlayer.Paused)
            f.btMediaPlay.PerformClick()
            WaitFor(Function() f.iMediaCurrentMs > 200 AndAlso f.txtPosition.Text <> "0")
            Assert.Equal("[0:06]", f.lblTotalTime.Text)
            f.btMediaPause.PerformClick()
            Assert.True(f.myPlayer.Paused)
            Assert.Same(f.btPauseHot.HotTrackAppearance.Image, f.btMediaPause.Appearance.Image)
            ' Pause again goes on playing.
            f.btMediaPause.PerformClick()
            Assert.False(f.myPlayer.Paused)
            Assert.Same(f.btPauseHot.Appearance.Image, f.btMediaPause.Appearance.Image)
            f.btMediaPause.PerformClick()
            f.cbMediaSpeed.SelectedItem = "200%"
            Assert.Equal(2.0F, f.myPlayer.Speed.Rate)
            f.trackProgress.Value = 4000
            Run(f.trackProgress, "OnScroll", EventArgs.Empty)
            Assert.Equal(4000L, f.iMediaCurrentMs)
            ' Restart goes back to the start and plays.
            f.btMediaRestart.PerformClick()
            Assert.InRange(f.iMediaCurrentMs, 0L, 300L)
            Assert.False(f.myPlayer.Paused)
            f.btMediaStop.PerformClick()
            Assert.False(f.myPlayer.Playing)
            Assert.False(f.btMediaNext.Enabled Or f.btMediaBack.Enabled Or f.btMediaRestart.Enabled)
            Assert.Same(f.btPlayHot.Appearance.Image, f.btMediaPlay.Appearance.Image)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Position_FollowsLines_NextPausesAtLineEnd_PushStampsPosition()
        Dim f As frmMain = Opened(Audio(".flac"))
        Try
            ' While paused, a newly highlighted line also puts the player on its start.
            MoveTo(f, 2300)
            Assert.Equal({1}, Selected(f))
            Assert.Equal("Two", f.txtInput.Text)
            MoveTo(f, 2600)
            Assert.Equal("00:02.60", f.txtPosition2.Text)
            f.trackProgress.Value = 1000
            Run(f.trackProgress, "OnScroll", EventArgs.Empty)
            Run(f, "tmrLyrics_Tick", Nothing, EventArgs.Empty)
            Assert.Equal({0}, Selected(f))
            Assert.Equal(500L, f.iMediaCurrentMs)
            ' Next, while playing, plays the following line with auto-preview, which pauses at its end.
            f.btMediaPlay.PerformClick()
            f.btMediaNext.PerformClick()
            Assert.Equal({1}, Selected(f))
            Assert.False(f.myPlayer.Paused)
            MoveTo(f, 2100)
            MoveTo(f, 3450)
            Assert.True(f.myPlayer.Paused)
            f.btMediaBack.PerformClick()
            Assert.Equal({0}, Selected(f))
            ' Push line puts the next formatted line at the position shown.
            f.btMediaPause.PerformClick()
            f.myPlayer.Position.FromBegin = TimeSpan.FromMilliseconds(1200)
            Run(f, "MediaTimer_Tick", Nothing, EventArgs.Empty)
            f.txtRaw.Text = "Pushed"
            f.btConvertRaw.PerformClick()
            f.iGridLines.Rows(0).Selected = True
            f.btPushLyrics.PerformClick()
            Dim pushed = f.iGridLyrics.Rows.Cast(Of TenTec.Windows.iGridLib.iGRow).Single(Function(r) CStr(r.Cells("text").Value) = "Pushed")
            Assert.Equal(1200, CInt(pushed.Cells("starttime").Value))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub EnhancedPreview_ColoursWordsAsThePositionPassesThem()
        Dim f As frmMain = Opened(Audio(".mp3"), "[00:00.50]<00:00.50>Alpha <00:01.50>beta <00:02.50>gamma" & vbLf & "[00:03.00]<00:03.00>Delta")
        Try
            Dim coloured = Function() CStr(f.ultraLyricPreview.Value).Split({"<span"}, StringSplitOptions.None).Length - 1
            MoveTo(f, 700)
            Assert.Equal(1, coloured())
            MoveTo(f, 1600)
            Assert.Equal(2, coloured())
            Assert.Contains(">beta</span> gamma", CStr(f.ultraLyricPreview.Value))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Waveform_IsDrawnWithLyricBlocks_AndComesFromCacheTheSecondTime()
        Dim mp3 As String = Audio(".mp3")
        Dim f As frmMain = Opened(mp3)
        Try
            Dim renderer As WaveformRenderer = Peek(f, "_waveformRenderer")
            WaitFor(Function() renderer.IsInitialized)
            Assert.Equal({"One", "Two", "Three", "Four"}, CType(Peek(renderer, "_lyrics"), List(Of WaveformLyricEntry)).Select(Function(l) l.Text))
            LoadMedia(f, Audio(".flac"))
            WaitFor(Function() renderer.IsInitialized)
            LoadMedia(f, mp3)
            WaitFor(Function() renderer.IsInitialized)
            Dim created = f.txtHistory.Lines.Where(Function(l) l.Contains("Created PEAKS file")).ToList()
            Assert.Equal(2, created.Count)
            Assert.Single(created, Function(l) l.EndsWith(Path.GetFileName(mp3)))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Waveform_ClickSeeks_DividerDragRetimesLine_WheelZooms()
        Dim f As frmMain = Opened(Audio(".mp3"))
        Try
            Dim renderer As WaveformRenderer = Peek(f, "_waveformRenderer")
            WaitFor(Function() renderer.IsInitialized)
            Dim w As Integer = f.picGraph.ClientSize.Width
            ' The view shows 10 s at first.
            Dim mouse = Sub(name As String, seconds As Double, delta As Integer) Run(f.picGraph, name, New MouseEventArgs(MouseButtons.Left, 1, CInt(seconds * w / 10), 20, delta))
            mouse("OnMouseClick", 3.0, 0)
            Assert.InRange(f.iMediaCurrentMs, 2950L, 3050L)
            ' On 3.5 s the end of line 2 meets the start of line 3; the earlier line's end is taken.
            mouse("OnMouseDown", 3.5, 0)
            mouse("OnMouseMove", 4.2, 0)
            mouse("OnMouseUp", 4.2, 0)
            Assert.InRange(CInt(f.iGridLyrics.Rows(1).Cells("endtime").Value), 4180, 4220)
            Assert.Equal(3500, CInt(f.iGridLyrics.Rows(2).Cells("starttime").Value))
            Assert.True(f.bDirtyFile)
            Assert.StartsWith("*", f.Text)
            ' A wheel turn over the waveform zooms, though the message goes to the focused control.
            Cursor.Position = f.picGraph.PointToScreen(New Drawing.Point(100, 20))
            Assert.True(Application.FilterMessage(Message.Create(f.txtInput.Handle, &H20A, New IntPtr(120 << 16), IntPtr.Zero)))
            Assert.Equal(1.25, renderer.ZoomFactor)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub UnreadableMedia_ShowsPlayersError_UndecodableAudio_ReportsWaveformFailure()
        Dim f As frmMain = NewMain()
        Try
            Dim shown As String = Nothing
            WhenShown(Of Form)(Sub(d)
                                   shown = CStr(Peek(d, "msgbox_text"))
                                   d.DialogResult = DialogResult.OK
                               End Sub, "MessageBoxForm")
            LoadMedia(f, TempFile(".mp3", "not audio"))
            Assert.False(f.bIsMediaPlaying)
            Assert.Equal(f.myPlayer.LastErrorString, shown)
            Assert.NotEmpty(shown)
            ' Tags and the first frame are read, but ffmpeg finds no audio after them.
            Dim mp3 As String = Audio(".mp3")
            File.WriteAllBytes(mp3, File.ReadAllBytes(mp3).Take(300).Concat(Enumerable.Repeat(CByte(&H11), 20000)).ToArray())
            LoadMedia(f, mp3)
            Assert.True(f.bIsMediaPlaying)
            WaitFor(Function() f.txtHistory.Text.Contains("Waveform generation failed: ffmpeg failed (exit code 1)"))
        Finally
            f.Close()
        End Try
    End Sub

End Class
