<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DisplayForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DisplayForm))
        Me.TimerLoad = New System.Windows.Forms.Timer(Me.components)
        Me.PanelItems = New System.Windows.Forms.Panel()
        Me.panelButoane = New System.Windows.Forms.Panel()
        Me.pbExit = New System.Windows.Forms.PictureBox()
        Me.pbVideo = New System.Windows.Forms.PictureBox()
        Me.pbMusic = New System.Windows.Forms.PictureBox()
        Me.pbPictures = New System.Windows.Forms.PictureBox()
        Me.panelButoane.SuspendLayout()
        CType(Me.pbExit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbVideo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbMusic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbPictures, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TimerLoad
        '
        Me.TimerLoad.Enabled = True
        '
        'PanelItems
        '
        Me.PanelItems.BackColor = System.Drawing.Color.Transparent
        Me.PanelItems.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PanelItems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelItems.Location = New System.Drawing.Point(0, 0)
        Me.PanelItems.Name = "PanelItems"
        Me.PanelItems.Size = New System.Drawing.Size(227, 311)
        Me.PanelItems.TabIndex = 1
        '
        'panelButoane
        '
        Me.panelButoane.BackColor = System.Drawing.Color.Transparent
        Me.panelButoane.BackgroundImage = My.Resources.Resources.ramaButoane
        Me.panelButoane.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.panelButoane.Controls.Add(Me.pbExit)
        Me.panelButoane.Controls.Add(Me.pbVideo)
        Me.panelButoane.Controls.Add(Me.pbMusic)
        Me.panelButoane.Controls.Add(Me.pbPictures)
        Me.panelButoane.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panelButoane.Location = New System.Drawing.Point(0, 311)
        Me.panelButoane.Name = "panelButoane"
        Me.panelButoane.Size = New System.Drawing.Size(227, 55)
        Me.panelButoane.TabIndex = 4
        '
        'pbExit
        '
        Me.pbExit.BackColor = System.Drawing.Color.Transparent
        Me.pbExit.Image = My.Resources.Resources.CloseButton
        Me.pbExit.Location = New System.Drawing.Point(172, 2)
        Me.pbExit.Name = "pbExit"
        Me.pbExit.Size = New System.Drawing.Size(50, 50)
        Me.pbExit.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbExit.TabIndex = 4
        Me.pbExit.TabStop = False
        '
        'pbVideo
        '
        Me.pbVideo.BackColor = System.Drawing.Color.Transparent
        Me.pbVideo.Image = My.Resources.Resources.VideoBtn
        Me.pbVideo.Location = New System.Drawing.Point(4, 2)
        Me.pbVideo.Name = "pbVideo"
        Me.pbVideo.Size = New System.Drawing.Size(50, 50)
        Me.pbVideo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbVideo.TabIndex = 3
        Me.pbVideo.TabStop = False
        '
        'pbMusic
        '
        Me.pbMusic.BackColor = System.Drawing.Color.Transparent
        Me.pbMusic.Image = My.Resources.Resources.MusicBtn
        Me.pbMusic.Location = New System.Drawing.Point(116, 2)
        Me.pbMusic.Name = "pbMusic"
        Me.pbMusic.Size = New System.Drawing.Size(50, 50)
        Me.pbMusic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbMusic.TabIndex = 1
        Me.pbMusic.TabStop = False
        '
        'pbPictures
        '
        Me.pbPictures.BackColor = System.Drawing.Color.Transparent
        Me.pbPictures.Image = My.Resources.Resources.PhotoBtn
        Me.pbPictures.Location = New System.Drawing.Point(60, 2)
        Me.pbPictures.Name = "pbPictures"
        Me.pbPictures.Size = New System.Drawing.Size(50, 50)
        Me.pbPictures.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbPictures.TabIndex = 2
        Me.pbPictures.TabStop = False
        '
        'DisplayForm
        '
        Me.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.Black
        Me.BackgroundImage = My.Resources.Resources.samGalaxyS2Wall
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(227, 366)
        Me.ControlBox = False
        Me.Controls.Add(Me.PanelItems)
        Me.Controls.Add(Me.panelButoane)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DisplayForm"
        Me.Opacity = 0.0R
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "DisplayForm"
        Me.panelButoane.ResumeLayout(False)
        CType(Me.pbExit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbVideo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbMusic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbPictures, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelItems As System.Windows.Forms.Panel
    Friend WithEvents pbMusic As System.Windows.Forms.PictureBox
    Friend WithEvents pbVideo As System.Windows.Forms.PictureBox
    Friend WithEvents pbPictures As System.Windows.Forms.PictureBox
    Friend WithEvents TimerLoad As System.Windows.Forms.Timer
    Friend WithEvents panelButoane As System.Windows.Forms.Panel
    Friend WithEvents pbExit As System.Windows.Forms.PictureBox
End Class
