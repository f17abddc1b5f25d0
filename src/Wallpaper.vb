' Sets the desktop wallpaper by first writing the chosen style into the current user's Control
' Panel\Desktop registry values, then handing the image path to SystemParametersInfo, which
' applies both.
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Public Class Wallpaper
    Private Const SPI_SETDESKWALLPAPER = 20
    Private Const SPIF_UPDATEINIFILE = &H1
    Private Const SPIF_SENDWININICHANGE = &H2

    <DllImport("user32", EntryPoint:="SystemParametersInfo")> _
    Public Shared Function SystemParametersInfo(ByVal uAction As Integer, ByVal uParam As Integer, ByVal lpvParam As String, ByVal fuWinIni As Integer) As Integer
    End Function

    Public Enum Style As Integer
        Tiled
        Centered
        Stretched
    End Enum

    Public Sub SetWallpaper(ByVal path As String, ByVal selectedStyle As Style)
        ' The key is opened writable, and the style values must be in place before the system call
        ' below applies the wallpaper.
        Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey("Control Panel\Desktop", True)
        ' A value outside the enum leaves both registry values as they were.
        Select Case selectedStyle
            Case Style.Tiled
                key.SetValue("WallpaperStyle", "1")
                key.SetValue("TileWallpaper", "1")
            Case Style.Centered
                key.SetValue("WallpaperStyle", "1")
                key.SetValue("TileWallpaper", "0")
            Case Style.Stretched
                key.SetValue("WallpaperStyle", "2")
                key.SetValue("TileWallpaper", "0")
        End Select
        key.Close()
        ' The flags persist the setting to the user profile and broadcast the change so that
        ' running programs update.
        SystemParametersInfo(SPI_SETDESKWALLPAPER, 0, path,
                             SPIF_UPDATEINIFILE Or SPIF_SENDWININICHANGE)
    End Sub
End Class
