' Stand-in for Infragistics UltraFormattedLinkLabel (Infragistics.Win.FormattedLinkLabel): a label that draws its Value as simple formatted text (coloured spans, line breaks, rules).

Imports Infragistics.Win

Namespace Infragistics.Win.FormattedLinkLabel

    Public Enum TreatValueAs
        Text
        FormattedText
    End Enum

    ''' <summary>
    ''' Draws Value with the Appearance's font, colours and alignment, wrapping at spaces. With
    ''' TreatValueAs FormattedText the value is markup: &lt;span style="color:…"&gt;, &lt;b&gt;,
    ''' &lt;i&gt;, &lt;u&gt;, &lt;br /&gt; and &lt;hr/&gt; are honoured, other tags are left out,
    ''' the entities &amp;amp; &amp;lt; &amp;gt; &amp;quot; &amp;apos; &amp;nbsp; and &amp;#N; are
    ''' decoded, and runs of white space (line ends included) show as one space.
    ''' </summary>
    Public Class UltraFormattedLinkLabel
        Inherits Control

        Private _Appearance As Appearance
        Private _Value As Object
        Private _TreatValueAs As TreatValueAs
        Private _BorderStyle As UIElementBorderStyle

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
        End Sub

        Public Property Appearance As Appearance
            Get
                If _Appearance Is Nothing Then Me.Appearance = New Appearance()
                Return _Appearance
            End Get
            Set(value As Appearance)
                If _Appearance IsNot Nothing Then RemoveHandler _Appearance.Changed, AddressOf Appearance_Changed
                _Appearance = value
                If _Appearance IsNot Nothing Then AddHandler _Appearance.Changed, AddressOf Appearance_Changed
                Invalidate()
            End Set
        End Property

        Public Property Value As Object
            Get
                Return _Value
            End Get
            Set(value As Object)
                _Value = value
                Invalidate()
            End Set
        End Property

        Public Property TreatValueAs As TreatValueAs
            Get
                Return _TreatValueAs
            End Get
            Set(value As TreatValueAs)
                _TreatValueAs = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Solid draws a one-pixel frame; None and Default draw none.</summary>
        Public Property BorderStyle As UIElementBorderStyle
            Get
                Return _BorderStyle
            End Get
            Set(value As UIElementBorderStyle)
                _BorderStyle = value
                Invalidate()
            End Set
        End Property

        Private Sub Appearance_Changed(sender As Object, e As EventArgs)
            Invalidate()
        End Sub

        ' One piece of text in one colour and style; Rule marks an <hr/>, Break a <br />.
        Private Class Piece
            Public Text As String
            Public Color As Color
            Public Style As FontStyle
            Public IsSpace As Boolean
            Public IsBreak As Boolean
            Public IsRule As Boolean
            Public Width As Single
        End Class

        ''' <summary>Cuts markup into word, space, break and rule pieces.</summary>
        Private Shared Function ParseMarkup(markup As String, baseStyle As FontStyle) As List(Of Piece)
            Dim pieces As New List(Of Piece)
            Dim colors As New Stack(Of Color)
            colors.Push(Color.Empty)
            ' The span stack records what each open span pushed, so </span> pops only its own colour.
            Dim spanPushed As New Stack(Of Boolean)
            Dim bold As Integer = 0, italic As Integer = 0, underline As Integer = 0
            Dim text As New System.Text.StringBuilder()

            Dim flush = Sub()
                            If text.Length = 0 Then Return
                            Dim style As FontStyle = baseStyle
                            If bold > 0 Then style = style Or FontStyle.Bold
                            If italic > 0 Then style = style Or FontStyle.Italic
                            If underline > 0 Then style = style Or FontStyle.Underline
                            AddWords(pieces, text.ToString(), colors.Peek(), style)
                            text.Clear()
                        End Sub

            Dim i As Integer = 0
            While i < markup.Length
                Dim c As Char = markup(i)
                If c = "<"c Then
                    Dim close As Integer = markup.IndexOf(">"c, i + 1)
                    Dim nameStart As Integer = If(i + 1 < markup.Length AndAlso markup(i + 1) = "/"c, i + 2, i + 1)
                    If close > 0 AndAlso nameStart < markup.Length AndAlso Char.IsLetter(markup(nameStart)) Then
                        Dim tag As String = markup.Substring(i + 1, close - i - 1)
                        Dim isEnd As Boolean = tag.StartsWith("/")
                        Dim body As String = tag.TrimStart("/"c).TrimEnd("/"c).Trim()
                        Dim nameLength As Integer = 0
                        While nameLength < body.Length AndAlso Char.IsLetterOrDigit(body(nameLength))
                            nameLength += 1
                        End While
                        Dim name As String = body.Substring(0, nameLength).ToLowerInvariant()
                        flush()
                        ' Names not listed here, such as "a", are dropped, so a link shows as
                        ' plain text and no link event is raised. Infragistics
                        ' UltraFormattedLinkLabel draws links as clickable and raises LinkClicked
                        ' when one is clicked.
                        Select Case name
                            Case "br"
                                pieces.Add(New Piece With {.IsBreak = True})
                            Case "hr"
                                pieces.Add(New Piece With {.IsRule = True})
                            Case "b", "strong"
                                bold = Math.Max(0, bold + If(isEnd, -1, 1))
                            Case "i", "em"
                                italic = Math.Max(0, italic + If(isEnd, -1, 1))
                            Case "u"
                                underline = Math.Max(0, underline + If(isEnd, -1, 1))
                            Case "span"
                                If isEnd Then
                                    If spanPushed.Count > 0 AndAlso spanPushed.Pop() AndAlso colors.Count > 1 Then colors.Pop()
                                Else
                                    Dim spanColor As Color = StyleColor(body.Substring(nameLength))
                                    spanPushed.Push(Not spanColor.IsEmpty)
                                    If Not spanColor.IsEmpty Then colors.Push(spanColor)
                                End If
                        End Select
                        i = close + 1
                        Continue While
                    End If
                ElseIf c = "&"c Then
                    Dim semi As Integer = markup.IndexOf(";"c, i + 1)
                    If semi > 0 AndAlso semi - i <= 10 Then
                        Dim decoded As String = DecodeEntity(markup.Substring(i + 1, semi - i - 1))
                        If decoded IsNot Nothing Then
                            text.Append(decoded)
                            i = semi + 1
                            Continue While
                        End If
                    End If
                End If
                text.Append(c)
                i += 1
            End While
            flush()
            Return pieces
        End Function

        ''' <summary>The colour of a style="color:…" attribute, or Empty.</summary>
        Private Shared Function StyleColor(attributes As String) As Color
            Dim m = System.Text.RegularExpressions.Regex.Match(attributes, "(?:^|[\s;""'])color\s*:\s*([^;""']+)", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            If Not m.Success Then Return Color.Empty
            Try
                Return ColorTranslator.FromHtml(m.Groups(1).Value.Trim())
            Catch ex As Exception
                Return Color.Empty
            End Try
        End Function

        Private Shared Function DecodeEntity(name As String) As String
            Select Case name.ToLowerInvariant()
                Case "amp" : Return "&"
                Case "lt" : Return "<"
                Case "gt" : Return ">"
                Case "quot" : Return """"
                Case "apos" : Return "'"
                Case "nbsp" : Return ChrW(160)
            End Select
            Dim code As Integer
            If name.StartsWith("#x", StringComparison.OrdinalIgnoreCase) Then
                If Integer.TryParse(name.Substring(2), System.Globalization.NumberStyles.HexNumber, Nothing, code) AndAlso code > 0 AndAlso code < &HD800 Then Return ChrW(code)
            ElseIf name.StartsWith("#") Then
                If Integer.TryParse(name.Substring(1), code) AndAlso code > 0 AndAlso code < &HD800 Then Return ChrW(code)
            End If
            Return Nothing
        End Function

        ''' <summary>Splits text into words and single spaces; any run of white space is one space.</summary>
        Private Shared Sub AddWords(pieces As List(Of Piece), text As String, color As Color, style As FontStyle)
            Dim word As New System.Text.StringBuilder()
            For Each ch As Char In text
                If Char.IsWhiteSpace(ch) AndAlso ch <> ChrW(160) Then
                    If word.Length > 0 Then
                        pieces.Add(New Piece With {.Text = word.ToString(), .Color = color, .Style = style})
                        word.Clear()
                    End If
                    Dim last As Piece = If(pieces.Count > 0, pieces(pieces.Count - 1), Nothing)
                    If last Is Nothing OrElse Not last.IsSpace Then pieces.Add(New Piece With {.Text = " ", .Color = color, .Style = style, .IsSpace = True})
                Else
                    word.Append(ch)
                End If
            Next
            If word.Length > 0 Then pieces.Add(New Piece With {.Text = word.ToString(), .Color = color, .Style = style})
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            Dim look As Appearance = Appearance
            g.Clear(If(look.BackColor.IsEmpty, BackColor, look.BackColor))
            Dim fore As Color = If(look.ForeColor.IsEmpty, ForeColor, look.ForeColor)

            Using baseFont As Font = look.FontData.CreateFont(Font)
                Dim raw As String = If(_Value Is Nothing, "", _Value.ToString())
                Dim pieces As List(Of Piece)
                If _TreatValueAs = TreatValueAs.FormattedText Then
                    pieces = ParseMarkup(raw, baseFont.Style)
                Else
                    pieces = New List(Of Piece)
                    Dim lines = raw.Replace(vbCrLf, vbLf).Split(ControlChars.Lf)
                    For n As Integer = 0 To lines.Length - 1
                        If n > 0 Then pieces.Add(New Piece With {.IsBreak = True})
                        AddWords(pieces, lines(n), Color.Empty, baseFont.Style)
                    Next
                End If
                DrawPieces(g, pieces, baseFont, fore, look)
            End Using

            If _BorderStyle = UIElementBorderStyle.Solid Then
                ControlPaint.DrawBorder(g, ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid)
            End If
        End Sub

        ''' <summary>Measures the pieces, wraps them into lines at spaces and draws them aligned.</summary>
        Private Sub DrawPieces(g As Graphics, pieces As List(Of Piece), baseFont As Font, fore As Color, look As Appearance)
            Dim fonts As New Dictionary(Of FontStyle, Font)
            Dim fontFor = Function(style As FontStyle) As Font
                              If style = baseFont.Style Then Return baseFont
                              If Not fonts.ContainsKey(style) Then fonts(style) = New Font(baseFont, style)
                              Return fonts(style)
                          End Function
            Using format As StringFormat = CType(StringFormat.GenericTypographic.Clone(), StringFormat)
                format.FormatFlags = format.FormatFlags Or StringFormatFlags.MeasureTrailingSpaces
                For Each p In pieces
                    If p.Text IsNot Nothing Then p.Width = g.MeasureString(p.Text, fontFor(p.Style), PointF.Empty, format).Width
                Next

                Dim pad As Integer = 2
                Dim maxWidth As Single = Math.Max(1, Width - 2 * pad)
                Dim lineHeight As Single = baseFont.GetHeight(g)

                ' Lines of pieces; a rule is a line holding only its piece.
                Dim lines As New List(Of List(Of Piece))
                Dim current As New List(Of Piece)
                Dim x As Single = 0
                Dim endLine = Sub()
                                  While current.Count > 0 AndAlso current(current.Count - 1).IsSpace
                                      current.RemoveAt(current.Count - 1)
                                  End While
                                  lines.Add(current)
                                  current = New List(Of Piece)
                                  x = 0
                              End Sub
                Dim k As Integer = 0
                While k < pieces.Count
                    Dim p As Piece = pieces(k)
                    If p.IsBreak Then
                        endLine()
                    ElseIf p.IsRule Then
                        If current.Count > 0 Then endLine()
                        current.Add(p)
                        endLine()
                    ElseIf p.IsSpace Then
                        If current.Count > 0 Then current.Add(p) : x += p.Width
                    Else
                        ' Words written together (e.g. across a span's end) wrap as one.
                        Dim groupWidth As Single = 0
                        Dim last As Integer = k
                        While last < pieces.Count AndAlso pieces(last).Text IsNot Nothing AndAlso Not pieces(last).IsSpace
                            groupWidth += pieces(last).Width
                            last += 1
                        End While
                        If current.Count > 0 AndAlso x + groupWidth > maxWidth Then endLine()
                        For n As Integer = k To last - 1
                            current.Add(pieces(n))
                            x += pieces(n).Width
                        Next
                        k = last
                        Continue While
                    End If
                    k += 1
                End While
                If current.Count > 0 OrElse lines.Count = 0 Then endLine()

                Dim total As Single = lines.Count * lineHeight
                Dim y As Single
                Select Case look.TextVAlign
                    Case VAlign.Middle : y = (Height - total) / 2
                    Case VAlign.Bottom : y = Height - pad - total
                    Case Else : y = pad
                End Select
                For Each line In lines
                    If line.Count = 1 AndAlso line(0).IsRule Then
                        Using pen As New Pen(fore)
                            g.DrawLine(pen, pad, y + lineHeight / 2, Width - pad, y + lineHeight / 2)
                        End Using
                    Else
                        Dim lineWidth As Single = 0
                        For Each p In line
                            lineWidth += p.Width
                        Next
                        Dim lx As Single
                        Select Case look.TextHAlign
                            Case HAlign.Center : lx = (Width - lineWidth) / 2
                            Case HAlign.Right : lx = Width - pad - lineWidth
                            Case Else : lx = pad
                        End Select
                        For Each p In line
                            Using brush As New SolidBrush(If(p.Color.IsEmpty, fore, p.Color))
                                g.DrawString(p.Text, fontFor(p.Style), brush, lx, y, format)
                            End Using
                            lx += p.Width
                        Next
                    End If
                    y += lineHeight
                Next
            End Using
            For Each f In fonts.Values
                f.Dispose()
            Next
        End Sub
    End Class

End Namespace
