<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MediaPlayer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MediaPlayer))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnPlay = New System.Windows.Forms.Button
        Me.btnSoundUp = New System.Windows.Forms.Button
        Me.btnSoundDown = New System.Windows.Forms.Button
        Me.btnOpen = New System.Windows.Forms.Button
        Me.AxMediaPlayer = New AxWMPLib.AxWindowsMediaPlayer
        Me.OpenFileX = New System.Windows.Forms.OpenFileDialog
        Me.Panel1.SuspendLayout()
        CType(Me.AxMediaPlayer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Black
        Me.Panel1.Controls.Add(Me.btnClose)
        Me.Panel1.Controls.Add(Me.btnPlay)
        Me.Panel1.Controls.Add(Me.btnSoundUp)
        Me.Panel1.Controls.Add(Me.btnSoundDown)
        Me.Panel1.Controls.Add(Me.btnOpen)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 243)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(221, 44)
        Me.Panel1.TabIndex = 1
        '
        'btnClose
        '
        Me.btnClose.Image = Global.CalreTor.My.Resources.Resources.ClosePlayer
        Me.btnClose.Location = New System.Drawing.Point(176, 2)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(40, 40)
        Me.btnClose.TabIndex = 4
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnPlay
        '
        Me.btnPlay.Image = Global.CalreTor.My.Resources.Resources.PlayVideo
        Me.btnPlay.Location = New System.Drawing.Point(133, 2)
        Me.btnPlay.Name = "btnPlay"
        Me.btnPlay.Size = New System.Drawing.Size(40, 40)
        Me.btnPlay.TabIndex = 3
        Me.btnPlay.UseVisualStyleBackColor = True
        '
        'btnSoundUp
        '
        Me.btnSoundUp.Image = Global.CalreTor.My.Resources.Resources.SoundUp
        Me.btnSoundUp.Location = New System.Drawing.Point(90, 2)
        Me.btnSoundUp.Name = "btnSoundUp"
        Me.btnSoundUp.Size = New System.Drawing.Size(40, 40)
        Me.btnSoundUp.TabIndex = 2
        Me.btnSoundUp.UseVisualStyleBackColor = True
        '
        'btnSoundDown
        '
        Me.btnSoundDown.Image = Global.CalreTor.My.Resources.Resources.SoundDown
        Me.btnSoundDown.Location = New System.Drawing.Point(47, 2)
        Me.btnSoundDown.Name = "btnSoundDown"
        Me.btnSoundDown.Size = New System.Drawing.Size(40, 40)
        Me.btnSoundDown.TabIndex = 1
        Me.btnSoundDown.UseVisualStyleBackColor = True
        '
        'btnOpen
        '
        Me.btnOpen.Image = Global.CalreTor.My.Resources.Resources.OpenFile
        Me.btnOpen.Location = New System.Drawing.Point(4, 2)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(40, 40)
        Me.btnOpen.TabIndex = 0
        Me.btnOpen.UseVisualStyleBackColor = True
        '
        'AxMediaPlayer
        '
        Me.AxMediaPlayer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AxMediaPlayer.Enabled = True
        Me.AxMediaPlayer.Location = New System.Drawing.Point(0, 0)
        Me.AxMediaPlayer.Name = "AxMediaPlayer"
        Me.AxMediaPlayer.OcxState = CType(resources.GetObject("AxMediaPlayer.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxMediaPlayer.Size = New System.Drawing.Size(221, 243)
        Me.AxMediaPlayer.TabIndex = 0
        '
        'OpenFileX
        '
        Me.OpenFileX.Filter = "FisiereVideo|*.avi;*.mp4;*.wmv;*.wma;*.mp3;*.divx;*.mpg;*.flv;*.mkv;*.mp2;*.mov;*." & _
            "mpeg"
        Me.OpenFileX.Multiselect = True
        '
        'MediaPlayer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.AxMediaPlayer)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "MediaPlayer"
        Me.Size = New System.Drawing.Size(221, 287)
        Me.Panel1.ResumeLayout(False)
        CType(Me.AxMediaPlayer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents AxMediaPlayer As AxWMPLib.AxWindowsMediaPlayer
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnOpen As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnPlay As System.Windows.Forms.Button
    Friend WithEvents btnSoundUp As System.Windows.Forms.Button
    Friend WithEvents btnSoundDown As System.Windows.Forms.Button
    Friend WithEvents OpenFileX As System.Windows.Forms.OpenFileDialog

End Class
