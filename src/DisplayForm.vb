' Shows a panel of picture buttons that opens media, photo or music controls inside this form. A
' timer tick calls SetLocation, which places the form at a fixed offset from MainForm's position
' and sets its opacity so it appears. Each media button hides the button panel and docks a new
' control to fill PanelItems. Both exit handlers end the whole application.
Partial Public Class DisplayForm
    Private NewLoc As Point

    Private Sub DisplayForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub TimerLoad_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerLoad.Tick
        SetLocation()
    End Sub

    ''' <summary>
    ''' Keeps the display at the same offset over the phone image as MainForm_MouseMove does, and
    ''' shows it, since the designer starts it at Opacity 0.
    ''' </summary>
    Private Sub SetLocation()
        ' With MainForm at (100, 200) the form lands at (116, 259), and reading MainForm.Location
        ' on every tick keeps it following MainForm.
        NewLoc = New Point(MainForm.Location.X + 16, MainForm.Location.Y + 59)
        Me.Location = NewLoc
        Me.Opacity = 1.0R
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Application.Exit()
    End Sub

    Private Sub pbVideo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbVideo.Click
        panelButoane.Visible = False
        Dim vc As New MediaPlayer
        vc.Dock = DockStyle.Fill
        PanelItems.Controls.Add(vc)
    End Sub

    Private Sub pbPictures_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbPictures.Click
        panelButoane.Visible = False
        Dim pc As New PhotoControl()
        pc.Dock = DockStyle.Fill
        PanelItems.Controls.Add(pc)
    End Sub

    Private Sub pbExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbExit.Click
        Application.Exit()
    End Sub

    Private Sub pbMusic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbMusic.Click
        panelButoane.Visible = False
        Dim mpc As New Mp3PlayerControl
        mpc.Dock = DockStyle.Fill
        PanelItems.Controls.Add(mpc)
    End Sub
End Class
