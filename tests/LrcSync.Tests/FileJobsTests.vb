Imports System.IO
Imports System.Drawing
Imports LrcSync

''' <summary>The main window's file side: File > New, Save, Revert, the settings dialogs and menus.</summary>
Public Class FileJobsTests
    Implements IDisposable

    ' Captions of the message boxes the code showed; each is answered at once, so an error
    ' fails the test instead of blocking it.
    Private ReadOnly Boxes As New List(Of String)
    ''' <summary>
    ''' Result handed to every message box the timer finds; tests that need a confirmation set it to
    ''' Yes before the click.
    ''' </summary>
    Private Answer As DialogResult = DialogResult.OK
    Private ReadOnly Watch As New Timer With {.Interval = 50}

    Private Sub WatchBoxes()
        AddHandler Watch.Tick, Sub()
                                   ' Message boxes are found as visible open forms by type name.
                                   ' The caption is recorded only while DialogResult is still
                                   ' None, so a box seen again on a later tick before it closes is
                                   ' not counted twice.
                                   For Each b In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType().Name = "MessageBoxForm" AndAlso x.Visible).ToList()
                                       If b.DialogResult = DialogResult.None Then Boxes.Add(b.Text)
                                       ' Setting DialogResult on a modal form closes it, which
                                       ' lets the blocked menu handler return.
                                       b.DialogResult = Answer
                                   Next
                               End Sub
        Watch.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Stops and releases the polling timer, so no handler is left running after the test.
        Watch.Dispose()
    End Sub

    ''' <summary>
    ''' kind picks which radio button to check in the New dialog. txt defaults to empty for kinds
    ''' that need no source text file.
    ''' </summary>
    Private Shared Sub FileNew(f As frmMain, kind As Func(Of frmNew, RadioButton), lrc As String, Optional txt As String = "")
        WhenShown(Of frmNew)(Sub(d)
                                 kind(d).Checked = True
                                 d.txtTxtPath.Text = txt
                                 d.txtPath.Text = lrc
                                 d.btnCreate.PerformClick()
                             End Sub)
        f.mnuFileNew.PerformClick()
    End Sub

    <Fact>
    Public Sub FileNew_MakesEachKindOrOpensAnExistingFile()
        WatchBoxes()
        Dim txt As String = TempFile(".txt", "one" & vbLf & "two")
        Dim existing As String = TempFile(".lrc", "[00:01.00]Kept" & vbLf)
        Dim f As frmMain = NewMain()
        Try
            ' LRC-from-text creates the target file and loads the text file's lines into the
            ' unsynced box.
            FileNew(f, Function(d) d.rbLrcFromTxt, txt & ".lrc", txt)
            Assert.True(File.Exists(txt & ".lrc"))
            Assert.Equal("one" & vbLf & "two", f.txtRaw.Text)
            Assert.False(f.IsEnhancedMode)

            FileNew(f, Function(d) d.rbELRC, txt & ".e.lrc")
            Assert.True(File.Exists(txt & ".e.lrc"))
            Assert.True(f.IsEnhancedMode)

            ' A plain new file is written empty, and the caption carries the file name without the
            ' unsaved "*".
            FileNew(f, Function(d) d.rbLRC, txt & ".p.lrc")
            Assert.Equal("", File.ReadAllText(txt & ".p.lrc"))
            Assert.False(f.IsEnhancedMode)
            Assert.Equal("LrcSync [" & Path.GetFileNameWithoutExtension(txt & ".p.lrc") & "]", f.Text)

            ' An existing path is opened, not overwritten.
            FileNew(f, Function(d) d.rbLRC, existing)
            Assert.Equal("[00:01.00]Kept" & vbLf, File.ReadAllText(existing))
            Assert.Equal("Kept", f.iGridLyrics.Rows(0).Cells("text").Value)
            ' No box was shown for any of the four runs, so none of them hit an error path.
            Assert.Empty(Boxes)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SaveAndRevert_PlainFileKeepsTagsOffsetAndTimes()
        Dim lrc As String = TempFile(".lrc", "[ti:Song]" & vbLf & "[ar:Singer]" & vbLf & "[offset:+500]" & vbLf & "[00:01.00]First" & vbLf & "[00:03.50]Second" & vbLf)
        WatchBoxes()
        ' The shown start is stamp minus offset, 1000 − 500 = 500, as the revert check below
        ' confirms.
        Dim f As frmMain = LoadLrc(NewMain(), lrc)
        Try
            f.iGridLyrics.Rows(0).Cells("text").Value = "Changed"
            f.mnuFileSave.PerformClick()
            Dim saved As String = File.ReadAllText(lrc)
            For Each line In {"[ti:Song]", "[ar:Singer]", "[offset:+500]", "[00:01.00]Changed", "[00:03.50]Second"}
                ' CR is stripped before comparing, so the check holds whichever line ends the
                ' writer uses.
                Assert.Contains(line & vbLf, saved.Replace(vbCr, ""))
            Next

            f.iGridLyrics.Rows(0).Cells("text").Value = "Unsaved"
            Answer = DialogResult.Yes
            ' Revert asks "Reload LRC file?", answered Yes, and reloads from disk: the saved
            ' "Changed" comes back and "Unsaved" is lost.
            f.mnuFileRevert.PerformClick()
            Assert.Equal("Changed", f.iGridLyrics.Rows(0).Cells("text").Value)
            Assert.Equal(500L, CLng(f.iGridLyrics.Rows(0).Cells("starttime").Value))
            Assert.Equal({"Reload LRC file?"}, Boxes.ToArray())
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SaveAs_EnhancedFileKeepsTagsOffsetAndWordTimes()
        Dim words As String = "[00:02.00]<00:02.00>Hello <00:02.50>world <00:03.00>"
        Dim lrc As String = TempFile(".lrc", "[ti:Enh]" & vbLf & "[offset:+500]" & vbLf & words & vbLf)
        WatchBoxes()
        Dim f As frmMain = LoadLrc(NewMain(), lrc)
        Try
            Assert.True(f.IsEnhancedMode)
            ' Setting the target and running DoSaveFile saves to a second path. The tags, offset
            ' and the whole enhanced line must come out the same as they went in.
            f.sSelectedTarget = lrc & ".copy.lrc"
            Assert.True(Run(f, "DoSaveFile"))
            Dim saved As String = File.ReadAllText(lrc & ".copy.lrc").Replace(vbCr, "")
            For Each line In {"[ti:Enh]", "[offset:+500]", words}
                Assert.Contains(line & vbLf, saved)
            Next
            Assert.Empty(Boxes)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SaveAndRevert_RefuseWithoutLosingTheEditor()
        WatchBoxes()
        Dim f As frmMain = NewMain()
        Try
            ' Reverting with nothing loaded and then with the file deleted each show a "Reload LRC
            ' file" box. The loaded line is kept both times.
            f.mnuFileRevert.PerformClick()        ' nothing saved yet
            Dim lrc As String = TempFile(".lrc", "[00:01.00]Line" & vbLf)
            LoadLrc(f, lrc)
            File.Delete(lrc)
            f.mnuFileRevert.PerformClick()        ' the file went away
            Assert.Equal("Line", f.iGridLyrics.Rows(0).Cells("text").Value)

            f.bDirtyFile = True
            ' The target lies inside a folder that does not exist, so the save fails: it returns
            ' False, the file stays dirty, and a "Save Error" box is shown.
            f.sSelectedTarget = Path.Combine(lrc & ".missing", "x.lrc")
            Assert.False(Run(f, "DoSaveFile"))
            Assert.True(f.bDirtyFile)
            Assert.Equal({"Reload LRC file", "Reload LRC file", "Save Error"}, Boxes.ToArray())
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Dialogs_OpenAndClose_AndExitClosesTheWindow()
        WatchBoxes()
        Dim f As frmMain = NewMain()
        Dim shown As String = Nothing
        WhenShown(Of frmFileOptions)(Sub(d)
                                         shown = d.Text
                                         d.btOK.PerformClick()
                                     End Sub)
        f.mnuFileOptions.PerformClick()
        f.mnuFileExit.PerformClick()
        ' Exit closes the window, and Close disposes a form shown without a modal loop.
        Assert.True(f.IsDisposed)
        Assert.NotNull(shown)
        Assert.Empty(Boxes)
    End Sub

    <Fact>
    Public Sub LanguageAndWindowMenus_AndClearHistory()
        Dim f As frmMain = NewMain()
        Try
            ' Hebrew turns the window right-to-left and English turns it back. The two menu items
            ' are checked one at a time.
            f.mnuLanguageHeb.PerformClick()
            Assert.Equal(RightToLeft.Yes, f.RightToLeft)
            f.mnuLanguageEng.PerformClick()
            Assert.Equal(RightToLeft.No, f.RightToLeft)
            Assert.True(f.mnuLanguageEng.Checked And Not f.mnuLanguageHeb.Checked)

            ' Each Window item collapses its split panel and unchecks itself; a second click
            ' restores the panel.
            f.mnuWindowUnsync.PerformClick()
            f.mnuWindowHistory.PerformClick()
            Assert.True(f.SplitContainer1.Panel1Collapsed And f.SplitContainer2.Panel1Collapsed)
            Assert.False(f.mnuWindowUnsync.Checked Or f.mnuWindowHistory.Checked)
            f.mnuWindowUnsync.PerformClick()
            f.mnuWindowHistory.PerformClick()
            Assert.False(f.SplitContainer1.Panel1Collapsed Or f.SplitContainer2.Panel1Collapsed)

            ' History text is written during startup, and ToolStripButton1 clears it.
            Assert.NotEqual("", f.txtHistory.Text)
            f.ToolStripButton1.PerformClick()
            Assert.Equal("", f.txtHistory.Text)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SecondStart_RemembersRecentFileLanguageFontsAndColours()
        Dim lrc As String = TempFile(".lrc", "[00:01.00]Hi" & vbLf)
        Dim f As frmMain = LoadLrc(NewMain(), lrc)
        Dim g As frmMain = Nothing
        Try
            f.mnuLanguageHeb.PerformClick()
            WhenShown(Of frmPreferences)(Sub(d)
                                             d.chkGridFontOverride.Checked = True
                                             ' The font is set on the dialog's private field, as a
                                             ' font picker would set it, with the override box
                                             ' checked.
                                             Poke(d, "tempGridFont", New Font("DejaVu Sans Mono", 15))
                                             d.btnOK.PerformClick()
                                         End Sub)
            f.mnuEditPreferences.PerformClick()
            Assert.Equal("DejaVu Sans Mono", f.iGridLyrics.Font.Name)
            ' The line already loaded and the column header grow to fit the larger font.
            Dim fits As Integer = f.iGridLyrics.GetPreferredRowHeight(True, True)
            ' Both the loaded row and the header must be at least as tall as the grid's preferred
            ' row height for the larger font.
            Assert.True(DirectCast(f.iGridLyrics, DataGridView).Rows(0).Height >= fits AndAlso f.iGridLyrics.Header.Height >= fits)
            WhenShown(Of frmPreviewColor)(Sub(d)
                                              d.button3.Checked = True
                                              d.colorPickBackground.Color = Color.Navy
                                              d.btOK.PerformClick()
                                          End Sub)
            Run(f, "cmdPreviewColor_Click", Nothing, EventArgs.Empty)
            f.Close()

            ' Forget what the first window left in memory.
            sRecentFiles(1) = "" : GridFontOverride = False : iPreviewColorMode = 1
            g = NewMain()
            Assert.Equal(RightToLeft.Yes, g.RightToLeft)
            Assert.Equal("DejaVu Sans Mono", g.iGridLyrics.Font.Name)
            Assert.True(g.iGridLyrics.Header.Height >= fits)
            Assert.Equal(Color.Navy.ToArgb(), g.pnlLyricPreview.BackColor.ToArgb())
            Dim listed As New List(Of Object)
            WhenShown(Of frmExplore)(Sub(d)
                                         ' The Open dialog lists recent files; the file loaded in
                                         ' the first window must come first.
                                         listed.AddRange(d.iGridFiles.Rows.Cast(Of TenTec.Windows.iGridLib.iGRow).Select(Function(r) r.Cells("Path").Value))
                                         d.Close()
                                     End Sub)
            g.mnuFileOpen.PerformClick()
            Assert.Equal(lrc, listed.First())
        Finally
            If Not f.IsDisposed Then f.Close()
            If g IsNot Nothing Then g.Close()
            ' Writes back English, no font override and colour mode 1 with a black custom
            ' background, so later tests start from the same settings whatever happened above.
            objRecentFilesIni.WriteString("Settings", "Language", "ENG") : objRecentFilesIni.Flush()
            GridFontOverride = False : SaveFileOptions()
            iPreviewColorMode = 1 : sPreviewColorCustomBackground = "Black" : SavePreviewColors()
        End Try
    End Sub

End Class
