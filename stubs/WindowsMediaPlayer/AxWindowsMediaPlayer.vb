' Stand-in for the Windows Media Player ActiveX control, which is COM and not to be had here.
' It holds only the members that MediaPlayer and Mp3PlayerControl call. A renderer is not rebuilt:
' it plays no sound and draws no picture, but it opens the file (its length is read through
' TagLibSharp, and is unknown where TagLibSharp cannot read it), keeps the play state, runs the
' position with the clock and ends the media.
Imports System.ComponentModel

Namespace AxWMPLib

    Public Class _WMPOCXEvents_PlayStateChangeEvent
        Public newState As Integer

        Public Sub New(ByVal newState As Integer)
            Me.newState = newState
        End Sub
    End Class

    Public Class AxWindowsMediaPlayer
        Inherits Control
        Implements ISupportInitialize

        Public Event PlayStateChange(ByVal sender As Object, ByVal e As _WMPOCXEvents_PlayStateChangeEvent)
        Public Event StatusChange As EventHandler

        Private vURL As String = ""
        Private vState As WMPLib.WMPPlayState = WMPLib.WMPPlayState.wmppsStopped
        Private vMedia As WMPLib.PlayerMedia
        ' Where the position ends: the media's duration, or never for a length that is unknown.
        Private length As Double
        ' The position is startPosition plus the time the clock has run since it was last started.
        Private startPosition As Double
        Private ReadOnly clock As New Stopwatch
        Private WithEvents endTimer As New Timer With {.Interval = 100}

        Public ReadOnly Property settings As New WMPLib.PlayerSettings
        Public ReadOnly Property Ctlcontrols As WMPLib.PlayerControls
        Public Property OcxState As AxHost.State

        Public Sub New()
            Ctlcontrols = New WMPLib.PlayerControls(Me)
            BackColor = Drawing.Color.Black
        End Sub

        ''' <summary>
        ''' Opens the file and starts playing it, as the real control does by default: Ready, then
        ''' Playing. A file whose length TagLibSharp cannot read reports a duration of 0, as the
        ''' real control does before it knows one, and plays without end.
        ''' </summary>
        Public Property URL As String
            Get
                Return vURL
            End Get
            Set(ByVal value As String)
                Dim duration As Double = 0
                length = Double.PositiveInfinity
                Try
                    Using file As TagLib.File = TagLib.File.Create(value)
                        duration = file.Properties.Duration.TotalSeconds
                        length = duration
                    End Using
                Catch ex As TagLib.UnsupportedFormatException
                Catch ex As TagLib.CorruptFileException
                End Try
                vMedia = New WMPLib.PlayerMedia(value, duration)
                vURL = value
                Halt(0)
                SetState(WMPLib.WMPPlayState.wmppsReady)
                Play()
            End Set
        End Property

        Public ReadOnly Property playState As WMPLib.WMPPlayState
            Get
                Return vState
            End Get
        End Property

        Public ReadOnly Property currentMedia As WMPLib.PlayerMedia
            Get
                Return vMedia
            End Get
        End Property

        Friend Property Position As Double
            Get
                If vMedia Is Nothing Then Return 0
                Return Math.Min(startPosition + clock.Elapsed.TotalSeconds, length)
            End Get
            Set(ByVal value As Double)
                If vMedia Is Nothing Then Return
                startPosition = Math.Max(0, Math.Min(value, length))
                If clock.IsRunning Then clock.Restart() Else clock.Reset()
            End Set
        End Property

        Friend Sub Play()
            If vMedia Is Nothing OrElse vState = WMPLib.WMPPlayState.wmppsPlaying Then Return
            ' Played again after its end, the media starts over.
            If Position >= length Then Position = 0
            clock.Start()
            endTimer.Start()
            SetState(WMPLib.WMPPlayState.wmppsPlaying)
        End Sub

        Friend Sub Pause()
            If vState <> WMPLib.WMPPlayState.wmppsPlaying Then Return
            Halt(Position)
            SetState(WMPLib.WMPPlayState.wmppsPaused)
        End Sub

        Friend Sub [Stop]()
            If vMedia Is Nothing Then Return
            Halt(0)
            SetState(WMPLib.WMPPlayState.wmppsStopped)
        End Sub

        Private Sub Halt(ByVal atPosition As Double)
            clock.Reset()
            endTimer.Stop()
            startPosition = atPosition
        End Sub

        Private Sub endTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles endTimer.Tick
            If Position < length Then Return
            Halt(length)
            SetState(WMPLib.WMPPlayState.wmppsMediaEnded)
        End Sub

        Private Sub SetState(ByVal newState As WMPLib.WMPPlayState)
            If newState = vState Then Return
            vState = newState
            RaiseEvent PlayStateChange(Me, New _WMPOCXEvents_PlayStateChangeEvent(newState))
            RaiseEvent StatusChange(Me, EventArgs.Empty)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then endTimer.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
