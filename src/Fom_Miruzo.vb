' Windows Forms image viewer that shows one picture at a time from a shared path list,
' main.OpenImage, and a current index, main.PicPoint, both held outside this class. Lists arrive
' from the command line, the open dialog, drag and drop or bookmark files, and ExtensionChk
' filters them against the extensions of the installed image decoders, expanding folders and
' shortcuts. PicRead_rtn is where the index is wrapped, the picture is loaded into _Image and a
' repaint is requested, and the PicBox1 Paint handler draws a gradient background and the fitted
' image. PicCtr mirrors the list as its last index, or -1 when empty, and gates keys, menus and
' the slideshow. Settings are read from an ini file when used, and on exit the list can be saved
' as an automatic bookmark.
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Text

Public Class Fom_Miruzo

    ''' <summary>
    ''' Path of the automatic bookmark: the running assembly's path with its extension changed to
    ''' "itl". It is written by End_rtn and read by Timer2_Tick at startup when the BookMark option
    ''' is on.
    ''' </summary>
    Dim itlPath As String = Ctl_FileAccess.ChangeExtension(System.Reflection.Assembly.GetExecutingAssembly().Location, "itl")
    ''' <summary>
    ''' Index of the last entry in main.OpenImage, or -1 when no list is loaded. PicRead_rtn and
    ''' FileDelete_rtn recompute it as Count - 1. Checks of 0 or more mean one image is shown, and
    ''' checks of 1 or more mean navigation or a slideshow makes sense.
    ''' </summary>
    Dim PicCtr As Long
    ''' <summary>
    ''' Index of the interpolation mode used by the Paint handler, from the DrawingPattern ini key.
    ''' </summary>
    Dim DrawingPattern As Integer
    ''' <summary>
    ''' Tab that was selected when the option dialog last closed, so the next opening starts on the
    ''' same tab.
    ''' </summary>
    Dim opIdx As Byte = 0

    ''' <summary>画像を格納する隠しフィールド</summary>
    Private _Image As Image

    ''' <summary>
    ''' First filter entry of the open dialog: a label followed by every decoder pattern, separated
    ''' by ";". GetExtension_rtn builds it and drops the trailing separator.
    ''' </summary>
    Dim ExtensionFil1 As String = "画像ファイル|"
    ''' <summary>
    ''' One "description|pattern" filter pair per decoder, joined with "|", which MenuOpen_Click
    ''' appends after ExtensionFil1.
    ''' </summary>
    Dim ExtensionFil2 As String
    ''' <summary>
    ''' Bare extensions such as ".JPG" split from the decoder patterns. ExtensionChk keeps only
    ''' paths whose upper-cased extension appears in this list.
    ''' </summary>
    Dim ExtensionFil As ArrayList = New ArrayList

#Region "フォームデザイン"
	Public Sub New()
		MyBase.New()

		InitializeComponent()
	End Sub
#End Region

