' Stand-in for Infragistics UltraColorPicker (Infragistics.Win.UltraWinEditors, Infragistics.Win.UltraColorPalette): a colour box that opens a ColorDialog to pick a colour.

Namespace Infragistics.Win.UltraColorPalette

    Public Enum ColorPickerEditorStyle
        [Default]
        SlimPopup
    End Enum

End Namespace

Namespace Infragistics.Win.UltraWinEditors

    ''' <summary>
    ''' Shows a swatch of Color and its name. A click raises Click and, unless ReadOnly, opens a
    ''' ColorDialog; a new colour from it (or from code) raises ColorChanged and becomes the text.
    ''' </summary>
    Public Class UltraColorPicker
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Private _Color As Color = Color.Empty

        Public Event ColorChanged As EventHandler

        Public Property [ReadOnly] As Boolean
        Public Property Style As UltraColorPalette.ColorPickerEditorStyle

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw Or ControlStyles.Selectable Or ControlStyles.StandardClick, True)
            Size = New Size(120, 23)
        End Sub

        Public Property Color As Color
            Get
                Return _Color
            End Get
            Set(value As Color)
                If value = _Color Then Return
                _Color = value
                Text = If(value.IsEmpty, "", If(value.IsNamedColor, value.Name, $"{value.R}, {value.G}, {value.B}"))
                Invalidate()
                RaiseEvent ColorChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            Invalidate()
        End Sub

        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            If [ReadOnly] OrElse Not Enabled Then Return
            ' This stub opens the standard Windows ColorDialog. The Infragistics UltraColorPicker
            ' instead drops down its own colour palette from the editor.
            Using dialog As New ColorDialog()
                dialog.Color = _Color
                dialog.FullOpen = True
                If dialog.ShowDialog(FindForm()) = DialogResult.OK Then Color = dialog.Color
            End Using
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            Invalidate()
            MyBase.OnTextChanged(e)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            g.Clear(If(Enabled AndAlso Not [ReadOnly], SystemColors.Window, SystemColors.Control))
            Dim h As Integer = Height
            Dim swatch As New Rectangle(3, 3, Math.Max(1, h * 2 - 6), Math.Max(1, h - 7))
            If Not _Color.IsEmpty Then
                Using brush As New SolidBrush(_Color)
                    g.FillRectangle(brush, swatch)
                End Using
            End If
            g.DrawRectangle(SystemPens.ControlText, swatch)
            Dim arrowWidth As Integer = If([ReadOnly], 0, 16)
            Dim textArea As Rectangle = Rectangle.FromLTRB(swatch.Right + 4, 0, Width - arrowWidth, h)
            TextRenderer.DrawText(g, Text, Font, textArea, If(Enabled, SystemColors.WindowText, SystemColors.GrayText),
                                  TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.SingleLine)
            If arrowWidth > 0 Then
                ' A small down arrow marks the part that opens the picker.
                Dim cx As Integer = Width - arrowWidth \ 2 - 1
                Dim cy As Integer = h \ 2
                g.FillPolygon(SystemBrushes.ControlText, New Point() {New Point(cx - 4, cy - 2), New Point(cx + 4, cy - 2), New Point(cx, cy + 2)})
            End If
            ControlPaint.DrawBorder(g, ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid)
            If Focused Then ControlPaint.DrawFocusRectangle(g, Rectangle.Inflate(ClientRectangle, -2, -2))
        End Sub

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            Invalidate()
            MyBase.OnGotFocus(e)
        End Sub

        Protected Overrides Sub OnLostFocus(e As EventArgs)
            Invalidate()
            MyBase.OnLostFocus(e)
        End Sub
    End Class

End Namespace
