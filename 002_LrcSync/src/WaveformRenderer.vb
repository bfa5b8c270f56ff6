' Draws an audio waveform, a time grid, lyric time ranges and a playback cursor onto a caller's
' PictureBox, and lets the mouse edit that view. Callers run Initialize first; every later public
' call and every mouse handler returns early until it has run and after Clear. State changes only
' set fields and call Render, which invalidates the control, so all drawing happens in one Paint
' handler. The view is the pair _viewStartSeconds and _zoomFactor, and every pixel-to-time
' conversion goes through both. Dragging a lyric edge changes the shared entry objects in place
' and raises LyricTimeChanged on release; a left click elsewhere raises SeekRequested.
Imports System.Drawing.Drawing2D

''' <summary>
''' 波形可视化渲染引擎 — 在用户提供的 PictureBox 上绘制波形与歌词区间
''' </summary>
Public Class WaveformRenderer
    Implements IMessageFilter

    ''' <summary>
    ''' Raised by a plain left click on the waveform with the clicked time in milliseconds; the
    ''' cursor has already moved there when it fires.
    ''' </summary>
    Public Event SeekRequested(sender As Object, positionMs As Double)

    ''' <summary>
    ''' Raised once, on mouse release after a lyric edge drag, with the entry's Index value (not its
    ''' list position) and its final start and end in milliseconds.
    ''' </summary>
    Public Event LyricTimeChanged(sender As Object, entryIndex As Integer, _
                                   newStartMs As Double, newEndMs As Double)

    ''' <summary>
    ''' One amplitude per 1/_peaksPerSecond seconds of audio; a value of 1.0 reaches the full drawn
    ''' height above and below the centre line.
    ''' </summary>
    Private _peaks As Single()
    Private _durationSeconds As Double
    Private _peaksPerSecond As Integer = 100

    ''' <summary>
    ''' WithEvents lets the Handles clauses below attach the mouse and resize handlers; Paint is
    ''' attached by hand in Initialize.
    ''' </summary>
    Private WithEvents _pictureBox As PictureBox

    ''' <summary>当前视口起始位置（秒），用于平移导航</summary>
    Private _viewStartSeconds As Double = 0

    ''' <summary>当前缩放倍数（1.0D = 10 秒/屏）</summary>
    Private _zoomFactor As Double = 1.0D

    ''' <summary>
    ''' Drawn as the red cursor; set by UpdatePosition and by a seek click.
    ''' </summary>
    Private _currentPositionMs As Double = 0
    Private _isInitialized As Boolean = False

    ''' <summary>
    ''' Kept by reference, so the edge drag changes StartTimeMs and EndTimeMs on the caller's own
    ''' entry objects.
    ''' </summary>
    Private _lyrics As List(Of WaveformLyricEntry)
    ''' <summary>
    ''' Compared with each entry's Index, not with its list position; -1 selects nothing.
    ''' </summary>
    Private _selectedLyricIndex As Integer = -1

    ''' <summary>
    ''' Zoom bounds give 40 seconds per screen at most and 0.625 seconds at least.
    ''' </summary>
    Private Const ZOOM_MIN As Double = 0.25
    Private Const ZOOM_MAX As Double = 16.0
    Private Const BASE_SECONDS_PER_SCREEN As Double = 10.0

    Private _colorBackground As Color = Color.FromArgb(255, 15, 15, 20)
    Private _colorWaveform As Color = Color.FromArgb(255, 110, 240, 110)
    Private _colorCursor As Color = Color.FromArgb(255, 255, 60, 60)
    Private _colorCenterLine As Color = Color.FromArgb(60, 100, 100, 100)
    Private _colorTimeTick As Color = Color.FromArgb(120, 160, 160, 160)
    Private _colorLyricFill As Color = Color.FromArgb(35, 100, 180, 255)
    Private _colorLyricFillSelected As Color = Color.FromArgb(55, 255, 200, 80)
    Private _colorLyricBorder As Color = Color.FromArgb(180, 100, 180, 255)
    Private _colorLyricBorderSelected As Color = Color.FromArgb(220, 255, 200, 80)
    Private _colorLyricText As Color = Color.White
    Private _colorDivider As Color = Color.FromArgb(200, 120, 200, 255)
    Private _colorDividerHover As Color = Color.FromArgb(255, 255, 220, 80)

    ''' <summary>
    ''' True only during a right-button pan, from MouseDown until MouseUp.
    ''' </summary>
    Private _isDragging As Boolean = False
    Private _dragStartX As Integer
    Private _dragStartViewSeconds As Double

    ''' <summary>
    ''' Non-None only during a left-button edge drag; it takes priority over panning and hover in
    ''' MouseMove.
    ''' </summary>
    Private _dragDivider As DividerType = DividerType.None
    Private _dragDividerEntryIndex As Integer = -1
    Private _dragDividerOriginalMs As Double

    ''' <summary>
    ''' Hover state lets DrawLyricDividers widen and recolour the edge under the pointer.
    ''' </summary>
    Private _hoverDivider As DividerType = DividerType.None
    Private _hoverDividerEntryIndex As Integer = -1
    ''' <summary>
    ''' Greatest horizontal distance in pixels at which the pointer still picks an edge.
    ''' </summary>
    Private Const DIVIDER_HIT_PIXELS As Integer = 5

    Private _backBuffer As Bitmap

    Public ReadOnly Property IsInitialized As Boolean
        Get
            Return _isInitialized
        End Get
    End Property

    ''' <summary>
    ''' peaks and durationSeconds together define the time axis; the view resets to time 0 at zoom
    ''' 1, a 10 second screen.
    ''' </summary>
    Public Sub Initialize(peaks As Single(), durationSeconds As Double, _
                          peaksPerSecond As Integer, target As PictureBox)
        _peaks = peaks
        _durationSeconds = durationSeconds
        _peaksPerSecond = peaksPerSecond
        _pictureBox = target
        _viewStartSeconds = 0
        _currentPositionMs = 0
        _zoomFactor = 1.0
        ' Set before the handlers are wired, because Paint and the message filter both check this
        ' flag first.
        _isInitialized = True

        ' 启用双缓冲防止 PictureBox 本身闪烁
        _pictureBox.GetType().GetProperty("DoubleBuffered", _
            System.Reflection.BindingFlags.Instance Or _
            System.Reflection.BindingFlags.NonPublic).SetValue( _
            _pictureBox, True, Nothing)
        ' 绑定 Paint 事件，让用户在自己的容器上看到绘制效果
        RemoveHandler _pictureBox.Paint, AddressOf PictureBox_Paint
        ' Removing before adding keeps one Paint handler and one message filter when Initialize is
        ' called more than once.
        AddHandler _pictureBox.Paint, AddressOf PictureBox_Paint
        Application.RemoveMessageFilter(Me)
        Application.AddMessageFilter(Me)
        ' With no Image set, PictureBox paints no picture under what the Paint handler draws.
        _pictureBox.Image = Nothing
        _pictureBox.Invalidate()
    End Sub

    ''' <summary>
    ''' A Nothing or empty list simply hides the lyric layer; entries are not copied.
    ''' </summary>
    Public Sub UpdateLyrics(lyrics As List(Of WaveformLyricEntry))
        _lyrics = lyrics
        Render()
    End Sub

    ''' <summary>
    ''' Keeps the cursor inside the view by paging: once it passes 70% of the screen, the view jumps
    ''' so it sits at 30%.
    ''' </summary>
    Public Sub UpdatePosition(positionMs As Double)
        If Not _isInitialized Then Return
        _currentPositionMs = positionMs
        Dim timeSec As Double = positionMs / 1000.0
        Dim visibleSec As Double = VisibleSeconds
        Dim cursorOffsetSec As Double = timeSec - _viewStartSeconds
        ' Example at zoom 1 (10 s shown) with the view at 0: a position of 7.5 s is past 7 s, so
        ' the view moves to 4.5 s.
        If cursorOffsetSec > visibleSec * 0.7 Then
            _viewStartSeconds = timeSec - visibleSec * 0.3
            ClampViewStart()
        ElseIf cursorOffsetSec < 0 Then
            ' A cursor left of the view, such as after a backward seek, is also put at 30%, never
            ' before time 0.
            _viewStartSeconds = Math.Max(0, timeSec - visibleSec * 0.3)
        End If
        Render()
    End Sub

    ''' <summary>
    ''' The message filter stays registered, but PreFilterMessage ignores all input while
    ''' _isInitialized is False.
    ''' </summary>
    Public Sub Clear()
        _isInitialized = False
        _peaks = Nothing
        _lyrics = Nothing
        _dragDivider = DividerType.None
        _dragDividerEntryIndex = -1
        _isDragging = False
        If _pictureBox IsNot Nothing Then
            RemoveHandler _pictureBox.Paint, AddressOf PictureBox_Paint
            _pictureBox.Image = Nothing
            _pictureBox.Invalidate()
        End If
        If _backBuffer IsNot Nothing Then
            _backBuffer.Dispose()
            _backBuffer = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Only marks the control dirty; WinForms merges repeated calls and PictureBox_Paint draws
    ''' later.
    ''' </summary>
    Public Sub Render()
        If _isInitialized AndAlso _pictureBox IsNot Nothing Then
            _pictureBox.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Values outside 0.25 to 16 are clamped, and the view start is clamped again because a wider
    ''' view lowers the largest allowed start.
    ''' </summary>
    Public Property ZoomFactor As Double
        Get
            Return _zoomFactor
        End Get
        Set(value As Double)
            _zoomFactor = Math.Max(ZOOM_MIN, Math.Min(ZOOM_MAX, value))
            ClampViewStart()
            Render()
        End Set
    End Property

    Public Property SelectedLyricIndex As Integer
        Get
            Return _selectedLyricIndex
        End Get
        Set(value As Integer)
            _selectedLyricIndex = value
            Render()
        End Set
    End Property

    ''' <summary>
    ''' Zoom 2 shows 5 seconds, zoom 0.25 shows 40.
    ''' </summary>
    Private ReadOnly Property VisibleSeconds As Double
        Get
            Return BASE_SECONDS_PER_SCREEN / _zoomFactor
        End Get
    End Property


    ''' <summary>
    ''' Example: width 1000 at zoom 1 gives 0.01 s per pixel; with the view at 10 s, a time of 12.5
    ''' s maps to x = 250, and times before the view give negative x.
    ''' </summary>
    Private Function SecondsToX(timeSec As Double, w As Integer) As Integer
        Dim visibleSec As Double = VisibleSeconds
        Dim secondsPerPixel As Double = visibleSec / w
        Dim rawX As Double = (timeSec - _viewStartSeconds) / secondsPerPixel

        If Double.IsNaN(rawX) Then
            ' A time that gives no pixel coordinate returns 0, as converting it straight to Integer
            ' would overflow.
            Return 0
        End If

        ' Times far off-screen are clamped to one million pixels so CInt stays inside Integer
        ' range; callers only test whether x falls in 0 to w-1.
        rawX = Math.Max(-1000000, Math.Min(1000000, rawX))
        Return CInt(rawX)
    End Function

    ''' <summary>
    ''' Inverse of SecondsToX for the current view, used by the edge drag; with the view at 10 s and
    ''' 0.01 s per pixel, x = 250 gives 12.5 s.
    ''' </summary>
    Private Function XToSeconds(x As Integer, w As Integer) As Double
        '波形X坐标与时间的换算
        Dim visibleSec As Double = VisibleSeconds
        Dim secondsPerPixel As Double = visibleSec / w
        Return _viewStartSeconds + x * secondsPerPixel
    End Function


    Private Sub PictureBox_Paint(sender As Object, e As PaintEventArgs)
        ' Nothing is drawn, not even the background, without peaks.
        If Not _isInitialized OrElse _peaks Is Nothing OrElse _peaks.Length = 0 Then Return

        'e直接绘制到设备的画布上，省去本地的缓冲区，和后台缓冲交换画布的时间消耗
        Dim g As Graphics = e.Graphics
        Dim w As Integer = _pictureBox.ClientSize.Width
        Dim h As Integer = _pictureBox.ClientSize.Height
        ' A minimized or collapsed control has a zero client size, which would make
        ' secondsPerPixel infinite.
        If w < 1 OrElse h < 1 Then Return

        g.SmoothingMode = SmoothingMode.HighSpeed
        g.Clear(_colorBackground)

        ' The waveform is centred at 40% of the height; a full peak reaches the top and 80% down,
        ' leaving the bottom band for lyric text.
        Dim centerY As Integer = CInt(h * 0.4)

        Dim visibleSec As Double = VisibleSeconds
        Dim secondsPerPixel As Double = visibleSec / w

        '画一条分界线
        Using divPen As New Pen(_colorCenterLine, 1)
            g.DrawLine(divPen, 0, centerY, w, centerY)
        End Using

        ' Layers are drawn back to front: grid, lyric fills and text, waveform, edges, cursor.
        DrawTimeTicks(g, w, h, visibleSec, secondsPerPixel)

        DrawLyrics(g, w, h, secondsPerPixel)

        ' One vertical line per pixel column, taken from the single peak at that column's start
        ' time rather than a maximum over the column.
        For x As Integer = 0 To w - 1
            ' Example: view start 10 s, x = 250, 0.01 s per pixel and 100 peaks per second give
            ' peak index 1250.
            Dim peakIdx As Integer = CInt(Math.Floor((_viewStartSeconds + x * secondsPerPixel) * _peaksPerSecond))
            ' Columns before time 0 or past the last peak stay background.
            If peakIdx < 0 OrElse peakIdx >= _peaks.Length Then Continue For
            Dim peakVal As Single = _peaks(peakIdx)
            Dim amplWf As Integer = CInt(h * 0.4)

            Dim wform As Integer = CInt(peakVal * amplWf)
            If wform <= 0 Then Continue For
            ' Louder columns are brighter: a peak of 0.3 gives brightness 0.6, so red 110 becomes
            ' 66; quiet peaks keep at least 10% of the colour.
            Dim brightness As Single = Math.Max(0.1F, Math.Min(1.0F, peakVal * 2.0F))
            Dim r As Integer = CInt(_colorWaveform.R * brightness)
            Dim g2 As Integer = CInt(_colorWaveform.G * brightness)
            Dim b As Integer = CInt(_colorWaveform.B * brightness)

            Using wavePen As New Pen(Color.FromArgb(_colorWaveform.A, r, g2, b), 1)
                g.DrawLine(wavePen, x, centerY - wform, x, centerY + wform)
            End Using
        Next

        DrawLyricDividers(g, w, h)

        ' Drawn last so the cursor is never covered; an off-screen position is simply skipped.
        Dim cursorX As Integer = CInt((_currentPositionMs / 1000.0 - _viewStartSeconds) / secondsPerPixel)
        If cursorX >= 0 AndAlso cursorX < w Then
            Using curPen As New Pen(_colorCursor, 2)
                g.DrawLine(curPen, cursorX, 0, cursorX, h)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Fills each visible entry's range across the full height and writes its text along the
    ''' bottom; the selected entry gets the warmer fill.
    ''' </summary>
    Private Sub DrawLyrics(g As Graphics, w As Integer, h As Integer, _
                           secondsPerPixel As Double)
        If _lyrics Is Nothing OrElse _lyrics.Count = 0 Then Return

        Dim visibleSec As Double = VisibleSeconds
        Dim viewEndMs As Double = (_viewStartSeconds + visibleSec) * 1000.0
        Dim viewStartMs As Double = _viewStartSeconds * 1000.0
        Using textFont As New Font("Segoe UI", 8, FontStyle.Regular)
            For Each entry In _lyrics
                ' Skips entries wholly outside the view, comparing milliseconds with milliseconds.
                If entry.EndTimeMs < viewStartMs OrElse entry.StartTimeMs > viewEndMs Then Continue For

                Dim startX As Integer = SecondsToX(entry.StartTimeMs / 1000, w)
                Dim endX As Integer = SecondsToX(entry.EndTimeMs / 1000, w)

                ' Edges past the screen are pinned to 0 and w-1, so partly visible entries fill
                ' only their visible part.
                Dim x1 As Integer = Math.Max(0, startX)
                Dim x2 As Integer = Math.Min(w - 1, endX)
                Dim width As Integer = x2 - x1
                If width < 1 Then Continue For

                Dim fillColor As Color = If(entry.Index = _selectedLyricIndex, _
                    _colorLyricFillSelected, _colorLyricFill)

                Using fillBrush As New SolidBrush(fillColor)
                    g.FillRectangle(fillBrush, x1, 0, width, h)
                End Using

                ' Text is skipped for ranges of 10 pixels or less, where it could not be read.
                If Not String.IsNullOrEmpty(entry.Text) AndAlso width > 10 Then
                    Dim textSize As SizeF = g.MeasureString(entry.Text, textFont)
                    Dim textX As Single = x1 + (width - textSize.Width) / 2
                    Dim textY As Single = h - textSize.Height - 3

                    ' Text wider than its range is aligned to the left edge plus 2 pixels instead
                    ' of being centred.
                    If textX < x1 + 2 Then textX = x1 + 2

                    Dim clipRect As New RectangleF(x1, textY, width, textSize.Height)
                    ' The clip keeps long text inside its own range; ResetClip afterwards stops it
                    ' from cutting later layers.
                    g.SetClip(clipRect)
                    Using textBrush As New SolidBrush(_colorLyricText)
                        g.DrawString(entry.Text, textFont, textBrush, textX, textY)
                    End Using
                    g.ResetClip()
                End If
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Draws each visible entry's start and end edges above the waveform, each with a triangular
    ''' grip at the top.
    ''' </summary>
    Private Sub DrawLyricDividers(g As Graphics, w As Integer, h As Integer)
        If _lyrics Is Nothing OrElse _lyrics.Count = 0 Then Return

        Dim visibleSec As Double = VisibleSeconds
        Dim viewEndMs As Double = (_viewStartSeconds + visibleSec) * 1000.0
        Dim viewStartMs As Double = _viewStartSeconds * 1000.0

        For Each entry In _lyrics
            If entry.EndTimeMs < viewStartMs OrElse entry.StartTimeMs > viewEndMs Then Continue For
            Dim startX As Integer = SecondsToX(entry.StartTimeMs / 1000.0, w)
            ' Each edge is tested alone, so an entry reaching past the screen still shows its
            ' visible edge.
            If startX >= 0 AndAlso startX < w Then
                Dim isStartHover As Boolean = (_hoverDividerEntryIndex = entry.Index AndAlso _hoverDivider = DividerType.StartTime)
                Dim isStartDrag As Boolean = (_dragDividerEntryIndex = entry.Index AndAlso _dragDivider = DividerType.StartTime)
                Dim isStartSelected As Boolean = (entry.Index = _selectedLyricIndex)
                ' Hover or drag outranks selection: the edge turns the hover colour at width 3,
                ' otherwise the selected or normal border colour at 1.5.
                Dim startGripColor As Color = If(isStartHover OrElse isStartDrag, _
                    _colorDividerHover, If(isStartSelected, _colorLyricBorderSelected, _colorLyricBorder))
                Dim startPenWidth As Single = If(isStartHover OrElse isStartDrag, 3, 1.5F)

                Using startPen As New Pen(startGripColor, startPenWidth)
                    g.DrawLine(startPen, startX, 0, startX, h)
                End Using
                DrawDividerGrip(g, startX, startGripColor, True)
            End If
            Dim endX As Integer = SecondsToX(entry.EndTimeMs / 1000.0, w)
            If endX >= 0 AndAlso endX < w Then
                Dim isEndHover As Boolean = (_hoverDividerEntryIndex = entry.Index AndAlso _hoverDivider = DividerType.EndTime)
                Dim isEndDrag As Boolean = (_dragDividerEntryIndex = entry.Index AndAlso _dragDivider = DividerType.EndTime)
                Dim isEndSelected As Boolean = (entry.Index = _selectedLyricIndex)
                Dim endGripColor As Color = If(isEndHover OrElse isEndDrag, _
                    _colorDividerHover, If(isEndSelected, _colorLyricBorderSelected, _colorLyricBorder))
                Dim endPenWidth As Single = If(isEndHover OrElse isEndDrag, 3, 1.5F)

                Using endPen As New Pen(endGripColor, endPenWidth)
                    g.DrawLine(endPen, endX, 0, endX, h)
                End Using
                DrawDividerGrip(g, endX, endGripColor, False)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Grips are 12 pixels tall and 6 wide; a start grip points right and an end grip points left,
    ''' both into the entry's range.
    ''' </summary>
    Private Sub DrawDividerGrip(g As Graphics, x As Integer, gripColor As Color, isStart As Boolean)
        Dim gripHalfWidth As Integer = 6

        Dim points As Point()
        If isStart Then
            points = {
                New Point(x, 0),
                New Point(x + gripHalfWidth, gripHalfWidth),
                New Point(x, gripHalfWidth * 2)
            }
        Else
            points = {
                New Point(x, 0),
                New Point(x - gripHalfWidth, gripHalfWidth),
                New Point(x, gripHalfWidth * 2)
            }
        End If

        Using gripBrush As New SolidBrush(gripColor)
            g.FillPolygon(gripBrush, points)
        End Using
    End Sub

    ''' <summary>
    ''' The grid step follows the visible span: zoom 1 (10 s) uses 1 s, zoom 4 (2.5 s) uses 0.5 s,
    ''' zoom 16 (0.625 s) uses 0.25 s.
    ''' </summary>
    Private Sub DrawTimeTicks(g As Graphics, w As Integer, h As Integer, _
                              visibleSec As Double, secondsPerPixel As Double)
        Dim step_sec As Double
        If visibleSec <= 2 Then
            step_sec = 0.25
        ElseIf visibleSec <= 5 Then
            step_sec = 0.5
        ElseIf visibleSec <= 15 Then
            step_sec = 1
        ElseIf visibleSec <= 60 Then
            step_sec = 5
        Else
            step_sec = 10
        End If

        ' First multiple of the step at or after the view start: a 3.2 s start with a 0.5 s step
        ' gives ceiling(6.4) × 0.5 = 3.5 s.
        Dim firstTick As Double = Math.Ceiling(_viewStartSeconds / step_sec) * step_sec

        Using tickPen As New Pen(_colorTimeTick, 1)
            tickPen.DashStyle = DashStyle.Dot
            Using labelFont As New Font("Segoe UI", 7, FontStyle.Regular)
                Using tickBrush As New SolidBrush(_colorTimeTick)
                    Dim t As Double = firstTick
                    While t < _viewStartSeconds + visibleSec
                        Dim x As Integer = CInt((t - _viewStartSeconds) / secondsPerPixel)
                        If x >= 0 AndAlso x < w Then
                            g.DrawLine(tickPen, x, 0, x, h)
                            Dim tickLabel As String
                            ' Labels read minutes:seconds; 75.5 s gives "1:15.5" with steps under
                            ' one second and "1:15" otherwise.
                            Dim min As Integer = CInt(Math.Floor(t / 60))
                            Dim sec As Double = t - min * 60
                            If step_sec < 1 Then
                                tickLabel = $"{min}:{sec:00.0}"
                            Else
                                tickLabel = $"{min}:{CInt(Math.Floor(sec)):00}"
                            End If
                            g.DrawString(tickLabel, labelFont, tickBrush, x + 2, 2)
                        End If
                        t += step_sec
                    End While
                End Using
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' A view is never before 0 nor past the point where its right edge meets the end of the audio;
    ''' audio shorter than the view keeps the start at 0.
    ''' </summary>
    Private Sub ClampViewStart()
        If _viewStartSeconds < 0 Then _viewStartSeconds = 0
        Dim maxStart As Double = Math.Max(0, _durationSeconds - VisibleSeconds)
        If _viewStartSeconds > maxStart Then _viewStartSeconds = maxStart
    End Sub

    ''' <summary>
    ''' Returns the nearest start or end edge within DIVIDER_HIT_PIXELS of mouseX as an entry Index
    ''' and edge kind, or -1 and None.
    ''' </summary>
    Private Sub HitTestDivider(mouseX As Integer, w As Integer, _
                                ByRef entryIndex As Integer, ByRef divType As DividerType)
        entryIndex = -1
        divType = DividerType.None
        If _lyrics Is Nothing OrElse _lyrics.Count = 0 Then Return

        Dim viewStartMs As Double = _viewStartSeconds * 1000.0
        Dim viewEndMs As Double = (_viewStartSeconds + VisibleSeconds) * 1000.0
        ' Starting just past the hit range means only edges within 5 pixels can win.
        Dim bestDist As Integer = DIVIDER_HIT_PIXELS + 1

        For Each entry In _lyrics
            If entry.EndTimeMs < viewStartMs OrElse entry.StartTimeMs > viewEndMs Then Continue For
            Dim startX As Integer = SecondsToX(entry.StartTimeMs / 1000.0, w)
            Dim dist As Integer = Math.Abs(mouseX - startX)
            ' Strict less-than keeps the first edge found on a tie, so when one entry's end meets
            ' the next entry's start, the earlier entry's end is chosen.
            If dist <= DIVIDER_HIT_PIXELS AndAlso dist < bestDist Then
                bestDist = dist
                entryIndex = entry.Index
                divType = DividerType.StartTime
            End If
            Dim endX As Integer = SecondsToX(entry.EndTimeMs / 1000.0, w)
            dist = Math.Abs(mouseX - endX)
            If dist <= DIVIDER_HIT_PIXELS AndAlso dist < bestDist Then
                bestDist = dist
                entryIndex = entry.Index
                divType = DividerType.EndTime
            End If
        Next
    End Sub


    ''' <summary>
    ''' A left press on an edge starts an edge drag; a left press elsewhere does nothing here and is
    ''' left to MouseClick; a right press starts a pan.
    ''' </summary>
    Private Sub PictureBox_MouseDown(sender As Object, e As MouseEventArgs) _
        Handles _pictureBox.MouseDown
        If Not _isInitialized Then Return
        Dim w As Integer = _pictureBox.ClientSize.Width
        If w < 1 Then Return

        If e.Button = MouseButtons.Left Then
            Dim entryIdx As Integer = -1
            Dim divType As DividerType
            HitTestDivider(e.X, w, entryIdx, divType)
            If entryIdx >= 0 AndAlso divType <> DividerType.None Then
                _dragDivider = divType
                _dragDividerEntryIndex = entryIdx
                ' The entry is looked up by Index, matching what HitTestDivider returns.
                Dim entry As WaveformLyricEntry = _lyrics.Find(
                    Function(l) l.Index = entryIdx)
                If entry IsNot Nothing Then
                    _dragDividerOriginalMs = If(divType = DividerType.StartTime, _
                        entry.StartTimeMs, entry.EndTimeMs)
                End If
                _pictureBox.Cursor = Cursors.SizeWE
                Render()
                Return
            End If
        ElseIf e.Button = MouseButtons.Right Then
            _isDragging = True
            _dragStartX = e.X
            _dragStartViewSeconds = _viewStartSeconds
            _pictureBox.Cursor = Cursors.Hand
        End If
    End Sub

    ''' <summary>
    ''' One handler serves three modes in priority order: edge drag, pan, and otherwise hover
    ''' tracking.
    ''' </summary>
    Private Sub PictureBox_MouseMove(sender As Object, e As MouseEventArgs) _
        Handles _pictureBox.MouseMove
        If Not _isInitialized Then Return
        Dim w As Integer = _pictureBox.ClientSize.Width
        If w < 1 Then Return

        If _dragDivider <> DividerType.None Then
            Dim newMs As Double = XToSeconds(e.X, w) * 1000.0
            ' The dragged time is limited to the audio, 0 to the duration.
            newMs = Math.Max(0, Math.Min(newMs, _durationSeconds * 1000.0))
            Dim entry As WaveformLyricEntry = _lyrics?.Find(Function(l) l.Index = _dragDividerEntryIndex)
            If entry IsNot Nothing Then
                If _dragDivider = DividerType.StartTime Then
                    ' Each edge must stay at least 50 ms from the other; a move that breaks this
                    ' is ignored, and the edge stays where it was.
                    If newMs < entry.EndTimeMs - 50 Then entry.StartTimeMs = newMs
                Else
                    If newMs > entry.StartTimeMs + 50 Then entry.EndTimeMs = newMs
                End If
                Render()
                Return
            End If
        ElseIf _isDragging Then
            Dim secPerPx As Double = VisibleSeconds / w
            Dim deltaPx As Integer = e.X - _dragStartX
            ' Offset is measured from the press point, not the last move, so rounding does not add
            ' up; dragging right moves the view earlier.
            _viewStartSeconds = _dragStartViewSeconds - deltaPx * secPerPx
            ClampViewStart()
            Render()
        Else
            Dim hoverIdx As Integer = -1
            Dim hoverDiv As DividerType
            HitTestDivider(e.X, w, hoverIdx, hoverDiv)
            ' Repaint and cursor changes happen only when the hovered edge changes, not on every
            ' move.
            If hoverIdx <> _hoverDividerEntryIndex OrElse hoverDiv <> _hoverDivider Then
                _hoverDividerEntryIndex = hoverIdx
                _hoverDivider = hoverDiv
                If hoverDiv <> DividerType.None Then
                    _pictureBox.Cursor = Cursors.SizeWE
                Else
                    _pictureBox.Cursor = Cursors.Default
                End If
                Render()
            End If
        End If
    End Sub

    ''' <summary>
    ''' LyricTimeChanged is raised only here, once per drag, carrying the values left by the last
    ''' MouseMove.
    ''' </summary>
    Private Sub PictureBox_MouseUp(sender As Object, e As MouseEventArgs) _
        Handles _pictureBox.MouseUp
        If _dragDivider <> DividerType.None Then
            Dim entry As WaveformLyricEntry = _lyrics?.Find(Function(l) l.Index = _dragDividerEntryIndex)
            If entry IsNot Nothing Then
                RaiseEvent LyricTimeChanged(Me, entry.Index, _
                    entry.StartTimeMs, entry.EndTimeMs)
            End If
            _dragDivider = DividerType.None
            _dragDividerEntryIndex = -1
            _pictureBox.Cursor = Cursors.Default
            Render()
        ElseIf _isDragging Then
            _isDragging = False
            _pictureBox.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Left clicks only, and none while a pan or edge drag flag is still set.
    ''' </summary>
    Private Sub PictureBox_MouseClick(sender As Object, e As MouseEventArgs) _
        Handles _pictureBox.MouseClick
        If Not _isInitialized OrElse _isDragging OrElse _dragDivider <> DividerType.None Then Return
        If e.Button <> MouseButtons.Left Then Return
        Dim w As Integer = _pictureBox.ClientSize.Width
        If w < 1 Then Return

        Dim entryIdx As Integer = -1
        Dim divType As DividerType
        HitTestDivider(e.X, w, entryIdx, divType)
        ' A click on an edge is taken as grabbing it, not as a seek.
        If divType <> DividerType.None Then Return

        Dim secPerPx As Double = VisibleSeconds / w
        Dim timeMs As Double = (_viewStartSeconds + e.X * secPerPx) * 1000.0
        ' Clicks past the end of the audio are ignored.
        If timeMs < 0 OrElse timeMs > _durationSeconds * 1000.0 Then Return

        _currentPositionMs = timeMs
        Render()
        RaiseEvent SeekRequested(Me, timeMs)
    End Sub

    ''' <summary>
    ''' Zooms by 1.25 per wheel step, keeping the time under the pointer at the same x.
    ''' </summary>
    Private Sub PictureBox_MouseWheel(sender As Object, e As MouseEventArgs) _
        Handles _pictureBox.MouseWheel
        If Not _isInitialized Then Return
        Dim w As Integer = _pictureBox.ClientSize.Width
        If w < 1 Then Return

        Dim secPerPx As Double = VisibleSeconds / w
        ' Example: width 1000, zoom 1, view at 0 and x = 500 give 5 s under the pointer.
        Dim mouseTimeSeconds As Double = _viewStartSeconds + e.X * secPerPx

        If e.Delta > 0 Then
            _zoomFactor = Math.Min(ZOOM_MAX, _zoomFactor * 1.25)
        Else
            _zoomFactor = Math.Max(ZOOM_MIN, _zoomFactor / 1.25)
        End If

        ' After zooming in to 1.25 the screen shows 8 s (0.008 s per pixel), so the new start is 5
        ' − 500 × 0.008 = 1 s.
        Dim newSecPerPx As Double = BASE_SECONDS_PER_SCREEN / _zoomFactor / w
        _viewStartSeconds = mouseTimeSeconds - e.X * newSecPerPx
        ClampViewStart()
        Render()
    End Sub

    ''' <summary>
    ''' Mono hands wheel turns to the focused control, and the PictureBox never has focus, so
    ''' the turns are taken from the message loop while the pointer is over the waveform.
    ''' </summary>
    Private Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
        ' Returning True uses up the message, so the focused control does not also scroll.
        Const WM_MOUSEWHEEL As Integer = &H20A
        If m.Msg <> WM_MOUSEWHEEL OrElse Not _isInitialized OrElse Not _pictureBox.IsHandleCreated Then Return False
        Dim pt As Point = _pictureBox.PointToClient(Control.MousePosition)
        If Not _pictureBox.ClientRectangle.Contains(pt) Then Return False
        ' The high word of wParam is the signed wheel delta.
        Dim delta As Integer = (CInt(m.WParam.ToInt64() >> 16 And &HFFFF) << 16) >> 16
        PictureBox_MouseWheel(_pictureBox, New MouseEventArgs(MouseButtons.None, 0, pt.X, pt.Y, delta))
        Return True
    End Function

    ''' <summary>
    ''' Only repaints; the view start is not clamped for the new width, since that clamp depends on
    ''' seconds, not pixels.
    ''' </summary>
    Private Sub PictureBox_Resize(sender As Object, e As EventArgs) _
        Handles _pictureBox.Resize
        If Not _isInitialized Then Return
        Render()
    End Sub

    ''' <summary>
    ''' Centres the given time unless that would put the view outside the audio, where
    ''' ClampViewStart pins it.
    ''' </summary>
    Public Sub ScrollToPosition(positionMs As Double)
        If Not _isInitialized Then Return
        Dim timeSec As Double = positionMs / 1000.0
        _viewStartSeconds = timeSec - VisibleSeconds / 2
        ClampViewStart()
        Render()
    End Sub

    ''' <summary>
    ''' Goes through ZoomFactor so the 1.5 step is clamped, the view re-clamped and a repaint
    ''' queued.
    ''' </summary>
    Public Sub ZoomIn()
        ZoomFactor *= 1.5
    End Sub

    Public Sub ZoomOut()
        ZoomFactor /= 1.5
    End Sub

    ''' <summary>
    ''' Shows the whole track when zoom limits allow: 40 s of audio gives zoom 0.25; 100 s would
    ''' need 0.1, so it stays at 0.25 and shows the first 40 s.
    ''' </summary>
    Public Sub ZoomToFit()
        If Not _isInitialized Then Return
        If _durationSeconds <= 0 Then Return

        _zoomFactor = Math.Max(ZOOM_MIN, Math.Min(ZOOM_MAX, _
            BASE_SECONDS_PER_SCREEN / _durationSeconds))
        _viewStartSeconds = 0
        Render()
    End Sub

    ''' <summary>
    ''' Kind of lyric edge found by hit testing or being dragged; None means no edge.
    ''' </summary>
    Private Enum DividerType
        None = 0
        StartTime = 1
        EndTime = 2
    End Enum

End Class
