Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports System.IO
Imports Microsoft.Win32

''' <summary>
''' xUnit makes a new instance for each test, so each test gets its own folder from FolderTests and
''' a fresh photo screen, because Open disposes whatever screen the last test left in PanelItems.
''' </summary>
Public Class PhotoControlTests
    Inherits FolderTests

    ''' <summary>
    ''' Clicks the display's pbPictures button and takes the single PhotoControl that the click
    ''' placed in PanelItems.
    ''' </summary>
    Private ReadOnly photos As CalreTor.PhotoControl = Open(Of CalreTor.PhotoControl)(Forms.DisplayForm.pbPictures)
    ''' <summary>
    ''' Counts pbMain's LoadCompleted events, and Shows compares the count before and after an
    ''' action to tell that a background load finished.
    ''' </summary>
    Private loads As Integer

    Public Sub New()
        AddHandler photos.pbMain.LoadCompleted, Sub() loads += 1
    End Sub

    ''' <summary>
    ''' Makes pictures a.png, b.JPG and c.bmp, which Open lists, and others that it leaves out, then
    ''' does what Open does once its dialog has named the folder. Returns the pictures as listed.
    ''' </summary>
    Private Function OpenPictures() As String()
        ' The mixed-case names check that the extension decides what is listed, whatever its
        ' letter case: b.JPG is listed while d.Gif is not.
        Dim picture As New Bitmap(8, 8)
        picture.Save(Path.Combine(folder, "a.png"), ImageFormat.Png)
        picture.Save(Path.Combine(folder, "b.JPG"), ImageFormat.Jpeg)
        picture.Save(Path.Combine(folder, "c.bmp"), ImageFormat.Bmp)
        picture.Save(Path.Combine(folder, "d.Gif"), ImageFormat.Gif)
        File.WriteAllText(Path.Combine(folder, "notes.txt"), "")
        Directory.CreateDirectory(Path.Combine(folder, "sub"))
        picture.Save(Path.Combine(folder, "sub", "e.png"), ImageFormat.Png)
        ' Writes the private Pather field that the folder dialog would otherwise fill, so
        ' FileCollector can run with no dialog open.
        SetField(photos, "Pather", folder)
        Shows(AddressOf photos.FileCollector)
        ' The private Lister's item order is the order Next and Previous step through, so tests
        ' index this array to know which picture should show.
        Return CType(Field(photos, "Lister"), ListBox).Items.Cast(Of String).ToArray()
    End Function

    ''' <summary>
    ''' Does what shows a picture, and where the picture changes, waits while PictureBox loads it
    ''' in the background.
    ''' </summary>
    Private Sub Shows(ByVal action As Action)
        ' Only a change of ImageLocation is waited on, because a click at either end of the list
        ' leaves the same picture and brings no new load to wait for.
        Dim shown = photos.pbMain.ImageLocation, before = loads
        action()
        If photos.pbMain.ImageLocation <> shown Then WaitUntil(Function() loads > before)
    End Sub

    <Fact>
    Public Sub OpenListsTheFoldersPicturesAndShowsTheFirst()
        Dim listed = OpenPictures()

        ' Sorted before comparing because only which names are listed is asserted, not their
        ' order.
        Assert.Equal({"a.png", "b.JPG", "c.bmp"}, listed.Select(AddressOf Path.GetFileName).OrderBy(Function(name) name).ToArray())
        Assert.Equal(listed(0), photos.pbMain.ImageLocation)
    End Sub

    <Fact>
    Public Sub AnEmptyFolderShowsNothingAndPagingDoesNothing()
        ' Called directly rather than through Shows, since an empty folder loads nothing.
        SetField(photos, "Pather", folder)
        photos.FileCollector()
        photos.btnNextPhoto.PerformClick()
        photos.btnPreviousPhoto.PerformClick()
        Assert.True(String.IsNullOrEmpty(photos.pbMain.ImageLocation))
    End Sub

    <Fact>
    Public Sub OpenCancelledShowsNothingAndPagingDoesNothing()
        OpenPictures()
        ' NotNull asserts that a modal dialog really opened before it was cancelled; the pictures
        ' listed earlier must then no longer page or show.
        Assert.NotNull(Cancelling(AddressOf photos.btnOpen.PerformClick))
        photos.btnNextPhoto.PerformClick()
        photos.btnPreviousPhoto.PerformClick()
        Assert.Null(photos.pbMain.Image)
    End Sub

    <Fact>
    Public Sub NextAndPreviousMoveOnePictureAndStopAtTheEnds()
        Dim listed = OpenPictures()
        ' Each pair is a button and the index expected after its click; with three pictures (0 to
        ' 2), the repeated 2 and 0 check that clicking past either end stays put.
        Dim steps = {(photos.btnNextPhoto, 1), (photos.btnNextPhoto, 2), (photos.btnNextPhoto, 2),
                     (photos.btnPreviousPhoto, 1), (photos.btnPreviousPhoto, 0), (photos.btnPreviousPhoto, 0)}
        For Each [step] In steps
            Shows(AddressOf [step].Item1.PerformClick)
            Assert.Equal(listed([step].Item2), photos.pbMain.ImageLocation)
        Next
    End Sub

    <Fact>
    Public Sub TheModeButtonCyclesTheSizeModes()
        Dim modes As New List(Of PictureBoxSizeMode)
        ' The first click gives AutoSize, and five clicks go through all five modes in the
        ' asserted order.
        For i = 1 To 5
            photos.btnPhotoMode.PerformClick()
            modes.Add(photos.pbMain.SizeMode)
        Next
        Assert.Equal({PictureBoxSizeMode.AutoSize, PictureBoxSizeMode.CenterImage, PictureBoxSizeMode.Normal,
                      PictureBoxSizeMode.StretchImage, PictureBoxSizeMode.Zoom}, modes.ToArray())
    End Sub

    <Fact>
    Public Sub TheMenuIsEnabledOnlyOnceAPictureIsLoaded()
        ' OnOpening is protected, so Raise calls it by reflection; the menu's Enabled must follow
        ' whether a picture is loaded.
        Raise(photos.PbContext, "OnOpening", New CancelEventArgs())
        Assert.False(photos.PbContext.Enabled)
        OpenPictures()
        Raise(photos.PbContext, "OnOpening", New CancelEventArgs())
        Assert.True(photos.PbContext.Enabled)
    End Sub

    <Fact>
    Public Sub SetAsPhoneBackgroundPutsThePictureOnTheDisplay()
        OpenPictures()
        ' Assert.Same compares the loaded Image object, so the test waits until one exists.
        WaitUntil(Function() photos.pbMain.Image IsNot Nothing)
        photos.SetAsPhoneBackgroundToolStripMenuItem.PerformClick()
        Assert.Same(photos.pbMain.Image, Forms.DisplayForm.BackgroundImage)
    End Sub

    <Fact>
    Public Sub RefreshPictureRedrawsIt()
        OpenPictures()
        Dim painted = 0
        ' Added after opening, so earlier paints are not counted and exactly one must come from
        ' the refresh.
        AddHandler photos.pbMain.Paint, Sub() painted += 1
        photos.RefreshPictureToolStripMenuItem.PerformClick()
        Assert.Equal(1, painted)
    End Sub

    <Fact>
    Public Sub EachWallpaperStyleWritesItsRegistryValues()
        OpenPictures()
        ' Each triple is a menu item with the WallpaperStyle and TileWallpaper values it must
        ' leave in the current user's Control Panel\Desktop key.
        Dim styles = {(photos.StretchedViewModeToolStripMenuItem, "2", "0"),
                      (photos.CenterViewPhotoToolStripMenuItem, "1", "0"),
                      (photos.TiledViewModeToolStripMenuItem, "1", "1")}
        For Each style In styles
            style.Item1.PerformClick()
            Dim desktop = Registry.CurrentUser.OpenSubKey("Control Panel\Desktop")
            Assert.Equal(style.Item2, desktop.GetValue("WallpaperStyle"))
            Assert.Equal(style.Item3, desktop.GetValue("TileWallpaper"))
        Next
    End Sub

    <Fact>
    Public Sub CloseReturnsToTheButtonBar()
        ' Closing must dispose the screen and show the display's button bar again.
        photos.btnClose.PerformClick()
        Assert.True(photos.IsDisposed)
        Assert.True(Forms.DisplayForm.panelButoane.Visible)
    End Sub

End Class
