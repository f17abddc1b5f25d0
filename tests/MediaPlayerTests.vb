Imports System.IO
Imports WMPLib

Public Class MediaPlayerTests
    Inherits FolderTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test opens its own MediaPlayer from the
    ''' display's video button.
    ''' </summary>
    Private ReadOnly video As CalreTor.MediaPlayer = Open(Of CalreTor.MediaPlayer)(Forms.DisplayForm.pbVideo)

    ''' <summary>
    ''' Clicks Open and picks the files in its dialog, as a user types their names and presses Open.
    ''' </summary>
    Private Sub OpenFiles(ByVal ParamArray names As String())
        video.OpenFileX.InitialDirectory = folder
        ' The timer is started before Open is clicked so that its tick can fill the dialog once it
        ' is up; disposing it in that first tick makes it answer only once.
        Dim answer As New Timer With {.Interval = 200}
        AddHandler answer.Tick, Sub()
                                    answer.Dispose()
                                    ' The names go in quoted and separated by spaces, as several
                                    ' files are typed into one box; the dialog's private combo box
                                    ' and button are reached through Field.
                                    CType(Field(video.OpenFileX, "fileNameComboBox"), ComboBox).Text = """" & String.Join(""" """, names) & """"
                                    CType(Field(video.OpenFileX, "openSaveButton"), Button).PerformClick()
                                End Sub
        answer.Start()
        video.btnOpen.PerformClick()
    End Sub

    <Fact>
    Public Sub OpenLoadsTheLastVideoAndPlaysIt()
        Avi(Path.Combine(folder, "first.avi"), 100)
        Dim last = Avi(Path.Combine(folder, "last.AVI"), 100)
        File.WriteAllText(Path.Combine(folder, "notes.txt"), "")

        ' The text file is among the picks, yet the player must end on last.AVI, upper-case
        ' extension and all.
        OpenFiles("first.avi", "last.AVI", "notes.txt")

        Assert.Equal(last, video.AxMediaPlayer.URL)
        Assert.Equal(WMPPlayState.wmppsPlaying, video.AxMediaPlayer.playState)
        Assert.True(Forms.DisplayForm.TimerLoad.Enabled)

        Dim song = Mp3(Path.Combine(folder, "song.Mp3"), 10)
        OpenFiles("song.Mp3")
        Assert.Equal(song, video.AxMediaPlayer.URL)
    End Sub

    <Fact>
    Public Sub PlayButtonPausesAndResumes()
        Avi(Path.Combine(folder, "clip.avi"), 100)
        OpenFiles("clip.avi")

        video.btnPlay.PerformClick()
        Assert.Equal(WMPPlayState.wmppsPaused, video.AxMediaPlayer.playState)
        video.btnPlay.PerformClick()
        Assert.Equal(WMPPlayState.wmppsPlaying, video.AxMediaPlayer.playState)
    End Sub

    <Fact>
    Public Sub AfterTheEndThePlayButtonPlaysAgain()
        ' Ten frames at 25 per second last 0.4 s, so playback reaches its end quickly.
        Avi(Path.Combine(folder, "clip.avi"), 10)
        OpenFiles("clip.avi")
        WaitUntil(Function() video.AxMediaPlayer.playState = WMPPlayState.wmppsMediaEnded)

        video.btnPlay.PerformClick()
        Assert.Equal(WMPPlayState.wmppsPlaying, video.AxMediaPlayer.playState)
    End Sub

    <Fact>
    Public Sub VolumeButtonsMoveByTen()
        ' The volume starts at 50, so one step up gives 60 and two down give 40.
        video.btnSoundUp.PerformClick()
        Assert.Equal(60, video.AxMediaPlayer.settings.volume)
        video.btnSoundDown.PerformClick()
        video.btnSoundDown.PerformClick()
        Assert.Equal(40, video.AxMediaPlayer.settings.volume)
    End Sub

    <Fact>
    Public Sub CloseReturnsToTheButtonBar()
        video.btnClose.PerformClick()
        Assert.True(video.IsDisposed)
        Assert.True(Forms.DisplayForm.panelButoane.Visible)
    End Sub

End Class