#Region "I/O"
	''' <summary>
	''' Startup order matters: the filter lists must exist before any file is checked, and the ini
	''' values and window position are applied before Timer2 opens files.
	''' </summary>
	Sub Fom_Miruzo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

		' Fills ExtensionFil, which ExtensionChk needs before the first list is filtered in
		' Timer2_Tick.
		Call GetExtension_rtn()

        ' These three styles together make the form paint off-screen in one pass, which avoids
        ' flicker while the picture is redrawn.
        Me.SetStyle(ControlStyles.DoubleBuffer, True)     'ダブルバッファ
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)

		'初期設定
        Me.MinimumSize = New Size(120, 120)
        Me.Text = "みる蔵"
        Me.Visible = False
        Me.AutoScroll = False
		' No list is loaded yet, so menus and keys that need an image stay inactive.
		PicCtr = -1

		'ini読み込み
		Call IniSet_rtn()
        'ウインドウ設定読み込み
        Ctl_WinPos.LoadWinPos(Me)
		' Mono scales PicBox1 after the form's own scaling has already resized it to the client area.
		PicBox1.Size = Me.ClientSize
		'ブックマークを開く
		Timer2.Interval = 1
		' A 1 ms one-shot timer defers opening command-line files or the bookmark until Load has
		' returned and the message loop runs. Timer2_Tick disables it on its first tick.
		Timer2.Enabled = True
		PicBox1.Visible = True
		PicBox2.Visible = False
	End Sub

	''' <summary>
	''' Builds all three filter fields from the decoders the graphics library reports. For a pattern
	''' "*.JPG;*.JPEG", every "*" is skipped, ".JPG" is added at the ";", and ".JPEG" is added when
	''' the last character is reached, because no ";" follows it.
	''' </summary>
	Private Sub GetExtension_rtn()

		Dim Ext As String, ExtList As String

		Dim imageDecoders() As System.Drawing.Imaging.ImageCodecInfo
		Dim Idx As Integer
		imageDecoders = System.Drawing.Imaging.ImageCodecInfo.GetImageDecoders

        For Each Info As System.Drawing.Imaging.ImageCodecInfo In imageDecoders
            ExtensionFil1 &= Info.FilenameExtension & ";"
            ExtensionFil2 &= Info.FormatDescription & "|" & Info.FilenameExtension & "|"
            ' Walks the pattern one character at a time, with VB's 1-based Mid. ExtList
            ' accumulates the extension currently being read.
            For Idx = 1 To Info.FilenameExtension.Length
                Ext = Mid(Info.FilenameExtension, Idx, 1)
                If Ext = "*" Then
                    Continue For
                ElseIf Ext = ";" Then
                    'ここで渡す
                    ExtensionFil.Add(ExtList)
                    'ここまで
                    ExtList = ""
                Else
                    ExtList &= Ext
                    ' The last extension has no trailing ";", so it is flushed here when the final
                    ' character is reached.
                    If Idx = Info.FilenameExtension.Length Then
                        'ここで渡す
                        ExtensionFil.Add(ExtList)
                        'ここまで
                        ExtList = ""
                    End If
                End If
            Next
        Next

        ' Mid from 1 with length - 1 removes the trailing ";" or "|" that the loop appended after
        ' the last decoder.
        ExtensionFil1 = Mid(ExtensionFil1, 1, ExtensionFil1.Length - 1)
        ExtensionFil2 = Mid(ExtensionFil2, 1, ExtensionFil2.Length - 1)
	End Sub

	''' <summary>
	''' Keyboard shortcuts run on key release by clicking the matching menu item, so each key shares
	''' the menu's own checks. Escape is handled in KeyDown instead.
	''' </summary>
	Private Sub Fom_Miruzo_KeyUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
		Select Case eventArgs.KeyCode
			Case System.Windows.Forms.Keys.Enter       'Enter Key
				MenuRefresh.PerformClick()
			Case System.Windows.Forms.Keys.Right, System.Windows.Forms.Keys.NumPad6
				Call NextCount_rtn()
			Case System.Windows.Forms.Keys.Left, System.Windows.Forms.Keys.NumPad4
				Call BackCount_rtn()
			Case System.Windows.Forms.Keys.F               'F
				MenuOpen.PerformClick()
			Case System.Windows.Forms.Keys.B               'B
				' Shift+B saves a bookmark, but only while a list is loaded. Plain B, or Shift+B
				' with no list, opens a saved bookmark.
				If eventArgs.Shift = True And PicCtr > -1 Then
					MenuSaveBmk.PerformClick()
				Else
					MenuLoadBmk.PerformClick()
				End If
			Case System.Windows.Forms.Keys.E               'E
				MenuOpenEx.PerformClick()
			Case System.Windows.Forms.Keys.T               'T
				MenuOption.PerformClick()
			Case System.Windows.Forms.Keys.H               'H
				MenuHelp.PerformClick()
			Case System.Windows.Forms.Keys.I               'I
				If PicCtr >= 0 Then
					MenuProp.PerformClick()
				End If
			Case System.Windows.Forms.Keys.S               'S
				If PicCtr >= 0 Then
					MenuSlide.PerformClick()
				End If
			Case System.Windows.Forms.Keys.J               'J
				MenuJump.PerformClick()
			Case System.Windows.Forms.Keys.O               'O
				MenuOption.PerformClick()
			Case System.Windows.Forms.Keys.L
				If PicCtr >= 0 Then
					' Shift reverses the rotation direction: L turns left and Shift+L turns right.
					' R below mirrors this.
					If eventArgs.Shift = True Then
						MenuR90.PerformClick()
					Else
						MenuL90.PerformClick()
					End If
				End If
			Case System.Windows.Forms.Keys.R
				If PicCtr >= 0 Then
					If eventArgs.Shift = True Then
						MenuL90.PerformClick()
					Else
						MenuR90.PerformClick()
					End If
				End If
			Case System.Windows.Forms.Keys.Delete
				MenuDelete.PerformClick()
		End Select
	End Sub
	Private Sub Fom_Miruzo_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		Select Case eventArgs.KeyCode
			Case System.Windows.Forms.Keys.Escape
				Call Me.Close()
		End Select
	End Sub

    ''' <summary>
    ''' Turning the wheel away from the user gives a positive Delta and moves to the next image.
    ''' Toward the user moves back, and both wrap at the ends in PicRead_rtn.
    ''' </summary>
    Private Sub Fom_Miruzo_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseWheel
        If e.Delta > 0 Then
            NextCount_rtn()
        Else
            BackCount_rtn()
        End If
    End Sub

	Private Sub Fom_Miruzo_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DoubleClick
		Call ChangeWindow_rtn()
	End Sub
	''' <summary>
	''' Keeps PicBox1 covering the whole client area. It also relabels the window menu items so they
	''' name the action each one would now take, and pauses the slideshow while the form is
	''' minimized.
	''' </summary>
	Private Sub Fom_Miruzo_Resize(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
		PicBox1.Visible = False
		If Me.WindowState = FormWindowState.Maximized Then
			' Maximized with no border is the full-screen state made by ChangeWindow_rtn, so the
			' full-screen item offers the way back instead.
			If Me.FormBorderStyle = FormBorderStyle.None Then
				Me.MenuFullWindow.Text = "元のサイズに戻す"
				Me.MenuMaxWindow.Text = "最大化"
			Else
				Me.MenuFullWindow.Text = "フルスクリーン"
				Me.MenuMaxWindow.Text = "元のサイズに戻す"
			End If
		Else
			Me.MenuFullWindow.Text = "フルスクリーン"
			Me.MenuMaxWindow.Text = "最大化"
		End If
		With PicBox1
			.Top = 0
			.Left = 0
			.Size = Me.ClientSize

		End With
		PicBox1.Visible = True
		' Only an active slideshow is touched: its timer stops while minimized and resumes when
		' the window is shown again.
		If Me.MenuSlide.Checked = True Then
			If Me.WindowState = FormWindowState.Minimized Then
				Timer1.Enabled = False
			Else
				Timer1.Enabled = True
			End If
		End If
	End Sub

	Private Sub Fom_Miruzo_Closing(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
		Dim sFname As String = Ctl_Ini.GetIniPath()

		'終了メッセージ
		If Ctl_Ini.GetIniData(sFname, "Option", "EndMsg", CStr(-1)) = True Then
			If MsgBox("終了しますか?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
				Call End_rtn()
			Else
				eventArgs.Cancel = True
			End If
		Else
			Call End_rtn()
		End If
	End Sub

	''' <summary>
	''' Saves window geometry and the automatic bookmark, then releases the current image. It runs
	''' only from the Closing handler, after any confirmation.
	''' </summary>
	Private Sub End_rtn()
        Dim sFname As String = Ctl_Ini.GetIniPath()

		Me.Visible = False
        'ウインドウ設定保存
        If Me.WindowState <> FormWindowState.Normal Then
            Me.WindowState = FormWindowState.Normal
            Ctl_WinPos.LoadWinPos(Me)
        Else
            Ctl_WinPos.SaveWinPos(Me)
        End If
		'ブックマーク保存
        If Ctl_Ini.GetIniData(sFname, "Option", "BookMark", CStr(-1)) = True Then
			Call SaveBookMark_rtn(itlPath)
        ElseIf Ctl_FileAccess.ChkDir(itlPath) = True Then
            System.IO.File.Delete(itlPath)
        End If
        '後処理
        If Me._Image IsNot Nothing Then Call Me._Image.Dispose()
	End Sub

    ''' <summary>
    ''' Turns a list of dropped, selected or saved paths into the displayable image files. Paths
    ''' failing the existence check are dropped. With LinkFlg set, .LNK shortcuts are resolved to
    ''' their targets. Folders are expanded through Ctl_FileAccess.GetAllFiles and filtered
    ''' recursively. Example: a folder holding a.jpg and b.txt yields only a.jpg when ".JPG" is in
    ''' ExtensionFil.
    ''' </summary>
    Private Function ExtensionChk(ByVal strTbl As ArrayList, ByVal LinkFlg As Boolean) As ArrayList
        Dim i As Long
        Dim Ext As String
        Dim dataset As ArrayList = New ArrayList
        Dim nest As ArrayList = New ArrayList

        For i = 0 To strTbl.Count - 1
            If Ctl_FileAccess.ChkDir(strTbl(i)) = True Then
                Ext = Ctl_FileAccess.GetExtension(UCase(CStr(strTbl(i))))
                If Ext = ".LNK" And LinkFlg = True Then
                    If GetAttr(CStr(strTbl(i))) = FileAttribute.Archive Then
                        ' The resolved target overwrites the entry in the caller's list, and it is
                        ' checked for existence again, since the shortcut may point nowhere.
                        strTbl(i) = Ctl_ShortCutFile.GetSPath(strTbl(i))
                        If Ctl_FileAccess.ChkDir(strTbl(i)) <> True Then
                            Continue For
                        End If
                        Ext = Ctl_FileAccess.GetExtension(UCase(CStr(strTbl(i))))
                    End If
                End If
                If Ctl_FileAccess.PathIsDirectory(CStr(strTbl(i))) = FileAttribute.Directory Then
                    ' nest is reused for each folder. It can be cleared safely because the
                    ' recursive call returns its own new list.
                    nest.Clear()
                    nest.AddRange(Ctl_FileAccess.GetAllFiles(CStr(strTbl(i)), "*.*"))
                    ' Contents of folders are filtered with LinkFlg False, so shortcuts found
                    ' inside folders are not followed.
                    dataset.AddRange(ExtensionChk(nest, False))
                ElseIf ExtensionFil.IndexOf(Ext) >= 0 Then
                    dataset.Add(strTbl(i))
                End If
            End If
        Next
        Return dataset
    End Function


	''' <summary>
	''' Sends the current file to the shell delete operation, then removes it from the list.
	''' FOF_ALLOWUNDO lets the shell keep it for undo, and FOF_NOCONFIRMATION skips the shell prompt
	''' because the user has just confirmed here.
	''' </summary>
	Private Sub FileDelete_rtn()
		If PicCtr > -1 Then
			If MsgBox(CStr(main.OpenImage(CInt(main.PicPoint))) & "を削除します。", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
				Dim lngErrCode As Integer
				Dim DelFlg As Integer = Ctl_SHFileOperation.FOF_ALLOWUNDO Or Ctl_SHFileOperation.FOF_NOCONFIRMATION
                lngErrCode = Ctl_SHFileOperation.ExKill(Me.Handle.ToInt32(), main.OpenImage(CInt(main.PicPoint)), DelFlg)
                ' A return of 0 means the shell operation succeeded. Only then is the list
                ' changed, so a failed delete leaves the display as it was.
                If lngErrCode = 0 Then
                    main.OpenImage.Remove(main.OpenImage(CInt(main.PicPoint)))
                    PicCtr = main.OpenImage.Count - 1
                    ' main.PicPoint is left unchanged, so the entry after the deleted one moves
                    ' into its slot. For example, deleting index 2 of 3 leaves PicPoint 2 past
                    ' PicCtr 1, and PicRead_rtn wraps it to 0.
                    If PicCtr > -1 Then
                        'PICを削除しただけのとき次のコマを読み込む。
                        Call PicRead_rtn()
                    Else
                        Me.Refresh()
                    End If
                End If
            End If
        End If
    End Sub

	''' <summary>
	''' Cycles the window between three states. A sizable maximized window returns to Normal. A
	''' Normal window saves its position, loses its border and maximizes, giving full screen. Any
	''' other state, full screen or minimized, becomes a sizable Normal window at the saved
	''' position.
	''' </summary>
	Private Sub ChangeWindow_rtn()

		If Me.WindowState = FormWindowState.Maximized And Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable Then
			Me.WindowState = FormWindowState.Normal
		Else
			If Me.WindowState = FormWindowState.Normal Then
                ' The position is saved before the border is removed, so the stored geometry is
                ' that of the bordered window.
                Ctl_WinPos.SaveWinPos(Me)
                Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
				Me.WindowState = FormWindowState.Maximized
			Else
                Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
                Me.WindowState = FormWindowState.Normal
                Ctl_WinPos.LoadWinPos(Me)
            End If
		End If
	End Sub

	''' <summary>
	''' Rereads the slideshow interval and the interpolation choice, then repaints so a changed
	''' setting shows at once. It is called at load and after the option dialog closes.
	''' </summary>
	Public Sub IniSet_rtn()
		Dim sFname As String = Ctl_Ini.GetIniPath()
		' The ini holds seconds and Timer.Interval takes milliseconds, so the default of 3 gives
		' 3000.
		Timer1.Interval = Ctl_Ini.GetIniData(sFname, "Option", "Interval", CStr(3)) * 1000

		' The default 4 selects Bilinear in the Paint handler's table.
		DrawingPattern = Ctl_Ini.GetIniData(Ctl_Ini.GetIniPath(), "Option", "DrawingPattern", CStr(4))
		Me.PicBox1.Refresh()
	End Sub

	''' <summary>
	''' Bookmark format, written in Shift_JIS: a first line of "*" followed by the current file's
	''' path, then every path of the list in order. An existing file is deleted first, so saving
	''' with an empty list leaves no file behind.
	''' </summary>
	Private Sub SaveBookMark_rtn(ByVal FileName As String)
		If Ctl_FileAccess.ChkFile(FileName) = True Then
			File.Delete(FileName)
		End If
		If PicCtr > -1 Then
			Dim writer As New System.IO.StreamWriter(FileName, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
			writer.AutoFlush = True

			Dim Txt As String
			writer.WriteLine("*" & main.OpenImage(main.PicPoint))
			For Each Txt In main.OpenImage
				writer.WriteLine(Txt)
			Next
			writer.Close()
		End If

	End Sub

	''' <summary>
	''' Reads a bookmark written by SaveBookMark_rtn. The "*" line supplies the file to show, and
	''' every other line becomes a list entry. The loaded list is filtered through ExtensionChk, and
	''' if nothing survives, the previous list is restored and redisplayed.
	''' </summary>
	Private Sub LoadBookMark_rtn(ByVal FileName As String)
		Dim reader As StreamReader
		Dim LineText As String
		Dim TmpName As String
		Dim tmpArray As ArrayList = New ArrayList

		If Ctl_FileAccess.ChkFile(FileName) = True Then

			' A copy of the current list is kept so it can be put back when the bookmark yields no
			' usable file.
			tmpArray.AddRange(main.OpenImage.ToArray())
            main.OpenImage.Clear()

            reader = New System.IO.StreamReader(FileName, Encoding.GetEncoding("Shift_JIS"))
			While reader.Peek <> -1
				LineText = reader.ReadLine()
                If Mid(LineText, 1, 1) = "*" Then
                    TmpName = Mid(LineText, 2, (Len(LineText) - 1))
                Else
                    main.OpenImage.Add(LineText)
                End If
			End While
			reader.Close()

            main.OpenImage = ExtensionChk(main.OpenImage, True)

            If main.OpenImage.Count > 0 Then
                ' The current file is located by its saved path. If it was filtered out or is not
                ' in the list, IndexOf gives -1, and the first entry is shown instead.
                main.PicPoint = main.OpenImage.IndexOf(TmpName)
                If main.PicPoint < 0 Then main.PicPoint = 0
				Call PicRead_rtn()
            Else
                main.OpenImage.Clear()
                main.OpenImage.AddRange(tmpArray)
                Call PicRead_rtn()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Bit value 2 of KeyState is the right mouse button, and pressing it during a drag cancels the
    ''' drag.
    ''' </summary>
    Private Sub Fom_Miruzo_QueryContinueDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.QueryContinueDragEventArgs)
        If (e.KeyState And 2) = 2 Then e.Action = DragAction.Cancel
    End Sub

    ''' <summary>
    ''' KeyState 1 is the left button alone; 0 is a drop from another program, which Mono reports
    ''' with no button, and is taken as the left button. Any other value, such as the left button
    ''' with Shift (1 + 4) or Ctrl (1 + 8), matches neither case and leaves Effect untouched.
    ''' </summary>
    Private Sub Fom_Miruzo_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        Select Case e.KeyState
            '　１はマウスの左ボタン
            Case 0, 1
                'Explorer上でドラッグされている場合
                If e.Data.GetDataPresent(DataFormats.FileDrop) Then
                    'ドラッグされたデータがファイルの場合は、コピーとする
                    e.Effect = DragDropEffects.Copy
                Else
                    '上記以外の場合は何もしない
                    e.Effect = DragDropEffects.None
                End If

                '　２はマウスの右ボタン
            Case 2

                ' A right-button drag is refused.
                e.Effect = DragDropEffects.None

        End Select
    End Sub

    ''' <summary>
    ''' Replaces the list with the dropped files, filtered and sorted, and shows the first one. If
    ''' nothing usable was dropped, the previous list is kept. Dropping is turned off while this
    ''' runs, so a second drop cannot start mid-way.
    ''' </summary>
    Private Sub Fom_Miruzo_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        Me.AllowDrop = False
        Dim sFname As String

        Dim tmpArray As ArrayList = New ArrayList

        tmpArray.AddRange(main.OpenImage.ToArray())
        main.OpenImage.Clear()

        'ドロップされたファイル　配列
        main.OpenImage.AddRange(CType(e.Data.GetData(DataFormats.FileDrop, False), String()))

        ''---------------------------------------------
        '拡張子チェックルーチン
        ''---------------------------------------------
        main.OpenImage = ExtensionChk(main.OpenImage, True)

        If main.OpenImage.Count > 0 Then
            main.OpenImage.Sort()
            main.PicPoint = 0
            Call PicRead_rtn()
            sFname = Ctl_Ini.GetIniPath()
            ' The folder of the first sorted file becomes the open dialog's next starting folder.
            Call Ctl_Ini.SetIniData(sFname, "OpenIni", "OpenDir", _
                            Ctl_FileAccess.GetDir(main.OpenImage(0)))
        Else
            main.OpenImage.Clear()
            main.OpenImage.AddRange(tmpArray)
        End If


        sFname = Ctl_Ini.GetIniPath()
        ' With the Active option on, which is the default, the viewer is brought to the front by
        ' its window title after a drop from another window.
        If Ctl_Ini.GetIniData(sFname, "Option", "Active", CStr(-1)) = True Then
            AppActivate(Me.Text)
        End If

        Me.AllowDrop = True
    End Sub

	''' <summary>
	''' Opening the context menu first disables every image-dependent item and stops the slideshow,
	''' then re-enables the items only when the current file still exists. Slideshow and jump also
	''' need at least two images, that is PicCtr of 1 or more.
	''' </summary>
	Protected Sub MyPopupEventHandler(ByVal sender As Object, ByVal e As EventArgs) Handles ContextMenu1.Popup
		Me.MenuSave1.Visible = False
		Me.MenuSave2.Visible = False
		Me.MenuOpen2.Enabled = False
		Me.MenuOpenEx.Enabled = False
		Me.MenuPrint.Enabled = False
		Me.MenuDelete.Enabled = False
		Me.MenuProp.Enabled = False
		Me.MenuOption.Enabled = True
		Me.MenuEdit1.Enabled = False
		Me.MenuSave1.Enabled = False
		Me.MenuSave2.Enabled = False
		Me.MenuSaveBmk.Enabled = False
		Me.MenuRefresh.Enabled = False
		Me.MenuKabe.Enabled = False
		Me.MenuSlide.Enabled = False
		Me.MenuSlide.Checked = False
		Me.Timer1.Enabled = False
		Me.MenuJump.Enabled = False

		If PicCtr >= 0 Then
			If Ctl_FileAccess.ChkFile(main.OpenImage(main.PicPoint)) = True Then
				Me.MenuOpen2.Enabled = True
				Me.MenuOpenEx.Enabled = True
				Me.MenuPrint.Enabled = True
				Me.MenuDelete.Enabled = True
				Me.MenuProp.Enabled = True
				Me.MenuOption.Enabled = True
				Me.MenuEdit1.Enabled = True
				Me.MenuSave1.Enabled = True
				Me.MenuSave2.Enabled = True
				Me.MenuSaveBmk.Enabled = True
				Me.MenuRefresh.Enabled = True
				Me.MenuKabe.Enabled = True
				If PicCtr >= 1 Then
					Me.MenuSlide.Enabled = True
					Me.MenuJump.Enabled = True

				End If
			End If
		End If
        Me.MenuPrint.Enabled = False
        Me.MenuPrint.Text = "印刷 (開発中)"
    End Sub
#End Region

#Region "Menu_Click"
	''' <summary>
	''' Toggles the slideshow. The check mark and Timer1 are always switched together, and other
	''' code tests the check mark to know whether the timer should run.
	''' </summary>
	Private Sub MenuSlide_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSlide.Click

		If MenuSlide.Checked = True Then
			MenuSlide.Checked = False
			Timer1.Enabled = False
		Else
			MenuSlide.Checked = True
			Timer1.Enabled = True
		End If
	End Sub

	Private Sub MenuRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuRefresh.Click
		'再描画
		Call PicRead_rtn()
    End Sub

    ''' <summary>
    ''' Requires at least two images. After the jump dialog closes, PicRead_rtn loads whatever index
    ''' main.PicPoint now holds and wraps it into range.
    ''' </summary>
    Private Sub MenuJump_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuJump.Click
        If PicCtr > 0 Then
            Me.AllowDrop = False

            Dim dlg As New Fom_Jump
            dlg.ShowDialog(Me)
            dlg.Dispose()
            Call PicRead_rtn()

            Me.AllowDrop = True
        End If
    End Sub


    ''' <summary>
    ''' Lets the user pick one or more files. The starting folder is the last one used, or the
    ''' Personal folder if none is stored, and the Desktop if the stored folder no longer exists.
    ''' The chosen files are sorted and shown from the first one.
    ''' </summary>
    Private Sub MenuOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuOpen.Click
        Dim ini As String
        Dim dlg As New OpenFileDialog

        dlg.Filter = ExtensionFil1 & "|" & ExtensionFil2
        dlg.Multiselect = True
        dlg.RestoreDirectory = False

        'ini読み込み
        ini = Ctl_Ini.GetIniData(Ctl_Ini.GetIniPath(), "OpenIni", "OpenDir", _
                Environment.GetFolderPath(System.Environment.SpecialFolder.Personal))
        If Ctl_FileAccess.ChkDir(ini) = False Then
            ini = Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory)
        End If
        dlg.InitialDirectory = ini

        If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then

            main.OpenImage.Clear()
            main.OpenImage.AddRange(dlg.FileNames)
            main.OpenImage.Sort()
            main.PicPoint = 0
            Call PicRead_rtn()

            'ini書き込み
            Call Ctl_Ini.SetIniData(Ctl_Ini.GetIniPath(), "OpenIni", "OpenDir", _
                                Ctl_FileAccess.GetDir(dlg.FileName))
        End If
        dlg.Dispose()
    End Sub

    Private Sub MenuLoadBmk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuLoadBmk.Click
        Dim ini As String
        Dim dlg As New OpenFileDialog

        dlg.Filter = "しおり(MiruzoBookMark)|*.mbm"
        dlg.Multiselect = False
        dlg.RestoreDirectory = False

        ' The default bookmark folder is "BookMark" under the executable's folder. It is replaced
        ' by the last folder used, and it is recreated when the stored folder is missing.
        ini = Ctl_FileAccess.GetDir(System.Reflection.Assembly.GetExecutingAssembly().Location) & "\BookMark"
        ini = Ctl_Ini.GetIniData(Ctl_Ini.GetIniPath(), "OpenIni", "mbmDir", ini)

        If Ctl_FileAccess.ChkDir(ini) = False Then
            ini = Ctl_FileAccess.GetDir(System.Reflection.Assembly.GetExecutingAssembly().Location) & "\BookMark"
            Call System.IO.Directory.CreateDirectory(ini)
        End If

        dlg.InitialDirectory = ini

        If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then

            Call LoadBookMark_rtn(dlg.FileName)

            'ini書き込み
            Call Ctl_Ini.SetIniData(Ctl_Ini.GetIniPath(), "OpenIni", "mbmDir", _
                                Ctl_FileAccess.GetDir(dlg.FileName))
        End If
        dlg.Dispose()
    End Sub

    ''' <summary>
    ''' Saves the current list as a .mbm bookmark through a save dialog, starting in the same
    ''' bookmark folder logic as loading, and records the folder chosen.
    ''' </summary>
    Private Sub MenuSaveBmk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSaveBmk.Click
        Dim ini As String
        Dim dlg As SaveFileDialog = New SaveFileDialog
        dlg.RestoreDirectory = False

        With dlg
            .FileName = Ctl_FileAccess.GetDir(main.OpenImage(main.PicPoint))
            .Filter = "しおり(MiruzoBookMark)|*.mbm"
            .FileName = "栞"
        End With

        'ini読み込み
        ini = Ctl_FileAccess.GetDir(System.Reflection.Assembly.GetExecutingAssembly().Location) & "\BookMark"
        ini = Ctl_Ini.GetIniData(Ctl_Ini.GetIniPath(), "OpenIni", "mbmDir", ini)
        If Ctl_FileAccess.ChkDir(ini) = False Then
            ini = Ctl_FileAccess.GetDir(System.Reflection.Assembly.GetExecutingAssembly().Location) & "\BookMark"
            Call System.IO.Directory.CreateDirectory(ini)
        End If
        dlg.InitialDirectory = ini

        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then

            Call SaveBookMark_rtn(dlg.FileName)

            'ini書き込み
            Call Ctl_Ini.SetIniData(Ctl_Ini.GetIniPath(), "OpenIni", "mbmDir", _
                                Ctl_FileAccess.GetDir(dlg.FileName))
        End If
        dlg.Dispose()

    End Sub

    ''' <summary>
    ''' Moves forward only when there are at least two images and the form is enabled. Running past
    ''' the end is wrapped in PicRead_rtn: with 3 images, PicPoint 2 becomes 3, which exceeds PicCtr
    ''' 2, so it resets to 0.
    ''' </summary>
    Private Sub NextCount_rtn()
        '次の画像
        If PicCtr > 0 And Me.Enabled = True Then
            main.PicPoint += 1
            Call PicRead_rtn()
        Else
            Me.PicBox1.Refresh()
        End If
    End Sub
    ''' <summary>
    ''' Mirror of NextCount_rtn. Going below 0 wraps to the last index in PicRead_rtn.
    ''' </summary>
    Private Sub BackCount_rtn()
        '前の画像
        If PicCtr > 0 And Me.Enabled = True Then
            main.PicPoint -= 1
            Call PicRead_rtn()
        Else
            Me.PicBox1.Refresh()
        End If
    End Sub

    Private Sub MenuDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuDelete.Click
        Call FileDelete_rtn()
    End Sub

    Private Sub MenuOpen2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuOpen2.Click
        If PicCtr >= 0 Then

            If Ctl_FileAccess.ChkFile(main.OpenImage(CInt(main.PicPoint))) = True Then
                ' Opens the file with the program the shell associates with it.
                Process.Start(CStr(main.OpenImage(CInt(main.PicPoint))))
            End If
        End If
    End Sub

    Private Sub MenuOpenEx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuOpenEx.Click
        If PicCtr >= 0 Then
            If Ctl_FileAccess.ChkFile(main.OpenImage(CInt(main.PicPoint))) = True Then
                ' The "/e,/select," arguments open an Explorer window with the current file
                ' selected.
                System.Diagnostics.Process.Start("EXPLORER.EXE", "/e,/select," & main.OpenImage(CInt(main.PicPoint)))
            End If
        End If
    End Sub

    Private Sub MenuProp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuProp.Click
        Dim lngRet As Integer
        Dim udtCInfo As Ctl_ShellExecuteEx.SHELLEXECUTEINFO

        If PicCtr >= 0 Then
            If Ctl_FileAccess.ChkFile(main.OpenImage(CInt(main.PicPoint))) = True Then
                With udtCInfo
                    .cbSize = Len(udtCInfo)
                    ' SEE_MASK_INVOKEIDLIST with the "properties" verb makes the shell show the
                    ' file's property sheet. cbSize must hold the structure's size for the call to
                    ' accept it.
                    .fMask = Ctl_ShellExecuteEx.SEE_MASK_INVOKEIDLIST
                    .hWnd = Me.Handle.ToInt32()
                    .lpVerb = "properties"
                    .lpFile = CStr(main.OpenImage(main.PicPoint))
                End With
                lngRet = Ctl_ShellExecuteEx.ShellExecuteEx(udtCInfo)
            End If
        End If
    End Sub

    Private Sub MenuPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuPrint.Click
        ' The print dialog opens only when at least one printer is installed. Otherwise a warning
        ' is shown.
        If Printing.PrinterSettings.InstalledPrinters.Count > 0 Then
            Me.AllowDrop = False

            Dim dlg As New Fom_Print
            dlg.ShowDialog(Me)
            dlg.Dispose()

            Me.AllowDrop = True
        Else
            MsgBox("(W0030)" & vbCr & "プリンタドライバを認識できません", vbExclamation)
        End If

    End Sub

    ''' <summary>
    ''' After confirmation, scales the current picture to fit the screen the form is on, saves it as
    ''' a BMP in a subfolder of the executable's folder, and sets it as the centered desktop
    ''' wallpaper.
    ''' </summary>
    Private Sub MenuKabe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuKabe.Click
        If MsgBox("表示中の画像を壁紙にしますか？", vbOKCancel) = MsgBoxResult.Ok Then
            If Ctl_FileAccess.ChkDir(CStr(main.OpenImage(main.PicPoint))) = True Then
                Dim bounds As Rectangle = Screen.GetBounds(Me)
                Dim bds As Rectangle = Ctl_Image.GetDisplayRect(bounds.Size, _Image.Size)
                Dim DirName As String
                DirName = Ctl_FileAccess.GetDir(System.Reflection.Assembly.GetExecutingAssembly().Location)
                ' A separator is appended only when the folder path lacks one, so the subfolder
                ' name is never doubled or joined without one.
                If DirName.Chars(DirName.Length - 1) <> System.IO.Path.DirectorySeparatorChar Then
                    DirName = DirName + System.IO.Path.DirectorySeparatorChar
                End If
                DirName = DirName + "壁紙" + System.IO.Path.DirectorySeparatorChar
                If Ctl_FileAccess.ChkDir(DirName) = False Then
                    Call System.IO.Directory.CreateDirectory(DirName)
                End If
                DirName = DirName + "Miruzo.bmp"

                ' The picture is redrawn at the fitted size with high-quality interpolation,
                ' because the centered wallpaper is not scaled again.
                Me.PicBox2.Image = New Bitmap(bds.Width, bds.Height)
                Dim myGraphics As Graphics = Graphics.FromImage(PicBox2.Image)
                myGraphics.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.High
                myGraphics.DrawImage(_Image, 0, 0, bds.Width, bds.Height)
                PicBox2.Image.Save(DirName, System.Drawing.Imaging.ImageFormat.Bmp)

                '壁紙設定

                WallpaperChanger.SetWallpaper(DirName, WallpaperLocation.Center)

                myGraphics.Dispose()
                Me.PicBox2.Image.Dispose()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the option dialog on the tab last used, remembers the tab on close, and then applies
    ''' any changed settings through IniSet_rtn.
    ''' </summary>
    Private Sub MenuOption_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuOption.Click
        Dim dlg As Form2 = New Form2
        dlg.TabCon1.SelectedIndex = opIdx
        dlg.ShowDialog(Me)
        opIdx = dlg.TabCon1.SelectedIndex
        dlg.Dispose()
        Call IniSet_rtn()
    End Sub

    ''' <summary>
    ''' Rotates the loaded bitmap in place and keeps main.ImageAngle within 0 to 359. One
    ''' subtraction is enough because the angle is below 360 before at most 270 is added, so 270 +
    ''' 180 = 450 becomes 90.
    ''' </summary>
    Private Sub Menu180_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Menu180.Click
        _Image.RotateFlip(RotateFlipType.Rotate180FlipNone)
        main.ImageAngle = main.ImageAngle + 180
        If main.ImageAngle >= 360 Then main.ImageAngle = main.ImageAngle - 360

        Call Pic1Refresh_rtn()
    End Sub

    Private Sub MenuL90_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuL90.Click
        ' Rotate270 clockwise is a quarter turn left. For example, 270 + 270 = 540 becomes 180.
        _Image.RotateFlip(RotateFlipType.Rotate270FlipNone)
        main.ImageAngle = main.ImageAngle + 270
        If main.ImageAngle >= 360 Then main.ImageAngle = main.ImageAngle - 360

        Call Pic1Refresh_rtn()
    End Sub

    Private Sub MenuR90_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuR90.Click
        _Image.RotateFlip(RotateFlipType.Rotate90FlipNone)
        main.ImageAngle = main.ImageAngle + 90
        If main.ImageAngle >= 360 Then main.ImageAngle = main.ImageAngle - 360

        Call Pic1Refresh_rtn()
    End Sub

    ''' <summary>
    ''' From full screen, ChangeWindow_rtn first returns to a sizable Normal window. The toggle
    ''' below then maximizes it, so this item leads to a bordered maximized window.
    ''' </summary>
    Private Sub MenuMaxWindow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuMaxWindow.Click
        If Me.WindowState = FormWindowState.Maximized And Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None Then
            Call ChangeWindow_rtn()
        End If
        If Me.WindowState = FormWindowState.Maximized Then
            Me.WindowState = FormWindowState.Normal
        Else
            Me.WindowState = FormWindowState.Maximized
        End If
    End Sub

    Private Sub MenuMinWindow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuMinWindow.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub MenuFullWindow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuFullWindow.Click
        ' A sizable maximized window is first set to Normal, so ChangeWindow_rtn then takes its
        ' Normal branch and goes straight to full screen instead of only restoring the window.
        If Me.WindowState = FormWindowState.Maximized And Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable Then
            Me.WindowState = FormWindowState.Normal
        End If
        Call ChangeWindow_rtn()
    End Sub

    Private Sub MenuHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuHelp.Click
        Dim Readme As String
        ' The help text is looked for in the ini file's folder, and nothing happens if it is
        ' absent.
        Readme = Ctl_FileAccess.GetDir(Ctl_Ini.GetIniPath()) & "\取扱説明書.txt"

        If Ctl_FileAccess.ChkFile(Readme) = True Then
            System.Diagnostics.Process.Start(Readme)
        End If
    End Sub

    ''' <summary>
    ''' Lists every decoder the graphics library reports, one per line, with its description and
    ''' patterns separated by a tab. These are the same formats ExtensionFil accepts.
    ''' </summary>
    Private Sub MenuExtensionInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuExtensionInfo.Click
        Dim infoText As String = "みる蔵は現在、下記の画像ファイルを表示可能です。" & Environment.NewLine
        Dim imageDecoders() As System.Drawing.Imaging.ImageCodecInfo
        imageDecoders = System.Drawing.Imaging.ImageCodecInfo.GetImageDecoders
        For Each Info As System.Drawing.Imaging.ImageCodecInfo In imageDecoders
            infoText &= Environment.NewLine & " " & Info.FormatDescription & Chr(9) & "(" & Info.FilenameExtension & ")"
        Next
        MsgBox(infoText)
    End Sub

    Private Sub MenuAbout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuAbout.Click
        Dim dlg As New Fom_About
        dlg.ShowDialog(Me)
        dlg.Dispose()
    End Sub

    Private Sub MenuEnd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuEnd.Click
        Call Me.Close()
    End Sub
#End Region

#Region "その他操作"
    ''' <summary>
    ''' Central loader. It recomputes PicCtr, wraps main.PicPoint into range, releases the previous
    ''' image, loads the current file and repaints. Wrapping sends an index past the end to 0 and a
    ''' negative one to the last index, which gives circular navigation.
    ''' </summary>
    Private Sub PicRead_rtn()
        PicCtr = main.OpenImage.Count - 1

        If Not (PicCtr >= 0) Then
            Exit Sub
        End If
        Select Case main.PicPoint
            Case Is > PicCtr
                'オーバーフロー対策
                main.PicPoint = 0
            Case Is < 0
                'アンダーフロー対策
                main.PicPoint = PicCtr
        End Select
        PicBox1.Visible = True
        '描画

        If Not _Image Is Nothing Then Call Me._Image.Dispose()
        If Ctl_FileAccess.ChkFile(main.OpenImage(CInt(main.PicPoint))) = True Then
            Me._Image = Ctl_Image.GetImage(main.OpenImage(CInt(main.PicPoint)))
			Call Pic1Refresh_rtn()
		Else
			' A missing file stops the slideshow, so the warning does not repeat on every tick.
			MenuSlide.Checked = False
			Timer1.Enabled = False
			MsgBox("(W0010)" & vbCr & "ファイルが存在しません。" & vbCrLf & CStr(main.OpenImage(CInt(main.PicPoint))), vbExclamation)
            ' Entries that no longer exist are dropped and the viewer moves on to the entry that now
            ' holds this slot; an emptied list leaves only the background.
            main.OpenImage = ExtensionChk(main.OpenImage, False)
            PicCtr = main.OpenImage.Count - 1
            ' The method calls itself on the pruned list. The index left in main.PicPoint now
            ' points at the next surviving entry and is wrapped again if it is past the end.
            If PicCtr > -1 Then Call PicRead_rtn() Else Me.Refresh()
        End If


    End Sub

    ''' <summary>
    ''' Paints the whole client area on every repaint. The ini is read for the interpolation mode,
    ''' smoothing, gradient angle and both colors, then a gradient fill, a 2-pixel border, and
    ''' finally the current image scaled by Ctl_Image.GetDisplayRect into PicBox1's size.
    ''' </summary>
    Private Sub Picbox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PicBox1.Paint

        '補間方法設定
        Select Case DrawingPattern
            Case Is = 0
                e.Graphics.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.Default
            Case Is = 1
                e.Graphics.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.Low
            Case Is = 2
                e.Graphics.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.High
            Case Is = 3
                e.Graphics.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.NearestNeighbor
            Case Is = 4
                e.Graphics.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.Bilinear
            Case Is = 5
                e.Graphics.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.Bicubic
            Case Is = 6
                e.Graphics.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBilinear
            Case Is = 7
                e.Graphics.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
            Case Else
                e.Graphics.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.Default
        End Select

        ' The default of 0 is False, so HighQuality smoothing is used unless AntiAlias is set.
        If Ctl_Ini.GetIniData(Ctl_Ini.GetIniPath(), "Option", "AntiAlias", CStr(0)) = True Then
            e.Graphics.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
        Else
            e.Graphics.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality
        End If
        ' Gradient angles in degrees, indexed by the Gradation ini value. The default 1 gives 45,
        ' and any value outside 0 to 3 falls back to 1.
        Dim gradationTable() As Integer = New Integer() {135, 45, 180, 90}
        Dim gn As Integer = Ctl_Ini.GetIniData(Ctl_Ini.GetIniPath(), "Option", "Gradation", CStr(1))
        If gn > 3 Or gn < 0 Then gn = 1

        Dim pen As Pen = New Pen(Color.Azure, CSng(2.0))
        ' The form's client size is used because the Resize handler keeps PicBox1 the same size
        ' and at 0,0, so the fill covers the picture box exactly.
        Dim rec As Rectangle = New Rectangle( _
                0, 0, Me.ClientSize.Width(), Me.ClientSize.Height())
        Dim brush As System.Drawing.Drawing2D.LinearGradientBrush = New System.Drawing.Drawing2D.LinearGradientBrush( _
                    rec, _
                    System.Drawing.ColorTranslator.FromHtml(Ctl_Ini.GetIniData(Ctl_Ini.GetIniPath(), "Option", "BackColor1", "#1C2242")), _
                    System.Drawing.ColorTranslator.FromHtml(Ctl_Ini.GetIniData(Ctl_Ini.GetIniPath(), "Option", "BackColor2", "White")), _
                    gradationTable(gn))
        e.Graphics.FillRectangle(brush, rec)
        e.Graphics.DrawRectangle(pen, rec)
        If Me.PicBox1.Visible = True Then
            If PicCtr >= 0 Then
                If Ctl_FileAccess.ChkFile(main.OpenImage(CInt(main.PicPoint))) = True Then
                    Try
                        e.Graphics.DrawImage(_Image, Ctl_Image.GetDisplayRect(Me.PicBox1.Size, _Image.Size))
                    Catch
                        ' A failed draw shows the error number and message, empties the list and
                        ' ends the whole process.
                        MsgBox("(E0010)" & vbCr & "エラー番号:" & CStr(Err.Number) & vbCr & Err.Description, vbExclamation)
                        Call main.OpenImage.Clear()
                        End
                    End Try
                Else
                    ' If the current file disappeared, only the slideshow is stopped here.
                    ' PicRead_rtn is where the list is pruned.
                    MenuSlide.Checked = False
                    Timer1.Enabled = False
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Repaints only when a list is loaded, so rotating with no image does not trigger a redraw.
    ''' </summary>
    Private Sub Pic1Refresh_rtn()
        If PicCtr >= 0 Then
            Me.PicBox1.Refresh()
        End If
    End Sub

#End Region

	''' <summary>
	''' Each slideshow tick moves one image. SlidePattern 0 goes forward and any other value goes
	''' backward. With fewer than two images, the slideshow turns itself off and its menu item is
	''' disabled.
	''' </summary>
	Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
		'自動スライド
        If PicCtr < 1 Then
            Me.MenuSlide.Enabled = False
            Me.MenuSlide.Checked = False
            Me.Timer1.Enabled = False
        Else
			Select Case CInt(Ctl_Ini.GetIniData(Ctl_Ini.GetIniPath(), "Option", "SlidePattern", CStr(0)))
				Case Is = 0
					Call NextCount_rtn()
				Case Else
					Call BackCount_rtn()
			End Select
		End If


	End Sub

	''' <summary>
	''' One-shot startup work. Command-line paths replace the list after filtering, and the first
	''' argument, the program's own path, is removed. Without usable arguments, the automatic
	''' bookmark is loaded when that option is on and its file is found. Drops are blocked until
	''' this finishes.
	''' </summary>
	Private Sub Timer2_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer2.Tick
		Timer2.Enabled = False
		Me.AllowDrop = False

		Cursor.Current = Cursors.WaitCursor
		Dim CmdLine As ArrayList = New ArrayList
		CmdLine.AddRange(System.Environment.GetCommandLineArgs)
		If CmdLine.Count > 1 Then
			Call CmdLine.RemoveAt(0)

			main.OpenImage = ExtensionChk(CmdLine, True)
		End If

        If main.OpenImage.Count > 0 Then
            ' The list is sorted before display, and main.PicPoint keeps whatever value it holds,
            ' wrapped by PicRead_rtn if out of range.
            main.OpenImage.Sort()

            Call PicRead_rtn()
            Call Ctl_Ini.SetIniData(Ctl_Ini.GetIniPath(), "OpenIni", "OpenDir", _
                                    Ctl_FileAccess.GetDir(main.OpenImage(0)))
        Else
            If (Ctl_Ini.GetIniData(Ctl_Ini.GetIniPath(), "Option", "BookMark", CStr(-1)) = True) AndAlso _
                    (Ctl_FileAccess.ChkDir(itlPath) = True) Then
                Call LoadBookMark_rtn(itlPath)
            End If
        End If

        Me.AllowDrop = True
        Cursor.Current = Cursors.Default
    End Sub
End Class
