Imports System.IO.Path
Public Class MediaPlayer
    ''' <summary>
    ''' 0 means playing (pause icon shown) and -1 means paused or ended; btnPlay toggles between
    ''' them.
    ''' </summary>
    Dim PlaySts As Integer = 0

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Disposes this player, then shows DisplayForm's button panel again.
        Me.Dispose()
        DisplayForm.panelButoane.Visible = True
    End Sub

    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        ' TimerLoad is off while the dialog is open; both branches turn it back on.
        DisplayForm.TimerLoad.Enabled = False
        If OpenFileX.ShowDialog = Windows.Forms.DialogResult.OK And OpenFileX.FileName <> "" Then
            For Each strFile As String In OpenFileX.FileNames
                ' Each match overwrites URL, so only the last one stays loaded. Mixed-case
                ' extensions never match.
                If strFile.ToString.EndsWith(".avi") Or strFile.ToString.EndsWith(".wmv") Or strFile.ToString.EndsWith(".mkv") Or strFile.ToString.EndsWith(".mov") Or strFile.ToString.EndsWith(".mpg") Or strFile.ToString.EndsWith(".flv") _
 Or strFile.ToString.EndsWith(".mpeg") Or strFile.ToString.EndsWith(".wma") Or strFile.ToString.EndsWith(".divx") Or strFile.ToString.EndsWith(".mp4") _
Or strFile.ToString.EndsWith(".AVI") Or strFile.ToString.EndsWith(".WMV") Or strFile.ToString.EndsWith(".MKV") Or strFile.ToString.EndsWith(".MOV") Or strFile.ToString.EndsWith(".MPG") Or strFile.ToString.EndsWith(".FLV") _
Or strFile.ToString.EndsWith(".MPEG") Or strFile.ToString.EndsWith(".WMA") Or strFile.ToString.EndsWith(".DIVX") Or strFile.ToString.EndsWith(".MP4") Then
                    AxMediaPlayer.URL = strFile
                    btnPlay.Image = My.Resources.PauseVideo
                    PlaySts = 0
                End If
            Next
            DisplayForm.TimerLoad.Enabled = True
        Else
            DisplayForm.TimerLoad.Enabled = True
        End If
    End Sub

    Private Sub btnSoundDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSoundDown.Click
        ' Volume moves in steps of 10, so ten presses span the player's 0 to 100 range.
        AxMediaPlayer.settings.volume -= 10
    End Sub
    Private Sub btnSoundUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSoundUp.Click
        AxMediaPlayer.settings.volume += 10
    End Sub

    Private Sub btnPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlay.Click
        If PlaySts = -1 Then
            btnPlay.Image = My.Resources.PauseVideo
            AxMediaPlayer.Ctlcontrols.play()
            PlaySts = 0
        ElseIf PlaySts = 0 Then
            btnPlay.Image = My.Resources.PlayVideo
            AxMediaPlayer.Ctlcontrols.pause()
            PlaySts = -1
        End If
    End Sub

    Private Sub AxMediaPlayer_StatusChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxMediaPlayer.StatusChange
        ' At media end, mark as stopped so the next Play click calls play() again.
        If AxMediaPlayer.playState = WMPLib.WMPPlayState.wmppsMediaEnded Then
            btnPlay.Image = My.Resources.PlayVideo
            PlaySts = -1
        End If
    End Sub

End Class
