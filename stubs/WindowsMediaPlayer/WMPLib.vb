' Part of the stand-in for the Windows Media Player control (see AxWindowsMediaPlayer.vb): the play
' states and the settings, controls and media objects that the player hands out.
Namespace WMPLib

    Public Enum WMPPlayState
        wmppsStopped
        wmppsPaused
        wmppsPlaying
        wmppsMediaEnded
        wmppsReady
    End Enum

    Public Class PlayerSettings
        Private vVolume As Integer = 50

        ''' <summary>
        ''' Stays within 0 to 100.
        ''' </summary>
        Public Property volume As Integer
            Get
                Return vVolume
            End Get
            Set(ByVal value As Integer)
                vVolume = Math.Max(0, Math.Min(100, value))
            End Set
        End Property
    End Class

    Public Class PlayerControls
        Private ReadOnly player As AxWMPLib.AxWindowsMediaPlayer

        Friend Sub New(ByVal player As AxWMPLib.AxWindowsMediaPlayer)
            Me.player = player
        End Sub

        Public Sub play()
            player.Play()
        End Sub

        Public Sub pause()
            player.Pause()
        End Sub

        Public Sub [stop]()
            player.Stop()
        End Sub

        ''' <summary>
        ''' In seconds; a value set is kept within 0 and the duration, where the length is known.
        ''' </summary>
        Public Property currentPosition As Double
            Get
                Return player.Position
            End Get
            Set(ByVal value As Double)
                player.Position = value
            End Set
        End Property

        Public ReadOnly Property currentPositionString As String
            Get
                Return PlayerMedia.ToClock(player.Position)
            End Get
        End Property
    End Class

    Public Class PlayerMedia
        Public ReadOnly Property sourceURL As String
        ''' <summary>
        ''' In seconds.
        ''' </summary>
        Public ReadOnly Property duration As Double

        Friend Sub New(ByVal sourceURL As String, ByVal duration As Double)
            Me.sourceURL = sourceURL
            Me.duration = duration
        End Sub

        Public ReadOnly Property durationString As String
            Get
                Return ToClock(duration)
            End Get
        End Property

        ''' <summary>
        ''' Seconds as mm:ss, e.g. 215.6 as 03:35.
        ''' </summary>
        Friend Shared Function ToClock(ByVal seconds As Double) As String
            Dim whole As Integer = CInt(Math.Floor(seconds))
            Return String.Format("{0:00}:{1:00}", whole \ 60, whole Mod 60)
        End Function
    End Class

End Namespace
