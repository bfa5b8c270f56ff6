Imports System.Text

''' <summary>
''' Interactive search dialog for lrclib.net.
''' Presents a resizable dialog with a search form, a results grid on the left, and a
''' reference-only preview (metadata summary + lyrics text) on the right.
'''
'''   * The search runs on a background thread via <see cref="Task.Run"/> and is awaited,
'''     so the UI never blocks while <see cref="LrcLibClient.Search"/> is running.
'''   * All errors are caught at the handler boundary and surfaced through a MessageBox
'''     plus a status-line message rather than escaping the event loop.
''' </summary>
Partial Public Class frmSearch
    Implements LrcSync.ILrcSearchPlugin

#Region "Private Fields"

    Private _MediaFilePath As String = ""
    Private _ContextTitle As String = ""
    Private _ContextArtist As String = ""
    Private _ContextAlbum As String = ""

    Private _SelectedSyncedLyrics As String = ""
    Private _SelectedPlainLyrics As String = ""
    Private _SelectedTrackTitle As String = ""
    Private _SelectedTrackArtist As String = ""
    Private _SelectedTrackAlbum As String = ""

    Private _SearchResults As List(Of LrcLibSearchResult)

    ' Async-cancellation guards. _SearchGen is incremented for every new search; the
    ' awaited search compares its captured value before touching UI. _Closed is set
    ' in FormClosing so late-completing searches never touch a closed form.
    Private _SearchGen As Integer = 0
    Private _Closed As Boolean = False

#End Region

