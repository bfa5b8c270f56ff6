' Stand-in for Infragistics UltraTabControl (Infragistics.Win.UltraWinTabControl, Infragistics.Win.UltraWinTabs): a tab strip over page controls, one page shown at a time.

Imports Infragistics.Win

Namespace Infragistics.Win.UltraWinTabs

    Public Enum TabLayoutStyle
        [Default]
        SingleRowJustified
    End Enum

End Namespace

Namespace Infragistics.Win.UltraWinTabControl

    Public Enum ViewStyle
        [Default]
        VisualStudio2005
    End Enum

    ''' <summary>
    ''' A row of tabs along the top. Each UltraTab names the UltraTabPageControl it shows; the page
    ''' controls are children of this control and only the selected tab's page is visible. A click
    ''' on a tab selects it. The first tab added is selected.
    ''' </summary>
    Public Class UltraTabControl
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Private ReadOnly _Tabs As UltraTabsCollection
        Private _SelectedTab As UltraTab
        Private _TabLayoutStyle As UltraWinTabs.TabLayoutStyle

        Public Property SharedControlsPage As UltraTabSharedControlsPage
        ''' <summary>
        ''' ViewStyle, UseOsThemes and TabsPerRow are only stored here, and neither painting nor
        ''' layout reads them; in Infragistics these properties change how the tabs are drawn and
        ''' laid out.
        ''' </summary>
        Public Property ViewStyle As ViewStyle
        Public Property UseOsThemes As DefaultableBoolean
        Public Property TabsPerRow As Integer

        Public Sub New()
            _Tabs = New UltraTabsCollection(Me)
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        End Sub

        Public ReadOnly Property Tabs As UltraTabsCollection
            Get
                Return _Tabs
            End Get
        End Property

        ''' <summary>SingleRowJustified shares the width equally among the tabs; otherwise each tab fits its text.</summary>
        Public Property TabLayoutStyle As UltraWinTabs.TabLayoutStyle
            Get
                Return _TabLayoutStyle
            End Get
            Set(value As UltraWinTabs.TabLayoutStyle)
                _TabLayoutStyle = value
                Invalidate()
            End Set
        End Property

        Public Property SelectedTab As UltraTab
            Get
                Return _SelectedTab
            End Get
            Set(value As UltraTab)
                If value IsNot Nothing AndAlso Not _Tabs.Contains(value) Then Return
                ' Selecting a tab, by this setter or by a click, raises no SelectedTabChanging or
                ' SelectedTabChanged event here, unlike Infragistics, where the control raises
                ' both when the selection moves.
                _SelectedTab = value
                UpdatePages()
            End Set
        End Property

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            UpdatePages()
        End Sub

        Private ReadOnly Property StripHeight As Integer
            Get
                Return Font.Height + 10
            End Get
        End Property

        Public Overrides ReadOnly Property DisplayRectangle As Rectangle
            Get
                Dim h As Integer = StripHeight
                Return New Rectangle(2, h, Math.Max(0, Width - 4), Math.Max(0, Height - h - 2))
            End Get
        End Property

        Friend Sub OnTabsChanged()
            If _SelectedTab Is Nothing OrElse Not _Tabs.Contains(_SelectedTab) Then
                _SelectedTab = If(_Tabs.Count > 0, _Tabs(0), Nothing)
            End If
            UpdatePages()
        End Sub

        ''' <summary>Shows the selected tab's page over the page area and hides every other page.</summary>
        Private Sub UpdatePages()
            Dim shown As Control = If(_SelectedTab IsNot Nothing, _SelectedTab.TabPage, Nothing)
            For Each child As Control In Controls
                If TypeOf child Is UltraTabPageControl OrElse TypeOf child Is UltraTabSharedControlsPage Then
                    child.Bounds = DisplayRectangle
                    child.Visible = child Is shown
                End If
            Next
            If shown IsNot Nothing Then shown.BringToFront()
            Invalidate()
        End Sub

        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            UpdatePages()
        End Sub

        Protected Overrides Sub OnLayout(levent As LayoutEventArgs)
            Dim area As Rectangle = DisplayRectangle
            For Each child As Control In Controls
                If TypeOf child Is UltraTabPageControl OrElse TypeOf child Is UltraTabSharedControlsPage Then child.Bounds = area
            Next
            MyBase.OnLayout(levent)
        End Sub

        Protected Overrides Sub OnFontChanged(e As EventArgs)
            MyBase.OnFontChanged(e)
            PerformLayout()
        End Sub

        ''' <summary>The strip rectangle of each tab, in tab order.</summary>
        Private Function TabBounds(g As Graphics) As List(Of Rectangle)
            Dim result As New List(Of Rectangle)
            Dim h As Integer = StripHeight - 2
            If _Tabs.Count = 0 Then Return result
            If _TabLayoutStyle = UltraWinTabs.TabLayoutStyle.SingleRowJustified Then
                Dim w As Integer = (Width - 4) \ _Tabs.Count
                For i As Integer = 0 To _Tabs.Count - 1
                    result.Add(New Rectangle(2 + i * w, 2, w, h))
                Next
            Else
                Dim x As Integer = 2
                For Each t In _Tabs
                    Dim w As Integer = TextRenderer.MeasureText(g, If(t.Text, ""), Font).Width + 20
                    result.Add(New Rectangle(x, 2, w, h))
                    x += w
                Next
            End If
            Return result
        End Function

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If e.Button <> MouseButtons.Left Then Return
            Using g As Graphics = CreateGraphics()
                Dim bounds = TabBounds(g)
                For i As Integer = 0 To bounds.Count - 1
                    If bounds(i).Contains(e.Location) Then
                        SelectedTab = _Tabs(i)
                        Exit For
                    End If
                Next
            End Using
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            g.Clear(SystemColors.Control)
            Dim area As Rectangle = DisplayRectangle
            ControlPaint.DrawBorder(g, Rectangle.Inflate(area, 1, 1), SystemColors.ControlDark, ButtonBorderStyle.Solid)
            Dim bounds = TabBounds(g)
            For i As Integer = 0 To bounds.Count - 1
                Dim r As Rectangle = bounds(i)
                Dim selected As Boolean = _Tabs(i) Is _SelectedTab
                If selected Then
                    r = New Rectangle(r.X, r.Y - 2, r.Width, r.Height + 3)
                    g.FillRectangle(SystemBrushes.Window, r)
                End If
                g.DrawRectangle(SystemPens.ControlDark, r.X, r.Y, r.Width - 1, r.Height - 1)
                If selected Then g.DrawLine(SystemPens.Window, r.X + 1, r.Bottom - 1, r.Right - 2, r.Bottom - 1)
                TextRenderer.DrawText(g, If(_Tabs(i).Text, ""), Font, r, SystemColors.ControlText,
                                      TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.SingleLine)
            Next
        End Sub
    End Class

    ''' <summary>The tabs of an UltraTabControl, in strip order.</summary>
    Public Class UltraTabsCollection
        Inherits System.Collections.ObjectModel.Collection(Of UltraTab)

        Private ReadOnly _Owner As UltraTabControl

        Friend Sub New(owner As UltraTabControl)
            _Owner = owner
        End Sub

        Public Sub AddRange(tabs As UltraTab())
            For Each t In tabs
                Add(t)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As UltraTab)
            MyBase.InsertItem(index, item)
            item.Owner = _Owner
            _Owner.OnTabsChanged()
        End Sub
    End Class

    Public Class UltraTab
        Private _Text As String = ""
        Private _TabPage As UltraTabPageControl
        Friend Owner As UltraTabControl

        Public Property Text As String
            Get
                Return _Text
            End Get
            Set(value As String)
                _Text = value
                If Owner IsNot Nothing Then Owner.Invalidate()
            End Set
        End Property

        ''' <summary>The page shown while this tab is selected.</summary>
        Public Property TabPage As UltraTabPageControl
            Get
                Return _TabPage
            End Get
            Set(value As UltraTabPageControl)
                _TabPage = value
                If Owner IsNot Nothing Then Owner.OnTabsChanged()
            End Set
        End Property
    End Class

    ''' <summary>The container of one tab's controls.</summary>
    Public Class UltraTabPageControl
        Inherits Panel
    End Class

    ''' <summary>The container for controls meant to show on every tab; the project leaves it empty, so it stays hidden.</summary>
    Public Class UltraTabSharedControlsPage
        Inherits Panel
    End Class

End Namespace
