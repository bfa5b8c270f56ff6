Imports System.Diagnostics
Imports System.Net
Imports System.Net.Sockets
Imports LrcSync

''' <summary>The lrclib.net stand-in server on a free loopback port, named by LRCLIB_BASE_URL for the tests.</summary>
Public Class LrcLibServer
    Implements IDisposable

    ''' <summary>
    ''' Loopback address with the port found below; the constructor also puts it in LRCLIB_BASE_URL,
    ''' which one search test swaps for a while and then sets back to this value.
    ''' </summary>
    Public ReadOnly BaseUrl As String
    Private ReadOnly _Server As Process

    Public Sub New()
        ' Port 0 lets the system pick a free port; the listener is stopped at once so that the
        ' server process can bind that same port.
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        ' The port is the server's only argument, and standard output is redirected so that the
        ' constructor can block on the server's first line.
        _Server = Process.Start(New ProcessStartInfo("mono", """" & RepoPath("stubs/LrcLibServer/bin/Debug/net48/LrcLibServer.exe") & """ " & port) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' If the process exits without writing a line, ReadLine returns Nothing and the
        ' constructor carries on.
        _Server.StandardOutput.ReadLine() ' "LrcLib stand-in server on ..." once it listens
        BaseUrl = "http://127.0.0.1:" & port
        ' The variable is set for the whole test process, so every test of the class, and any code
        ' it starts in this process, sees this address.
        Environment.SetEnvironmentVariable("LRCLIB_BASE_URL", BaseUrl)
    End Sub

    ''' <summary>
    ''' xUnit disposes the fixture after the class's last test, which ends the server;
    ''' LRCLIB_BASE_URL keeps the old address.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        _Server.Kill()
        _Server.Dispose()
    End Sub

End Class

