Imports System.IO
Imports System.Drawing
Imports LrcSync
Imports TenTec.Windows.iGridLib

''' <summary>The grids, tabs and colour pickers as the main window uses them.</summary>
Public Class ControlTests

    ''' <summary>
    ''' A title tag, two lines with per-word timestamps and one plain line, so the word grid has
    ''' words for row 0 of the lyric grid.
    ''' </summary>
    Private Const Enhanced As String = "[ti:Song]" & vbLf &
        "[00:01.00]<00:01.00>Hello <00:01.50>bright <00:02.00>world" & vbLf &
        "[00:03.00]<00:03.00>Second <00:03.60>line <00:04.00>here" & vbLf &
        "[00:05.00]Third plain line" & vbLf

    Private Shared Function Words(f As frmMain) As iGrid
        Return DirectCast(Peek(f, "iGridWords"), iGrid)
    End Function

    ''' <summary>
    ''' Joins the text of one column over every row with single spaces, so an assertion can check
    ''' the whole column order in one string.
    ''' </summary>
    Private Shared Function Column(g As iGrid, key As String) As String
        Return String.Join(" ", Enumerable.Range(0, g.Rows.Count).Select(Function(i) g.Cells(i, key).Text))
    End Function

    ''' <summary>
    ''' A row index of -1 in the event arguments marks a header cell, and the point 5,5 falls inside
    ''' that header.
    ''' </summary>
    Private Shared Sub HeaderClick(g As iGrid, key As String)
        Run(g, "OnColumnHeaderMouseClick", New DataGridViewCellMouseEventArgs(g.Cols(key).Index, -1, 5, 5, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)))
    End Sub

    <Fact>
    Public Sub HeaderClick_SortsWordGridButNotLyricGrid()
        Dim f As frmMain = Opened(Enhanced)
        ' Row 0 is selected so the word grid holds the words of "Hello bright world".
        f.iGridLyrics.SetCurRow(0)
        HeaderClick(f.iGridLyrics, "Text")
        HeaderClick(f.iGridLyrics, "Text")
        ' Two header clicks would sort in both directions, so row 0 still holding the first line
        ' shows the lyric grid ignored both clicks.
        Assert.Equal("Hello bright world", f.iGridLyrics.Cells(0, "Text").Text)
        HeaderClick(Words(f), "Word")
        Assert.Equal(" bright Hello world", Column(Words(f), "Word"))
        f.Close()
    End Sub

    <Fact>
    Public Sub MetaOffsetRow_EllipsisAndDoubleClickOpenOffsetDialog()
        Dim f As frmMain = Ui.Opened(Enhanced)
        Dim opened As Integer
        ' The handlers run only once the dialogs appear, and the dialog is opened by the button
        ' click further down.
        WhenShown(Of frmMetaProperties)(
            Sub(m)
                Dim g As iGrid = m.iGridMeta
                Dim answer As Action(Of frmOffset) = Sub(o)
                                                         opened += 1
                                                         o.Close()
                                                     End Sub
                ' A handler is registered before each of the two actions, so each opening of the
                ' offset dialog is counted and closed.
                WhenShown(answer)
                ' The click lands 5 pixels inside the right edge of column 1 on row 6, where the
                ' ellipsis sits.
                Run(g, "OnCellMouseClick", New DataGridViewCellMouseEventArgs(1, 6, g.Columns(1).Width - 5, 5, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)))
                WhenShown(answer)
                Run(g, "OnCellDoubleClick", New DataGridViewCellEventArgs(1, 6))
                m.Close()
            End Sub)
        ' The Edit Properties button is clicked with the second tab selected.
        f.ultraTabs4.SelectedTab = f.ultraTabs4.Tabs(1)
        f.btnEditProperties.PerformClick()
        f.Close()
        ' Two counts mean the ellipsis click and the double-click each opened the dialog.
        Assert.Equal(2, opened)
    End Sub

    <Fact>
    Public Sub Tabs_SwitchPages()
        Dim f As frmMain = NewMain()
        f.txtRaw.Text = "one" & vbCrLf & "two"
        ' Converting raw text moves the editor from page 3 to page 4.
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
    Public Sub PreviewColorDialog_PickedCustomColoursShowInPreview()
        ' The current file contents are kept so the finally block can restore them, or delete the
        ' file if it did not exist.
        Dim ini As String = sConfigPath & "\Colors.ini"
        Dim saved As String = If(File.Exists(ini), File.ReadAllText(ini), Nothing)
        Dim navy As Color = Color.FromArgb(30, 60, 120)
        Dim f As frmMain = NewMain()
        Dim sample As Size
        Try
            WhenShown(Of frmPreviewColor)(
                Sub(d)
                    sample = d.pnlDark.Size
                    AnswerCommonDialog(Of ColorDialog)(Sub(c) c.Color = navy)
                    Run(d.colorPickBackground, "OnClick", EventArgs.Empty)
                    d.btOK.PerformClick()
                End Sub)
            f.cmdPreviewColor.PerformClick()
            ' The mode samples show at (at least) their designed size.
            Assert.True(sample.Width >= 155 AndAlso sample.Height >= 41)
            ' Comparing ToArgb values ignores the Color name and checks only the colour
            ' components.
            Assert.Equal(navy.ToArgb(), f.pnlLyricPreview.BackColor.ToArgb())
        Finally
            f.Close()
            If saved Is Nothing Then File.Delete(ini) Else File.WriteAllText(ini, saved)
            PreparePreviewColors()
        End Try
    End Sub

End Class
