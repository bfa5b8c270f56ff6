' Stand-in for Infragistics UltraButton (Infragistics.Win.Misc): a painted push button showing its Appearance image and text, with hot-track and pressed appearances.

Imports Infragistics.Win

Namespace Infragistics.Win.Misc

    ''' <summary>
    ''' A button drawn from three appearances: Appearance normally, HotTrackAppearance over it while
    ''' the mouse is over the button (unless UseHotTracking is False), PressedAppearance over that
    ''' while it is held down. Each overlay only replaces what it sets. Clicking raises Click.
    ''' </summary>
    Public Class UltraButton
        Inherits Control

        Private _Appearance As Appearance
        Private _HotTrackAppearance As Appearance
        Private _PressedAppearance As Appearance
        Private _ImageList As ImageList
        Private _UseHotTracking As DefaultableBoolean
        Private _Hot As Boolean
        Private _Pressed As Boolean

        ''' <summary>
        ''' Only Borderless has any effect in this stub: it drops the border in OnPaint. In
        ''' Infragistics, each UIElementButtonStyle gives the button its own look.
        ''' </summary>
        Public Property ButtonStyle As UIElementButtonStyle
        ''' <summary>
        ''' This stub stores the value but never reads it, so OnPaint always draws the button
        ''' itself. In Infragistics, UseOsThemes decides whether the button is drawn with the
        ''' operating system's theme.
        ''' </summary>
        Public Property UseOsThemes As DefaultableBoolean
        Public Property ShowFocusRect As Boolean = True
        Public Property ShowOutline As Boolean = True
        Public Property ImageTransparentColor As Color = Color.Empty

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw Or ControlStyles.Selectable Or ControlStyles.StandardClick, True)
        End Sub

        Public Property Appearance As Appearance
            Get
                If _Appearance Is Nothing Then Me.Appearance = New Appearance()
                Return _Appearance
            End Get
            Set(value As Appearance)
                SwapAppearance(_Appearance, value)
            End Set
        End Property

        Public Property HotTrackAppearance As Appearance
            Get
                If _HotTrackAppearance Is Nothing Then Me.HotTrackAppearance = New Appearance()
                Return _HotTrackAppearance
            End Get
            Set(value As Appearance)
                SwapAppearance(_HotTrackAppearance, value)
            End Set
        End Property

        Public Property PressedAppearance As Appearance
            Get
                If _PressedAppearance Is Nothing Then Me.PressedAppearance = New Appearance()
                Return _PressedAppearance
            End Get
            Set(value As Appearance)
                SwapAppearance(_PressedAppearance, value)
            End Set
        End Property

        ''' <summary>The list an Appearance.Image key or index is looked up in.</summary>
        Public Property ImageList As ImageList
            Get
                Return _ImageList
            End Get
            Set(value As ImageList)
                _ImageList = value
                Invalidate()
            End Set
        End Property

        ''' <summary>False turns the hot-track appearance off; Default and True leave it on.</summary>
        Public Property UseHotTracking As DefaultableBoolean
            Get
                Return _UseHotTracking
            End Get
            Set(value As DefaultableBoolean)
                _UseHotTracking = value
                Invalidate()
            End Set
        End Property

        Public Sub PerformClick()
            If Enabled Then OnClick(EventArgs.Empty)
        End Sub

        Private Sub SwapAppearance(ByRef field As Appearance, value As Appearance)
            If field IsNot Nothing Then RemoveHandler field.Changed, AddressOf Appearance_Changed
            field = value
            If field IsNot Nothing Then AddHandler field.Changed, AddressOf Appearance_Changed
            Invalidate()
        End Sub

        Private Sub Appearance_Changed(sender As Object, e As EventArgs)
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseEnter(e As EventArgs)
            _Hot = True
            Invalidate()
            MyBase.OnMouseEnter(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(e As EventArgs)
            _Hot = False
            Invalidate()
            MyBase.OnMouseLeave(e)
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            If e.Button = MouseButtons.Left Then
                _Pressed = True
                Focus()
                Invalidate()
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            _Pressed = False
            Invalidate()
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnKeyUp(e As KeyEventArgs)
            If e.KeyCode = Keys.Space OrElse e.KeyCode = Keys.Enter Then PerformClick()
            MyBase.OnKeyUp(e)
        End Sub

        Protected Overrides Sub OnEnabledChanged(e As EventArgs)
            _Pressed = False
            Invalidate()
            MyBase.OnEnabledChanged(e)
        End Sub

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            Invalidate()
            MyBase.OnGotFocus(e)
        End Sub

        Protected Overrides Sub OnLostFocus(e As EventArgs)
            Invalidate()
            MyBase.OnLostFocus(e)
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            Invalidate()
            MyBase.OnTextChanged(e)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            Dim hot As Boolean = Enabled AndAlso _Hot AndAlso _UseHotTracking <> DefaultableBoolean.False
            Dim pressed As Boolean = Enabled AndAlso _Pressed AndAlso _Hot

            ' The layers in order; a later layer's set value wins.
            Dim layers As New List(Of Appearance)
            If _Appearance IsNot Nothing Then layers.Add(_Appearance)
            If hot AndAlso _HotTrackAppearance IsNot Nothing Then layers.Add(_HotTrackAppearance)
            If pressed AndAlso _PressedAppearance IsNot Nothing Then layers.Add(_PressedAppearance)

            Dim back As Color = SystemColors.Control
            Dim fore As Color = ForeColor
            Dim picture As Image = Nothing
            Dim imageH As HAlign = HAlign.Default
            Dim imageV As VAlign = VAlign.Default
            For Each layer In layers
                If Not layer.BackColor.IsEmpty Then back = layer.BackColor
                If Not layer.ForeColor.IsEmpty Then fore = layer.ForeColor
                Dim layerImage As Image = layer.ResolveImage(_ImageList)
                If layerImage IsNot Nothing Then picture = layerImage
                If layer.ImageHAlign <> HAlign.Default Then imageH = layer.ImageHAlign
                If layer.ImageVAlign <> VAlign.Default Then imageV = layer.ImageVAlign
            Next
            ' Without a hot or pressed colour of its own, the state still shows as a shade.
            Dim ownStateBack As Boolean = (pressed AndAlso _PressedAppearance IsNot Nothing AndAlso Not _PressedAppearance.BackColor.IsEmpty) OrElse
                                          (hot AndAlso Not pressed AndAlso _HotTrackAppearance IsNot Nothing AndAlso Not _HotTrackAppearance.BackColor.IsEmpty)
            If pressed AndAlso Not ownStateBack Then
                back = ControlPaint.Dark(back, 0.05F)
            ElseIf hot AndAlso Not ownStateBack Then
                back = ControlPaint.Light(back, 0.5F)
            End If

            Using brush As New SolidBrush(back)
                g.FillRectangle(brush, ClientRectangle)
            End Using

            Dim area As Rectangle = Rectangle.Inflate(ClientRectangle, -3, -3)
            Dim textArea As Rectangle = area
            If picture IsNot Nothing Then
                Dim size As Size = picture.Size
                Dim x As Integer
                Dim y As Integer
                If Text.Length > 0 AndAlso imageH = HAlign.Default Then imageH = HAlign.Left
                Select Case imageH
                    Case HAlign.Left : x = area.Left
                    Case HAlign.Right : x = area.Right - size.Width
                    Case Else : x = area.Left + (area.Width - size.Width) \ 2
                End Select
                Select Case imageV
                    Case VAlign.Top : y = area.Top
                    Case VAlign.Bottom : y = area.Bottom - size.Height
                    Case Else : y = area.Top + (area.Height - size.Height) \ 2
                End Select
                If Not Enabled Then
                    ControlPaint.DrawImageDisabled(g, picture, x, y, back)
                ElseIf Not ImageTransparentColor.IsEmpty Then
                    Using attributes As New System.Drawing.Imaging.ImageAttributes()
                        attributes.SetColorKey(ImageTransparentColor, ImageTransparentColor)
                        g.DrawImage(picture, New Rectangle(x, y, size.Width, size.Height), 0, 0, size.Width, size.Height, GraphicsUnit.Pixel, attributes)
                    End Using
                Else
                    g.DrawImage(picture, x, y, size.Width, size.Height)
                End If
                If imageH = HAlign.Left Then textArea = Rectangle.FromLTRB(x + size.Width + 2, area.Top, area.Right, area.Bottom)
            End If

            If Text.Length > 0 Then
                TextRenderer.DrawText(g, Text, Font, textArea, If(Enabled, fore, SystemColors.GrayText),
                                      TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.WordBreak Or TextFormatFlags.EndEllipsis)
            End If

            If ButtonStyle <> UIElementButtonStyle.Borderless Then
                ControlPaint.DrawBorder(g, ClientRectangle, If(hot, SystemColors.Highlight, SystemColors.ControlDark), ButtonBorderStyle.Solid)
            End If
            If ShowFocusRect AndAlso Focused Then
                ControlPaint.DrawFocusRectangle(g, Rectangle.Inflate(ClientRectangle, -2, -2))
            End If
        End Sub
    End Class

End Namespace
