Imports Microsoft.Win32

''' <summary>
''' 壁紙の表示位置
''' </summary>
Public Enum WallpaperLocation
    ''' <summary>
    ''' The only placement; SetWallpaper writes registry values that centre the image at its own
    ''' size without tiling.
    ''' </summary>
    Center
End Enum

''' <summary>
''' デスクトップの壁紙を設定するクラス
''' </summary>
Public Class WallpaperChanger
    ''' <summary>
    ''' Action code that makes SystemParametersInfo set the desktop wallpaper from the file path
    ''' given in lpvParam.
    ''' </summary>
    Private Const SPI_SETDESKWALLPAPER As Integer = 20
    ''' <summary>
    ''' These two flags are Or'ed together at the call, so the new wallpaper is saved to the user
    ''' profile and the change is broadcast to running windows.
    ''' </summary>
    Private Const SPIF_UPDATEINIFILE As Integer = &H1
    Private Const SPIF_SENDWININICHANGE As Integer = &H2

    ''' <summary>
    ''' The ANSI entry point is declared, so the path string is passed in the system code page.
    ''' </summary>
    Private Declare Function SystemParametersInfo Lib "user32.dll" Alias "SystemParametersInfoA" _
    (ByVal uAction As Integer, ByVal uParam As Integer, ByVal lpvParam As String, ByVal fuWinIni As Integer) As Integer

    ''' <summary>
    ''' 画像ファイルを壁紙にする
    ''' </summary>
    ''' <param name="FileName">壁紙にするBMPファイル</param>
    ''' <param name="Location">表示位置</param>
    Public Shared Sub SetWallpaper(ByVal FileName As String, ByVal Location As WallpaperLocation)
        ' 表示位置はレジストリの Control Panel\Desktop に書く(中央: 拡大なし, 並べない)
        Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey("Control Panel\Desktop")
        ' Style 0 together with TileWallpaper 0 gives a centred, unstretched image.
        key.SetValue("WallpaperStyle", "0")
        key.SetValue("TileWallpaper", "0")
        key.Close()

        ' Runs after the registry values are written, so the desktop refresh picks up the centred
        ' style along with the new file.
        SystemParametersInfo(SPI_SETDESKWALLPAPER, 0, FileName, SPIF_UPDATEINIFILE Or SPIF_SENDWININICHANGE)
    End Sub
End Class
