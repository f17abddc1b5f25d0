' Implements a music player panel built around a Windows Media Player control. Folders are scanned
' recursively for .mp3 files, and their full paths and display names go into two parallel lists.
' Double-clicking a name, or using the next and previous buttons, plays the path at the same
' index. Play-state events from the player drive the rest: Playing sizes the seek bar and reads
' the ID3v1 tag, Ready starts a timer that moves the seek bar and scrolls long names, and
' MediaEnded starts a one-shot timer that advances to the next track. SongInteger is the shared
' current-track index that each track-changing handler reads and updates.
Imports System.IO
Public Class Mp3PlayerControl

    ''' <summary>
    ''' Resets the seek bar and shows the player's current volume when the control loads, before any
    ''' track is chosen.
    ''' </summary>
    Private Sub Mp3PlayerControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        pbTrack.value = 0.0R
        pbTrack.lblVolume.Text = AxMp3Player.settings.volume

    End Sub

    ''' <summary>
    ''' Folder to scan; FileCollector reads it, so it must be set before that call.
    ''' </summary>
    Dim Pather As String
    ''' <summary>
    ''' Index of the current track, valid for both lstMusic and lstLinks because the two lists are
    ''' filled in step.
    ''' </summary>
    Dim SongInteger As Integer = 0
    ''' <summary>
    ''' Artist text shown in lblName; TimerDuration_Tick rotates it in place, and CollectInfo
    ''' replaces it for each new track.
    ''' </summary>
    Dim ArtistString As String = "Unknown Artist"
    Dim TitleString As String = "Unknown Title"

    Private Sub btnAddFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddFile.Click
        ' Uses a fixed folder instead of prompting, then scans it the same way Add Folder does.
        Pather = "D:\Muzica\Internet\09.06.2011"
        ' Where this folder is missing, the scan's error is shown as Add Folder shows it.
        Try
            Call FileCollector()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Text)
        End Try
    End Sub

    Private Sub btnAddFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddFolder.Click

        ' The load timer on DisplayForm is paused while the dialog is open and the scan runs;
        ' since errors are caught, the re-enable below always runs.
        DisplayForm.TimerLoad.Enabled = False
        Try
            With fldlgList
                .RootFolder = Environment.SpecialFolder.Desktop
                .Description = "Select the directory you want to use as the default."
                .ShowNewFolderButton = True

                If .ShowDialog = DialogResult.OK Then
                    Pather = .SelectedPath
                    FileCollector()

                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Text)
        End Try

        DisplayForm.TimerLoad.Enabled = True


    End Sub

    ''' <summary>
    ''' Adds the .mp3 files directly inside Pather, then hands its subfolders to FindFiles. Each
    ''' track is added to lstLinks and lstMusic in the same order, so one index names the same track
    ''' in both lists. Nothing is cleared first, so scanning a folder twice lists its tracks twice.
    ''' </summary>
    Sub FileCollector()

        Dim strFile As String
        Dim fi As FileInfo
        Dim strName As String

        For Each strFile In Directory.GetFiles(Pather)

            fi = New FileInfo(strFile)
            ' The extension comparison is case-sensitive, so only names ending in lowercase ".mp3"
            ' are taken.
            If fi.Extension = ".mp3" Then
                lstLinks.Items.Add(fi.FullName)

                ' Replace removes every ".mp3" in the name, not only the suffix; e.g. "mix.mp3
                ' edit.mp3" is listed as "mix edit".
                strName = fi.Name.Replace(".mp3", "")
                lstMusic.Items.Add(strName)
            End If

        Next
        FindFiles(Pather)

    End Sub

    ''' <summary>
    ''' Depth-first walk: for each subfolder of Path, it lists that folder's .mp3 files, then
    ''' recurses into it if it has subfolders of its own. Path's own files are not read here;
    ''' FileCollector handles them.
    ''' </summary>
    Sub FindFiles(ByVal Path As String)

        Dim di As DirectoryInfo = New DirectoryInfo(Path)

        For Each dsi As DirectoryInfo In di.GetDirectories
            For Each fi As FileInfo In dsi.GetFiles
                If fi.Extension = ".mp3" Then
                    lstLinks.Items.Add(fi.FullName)

                    Dim s As String = fi.Name.Replace(".mp3", "")
                    lstMusic.Items.Add(s)

                End If
            Next

            If dsi.GetDirectories.Length > 0 Then
                FindFiles(dsi.FullName)
            End If
        Next

    End Sub

    Private Sub AxMp3Player_PlayStateChange(ByVal sender As System.Object, ByVal e As AxWMPLib._WMPOCXEvents_PlayStateChangeEvent) Handles AxMp3Player.PlayStateChange

        If AxMp3Player.playState = WMPLib.WMPPlayState.wmppsPlaying Then
            pbTrack.lblTotalTime.Text = AxMp3Player.currentMedia.durationString
            pbTrack.MinValue = 0.0R
            ' Assigning the Double duration to an Integer rounds to the nearest second, e.g. 215.6
            ' becomes 216, so the seek bar's range is in whole seconds, the same unit
            ' TimerDuration_Tick feeds it.
            Dim Seconds As Integer = AxMp3Player.currentMedia.duration
            pbTrack.MaxValue = Seconds
            Call CollectInfo()

        ElseIf AxMp3Player.playState = WMPLib.WMPPlayState.wmppsReady Then
            TimerDuration.Start()
        ElseIf AxMp3Player.playState = WMPLib.WMPPlayState.wmppsMediaEnded Then
            pbPlay.Image = My.Resources.BtnPlayMp3
            ' Advancing is left to TimerAutoNext's tick, so the new URL is set outside this event
            ' handler.
            TimerAutoNext.Start()
        ElseIf AxMp3Player.playState = WMPLib.WMPPlayState.wmppsStopped Then
            TimerDuration.Stop()
        End If
    End Sub
    ''' <summary>
    ''' Resets the labels, then opens the current media file read-only with FileShare.ReadWrite so
    ''' it can be read while other handles to it stay open. Its ID3v1 fields are read through
    ''' FileNfo.Mp3.
    ''' </summary>
    Sub CollectInfo()

        lblName.Text = "Unknown Artist"
        lblTitle.Text = "Unknown Title"

        Dim mFileStream As FileStream = New FileStream(AxMp3Player.currentMedia.sourceURL, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 4096)
        Dim MyMp3 As FileNfo.Mp3
        MyMp3 = New FileNfo.Mp3(mFileStream)

        If MyMp3.ID3V1.HasTag = True Then
            ' mI walks the tag's Properties in their enumeration order: the first entry is
            ' skipped, the second becomes the title and the third the artist, and later entries
            ' are ignored.
            Dim mI As Integer = 0
            For Each kvp As KeyValuePair(Of String, String) In MyMp3.ID3V1.Properties
                If mI = 0 Then
                    mI = 1
                ElseIf mI = 1 Then
                    lblTitle.Text = kvp.Value
                    TitleString = kvp.Value
                    mI = 2
                ElseIf mI = 2 Then
                    lblName.Text = kvp.Value
                    ArtistString = kvp.Value
                    mI = 3
                End If
            Next
        Else
            ' Without a tag, the shared strings are reset too, so the scrolling does not keep
            ' showing the previous track's names.
            lblName.Text = "Unknown Artist"
            lblTitle.Text = "Unknown Title"
            ArtistString = "Unknown Artist"
            TitleString = "Unknown Title"
        End If
        mFileStream.Close()

    End Sub

    Private Sub lstMusic_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstMusic.MouseDoubleClick

        ' SelectedIndex is -1 when the double-click lands on no item.
        If lstMusic.SelectedIndex < 0 Then Exit Sub
        SongInteger = lstMusic.SelectedIndex

        ' lstLinks at the same index holds the full path behind the clicked name.
        AxMp3Player.URL = lstLinks.Items(SongInteger).ToString
        AxMp3Player.Ctlcontrols.play()
        pbPlay.Image = My.Resources.BtnPauseMp3

    End Sub

    ''' <summary>
    ''' Runs after the Ready state starts the timer. It copies the play position to the seek bar,
    ''' rounded to whole seconds as with the maximum, and scrolls names longer than 17 characters.
    ''' </summary>
    Private Sub TimerDuration_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerDuration.Tick

        pbTrack.lblTime.Text = AxMp3Player.Ctlcontrols.currentPositionString
        Dim Seconds As Integer = AxMp3Player.Ctlcontrols.currentPosition
        pbTrack.value = Seconds

        ' Moves the last character to the front on each tick, and because the result is stored
        ' back, the text keeps rotating; e.g. 18-character "ABCDEFGHIJKLMNOPQR" becomes
        ' "RABCDEFGHIJKLMNOPQ". Names of 17 characters or fewer are shown unchanged.
        If ArtistString.Length > 17 Then
            ArtistString = ArtistString.Substring(ArtistString.Length - 1, 1) + ArtistString.Substring(0, ArtistString.Length - 1)
            lblName.Text = ArtistString
        Else
            lblName.Text = ArtistString
        End If

        If TitleString.Length > 17 Then
            TitleString = TitleString.Substring(TitleString.Length - 1, 1) + TitleString.Substring(0, TitleString.Length - 1)
            lblTitle.Text = TitleString
        Else
            lblTitle.Text = TitleString
        End If

    End Sub


    Private Sub pbPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbPlay.Click

        ' Playing pauses and shows the play image; any other state plays and shows the pause
        ' image.
        If AxMp3Player.playState = WMPLib.WMPPlayState.wmppsPlaying Then
            AxMp3Player.Ctlcontrols.pause()
            pbPlay.Image = My.Resources.BtnPlayMp3
        Else
            AxMp3Player.Ctlcontrols.play()
            pbPlay.Image = My.Resources.BtnPauseMp3
        End If

    End Sub

    Private Sub pbStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbStop.Click

        ' Stopping raises the Stopped play state, whose handler halts TimerDuration.
        AxMp3Player.Ctlcontrols.stop()

    End Sub

    Private Sub pbNextSong_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbNextSong.Click

        ' Past the last track, playback wraps to the first, the same as automatic advance; with an
        ' empty playlist nothing happens.
        If SongInteger < lstMusic.Items.Count - 1 Then
            SongInteger = SongInteger + 1
            lstMusic.SelectedItem = lstMusic.Items.Item(SongInteger)

            AxMp3Player.URL = lstLinks.Items(SongInteger).ToString
            AxMp3Player.Ctlcontrols.play()
            pbPlay.Image = My.Resources.BtnPauseMp3

        ElseIf lstMusic.Items.Count > 0 Then
            SongInteger = 0
            lstMusic.SelectedItem = lstMusic.Items.Item(SongInteger)

            AxMp3Player.URL = lstLinks.Items(SongInteger).ToString
            AxMp3Player.Ctlcontrols.play()
            pbPlay.Image = My.Resources.BtnPauseMp3

        End If

    End Sub

    Private Sub pbPreviousSong_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbPreviousSong.Click

        ' At the first track nothing happens; unlike Next, there is no wrap to the end.
        If SongInteger > 0 Then
            SongInteger = SongInteger - 1
            lstMusic.SelectedItem = lstMusic.Items.Item(SongInteger)

            AxMp3Player.URL = lstLinks.Items(SongInteger).ToString
            AxMp3Player.Ctlcontrols.play()
            pbPlay.Image = My.Resources.BtnPauseMp3
        End If

    End Sub

    Private Sub pbForward_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbForward.Click

        ' Seeks 5 seconds forward; pbBackward seeks 5 seconds back.
        AxMp3Player.Ctlcontrols.currentPosition = AxMp3Player.Ctlcontrols.currentPosition + 5.0R

    End Sub

    Private Sub pbBackward_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbBackward.Click

        AxMp3Player.Ctlcontrols.currentPosition = AxMp3Player.Ctlcontrols.currentPosition - 5.0R

    End Sub

    Private Sub TimerAutoNext_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerAutoNext.Tick

        ' Stopped first, so one MediaEnded produces a single advance; after the last track,
        ' playback wraps to the first, as the Next button does.
        TimerAutoNext.Stop()
        If SongInteger < lstMusic.Items.Count - 1 Then
            SongInteger = SongInteger + 1
            lstMusic.SelectedItem = lstMusic.Items.Item(SongInteger)

            AxMp3Player.URL = lstLinks.Items(SongInteger).ToString
            AxMp3Player.Ctlcontrols.play()
            pbPlay.Image = My.Resources.BtnPauseMp3

        Else
            SongInteger = 0
            lstMusic.SelectedItem = lstMusic.Items.Item(SongInteger)

            AxMp3Player.URL = lstLinks.Items(SongInteger).ToString
            AxMp3Player.Ctlcontrols.play()
            pbPlay.Image = My.Resources.BtnPauseMp3

        End If

    End Sub

    Private Sub pbClosePlayer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbClosePlayer.Click

        ' Disposes this control and shows DisplayForm's button panel again.
        Me.Dispose()
        DisplayForm.panelButoane.Visible = True

    End Sub

    Private Sub pbVolumUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbVolumUp.Click

        ' Steps the volume by 10, then picks the icon from the resulting value: 0 is mute, 1 to 35
        ' low, 36 to 69 medium, 70 and up maximum. For example, 30 plus 10 gives 40, which shows
        ' the medium icon.
        AxMp3Player.settings.volume = AxMp3Player.settings.volume + 10
        pbTrack.lblVolume.Text = AxMp3Player.settings.volume

        If AxMp3Player.settings.volume = 0 Then
            pbVolumIcon.Image = My.Resources.VolumeMuteMp3

        ElseIf AxMp3Player.settings.volume < 36 Then
            pbVolumIcon.Image = My.Resources.VolumMicMp3

        ElseIf AxMp3Player.settings.volume > 35 And AxMp3Player.settings.volume < 70 Then
            pbVolumIcon.Image = My.Resources.VolumeMediuMp3

        ElseIf AxMp3Player.settings.volume > 69 Then
            pbVolumIcon.Image = My.Resources.VolumMaximMp3

        End If

    End Sub

    Private Sub pbVolumDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbVolumDown.Click

        ' Uses the same icon bands as the up button; e.g. 40 minus 10 gives 30, which shows the
        ' low icon.
        AxMp3Player.settings.volume = AxMp3Player.settings.volume - 10
        pbTrack.lblVolume.Text = AxMp3Player.settings.volume

        If AxMp3Player.settings.volume = 0 Then
            pbVolumIcon.Image = My.Resources.VolumeMuteMp3

        ElseIf AxMp3Player.settings.volume < 36 Then
            pbVolumIcon.Image = My.Resources.VolumMicMp3

        ElseIf AxMp3Player.settings.volume > 35 And AxMp3Player.settings.volume < 70 Then
            pbVolumIcon.Image = My.Resources.VolumeMediuMp3

        ElseIf AxMp3Player.settings.volume > 69 Then
            pbVolumIcon.Image = My.Resources.VolumMaximMp3

        End If

    End Sub

End Class
