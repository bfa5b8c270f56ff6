Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Controls "

    ''' <summary>
    ''' Startup order matters: settings are read first, then the shared collections that the
    ''' word-timing and preview code rely on, then the player and grids, and last the flags that
    ''' copy the designer state of the checkboxes and split panels.
    ''' </summary>
    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The recent-files ini makes the config folder, so it comes before the other settings.
        PrepareRecentFiles()
        PreparePreviewColors()
        PrepareFileOptions()
        ' "ENG" is passed as the fallback when the Settings section has no Language entry.
        sDisplayLanguage = objRecentFilesIni.GetString("Settings", "Language", "ENG")
        DoFormatLanguage()

        ' These collections are created here, before any grid or player event can fire, because
        ' handlers such as the word-grid edits and preview read them directly.
        myTimeline = New lrcTimeline
        MetaToolTip = New ToolTip
        _WordTimestamps = New Dictionary(Of Integer, List(Of WordTimestamp))
        _ExtraHeaderLines = New List(Of String)
        _EnhancedPreviewStates = New List(Of KeyValuePair(Of Integer, String))
        _LyricsCatalog = New SubtitleCatalog

        ' The player comes before PrepMediaSpeed, whose speed change is handed to it.
        myPlayer = New ABX.VideoPlayer.Player()
        ' The slider is bound to this player instance and the trackProgress control.
        _positionSlider = New PositionSlider(myPlayer, trackProgress, True)
        AddHandler myPlayer.Events.MediaPositionChanged, AddressOf Player_PositionChanged
        AddHandler myPlayer.Events.MediaEnded, Sub() DoPlayerEnded()
        _waveformGenerator = New WaveformGenerator
        _waveformRenderer = New WaveformRenderer
        WaveformGenerator.CleanupOldCache()

        ' The grid and both menu items must exist before PrepareWordGrid, which docks the grid and
        ' adds the items to cmWords.
        iGridWords = New TenTec.Windows.iGridLib.iGrid
        cmWords = New ContextMenuStrip
        mnuWordAdd = New ToolStripMenuItem("Add word")
        mnuWordDelete = New ToolStripMenuItem("Delete word")
        PrepareWordGrid()

        ctxRaw = New ContextMenuStrip
        mnuRawPaste = New ToolStripMenuItem("Paste")
        mnuRawPastePlain = New ToolStripMenuItem("Paste as plain text")
        mnuRawClear = New ToolStripMenuItem("Clear")
        ctxRaw.Items.AddRange(New ToolStripItem() {mnuRawPaste, mnuRawPastePlain, mnuRawClear})
        txtRaw.ContextMenuStrip = ctxRaw

        DoPrepLinesGrid()
        DoPrepLyricsGrid()
        PrepMediaSpeed()
        ApplyFonts()
        SetPreviewColors()
        DoReadyMedia()

        ' These flags are read from the controls after they are prepared, so they start in step
        ' with what the form shows.
        bAutoSync = chkAutoSync.Checked
        bAutoPreview = chkAutoPreview.Checked
        bWindowSync = Not SplitContainer1.Panel1Collapsed
        bWindowHistory = Not SplitContainer2.Panel1Collapsed
        UpdateWindowMenu()

        LoadSearchPlugins()
    End Sub

    Private Sub frmMain_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' The waveform generator is shut down when the form closes.
        _waveformGenerator.Shutdown()
    End Sub

    ' The player reports its position in ticks from the start of the file.
    Private Sub Player_PositionChanged(sender As Object, e As ABX.VideoPlayer.PositionEventArgs)
        ' One millisecond is 10,000 ticks, so 25,000,000 ticks gives 2500 ms; the renderer is
        ' moved only once it reports IsInitialized.
        iMediaCurrentMs = CLng(TimeSpan.FromTicks(e.FromBegin).TotalMilliseconds)
        If _waveformRenderer.IsInitialized Then _waveformRenderer.UpdatePosition(iMediaCurrentMs)
    End Sub

    Private Sub mnuFileNew_Click(sender As Object, e As EventArgs) Handles mnuFileNew.Click
        DoNewFile()
    End Sub

    Private Sub mnuFileOpen_Click(sender As Object, e As EventArgs) Handles mnuFileOpen.Click
        Using frm As New frmExplore
            If frm.ShowDialog(Me) = DialogResult.OK Then
                ' The editor loads before the media search, and the search result in
                ' sSelectedMediaTarget decides between loading the media, then stopping it, and
                ' blanking the player.
                sSelectedTarget = frm.sSelectedTarget
                sSelectedFile = IO.Path.GetFileNameWithoutExtension(sSelectedTarget)
                DoLoadEditor()
                DoMediaSearch()
                If sSelectedMediaTarget <> "" Then
                    DoMediaLoad()
                    DoMediaStop()
                Else
                    DoMediaBlank()
                End If
            End If
        End Using
    End Sub

    Private Sub mnuFileExit_Click(sender As Object, e As EventArgs) Handles mnuFileExit.Click
        Me.Close()
    End Sub

    Private Sub mnuEditPreferences_Click(sender As Object, e As EventArgs) Handles mnuEditPreferences.Click
        Using frm As New frmPreferences
            If frm.ShowDialog(Me) = DialogResult.OK Then
                ' Fonts are reapplied and options saved only when the dialog returns OK; Cancel
                ' leaves both unchanged.
                ApplyFonts()
                SaveFileOptions()
            End If
        End Using
    End Sub

    Private Sub mnuHelpAbout_Click(sender As Object, e As EventArgs) Handles mnuHelpAbout.Click
        Using frm As New frmAbout
            frm.ShowDialog(Me)
        End Using
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        txtHistory.Clear()
    End Sub

#End Region

End Class
