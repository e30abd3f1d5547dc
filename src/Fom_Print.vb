' Shows a print preview of the opened images and prints the pages picked in PageList, one image
' per sheet. Load and the radio buttons set PageList's selection, and each selection change copies
' the chosen indices into SelectPoint and SelectPointCount and rebuilds the preview.
' PrintPreview_rtn and Print_rtn both first call PrinterIni_rtn, which applies the printer and
' paper from the ini file and resets PagePoint. They then hand PrintDocument1 to the preview
' control or the printer. PrintDocument1_PrintPage then draws one selected image per call,
' advancing PagePoint until the last one.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing

Public Class Fom_Print
#Region "変数"
    Dim NextPage_flg As Boolean
    ''' <summary>
    ''' Image of the page being drawn; it is loaded, rotated and disposed within each pass of
    ''' PrintDocument1_PrintPage.
    ''' </summary>
    Private _Image As Image
    ''' <summary>
    ''' Indices into main.OpenImage of the pages to print, in PageList's selection order. The array
    ''' is only grown, so entries past SelectPointCount can remain from a larger earlier selection;
    ''' every loop stops at SelectPointCount.
    ''' </summary>
    Private SelectPoint() As Long
    ''' <summary>
    ''' Last valid index in SelectPoint, the selected count minus one; with three pages picked it is
    ''' 2.
    ''' </summary>
    Private SelectPointCount As Long
    ''' <summary>The index in SelectPoint of the page that the next PrintPage call draws</summary>
    Private PagePoint As Long
    ''' <summary>
    ''' Shared by the preview and by printing, so both use the same PrintPage handler and page
    ''' position.
    ''' </summary>
    Private PrintDocument1 As New PrintDocument
