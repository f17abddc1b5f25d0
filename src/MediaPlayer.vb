Imports System.IO.Path
Public Class MediaPlayer
    ''' <summary>
    ''' 0 means playing (pause icon shown) and -1 means paused, ended or not yet started, as the
    ''' designer's play icon shows; btnPlay toggles between them.
    ''' </summary>
    Dim PlaySts As Integer = -1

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
                ' Each match overwrites URL, so only the last one stays loaded. The extensions are
                ' those that the dialog's filter offers, in any case.
                If {".avi", ".mp4", ".wmv", ".wma", ".mp3", ".divx", ".mpg", ".flv", ".mkv", ".mp2", ".mov", ".mpeg"}.Contains(GetExtension(strFile).ToLower) Then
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
