Imports System.Text

''' <summary>Start, resume, paging and exit: opening, resuming, paging and exit</summary>
Public Class ViewerTests
    Inherits Harness

    <Fact>
    Public Sub StartKeepsTheSortedImagesOfTheFolderTree()
        ' Sorted first must be a/x.PNG: the non-image, the folder "0 " and an unsorted or flat walk
        ' would each put another folder into OpenDir.
        Picture("b.png")
        Picture("a/x.PNG")
        Picture("0 /y.png")
        File.WriteAllText(Path.Combine(Work, "0.txt"), "")
        ' Starts the built program as its own process with Work as the argument, the way a folder
        ' is opened from outside.
        Dim info As New ProcessStartInfo("mono", """" & Path.Combine(ExeDir, "Miruzo.exe") & """ """ & Work & """")
        info.UseShellExecute = False
        Using viewer As Process = Process.Start(info)
            Try
                ' OpenDir appears once start-up has walked the folder; Finally kills the process
                ' even on a timeout.
                Pump(Function() Ini("OpenIni", "OpenDir") <> "")
            Finally
                viewer.Kill()
            End Try
        End Using
        Assert.Equal(Path.Combine(Work, "a"), Ini("OpenIni", "OpenDir"))
    End Sub

    <Fact>
    Public Sub StartWithoutArgumentResumesTheLastListAndImage()
        Dim list() As String = {Picture("a.png"), Picture("b.png"), Picture("c.png")}
        ' EndMsg 0 lets Escape close without a question.
        SetIni("Option", "EndMsg", "0")
        Start()
        main.OpenImage.AddRange(list)
        main.PicPoint = 1
        Press(Keys.Enter)
        Press(Keys.Escape)
        ' The list and index are cleared, so the next Start has to restore them from the saved
        ' file.
        main.OpenImage = New ArrayList
        main.PicPoint = 0

        Start()
        Assert.Equal(list, main.OpenImage.ToArray())
        Assert.Equal(1, main.PicPoint)
        Assert.NotNull(Shown())
    End Sub

    <Fact>
    Public Sub PagingWrapsAtBothEnds()
        Dim f As Fom_Miruzo = Start()
        ' The picture box fills the client area.
        Assert.Equal(f.ClientSize, f.PicBox1.Size)
        main.OpenImage.AddRange({Picture("a.png", 10), Picture("b.png", 20), Picture("c.png", 30)})
        Press(Keys.Enter)
        ' Left from the first image wraps to the last (width 30), and NumPad6 from the last wraps
        ' back to the first (10).
        Press(Keys.Left)
        Assert.Equal(30, Shown().Width)
        Press(Keys.NumPad6)
        Assert.Equal(10, Shown().Width)
        ' A positive wheel delta of 120 moves forward, to 20.
        Invoke("Fom_Miruzo_MouseWheel", Nothing, New MouseEventArgs(MouseButtons.None, 0, 0, 0, 120))
        Assert.Equal(20, Shown().Width)
        ' From index 1, one step back and then Left again wraps to 2.
        Press(Keys.NumPad4)
        Press(Keys.Left)
        Assert.Equal(2, main.PicPoint)

        ' Paging onto a deleted file takes an OK answer; the file then leaves the list, leaving 2
        ' entries with c (30) on screen.
        File.Delete(CStr(main.OpenImage(1)))
        Press(Keys.Right)
        Answer(DialogResult.OK)
        Press(Keys.Right)
        Assert.Equal(2, main.OpenImage.Count)
        Assert.Equal(30, Shown().Width)
        ' Deleting the rest one at a time with OK answers empties the list to 0 without an error.
        File.Delete(CStr(main.OpenImage(0)))
        Answer(DialogResult.OK)
        Press(Keys.Left)
        File.Delete(CStr(main.OpenImage(0)))
        Answer(DialogResult.OK)
        Press(Keys.Enter)
        Assert.Equal(0, main.OpenImage.Count)
    End Sub

    <Fact>
    Public Sub Fit_KeepsTheAspectAndCentresInTheBox()
        ' 200x300 in 600x600 scales by 2 to 400x600, centred at x = (600 - 400) / 2 = 100; 400x200
        ' scales by 1.5 to 600x300 at y = 150.
        Assert.Equal(New Rectangle(100, 0, 400, 600), Ctl_Image.GetDisplayRect(New Size(600, 600), New Size(200, 300)))
        Assert.Equal(New Rectangle(0, 150, 600, 300), Ctl_Image.GetDisplayRect(New Size(600, 600), New Size(400, 200)))
    End Sub

    <Fact>
    Public Sub ExitAsksThenSavesBoundsAndList()
        Dim a As String = Picture("a.png"), b As String = Picture("b.png")
        Dim f As Fom_Miruzo = Start()
        main.OpenImage.AddRange({a, b})
        Press(Keys.Enter)
        Press(Keys.Right)
        ' Answering No to the exit question cancels the close, so the form is not disposed.
        Answer(DialogResult.No)
        f.Close()
        Assert.False(f.IsDisposed)

        ' Yes closes the window and saves the width and the list, with * before the current image
        ' b, to the itl file.
        Answer(DialogResult.Yes)
        f.Close()
        Assert.True(f.IsDisposed)
        Assert.Equal(CStr(f.Width), Ini("WinPos", "Width"))
        Assert.Equal({"*" & b, a, b}, File.ReadAllLines(ItlPath, Encoding.GetEncoding("Shift_JIS")))
    End Sub
End Class