#Region "ILrcSearchPlugin"

    ReadOnly Property MenuText() As String Implements LrcSync.ILrcSearchPlugin.MenuText
        Get
            Return "Search LrcLib.Net"
        End Get
    End Property

    ReadOnly Property Priority() As Integer Implements LrcSync.ILrcSearchPlugin.Priority
        Get
            Return 50
        End Get
    End Property

    ''' <summary>
    ''' Pre-populate the search boxes from the currently loaded track (or reset them to empty
    ''' when the host has no file open). Call before ShowSearchDialog.
    ''' </summary>
    Public Sub SetContext(ByVal mediaFilePath As String, ByVal title As String, ByVal artist As String, ByVal album As String) Implements LrcSync.ILrcSearchPlugin.SetContext
        ' Nulls become empty strings here, so the text boxes and later reads never see Nothing.
        _MediaFilePath = If(mediaFilePath, "")
        _ContextTitle = If(title, "")
        _ContextArtist = If(artist, "")
        _ContextAlbum = If(album, "")
    End Sub

    ''' <summary>
    ''' Show the search dialog. Reset Closed flag and clear stale state from a prior open.
    ''' </summary>
    Public Function ShowSearchDialog(ByVal owner As IWin32Window) As DialogResult Implements LrcSync.ILrcSearchPlugin.ShowSearchDialog
        _Closed = False
        ' Bumping the generation on every open makes any search still running from an earlier open
        ' of this same form instance fail IsCurrent, so its results never reach the refreshed
        ' dialog.
        _SearchGen += 1
        btnSearch.Enabled = True
        Me.Cursor = Cursors.Default
        txtTitle.Text = _ContextTitle
        txtArtist.Text = _ContextArtist
        txtAlbum.Text = _ContextAlbum
        dgvResults.Rows.Clear()
        If _SearchResults IsNot Nothing Then _SearchResults.Clear()
        lblStatus.Text = ""
        btnApply.Enabled = False
        DoBlankPreview()

        Return Me.ShowDialog(owner)
    End Function

    Public ReadOnly Property SelectedSyncedLyrics() As String Implements LrcSync.ILrcSearchPlugin.SelectedSyncedLyrics
        Get
            Return _SelectedSyncedLyrics
        End Get
    End Property

    Public ReadOnly Property SelectedPlainLyrics() As String Implements LrcSync.ILrcSearchPlugin.SelectedPlainLyrics
        Get
            Return _SelectedPlainLyrics
        End Get
    End Property

    Public ReadOnly Property SelectedTrackTitle() As String Implements LrcSync.ILrcSearchPlugin.SelectedTrackTitle
        Get
            Return _SelectedTrackTitle
        End Get
    End Property
    Public ReadOnly Property SelectedTrackArtist() As String Implements LrcSync.ILrcSearchPlugin.SelectedTrackArtist
        Get
            Return _SelectedTrackArtist
        End Get
    End Property
    Public ReadOnly Property SelectedTrackAlbum() As String Implements LrcSync.ILrcSearchPlugin.SelectedTrackAlbum
        Get
            Return _SelectedTrackAlbum
        End Get
    End Property

#End Region

#Region "Form Event Handlers"

    ''' <summary>
    ''' Load runs only on the first show of this instance, so the DPI scaling below is applied once
    ''' and is not compounded on reopen.
    ''' </summary>
    Private Sub frmSearch_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Start with an empty preview (header "Preview", blank text boxes).
        DoBlankPreview()

        ' Apply any context that was set before the dialog opened (first-open case).
        If Not String.IsNullOrEmpty(_ContextTitle) Then txtTitle.Text = _ContextTitle
        If Not String.IsNullOrEmpty(_ContextArtist) Then txtArtist.Text = _ContextArtist
        If Not String.IsNullOrEmpty(_ContextAlbum) Then txtAlbum.Text = _ContextAlbum

        ' Scaling only grows sizes. At 144 DPI the factor is 1.5, so the 54-pixel panels become 81
        ' and a 200-wide column becomes 300. At 96 DPI nothing changes.
        Dim factor As Single = GetDpiScaleFactor(Me)
        If factor > 1.0F Then
            pnlSearch.Height = CInt(54 * factor)
            pnlBottom.Height = CInt(54 * factor)
            lblPreviewHeader.Height = CInt(28 * factor)
            txtMetaPreview.Height = CInt(120 * factor)
            For i As Integer = 0 To dgvResults.Columns.Count - 1
                dgvResults.Columns(i).Width = CInt(dgvResults.Columns(i).Width * factor)
            Next
        End If

        ' Right-align the web-interface link after DPI scaling and after the form is laid
        ' out (the Form_Load ordering matters — at this point btnApply.Left is real).
        PositionWebLink()
    End Sub

    ''' <summary>Compute the DPI scale factor at runtime (96 = 100%, 120 = 125%, 144 = 150%).</summary>
    Private Shared Function GetDpiScaleFactor(ByVal f As Form) As Single
        Using g As Graphics = f.CreateGraphics()
            ' For example, 120 / 96 = 1.25.
            Return g.DpiX / 96.0F
        End Using
    End Function

    ''' <summary>
    ''' Place the "Open Web Interface" link to the left of the Apply button.
    ''' Called from Load and Resize.
    ''' </summary>
    Private Sub PositionWebLink()
        Dim scale As Single = GetDpiScaleFactor(Me)
        ' With btnApply.Left = 965, a link 124 wide and scale = 1, the link's Left is 965 - 124 - 20
        ' = 821.
        lnkWebInterface.Left = btnApply.Left - lnkWebInterface.Width - CInt(20 * scale)
    End Sub

    Private Sub frmSearch_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        PositionWebLink()
    End Sub

    Private Sub frmSearch_FormClosing(ByVal sender As Object, ByVal e As Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Flag _Closed so any in-flight search can detect the closed state; we do not
        ' block FormClosing here.
        _Closed = True
    End Sub

    ''' <summary>True if <paramref name="gen"/> is still the latest search generation and the form is still usable.</summary>
    Private Function IsCurrent(ByVal gen As Integer) As Boolean
        ' All three conditions must hold before UI is touched. A closed or disposed form, or a
        ' newer generation, drops the result.
        Return gen = _SearchGen AndAlso Not _Closed AndAlso Not Me.IsDisposed
    End Function

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        ' fire and forget; the async search finishes on the UI thread via continuation
        DoSearch()
    End Sub

#End Region

#Region "Search Orchestration"

    Private Async Sub DoSearch()
        ' The Enter key path reaches here too. Search stays disabled while a search runs, so
        ' within one open at most one search is in flight.
        If Not btnSearch.Enabled Then Exit Sub

        If String.IsNullOrWhiteSpace(txtTitle.Text) AndAlso String.IsNullOrWhiteSpace(txtArtist.Text) AndAlso
           String.IsNullOrWhiteSpace(txtAlbum.Text) Then
            MessageBox.Show("Please enter at least a Title, Artist, or Album to search.",
                            "Search", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        btnSearch.Enabled = False
        btnApply.Enabled = False
        dgvResults.Rows.Clear()
        DoBlankPreview()
        lblStatus.Text = "Searching..."
        Me.Cursor = Cursors.AppStarting

        ' Capture the generation so a late-arriving result from a superseded search
        ' doesn't clobber the UI.
        _SearchGen += 1
        Dim gen As Integer = _SearchGen
        ' The trimmed texts are copied on the UI thread, because the pool thread running Search
        ' must not read the controls.
        Dim queryTitle As String = txtTitle.Text.Trim()
        Dim queryArtist As String = txtArtist.Text.Trim()
        Dim queryAlbum As String = txtAlbum.Text.Trim()

        Try
            ' Offload the blocking HTTP call to a pool thread; await-ing the Task returns
            ' control to the UI thread via the message-pump continuation.
            Dim searchResult As List(Of LrcLibSearchResult) = Await Task.Run(
                Function() LrcLibClient.Search(queryTitle, queryArtist, queryAlbum))

            ' A superseded or closed search exits here before anything is stored or shown.
            If Not IsCurrent(gen) Then Exit Sub
            _SearchResults = searchResult

            dgvResults.Rows.Clear()
            For Each result As LrcLibSearchResult In _SearchResults
                Dim rowIdx As Integer = dgvResults.Rows.Add(
                    result.Name,
                    result.ArtistName,
                    result.AlbumName,
                    result.DurationFormatted,
                    result.LyricsType)
                ' Stash the original LrcLibSearchResult on the row so selection changes
                ' and Apply don't need to read back from display cells.
                dgvResults.Rows(rowIdx).Tag = result
                ' Color the Type cell by lyrics format so synced rows visually pop.
                With dgvResults.Rows(rowIdx).Cells("colType")
                    Select Case result.LyricsType
                        Case "Synced"
                            .Style.ForeColor = Color.FromArgb(63, 185, 80)
                        Case "Plain"
                            .Style.ForeColor = Color.FromArgb(210, 153, 34)
                        Case "Instrumental"
                            .Style.ForeColor = Color.FromArgb(139, 148, 158)
                        Case Else
                            .Style.ForeColor = Color.FromArgb(139, 148, 158)
                    End Select
                End With
            Next

            ' Refresh the preview from the current selection so the right pane populates
            ' with real lyrics immediately.
            dgvResults_SelectionChanged(dgvResults, EventArgs.Empty)

            If _SearchResults.Count = 0 Then
                lblStatus.Text = "No results found. Try different search terms."
            ElseIf _SearchResults.Count >= 20 Then
                lblStatus.Text = _SearchResults.Count.ToString() & " result(s) shown (API maximum). " &
                                 "Refine your search for more specific results."
            Else
                lblStatus.Text = _SearchResults.Count.ToString() & " result(s) found. Select a row to preview."
            End If

        Catch ex As Exception
            ' Errors from a superseded or closed search are swallowed silently, with no dialog.
            If Not IsCurrent(gen) Then Exit Sub
            lblStatus.Text = "Error: " & ex.Message
            MessageBox.Show("Search failed: " & ex.Message, "LrcLib Error",
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Only closed or disposed state is checked here, not the generation. A superseded
            ' search in a still-open form still restores Search and the cursor.
            If Not _Closed AndAlso Not Me.IsDisposed Then
                btnSearch.Enabled = True
                Me.Cursor = Cursors.Default
            End If
        End Try
    End Sub

#End Region

#Region "Preview"

    Private Sub dgvResults_SelectionChanged(sender As Object, e As EventArgs) Handles dgvResults.SelectionChanged
        ' Apply is enabled by any selected row, even one whose Tag is not a result.
        ' ApplySelectedResult re-checks the Tag and exits on Nothing.
        btnApply.Enabled = dgvResults.SelectedRows.Count > 0
        Dim result As LrcLibSearchResult = SelectedResult()
        If result IsNot Nothing Then
            DoShowPreview(result)
        Else
            DoBlankPreview()
        End If
    End Sub

    Private Function SelectedResult() As LrcLibSearchResult
        If dgvResults.SelectedRows.Count = 0 Then Return Nothing
        ' Returns Nothing when nothing is selected or the Tag is not an LrcLibSearchResult.
        Return TryCast(dgvResults.SelectedRows(0).Tag, LrcLibSearchResult)
    End Function

    Private Sub DoBlankPreview()
        lblPreviewHeader.Text = "Preview"
        txtMetaPreview.Text = ""
        txtLyricsPreview.Text = ""
    End Sub

    Private Sub DoShowPreview(ByVal result As LrcLibSearchResult)
        lblPreviewHeader.Text = If(String.IsNullOrEmpty(result.Name), "Untitled", result.Name)

        ' Metadata block
        Dim meta As New StringBuilder()
        If Not String.IsNullOrEmpty(result.Name) Then meta.AppendLine("Title: " & result.Name)
        If Not String.IsNullOrEmpty(result.ArtistName) Then meta.AppendLine("Artist: " & result.ArtistName)
        If Not String.IsNullOrEmpty(result.AlbumName) Then meta.AppendLine("Album: " & result.AlbumName)
        meta.AppendLine("Duration: " & result.DurationFormatted)
        meta.AppendLine("Type: " & result.LyricsType)
        If result.Instrumental Then meta.AppendLine("Instrumental: Yes")
        txtMetaPreview.Text = meta.ToString()

        ' Lyrics block: synced first (with timestamps as returned), Plain fallback,
        ' a simple instrumental placeholder when nothing is available.
        Dim lyr As New StringBuilder()
        ' The preview checks synced lyrics before the Instrumental flag, but Apply checks
        ' Instrumental first. An instrumental row with lyrics previews those lyrics yet applies
        ' only the instrumental marker.
        If Not String.IsNullOrEmpty(result.SyncedLyrics) Then
            lyr.Append(result.SyncedLyrics)
        ElseIf Not String.IsNullOrEmpty(result.PlainLyrics) Then
            lyr.Append(result.PlainLyrics)
        ElseIf result.Instrumental Then
            lyr.AppendLine("♪ Instrumental ♪")
        Else
            lyr.AppendLine("(No lyrics available)")
        End If
        txtLyricsPreview.Text = lyr.ToString()
        ' Puts the caret back at the start so each new preview opens scrolled to the top.
        txtLyricsPreview.SelectionStart = 0
        txtLyricsPreview.ScrollToCaret()
    End Sub

#End Region

#Region "Apply"

    Private Sub dgvResults_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvResults.CellDoubleClick
        ' A RowIndex of -1 is the column header, which must not apply anything.
        If e.RowIndex >= 0 Then ApplySelectedResult()
    End Sub

    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        ApplySelectedResult()
    End Sub

    Private Sub ApplySelectedResult()
        Dim result As LrcLibSearchResult = SelectedResult()
        If result Is Nothing Then Exit Sub

        ' Instrumental wins over any lyrics text the result carries.
        If result.Instrumental Then
            _SelectedSyncedLyrics = "[au:Instrumental]" & vbCrLf
            _SelectedPlainLyrics = ""
        ElseIf Not String.IsNullOrEmpty(result.SyncedLyrics) Then
            _SelectedSyncedLyrics = result.SyncedLyrics
            _SelectedPlainLyrics = ""
        ElseIf Not String.IsNullOrEmpty(result.PlainLyrics) Then
            _SelectedSyncedLyrics = ""
            _SelectedPlainLyrics = result.PlainLyrics
        Else
            ' The fallback is a single space plus line break, so after any apply at least one of
            ' the two lyric strings is non-empty.
            _SelectedSyncedLyrics = " " & vbCrLf
            _SelectedPlainLyrics = ""
        End If
        _SelectedTrackTitle = If(result.Name, "")
        _SelectedTrackArtist = If(result.ArtistName, "")
        _SelectedTrackAlbum = If(result.AlbumName, "")

        ' Setting DialogResult makes ShowDialog return OK to the host once Close completes.
        DialogResult = DialogResult.OK
        Close()
    End Sub

#End Region

#Region "Web Interface"

    Private Sub lnkWebInterface_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkWebInterface.LinkClicked
        Try
            Dim url As String = "https://lrclib.net/"
            ' When the link carries no LinkData, the site root opens.
            If e.Link.LinkData IsNot Nothing Then
                url = e.Link.LinkData.ToString()
            End If
            ' Mono 6 on Linux no longer hands a shell start of an address to xdg-open (mono/mono#19836),
            ' so there xdg-open is started by name.
            If Environment.OSVersion.Platform = PlatformID.Unix Then
                System.Diagnostics.Process.Start("xdg-open", """" & url & """")
            Else
                System.Diagnostics.Process.Start(url)
            End If
        Catch ex As Exception
            ' Any failure to start the browser is reduced to this message, and the exception text
            ' is not shown.
            MessageBox.Show("Unable to open link.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "Keyboard"

    Private Sub txtTitle_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTitle.KeyDown, txtArtist.KeyDown, txtAlbum.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' This keeps the Enter press from reaching the text box once it has been used to start
            ' a search.
            e.SuppressKeyPress = True
            DoSearch()
        End If
    End Sub

#End Region

End Class
