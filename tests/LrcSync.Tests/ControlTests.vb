Imports System.IO
Imports System.Drawing
Imports LrcSync
Imports TenTec.Windows.iGridLib

''' <summary>The grids, tabs, buttons, colour pickers and preview label as the main window uses them.</summary>
Public Class ControlTests

    Private Const Enhanced As String = "[ti:Song]" & vbLf &
        "[00:01.00]<00:01.00>Hello <00:01.50>bright <00:02.00>world" & vbLf &
        "[00:03.00]<00:03.00>Second <00:03.60>line <00:04.00>here" & vbLf &
        "[00:05.00]Third plain line" & vbLf

    Private Shared Function Load(text As String) As frmMain
        Dim f As frmMain = NewMain()
        f.sSelectedTarget = TempFile(".lrc", text)
        f.sSelectedFile = Path.GetFileNameWithoutExtension(f.sSelectedTarget)
        Run(f, "DoLoadEditor")
        Return f
    End Function

    Private Shared Function Words(f As frmMain) As iGrid
        Return DirectCast(Peek(f, "iGridWords"), iGrid)
    End Function

    Private Shared Function Column(g As iGrid, key As String) As String
        Return String.Join(" ", Enumerable.Range(0, g.Rows.Count).Select(Function(i) g.Cells(i, key).Text))
    End Function

    ' Types text into a cell's editor and commits it, as typing then Enter does.
    Private Shared Sub Edit(g As iGrid, row As Integer, key As String, text As String)
        g.SetCurCell(row, g.Cols(key).Index)
        Assert.True(g.BeginEdit(True))
        g.EditingControl.Text = text
        g.EndEdit()
    End Sub

    Private Shared Sub HeaderClick(g As iGrid, key As String)
        Run(g, "OnColumnHeaderMouseClick", New DataGridViewCellMouseEventArgs(g.Cols(key).Index, -1, 5, 5, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)))
    End Sub

    Private Shared Function Snap(c As Control) As Bitmap
        Dim b As New Bitmap(c.Width, c.Height)
        c.DrawToBitmap(b, New Rectangle(0, 0, c.Width, c.Height))
        Return b
    End Function

    <Fact>
    Public Sub SelectingLyricLine_ShowsItsTextTimesAndWords()
        Dim f As frmMain = Load(Enhanced)
        f.iGridLyrics.SetCurRow(1)
        Assert.Equal("Second line here", f.txtInput.Text)
        Assert.Equal("00:03.00 00:05.00", f.txtTimeStart.Text & " " & f.txtTimeEnd.Text)
        Assert.Equal(" Second line here", Column(Words(f), "Word"))
        Assert.Equal("00:03.00 00:03.00 00:03.60 00:04.00", Column(Words(f), "WordStart"))
        f.Close()
    End Sub

    <Fact>
    Public Sub WordGridTimeEdit_RefusesBadTimeAndAppliesGoodOne()
        Dim f As frmMain = Load(Enhanced)
        f.iGridLyrics.SetCurRow(0)
        Edit(Words(f), 2, "WordStart", "zz:99")
        Assert.Equal("00:01.50", Words(f).Cells(2, "WordStart").Text)
        Edit(Words(f), 2, "WordStart", "00:01.70")
        Assert.Equal("00:01.70", Words(f).Cells(2, "WordStart").Text)
        Dim timed = DirectCast(Peek(f, "_WordTimestamps"), Dictionary(Of Integer, List(Of WordTimestamp)))
        Assert.Equal(1700L, CLng(timed(0)(1).StartTimeMs))
        f.Close()
    End Sub

    <Fact>
    Public Sub HeaderClick_SortsWordGridButNotLyricGrid()
        Dim f As frmMain = Load(Enhanced)
        f.iGridLyrics.SetCurRow(0)
        HeaderClick(f.iGridLyrics, "Text")
        HeaderClick(f.iGridLyrics, "Text")
        Assert.Equal("Hello bright world", f.iGridLyrics.Cells(0, "Text").Text)
        HeaderClick(Words(f), "Word")
        Assert.Equal(" bright Hello world", Column(Words(f), "Word"))
        f.Close()
    End Sub

    <Fact>
    Public Sub MetaOffsetRow_EllipsisAndDoubleClickOpenOffsetDialog()
        Dim f As frmMain = Load(Enhanced)
        Dim opened As Integer
        WhenShown(Of frmMetaProperties)(
            Sub(m)
                Dim g As iGrid = m.iGridMeta
                Dim answer As Action(Of frmOffset) = Sub(o)
                                                         opened += 1
                                                         o.Close()
                                                     End Sub
                WhenShown(answer)
                Run(g, "OnCellMouseClick", New DataGridViewCellMouseEventArgs(1, 6, g.Columns(1).Width - 5, 5, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)))
                WhenShown(answer)
                Run(g, "OnCellDoubleClick", New DataGridViewCellEventArgs(1, 6))
                m.Close()
            End Sub)
        f.ultraTabs4.SelectedTab = f.ultraTabs4.Tabs(1)
        f.btnEditProperties.PerformClick()
        f.Close()
        Assert.Equal(2, opened)
    End Sub

    <Fact>
    Public Sub Tabs_SwitchPages()
        Dim f As frmMain = NewMain()
        f.txtRaw.Text = "one" & vbCrLf & "two"
        f.btConvertRaw.PerformClick()
        Assert.True(f.UltraTabPageControl4.Visible)
        Assert.False(f.UltraTabPageControl3.Visible)
        ' A click on the second tab of the editor's strip, just past the first tab's text.
        Dim x As Integer = TextRenderer.MeasureText(f.ultraTabs4.Tabs(0).Text, f.ultraTabs4.Font).Width + 30
        Run(f.ultraTabs4, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, x, 8, 0))
        Assert.True(f.UltraTabPageControl6.Visible)
        Assert.False(f.UltraTabPageControl5.Visible)
        f.Close()
    End Sub

    <Fact>
    Public Sub MediaButtons_ShowStoppedAndPausedStates()
        Dim f As frmMain = NewMain()
        f.btMediaStop.PerformClick()
        Assert.False(f.btMediaNext.Enabled Or f.btMediaBack.Enabled Or f.btMediaRestart.Enabled)
        Assert.Same(f.btPlayHot.Appearance.Image, f.btMediaPlay.Appearance.Image)
        Poke(f, "bIsMediaPlaying", True)
        f.btMediaPause.PerformClick()
        Assert.Same(f.btPauseHot.HotTrackAppearance.Image, f.btMediaPause.Appearance.Image)
        f.btMediaPause.PerformClick()
        Assert.Same(f.btPauseHot.Appearance.Image, f.btMediaPause.Appearance.Image)
        f.Close()
    End Sub

    <Fact>
    Public Sub PreviewColorDialog_PickedCustomColoursShowInPreview()
        Dim ini As String = sConfigPath & "\Colors.ini"
        Dim saved As String = If(File.Exists(ini), File.ReadAllText(ini), Nothing)
        Dim navy As Color = Color.FromArgb(30, 60, 120)
        Dim f As frmMain = NewMain()
        Try
            WhenShown(Of frmPreviewColor)(
                Sub(d)
                    WhenShown(Of Form)(Sub(b)
                                           DirectCast(Peek(b, "owner"), ColorDialog).Color = navy
                                           b.DialogResult = DialogResult.OK
                                       End Sub, "DialogForm")
                    Run(d.colorPickBackground, "OnClick", EventArgs.Empty)
                    d.btOK.PerformClick()
                End Sub)
            f.cmdPreviewColor.PerformClick()
            Assert.Equal(navy.ToArgb(), f.pnlLyricPreview.BackColor.ToArgb())
        Finally
            f.Close()
            If saved Is Nothing Then File.Delete(ini) Else File.WriteAllText(ini, saved)
            PreparePreviewColors()
        End Try
    End Sub

    <Fact>
    Public Sub LyricPreview_ShowsColouredSpanAndLineBreak()
        Dim f As frmMain = Load("[00:01.00]one" & vbLf)
        f.iGridLyrics.SetCurRow(0)
        f.txtInput.Text = "Plain <span style=""color:#FF0000"">two</span><br>next"
        f.cmdApply.PerformClick()
        Using b As Bitmap = Snap(f.ultraLyricPreview)
            Dim back As Color = b.GetPixel(0, 0)
            Dim red As Integer = 0, bands As Integer = 0, inked As Boolean = False
            For y As Integer = 0 To b.Height - 1
                Dim rowInk As Boolean = False
                For x As Integer = 0 To b.Width - 1
                    Dim p As Color = b.GetPixel(x, y)
                    If p <> back Then rowInk = True
                    If p.R > 200 AndAlso p.G < 80 AndAlso p.B < 80 Then red += 1
                Next
                If rowInk AndAlso Not inked Then bands += 1
                inked = rowInk
            Next
            Assert.True(red > 10)
            Assert.Equal(2, bands)
        End Using
        f.Close()
    End Sub

    <Fact>
    Public Sub EnhancedPreview_ColoursWordsUpToPosition()
        Dim f As frmMain = Load(Enhanced)
        f.iGridLyrics.SetCurRow(0)
        f.iMediaCurrentMs = 1600
        f.cmdApply.PerformClick()
        Dim shown As String = CStr(f.ultraLyricPreview.Value)
        Assert.Equal(2, shown.Split({"<span "}, StringSplitOptions.None).Length - 1)
        Assert.EndsWith("bright</span> world", shown)
        f.Close()
    End Sub

End Class
