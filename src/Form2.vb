' Edits the viewer's option and print settings in a tabbed dialog and stores them through Ctl_Ini
' under the "Option" and "Print" sections. Form2_Load fills the combo boxes first and then reads
' each key with a default, so a stored index lands on an item that already exists. Reflection_rtn
' writes the same keys back in the same formats. The OK and Reflection buttons check the interval
' text and set ErrFlg, which the Closing handler reads to keep the dialog open on bad input.
' Timer_txt is filtered on every change and stepped by the up/down buttons.
Imports System.ComponentModel					'Closeイベントで使用
Imports System.Drawing							'Colorを使用
Imports System.Drawing.Printing					'印刷

Public Class Form2
	Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

	Public Sub New()
		MyBase.New()

		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()

		'InitializeComponent() 呼び出しの後で初期化処理を追加してください
	End Sub

#End Region

#Region " メンバー変数 "

	''' <summary>
	''' Set by the OK and Reflection checks and read by Form2_Closing, where True cancels closing.
	''' </summary>
	Dim ErrFlg As Boolean				'入力エラーフラグ
	''' <summary>
	''' Last accepted tab index; TabCon1_SelectedIndexChanged uses it to send the user back when tab
	''' 2 is chosen.
	''' </summary>
	Dim _tabIndex As Integer = 0		'直前に選択されていたタブのインデックス

#End Region

#Region " タブコントロールの無効タブを隠す "

	Private Sub TabCon1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabCon1.SelectedIndexChanged

		'タブの押下による閲覧を拒否
		If TabCon1.SelectedIndex = 2 Then			'禁止タブが押された時
			' Assigning SelectedIndex here raises this event again. For example, from tab 1,
			' choosing tab 2 sets the index back to 1, and the re-entry then takes the Else branch
			' and records 1.
			TabCon1.SelectedIndex = _tabIndex		'禁止タブの移動を拒否
		ElseIf _tabIndex = 2 Then					'禁止タブが選ばれている状態でそこから移動する時
			' If _tabIndex ever holds 2, any move is sent to tab 0.
			TabCon1.SelectedIndex = 0				'移動先へ移動
			_tabIndex = 0							'移動先を登録
		Else
			_tabIndex = TabCon1.SelectedIndex		'知らないヤツは取り敢えず通しておけ
		End If

	End Sub

#End Region

#Region " フォームのOnLoadイベント "

	Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
		Dim PresentPrinter As String

		'非活性タブの操作によるオブジェクトへの干渉拒否
		TabCon1.TabPages(2).Visible = False						'タブを非表示
		' Tab 2 is also refused in TabCon1_SelectedIndexChanged, so clicking its header does not
		' reach it.
		TabCon1.TabPages(2).Enabled = False				'タブを非活性化

		'プロパティ設定
		Timer_txt.ImeMode() = Windows.Forms.ImeMode.Off				'スライド間隔テキストの英数入力モードの強制

		'描画モード選択コンボボックスの初期化
		DrawingPatternList.Items.Clear()
		' The eight entries follow the InterpolationMode member names in order. Indices 0–7 are
		' what is saved as DrawingPattern, and the load default 7 selects the last one,
		' HighQualityBicubic.
		DrawingPatternList.Items.Add("Default(既定のモード)")				'モード入力
		DrawingPatternList.Items.Add("Low(低品質補間)")
		DrawingPatternList.Items.Add("High(高品質補間)")
		DrawingPatternList.Items.Add("NearestNeighbor(最近傍補間)")
		DrawingPatternList.Items.Add("Bilinear(双一次補間)")
		DrawingPatternList.Items.Add("Bicubic(双三次補間)")
		DrawingPatternList.Items.Add("HighQualityBilinear(高品質双一次補間)")
		DrawingPatternList.Items.Add("HighQualityBicubic(高品質双三次補間)")

		'印刷設定タブ
		'プリンタ選択
		PrinterList.DropDownStyle() = Windows.Forms.ComboBoxStyle.DropDownList				'ドロップリストモードにする

		'プリンタ名の呼び出し
		Dim PrinterStr As String					'操作中のプリンター名
		For Each PrinterStr In Printing.PrinterSettings.InstalledPrinters		'PCに登録された、プリンタ名の呼び出し
			PrinterList.Items.Add(PrinterStr)
		Next

		'現在のデフォルトプリンタを参照
		Dim DefPrint As New PrintDocument()
		' A new PrintDocument targets the default printer, so its name becomes the fallback for
		' the PrinterName key below.
		PresentPrinter = DefPrint.PrinterSettings.PrinterName

		'用紙種選択
		PaperSizeList.DropDownStyle() = Windows.Forms.ComboBoxStyle.DropDownList			'ドロップリストモードにする

		'操作対象の用紙選択
		Dim PSize As System.Drawing.Printing.PaperSize
		Dim PrintDoc As New PrintDocument()

		' Paper names come from the default printer's settings, not from the printer chosen in
		' PrinterList.
		For Each PSize In PrintDoc.PrinterSettings.PaperSizes()
			'印刷するプリンター機種の用紙サイズ全部
			PaperSizeList.Items.Add(PSize.PaperName())
		Next


		'********************データの呼び出し*************************
		'スライドパターン設定の呼び出し
		Timer_txt.Text = Ctl_Ini.GetIniData(Ctl_Ini.GetIniPath(), "Option", "Interval", 3)					'スライド間隔呼び出し
		' GetIniData returns the stored value or the given default. Assigning Timer_txt.Text just
		' before this also runs its TextChanged filter on the stored interval.
		SlidePatternList.SelectedIndex = Ctl_Ini.GetIniData(Ctl_Ini.GetIniPath(), "Option", "SlidePattern", 0)					'スライドパターン呼び出し
		' Flags are stored as -1 or 0 (CInt of True or False), so a default of -1 checks the box
		' and 0 leaves it clear.
		EndMsg_chk.Checked = Ctl_Ini.GetIniData(Ctl_Ini.GetIniPath(), "Option", "EndMsg", -1)						'終了メッセージ表示フラグ
		DrawingPatternList.SelectedIndex = Ctl_Ini.GetIniData(Ctl_Ini.GetIniPath(), "Option", "DrawingPattern", 7)				'描画モードの選択
		AntiAlias_CheckBox.Checked = Ctl_Ini.GetIniData(Ctl_Ini.GetIniPath(), "Option", "AntiAlias", 0)						'アンチエリアスフラグ
		WinActive_CheckBox.Checked = Ctl_Ini.GetIniData(Ctl_Ini.GetIniPath(), "Option", "Active", -1)						'アクティベートフラグ
		BookMark_CheckBox.Checked = Ctl_Ini.GetIniData(Ctl_Ini.GetIniPath(), "Option", "BookMark", -1)						'最終表示画像復活フラグ
		' Colors are kept as HTML strings; FromHtml reads both hex and named forms such as White,
		' matching what ToHtml writes in Reflection_rtn.
		PicSample1.BackColor() = System.Drawing.ColorTranslator.FromHtml(Ctl_Ini.GetIniData(Ctl_Ini.GetIniPath(), "Option", "BackColor1", "#1C2242"))				'背景色1読み込み
		PicSample2.BackColor() = System.Drawing.ColorTranslator.FromHtml(Ctl_Ini.GetIniData(Ctl_Ini.GetIniPath(), "Option", "BackColor2", "White"))					'背景色2読み込み
		BackPatternList.SelectedIndex = Ctl_Ini.GetIniData(Ctl_Ini.GetIniPath(), "Option", "Gradation", 1)
		' Print settings, with the defaults that Fom_Print reads.
		PrinterList.Text = Ctl_Ini.GetIniData(Ctl_Ini.GetIniPath(), "Print", "PrinterName", PresentPrinter)
		PaperSizeList.Text = Ctl_Ini.GetIniData(Ctl_Ini.GetIniPath(), "Print", "PaperSize", "A4")
		VerticalSet.Checked = Ctl_Ini.GetIniData(Ctl_Ini.GetIniPath(), "Print", "Vertical", -1)
		HorizontalSet.Checked = Ctl_Ini.GetIniData(Ctl_Ini.GetIniPath(), "Print", "Horizontal", -1)
	End Sub

#End Region

#Region "プリンタ選択コンボボックスのインデックス変動時"

	Private Sub PrinterList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrinterList.SelectedIndexChanged

	End Sub

#End Region

#Region " キャンセルボタンのClickイベント "

	Private Sub can_But_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles can_But.Click

		' Cleared before closing; otherwise an earlier failed OK would make Form2_Closing cancel
		' this close too.
		ErrFlg = False				'エラーフラグ
		Me.Close()					'フォームを閉じる

	End Sub

#End Region

#Region " Reflectionボタンなイベント "

	''' <summary>
	''' Applies settings without closing. It writes them only when the interval is a positive
	''' number, then calls main.Fom_Miruzo.IniSet_rtn so the main form rereads them.
	''' </summary>
	Private Sub Reflection_but_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Reflection_but.Click
		Const NUMERIC As Boolean = True					'数値かどうかのフラグ

		ErrFlg = False				'エラーフラグ

		'入力された値は0より大きいか
		If IsNumeric(Timer_txt.Text) = NUMERIC Then									'数値であることの条件
			' CDbl runs only after IsNumeric passes, so "0" and "-2" fail here while "0.5" is
			' written.
			If CDbl(Timer_txt.Text) > 0 Then											'タイムスパンが0より大きい値であることの条件
				Reflection_rtn()														'設定ファイルに書き出す
			Else
				MsgBox("スライド間隔は0.1～999の範囲で指定してください。")
				ErrFlg = True
			End If
		Else
			MsgBox("スライド間隔は0.1～999の範囲で指定してください。")
			ErrFlg = True
		End If

		main.Fom_Miruzo.IniSet_rtn()			'設定再送

	End Sub

#End Region

#Region " OKボタンのClickイベント "

	Private Sub Ok_But_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ok_But.Click
		Const NUMERIC As Boolean = True					'数値かどうかのフラグ

		ErrFlg = False				'エラーフラグ

		'入力された値は0より大きいか
		If IsNumeric(Timer_txt.Text) = NUMERIC Then									'数値であることの条件
			' For example, "3" is written and the dialog closes, while "0" shows the message and
			' sets ErrFlg.
			If CDbl(Timer_txt.Text) > 0 Then											'タイムスパンが0より大きい値であることの条件
				Reflection_rtn()														'設定ファイルに書き出す
			Else
				MsgBox("スライド間隔は0.1～999の範囲で指定してください。")
				ErrFlg = True
			End If
		Else
			MsgBox("スライド間隔は0.1～999の範囲で指定してください。")
			ErrFlg = True
		End If

		' Closing is cancelled while ErrFlg is True, so the dialog stays open for correction. Ok_But
		' carries no DialogResult: Mono closes a modal form as soon as that is set, before this check.
		Me.Close()																	'フォームを閉じる

	End Sub

#End Region

#Region " タイマー設定等の設定ファイル書出しルーチン "

	''' <summary>
	''' Writes every control back under the same keys and formats Form2_Load reads. Combo boxes
	''' store their SelectedIndex, which is -1 when nothing is selected.
	''' </summary>
	Private Sub Reflection_rtn()
		Dim MyCon As ComboBox						'汎用コンボボックスオブジェクト

		'数値データ
		Ctl_Ini.SetIniData(Ctl_Ini.GetIniPath(), "Option", "Interval", Timer_txt.Text)							'スライド間隔の設定書き出し
		'スライドパターンの書き出し
		MyCon = SlidePatternList
		' MyCon holds each combo box in turn only to read its index.
		Ctl_Ini.SetIniData(Ctl_Ini.GetIniPath(), "Option", "SlidePattern", MyCon.SelectedIndex())

		MyCon = DrawingPatternList
		Ctl_Ini.SetIniData(Ctl_Ini.GetIniPath(), "Option", "DrawingPattern", MyCon.SelectedIndex())						'描画モードセット

		'フラグ関連
		Ctl_Ini.SetIniData(Ctl_Ini.GetIniPath(), "Option", "AntiAlias", CInt(AntiAlias_CheckBox.Checked))										'アンチエリアスフラグの設定書き出し
		' CInt turns Checked into -1 for True and 0 for False, the same values Form2_Load expects.
		Ctl_Ini.SetIniData(Ctl_Ini.GetIniPath(), "Option", "EndMsg", CInt(EndMsg_chk.Checked))								'終了確認メッセージフラグの設定書きだし
		Ctl_Ini.SetIniData(Ctl_Ini.GetIniPath(), "Option", "Active", CInt(WinActive_CheckBox.Checked))							'アクティベートフラグの設定書きだし
		Ctl_Ini.SetIniData(Ctl_Ini.GetIniPath(), "Option", "BookMark", CInt(BookMark_CheckBox.Checked))						'起動時の最終表示画像復活フラグの書きだし

		'色関連
		Ctl_Ini.SetIniData(Ctl_Ini.GetIniPath(), "Option", "BackColor1", ColorTranslator.ToHtml(PicSample1.BackColor))						'設定ファイル書き出し
		Ctl_Ini.SetIniData(Ctl_Ini.GetIniPath(), "Option", "BackColor2", ColorTranslator.ToHtml(PicSample2.BackColor))						'設定ファイル書き出し
		MyCon = BackPatternList
		Ctl_Ini.SetIniData(Ctl_Ini.GetIniPath(), "Option", "Gradation", MyCon.SelectedIndex())							'グラデーション方向の書き出し

		'印刷関連
		Ctl_Ini.SetIniData(Ctl_Ini.GetIniPath(), "Print", "PrinterName", PrinterList.Text())									'プリンターネームの取得

		' Printer and paper are stored by their displayed text, so Form2_Load restores them by
		' assigning Text to the refilled lists.
		Ctl_Ini.SetIniData(Ctl_Ini.GetIniPath(), "Print", "PaperSize", PaperSizeList.Text())									'用紙サイズの取得

		Ctl_Ini.SetIniData(Ctl_Ini.GetIniPath(), "Print", "Vertical", CInt(VerticalSet.Checked))										'垂直方向、センタリングフラグ
		Ctl_Ini.SetIniData(Ctl_Ini.GetIniPath(), "Print", "Horizontal", CInt(HorizontalSet.Checked))									'水平方向、センタリングフラグ

	End Sub

#End Region

#Region "フォームのクロージングイベント"

	''' <summary>
	''' Runs on every close request, including the title-bar button; it reads whatever ErrFlg the
	''' last button left.
	''' </summary>
	Private Sub Form2_Closing(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

		'入力エラーの場合は閉じられない
		If ErrFlg = True Then eventArgs.Cancel = True			'キャンセル処理

	End Sub

#End Region

#Region " 背景色変更ボタン "

	Private Sub Color_But1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Color_But1.Click
		' Both current sample colors are preloaded as custom colors through ToWin32, the integer
		' form that CustomColors takes, so either color can be picked for this sample.
		Dim MyColor As New ColorDialog()					'Colorダイアログクラス

		'カスタムカラーのセット
		MyColor.CustomColors() = New Integer() {ColorTranslator.ToWin32(PicSample1.BackColor), ColorTranslator.ToWin32(PicSample2.BackColor)}
		MyColor.Color() = PicSample1.BackColor				'初期色の設定

		'ダイアログボックスを開く
		If MyColor.ShowDialog() = DialogResult.OK Then					'"OK"が押された時
			PicSample1.BackColor() = MyColor.Color()		'色を反映
		End If
		' Each click creates a new dialog, so it is disposed here.
		MyColor.Dispose()

	End Sub

	''' <summary>
	''' Same as Color_But1_Click, but it starts from and updates PicSample2.
	''' </summary>
	Private Sub Color_But2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Color_But2.Click
		Dim MyColor As New ColorDialog()					'Colorダイアログクラス

		'カスタムカラーのセット
		MyColor.CustomColors() = New Integer() {ColorTranslator.ToWin32(PicSample1.BackColor), ColorTranslator.ToWin32(PicSample2.BackColor)}
		MyColor.Color() = PicSample2.BackColor				'初期色の設定

		'ダイアログボックスを開く
		If MyColor.ShowDialog() = DialogResult.OK Then					'"OK"が押された時
			PicSample2.BackColor() = MyColor.Color()		'色を反映
		End If
		MyColor.Dispose()

	End Sub

