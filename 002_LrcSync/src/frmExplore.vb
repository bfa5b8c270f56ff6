''' <summary>
''' Lets the user pick an LRC lyrics file or an MP3 audio file from the recent-files list, a folder
''' chosen in a browse dialog, or one of five remembered folders, previews it, and closes with the
''' lyrics path to open. Two integer modes drive the form: iFileMode (1 = LRC, 2 = audio) sets the
''' extension filter and icon rule, and iFolderMode (1 = recent files, 2 = browse dialog, 3 to 7 =
''' recent-folder buttons 1 to 5) sets what fills the grid and which context menu appears. Making a
''' row current sets sSelectedPath and builds myPreview, whose lyrics and audio paths feed both
''' preview panels and later DoOpenFile. Rename and delete check against the owning frmMain's open
''' files and keep the shared recent-files list in step.
''' </summary>
Public Class frmExplore

    ''' <summary>
    ''' Despite its name this handles cmdCancel; assigning DialogResult closes the modally shown
    ''' form with Cancel and leaves sSelectedTarget unset by this call.
    ''' </summary>
    Private Sub UltraButton1_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        DialogResult = vbCancel
    End Sub
    '
    ' Global declarations
    '
    Dim iFileMode As Integer = 1
    ''' <summary>
    ''' iFolderMode values: 1 recent files, 2 the folder browse dialog, 3 to 7 recent-folder buttons
    ''' 1 to 5. Any value above 1 means the grid lists a folder, which selects the browse context
    ''' menu and makes rename/delete re-list the folder; iFileMode above it is 1 for LRC and 2 for
    ''' MP3.
    ''' </summary>
    Dim iFolderMode As Integer = 1

    ''' <summary>
    ''' Full path of the current grid row, read from its hidden Path cell; emptied by
    ''' DoClearSelection, and every open, rename and delete action returns early while it is empty.
    ''' </summary>
    Public sSelectedPath As String = ""
    ''' <summary>
    ''' Folder listed in browse modes, taken from a recent-folder button's Tag or from the browse
    ''' dialog; DoShowBrowseResults reads this field rather than its own argument when listing.
    ''' </summary>
    Public sSelectedFolder As String = ""
    ''' <summary>
    ''' Result read by the caller: set only in DoOpenFile just before DialogResult becomes OK, and
    ''' it is always the lyrics path, even when an MP3 row was chosen.
    ''' </summary>
    Public sSelectedTarget As String = ""
    '
    Dim myPreview As clsPreviewFile


    ' ------------------------------------------------------- context menu definitions --------------------------------
    Private WithEvents cmRecent As ContextMenuStrip
    ''' <summary>
    ''' Items of the menu shown when right-clicking in recent-files mode (iFolderMode 1).
    ''' </summary>
    Private WithEvents mnuRecentOpen As ToolStripMenuItem
    Private WithEvents mnuRecentOpenLoc As ToolStripMenuItem
    Private WithEvents mnuRecentDelete As ToolStripMenuItem
    Private WithEvents mnuRecentRemove As ToolStripMenuItem
    '
    Private WithEvents cmBrowse As ContextMenuStrip
    ''' <summary>
    ''' Items of the menu shown when right-clicking in any folder mode (iFolderMode above 1).
    ''' </summary>
    Private WithEvents mnuBrowseOpen As ToolStripMenuItem
    Private WithEvents mnuBrowseRename As ToolStripMenuItem
    Private WithEvents mnuBrowseDelete As ToolStripMenuItem

    ' ------------------------------------------------------- menu setup --------------------------------

    Private Sub InitializeRecentContextMenu()
        ' Built in code from the Load handler; because the fields are WithEvents, assigning the
        ' new instances attaches the Handles clauses below to them.
        cmRecent = New ContextMenuStrip()
        mnuRecentOpen = New ToolStripMenuItem("Open")
        mnuRecentOpenLoc = New ToolStripMenuItem("Open file location")
        mnuRecentDelete = New ToolStripMenuItem("Delete file")
        mnuRecentRemove = New ToolStripMenuItem("Remove from List")
        cmRecent.Items.Add(mnuRecentOpen)
        cmRecent.Items.Add(mnuRecentOpenLoc)
        cmRecent.Items.Add(New ToolStripSeparator) ' <- separator
        cmRecent.Items.Add(mnuRecentDelete)
        cmRecent.Items.Add(New ToolStripSeparator) ' <- separator
        cmRecent.Items.Add(mnuRecentRemove)
    End Sub

    Private Sub mnuRecentOpen_Click(sender As Object, e As EventArgs) Handles mnuRecentOpen.Click
        ' Uses the same open path as double-click; DoOpenFile works from myPreview, which was
        ' built when this row became current.
        If String.IsNullOrEmpty(sSelectedPath) Then Return
        DoOpenFile()
    End Sub

    Private Sub mnuRecentOpenLoc_Click(sender As Object, e As EventArgs) Handles mnuRecentOpenLoc.Click
        If String.IsNullOrEmpty(sSelectedPath) Then Return
        ' A recent entry whose file no longer exists is ignored silently.
        If System.IO.File.Exists(sSelectedPath) Then
            ' explorer.exe with "/select," opens the containing folder with the file highlighted;
            ' the path is wrapped in quotes so spaces in it survive.
            Process.Start("explorer.exe", "/select,""" & sSelectedPath & """")
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the user answers Yes. The wording depends on modCommon.IsNetworkPath,
    ''' warning that the deletion is permanent on a network drive instead of promising the Recycle
    ''' Bin.
    ''' </summary>
    Private Function ConfirmDelete(path As String) As Boolean
        Dim name As String = System.IO.Path.GetFileName(path)
        Dim message As String
        If modCommon.IsNetworkPath(path) Then
            message = name & " is on a network drive, which has no Recycle Bin: it will be deleted permanently." & vbCrLf & vbCrLf & "Delete it?"
        Else
            message = "Move " & name & " to the Recycle Bin?"
        End If
        Return MessageBox.Show(message, "Delete File", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes
    End Function

    Private Sub RecycleFile(path As String)
        ' OnlyErrorDialogs suppresses the shell's own confirmation and progress UI (ConfirmDelete
        ' already asked) while still showing error dialogs; SendToRecycleBin requests a move to
        ' the Recycle Bin rather than a plain delete.
        FileIO.FileSystem.DeleteFile(path, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
    End Sub

    Private Sub mnuRecentDelete_Click(sender As Object, e As EventArgs) Handles mnuRecentDelete.Click
        ' Guards run from cheapest to most intrusive: empty selection, missing file, file held by
        ' the main form, and only then the confirmation dialog.
        If String.IsNullOrEmpty(sSelectedPath) Then Return
        If Not System.IO.File.Exists(sSelectedPath) Then Return
        If RefuseOpenFile(sSelectedPath, "delete") Then Return
        If Not ConfirmDelete(sSelectedPath) Then Return

        Try
            RecycleFile(sSelectedPath)
            ' The recent-list entry is removed only after the file is gone, so a delete that
            ' throws keeps it listed.
            modCommon.RemoveRecentFile(sSelectedPath)
            DisplayRecentFiles()
            ' Clearing after the grid rebuild drops the stale path and disables Open, since the
            ' deleted row no longer exists.
            DoClearSelection()
        Catch ex As Exception
            MessageBox.Show("Error deleting file: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Only the recent list changes here; the file stays on disk, so no existence or open-file
    ''' checks are needed.
    ''' </summary>
    Private Sub mnuRecentRemove_Click(sender As Object, e As EventArgs) Handles mnuRecentRemove.Click
        If String.IsNullOrEmpty(sSelectedPath) Then Return
        modCommon.RemoveRecentFile(sSelectedPath)
        DisplayRecentFiles()
        DoClearSelection()
    End Sub

    Private Sub InitializeBrowseContextMenu()
        cmBrowse = New ContextMenuStrip()
        mnuBrowseOpen = New ToolStripMenuItem("Open")
        mnuBrowseRename = New ToolStripMenuItem("Rename")
        mnuBrowseDelete = New ToolStripMenuItem("Delete")
        cmBrowse.Items.Add(mnuBrowseOpen)
        cmBrowse.Items.Add(mnuBrowseRename)
        cmBrowse.Items.Add(mnuBrowseDelete)
    End Sub

    Private Sub mnuBrowseOpen_Click(sender As Object, e As EventArgs) Handles mnuBrowseOpen.Click
        If String.IsNullOrEmpty(sSelectedPath) Then Return
        DoOpenFile()
    End Sub

    ' refuse an operation that would hit a file currently open in LrcSync
    ' (is held by the audio player). True if refused.
    Private Function RefuseOpenFile(path As String, sAction As String) As Boolean
        ' Refuses only when the owner is a frmMain; with no owner or another owner type nothing is
        ' refused. The selected path is compared case-insensitively with both the main form's
        ' lyrics target and media target, so "C:\Music\Song.LRC" matches "c:\music\song.lrc" and
        ' the action is blocked.
        Dim frm As frmMain = TryCast(Owner, frmMain)
        If frm Is Nothing Then Return False
        If String.Equals(path, frm.sSelectedTarget, StringComparison.OrdinalIgnoreCase) OrElse
           String.Equals(path, frm.sSelectedMediaTarget, StringComparison.OrdinalIgnoreCase) Then
            MessageBox.Show("This file is open in LrcSync. Open another file first, then " & sAction & " it.", "LrcSync", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return True
        End If
        Return False
    End Function

    Private Sub mnuBrowseRename_Click(sender As Object, e As EventArgs) Handles mnuBrowseRename.Click
        If String.IsNullOrEmpty(sSelectedPath) Then Return
        If Not System.IO.File.Exists(sSelectedPath) Then Return
        If RefuseOpenFile(sSelectedPath, "rename") Then Return

        Dim oldName As String = System.IO.Path.GetFileName(sSelectedPath)
        ' InputBox returns an empty string when the user cancels, which the next check treats the
        ' same as no change.
        Dim newName As String = InputBox("Enter new file name:", "Rename File", oldName)

        ' Leaves on cancel, on an empty name, or when the name is exactly unchanged; a change of
        ' letter case alone still goes on.
        If String.IsNullOrEmpty(newName) OrElse newName = oldName Then Return

        Try
            Dim dir As String = System.IO.Path.GetDirectoryName(sSelectedPath)
            Dim newPath As String = System.IO.Path.Combine(dir, newName)
            ' Example: "song.lrc" to "Song.lrc" compares equal ignoring case, so caseOnly is True;
            ' the existence test would then find the very file being renamed, which is why it is
            ' exempted.
            Dim caseOnly As Boolean = String.Equals(newName, oldName, StringComparison.OrdinalIgnoreCase)
            If System.IO.File.Exists(newPath) AndAlso Not caseOnly Then
                MessageBox.Show("A file with that name already exists.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If

            If caseOnly Then
                ' case-only change (x.lrc -> X.lrc): rename through a
                ' temp name, since a single move rename no-ops on the
                ' case-insensitive NTFS
                Dim tempPath As String = sSelectedPath & "." & Guid.NewGuid().ToString("N") & ".tmp"
                ' The GUID in "N" format (32 hex digits, no dashes) plus ".tmp" gives a temporary
                ' name that cannot match another file in the folder.
                System.IO.File.Move(sSelectedPath, tempPath)
                Try
                    System.IO.File.Move(tempPath, newPath)
                Catch
                    System.IO.File.Move(tempPath, sSelectedPath) ' restore on failure
                    ' Rethrows after the restore so the outer Catch reports the failure to the
                    ' user.
                    Throw
                End Try
            Else
                System.IO.File.Move(sSelectedPath, newPath)
            End If

            ' The recent list and sSelectedPath both follow the new name, so later menu actions
            ' and the recent view act on the renamed file.
            modCommon.RenameRecentFile(sSelectedPath, newPath)
            sSelectedPath = newPath

            ' refresh browse grid
            If iFolderMode > 1 Then DoShowBrowseResults(sSelectedFolder, False)
        Catch ex As Exception
            ' Any failure from the moves ends here; in the case-only branch the file was already
            ' moved back under its old name.
            MessageBox.Show("Error renaming file: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Same guard order and recent-list handling as the recent-files delete, but the grid is
    ''' refreshed by re-listing the current folder instead of the recent files.
    ''' </summary>
    Private Sub mnuBrowseDelete_Click(sender As Object, e As EventArgs) Handles mnuBrowseDelete.Click
        If String.IsNullOrEmpty(sSelectedPath) Then Return
        If Not System.IO.File.Exists(sSelectedPath) Then Return
        If RefuseOpenFile(sSelectedPath, "delete") Then Return
        If Not ConfirmDelete(sSelectedPath) Then Return

        Try
            RecycleFile(sSelectedPath)
            modCommon.RemoveRecentFile(sSelectedPath)

            ' refresh browse grid
            If iFolderMode > 1 Then DoShowBrowseResults(sSelectedFolder, False)
            ' Cleared after re-listing, because the re-listed grid no longer holds the deleted
            ' row.
            DoClearSelection()
        Catch ex As Exception
            MessageBox.Show("Error deleting file: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub frmExplore_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' When the main form's display language is "HEB" the whole form is mirrored right to left
        ' before any layout work.
        If frmMain.sDisplayLanguage = "HEB" Then
            Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
            Me.RightToLeftLayout = True
        End If
        ' Selection state is reset on every load so values left by an earlier showing of the form
        ' are not reused.
        sSelectedFolder = ""
        sSelectedPath = ""
        ' Grid columns must exist before any row is added, so this runs before anything that fills
        ' the grid.
        PrepFileGrid()
        ' The recent-folder buttons get their Text and Tag here, before SetFolderMode could read a
        ' Tag.
        DisplayRecentPaths()

        iFileMode = 1
        iFolderMode = 1       ' recent files
        txtSearch.Focus()
        ' SetFileMode colours the LRC/audio buttons; SetFolderMode(1) then colours the folder
        ' buttons, clears the selection and lists the recent files.
        SetFileMode(iFileMode)
        SetFolderMode(iFolderMode)

        DisplayRecentFiles()


        ' ----- HiDPI: rescale the layout
        Dim factor As Single = GetDpiScaleFactor(Me)
        ' Rescaling happens only above 100% scaling; at a factor of 1 the designer layout is used
        ' as is.
        If factor > 1.0F Then
            ' Scale multiplies the location and size of the form and its child controls by the
            ' factor in both directions.
            Me.Scale(New SizeF(factor, factor))

            Dim total As Single = Me.ClientSize.Width
            ' The three panel widths are set as fixed fractions of the scaled client width, so
            ' their proportions are independent of the factor.
            pnlLeft.Width = total * 0.08498436F
            pnlLeft2.Width = total * 0.20020854F
            pnlFiles.Width = total * 0.2836288F

            ' Every button in the left panel gets the panel width minus a scaled inset; example: a
            ' 90 pixel panel at factor 1.5 gives 90 - 6 = 84.
            Dim w1 As Integer = pnlLeft.Width - CInt(4 * factor)
            cmdCancel.Width = w1
            cmdBrowse1.Width = w1
            cmdBrowse2.Width = w1
            UltraButton1.Width = w1
            cmdHot.Width = w1
            cmdCold.Width = w1
            cmdHot2.Width = w1
            cmdCold2.Width = w1

            ' Same rule for the second panel's folder buttons and headers, with a wider scaled
            ' inset.
            Dim w2 As Integer = pnlLeft2.Width - CInt(46 * factor)
            cmdBrowseFolder.Width = w2
            cmdRecentFiles.Width = w2
            cmdRecentFolder1.Width = w2
            cmdRecentFolder2.Width = w2
            cmdRecentFolder3.Width = w2
            cmdRecentFolder4.Width = w2
            cmdRecentFolder5.Width = w2
            lblRecentFilesHeader.Width = w2
            lblBrowseHeader.Width = w2
            lblFolderHeader.Width = w2

            lblFilesHeader.Width = pnlFiles.Width - CInt(53 * factor)
            ' btClear is pinned to the right edge of pnlFiles and txtSearch stretches to fill the
            ' gap to its left.
            btClear.Left = pnlFiles.Width - CInt(46 * factor) - btClear.Width
            txtSearch.Width = btClear.Left - txtSearch.Left - CInt(8 * factor)

            ' grid column widths
            For c As Integer = 0 To iGridFiles.Cols.Count - 1
                ' Column widths are scaled here explicitly with the same factor; example: the 36
                ' pixel icon column becomes 54 at factor 1.5.
                iGridFiles.Cols(c).Width = iGridFiles.Cols(c).Width * factor
            Next

            ' let the side panels scroll when their content overflows
            pnlLeft.AutoScroll = True
            ' After scaling, the side panels' content can exceed their height, so they are allowed
            ' to scroll.
            pnlLeft2.AutoScroll = True
        End If

        ' The menus only need to exist before the first right-click on the grid.
        InitializeRecentContextMenu()
        InitializeBrowseContextMenu()

    End Sub

    Private Sub iGridFiles_CellMouseDown(sender As Object, e As TenTec.Windows.iGridLib.iGCellMouseDownEventArgs) Handles iGridFiles.CellMouseDown
        ' Left clicks are left to the grid's normal selection handling.
        If e.Button <> MouseButtons.Right Then Return

        ' track the right-clicked row as the cursor row so it is cleared on the next
        ' selection change (otherwise a highlighted row is left behind after
        ' right-clicking a different row and closing the menu)
        If e.RowIndex >= 0 Then iGridFiles.SetCurRow(e.RowIndex)

        ' The menu follows the folder mode: recent-files actions in mode 1, file rename/delete
        ' actions in any folder mode.
        If iFolderMode = 1 Then
            ' Cursor.Position is in screen coordinates, which is what ContextMenuStrip.Show(Point)
            ' expects.
            cmRecent.Show(Cursor.Position)
        ElseIf iFolderMode > 1 Then
            cmBrowse.Show(Cursor.Position)
        End If
    End Sub

    Private Sub PrepFileGrid()
        With iGridFiles
            ' BeginUpdate/EndUpdate and the layout suspension bracket all column changes so the
            ' grid redraws once at the end.
            .BeginUpdate()
            iGridFiles.SuspendLayout()

            ' Two temporary columns and rows exist only while GetPreferredRowHeight is measured
            ' into DefaultRow.Height; they are then removed before the real columns are added.
            .Cols.AddRange(2)
            .Rows.AddRange(2)
            .DefaultRow.Height = iGridFiles.GetPreferredRowHeight(True, True)
            .Rows.Clear()
            .Cols.Clear()

            ' hidden column containing the song itself
            With .Cols.Add("SongObj", "SongObj")
                ' Hidden and left out of selection, so it never shows or draws the selection
                ' colour.
                .Visible = False
                .IncludeInSelect = False
            End With

            ' icon
            With iGridFiles.Cols.Add
                .Key = "icon"
                .Text = ""
                .AllowSizing = False
                .AllowMoving = False
                .SortType = TenTec.Windows.iGridLib.iGSortType.None
                .Width = 36
                .IncludeInSelect = False
                .CellStyle.ImageAlign = TenTec.Windows.iGridLib.iGContentAlignment.MiddleCenter
            End With

            ' song info
            With iGridFiles.Cols.Add
                .Key = "Name"
                .Text = ""
                .AllowGrouping = False
                .AllowSizing = False
                .AllowMoving = True
                ' The name column is marked for ascending sort.
                .SortOrder = TenTec.Windows.iGridLib.iGSortOrder.Ascending
                .Width = 320
                .CellStyle.TextAlign = TenTec.Windows.iGridLib.iGContentAlignment.MiddleLeft
            End With

            ' path
            With iGridFiles.Cols.Add
                .Key = "Path"
                .Text = "Path"
                .AllowGrouping = False
                .AllowSizing = False
                .AllowMoving = True
                .Width = 400
                ' Hidden; CurRowChanged reads the full file path back from this cell.
                .Visible = False
            End With

            ' column containing the songs searchable  part
            With iGridFiles.Cols.Add
                .Key = "SearchKey"
                .Text = ""
                .AllowGrouping = False
                .AllowSizing = False
                ' Hidden lowercase copy of the row's searchable text, which Filter matches
                ' against.
                .Visible = False
            End With

            ' grid mode 
            .RowMode = True
            .RowTextCol.Visible = True
            .RowTextStartColNear = 1

            .Header.Visible = False
            iGridFiles.ResumeLayout()
            .EndUpdate()
        End With
        ' Applies the custom selection colours once the columns are set up.
        DoApplyHighlight(iGridFiles, True)
    End Sub

    ''' <summary>
    ''' Recent-file rows: the full path goes into both Name and Path, so the search key is the
    ''' lowercased full path and the filter also matches on folder names.
    ''' </summary>
    Private Sub NewRow(ByVal value As String)
        With iGridFiles.Rows.Add()
            ' Recent files always get icon 0; no companion-file check is made for them.
            .Cells("icon").ImageIndex = 0 ' recentfiles
            .Cells("Name").Value = value
            .Cells("Path").Value = value
            .Cells("SearchKey").Value = value.ToLower
            .RowTextCell.Value = "row text " & value
            .AutoHeight()
        End With
    End Sub

    ''' <summary>
    ''' Folder-listing rows: the grid shows the name without extension, keeps the full path in Path,
    ''' and searches on the bare name only.
    ''' </summary>
    Private Sub NewRow(ByVal fileName As String, ByVal fullPath As String)
        Dim iconIndex As Integer = 0 '
        ' if iFileMode =1, ie if we are browsing for lrc files (and previewing mp3s)
        ' then the file name is the title (as presumably the same as the mp3)
        ' return icon showing if the associated mp3 exists or not
        iconIndex = CalculateIconIndex(fullPath)
        With iGridFiles.Rows.Add()
            .Cells("icon").ImageIndex = iconIndex
            .Cells("Name").Value = fileName
            .Cells("Path").Value = fullPath
            .Cells("SearchKey").Value = fileName.ToLower
            .AutoHeight()
        End With
    End Sub

    ''' <summary>
    ''' Looks for a file with the same name and the other extension in the same folder. Example: in
    ''' mode 1, "C:\x\song.lrc" checks "C:\x\song.mp3" and returns 2 if it exists, else 0; in mode
    ''' 2, "C:\x\song.mp3" checks "C:\x\song.lrc" and returns 2 or 1; any other mode returns 0.
    ''' </summary>
    Private Function CalculateIconIndex(ByVal fullPath As String) As Integer
        Dim DirectoryName As String = System.IO.Path.GetDirectoryName(fullPath)
        Dim FileName As String = System.IO.Path.GetFileNameWithoutExtension(fullPath)
        If iFileMode = 1 Then
            ' browsing for lrc files, display mp3 icons if the mp3 with same name exists
            If IO.File.Exists(DirectoryName & "\" & FileName & ".mp3") Then
                Return 2 ' mp3 icon
            Else
                Return 0 ' lrc icon
            End If
        ElseIf iFileMode = 2 Then
            If IO.File.Exists(DirectoryName & "\" & FileName & ".lrc") Then
                Return 2 ' mp3 has lrc
            Else
                Return 1
            End If
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' The active button takes cmdHot's colour with hot-tracking off and the other takes cmdCold's
    ''' colour with hot-tracking on; cmdHot and cmdCold serve only as colour sources.
    ''' </summary>
    Private Sub SetFileMode(ByVal mode As Integer)
        iFileMode = mode
        txtSearch.Focus()
        ' Any mode other than 2 is shown as LRC mode.
        Select Case iFileMode
            Case 2 ' mp3 selected
                cmdBrowse1.Appearance.BackColor = cmdCold.Appearance.BackColor
                cmdBrowse1.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
                cmdBrowse2.Appearance.BackColor = cmdHot.Appearance.BackColor
                cmdBrowse2.UseHotTracking = Infragistics.Win.DefaultableBoolean.[False]
                lblTopTitle.Text = "Browse Audio Files"
            Case Else ' lrc open
                cmdBrowse1.Appearance.BackColor = cmdHot.Appearance.BackColor
                cmdBrowse1.UseHotTracking = Infragistics.Win.DefaultableBoolean.[False]
                cmdBrowse2.Appearance.BackColor = cmdCold.Appearance.BackColor
                cmdBrowse2.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
                lblTopTitle.Text = "Open LRC files"
        End Select

        If iFolderMode > 1 AndAlso Not String.IsNullOrEmpty(sSelectedFolder) Then
            ' Switching file type re-lists the folder shown with the new extension filter. Passing
            ' False keeps the recent folders in their order; the recent files view stays as it is.
            DoShowBrowseResults(sSelectedFolder, False)
        End If

    End Sub


    ''' <summary>
    ''' Switches to LRC files; a folder already shown is re-listed with the .lrc filter.
    ''' </summary>
    Private Sub cmdBrowse1_Click(sender As Object, e As EventArgs) Handles cmdBrowse1.Click
        SetFileMode(1)
    End Sub

    ''' <summary>
    ''' Switches to audio files; a folder already shown is re-listed with the .mp3 filter.
    ''' </summary>
    Private Sub cmdBrowse2_Click(sender As Object, e As EventArgs) Handles cmdBrowse2.Click
        SetFileMode(2)

    End Sub

    ''' <summary>
    ''' Clears the selection first, then recolours all seven button states so exactly the one
    ''' matching i is "hot", then loads the matching content. Mode 2 opens the browse dialog, which
    ''' calls back in with mode 1 or 3, so mode 2 never remains current once the dialog has closed.
    ''' </summary>
    Private Sub SetFolderMode(ByVal i As Integer)
        DoClearSelection()
        iFolderMode = i
        If i = 1 Then
            cmdRecentFiles.UseHotTracking = Infragistics.Win.DefaultableBoolean.[False]
            cmdRecentFiles.Appearance.BackColor = cmdHot2.Appearance.BackColor
        Else
            cmdRecentFiles.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
            cmdRecentFiles.Appearance.BackColor = cmdCold2.Appearance.BackColor
        End If
        If i = 2 Then
            cmdBrowseFolder.Appearance.BackColor = cmdHot2.Appearance.BackColor
            cmdBrowseFolder.UseHotTracking = Infragistics.Win.DefaultableBoolean.[False]
        Else
            cmdBrowseFolder.Appearance.BackColor = cmdCold2.Appearance.BackColor
            cmdBrowseFolder.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        End If
        If i = 3 Then
            cmdRecentFolder1.Appearance.BackColor = cmdHot2.Appearance.BackColor
            cmdRecentFolder1.UseHotTracking = Infragistics.Win.DefaultableBoolean.[False]
        Else

            cmdRecentFolder1.Appearance.BackColor = cmdCold2.Appearance.BackColor
            cmdRecentFolder1.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        End If
        If i = 4 Then

            cmdRecentFolder2.Appearance.BackColor = cmdHot2.Appearance.BackColor
            cmdRecentFolder2.UseHotTracking = Infragistics.Win.DefaultableBoolean.[False]
        Else
            cmdRecentFolder2.Appearance.BackColor = cmdCold2.Appearance.BackColor
            cmdRecentFolder2.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        End If
        If i = 5 Then

            cmdRecentFolder3.Appearance.BackColor = cmdHot2.Appearance.BackColor
            cmdRecentFolder3.UseHotTracking = Infragistics.Win.DefaultableBoolean.[False]
        Else
            cmdRecentFolder3.Appearance.BackColor = cmdCold2.Appearance.BackColor
            cmdRecentFolder3.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        End If
        If i = 6 Then
            cmdRecentFolder4.Appearance.BackColor = cmdHot2.Appearance.BackColor
            cmdRecentFolder4.UseHotTracking = Infragistics.Win.DefaultableBoolean.[False]
        Else
            cmdRecentFolder4.Appearance.BackColor = cmdCold2.Appearance.BackColor
            cmdRecentFolder4.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        End If
        If i = 7 Then
            cmdRecentFolder5.Appearance.BackColor = cmdHot2.Appearance.BackColor
            cmdRecentFolder5.UseHotTracking = Infragistics.Win.DefaultableBoolean.[False]
        Else
            cmdRecentFolder5.Appearance.BackColor = cmdCold2.Appearance.BackColor
            cmdRecentFolder5.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        End If
        Select Case iFolderMode
            Case 7
                ' The Tag holds the folder path set by DisplayRecentPaths, and is empty for
                ' disabled buttons.
                sSelectedFolder = cmdRecentFolder5.Tag
                DoShowBrowseResults(sSelectedFolder, False)
            Case 6
                sSelectedFolder = cmdRecentFolder4.Tag
                DoShowBrowseResults(sSelectedFolder, False)
            Case 5
                sSelectedFolder = cmdRecentFolder3.Tag
                DoShowBrowseResults(sSelectedFolder, False)
            Case 4
                sSelectedFolder = cmdRecentFolder2.Tag
                DoShowBrowseResults(sSelectedFolder, False)
            Case 3
                sSelectedFolder = cmdRecentFolder1.Tag
                DoShowBrowseResults(sSelectedFolder, False)
            Case 2 '
                ' Recursive: DoBrowseAndSelect ends by calling SetFolderMode(1) on cancel or
                ' SetFolderMode(3) on a choice.
                DoBrowseAndSelect()
            Case Else
                ' Mode 1 (and any unmatched value) shows the recent files list.
                lblFilesHeader.Text = "Recent files"
                DisplayRecentFiles()
        End Select
    End Sub

    Private Sub cmdRecent_Click(sender As Object, e As EventArgs) Handles cmdRecentFiles.Click
        ' Forcing LRC mode first re-lists the current folder if one is shown, which
        ' SetFolderMode(1) then replaces with the recent files.
        SetFileMode(1)
        SetFolderMode(1)
        txtSearch.Focus()
    End Sub

    Private Sub cmdBrowseFolder_Click(sender As Object, e As EventArgs) Handles cmdBrowseFolder.Click
        SetFolderMode(2)
        txtSearch.Focus()
    End Sub

    Private Sub cmdRecentFolder1_Click(sender As Object, e As EventArgs) Handles cmdRecentFolder1.Click
        ' Clicking the already active folder button only refocuses the search box, so the listing
        ' and the current selection are kept.
        If iFolderMode = 3 Then
            txtSearch.Focus()
            Return
        End If
        SetFolderMode(3)
        txtSearch.Focus()
    End Sub

    Private Sub cmdRecentFolder2_Click(sender As Object, e As EventArgs) Handles cmdRecentFolder2.Click
        If iFolderMode = 4 Then
            txtSearch.Focus()
            Return
        End If
        SetFolderMode(4)
        txtSearch.Focus()
    End Sub

    Private Sub cmdRecentFolder3_Click(sender As Object, e As EventArgs) Handles cmdRecentFolder3.Click
        If iFolderMode = 5 Then
            txtSearch.Focus()
            Return
        End If
        SetFolderMode(5)
        txtSearch.Focus()
    End Sub

    Private Sub cmdRecentFolder4_Click(sender As Object, e As EventArgs) Handles cmdRecentFolder4.Click
        If iFolderMode = 6 Then
            txtSearch.Focus()
            Return
        End If
        SetFolderMode(6)
        txtSearch.Focus()
    End Sub

    Private Sub cmdRecentFolder5_Click(sender As Object, e As EventArgs) Handles cmdRecentFolder5.Click
        If iFolderMode = 7 Then
            txtSearch.Focus()
            Return
        End If
        SetFolderMode(7)
        txtSearch.Focus()
    End Sub


    ''' <summary>
    ''' With CustomColor both selection states use the same blue-grey, the no-focus one at alpha 100
    ''' of 255 so it appears fainter; without it, focused rows use the system highlight and the
    ''' no-focus colour is left Empty.
    ''' </summary>
    Private Sub DoApplyHighlight(ByRef iGridTarget As Global.TenTec.Windows.iGridLib.iGrid, CustomColor As Boolean)
        Dim SelBackColor As System.Drawing.Color = System.Drawing.SystemColors.Highlight
        Dim SelBackColorNoFocus As System.Drawing.Color = System.Drawing.Color.Empty

        If CustomColor Then
            SelBackColor = System.Drawing.Color.FromArgb(255, 165, 185, 209)
            SelBackColorNoFocus = System.Drawing.Color.FromArgb(100, 165, 185, 209)
        End If
        With iGridTarget
            .SelRowsBackColor = SelBackColor
            .SelCellsForeColor = System.Drawing.Color.Empty
            .SelRowsBackColorNoFocus = SelBackColorNoFocus
            .SelCellsForeColorNoFocus = System.Drawing.Color.Empty
        End With
    End Sub

    Private Sub iGridFiles_RequestEdit(sender As Object, e As TenTec.Windows.iGridLib.iGRequestEditEventArgs) Handles iGridFiles.RequestEdit
        ' Blocks in-place editing of every cell; the grid is read-only.
        e.DoDefault = False
    End Sub

    Private Sub btClear_Click(sender As Object, e As EventArgs) Handles btClear.Click
        ' Clearing the text raises TextChanged, so Filter runs and every row becomes visible
        ' again.
        txtSearch.Text = ""
    End Sub

    Private Sub txtSearch_TextChanged(sender As Object, e As EventArgs) Handles txtSearch.TextChanged
        Filter()
    End Sub

    ''' <summary>
    ''' Lowercases the search text and hides each row whose search key does not contain it. An empty
    ''' search matches every row, because IndexOf("") returns 0. Example: "abc" against
    ''' "c:\music\abc.lrc" gives index 9, so the row stays visible.
    ''' </summary>
    Private Sub Filter()
        Dim searchStr As String = txtSearch.Text.ToLower

        Dim bShowSelectionDetails As Boolean = False
        With iGridFiles
            .BeginUpdate()
            Try
                For J As Integer = (.Rows.Count - 1) To 0 Step -1
                    If .Cells(J, "searchkey").Text.IndexOf(searchStr) < 0 Then
                        .Rows(J).Visible = False
                    Else
                        .Rows(J).Visible = True
                        bShowSelectionDetails = True
                    End If
                Next
            Finally
                .EndUpdate()
            End Try
            ' Selection is dropped after every filter so a hidden row cannot stay selected; the
            ' selection details are cleared only when no row matched.
            .PerformAction(TenTec.Windows.iGridLib.iGActions.DeselectAll)
            If bShowSelectionDetails = False Then DoClearSelection()
        End With

    End Sub

    ''' <summary>
    ''' Reads the Path cell of the first selected row and previews it; an empty grid or no selected
    ''' row blanks the preview and empties sSelectedPath.
    ''' </summary>
    Private Sub iGridFiles_CurRowChanged(sender As Object, e As EventArgs) Handles iGridFiles.CurRowChanged
        If iGridFiles.Rows.Count > 0 Then
            If iGridFiles.SelectedRows.Count > 0 Then
                Dim oSelectedRow As TenTec.Windows.iGridLib.iGRow = iGridFiles.SelectedRows(0)
                sSelectedPath = oSelectedRow.Cells("path").Value
                DoShowPreview(sSelectedPath)
            Else
                sSelectedPath = ""
                DoBlankPreview("none selected")
            End If
        Else
            sSelectedPath = ""
            DoBlankPreview("none selected")
        End If
    End Sub

    Private Sub DoBrowseAndSelect()
        ' Root folder for the dialog, falling back to "C:\" when this folder does not exist.
        Dim sDefaultFolder As String = "D:\a"
        If Not My.Computer.FileSystem.DirectoryExists(sDefaultFolder) Then sDefaultFolder = "C:\"
        Using bfd As New WK.Libraries.BetterFolderBrowserNS.BetterFolderBrowser()
            bfd.Multiselect = False
            bfd.RootFolder = sDefaultFolder

            bfd.ShowDialog(Me)
            ' An empty selected folder is treated as cancel and returns to the recent files.
            If bfd.SelectedFolder = "" Then
                SetFolderMode(1)
            Else
                Dim sFolderName As String = bfd.SelectedPath
                sSelectedPath = sFolderName
                sSelectedFolder = sFolderName
                ' Saves the chosen folder to the recent folders and refreshes the buttons, then
                ' selects the first recent-folder button, which lists whatever sRecentFolders(1)
                ' now holds.
                SaveRecentPaths(sFolderName)
                DisplayRecentPaths()
                SetFolderMode(3)
            End If
        End Using
    End Sub

    Private Sub DoClearFileGrid()
        iGridFiles.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Lists only the files directly in sSelectedFolder, with no subfolders, matching the extension
    ''' case-insensitively (".LRC" is accepted in mode 1). pathName is used only to update the
    ''' recent folders when bUpdate is True; every call in this form passes False, so the folder
    ''' order is kept.
    ''' </summary>
    Private Sub DoShowBrowseResults(ByVal pathName As String, ByVal bUpdate As Boolean)
        DoClearFileGrid()
        If iFileMode = 1 Then lblFilesHeader.Text = "LRC files in folder [" & sSelectedFolder & "]"
        If iFileMode = 2 Then lblFilesHeader.Text = "Audio files in folder [" & sSelectedFolder & "]"
        '
        Dim DirInfo As New System.IO.DirectoryInfo(sSelectedFolder)
        Dim scanFiles() As System.IO.FileInfo
        Dim scanFile As System.IO.FileInfo

        ' A folder that does not exist leaves the grid empty while the header still names it.
        If DirInfo.Exists Then
            Try
                ' An access or other error while reading the folder ends the listing silently,
                ' keeping any rows already added.
                scanFiles = DirInfo.GetFiles()
                ' process each file directly in the root folder.
                For Each scanFile In scanFiles
                    Dim sFilename As String = System.IO.Path.GetFileNameWithoutExtension(scanFile.FullName)
                    Dim sExtension As String = System.IO.Path.GetExtension(scanFile.FullName)
                    If (iFileMode = 1) Then
                        If (sExtension.ToLower = ".lrc") Then
                            NewRow(sFilename, scanFile.FullName)
                        End If
                    End If
                    If (iFileMode = 2) Then
                        If (sExtension.ToLower = ".mp3") Then
                            NewRow(sFilename, scanFile.FullName)
                        End If
                    End If

                Next
            Catch UnauthExcept As UnauthorizedAccessException
            Catch ex As Exception
            End Try

            ' need to figure if we want to update the folder list (and recent list order),
            ' or keep the current order in the recent list (i.e.. when changing between .lrc / mp3 filetypes)
            If bUpdate Then SaveRecentPaths(pathName)
        End If
    End Sub
    ''' <summary>
    ''' Resets the selection and disables Open; unlike DoBlankPreview it leaves txtLrcPreview as it
    ''' is.
    ''' </summary>
    Private Sub DoClearSelection()
        sSelectedPath = ""
        lblSelected.Text = sSelectedPath
        btOpen.Enabled = False
        txtMeta.Text = ""
        txtMetaMp3.Text = ""
    End Sub

    Private Sub txtSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSearch.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' SuppressKeyPress keeps the Escape key from reaching the text box; clearing the text
            ' re-runs Filter and shows all rows.
            e.SuppressKeyPress = True
            e.Handled = True
            txtSearch.Text = ""
        End If
    End Sub

    Private Sub iGridFiles_KeyDown(sender As Object, e As KeyEventArgs) Handles iGridFiles.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape in the grid also clears the filter, and moves focus back to the search box.
            e.Handled = True
            txtSearch.Text = ""
            txtSearch.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Shows slots 1 to 20 of the shared recent-files array in order, skipping empty slots; slot 0
    ''' is not read.
    ''' </summary>
    Private Sub DisplayRecentFiles()
        iGridFiles.Rows.Clear()
        For i As Integer = 1 To 20
            If Not String.IsNullOrEmpty(sRecentFiles(i)) Then
                NewRow(sRecentFiles(i))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Maps recent-folder slots 1 to 5 onto the five buttons; an empty slot disables its button and
    ''' clears its Text and Tag so SetFolderMode reads no stale folder.
    ''' </summary>
    Private Sub DisplayRecentPaths()
        ' to show the most recent first'
        If String.IsNullOrEmpty(sRecentFolders(1)) Then
            cmdRecentFolder1.Enabled = False
            cmdRecentFolder1.Text = ""
            cmdRecentFolder1.Tag = ""
        Else
            cmdRecentFolder1.Text = sRecentFolders(1)
            cmdRecentFolder1.Tag = sRecentFolders(1)
            cmdRecentFolder1.Enabled = True
        End If
        If String.IsNullOrEmpty(sRecentFolders(2)) Then
            cmdRecentFolder2.Enabled = False
            cmdRecentFolder2.Text = ""
            cmdRecentFolder2.Tag = ""
        Else
            cmdRecentFolder2.Text = sRecentFolders(2)
            cmdRecentFolder2.Tag = sRecentFolders(2)
            cmdRecentFolder2.Enabled = True
        End If
        If String.IsNullOrEmpty(sRecentFolders(3)) Then
            cmdRecentFolder3.Enabled = False
            cmdRecentFolder3.Text = ""
            cmdRecentFolder3.Tag = ""
        Else
            cmdRecentFolder3.Text = sRecentFolders(3)
            cmdRecentFolder3.Tag = sRecentFolders(3)
            cmdRecentFolder3.Enabled = True
        End If
        If String.IsNullOrEmpty(sRecentFolders(4)) Then
            cmdRecentFolder4.Enabled = False
            cmdRecentFolder4.Text = ""
            cmdRecentFolder4.Tag = ""
        Else
            cmdRecentFolder4.Text = sRecentFolders(4)
            cmdRecentFolder4.Tag = sRecentFolders(4)
            cmdRecentFolder4.Enabled = True
        End If
        If String.IsNullOrEmpty(sRecentFolders(5)) Then
            cmdRecentFolder5.Enabled = False
            cmdRecentFolder5.Text = ""
            cmdRecentFolder5.Tag = ""
        Else
            cmdRecentFolder5.Text = sRecentFolders(5)
            cmdRecentFolder5.Tag = sRecentFolders(5)
            cmdRecentFolder5.Enabled = True
        End If
    End Sub

    Private Sub DoBlankPreview(ByVal sMsg As String)
        lblSelected.Text = sMsg
        txtMeta.Text = ""
        txtMetaMp3.Text = ""
        ' The null check lets this run even when the lyric preview box has not been created.
        If txtLrcPreview IsNot Nothing Then txtLrcPreview.Text = ""
    End Sub
    ''' <summary>
    ''' A single selected path, LRC or MP3, gives clsPreviewFile both a lyrics path and an audio
    ''' path, so both panels fill whichever type was clicked. myPreview is kept because DoOpenFile
    ''' opens its LyricsPath.
    ''' </summary>
    Private Sub DoShowPreview(ByVal pathName As String)
        ' one routine for both lrc & mp3. 
        lblSelected.Text = pathName
        ' any preview job now does both displays...
        myPreview = New clsPreviewFile(pathName)
        Call ShowPreviewLyrics(myPreview.LyricsPath)
        Call ShowPreviewMp3(myPreview.AudioPath)
        btOpen.Enabled = True
    End Sub

    Private Sub ShowPreviewLyrics(ByVal pathName As String)
        ' shows the preview in two views:
        ' Info column
        ' lyric preview with time stamp (txtLrcPreview)
        Dim sPreviewMeta As New System.Text.StringBuilder()
        Dim sPreviewLyric As New System.Text.StringBuilder()

        ' The extension test is case-insensitive; any other extension skips parsing and shows "not
        ' a lyrics file".
        If pathName.ToLower.EndsWith(".lrc") Then
            If System.IO.File.Exists(pathName) Then

                ' --- eLRC preview path ---------------------------------
                If EnhancedLrcReader.IsEnhancedLrc(pathName) Then
                    lblInfo1.Text = "LRC file info (eLRC)"
                    Dim elrc As New EnhancedLrcReader(pathName)
                    elrc.ParseFile()

                    ' --- metadata block (same labels/format as the classic lrcFile path)
                    If Not String.IsNullOrEmpty(elrc.Title) Then sPreviewMeta.AppendLine("Title: " & elrc.Title)
                    If Not String.IsNullOrEmpty(elrc.Artist) Then sPreviewMeta.AppendLine("Artist: " & elrc.Artist)
                    If Not String.IsNullOrEmpty(elrc.Album) Then sPreviewMeta.AppendLine("Album: " & elrc.Album)
                    If Not String.IsNullOrEmpty(elrc.Author) Then sPreviewMeta.AppendLine("Author: " & elrc.Author)
                    If Not String.IsNullOrEmpty(elrc.LrcBy) Then sPreviewMeta.AppendLine("Lrc author: " & elrc.LrcBy)

                    ' Creator and Version share one line. Example: both set gives "Editor: X,
                    ' Version: 2"; only Version gives "Version: 2"; neither adds no line.
                    Dim sEditor As String = ""
                    If Not String.IsNullOrEmpty(elrc.Creator) Then sEditor = sEditor & "Editor: " & elrc.Creator
                    If Not String.IsNullOrEmpty(elrc.Version) Then
                        If sEditor <> "" Then sEditor = sEditor & ", "
                        sEditor = sEditor & "Version: " & elrc.Version
                    End If
                    If sEditor <> "" Then
                        sPreviewMeta.AppendLine(sEditor)
                    End If

                    If Not String.IsNullOrEmpty(elrc.Comment) Then sPreviewMeta.AppendLine("Comment: " & elrc.Comment)
                    If Not String.IsNullOrEmpty(elrc.Offset) Then sPreviewMeta.AppendLine("Offset: " & elrc.Offset)
                    If Not String.IsNullOrEmpty(elrc.Length) Then sPreviewMeta.AppendLine("Length: " & elrc.Length)

                    sPreviewMeta.AppendLine("Lines: " & elrc.LyricsEventCatalog.Items.Count.ToString)
                    ' Counts the lines that carry word timings, not the number of words.
                    sPreviewMeta.AppendLine("Word timestamps: " & elrc.WordTimestamps.Count.ToString & " lines")

                    ' --- eLRC lyric panel: line times + <word times> -------------
                    For i As Integer = 0 To elrc.LyricsEventCatalog.Items.Count - 1
                        Dim itm As SubtitleListitem = elrc.LyricsEventCatalog.Items(i)
                        ' Each line is shown as "[time] text" with the time from FormatLrcTime;
                        ' words follow on lines indented by three spaces, as "<time> word".
                        sPreviewLyric.Append("[" & FormatLrcTime(itm.StartTimeMs) & "] " & itm._Text)
                        ' word timings follow on indented lines, one per word
                        If elrc.WordTimestamps.ContainsKey(i) Then
                            Dim words As List(Of WordTimestamp) = elrc.WordTimestamps(i)
                            sPreviewLyric.AppendLine()
                            For Each wt As WordTimestamp In words
                                sPreviewLyric.Append("   <" & FormatLrcTime(wt.StartTimeMs) & "> " & wt.Word)
                                sPreviewLyric.AppendLine()
                            Next
                        Else
                            sPreviewLyric.AppendLine()
                        End If
                    Next
                Else
                    ' --- Classic LRC ----------------------
                    lblInfo1.Text = "LRC file info"
                    ' The parsed classic file is kept in lyricsPreviewFile rather than in a local
                    ' variable.
                    lyricsPreviewFile = New lrcFile(pathName)
                    lyricsPreviewFile.ParseFile()
                    If Not String.IsNullOrEmpty(lyricsPreviewFile.Title) Then sPreviewMeta.AppendLine("Title: " & lyricsPreviewFile.Title)
                    If Not String.IsNullOrEmpty(lyricsPreviewFile.Artist) Then sPreviewMeta.AppendLine("Artist: " & lyricsPreviewFile.Artist)
                    If Not String.IsNullOrEmpty(lyricsPreviewFile.Album) Then sPreviewMeta.AppendLine("Album: " & lyricsPreviewFile.Album)
                    If Not String.IsNullOrEmpty(lyricsPreviewFile.Author) Then sPreviewMeta.AppendLine("Author: " & lyricsPreviewFile.Author)
                    If Not String.IsNullOrEmpty(lyricsPreviewFile.LrcBy) Then sPreviewMeta.AppendLine("Lrc author: " & lyricsPreviewFile.LrcBy)

                    Dim sEditor As String = ""
                    If Not String.IsNullOrEmpty(lyricsPreviewFile.Creator) Then sEditor = sEditor & "Editor: " & lyricsPreviewFile.Creator
                    If Not String.IsNullOrEmpty(lyricsPreviewFile.Version) Then
                        If sEditor <> "" Then sEditor = sEditor & ", "
                        sEditor = sEditor & "Version: " & lyricsPreviewFile.Version
                    End If
                    If sEditor <> "" Then
                        sPreviewMeta.AppendLine(sEditor)
                    End If

                    If Not String.IsNullOrEmpty(lyricsPreviewFile.Comment) Then sPreviewMeta.AppendLine("Comment: " & lyricsPreviewFile.Comment)
                    If Not String.IsNullOrEmpty(lyricsPreviewFile.Offset) Then sPreviewMeta.AppendLine("Offset: " & lyricsPreviewFile.Offset)
                    If Not String.IsNullOrEmpty(lyricsPreviewFile.Length) Then sPreviewMeta.AppendLine("Length: " & lyricsPreviewFile.Length)
                    sPreviewMeta.AppendLine("Lines: " & lyricsPreviewFile.LyricsEvents.Count.ToString)

                    ' --- Classic lyric panel: line times and text --------------------------------------------
                    For Each kvp As KeyValuePair(Of Double, String) In lyricsPreviewFile.LyricsEvents
                        ' Each event is printed as "[time] text"; the dictionary key is the time
                        ' passed to FormatLrcTime.
                        sPreviewLyric.AppendLine("[" & FormatLrcTime(kvp.Key) & "] " & kvp.Value)
                    Next
                End If
            Else
                ' A missing LRC file leaves the lyric panel empty.
                lblInfo1.Text = "LRC file info"
                sPreviewMeta.AppendLine("LRC file not found.")
            End If
        Else
            lblInfo1.Text = "LRC file info"
            sPreviewMeta.Append("not a lyrics file")
        End If
        ' Both panels are replaced in full, so a previous preview never remains.
        txtMeta.Text = sPreviewMeta.ToString()
        txtLrcPreview.Text = sPreviewLyric.ToString()
    End Sub

    ' audio genie is required for mp3 and optionally lrc files
    ' it rarely crashes and can even kill the application
    ' handles new crashes gracefully 
    Friend Shared _audioGenieCrashed As Boolean

    ''' <summary>
    ''' On .NET Framework this attribute lets the Catch below see an AccessViolationException from
    ''' the native library instead of the process ending. The Shared flag lasts for the whole
    ''' process and covers every instance of the form, so after one crash every later call returns
    ''' -1 at once.
    ''' </summary>
    <System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions>
    <System.Security.SecurityCritical>
    Private Shared Function TryGetDurationMs(ByVal pathName As String) As Integer
        If _audioGenieCrashed Then Return -1

        Try
            ' The duration is read from the analysis of this file; -1 is returned for any failure.
            AudioGenie4.AUDIOAnalyzeFile(pathName)
            Return AudioGenie4.AUDIOGetDurationMillis()

        Catch ex As AccessViolationException
            ' Audio Genie dereferenced a bad pointer. Swallow it, remember it, and 
            ' disable the whole feature so we don't pound on a native crash bug.
            _audioGenieCrashed = True
            Return -1
        Catch
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Shows size, creation time and, when it can be read, duration; the lyrics side is handled
    ''' separately by ShowPreviewLyrics.
    ''' </summary>
    Private Sub ShowPreviewMp3(ByVal pathName As String)
        Dim sPreview As New System.Text.StringBuilder()

        If Not String.IsNullOrEmpty(pathName) AndAlso System.IO.File.Exists(pathName) Then

            Dim fi As New System.IO.FileInfo(pathName)

            sPreview.AppendLine("MP3 Details:")
            sPreview.AppendLine("Path: " & fi.FullName)
            ' Bytes divided by 1,048,576; example: 5,242,880 bytes shows "5.00 MB".
            sPreview.AppendLine("File Size: " & (fi.Length / (1024 * 1024)).ToString("0.00") & " MB")
            sPreview.AppendLine("Created: " & fi.CreationTime.ToString())

            Dim durationMs As Integer = TryGetDurationMs(pathName)
            ' Example: 245,000 ms gives 4 whole minutes and 5 seconds, shown as "Duration: 04:05".
            ' With a result of 0 or -1 and no crash recorded, no duration line is shown.
            If durationMs > 0 Then
                Dim ts As TimeSpan = TimeSpan.FromMilliseconds(durationMs)
                sPreview.AppendLine("Duration: " & String.Format("{0:00}:{1:00}", Math.Floor(ts.TotalMinutes), ts.Seconds))
            ElseIf _audioGenieCrashed Then
                ' Once the flag is set, every later preview shows this line instead of a duration
                ' until the process restarts.
                sPreview.AppendLine("Duration: not shown (an MP3 crashed the reader; restart LrcSync)")
            End If
        Else
            sPreview.AppendLine("MP3 file not found.")
        End If

        txtMetaMp3.Text = sPreview.ToString()
    End Sub


    Private Sub iGridFiles_Click(sender As Object, e As EventArgs) Handles iGridFiles.Click
    End Sub

    ''' <summary>
    ''' Double-click opens the current selection like the Open button; it does nothing when no row
    ''' is selected.
    ''' </summary>
    Private Sub iGridFiles_DoubleClick(sender As Object, e As EventArgs) Handles iGridFiles.DoubleClick
        If Not String.IsNullOrEmpty(sSelectedPath) Then
            DoOpenFile()
        End If
    End Sub

    Private Sub btOpen_Click(sender As Object, e As EventArgs) Handles btOpen.Click
        If Not String.IsNullOrEmpty(sSelectedPath) Then
            DoOpenFile()
        End If
    End Sub

    ''' <summary>
    ''' Always opens the lyrics path from the last preview, so choosing an MP3 opens its companion
    ''' LRC. If that file is missing the user may create an empty (0 byte) one; FileMode.CreateNew
    ''' throws if the file has appeared in the meantime, and either that error or a No answer leaves
    ''' the dialog open.
    ''' </summary>
    Private Sub DoOpenFile()
        If Not System.IO.File.Exists(myPreview.LyricsPath) Then
            ' no lyrics file for this track yet: offer to create an empty one

            If MessageBox.Show("Companion LRC file not found. Would you like to create a new empty LRC file for this track?", "Create LRC File", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                ' create empty lyrics file
                Try
                    Using newFile As New System.IO.FileStream(myPreview.LyricsPath, System.IO.FileMode.CreateNew)
                    End Using
                Catch ex As Exception
                    MessageBox.Show("Could not create LRC file: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End Try
            Else
                ' user chose not to create a new lyrics file
                Exit Sub
            End If
        End If
        ' sSelectedTarget is set before DialogResult because assigning DialogResult closes the
        ' modal form, and the caller reads the field afterwards.
        sSelectedTarget = myPreview.LyricsPath
        '
        DialogResult = vbOK
    End Sub

End Class
