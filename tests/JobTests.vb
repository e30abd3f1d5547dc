Imports System.Drawing.Imaging
Imports System.Text

''' <summary>Opening, dropping, slideshow, rotation, bookmarks, jump, options, window size, formats, about and printing: the viewer's own jobs, through its keys and menus</summary>
Public Class JobTests
    Inherits Harness

    ''' <summary>
    ''' Bookmark and list files are written and read in this encoding, so the Japanese file names
    ''' survive a round trip.
    ''' </summary>
    Private Shared ReadOnly ShiftJis As Encoding = Encoding.GetEncoding("Shift_JIS")

    ''' <summary>Drags in with no button, as Mono reports a drop from another program, and drops</summary>
    Private Shared Sub Drop(ParamArray ByVal paths() As String)
        ' Key state 0 means no mouse button is held; the allowed effect is Copy and the starting
        ' effect is None.
        Dim e As New DragEventArgs(New DataObject(DataFormats.FileDrop, paths), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.None)
        Invoke("Fom_Miruzo_DragEnter", main.Fom_Miruzo, e)
        ' DragEnter must accept a buttonless drag with Copy, or the drop below would not be taken.
        Assert.Equal(DragDropEffects.Copy, e.Effect)
        Invoke("Fom_Miruzo_DragDrop", main.Fom_Miruzo, e)
    End Sub

    Private Shared Function Pixel(ByVal x As Integer, ByVal y As Integer) As Integer
        ' Reads one pixel of the drawn bitmap as ARGB, so the rotation checks can follow a marked
        ' corner.
        Return CType(Shown(), Bitmap).GetPixel(x, y).ToArgb()
    End Function

    <Fact>
    Public Sub OpenDialogReplacesTheListWithTheChosenFiles()
        ' The files are in a subfolder, so the check on OpenDir can tell that folder apart from
        ' Work.
        Dim a As String = Picture("sub/a.png"), b As String = Picture("sub/b.png")
        Start()
        main.OpenImage.Add(Picture("old.png"))
        ' Both quoted names, typed in reverse order, are picked together; the list still comes
        ' back as {a, b}.
        ChooseFile("""" & b & """ """ & a & """")
        ' F opens the file dialog answered above, and the old entry is replaced, not kept.
        Press(Keys.F)
        Assert.Equal({a, b}, main.OpenImage.ToArray())
        Assert.Equal(0, main.PicPoint)
        Assert.NotNull(Shown())
        ' OpenDir records the folder of the chosen files.
        Assert.Equal(Path.Combine(Work, "sub"), Ini("OpenIni", "OpenDir"))
    End Sub

    <Fact>
    Public Sub DropReplacesTheListUnlessNothingUsableIsDropped()
        Dim a As String = Picture("a.png"), b As String = Picture("d/b.png")
        Dim f As Fom_Miruzo = Start()
        ' A folder and a file dropped together: the folder adds its image b after a, and OpenDir
        ' becomes Work.
        Drop(Path.Combine(Work, "d"), a)
        Assert.Equal({a, b}, main.OpenImage.ToArray())
        Assert.Equal(Work, Ini("OpenIni", "OpenDir"))

        File.WriteAllText(Path.Combine(Work, "note.txt"), "")
        ' A drop with no usable image keeps the earlier list and leaves dropping switched on.
        Drop(Path.Combine(Work, "note.txt"))
        Assert.Equal({a, b}, main.OpenImage.ToArray())
        Assert.True(f.AllowDrop)

        ' Key state 2 is the right mouse button; DragEnter refuses it with the effect None.
        Dim right As New DragEventArgs(New DataObject(DataFormats.FileDrop, {a}), 2, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)
        Invoke("Fom_Miruzo_DragEnter", f, right)
        Assert.Equal(DragDropEffects.None, right.Effect)
    End Sub

    <Fact>
    Public Sub SlideshowFollowsIntervalAndDirectionAndStopsItself()
        ' 0.05 seconds becomes the 50 ms timer interval checked below.
        SetIni("Option", "Interval", "0.05")
        Dim f As Fom_Miruzo = Start()
        main.OpenImage.AddRange({Picture("a.png"), Picture("b.png"), Picture("c.png")})
        Press(Keys.Enter)
        Press(Keys.S)
        Assert.Equal(50, f.Timer1.Interval)
        ' By default the slideshow steps forward, from 0 to 1.
        Pump(Function() main.PicPoint = 1)
        ' SlidePattern 1, changed while the show runs, turns the next step backwards to 0.
        SetIni("Option", "SlidePattern", "1")
        Pump(Function() main.PicPoint = 0)

        ' Minimising the window stops the slideshow timer.
        f.WindowState = FormWindowState.Minimized
        Pump(Function() Not f.Timer1.Enabled)
        f.WindowState = FormWindowState.Normal
        Press(Keys.S)

        ' With only one image left, S leads to the slideshow switching itself off: the menu tick
        ' clears and the timer stops.
        main.OpenImage.RemoveRange(1, 2)
        Press(Keys.Enter)
        Press(Keys.S)
        Pump(Function() Not f.MenuSlide.Checked)
        Assert.False(f.Timer1.Enabled)
    End Sub

    <Fact>
    Public Sub RotationTurnsTheImageAndEnterUndoesIt()
        Dim file As String = Path.Combine(Work, "r.png")
        Using bmp As New Bitmap(40, 30)
            ' Red marks the top-left corner of a 40x30 image, so each turn can be traced.
            bmp.SetPixel(0, 0, Color.Red)
            bmp.Save(file)
        End Using
        Dim f As Fom_Miruzo = Start()
        main.OpenImage.Add(file)
        Press(Keys.Enter)
        ' Shift+L makes a quarter turn: the image becomes 30x40 and red moves to the top-right,
        ' (29, 0).
        Press(Keys.L Or Keys.Shift)
        Assert.Equal(New Size(30, 40), Shown().Size)
        Assert.Equal(Color.Red.ToArgb(), Pixel(29, 0))
        ' L followed by Shift+R leaves red at the bottom-left, (0, 39).
        Press(Keys.L)
        Press(Keys.R Or Keys.Shift)
        Assert.Equal(Color.Red.ToArgb(), Pixel(0, 39))
        ' A half turn from there brings red back to (29, 0), and ImageAngle reads 90.
        f.Menu180.PerformClick()
        Assert.Equal(Color.Red.ToArgb(), Pixel(29, 0))
        Assert.Equal(90, main.ImageAngle)

        ' Enter shows the file unrotated again: 40x30 with red at (0, 0).
        Press(Keys.Enter)
        Assert.Equal(New Size(40, 30), Shown().Size)
        Assert.Equal(Color.Red.ToArgb(), Pixel(0, 0))
    End Sub

    <Fact>
    Public Sub BookmarkSavesAndRestoresTheListAndMarkedImage()
        ' Japanese names check that the bookmark file keeps them in Shift_JIS.
        Dim list() As String = {Picture("画像1.png"), Picture("画像2.png")}
        Dim mark As String = Path.Combine(Work, "栞.mbm")
        Start()
        main.OpenImage.AddRange(list)
        main.PicPoint = 1
        Press(Keys.Enter)
        ChooseFile(mark)
        ' Shift+B saves: the first line is * plus the current image, then the whole list in order.
        Press(Keys.B Or Keys.Shift)
        Assert.Equal({"*" & list(1), list(0), list(1)}, File.ReadAllLines(mark, ShiftJis))
        ' Saving also creates a BookMark folder beside the program and remembers the bookmark's
        ' folder as mbmDir.
        Assert.True(Directory.Exists(Path.Combine(ExeDir, "BookMark")))
        Assert.Equal(Work, Ini("OpenIni", "mbmDir"))

        ' The list is cut first, so the load below must restore both the entries and the marked
        ' index 1 from the file.
        main.OpenImage.RemoveAt(1)
        Press(Keys.Enter)
        ChooseFile(mark)
        Press(Keys.B)
        Assert.Equal(list, main.OpenImage.ToArray())
        Assert.Equal(1, main.PicPoint)
    End Sub

    <Fact>
    Public Sub BookmarkLoad_LastMarkWinsAndABookmarkOfMissingFilesKeepsTheList()
        Dim list() As String = {Picture("a.png"), Picture("b.png"), Picture("c.png")}
        Dim mark As String = Path.Combine(Work, "m.mbm"), gone As String = Path.Combine(Work, "gone.mbm")
        ' There are two marked lines; the later one, c, wins and sets PicPoint to 2.
        File.WriteAllLines(mark, {"*" & list(0), "*" & list(2), list(0), list(1), list(2)}, ShiftJis)
        ' Every entry here is missing, so loading this bookmark must leave the current list
        ' untouched.
        File.WriteAllLines(gone, {"*/nowhere/x.png", "/nowhere/x.png"}, ShiftJis)
        Start()
        ChooseFile(mark)
        Press(Keys.B)
        Assert.Equal(2, main.PicPoint)

        ChooseFile(gone)
        Press(Keys.B)
        Assert.Equal(list, main.OpenImage.ToArray())
    End Sub

    <Fact>
    Public Sub JumpShowsTheChosenImageAndCancelKeepsTheCurrentOne()
        Dim list() As String = {Picture("a.png"), Picture("b.png"), Picture("c.png")}
        Start()
        main.OpenImage.AddRange(list)
        Press(Keys.Enter)
        ' These values are captured inside the handler, because the dialog is closed before Press
        ' returns.
        Dim names() As Object = Nothing, full As Object = Nothing, count As String = Nothing
        OnModal(Sub(d)
                    Dim jump As Fom_Jump = CType(d, Fom_Jump)
                    names = jump.PageList.Items.Cast(Of Object).ToArray()
                    ' Ticking CheckBox1 changes the entries from file names to full paths, as item
                    ' 0 then shows.
                    jump.CheckBox1.Checked = True
                    full = jump.PageList.Items(0)
                    jump.PageList.SelectedIndex = 2
                    ' Read after choosing index 2, so the label shows the position 3 of 3.
                    count = jump.CountLabel.Text
                    jump.JumpButton.PerformClick()
                End Sub)
        Press(Keys.J)
        Assert.Equal({"a.png", "b.png", "c.png"}, names)
        Assert.Equal(list(0), full)
        Assert.Equal("3/3", count)
        Assert.Equal(2, main.PicPoint)

        Dim ticked As Boolean
        ' The tick is kept for the next opening, and Cancel leaves PicPoint at 2 even though 0 was
        ' chosen.
        OnModal(Sub(d)
                    Dim jump As Fom_Jump = CType(d, Fom_Jump)
                    ticked = jump.CheckBox1.Checked
                    jump.PageList.SelectedIndex = 0
                    jump.CancelButton1.PerformClick()
                End Sub)
        Press(Keys.J)
        Assert.True(ticked)
        Assert.Equal(2, main.PicPoint)
    End Sub

    <Fact>
    Public Sub OptionsApplyAtOnceAndRefuseAZeroInterval()
        ' These print values must come back unchanged after the options are saved, next to
        ' PrinterName PDF and Horizontal -1.
        SetIni("Print", "PaperSize", "A5")
        SetIni("Print", "Vertical", "0")
        Dim f As Fom_Miruzo = Start()
        Dim shown As String = Nothing, filtered As String = Nothing, stepped As String = Nothing
        Dim applied As Integer, refusal As String = Nothing, stayed As Boolean
        OnModal(Sub(d)
                    Dim o As Form2 = CType(d, Form2)
                    ' Shows 3, because the ini has no interval at this point.
                    shown = o.Timer_txt.Text
                    ' Characters that are not digits are dropped, so 1x5 becomes 15.
                    o.Timer_txt.Text = "1x5"
                    filtered = o.Timer_txt.Text
                    ' Two steps up and one step down, one at a time, take 15 to 16.
                    o.Timer_txt_up.PerformClick()
                    o.Timer_txt_up.PerformClick()
                    o.Timer_txt_Down.PerformClick()
                    stepped = o.Timer_txt.Text
                    ' Applies while the dialog stays open: 16 seconds becomes a 16000 ms timer.
                    o.Reflection_but.PerformClick()
                    applied = f.Timer1.Interval

                    ' Queued for the colour dialog of the second tab's button; Red is saved as
                    ' BackColor2.
                    OnModal(Sub(c)
                                CType(Owner(c), ColorDialog).Color = Color.Red
                                c.DialogResult = DialogResult.OK
                            End Sub)
                    o.TabCon1.SelectedIndex = 1
                    o.Color_But2.PerformClick()
                    ' An empty interval is refused with the range message, and the dialog stays
                    ' open.
                    o.Timer_txt.Text = ""
                    OnModal(Sub(m)
                                refusal = Message(m)
                                m.DialogResult = DialogResult.OK
                            End Sub)
                    CType(o.AcceptButton, Button).PerformClick()
                    stayed = o.Visible
                    ' 4 is accepted, stored as 4 in the ini and applied as a 4000 ms timer.
                    o.Timer_txt.Text = "4"
                    CType(o.AcceptButton, Button).PerformClick()
                End Sub)
        Press(Keys.T)
        Assert.Equal("3", shown)
        Assert.Equal("15", filtered)
        Assert.Equal("16", stepped)
        Assert.Equal(16000, applied)
        Assert.Equal("スライド間隔は0.1～999の範囲で指定してください。", refusal)
        Assert.True(stayed)
        Assert.Equal("4", Ini("Option", "Interval"))
        Assert.Equal(4000, f.Timer1.Interval)
        Assert.Equal("Red", Ini("Option", "BackColor2"))
        Assert.Equal({"PDF", "A5", "0", "-1"}, {"PrinterName", "PaperSize", "Vertical", "Horizontal"}.Select(Function(k) Ini("Print", k)))
    End Sub

    <Fact>
    Public Sub Print_EachChosenPageTakesASheetOfItsOwn()
        Dim colours() As Color = {Color.Red, Color.Lime, Color.Blue}
        ' Each page is a 30x40 picture filled with one colour and named after that colour.
        main.OpenImage.AddRange(colours.Select(Function(c) Picture(c.Name & ".png", 30, 40, c)).ToArray())
        Dim p As New Fom_Print
        p.Show()
        p.RBut_AllPage.Checked = True
        ' A preview controller takes the printer's place, so each sheet is kept as an image.
        Dim sheets As New Printing.PreviewPrintController
        CType(GetType(Fom_Print).GetField("PrintDocument1", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(p), Printing.PrintDocument).PrintController = sheets
        p.Ok_Button.PerformClick()
        ' The centre pixel of each sheet gives the colour printed on it; one colour per sheet, in
        ' list order.
        Dim drawn As IEnumerable(Of Integer) = sheets.GetPreviewPageInfo().Select(Function(i) CType(i.Image, Bitmap).GetPixel(i.Image.Width \ 2, i.Image.Height \ 2).ToArgb())
        Assert.Equal(colours.Select(Function(c) c.ToArgb()), drawn)
    End Sub

    <Fact>
    Public Sub WindowSizeChangesAndComesBackAtTheNextStart()
        ' With EndMsg 0, Escape closes the window without asking, so no answer needs to be queued.
        SetIni("Option", "EndMsg", "0")
        Dim f As Fom_Miruzo = Start()
        f.MenuMinWindow.PerformClick()
        Pump(Function() f.WindowState = FormWindowState.Minimized)
        ' The window is restored from minimised before it is resized.
        f.WindowState = FormWindowState.Normal
        f.Size = New Size(500, 400)
        ' The new size takes effect through the message loop, so the loop is pumped until it does.
        Pump(Function() f.Size = New Size(500, 400))
        Press(Keys.Escape)

        ' The next start must read back the 500x400 size saved when the window closed.
        f = Start()
        Assert.Equal(New Size(500, 400), f.Size)
        Dim whole As Size = Screen.GetBounds(f).Size
        f.MenuMaxWindow.PerformClick()
        ' Maximising grows the window to at least the screen width.
        Pump(Function() f.Width >= whole.Width)
        ' Double-clicking then removes the border, and the window fills the screen exactly.
        Invoke("Fom_Miruzo_DoubleClick", f, EventArgs.Empty)
        Assert.Equal(FormBorderStyle.None, f.FormBorderStyle)
        Pump(Function() f.Size = whole)
    End Sub

    <Fact>
    Public Sub SupportedFormatsListEveryDecoder()
        Dim text As String = Nothing
        Start()
        OnModal(Sub(m)
                    text = Message(m)
                    m.DialogResult = DialogResult.OK
                End Sub)
        main.Fom_Miruzo.MenuExtensionInfo.PerformClick()
        ' Every installed decoder must be listed as its description, a tab, and its extensions in
        ' brackets.
        For Each codec As ImageCodecInfo In ImageCodecInfo.GetImageDecoders()
            Assert.Contains(codec.FormatDescription & vbTab & "(" & codec.FilenameExtension & ")", text)
        Next
    End Sub

    <Fact>
    Public Sub AboutShowsNameAndVersionAndCloses()
        Dim text As String = Nothing, about As Fom_About = Nothing
        Start()
        OnModal(Sub(d)
                    about = CType(d, Fom_About)
                    text = about.NameLabel.Text & " " & about.VersionLabel.Text
                    about.OkButton.PerformClick()
                End Sub)
        main.Fom_Miruzo.MenuAbout.PerformClick()
        Assert.Equal("みる蔵 Version " & GetType(Fom_About).Assembly.GetName().Version.ToString(), text)
        ' OK both closes and disposes the about box.
        Assert.True(about.IsDisposed)
    End Sub
End Class