''' <summary>
''' Through IClassFixture, xUnit builds one LrcLibServer, passes it to each test's constructor and
''' disposes it after the last test of the class.
''' </summary>
Public Class SearchAndLinkTests
    Implements IClassFixture(Of LrcLibServer)

    Private ReadOnly _Server As LrcLibServer

    Public Sub New(server As LrcLibServer)
        _Server = server
    End Sub

    ''' <summary>
    ''' Finds the menu entry by its shown text; First throws if none matches. CloseMain reads the
    ''' dialog from this item's Tag.
    ''' </summary>
    Private Shared Function SearchItem(f As frmMain) As ToolStripItem
        Return f.ToolStripMenuItem1.DropDownItems.Cast(Of ToolStripItem)().First(Function(i) i.Text = "Search LrcLib.Net")
    End Function

    ''' <summary>Closes the main window and disposes its search dialog, which would otherwise be finalized at unload and fail there.</summary>
    Private Shared Sub CloseMain(f As frmMain)
        ' The dialog is read from the Tag before the window closes, so it can still be disposed
        ' once the window is gone.
        Dim dialog As Form = CType(SearchItem(f).Tag, Form)
        f.Close()
        dialog.Dispose()
    End Sub

    ''' <summary>Clicks Search (or presses Enter in the Title box) and pumps until the answer is shown.</summary>
    Private Shared Sub Search(d As Form, Optional viaEnter As Boolean = False)
        ' The Enter path calls the Title box's KeyDown handler directly, with that box as sender.
        If viaEnter Then Run(d, "txtTitle_KeyDown", Peek(d, "txtTitle"), New KeyEventArgs(Keys.Enter)) Else Peek(d, "btnSearch").PerformClick()
        ' Search stays disabled while a request runs, so messages are pumped until it is enabled
        ' again or 15 s pass; a timeout asserts nothing here, and the test fails on what it reads
        ' next.
        Dim until As Date = Now.AddSeconds(15)
        While Not Peek(d, "btnSearch").Enabled AndAlso Now < until
            Application.DoEvents()
        End While
    End Sub

    <Fact>
    Public Sub OnlineSearch_OpensWithAudioTags_ListsPreviewsAndAppliesSyncedLyrics()
        ' A one-second tone with title, artist and album tags, from which the search dialog fills
        ' its three boxes.
        Dim audio As String = Path.Combine(Path.GetTempPath(), "lrcsync-" & Guid.NewGuid().ToString("N") & ".mp3")
        Process.Start(New ProcessStartInfo("ffmpeg", "-loglevel error -f lavfi -i sine=duration=1 -metadata title=""Paper Lanterns"" -metadata artist=""The Quiet Harbors"" -metadata album=""Night Ferry"" " & audio) With {.UseShellExecute = False}).WaitForExit()
        Dim f As frmMain = NewMain()
        ' Only the target is set and the media is not loaded; the dialog reads the tags from this
        ' path.
        f.sSelectedMediaTarget = audio
        Dim boxes As String = Nothing, status As String = Nothing, typeColour As Drawing.Color, preview As String = Nothing
        ' Runs while the dialog is open; it stores what it reads in locals that are asserted after
        ' the click below returns, and Apply closes the dialog.
        WhenShown(Of Form)(Sub(d)
                               boxes = Peek(d, "txtTitle").Text & "|" & Peek(d, "txtArtist").Text & "|" & Peek(d, "txtAlbum").Text
                               Search(d)
                               status = Peek(d, "lblStatus").Text
                               typeColour = Peek(d, "dgvResults").Rows(0).Cells("colType").Style.ForeColor
                               preview = Peek(d, "txtLyricsPreview").Text
                               Peek(d, "btnApply").PerformClick()
                           End Sub, "frmSearch")
        SearchItem(f).PerformClick()
        File.Delete(audio)

        Assert.Equal("Paper Lanterns|The Quiet Harbors|Night Ferry", boxes)
        Assert.Equal("1 result(s) found. Select a row to preview.", status)
        Assert.Equal(Drawing.Color.FromArgb(63, 185, 80), typeColour)
        Assert.StartsWith("[00:12.40] We lit the paper lanterns", preview)
        Assert.Equal(8, f.iGridLyrics.Rows.Count)
        Assert.Equal("We lit the paper lanterns", f.iGridLyrics.Rows(0).Cells("text").Value)
        Assert.Equal("The Quiet Harbors", f.myTimeline.Artist)
        CloseMain(f)
    End Sub

    <Fact>
    Public Sub OnlineSearch_AsksBeforeReplacingLines_PlainGoesToUnsyncedBox_InstrumentalToItsMarker()
        Dim f As frmMain = NewMain()
        ' Puts one line in the grid first, so that applying a synced result has a line to replace
        ' and asks about it.
        Run(f, "LoadSyncedLyricsFromString", "[00:01.00] kept line" & vbCrLf, False)
        ' Each call sets up new one-shot answers and opens the dialog. The message-box answer is
        ' set up after the search and before the double-click on the first row, which applies it.
        ' None sets up no answer, for a result that asks nothing.
        Dim apply = Sub(title As String, answer As DialogResult)
                        WhenShown(Of Form)(Sub(d)
                                               Peek(d, "txtTitle").Text = title
                                               Peek(d, "txtArtist").Text = ""
                                               Peek(d, "txtAlbum").Text = ""
                                               Search(d, viaEnter:=True)
                                               If answer <> DialogResult.None Then AnswerMessageBox(answer)
                                               Run(d, "dgvResults_CellDoubleClick", Peek(d, "dgvResults"), New DataGridViewCellEventArgs(0, 0))
                                           End Sub, "frmSearch")
                        SearchItem(f).PerformClick()
                    End Sub
        ' No keeps the line; Yes then lets the instrumental result clear the grid and mark the
        ' tab; the plain result lands in the raw box with no question.
        apply("Interlude", DialogResult.No)
        Assert.Equal("kept line", f.iGridLyrics.Rows(0).Cells("text").Value)
        apply("Interlude", DialogResult.Yes)
        Assert.Equal(0, f.iGridLyrics.Rows.Count)
        Assert.Equal("Instrumental - LRC", f.ultraTabs4.Tabs(0).Text)
        apply("Slow River", DialogResult.None)
        Assert.StartsWith("Slow river, take your time", f.txtRaw.Text)
        CloseMain(f)
    End Sub

    <Fact>
    Public Sub OnlineSearch_WarnsWithEmptyBoxes_AndShowsTheServersError()
        Dim f As frmMain = NewMain()
        Dim boxes As New List(Of String), status As String = Nothing
        ' Records each message box's title and closes it. It is set up again before each search,
        ' because WhenShown handles one form and then stops.
        Dim note As Action(Of Form) = Sub(m)
                                          boxes.Add(m.Text)
                                          m.Close()
                                      End Sub
        WhenShown(Of Form)(Sub(d)
                               WhenShown(note, "MessageBoxForm")
                               ' No media target is set, so the boxes start empty and the search
                               ' gives the "Search" warning.
                               Search(d)
                               Peek(d, "txtArtist").Text = "Anna"
                               ' The server answers this path with 404, which gives the error box
                               ' and the status line; the address is set back before anything else
                               ' runs.
                               Environment.SetEnvironmentVariable("LRCLIB_BASE_URL", _Server.BaseUrl & "/nothing-here")
                               WhenShown(note, "MessageBoxForm")
                               Search(d)
                               Environment.SetEnvironmentVariable("LRCLIB_BASE_URL", _Server.BaseUrl)
                               status = Peek(d, "lblStatus").Text
                               d.Close()
                           End Sub, "frmSearch")
        SearchItem(f).PerformClick()
        CloseMain(f)

        Assert.Equal({"Search", "LrcLib Error"}, boxes)
        Assert.Equal("Error: " & _Server.BaseUrl & "/nothing-here answered HTTP 404 Not Found.", status)
    End Sub

    <Fact>
    Public Sub Links_HandTheirOwnAddressToTheBrowser()
        Dim log As String = HostLog()
        Dim errors As Integer = 0, watching As Boolean = True
        ' Any message box counts as an error while watching is on; it is turned off before the
        ' asserts.
        WhenShown(Of Form)(Sub(m)
                               If Not watching Then Return
                               errors += 1
                               m.Close()
                           End Sub, "MessageBoxForm")
        Dim f As frmMain = NewMain()
        Dim click = Sub(opener As ToolStripItem, dialog As String, link As String)
                        WhenShown(Of Form)(Sub(d)
                                               Dim l = Peek(d, link)
                                               ' A LinkLabel gets its first link. The rich text box
                                               ' is handed the address itself in
                                               ' LinkClickedEventArgs, and that address must then
                                               ' show up in the log.
                                               Run(d, link & "_LinkClicked", l, If(TypeOf l Is LinkLabel, New LinkLabelLinkClickedEventArgs(l.Links(0)), New LinkClickedEventArgs("https://ffmpeg.org")))
                                               d.Close()
                                           End Sub, dialog)
                        opener.PerformClick()
                    End Sub
        click(f.mnuHelpAbout, "frmAbout", "txtAbout")
        click(f.mnuOnlineGenerate, "frmOnlineGenerate", "lnkQuickLrc")
        click(f.mnuOnlineSubtitle, "frmOnlineSubtitle", "lnkNikse")
        click(SearchItem(f), "frmSearch", "lnkWebInterface")
        CloseMain(f)
        ' Waits for one line for each of the four links; their order is not fixed, so the log is
        ' sorted before it is compared.
        Dim opened As String() = LogLines(log, 4)

        watching = False
        Assert.Equal({"https://ffmpeg.org", "https://lrclib.net/", "https://www.nikse.dk", "https://www.quicklrc.com"}, opened.OrderBy(Function(x) x))
        Assert.Equal(0, errors)
    End Sub

End Class