#End Region

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' PrintPage is wired with AddHandler rather than Handles, because PrintDocument1 is a
        ' plain field and not declared WithEvents.
        AddHandler PrintDocument1.PrintPage, AddressOf Me.PrintDocument1_PrintPage
    End Sub

    Private Sub Fom_Print_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Double buffering with user painting lessens flicker while the form repaints.
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.MinimizeBox = False

        Me.MinimumSize = New System.Drawing.Size(450, 450)

        Me.PrintPreviewControl1.UseAntiAlias = True     'アンチエイリアスを掛ける
        Me.PageList.IntegralHeight = True   'はみ出す場合無制限に上下に伸びないようにする
        Me.PageList.Sorted = False
        Me.PrintPreviewControl1.AutoZoom = True

        If main.OpenImage.Count - 1 = 0 Then            '画像が一枚の場合ページ操作をロック
            Me.RBut_AllPage.Enabled = False
            Me.RBut_SelectPage.Enabled = False
        End If

        Me.PageList.Items.Clear()
        Me.PageList.BeginUpdate()
        For int1 As Long = 0 To main.OpenImage.Count - 1    'ページを取得
            Me.PageList.Items.Add(Ctl_FileAccess.GetFileName(main.OpenImage.Item(int1)))
        Next
        Me.PageList.EndUpdate()
        Me.PageList.SelectionMode = System.Windows.Forms.SelectionMode.One  'ページリストの選択の設定

        Me.RBut_ViewPage.Checked = True     '表示中じゃないとプレビューの画像が真っ白になる
        ' Selecting the shown page raises PageList_SelectedIndexChanged, which fills SelectPoint
        ' and builds the first preview.
        Me.PageList.SelectedIndex = main.PicPoint
    End Sub

    Private Sub Ok_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ok_Button.Click
        ' The selection is copied again so that printing uses the list as it stands now.
        If PageList.SelectedIndex > -1 And Me.Enabled = True Then
            SelectPointCount = PageList.SelectedIndices.Count - 1
            For int1 As Long = 0 To SelectPointCount
                ReDim Preserve SelectPoint(int1)
                SelectPoint(int1) = PageList.SelectedIndices.Item(int1)
            Next
        End If

        ' Print_rtn resets PagePoint, so printing starts from the first selected page even after a
        ' preview has run.
        Print_rtn()
        Me.Close()
    End Sub

    Private Sub Option_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Option_Button.Click
        Dim Option_Form As New Form2

        Option_Form.TabCon1.SelectedIndex = 2
        Option_Form.Reflection_but.Visible = False

        Option_Form.ShowDialog(Me)
        Option_Form.Dispose()

        ' Rebuilding the preview makes PrinterIni_rtn and PrintPage read the printer, paper and
        ' centering values from the ini file again after the dialog.
        PrintPreview_rtn()

        main.Fom_Miruzo.IniSet_rtn()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.Close()
    End Sub

    Private Sub PageList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PageList.SelectedIndexChanged
        ' Me.Enabled is False while RBut_AllPage_CheckedChanged selects items one by one, so the
        ' copy and the preview rebuild are skipped for each of those steps.
        If PageList.SelectedIndex > -1 And Me.Enabled = True Then
            SelectPointCount = PageList.SelectedIndices.Count - 1
            For int1 As Long = 0 To SelectPointCount
                ReDim Preserve SelectPoint(int1)
                SelectPoint(int1) = PageList.SelectedIndices.Item(int1)
            Next

            PrintPreview_rtn()
        End If
    End Sub

    Private Sub RBut_ViewPage_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RBut_ViewPage.CheckedChanged
        If RBut_ViewPage.Checked = False Then
            Exit Sub
        End If

        ' The shown page is reselected only when something was already selected; either way the
        ' list ends up disabled, so the user can't change pages in this mode.
        If PageList.SelectedIndex > -1 Then
            Me.PageList.Enabled = True
            Me.PageList.SelectionMode = System.Windows.Forms.SelectionMode.One
            Me.PageList.SelectedIndex = main.PicPoint
        End If
        Me.PageList.Enabled = False
    End Sub

    Private Sub RBut_AllPage_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RBut_AllPage.CheckedChanged
        If RBut_AllPage.Checked = True Then
            ' With the form disabled, PageList_SelectedIndexChanged skips its work while each item
            ' is selected below, and user input is blocked while the wait cursor shows.
            Me.Enabled = False
            Cursor = Cursors.WaitCursor

            If PageList.SelectedIndex > -1 Then
                Me.PageList.Enabled = True
                Me.PageList.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended

                For int1 As Long = 0 To main.OpenImage.Count - 1
                    Me.PageList.SelectedIndex = int1
                Next int1
            End If
            Me.PageList.Enabled = False

            Cursor = Cursors.Default
            Me.Enabled = True
        End If
    End Sub

    Private Sub RBut_SelectPage_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RBut_SelectPage.CheckedChanged
        If RBut_SelectPage.Checked = True Then
            ' The selection restarts from just the shown page, and the user can then extend it;
            ' each change goes through PageList_SelectedIndexChanged.
            Me.PageList.ClearSelected()
            Me.PageList.SelectedIndex = main.PicPoint   '表示中のページを選択
            Me.PageList.Enabled = True
            Me.PageList.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        End If
    End Sub

    Private Sub PrinterIni_rtn()
        ' Every preview or print run starts its page walk at the first selected page.
        PagePoint = 0

        ' A fresh PrintDocument reports the current default printer, which is kept when the ini
        ' printer is not among the installed printers.
        Dim PDoc As New PrintDocument
        Dim NowPrinter As String = PDoc.PrinterSettings.PrinterName()  '現在使用中のプリンター
        Dim IniPrinter As String = Ctl_Ini.GetIniData(Ctl_Ini.GetIniPath(), "Print", "PrinterName", NowPrinter)  '設定されたプリンター
        If IniPrinter <> NowPrinter Then    'プリンターが違うと
            For Each ChPrinter As String In _
             System.Drawing.Printing.PrinterSettings.InstalledPrinters
                If ChPrinter = IniPrinter Then
                    NowPrinter = IniPrinter '存在するプリンターに設定されたプリンターがある
                    Exit For
                End If
            Next ChPrinter
        End If
        Me.PrintDocument1.PrinterSettings.PrinterName = NowPrinter      '使用するプリンターを変更

        Dim NowPapers As String
        Dim ChPaper As PaperSize

        Dim Paper As String = Ctl_Ini.GetIniData(Ctl_Ini.GetIniPath(), "Print", "PaperSize", "A4") '用紙設定
        ' Paper sizes are matched by name. If several match, the last one wins; if none match, the
        ' printer's default size stays.
        For Each ChPaper In PrintDocument1.PrinterSettings.PaperSizes

            NowPapers = ChPaper.PaperName

            If NowPapers = Paper Then
                Me.PrintDocument1.PrinterSettings.DefaultPageSettings.PaperSize = ChPaper
            End If
        Next
    End Sub

    Private Sub PrintPreview_rtn()
        PrinterIni_rtn()

        Try
            ' Assigning the document makes the preview control render the pages, calling
            ' PrintDocument1_PrintPage once per sheet.
            PrintPreviewControl1.Document = PrintDocument1
        Catch
            MsgBox("エラー番号:" & CStr(Err.Number) & vbCr & Err.Description, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub Print_rtn()
        PrinterIni_rtn()

        Try
            PrintDocument1.Print()
        Catch
            MsgBox("エラー番号:" & CStr(Err.Number) & vbCr & Err.Description, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        e.Graphics.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic   '補間方法

        ' The loop starts at PagePoint but exits after drawing one image whenever more remain, so
        ' each call draws a single page.
        For int1 As Long = PagePoint To SelectPointCount
            Me._Image = Ctl_Image.GetImage(main.OpenImage.Item(SelectPoint(int1)))

            If Me._Image.Width > Me._Image.Height Then '横長なら
                Me._Image.RotateFlip(System.Drawing.RotateFlipType.Rotate270FlipNone)   'イメージを反時計方向に90度回転
            End If


            Dim Width As Long = Me._Image.Width
            Dim Height As Long = Me._Image.Height
            Dim yScale As Single
            Dim xScale As Single
            Dim Scale As Single
            Dim PicWidth As Single
            Dim PicHeight As Single
            Dim LeftMargin As Single
            Dim TopMargin As Single

            yScale = e.MarginBounds.Height / Height	'縦の拡大率を求める
            xScale = e.MarginBounds.Width / Width	'横の拡大率を求める
            ' This picks the scale that doesn't overflow. With a 600×800 margin area and a 200×300
            ' image, fitting by height gives width 533 (67 spare), and fitting by width gives
            ' height 900 (100 over). The test 67 < −100 fails, so yScale is used and the image is
            ' drawn at 533×800.
            If (e.MarginBounds.Width - Width * yScale) < (e.MarginBounds.Height - Height * xScale) Then
                Scale = xScale	'横基準
            Else
                Scale = yScale	'縦基準
            End If

            PicWidth = Width * Scale	'描画するパス幅
            PicHeight = Height * Scale	'描画するパス高さ

            If Ctl_Ini.GetIniData(Ctl_Ini.GetIniPath(), "Print", "Horizontal", -1) = True Then
                ' Centering uses the full page, not the margin area; a page 850 wide with PicWidth
                ' 533 gives LeftMargin 158.5.
                LeftMargin = (e.PageBounds.Width - PicWidth) / 2 '左	左右中央
            Else
                LeftMargin = e.PageSettings.Margins.Left        '左
            End If

            If Ctl_Ini.GetIniData(Ctl_Ini.GetIniPath(), "Print", "Vertical", -1) = True Then
                TopMargin = (e.PageBounds.Height - PicHeight) / 2 '上	上下中央
            Else
                TopMargin = e.PageSettings.Margins.Top
            End If

            e.Graphics.DrawImage(Me._Image, LeftMargin, TopMargin, PicWidth, PicHeight)	'イメージを描画

            ' Each sheet takes one page: with pages left, the next call goes on from the next one.
            If int1 < SelectPointCount Then '印刷項目に残りがある場合は
                e.HasMorePages = True    '次ページありとする
                PagePoint = int1 + 1
            Else                            '印刷項目がない場合は
                e.HasMorePages = False   '次ページなしとする
                ' After the last page, PagePoint returns to 0 so a later preview or print starts
                ' from the first page.
                PagePoint = 0
            End If
            ' A new image is loaded for every page, so each one is disposed once it is drawn.
            Me._Image.Dispose()
            If e.HasMorePages Then Exit For
        Next
    End Sub
End Class
