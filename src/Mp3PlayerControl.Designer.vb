<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Mp3PlayerControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Mp3PlayerControl))
        Me.panelLista = New System.Windows.Forms.Panel()
        Me.lstMusic = New System.Windows.Forms.ListBox()
        Me.AxMp3Player = New AxWMPLib.AxWindowsMediaPlayer()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.btnAdds = New System.Windows.Forms.ToolStripSplitButton()
        Me.btnAddFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnAddFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.lstLinks = New System.Windows.Forms.ListBox()
        Me.fldlgList = New System.Windows.Forms.FolderBrowserDialog()
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.TimerDuration = New System.Windows.Forms.Timer(Me.components)
        Me.TimerAutoNext = New System.Windows.Forms.Timer(Me.components)
        Me.pbVolumDown = New System.Windows.Forms.PictureBox()
        Me.pbVolumUp = New System.Windows.Forms.PictureBox()
        Me.pbVolumIcon = New System.Windows.Forms.PictureBox()
        Me.pbClosePlayer = New System.Windows.Forms.PictureBox()
        Me.pbBackward = New System.Windows.Forms.PictureBox()
        Me.pbNextSong = New System.Windows.Forms.PictureBox()
        Me.pbPreviousSong = New System.Windows.Forms.PictureBox()
        Me.pbForward = New System.Windows.Forms.PictureBox()
        Me.pbStop = New System.Windows.Forms.PictureBox()
        Me.pbPlay = New System.Windows.Forms.PictureBox()
        Me.pbTrack = New CalreTor.ProgressBarLabel()
        Me.panelLista.SuspendLayout()
        CType(Me.AxMp3Player, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.pbVolumDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbVolumUp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbVolumIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbClosePlayer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbBackward, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbNextSong, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbPreviousSong, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbForward, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbStop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbPlay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panelLista
        '
        Me.panelLista.Controls.Add(Me.lstMusic)
        Me.panelLista.Controls.Add(Me.AxMp3Player)
        Me.panelLista.Controls.Add(Me.StatusStrip1)
        Me.panelLista.Controls.Add(Me.lstLinks)
        Me.panelLista.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panelLista.Location = New System.Drawing.Point(0, 157)
        Me.panelLista.Name = "panelLista"
        Me.panelLista.Size = New System.Drawing.Size(227, 209)
        Me.panelLista.TabIndex = 0
        '
        'lstMusic
        '
        Me.lstMusic.BackColor = System.Drawing.Color.Black
        Me.lstMusic.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstMusic.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstMusic.Font = New System.Drawing.Font("Calligraph421 BT", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstMusic.ForeColor = System.Drawing.Color.White
        Me.lstMusic.FormattingEnabled = True
        Me.lstMusic.ItemHeight = 14
        Me.lstMusic.Location = New System.Drawing.Point(0, 0)
        Me.lstMusic.Name = "lstMusic"
        Me.lstMusic.Size = New System.Drawing.Size(227, 178)
        Me.lstMusic.TabIndex = 2
        '
        'AxMp3Player
        '
        Me.AxMp3Player.Enabled = True
        Me.AxMp3Player.Location = New System.Drawing.Point(95, 12)
        Me.AxMp3Player.Name = "AxMp3Player"
        Me.AxMp3Player.OcxState = CType(resources.GetObject("AxMp3Player.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxMp3Player.Size = New System.Drawing.Size(10, 10)
        Me.AxMp3Player.TabIndex = 4
        Me.AxMp3Player.Visible = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.Color.Transparent
        Me.StatusStrip1.Font = New System.Drawing.Font("Calligraph421 BT", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAdds})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 178)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.StatusStrip1.Size = New System.Drawing.Size(227, 31)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 1
        '
        'btnAdds
        '
        Me.btnAdds.BackColor = System.Drawing.Color.Black
        Me.btnAdds.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAddFile, Me.btnAddFolder})
        Me.btnAdds.ForeColor = System.Drawing.Color.White
        Me.btnAdds.Image = My.Resources.AddFileMp3
        Me.btnAdds.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnAdds.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAdds.Name = "btnAdds"
        Me.btnAdds.Size = New System.Drawing.Size(77, 29)
        Me.btnAdds.Text = "Add"
        '
        'btnAddFile
        '
        Me.btnAddFile.BackColor = System.Drawing.Color.Black
        Me.btnAddFile.ForeColor = System.Drawing.Color.White
        Me.btnAddFile.Image = My.Resources.Mp3AddFile
        Me.btnAddFile.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnAddFile.Name = "btnAddFile"
        Me.btnAddFile.Size = New System.Drawing.Size(161, 34)
        Me.btnAddFile.Text = "Add File"
        '
        'btnAddFolder
        '
        Me.btnAddFolder.BackColor = System.Drawing.Color.Black
        Me.btnAddFolder.ForeColor = System.Drawing.Color.White
        Me.btnAddFolder.Image = My.Resources.Mp3AddFolder
        Me.btnAddFolder.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnAddFolder.Name = "btnAddFolder"
        Me.btnAddFolder.Size = New System.Drawing.Size(161, 34)
        Me.btnAddFolder.Text = "Add Folder"
        '
        'lstLinks
        '
        Me.lstLinks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstLinks.Font = New System.Drawing.Font("Calligraph421 BT", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstLinks.FormattingEnabled = True
        Me.lstLinks.ItemHeight = 15
        Me.lstLinks.Location = New System.Drawing.Point(0, 0)
        Me.lstLinks.Name = "lstLinks"
        Me.lstLinks.Size = New System.Drawing.Size(227, 209)
        Me.lstLinks.TabIndex = 3
        Me.lstLinks.Visible = False
        '
        'lblName
        '
        Me.lblName.BackColor = System.Drawing.Color.Transparent
        Me.lblName.Font = New System.Drawing.Font("Calligraph421 BT", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblName.ForeColor = System.Drawing.Color.White
        Me.lblName.Location = New System.Drawing.Point(3, 35)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(221, 16)
        Me.lblName.TabIndex = 1
        Me.lblName.Text = "Unknown Artist"
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Calligraph421 BT", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.White
        Me.lblTitle.Location = New System.Drawing.Point(3, 56)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(221, 16)
        Me.lblTitle.TabIndex = 2
        Me.lblTitle.Text = "Unknown Title"
        '
        'TimerDuration
        '
        Me.TimerDuration.Interval = 200
        '
        'TimerAutoNext
        '
        Me.TimerAutoNext.Interval = 500
        '
        'pbVolumDown
        '
        Me.pbVolumDown.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbVolumDown.Image = My.Resources.VolumeDownMp3
        Me.pbVolumDown.Location = New System.Drawing.Point(48, 75)
        Me.pbVolumDown.Name = "pbVolumDown"
        Me.pbVolumDown.Size = New System.Drawing.Size(42, 42)
        Me.pbVolumDown.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbVolumDown.TabIndex = 17
        Me.pbVolumDown.TabStop = False
        '
        'pbVolumUp
        '
        Me.pbVolumUp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbVolumUp.Image = My.Resources.VolumeUpMp3
        Me.pbVolumUp.Location = New System.Drawing.Point(136, 75)
        Me.pbVolumUp.Name = "pbVolumUp"
        Me.pbVolumUp.Size = New System.Drawing.Size(42, 42)
        Me.pbVolumUp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbVolumUp.TabIndex = 16
        Me.pbVolumUp.TabStop = False
        '
        'pbVolumIcon
        '
        Me.pbVolumIcon.Image = My.Resources.VolumeMediuMp3
        Me.pbVolumIcon.Location = New System.Drawing.Point(92, 75)
        Me.pbVolumIcon.Name = "pbVolumIcon"
        Me.pbVolumIcon.Size = New System.Drawing.Size(42, 42)
        Me.pbVolumIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbVolumIcon.TabIndex = 15
        Me.pbVolumIcon.TabStop = False
        '
        'pbClosePlayer
        '
        Me.pbClosePlayer.Image = My.Resources.ClosePlayer
        Me.pbClosePlayer.Location = New System.Drawing.Point(200, 338)
        Me.pbClosePlayer.Name = "pbClosePlayer"
        Me.pbClosePlayer.Size = New System.Drawing.Size(26, 27)
        Me.pbClosePlayer.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbClosePlayer.TabIndex = 13
        Me.pbClosePlayer.TabStop = False
        '
        'pbBackward
        '
        Me.pbBackward.Image = My.Resources.BtnPreviosMp3
        Me.pbBackward.Location = New System.Drawing.Point(42, 120)
        Me.pbBackward.Name = "pbBackward"
        Me.pbBackward.Size = New System.Drawing.Size(32, 32)
        Me.pbBackward.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbBackward.TabIndex = 12
        Me.pbBackward.TabStop = False
        '
        'pbNextSong
        '
        Me.pbNextSong.Image = My.Resources.BtnBackMp3
        Me.pbNextSong.Location = New System.Drawing.Point(190, 120)
        Me.pbNextSong.Name = "pbNextSong"
        Me.pbNextSong.Size = New System.Drawing.Size(32, 32)
        Me.pbNextSong.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbNextSong.TabIndex = 11
        Me.pbNextSong.TabStop = False
        '
        'pbPreviousSong
        '
        Me.pbPreviousSong.Image = My.Resources.BtnForewardMp3
        Me.pbPreviousSong.Location = New System.Drawing.Point(5, 120)
        Me.pbPreviousSong.Name = "pbPreviousSong"
        Me.pbPreviousSong.Size = New System.Drawing.Size(32, 32)
        Me.pbPreviousSong.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbPreviousSong.TabIndex = 10
        Me.pbPreviousSong.TabStop = False
        '
        'pbForward
        '
        Me.pbForward.Image = My.Resources.BtnNextMp3
        Me.pbForward.Location = New System.Drawing.Point(153, 120)
        Me.pbForward.Name = "pbForward"
        Me.pbForward.Size = New System.Drawing.Size(32, 32)
        Me.pbForward.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbForward.TabIndex = 8
        Me.pbForward.TabStop = False
        '
        'pbStop
        '
        Me.pbStop.Image = My.Resources.BtnStopMp3
        Me.pbStop.Location = New System.Drawing.Point(116, 120)
        Me.pbStop.Name = "pbStop"
        Me.pbStop.Size = New System.Drawing.Size(32, 32)
        Me.pbStop.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbStop.TabIndex = 6
        Me.pbStop.TabStop = False
        '
        'pbPlay
        '
        Me.pbPlay.Image = My.Resources.BtnPlayMp3
        Me.pbPlay.Location = New System.Drawing.Point(79, 120)
        Me.pbPlay.Name = "pbPlay"
        Me.pbPlay.Size = New System.Drawing.Size(32, 32)
        Me.pbPlay.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbPlay.TabIndex = 5
        Me.pbPlay.TabStop = False
        '
        'pbTrack
        '
        Me.pbTrack.BackColor = System.Drawing.Color.Black
        Me.pbTrack.ForeColor = System.Drawing.Color.DeepSkyBlue
        Me.pbTrack.Location = New System.Drawing.Point(1, 1)
        Me.pbTrack.Name = "pbTrack"
        Me.pbTrack.Size = New System.Drawing.Size(225, 31)
        Me.pbTrack.TabIndex = 14
        Me.pbTrack.value = 100.0R
        '
        'Mp3PlayerControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.Controls.Add(Me.pbVolumDown)
        Me.Controls.Add(Me.pbVolumUp)
        Me.Controls.Add(Me.pbVolumIcon)
        Me.Controls.Add(Me.pbTrack)
        Me.Controls.Add(Me.pbClosePlayer)
        Me.Controls.Add(Me.pbBackward)
        Me.Controls.Add(Me.pbNextSong)
        Me.Controls.Add(Me.pbPreviousSong)
        Me.Controls.Add(Me.pbForward)
        Me.Controls.Add(Me.pbStop)
        Me.Controls.Add(Me.pbPlay)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.panelLista)
        Me.Name = "Mp3PlayerControl"
        Me.Size = New System.Drawing.Size(227, 366)
        Me.panelLista.ResumeLayout(False)
        Me.panelLista.PerformLayout()
        CType(Me.AxMp3Player, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.pbVolumDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbVolumUp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbVolumIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbClosePlayer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbBackward, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbNextSong, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbPreviousSong, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbForward, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbStop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbPlay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panelLista As System.Windows.Forms.Panel
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents btnAdds As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents btnAddFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnAddFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lstMusic As System.Windows.Forms.ListBox
    Friend WithEvents fldlgList As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents lstLinks As System.Windows.Forms.ListBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents AxMp3Player As AxWMPLib.AxWindowsMediaPlayer
    Friend WithEvents TimerDuration As System.Windows.Forms.Timer
    Friend WithEvents pbPlay As System.Windows.Forms.PictureBox
    Friend WithEvents pbStop As System.Windows.Forms.PictureBox
    Friend WithEvents pbForward As System.Windows.Forms.PictureBox
    Friend WithEvents pbPreviousSong As System.Windows.Forms.PictureBox
    Friend WithEvents pbNextSong As System.Windows.Forms.PictureBox
    Friend WithEvents TimerAutoNext As System.Windows.Forms.Timer
    Friend WithEvents pbBackward As System.Windows.Forms.PictureBox
    Friend WithEvents pbClosePlayer As System.Windows.Forms.PictureBox
    Friend WithEvents pbTrack As CalreTor.ProgressBarLabel
    Friend WithEvents pbVolumIcon As System.Windows.Forms.PictureBox
    Friend WithEvents pbVolumUp As System.Windows.Forms.PictureBox
    Friend WithEvents pbVolumDown As System.Windows.Forms.PictureBox
End Class
