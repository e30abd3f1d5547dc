Imports Microsoft.Win32

''' <summary>Delete, wallpaper, properties, the file manager, the manual and shortcuts: the jobs that end in a Windows host's stand-in</summary>
Public Class HostTests
    Inherits Harness

    ''' <summary>
    ''' A log file for each test; its path goes to the program through MIRUZO_STUB_LOG, and the
    ''' assertions below read the host calls that were written to it.
    ''' </summary>
    Private ReadOnly Log As String = Path.Combine(Work, "stub.log")

    Public Sub New()
        ' Sending MIRUZO_STUB_LOG to this path means each test reads only its own log lines.
        Environment.SetEnvironmentVariable("MIRUZO_STUB_LOG", Log)
        ' Moves the trash under Work/data/Trash, where the delete test looks for the file and
        ' where a plain file named data can block it.
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Path.Combine(Work, "data"))
    End Sub

    ''' <summary>
    ''' Gives an empty string when nothing was logged, so Contains checks fail with a clear message
    ''' instead of a file error.
    ''' </summary>
    Private Function Reported() As String
        Return If(File.Exists(Log), File.ReadAllText(Log), "")
    End Function

    <Fact>
    Public Sub DeleteMovesTheFileToTheTrashAndShowsTheNext()
        ' The widths 10 and 20 tell the two images apart once one of them is on screen.
        Dim a As String = Picture("a.png", 10), b As String = Picture("b.png", 20)
        Start()
        main.OpenImage.AddRange({a, b})
        Press(Keys.Enter)
        ' The answer is queued before the key press, because the confirmation box is modal and
        ' Press returns only after the box closes.
        Answer(DialogResult.Yes)
        Press(Keys.Delete)
        Assert.False(File.Exists(a))
        Assert.True(File.Exists(Path.Combine(Work, "data/Trash/files/a.png")))
        Assert.Equal({b}, main.OpenImage.ToArray())
        ' After the delete, b is the only entry, and the 20-pixel-wide image is the one drawn.
        Assert.Equal(20, Shown().Width)
    End Sub

    <Fact>
    Public Sub Delete_AnsweredNoOrFailedKeepsTheFileAndAMissingFileLeavesTheList()
        Dim a As String = Picture("a.png"), b As String = Picture("b.png")
        Start()
        main.OpenImage.AddRange({a, b})
        Press(Keys.Enter)
        ' Answering No keeps the file and the list as they are.
        Answer(DialogResult.No)
        Press(Keys.Delete)
        ' A plain file named data blocks the creation of data/Trash, so even a delete confirmed
        ' with Yes fails and the list stays {a, b}.
        File.WriteAllText(Path.Combine(Work, "data"), "")
        Answer(DialogResult.Yes)
        Press(Keys.Delete)
        Assert.True(File.Exists(a))
        Assert.Equal({a, b}, main.OpenImage.ToArray())

        ' Once a is already gone, a confirmed delete still drops it from the list.
        File.Delete(a)
        Answer(DialogResult.Yes)
        Press(Keys.Delete)
        Assert.Equal({b}, main.OpenImage.ToArray())
    End Sub

    <Fact>
    Public Sub WallpaperIsTheImageScaledToTheScreen()
        Dim f As Fom_Miruzo = Start()
        main.OpenImage.Add(Picture("a.png", 40, 30))
        Press(Keys.Enter)
        ' Queued for the modal box that the wallpaper menu opens.
        Answer(DialogResult.OK)
        f.MenuKabe.PerformClick()
        Dim wallpaper As String = Path.Combine(ExeDir, "壁紙", "Miruzo.bmp")
        Using saved As Image = Image.FromFile(wallpaper)
            ' The saved bitmap must have the fitted size of a 40x30 image on this window's screen,
            ' which proves it was scaled and not copied.
            Assert.Equal(Ctl_Image.GetDisplayRect(Screen.GetBounds(f).Size, New Size(40, 30)).Size, saved.Size)
        End Using
        ' The log line shows that the saved file's path, not the source picture's path, reached
        ' SystemParametersInfo.
        Assert.Contains("SystemParametersInfo SPI_SETDESKWALLPAPER " & wallpaper, Reported())
        Assert.Equal("0", Registry.CurrentUser.OpenSubKey("Control Panel\Desktop").GetValue("TileWallpaper"))
    End Sub

    <Fact>
    Public Sub PropertiesHandTheFileToTheShell()
        Dim a As String = Picture("a.png")
        Start()
        main.OpenImage.Add(a)
        Press(Keys.Enter)
        Press(Keys.I)
        Assert.Contains("ShellExecuteEx properties " & a, Reported())
    End Sub

    <Fact>
    Public Sub FileManagerIsStartedWithTheFileSelected()
        Dim a As String = Picture("a.png")
        ' The stubs folder, four levels above the binaries, goes first on PATH, so the program
        ' started by E is found there and writes its command line to the log.
        Dim stubs As String = Path.GetFullPath(Path.Combine(ExeDir, "..", "..", "..", "..", "stubs"))
        Environment.SetEnvironmentVariable("PATH", stubs & Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
        Start()
        main.OpenImage.Add(a)
        Press(Keys.Enter)
        Press(Keys.E)
        ' Pumped instead of asserted at once, because the file manager runs as a separate process
        ' and logs later.
        Pump(Function() Reported().Contains("EXPLORER.EXE /e,/select," & a))
    End Sub

    <Fact>
    Public Sub TheManualShipsBesideTheProgram()
        ' The manual is looked up in the same folder as the ini file.
        Dim manual As String = Path.Combine(Ctl_FileAccess.GetDir(Ctl_Ini.GetIniPath()), "取扱説明書.txt")
        Assert.Contains("Shift+B", File.ReadAllText(manual))
    End Sub

    <Fact>
    Public Sub Shortcut_TargetIsReadFromTheLinkFile()
        Dim target As String = Picture("a.png"), link As String = Path.Combine(Work, "a.lnk")
        Dim data As New List(Of Byte)
        Dim int32 As Action(Of Integer) = Sub(v) data.AddRange(BitConverter.GetBytes(v))
        ' Header size 0x4C, then the 16-byte link class id, then flags 3 at offset 0x14, which is
        ' where WshShortcut reads them.
        int32(&H4C)                                         'ShellLinkHeader
        data.AddRange(New Guid("00021401-0000-0000-C000-000000000046").ToByteArray())
        int32(&H3)                                          'HasLinkTargetIDList, HasLinkInfo
        ' 4 + 16 + 4 = 24 header bytes are written so far, so 0x4C - 24 = 52 zero bytes finish the
        ' header.
        data.AddRange(New Byte(&H4C - 24 - 1) {})
        ' The IDList size is 4, so WshShortcut skips 2 + 4 = 6 bytes and lands on the LinkInfo.
        data.AddRange({4, 0, 2, 0, 0, 0})                   'IDList: 4 bytes, an empty item list
        ' The path ends in a null byte, where AnsiString stops reading.
        Dim localBase() As Byte = Text.Encoding.UTF8.GetBytes(target & vbNullChar)
        ' LinkInfo size: a 0x1C header, a 0x10 VolumeID, the path, and one byte for the empty
        ' suffix.
        int32(&H1C + &H10 + localBase.Length + 1)                'LinkInfo
        int32(&H1C)
        ' Flag 1 at LinkInfo offset 8 tells WshShortcut to read the local base path.
        int32(&H1)                                          'VolumeIDAndLocalBasePath
        int32(&H1C)
        ' Written at LinkInfo offset 16, the offset that WshShortcut adds to find the local base
        ' path.
        int32(&H1C + &H10)
        int32(0)
        ' Written at LinkInfo offset 24; it points to the single null byte that comes after the
        ' path.
        int32(&H1C + &H10 + localBase.Length)
        ' VolumeID: its size field of 0x10, followed by 12 zero bytes.
        int32(&H10)                                         'VolumeID
        data.AddRange(New Byte(11) {})
        data.AddRange(localBase)
        ' An empty common path suffix, so TargetPath is the local base path alone.
        data.Add(0)                                         'CommonPathSuffix
        File.WriteAllBytes(link, data.ToArray())
        Assert.Equal(target, Ctl_ShortCutFile.GetSPath(link))
    End Sub
End Class
