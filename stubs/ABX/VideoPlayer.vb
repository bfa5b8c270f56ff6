' Stand-in for ABX.VideoPlayer (the FFmpeg media player library): no sound or picture output. Play
' reads the file's length, media types and cover art with TagLibSharp, and the position runs on a
' clock at Speed.Rate while playing and not paused.
Namespace ABX.VideoPlayer

    Public Class Player
        Private ReadOnly _clock As New Diagnostics.Stopwatch()
        Private WithEvents _timer As New System.Windows.Forms.Timer()
        Private _basePosition As TimeSpan
        Private _paused As Boolean
        Private _rate As Single = 1.0F
        Private _path As String

        Public ReadOnly Property Audio As New AudioSettings()
        Public ReadOnly Property Display As New DisplaySettings()
        Public ReadOnly Property Events As New PlayerEvents()
        Public ReadOnly Property Has As New HasSettings()
        Public ReadOnly Property Media As MediaSettings
        Public ReadOnly Property Position As PositionSettings
        Public ReadOnly Property Speed As SpeedSettings

        Public Property Mute As Boolean
        Public ReadOnly Property Playing As Boolean
        Public ReadOnly Property LastError As Boolean
        Public ReadOnly Property LastErrorString As String = ""

        ' Create it on the window's thread: the position events come from a Windows Forms timer.
        Public Sub New()
            Media = New MediaSettings(Me)
            Position = New PositionSettings(Me)
            Speed = New SpeedSettings(Me)
            _timer.Interval = 25
        End Sub

        Public Sub Play(path As String)
            [Stop]()
            _LastError = False
            _LastErrorString = ""
            Try
                Using f As TagLib.File = TagLib.File.Create(path)
                    Media.Length = AudioGenie4.Length(f)
                    Has.Audio = (f.Properties.MediaTypes And TagLib.MediaTypes.Audio) <> 0
                    Has.AudioOnly = Has.Audio AndAlso (f.Properties.MediaTypes And TagLib.MediaTypes.Video) = 0
                End Using
            Catch ex As Exception
                _LastError = True
                _LastErrorString = ex.Message
                Exit Sub
            End Try
            _path = path
            _Playing = True
            _clock.Start()
            _timer.Start()
            Events.OnMediaStarted(Me)
        End Sub

        Public Sub [Stop]()
            _timer.Stop()
            _clock.Reset()
            _Playing = False
            _paused = False
            _basePosition = TimeSpan.Zero
        End Sub

        Public Sub Pause()
            Paused = True
        End Sub

        Public Property Paused As Boolean
            Get
                Return _paused
            End Get
            Set(value As Boolean)
                If value = _paused Then Exit Property
                _basePosition = Current
                _clock.Reset()
                _paused = value
                If Not _paused AndAlso _Playing Then _clock.Start()
            End Set
        End Property

        Friend Property Rate As Single
            Get
                Return _rate
            End Get
            Set(value As Single)
                _basePosition = Current
                _clock.Reset()
                _rate = value
                If _Playing AndAlso Not _paused Then _clock.Start()
            End Set
        End Property

        ' The position: where the clock was last set plus the time run since, at the rate.
        Friend Property Current As TimeSpan
            Get
                Dim ticks As Long = _basePosition.Ticks + CLng(_clock.Elapsed.Ticks * _rate)
                If Media.Length > TimeSpan.Zero AndAlso ticks > Media.Length.Ticks Then ticks = Media.Length.Ticks
                Return TimeSpan.FromTicks(ticks)
            End Get
            Set(value As TimeSpan)
                If value < TimeSpan.Zero Then value = TimeSpan.Zero
                If Media.Length > TimeSpan.Zero AndAlso value > Media.Length Then value = Media.Length
                _basePosition = value
                If _clock.IsRunning Then _clock.Restart() Else _clock.Reset()
                If _Playing Then Events.OnMediaPositionChanged(Me, value)
            End Set
        End Property

        Friend ReadOnly Property Path As String
            Get
                Return _path
            End Get
        End Property

        Private Sub _timer_Tick(sender As Object, e As EventArgs) Handles _timer.Tick
            If Not _Playing OrElse _paused Then Exit Sub
            Dim pos As TimeSpan = Current
            Events.OnMediaPositionChanged(Me, pos)
            ' At the end the clock stops and the player is no longer playing.
            If Media.Length > TimeSpan.Zero AndAlso pos >= Media.Length Then
                _timer.Stop()
                _clock.Reset()
                _basePosition = Media.Length
                _Playing = False
                Events.OnMediaEnded(Me)
            End If
        End Sub
    End Class

    Public Class AudioSettings
        Public Property Volume As Single = 1.0F
    End Class

    Public Class DisplaySettings
        Public Property Window As Control
    End Class

    Public Class HasSettings
        Public Property Audio As Boolean
        Public Property AudioOnly As Boolean
    End Class

    Public Class SpeedSettings
        Private ReadOnly _player As Player

        Friend Sub New(player As Player)
            _player = player
        End Sub

        Public Property Rate As Single
            Get
                Return _player.Rate
            End Get
            Set(value As Single)
                _player.Rate = value
            End Set
        End Property
    End Class

    ' The stand-in plays whole files, so FromStart is the same as FromBegin.
    Public Class PositionSettings
        Private ReadOnly _player As Player

        Friend Sub New(player As Player)
            _player = player
        End Sub

        Public Property FromBegin As TimeSpan
            Get
                Return _player.Current
            End Get
            Set(value As TimeSpan)
                _player.Current = value
            End Set
        End Property

        Public Property FromStart As TimeSpan
            Get
                Return _player.Current
            End Get
            Set(value As TimeSpan)
                _player.Current = value
            End Set
        End Property
    End Class

    ' Length is the whole file; Duration is the played part, which here is the whole file too.
    Public Class MediaSettings
        Private ReadOnly _player As Player

        Friend Sub New(player As Player)
            _player = player
        End Sub

        Public Property Length As TimeSpan

        Public ReadOnly Property Duration As TimeSpan
            Get
                Return Length
            End Get
        End Property

        Public Function GetMetadata() As Metadata
            Dim meta As New Metadata()
            Using f As TagLib.File = TagLib.File.Create(_player.Path)
                If f.Tag.Pictures.Length > 0 Then
                    Using ms As New IO.MemoryStream(f.Tag.Pictures(0).Data.Data)
                        Using img As Image = Image.FromStream(ms)
                            meta.Image = New Bitmap(img)
                        End Using
                    End Using
                End If
            End Using
            Return meta
        End Function
    End Class

    Public Class Metadata
        Implements IDisposable

        ' The first embedded picture (cover art), or Nothing.
        Public Property Image As Image

        Public Sub Dispose() Implements IDisposable.Dispose
            If Image IsNot Nothing Then Image.Dispose()
            Image = Nothing
        End Sub
    End Class

    Public Class PlayerEvents
        Public Event MediaStarted As EventHandler
        Public Event MediaPositionChanged As EventHandler(Of PositionEventArgs)
        Public Event MediaEnded As EventHandler

        Friend Sub OnMediaEnded(sender As Object)
            RaiseEvent MediaEnded(sender, EventArgs.Empty)
        End Sub

        Friend Sub OnMediaStarted(sender As Object)
            RaiseEvent MediaStarted(sender, EventArgs.Empty)
        End Sub

        Friend Sub OnMediaPositionChanged(sender As Object, position As TimeSpan)
            RaiseEvent MediaPositionChanged(sender, New PositionEventArgs(position.Ticks, position.Ticks))
        End Sub
    End Class

    ' Positions in ticks.
    Public Class PositionEventArgs
        Inherits EventArgs

        Public ReadOnly Property FromBegin As Long
        Public ReadOnly Property FromStart As Long

        Public Sub New(fromBegin As Long, fromStart As Long)
            Me.FromBegin = fromBegin
            Me.FromStart = fromStart
        End Sub
    End Class

End Namespace
