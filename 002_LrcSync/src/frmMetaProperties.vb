' Shows LRC tag metadata and file timestamps in a two-column property grid, and exposes each value
' as a string property for the caller to fill and read back. Each property is bound to a fixed row
' index, and that index comes from the order of the label array in the constructor. That order,
' the row-6 checks in the click handlers and the property accessors must stay aligned. The Offset
' row is changed through the owning main form's offset dialog. Its cell text carries a display
' format that MetaOffset adds on write and strips on read.
Imports TenTec.Windows.iGridLib

Public Class frmMetaProperties

    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        With (Me.iGridMeta)
            ' Cell-level selection with no row or column headers makes the grid read like a
            ' property sheet, and excluding the label column from selection keeps focus on the
            ' values.
            .RowMode = False
            .RowHeader.Visible = False
            .Header.Visible = False
            .Cols.Add("Property", "Property").Width = 150
            .Cols("Property").CellStyle.ReadOnly = iGBool.True
            .Cols("Property").CellStyle.BackColor = System.Drawing.SystemColors.Control
            .Cols("Property").IncludeInSelect = False
            .Cols.Add("Value", "Value").Width = 400
            ' Row index follows this array: Title is row 0, Offset is row 6, File Created is row
            ' 10 and File Last Modified is row 11, and every Meta property and the row-6 tests
            ' below rely on that.
            For Each str As String In New String() {"Title (ti)", "Artist (ar)", "Album (al)", "Author (au)", "Length (length)", "Lrc author (by)", "Offset (offset)", "Comment (#)", "Editor (re)", "Version (ve)", "File Created", "File Last Modified"}
                Dim iGRow As iGRow = .Rows.Add()
                iGRow.Cells("Property").Value = str
                ' Each value starts as an empty string, so a getter returns empty text until its
                ' setter fills the row.
                iGRow.Cells("Value").Value = ""
            Next
            .ShowControlsInAllCells = True
            .Rows(6).Cells("Value").ReadOnly = iGBool.False   'Offset (can be positive/negative values without time format)
            .Rows(6).Cells("Value").BackColor = System.Drawing.SystemColors.Control
            ' Only row 6 gets the ellipsis button, and the double-click flag makes a double-click
            ' fire that button too, so both gestures reach OpenOffsetDialog.
            .Rows(6).Cells("Value").TypeFlags = iGCellTypeFlags.EllipsisButton Or iGCellTypeFlags.DoubleClickExecuteEllipsisButtonClick
            ' Counting from the end targets rows 10 and 11 with the current twelve labels, and
            ' these timestamp rows are made read-only and greyed like the label column.
            .Rows(.Rows.Count - 2).Cells("Value").ReadOnly = iGBool.True  'File Created
            .Rows(.Rows.Count - 1).Cells("Value").ReadOnly = iGBool.True  'File Last Modified
            .Rows(.Rows.Count - 2).Cells("Value").BackColor = System.Drawing.SystemColors.Control
            .Rows(.Rows.Count - 1).Cells("Value").BackColor = System.Drawing.SystemColors.Control
        End With
    End Sub

    Private Sub frmMetaProperties_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Column widths are set in fixed pixels, so above 100% scaling each width is multiplied,
        ' e.g. 150 becomes 225 at a factor of 1.5, while ScaleClientSize is called for every
        ' factor including 1.
        Dim scale As Single = GetDpiScaleFactor(Me)
        If scale > 1 Then
            For i = 0 To Me.iGridMeta.Cols.Count - 1
                Me.iGridMeta.Cols(i).Width = CInt(Me.iGridMeta.Cols(i).Width * scale)
            Next
        End If
        ScaleClientSize(Me, scale)
    End Sub

    ' Offset editing: click the "..." ellipsis button or double-click the cell to open
    ' the Offset dialog in edit mode
    Private Sub iGridMeta_CellEllipsisButtonClick(sender As Object, e As iGEllipsisButtonClickEventArgs) Handles iGridMeta.CellEllipsisButtonClick
        If e.RowIndex = 6 Then OpenOffsetDialog()
    End Sub
    Private Sub iGridMeta_CellDoubleClick(sender As Object, e As iGCellDoubleClickEventArgs) Handles iGridMeta.CellDoubleClick
        If e.RowIndex = 6 Then OpenOffsetDialog()
    End Sub
    Private Sub OpenOffsetDialog()
        ' The dialog belongs to the main form, so nothing happens when this form has no frmMain
        ' owner. When it does, the timeline's offset is copied back into row 6 through MetaOffset,
        ' which formats it.
        Dim owner As frmMain = TryCast(Me.Owner, frmMain)
        If owner IsNot Nothing Then
            owner.DoShowOffsetDialog()
            MetaOffset = owner.myTimeline.Offset
        End If
    End Sub

    ''' <summary>
    ''' Blank or missing input becomes "(none)", and anything else gets a " ms" suffix, e.g. "-250"
    ''' becomes "-250 ms".
    ''' </summary>
    Private Function FormatOffsetDisplay(offset As String) As String
        If String.IsNullOrWhiteSpace(offset) Then
            Return "(none)"
        Else
            Return offset & " ms"
        End If
    End Function

    Public Property MetaTitle As String
        Get
            ' Getters read the row directly and assume it exists, while every setter skips the
            ' write when the grid has too few rows.
            Return Me.iGridMeta.Rows(0).Cells("Value").Text
        End Get
        Set(value As String)
            If Me.iGridMeta.Rows.Count > 0 Then Me.iGridMeta.Rows(0).Cells("Value").Value = value
        End Set
    End Property

    Public Property MetaArtist As String
        Get
            Return Me.iGridMeta.Rows(1).Cells("Value").Text
        End Get
        Set(value As String)
            If Me.iGridMeta.Rows.Count > 1 Then Me.iGridMeta.Rows(1).Cells("Value").Value = value
        End Set
    End Property

    Public Property MetaAlbum As String
        Get
            Return Me.iGridMeta.Rows(2).Cells("Value").Text
        End Get
        Set(value As String)
            If Me.iGridMeta.Rows.Count > 2 Then Me.iGridMeta.Rows(2).Cells("Value").Value = value
        End Set
    End Property

    Public Property MetaAuthor As String
        Get
            Return Me.iGridMeta.Rows(3).Cells("Value").Text
        End Get
        Set(value As String)
            If Me.iGridMeta.Rows.Count > 3 Then Me.iGridMeta.Rows(3).Cells("Value").Value = value
        End Set
    End Property

    Public Property MetaLength As String
        Get
            Return Me.iGridMeta.Rows(4).Cells("Value").Text
        End Get
        Set(value As String)
            If Me.iGridMeta.Rows.Count > 4 Then Me.iGridMeta.Rows(4).Cells("Value").Value = value
        End Set
    End Property

    Public Property MetaLrcBy As String
        Get
            Return Me.iGridMeta.Rows(5).Cells("Value").Text
        End Get
        Set(value As String)
            If Me.iGridMeta.Rows.Count > 5 Then Me.iGridMeta.Rows(5).Cells("Value").Value = value
        End Set
    End Property

    Public Property MetaOffset As String
        Get
            ' Reverses FormatOffsetDisplay: "(none)" maps back to an empty string, and "-250 ms"
            ' yields "-250" once the suffix is removed and the text trimmed.
            Dim displayText As String = Me.iGridMeta.Rows(6).Cells("Value").Text
            If displayText = "(none)" Then Return ""
            Return displayText.Replace(" ms", "").Trim()
        End Get
        Set(value As String)
            ' The stored cell text is always the display form, so callers must go through this
            ' property rather than the cell to get the bare number.
            If Me.iGridMeta.Rows.Count > 6 Then Me.iGridMeta.Rows(6).Cells("Value").Value = FormatOffsetDisplay(value)
        End Set
    End Property

    Public Property MetaComment As String
        Get
            Return Me.iGridMeta.Rows(7).Cells("Value").Text
        End Get
        Set(value As String)
            If Me.iGridMeta.Rows.Count > 7 Then Me.iGridMeta.Rows(7).Cells("Value").Value = value
        End Set
    End Property

    Public Property MetaCreator As String
        Get
            Return Me.iGridMeta.Rows(8).Cells("Value").Text
        End Get
        Set(value As String)
            If Me.iGridMeta.Rows.Count > 8 Then Me.iGridMeta.Rows(8).Cells("Value").Value = value
        End Set
    End Property

    Public Property MetaVersion As String
        Get
            Return Me.iGridMeta.Rows(9).Cells("Value").Text
        End Get
        Set(value As String)
            If Me.iGridMeta.Rows.Count > 9 Then Me.iGridMeta.Rows(9).Cells("Value").Value = value
        End Set
    End Property

    Public Property MetaFileCreate As String
        Get
            Return Me.iGridMeta.Rows(10).Cells("Value").Text
        End Get
        Set(value As String)
            If Me.iGridMeta.Rows.Count > 10 Then Me.iGridMeta.Rows(10).Cells("Value").Value = value
        End Set
    End Property

    Public Property MetaFileLast As String
        Get
            Return Me.iGridMeta.Rows(11).Cells("Value").Text
        End Get
        Set(value As String)
            If Me.iGridMeta.Rows.Count > 11 Then Me.iGridMeta.Rows(11).Cells("Value").Value = value
        End Set
    End Property

    Public Property EnhancedMode As Boolean
        Get
            ' The checkbox itself holds the state, and no separate field keeps a copy.
            Return Me.chkEnhancedMode.Checked
        End Get
        Set(value As Boolean)
            Me.chkEnhancedMode.Checked = value
        End Set
    End Property

End Class