#End Region

#Region "スライド間隔タイマー用の入力チェック"

	Private Sub Timer_txt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer_txt.TextChanged

		' Each check strips at most one bad character, but assigning Text re-raises this event. So
		' "1a2b" becomes "12b" and then "12".
		TextBoxNumberCheck(Timer_txt)
		If Timer_txt.Text = vbNullString Then
			' An emptied box is reset to 0, which raises this event once more; "0" passes the
			' check.
			Timer_txt.Text = 0
		End If

	End Sub
	'テキストボックスに数字のみ入力できるように制限するプログラム
	'入力チェックのための関数
	Private Function TextBoxNumberCheck(ByVal MyTextBox As TextBox) As Boolean
		'戻り値　　：文字列に不正な値が入っていたか?に対する答え

		Dim MyLength As Integer											'文字列の長さ
		Dim MyCount As Integer											'走査件数
		Dim ErrFlag As Boolean = False									'文字列に不正な値が入っていたか?に対する答え

		' Scans from the first character. "-" is allowed only at position 1. Because And binds
		' tighter than Or, the rejected set is characters from space up to before "-", anything
		' above "9", and "/". Digits, "." and characters below space pass.
		With MyTextBox
			'文字列の長さを得る
			MyLength = Len(.Text())

			'例えば"12345"と入力された場合
			'１桁目を調べる
			'２桁目を調べる
			'・
			'・
			'・
			'５桁目を調べる
			'という具合に入力された文字列の先頭から走査する

			For MyCount = 1 To MyLength
				'-(マイナス)が先頭以外にある場合は数値以外として判定し文字を削除する処理
				If Mid(.Text(), MyCount, 1) = "-" And MyCount <> 1 Then
					ErrFlag = True
					' Rebuilds the text without the character at MyCount; "1-2" at MyCount 2 gives
					' "1" & "2".
					.Text() = Mid(.Text(), 1, MyCount - 1) & Mid(.Text(), MyCount + 1, Len(.Text()) - MyCount)
					.SelectionStart() = Len(.Text())
					.Focus()
					Exit For
				ElseIf Mid(.Text(), MyCount, 1) >= " " And Mid(.Text(), MyCount, 1) < "-" Or Mid(.Text(), MyCount, 1) > "9" Or Mid(.Text(), MyCount, 1) = "/" Then
					'上記の条項が正しい場合
					'MyCount番目の文字が数値以外の文字であれば
					'ピッとエラー音を鳴らし不正な文字を削除する

					ErrFlag = True
					.Text() = Mid(.Text(), 1, MyCount - 1) & Mid(.Text(), MyCount + 1, Len(.Text()) - MyCount)
					Beep()
					.SelectionStart() = Len(.Text())			'カーソルを文末に移動
					.Focus()
					Exit For
				End If
			Next MyCount
		End With

		' True when a character was removed.
		Return ErrFlag
	End Function


#End Region

#Region "アップダウンボタン"

	'間隔を上げる
	Private Sub Timer_txt_up_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_txt_up.Click
		Const NUMERIC As Boolean = True					'数値かどうかのフラグ

		If IsNumeric(Timer_txt.Text) = NUMERIC Then									'数値であることの条件
			' Only values below 999 step up by 1; 3 becomes 4, while 999 stays.
			If CDbl(Timer_txt.Text) < 999 Then
				Timer_txt.Text = CDbl(Timer_txt.Text) + 1								'数量を加算
			End If
		End If

	End Sub

	'間隔を下げる
	Private Sub Timer_txt_Down_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_txt_Down.Click
		Const NUMERIC As Boolean = True					'数値かどうかのフラグ

		If IsNumeric(Timer_txt.Text) = NUMERIC Then									'数値であることの条件
			' Steps down by 1, then resets anything below zero to 0; 0.5 gives -0.5 and then 0.
			' The leading minus sign passes the TextChanged filter in between.
			Timer_txt.Text = CDbl(Timer_txt.Text) - 1										'数量を減算
			If CDbl(Timer_txt.Text) < 0 Then
				Timer_txt.Text = 0
			End If
		End If

	End Sub

#End Region

End Class
