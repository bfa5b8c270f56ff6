' Stand-in for Infragistics Win (Infragistics.Win): the Appearance and FontData objects the designers fill in, and the plain enums they set.

Namespace Infragistics.Win

    Public Enum DefaultableBoolean
        [Default]
        [True]
        [False]
    End Enum

    Public Enum HAlign
        [Default]
        Left
        Center
        Right
    End Enum

    Public Enum VAlign
        [Default]
        Top
        Middle
        Bottom
    End Enum

    Public Enum GradientStyle
        [Default]
        None
        VerticalUp
    End Enum

    Public Enum UIElementButtonStyle
        [Default]
        Borderless
        Wp7FlatButton
        Onenote2007MonthCalendarNSDayButton
    End Enum

    Public Enum UIElementBorderStyle
        [Default]
        None
        Solid
    End Enum

    ''' <summary>
    ''' Colours, image, alignment and font for a control. Empty colours, Nothing image and Default
    ''' alignments mean "not set", so the control falls back to its own value. Every change raises
    ''' Changed, which the owning control uses to repaint.
    ''' </summary>
    Public Class Appearance
        Friend Event Changed As EventHandler

        Private _BackColor As Color = Color.Empty
        Private _ForeColor As Color = Color.Empty
        Private _Image As Object
        Private _TextHAlign As HAlign
        Private _TextVAlign As VAlign
        Private ReadOnly _FontData As New FontData(Me)

        Public Property AlphaLevel As Short
        Public Property BackGradientStyle As GradientStyle
        Public Property ImageHAlign As HAlign
        Public Property ImageVAlign As VAlign

        Public Property BackColor As Color
            Get
                Return _BackColor
            End Get
            Set(value As Color)
                _BackColor = value
                OnChanged()
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                Return _ForeColor
            End Get
            Set(value As Color)
                _ForeColor = value
                OnChanged()
            End Set
        End Property

        ''' <summary>An Image, or the key (String) or index (Integer) of an image in the control's ImageList.</summary>
        Public Property Image As Object
            Get
                Return _Image
            End Get
            Set(value As Object)
                _Image = value
                OnChanged()
            End Set
        End Property

        Public ReadOnly Property FontData As FontData
            Get
                Return _FontData
            End Get
        End Property

        ''' <summary>"Left", "Center", "Right" or "Default".</summary>
        Public Property TextHAlignAsString As String
            Get
                Return _TextHAlign.ToString()
            End Get
            Set(value As String)
                _TextHAlign = CType([Enum].Parse(GetType(HAlign), value, True), HAlign)
                OnChanged()
            End Set
        End Property

        ''' <summary>"Top", "Middle", "Bottom" or "Default".</summary>
        Public Property TextVAlignAsString As String
            Get
                Return _TextVAlign.ToString()
            End Get
            Set(value As String)
                _TextVAlign = CType([Enum].Parse(GetType(VAlign), value, True), VAlign)
                OnChanged()
            End Set
        End Property

        Friend ReadOnly Property TextHAlign As HAlign
            Get
                Return _TextHAlign
            End Get
        End Property

        Friend ReadOnly Property TextVAlign As VAlign
            Get
                Return _TextVAlign
            End Get
        End Property

        Friend Sub OnChanged()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' Resolves Image to a picture: an Image as it is, a String key or Integer index through the
        ''' list. Nothing when unset or not found.
        ''' </summary>
        Friend Function ResolveImage(list As ImageList) As Image
            If TypeOf _Image Is Image Then Return DirectCast(_Image, Image)
            If list Is Nothing OrElse _Image Is Nothing Then Return Nothing
            If TypeOf _Image Is String Then
                If list.Images.ContainsKey(CStr(_Image)) Then Return list.Images(CStr(_Image))
            ElseIf TypeOf _Image Is Integer Then
                Dim index As Integer = CInt(_Image)
                If index >= 0 AndAlso index < list.Images.Count Then Return list.Images(index)
            End If
            Return Nothing
        End Function
    End Class

    ''' <summary>
    ''' Font settings layered over a control's own font: an empty Name or a zero size keeps the base
    ''' font's, and Default styles keep the base font's style.
    ''' </summary>
    Public Class FontData
        Private ReadOnly _Owner As Appearance
        Private _Name As String = ""
        Private _SizeInPoints As Single
        Private _Bold As DefaultableBoolean
        Private _Italic As DefaultableBoolean
        Private _Underline As DefaultableBoolean

        Friend Sub New(owner As Appearance)
            _Owner = owner
        End Sub

        Public Property Name As String
            Get
                Return _Name
            End Get
            Set(value As String)
                _Name = If(value, "")
                _Owner.OnChanged()
            End Set
        End Property

        Public Property SizeInPoints As Single
            Get
                Return _SizeInPoints
            End Get
            Set(value As Single)
                _SizeInPoints = value
                _Owner.OnChanged()
            End Set
        End Property

        Public Property Bold As DefaultableBoolean
            Get
                Return _Bold
            End Get
            Set(value As DefaultableBoolean)
                _Bold = value
                _Owner.OnChanged()
            End Set
        End Property

        Public Property Italic As DefaultableBoolean
            Get
                Return _Italic
            End Get
            Set(value As DefaultableBoolean)
                _Italic = value
                _Owner.OnChanged()
            End Set
        End Property

        Public Property Underline As DefaultableBoolean
            Get
                Return _Underline
            End Get
            Set(value As DefaultableBoolean)
                _Underline = value
                _Owner.OnChanged()
            End Set
        End Property

        ''' <summary>A new font: these settings over baseFont. The caller disposes it.</summary>
        Friend Function CreateFont(baseFont As Font) As Font
            Dim family As String = If(_Name.Length > 0, _Name, baseFont.FontFamily.Name)
            Dim size As Single = If(_SizeInPoints > 0, _SizeInPoints, baseFont.SizeInPoints)
            Dim style As FontStyle = baseFont.Style
            style = ApplyStyle(style, FontStyle.Bold, _Bold)
            style = ApplyStyle(style, FontStyle.Italic, _Italic)
            style = ApplyStyle(style, FontStyle.Underline, _Underline)
            Return New Font(family, size, style, GraphicsUnit.Point)
        End Function

        Private Shared Function ApplyStyle(style As FontStyle, flag As FontStyle, value As DefaultableBoolean) As FontStyle
            If value = DefaultableBoolean.True Then Return style Or flag
            If value = DefaultableBoolean.False Then Return style And Not flag
            Return style
        End Function
    End Class

End Namespace
