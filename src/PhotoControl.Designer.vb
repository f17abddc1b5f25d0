<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PhotoControl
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.fldlgList = New System.Windows.Forms.FolderBrowserDialog()
        Me.PbContext = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SetAsWindowsWallpaperToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.pbMain = New System.Windows.Forms.PictureBox()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnNextPhoto = New System.Windows.Forms.Button()
        Me.btnPhotoMode = New System.Windows.Forms.Button()
        Me.btnPreviousPhoto = New System.Windows.Forms.Button()
        Me.btnOpen = New System.Windows.Forms.Button()
        Me.SetAsPhoneBackgroundToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewExternalApplicationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RefreshPictureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StretchedViewModeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CenterViewPhotoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TiledViewModeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel1.SuspendLayout()
        Me.PbContext.SuspendLayout()
        CType(Me.pbMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Black
        Me.Panel1.Controls.Add(Me.btnClose)
        Me.Panel1.Controls.Add(Me.btnNextPhoto)
        Me.Panel1.Controls.Add(Me.btnPhotoMode)
        Me.Panel1.Controls.Add(Me.btnPreviousPhoto)
        Me.Panel1.Controls.Add(Me.btnOpen)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 243)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(221, 44)
        Me.Panel1.TabIndex = 2
        '
        'PbContext
        '
        Me.PbContext.Font = New System.Drawing.Font("Calligraph421 BT", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PbContext.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetAsPhoneBackgroundToolStripMenuItem, Me.ViewExternalApplicationToolStripMenuItem, Me.SetAsWindowsWallpaperToolStripMenuItem, Me.RefreshPictureToolStripMenuItem})
        Me.PbContext.Name = "PbContext"
        Me.PbContext.Size = New System.Drawing.Size(287, 132)
        '
        'SetAsWindowsWallpaperToolStripMenuItem
        '
        Me.SetAsWindowsWallpaperToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StretchedViewModeToolStripMenuItem, Me.CenterViewPhotoToolStripMenuItem, Me.TiledViewModeToolStripMenuItem})
        Me.SetAsWindowsWallpaperToolStripMenuItem.Image = My.Resources.Resources.wallpaperIcon
        Me.SetAsWindowsWallpaperToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.SetAsWindowsWallpaperToolStripMenuItem.Name = "SetAsWindowsWallpaperToolStripMenuItem"
        Me.SetAsWindowsWallpaperToolStripMenuItem.Size = New System.Drawing.Size(286, 32)
        Me.SetAsWindowsWallpaperToolStripMenuItem.Text = "Set as Windows Wallpaper"
        '
        'pbMain
        '
        Me.pbMain.BackColor = System.Drawing.Color.Black
        Me.pbMain.ContextMenuStrip = Me.PbContext
        Me.pbMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbMain.Location = New System.Drawing.Point(0, 0)
        Me.pbMain.Name = "pbMain"
        Me.pbMain.Size = New System.Drawing.Size(221, 243)
        Me.pbMain.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbMain.TabIndex = 3
        Me.pbMain.TabStop = False
        '
        'btnClose
        '
        Me.btnClose.Image = My.Resources.Resources.ClosePlayer
        Me.btnClose.Location = New System.Drawing.Point(176, 2)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(40, 40)
        Me.btnClose.TabIndex = 4
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnNextPhoto
        '
        Me.btnNextPhoto.Image = My.Resources.Resources.nextPhoto
        Me.btnNextPhoto.Location = New System.Drawing.Point(133, 2)
        Me.btnNextPhoto.Name = "btnNextPhoto"
        Me.btnNextPhoto.Size = New System.Drawing.Size(40, 40)
        Me.btnNextPhoto.TabIndex = 3
        Me.btnNextPhoto.UseVisualStyleBackColor = True
        '
        'btnPhotoMode
        '
        Me.btnPhotoMode.Image = My.Resources.Resources.modePhoto
        Me.btnPhotoMode.Location = New System.Drawing.Point(90, 2)
        Me.btnPhotoMode.Name = "btnPhotoMode"
        Me.btnPhotoMode.Size = New System.Drawing.Size(40, 40)
        Me.btnPhotoMode.TabIndex = 2
        Me.btnPhotoMode.UseVisualStyleBackColor = True
        '
        'btnPreviousPhoto
        '
        Me.btnPreviousPhoto.Image = My.Resources.Resources.previousPhoto
        Me.btnPreviousPhoto.Location = New System.Drawing.Point(47, 2)
        Me.btnPreviousPhoto.Name = "btnPreviousPhoto"
        Me.btnPreviousPhoto.Size = New System.Drawing.Size(40, 40)
        Me.btnPreviousPhoto.TabIndex = 1
        Me.btnPreviousPhoto.UseVisualStyleBackColor = True
        '
        'btnOpen
        '
        Me.btnOpen.BackgroundImage = My.Resources.Resources.OpenFolder
        Me.btnOpen.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnOpen.Location = New System.Drawing.Point(4, 2)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(40, 40)
        Me.btnOpen.TabIndex = 0
        Me.btnOpen.UseVisualStyleBackColor = True
        '
        'SetAsPhoneBackgroundToolStripMenuItem
        '
        Me.SetAsPhoneBackgroundToolStripMenuItem.Image = My.Resources.Resources.desktopBackground
        Me.SetAsPhoneBackgroundToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.SetAsPhoneBackgroundToolStripMenuItem.Name = "SetAsPhoneBackgroundToolStripMenuItem"
        Me.SetAsPhoneBackgroundToolStripMenuItem.Size = New System.Drawing.Size(286, 32)
        Me.SetAsPhoneBackgroundToolStripMenuItem.Text = "Set As Phone Background"
        '
        'ViewExternalApplicationToolStripMenuItem
        '
        Me.ViewExternalApplicationToolStripMenuItem.Image = My.Resources.Resources.AppButton
        Me.ViewExternalApplicationToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ViewExternalApplicationToolStripMenuItem.Name = "ViewExternalApplicationToolStripMenuItem"
        Me.ViewExternalApplicationToolStripMenuItem.Size = New System.Drawing.Size(286, 32)
        Me.ViewExternalApplicationToolStripMenuItem.Text = "View External Application"
        '
        'RefreshPictureToolStripMenuItem
        '
        Me.RefreshPictureToolStripMenuItem.Image = My.Resources.Resources.RefreshButton
        Me.RefreshPictureToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.RefreshPictureToolStripMenuItem.Name = "RefreshPictureToolStripMenuItem"
        Me.RefreshPictureToolStripMenuItem.Size = New System.Drawing.Size(286, 32)
        Me.RefreshPictureToolStripMenuItem.Text = "Refresh Picture"
        '
        'StretchedViewModeToolStripMenuItem
        '
        Me.StretchedViewModeToolStripMenuItem.Image = My.Resources.Resources.wallpaperStrechedIcon
        Me.StretchedViewModeToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.StretchedViewModeToolStripMenuItem.Name = "StretchedViewModeToolStripMenuItem"
        Me.StretchedViewModeToolStripMenuItem.Size = New System.Drawing.Size(249, 32)
        Me.StretchedViewModeToolStripMenuItem.Text = "Stretched View Mode"
        '
        'CenterViewPhotoToolStripMenuItem
        '
        Me.CenterViewPhotoToolStripMenuItem.Image = My.Resources.Resources.wallpaperCentredIcon
        Me.CenterViewPhotoToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.CenterViewPhotoToolStripMenuItem.Name = "CenterViewPhotoToolStripMenuItem"
        Me.CenterViewPhotoToolStripMenuItem.Size = New System.Drawing.Size(249, 32)
        Me.CenterViewPhotoToolStripMenuItem.Text = "Centered View Mode"
        '
        'TiledViewModeToolStripMenuItem
        '
        Me.TiledViewModeToolStripMenuItem.Image = My.Resources.Resources.wallpaperTiledIcon
        Me.TiledViewModeToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TiledViewModeToolStripMenuItem.Name = "TiledViewModeToolStripMenuItem"
        Me.TiledViewModeToolStripMenuItem.Size = New System.Drawing.Size(249, 32)
        Me.TiledViewModeToolStripMenuItem.Text = "Tiled View Mode"
        '
        'PhotoControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.pbMain)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "PhotoControl"
        Me.Size = New System.Drawing.Size(221, 287)
        Me.Panel1.ResumeLayout(False)
        Me.PbContext.ResumeLayout(False)
        CType(Me.pbMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnPhotoMode As System.Windows.Forms.Button
    Friend WithEvents btnOpen As System.Windows.Forms.Button
    Friend WithEvents pbMain As System.Windows.Forms.PictureBox
    Friend WithEvents btnNextPhoto As System.Windows.Forms.Button
    Friend WithEvents btnPreviousPhoto As System.Windows.Forms.Button
    Friend WithEvents fldlgList As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents PbContext As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SetAsPhoneBackgroundToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewExternalApplicationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RefreshPictureToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetAsWindowsWallpaperToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StretchedViewModeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CenterViewPhotoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TiledViewModeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
