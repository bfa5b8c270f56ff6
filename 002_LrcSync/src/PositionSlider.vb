''' <summary>
''' Helper class to keep a slider updated based on the position of a Player.
''' Also allows scrolling the player position with the slider.
''' </summary>
Public Class PositionSlider
	Private ReadOnly _player As ABX.VideoPlayer.Player
	Private ReadOnly _bar As System.Windows.Forms.TrackBar
	Private ReadOnly _wholeFile As Boolean
	Private _updating As Boolean = False

	Public Sub New(player As ABX.VideoPlayer.Player, bar As System.Windows.Forms.TrackBar, wholeFile As Boolean)
		_player = player
		_bar = bar
		_wholeFile = wholeFile
		_bar.Minimum = 0
		_bar.Maximum = 1
		_bar.Value = 0
		_bar.TickStyle = System.Windows.Forms.TickStyle.None

		AddHandler _bar.Scroll, AddressOf Bar_Scroll
		AddHandler _player.Events.MediaPositionChanged, AddressOf Player_PositionChanged
		AddHandler _player.Events.MediaStarted, AddressOf Player_Started
	End Sub

	Public Sub Detach()
		RemoveHandler _bar.Scroll, AddressOf Bar_Scroll
		RemoveHandler _player.Events.MediaPositionChanged, AddressOf Player_PositionChanged
		RemoveHandler _player.Events.MediaStarted, AddressOf Player_Started
	End Sub

	Public Sub Refresh()
		If Not _player.Playing Then
			SetBar(1, 0)
		Else
			If _wholeFile Then
				SetBar(_player.Media.Length.TotalMilliseconds, _player.Position.FromBegin.TotalMilliseconds)
			Else
				SetBar(_player.Media.Duration.TotalMilliseconds, _player.Position.FromStart.TotalMilliseconds)
			End If
		End If
	End Sub

	Private Sub Player_Started(sender As Object, e As EventArgs)
		Refresh()
	End Sub

	''' <summary>
	''' Position events give tick counts, so they are converted to milliseconds to match the bar's
	''' scale, which is one unit per millisecond.
	''' </summary>
	Private Sub Player_PositionChanged(sender As Object, e As ABX.VideoPlayer.PositionEventArgs)
		If _wholeFile Then
			SetBar(_player.Media.Length.TotalMilliseconds, TimeSpan.FromTicks(e.FromBegin).TotalMilliseconds)
		Else
			SetBar(_player.Media.Duration.TotalMilliseconds, TimeSpan.FromTicks(e.FromStart).TotalMilliseconds)
		End If
	End Sub

	Private Sub SetBar(lengthMs As Double, positionMs As Double)
		If Not _bar.IsDisposed Then
			' Length and position are clamped into TrackBar's Integer range. For example, length 0
			' gives a Maximum of 1, and a position of 5000 against length 3000 gives Value 3000.
			Dim maxVal As Integer = CType(Math.Max(1, Math.Min(lengthMs, Integer.MaxValue)), Integer)
			Dim val As Integer = CType(Math.Max(0, Math.Min(positionMs, maxVal)), Integer)
			' Stays True only while the bar is being changed here, so Bar_Scroll does not treat
			' these updates as user seeks.
			_updating = True
			Try
				If _bar.Maximum <> maxVal Then
					' Value is reset before a smaller Maximum is applied, so it never sits outside
					' the new range.
					If _bar.Value > maxVal Then
						_bar.Value = 0
					End If
					_bar.Maximum = maxVal
					' Steps are 1/20 and 1/200 of the range, with a floor of 1. A 200000 ms range
					' gives steps of 10000 and 1000.
					_bar.LargeChange = Math.Max(1, maxVal \ 20)
					_bar.SmallChange = Math.Max(1, maxVal \ 200)
				End If
				If _bar.Value <> val Then
					_bar.Value = val
				End If
			Finally
				_updating = False
			End Try
		End If
	End Sub

	Private Sub Bar_Scroll(sender As Object, e As EventArgs)
		' Seeking happens only while playing. The bar value is already in milliseconds, so it is
		' used directly as the new position.
		If Not _updating AndAlso _player.Playing Then
			Dim ts As TimeSpan = TimeSpan.FromMilliseconds(_bar.Value)
			If _wholeFile Then
				_player.Position.FromBegin = ts
			Else
				_player.Position.FromStart = ts
			End If
		End If
	End Sub
End Class
