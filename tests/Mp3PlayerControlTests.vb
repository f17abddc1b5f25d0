Imports System.IO
Imports WMPLib

''' <summary>
''' Tests of the music player control on MP3 files made by Media.Mp3 in the test folder; each frame
''' lasts about 0.026 s, so frame counts set how long a track plays.
''' </summary>
Public Class Mp3PlayerControlTests
    Inherits FolderTests

    Private ReadOnly music As CalreTor.Mp3PlayerControl = Open(Of CalreTor.Mp3PlayerControl)(Forms.DisplayForm.pbMusic)

    ''' <summary>
    ''' What Add Folder does once its dialog has named the folder.
    ''' </summary>
    Private Sub AddFolder()
        ' Pather is not public, so SetField puts the folder there as the dialog would.
        SetField(music, "Pather", folder)
        music.FileCollector()
    End Sub

    Private Function Track(ByVal name As String, ByVal frames As Integer, Optional ByVal title As String = Nothing, Optional ByVal artist As String = "") As String
        Return Mp3(Path.Combine(folder, name), frames, title, artist)
    End Function

    Private Sub DoubleClick(ByVal track As String)
        ' lstMusic shows names and lstLinks the paths at the same indexes, so the track's index in
        ' lstLinks selects it in lstMusic.
        music.lstMusic.SelectedIndex = Array.IndexOf(Names(music.lstLinks), track)
        Raise(music.lstMusic, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0))
    End Sub

    Private Function Names(ByVal list As ListBox) As String()
        Return list.Items.Cast(Of String).ToArray()
    End Function

    <Fact>
    Public Sub AddFolderListsItsMp3FilesThenThoseOfItsSubfolders()
        Directory.CreateDirectory(Path.Combine(folder, "sub", "deeper"))
        Dim paths = {Track("one.mp3", 10), Track(Path.Combine("sub", "two.mp3"), 10), Track(Path.Combine("sub", "deeper", "three.mp3"), 10)}
        File.WriteAllText(Path.Combine(folder, "notes.txt"), "")

        AddFolder()

        ' Files of the folder itself come first, then those of sub and then of deeper; notes.txt
        ' is left out and each name is shown without .mp3.
        Assert.Equal({"one", "two", "three"}, Names(music.lstMusic))
        Assert.Equal(paths, Names(music.lstLinks))
    End Sub

    <Fact>
    Public Sub AddFileListsTheFolderItNames()
        ' The second path is rooted on Windows, so Path.Combine returns it unchanged and the fixed
        ' folder is used.
        Dim named = Path.Combine(Environment.CurrentDirectory, "D:\Muzica\Internet\09.06.2011")
        Assert.NotNull(Cancelling(AddressOf music.btnAddFile.PerformClick))
        Assert.Empty(music.lstMusic.Items)
        Directory.CreateDirectory(named)
        Try
            Mp3(Path.Combine(named, "song.mp3"), 10)
            music.btnAddFile.PerformClick()
            Assert.Equal({"song"}, Names(music.lstMusic))
        Finally
            ' The folder is deleted with its contents even when an assertion fails.
            Directory.Delete(named, True)
        End Try
    End Sub

    <Fact>
    Public Sub DoubleClickPlaysTheTrackWithItsTagAndTotalTime()
        Dim one = Track("one.mp3", 100, "Song One", "Artist One")
        Dim two = Track("two.mp3", 100)
        AddFolder()

        DoubleClick(one)
        Assert.Equal(WMPPlayState.wmppsPlaying, music.AxMp3Player.playState)
        Assert.Equal("Song One", music.lblTitle.Text)
        Assert.Equal("Artist One", music.lblName.Text)
        ' 100 frames last about 2.6 s, which the clock shows as 00:02, whole seconds rounded down.
        Assert.Equal("00:02", music.pbTrack.lblTotalTime.Text)

        DoubleClick(two)
        Assert.Equal(two, music.AxMp3Player.URL)
        ' The second file has no ID3v1 block, so placeholder texts take the place of title and
        ' artist.
        Assert.Equal("Unknown Title", music.lblTitle.Text)
        Assert.Equal("Unknown Artist", music.lblName.Text)
    End Sub

    <Fact>
    Public Sub SeekButtonsMoveFiveSecondsAndThePositionShows()
        ' 500 frames last about 13 s, room for a 5-second jump.
        Dim track = Me.Track("long.mp3", 500)
        AddFolder()
        DoubleClick(track)

        Raise(music.pbForward, "OnClick", EventArgs.Empty)
        ' The label and bar are refreshed on their own, so the test waits until both show the new
        ' position.
        WaitUntil(Function() music.pbTrack.lblTime.Text = "00:05" AndAlso music.pbTrack.value = 5)
        Raise(music.pbBackward, "OnClick", EventArgs.Empty)
        ' Back 5 s from about 5 s lands at 0, the lowest position the player keeps.
        WaitUntil(Function() music.pbTrack.lblTime.Text = "00:00" AndAlso music.pbTrack.value = 0)
    End Sub

    <Fact>
    Public Sub PlayPausesAndResumesAndStopStops()
        Dim one = Track("one.mp3", 100)
        AddFolder()
        DoubleClick(one)

        Raise(music.pbPlay, "OnClick", EventArgs.Empty)
        Assert.Equal(WMPPlayState.wmppsPaused, music.AxMp3Player.playState)
        Raise(music.pbPlay, "OnClick", EventArgs.Empty)
        Assert.Equal(WMPPlayState.wmppsPlaying, music.AxMp3Player.playState)
        Raise(music.pbStop, "OnClick", EventArgs.Empty)
        Assert.Equal(WMPPlayState.wmppsStopped, music.AxMp3Player.playState)
        Assert.False(music.TimerDuration.Enabled)
    End Sub

    <Fact>
    Public Sub NextWrapsToTheFirstTrackAndPreviousStopsAtIt()
        Raise(music.pbNextSong, "OnClick", EventArgs.Empty)
        ' With no track listed, Next must leave the player without a URL.
        Assert.Equal("", music.AxMp3Player.URL)
        Track("one.mp3", 100)
        Track("two.mp3", 100)
        AddFolder()
        Dim first = music.lstLinks.Items(0), second = music.lstLinks.Items(1)
        DoubleClick(first)
        ' Next, Previous, Previous at the first track staying put, Next, then Next from the last
        ' track wrapping to the first.
        Dim steps = {(music.pbNextSong, second), (music.pbPreviousSong, first), (music.pbPreviousSong, first), (music.pbNextSong, second), (music.pbNextSong, first)}
        For Each [step] In steps
            Raise([step].Item1, "OnClick", EventArgs.Empty)
            Assert.Equal([step].Item2, music.AxMp3Player.URL)
            Assert.Equal(music.lstLinks.Items.IndexOf([step].Item2), music.lstMusic.SelectedIndex)
        Next
    End Sub

    <Fact>
    Public Sub VolumeButtonsChangeThePlayersVolumeAndItsLabel()
        Assert.Equal("50", music.pbTrack.lblVolume.Text)
        For i = 1 To 6
            ' Six steps of ten from 50 would go below zero, but the volume stays at 0, so one step
            ' up gives 10.
            Raise(music.pbVolumDown, "OnClick", EventArgs.Empty)
        Next
        Assert.Equal("0", music.pbTrack.lblVolume.Text)
        Raise(music.pbVolumUp, "OnClick", EventArgs.Empty)
        Assert.Equal(10, music.AxMp3Player.settings.volume)
        Assert.Equal("10", music.pbTrack.lblVolume.Text)
    End Sub

    <Fact>
    Public Sub AtATracksEndTheNextOneStarts()
        ' 30 frames last about 0.8 s, so the first track ends soon and the next one must start.
        Dim one = Track("one.mp3", 30)
        Dim two = Track("two.mp3", 100)
        AddFolder()
        DoubleClick(one)

        WaitUntil(Function() music.AxMp3Player.URL = two)
        Assert.Equal(music.lstLinks.Items.IndexOf(two), music.lstMusic.SelectedIndex)
        Assert.Equal(WMPPlayState.wmppsPlaying, music.AxMp3Player.playState)
    End Sub

    <Fact>
    Public Sub TitlesLongerThanSeventeenCharactersScroll()
        Const title As String = "A title of twenty-two"
        Dim one = Track("one.mp3", 100, title, "Short Artist")
        AddFolder()
        DoubleClick(one)

        WaitUntil(Function() music.lblTitle.Text <> title)
        ' Each text the scrolling label shows must be a run of the title repeated, while the short
        ' artist name stays whole.
        Assert.Contains(music.lblTitle.Text, title & title)
        Assert.Equal("Short Artist", music.lblName.Text)
    End Sub

    <Fact>
    Public Sub CloseReturnsToTheButtonBar()
        Raise(music.pbClosePlayer, "OnClick", EventArgs.Empty)
        Assert.True(music.IsDisposed)
        Assert.True(Forms.DisplayForm.panelButoane.Visible)
    End Sub

End Class
