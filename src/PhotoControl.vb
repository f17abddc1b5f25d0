' A folder-based photo viewer: the open button has the user pick a folder, FileCollector gathers
' that folder's image paths into a list, and the previous and next buttons move one shared index
' through that list to set which file the picture box shows. LastPhotoIndex and PhotoInteger are
' reset before each folder pick and are then set from the list. A context menu acts on the shown
' path: it opens the file externally, copies the image to DisplayForm's background, or sets the
' desktop wallpaper in one of three styles.
Imports System.IO
Public Class PhotoControl
    Dim Pather As String
    ''' <summary>
    ''' Holds full file paths in folder order, and item i is the photo shown when PhotoInteger is i.
    ''' </summary>
    Dim Lister As New ListBox
    Dim LastPhotoIndex As Integer = 0
    Dim PhotoInteger As Integer = 0
    Private Sub PhotoControl_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        
    End Sub
    Private Sub btnOpen_Click(sender As Object, e As EventArgs) Handles btnOpen.Click
        ' The load timer stays off while the dialog is open and is turned back on after the Try,
        ' so this happens on OK, on cancel and after an error.
        DisplayForm.TimerLoad.Enabled = False
        Lister.Items.Clear()
        ' The list is empty until FileCollector fills it, even where the dialog is cancelled.
        LastPhotoIndex = -1
        PhotoInteger = 0
        pbMain.Image = Nothing
        Try
            With fldlgList
                .RootFolder = Environment.SpecialFolder.Desktop
                .Description = "Select the directory you want to use as the default."
                .ShowNewFolderButton = True
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    Pather = .SelectedPath
                    FileCollector()

                End If
            End With
        Catch ex As Exception
            ' An exception, such as Directory.GetFiles failing on an unreadable folder, is only
            ' shown as a message, and the list stays empty.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Me.Text)
        End Try
        DisplayForm.TimerLoad.Enabled = True
    End Sub
    Public Sub FileCollector()
        ' Only files directly in the chosen folder are returned, so subfolders are not searched.
        Dim Filer() As String = Directory.GetFiles(Pather)
        For i As Integer = 0 To Filer.Length - 1
            Dim CurrentFile As New FileInfo(Filer(i))
            ' The comparison is case-sensitive, so only all-lowercase or all-uppercase extensions
            ' match: ".Jpg" is skipped, and ".jpeg" never matches.
            If CurrentFile.Extension = ".jpg" Or CurrentFile.Extension = ".png" Or CurrentFile.Extension = ".bmp" Or CurrentFile.Extension = ".gif" Or CurrentFile.Extension = ".JPG" Or CurrentFile.Extension = ".PNG" Or CurrentFile.Extension = ".BMP" Or CurrentFile.Extension = ".GIF" Then
                Lister.Items.Add(CurrentFile.FullName)
            End If

        Next
        ' 5 photos give 4; an empty folder gives -1, so Next never moves.
        LastPhotoIndex = Lister.Items.Count - 1
        If Lister.Items.Count > 0 Then
            ' PhotoInteger was reset to 0 in btnOpen_Click, so the first matching file is shown.
            pbMain.ImageLocation = Lister.Items.Item(PhotoInteger).ToString
        End If
    End Sub
    Private Sub btnPreviousPhoto_Click(sender As Object, e As EventArgs) Handles btnPreviousPhoto.Click
        ' At index 0 the click does nothing, and from index 2 it moves to 1.
        If PhotoInteger < 1 Then
            Return
        End If
        PhotoInteger = PhotoInteger - 1
        pbMain.ImageLocation = Lister.Items.Item(PhotoInteger).ToString
    End Sub

    Private Sub btnNextPhoto_Click(sender As Object, e As EventArgs) Handles btnNextPhoto.Click
        ' With LastPhotoIndex 4, a click at index 3 moves to 4, and further clicks fail this test.
        If PhotoInteger < LastPhotoIndex Then
            PhotoInteger = PhotoInteger + 1
            pbMain.ImageLocation = Lister.Items(PhotoInteger).ToString
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' The control is disposed first, and then DisplayForm's button panel is made visible
        ' again.
        Dispose()
        DisplayForm.panelButoane.Visible = True
    End Sub

    Private Sub btnPhotoMode_Click(sender As Object, e As EventArgs) Handles btnPhotoMode.Click
        ' Each click advances one step in the cycle AutoSize, CenterImage, Normal, StretchImage,
        ' Zoom and back to AutoSize.
        If pbMain.SizeMode = PictureBoxSizeMode.AutoSize Then
            pbMain.SizeMode = PictureBoxSizeMode.CenterImage
        ElseIf pbMain.SizeMode = PictureBoxSizeMode.CenterImage Then
            pbMain.SizeMode = PictureBoxSizeMode.Normal
        ElseIf pbMain.SizeMode = PictureBoxSizeMode.Normal Then
            pbMain.SizeMode = PictureBoxSizeMode.StretchImage
        ElseIf pbMain.SizeMode = PictureBoxSizeMode.StretchImage Then
            pbMain.SizeMode = PictureBoxSizeMode.Zoom
        ElseIf pbMain.SizeMode = PictureBoxSizeMode.Zoom Then
            pbMain.SizeMode = PictureBoxSizeMode.AutoSize
        End If
    End Sub

    Private Sub PbContext_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles PbContext.Opening
        ' The menu is disabled until a path is set, so its path-based items are not used before a
        ' photo has been loaded.
        If pbMain.ImageLocation <> Nothing Then
            PbContext.Enabled = True
        Else
            PbContext.Enabled = False
        End If

    End Sub

    Private Sub SetAsPhoneBackgroundToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetAsPhoneBackgroundToolStripMenuItem.Click
        ' This copies the loaded Image object, not the file path.
        DisplayForm.BackgroundImage = pbMain.Image
    End Sub

    Private Sub ViewExternalApplicationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewExternalApplicationToolStripMenuItem.Click
        ' The path is started through the shell, which opens it with the application associated
        ' with its type.
        Process.Start(pbMain.ImageLocation)
    End Sub
    Private Sub RefreshPictureToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RefreshPictureToolStripMenuItem.Click
        pbMain.Refresh()
    End Sub
    Private Sub StretchedViewModeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StretchedViewModeToolStripMenuItem.Click

        Dim Fundal As New Wallpaper
        ' The current path is passed with the stretched style, and the next two handlers differ
        ' only in the style they pass.
        Fundal.SetWallpaper(pbMain.ImageLocation, Wallpaper.Style.Stretched)
    End Sub

    Private Sub CenterViewPhotoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CenterViewPhotoToolStripMenuItem.Click
        Dim Fundal As New Wallpaper
        Fundal.SetWallpaper(pbMain.ImageLocation, Wallpaper.Style.Centered)
    End Sub

    Private Sub TiledViewModeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TiledViewModeToolStripMenuItem.Click
        Dim Fundal As New Wallpaper
        Fundal.SetWallpaper(pbMain.ImageLocation, Wallpaper.Style.Tiled)
    End Sub
End Class
