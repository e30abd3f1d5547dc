' Lets the user pick one of the open images from a list and jump to it, showing a preview of the
' selected file. The list shows either full paths or file names from OpenImage, and that choice is
' read from and saved back to the ini file under JumpList/FullPath. Changing the list selection
' loads the preview into _image, which the picture box's Paint handler draws. Confirming stores
' the selected index in PicPoint and closes the form.
Imports Miruzo.Ctl_FileAccess

Public Class Fom_Jump

    ''' <summary>
    ''' Preview of the currently selected file, replaced on each selection change and drawn by the
    ''' Paint handler.
    ''' </summary>
    Private _image As Image

    Private Sub Fom_Jump_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        With Me
            .MinimizeBox = False
            .MinimumSize = New Size(608, 464)
            .AcceptButton = JumpButton
            .Text = "ジャンプ"
            ' These three styles together give double-buffered painting, which keeps the preview
            ' from flickering when it is redrawn on resize.
            .SetStyle(ControlStyles.DoubleBuffer, True)
            .SetStyle(ControlStyles.UserPaint, True)
            .SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        End With

        PageList.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Bottom
        PicBox1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right _
            Or AnchorStyles.Bottom
        CountLabel.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        CheckBox1.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        JumpButton.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        CancelButton1.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right

        PicBox1.BorderStyle = BorderStyle.Fixed3D
        With PageList
            .IntegralHeight = True
            .Sorted = False
            .HorizontalScrollbar = True
        End With

        CheckBox1.Checked = CBool(Ctl_Ini.GetIniData(Ctl_Ini.GetIniPath, "JumpList", "FullPath", CStr(False)))
        ' Setting Checked to True raises CheckedChanged, which already fills the list. When it
        ' stays False no event fires, so the list is filled here instead.
        If CheckBox1.Checked = False Then
            ListLoad_rtn()
        End If
        ' Selecting the current page raises SelectedIndexChanged, which loads that page's preview
        ' and updates the counter.
        PageList.SelectedIndex = CInt(PicPoint)

        Refresh()
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBox1.CheckedChanged
        ListLoad_rtn()
    End Sub

    Private Sub Fom_Jump_Resize(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Resize
        ' Repaints so the preview is redrawn to fit the new client size.
        Refresh()
    End Sub

    Private Sub ListLoad_rtn()

        ' The selection is saved because Items.Clear resets it. Both views hold the same entries
        ' in OpenImage order, so the same index still points to the same image after the rebuild.
        Dim SPoint As Long = PageList.SelectedIndex
        PageList.Items.Clear()
        If CheckBox1.Checked = True Then
            PageList.Items.AddRange(OpenImage.ToArray)
        Else
            PageList.BeginUpdate()
            For Each item As Object In OpenImage
                PageList.Items.Add(GetFileName(CStr(item)))
            Next
            PageList.EndUpdate()
        End If
        ' The flag is stored as an integer string: True becomes "-1", which CBool in the Load
        ' handler turns back into True.
        Call Ctl_Ini.SetIniData(Ctl_Ini.GetIniPath, "JumpList", "FullPath", CStr(CInt(CheckBox1.Checked)))
        PageList.SelectedIndex = CInt(SPoint)

    End Sub

    Private Sub JumpButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles JumpButton.Click
        ' Only this path writes the selected index into PicPoint. Cancel and closing the window
        ' leave it unchanged.
        PicPoint = PageList.SelectedIndex
        Close()
    End Sub

    Private Sub CancelButton1_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles CancelButton1.Click
        Close()
    End Sub

    Private Sub PicBox1_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) _
        Handles PicBox1.DoubleClick
        ' Double-clicking the preview confirms the current selection exactly as the Jump button
        ' does.
        JumpButton.PerformClick()
    End Sub

    Private Sub PageList_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) _
        Handles PageList.SelectedIndexChanged
        ' The previous preview is released before each new one is loaded, and the last one when
        ' the dialog is disposed.
        If Not _image Is Nothing Then
            _image.Dispose()
        End If
        If ChkFile(OpenImage(PageList.SelectedIndex)) = True Then
            If OpenImage.Count - 1 > -1 Then
                _image = Ctl_Image.GetImage(OpenImage(PageList.SelectedIndex))
            End If
        End If
        ' For index 2 in a 10-item list the label reads 3/10.
        CountLabel.Text = CStr(PageList.SelectedIndex + 1) & "/" & PageList.Items.Count
        PicBox1.Refresh()
    End Sub

    Private Sub picbox1_Paint(ByVal sender As Object, ByVal e As Windows.Forms.PaintEventArgs) _
        Handles PicBox1.Paint
        If OpenImage.Count - 1 < 0 Then
            e.Graphics.Clear(Color.Transparent)
            Exit Sub
        End If
        ' The ini value picks the interpolation mode. When it is absent the default is 4, which
        ' gives Bilinear, and any value outside 0 to 7 falls back to Default.
        Select Case CInt(Ctl_Ini.GetIniData(Ctl_Ini.GetIniPath, "Option", "DrawingPattern", CStr(4)))
            Case 0
                e.Graphics.InterpolationMode = Drawing2D.InterpolationMode.Default
            Case 1
                e.Graphics.InterpolationMode = Drawing2D.InterpolationMode.Low
            Case 2
                e.Graphics.InterpolationMode = Drawing2D.InterpolationMode.High
            Case 3
                e.Graphics.InterpolationMode = Drawing2D.InterpolationMode.NearestNeighbor
            Case 4
                e.Graphics.InterpolationMode = Drawing2D.InterpolationMode.Bilinear
            Case 5
                e.Graphics.InterpolationMode = Drawing2D.InterpolationMode.Bicubic
            Case 6
                e.Graphics.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBilinear
            Case 7
                e.Graphics.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            Case Else
                e.Graphics.InterpolationMode = Drawing2D.InterpolationMode.Default
        End Select

        ' When ChkFile rejects the selected file, the box is cleared instead of drawn, matching
        ' the selection handler, which skipped loading _image for that file.
        If ChkFile(OpenImage(PageList.SelectedIndex)) = False Then
            e.Graphics.Clear(Color.Transparent)
            Exit Sub
        End If
        ' Drawn from the top-left corner at the size GetDisplayRect gives for the box's client area.
        e.Graphics.DrawImage(_image, 0, 0, _
            Ctl_Image.GetDisplayRect(PicBox1.ClientSize, _image.Size).Width, _
            Ctl_Image.GetDisplayRect(PicBox1.ClientSize, _image.Size).Height)
    End Sub

End Class
