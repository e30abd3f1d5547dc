Partial Class Form2
    Inherits System.Windows.Forms.Form

	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
            End If
        End If
		MyBase.Dispose(disposing)
    End Sub

	'Windows フォーム デザイナーで必要です。
	Private components As System.ComponentModel.IContainer

	Friend WithEvents BackPatternList As System.Windows.Forms.ComboBox
    Friend WithEvents Color_But1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents EndMsg_chk As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents SlidePatternList As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents DrawingPatternList As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
	Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents WinActive_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents AntiAlias_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PicSample2 As System.Windows.Forms.PictureBox
	Friend WithEvents BookMark_CheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents Color_But2 As System.Windows.Forms.Button
    Friend WithEvents PrinterList As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
	Friend WithEvents Button1 As System.Windows.Forms.Button
	Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
	Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
	Friend WithEvents PaperSizeList As System.Windows.Forms.ComboBox
	Friend WithEvents HorizontalSet As System.Windows.Forms.CheckBox
	Friend WithEvents PicSample1 As System.Windows.Forms.PictureBox
	Friend WithEvents VerticalSet As System.Windows.Forms.CheckBox
	Friend WithEvents DirectionChk As System.Windows.Forms.CheckBox
	Friend WithEvents Reflection_but As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Timer_txt_up As System.Windows.Forms.Button
    Friend WithEvents Timer_txt_Down As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TabCon1 As System.Windows.Forms.TabControl
    Friend WithEvents Timer_txt As System.Windows.Forms.TextBox
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents can_But As System.Windows.Forms.Button
    Friend WithEvents Ok_But As System.Windows.Forms.Button
#Region "Windows フォーム デザイナで生成されたコード "

    '          Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.TabCon1 = New System.Windows.Forms.TabControl()
		Me.TabPage1 = New System.Windows.Forms.TabPage()
		Me.GroupBox10 = New System.Windows.Forms.GroupBox()
		Me.BookMark_CheckBox = New System.Windows.Forms.CheckBox()
		Me.WinActive_CheckBox = New System.Windows.Forms.CheckBox()
		Me.GroupBox9 = New System.Windows.Forms.GroupBox()
		Me.AntiAlias_CheckBox = New System.Windows.Forms.CheckBox()
		Me.DrawingPatternList = New System.Windows.Forms.ComboBox()
		Me.GroupBox8 = New System.Windows.Forms.GroupBox()
		Me.SlidePatternList = New System.Windows.Forms.ComboBox()
		Me.GroupBox7 = New System.Windows.Forms.GroupBox()
		Me.EndMsg_chk = New System.Windows.Forms.CheckBox()
		Me.GroupBox1 = New System.Windows.Forms.GroupBox()
		Me.Timer_txt_Down = New System.Windows.Forms.Button()
		Me.Timer_txt_up = New System.Windows.Forms.Button()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Timer_txt = New System.Windows.Forms.TextBox()
		Me.TabPage2 = New System.Windows.Forms.TabPage()
		Me.GroupBox6 = New System.Windows.Forms.GroupBox()
		Me.GroupBox3 = New System.Windows.Forms.GroupBox()
		Me.Color_But2 = New System.Windows.Forms.Button()
		Me.PicSample2 = New System.Windows.Forms.PictureBox()
		Me.GroupBox2 = New System.Windows.Forms.GroupBox()
		Me.Color_But1 = New System.Windows.Forms.Button()
		Me.PicSample1 = New System.Windows.Forms.PictureBox()
		Me.GroupBox4 = New System.Windows.Forms.GroupBox()
		Me.BackPatternList = New System.Windows.Forms.ComboBox()
		Me.TabPage3 = New System.Windows.Forms.TabPage()
		Me.GroupBox13 = New System.Windows.Forms.GroupBox()
		Me.VerticalSet = New System.Windows.Forms.CheckBox()
		Me.HorizontalSet = New System.Windows.Forms.CheckBox()
		Me.GroupBox12 = New System.Windows.Forms.GroupBox()
		Me.Button1 = New System.Windows.Forms.Button()
		Me.PrinterList = New System.Windows.Forms.ComboBox()
		Me.GroupBox11 = New System.Windows.Forms.GroupBox()
		Me.DirectionChk = New System.Windows.Forms.CheckBox()
		Me.PaperSizeList = New System.Windows.Forms.ComboBox()
		Me.Ok_But = New System.Windows.Forms.Button()
		Me.can_But = New System.Windows.Forms.Button()
		Me.Reflection_but = New System.Windows.Forms.Button()
		Me.TabCon1.SuspendLayout
		Me.TabPage1.SuspendLayout
		Me.GroupBox10.SuspendLayout
		Me.GroupBox9.SuspendLayout
		Me.GroupBox8.SuspendLayout
		Me.GroupBox7.SuspendLayout
		Me.GroupBox1.SuspendLayout
		Me.TabPage2.SuspendLayout
		Me.GroupBox6.SuspendLayout
		Me.GroupBox3.SuspendLayout
		Me.GroupBox2.SuspendLayout
		Me.GroupBox4.SuspendLayout
		Me.TabPage3.SuspendLayout
		Me.GroupBox13.SuspendLayout
		Me.GroupBox12.SuspendLayout
		Me.GroupBox11.SuspendLayout
		Me.SuspendLayout
		'
		'TabCon1
		'
		Me.TabCon1.Controls.AddRange(New System.Windows.Forms.Control() {Me.TabPage1, Me.TabPage2, Me.TabPage3})
		Me.TabCon1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TabCon1.Name = "TabCon1"
		Me.TabCon1.SelectedIndex = 0
		Me.TabCon1.Size = New System.Drawing.Size(450, 368)
		Me.TabCon1.TabIndex = 0
		'
		'TabPage1
		'
		Me.TabPage1.Controls.AddRange(New System.Windows.Forms.Control() {Me.GroupBox10, Me.GroupBox9, Me.GroupBox8, Me.GroupBox7, Me.GroupBox1})
		Me.TabPage1.Location = New System.Drawing.Point(4, 21)
		Me.TabPage1.Name = "TabPage1"
		Me.TabPage1.Size = New System.Drawing.Size(442, 343)
		Me.TabPage1.TabIndex = 0
		Me.TabPage1.Text = "全般"
		'
		'GroupBox10
		'
		Me.GroupBox10.Controls.AddRange(New System.Windows.Forms.Control() {Me.BookMark_CheckBox, Me.WinActive_CheckBox})
		Me.GroupBox10.Location = New System.Drawing.Point(16, 240)
		Me.GroupBox10.Name = "GroupBox10"
		Me.GroupBox10.Size = New System.Drawing.Size(416, 88)
		Me.GroupBox10.TabIndex = 8
		Me.GroupBox10.TabStop = false
		Me.GroupBox10.Text = "その他の設定"
		'
		'BookMark_CheckBox
		'
		Me.BookMark_CheckBox.AccessibleDescription = ""
		Me.BookMark_CheckBox.Location = New System.Drawing.Point(16, 56)
		Me.BookMark_CheckBox.Name = "BookMark_CheckBox"
		Me.BookMark_CheckBox.Size = New System.Drawing.Size(384, 24)
		Me.BookMark_CheckBox.TabIndex = 8
		Me.BookMark_CheckBox.Text = "起動時に前回の表示画像をロード"
		'
		'WinActive_CheckBox
		'
		Me.WinActive_CheckBox.Location = New System.Drawing.Point(16, 24)
		Me.WinActive_CheckBox.Name = "WinActive_CheckBox"
		Me.WinActive_CheckBox.Size = New System.Drawing.Size(384, 24)
		Me.WinActive_CheckBox.TabIndex = 7
		Me.WinActive_CheckBox.Text = "ドラッグ＆ドロップでファイルを開く時、みる蔵を手前に表示"
		'
		'GroupBox9
		'
		Me.GroupBox9.Controls.AddRange(New System.Windows.Forms.Control() {Me.AntiAlias_CheckBox, Me.DrawingPatternList})
		Me.GroupBox9.Location = New System.Drawing.Point(16, 136)
		Me.GroupBox9.Name = "GroupBox9"
		Me.GroupBox9.Size = New System.Drawing.Size(416, 88)
		Me.GroupBox9.TabIndex = 6
		Me.GroupBox9.TabStop = false
		Me.GroupBox9.Text = "画像の描画方法"
		'
		'AntiAlias_CheckBox
		'
		Me.AntiAlias_CheckBox.Location = New System.Drawing.Point(40, 56)
		Me.AntiAlias_CheckBox.Name = "AntiAlias_CheckBox"
		Me.AntiAlias_CheckBox.Size = New System.Drawing.Size(328, 24)
		Me.AntiAlias_CheckBox.TabIndex = 1
		Me.AntiAlias_CheckBox.Text = "アンチエリアス有効"
		'
		'DrawingPatternList
		'
		Me.DrawingPatternList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.DrawingPatternList.Items.AddRange(New Object() {"Default(既定のモード)", "Low(低品質補間)", "High(高品質補間)", "NearestNeighbor(最近傍補間)", "Bilinear(双一次補間)", "Bicubic(双三次補間)", "HighQualityBilinear(高品質双一次補間)", "HighQualityBicubic(高品質双三次補間)"})
		Me.DrawingPatternList.Location = New System.Drawing.Point(24, 24)
		Me.DrawingPatternList.Name = "DrawingPatternList"
		Me.DrawingPatternList.Size = New System.Drawing.Size(376, 20)
		Me.DrawingPatternList.TabIndex = 0
		'
		'GroupBox8
		'
		Me.GroupBox8.Controls.AddRange(New System.Windows.Forms.Control() {Me.SlidePatternList})
		Me.GroupBox8.Font = New System.Drawing.Font("ＭＳ ゴシック", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
		Me.GroupBox8.Location = New System.Drawing.Point(128, 16)
		Me.GroupBox8.Name = "GroupBox8"
		Me.GroupBox8.Size = New System.Drawing.Size(104, 56)
		Me.GroupBox8.TabIndex = 5
		Me.GroupBox8.TabStop = false
		Me.GroupBox8.Text = "スライド方向"
		'
		'SlidePatternList
		'
		Me.SlidePatternList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.SlidePatternList.Items.AddRange(New Object() {"昇順", "降順"})
		Me.SlidePatternList.Location = New System.Drawing.Point(16, 24)
		Me.SlidePatternList.Name = "SlidePatternList"
		Me.SlidePatternList.Size = New System.Drawing.Size(72, 20)
		Me.SlidePatternList.TabIndex = 0
		'
		'GroupBox7
		'
		Me.GroupBox7.Controls.AddRange(New System.Windows.Forms.Control() {Me.EndMsg_chk})
		Me.GroupBox7.Location = New System.Drawing.Point(16, 80)
		Me.GroupBox7.Name = "GroupBox7"
		Me.GroupBox7.Size = New System.Drawing.Size(216, 48)
		Me.GroupBox7.TabIndex = 4
		Me.GroupBox7.TabStop = false
		Me.GroupBox7.Text = "メッセージ表示設定"
		'
		'EndMsg_chk
		'
		Me.EndMsg_chk.Location = New System.Drawing.Point(8, 16)
		Me.EndMsg_chk.Name = "EndMsg_chk"
		Me.EndMsg_chk.Size = New System.Drawing.Size(176, 24)
		Me.EndMsg_chk.TabIndex = 0
		Me.EndMsg_chk.Text = "終了確認をする"
		'
		'GroupBox1
		'
		Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.Timer_txt_Down, Me.Timer_txt_up, Me.Label1, Me.Timer_txt})
		Me.GroupBox1.Location = New System.Drawing.Point(16, 16)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(104, 56)
		Me.GroupBox1.TabIndex = 3
		Me.GroupBox1.TabStop = false
		Me.GroupBox1.Text = "スライド間隔"
		'
		'Timer_txt_Down
		'
		Me.Timer_txt_Down.Font = New System.Drawing.Font("ＭＳ ゴシック", 3!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
		Me.Timer_txt_Down.Location = New System.Drawing.Point(8, 28)
		Me.Timer_txt_Down.Name = "Timer_txt_Down"
		Me.Timer_txt_Down.Size = New System.Drawing.Size(16, 13)
		Me.Timer_txt_Down.TabIndex = 4
		Me.Timer_txt_Down.Text = "▼"
		'
		'Timer_txt_up
		'
		Me.Timer_txt_up.Font = New System.Drawing.Font("ＭＳ ゴシック", 3!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
		Me.Timer_txt_up.Location = New System.Drawing.Point(8, 16)
		Me.Timer_txt_up.Name = "Timer_txt_up"
		Me.Timer_txt_up.Size = New System.Drawing.Size(16, 13)
		Me.Timer_txt_up.TabIndex = 4
		Me.Timer_txt_up.Text = "▲"
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(64, 24)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(16, 16)
		Me.Label1.TabIndex = 1
		Me.Label1.Text = "秒"
		'
		'Timer_txt
		'
		Me.Timer_txt.Font = New System.Drawing.Font("ＭＳ ゴシック", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
		Me.Timer_txt.Location = New System.Drawing.Point(8, 16)
		Me.Timer_txt.MaxLength = 3
		Me.Timer_txt.Name = "Timer_txt"
		Me.Timer_txt.Size = New System.Drawing.Size(56, 23)
		Me.Timer_txt.TabIndex = 0
		Me.Timer_txt.Text = "3"
		Me.Timer_txt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'TabPage2
		'
		Me.TabPage2.Controls.AddRange(New System.Windows.Forms.Control() {Me.GroupBox6, Me.GroupBox4})
		Me.TabPage2.Location = New System.Drawing.Point(4, 21)
		Me.TabPage2.Name = "TabPage2"
		Me.TabPage2.Size = New System.Drawing.Size(442, 343)
		Me.TabPage2.TabIndex = 1
		Me.TabPage2.Text = "背景"
		'
		'GroupBox6
		'
		Me.GroupBox6.Controls.AddRange(New System.Windows.Forms.Control() {Me.GroupBox3, Me.GroupBox2})
		Me.GroupBox6.Location = New System.Drawing.Point(16, 24)
		Me.GroupBox6.Name = "GroupBox6"
		Me.GroupBox6.Size = New System.Drawing.Size(232, 136)
		Me.GroupBox6.TabIndex = 4
		Me.GroupBox6.TabStop = false
		Me.GroupBox6.Text = "背景色"
		'
		'GroupBox3
		'
		Me.GroupBox3.Controls.AddRange(New System.Windows.Forms.Control() {Me.Color_But2, Me.PicSample2})
		Me.GroupBox3.Location = New System.Drawing.Point(120, 24)
		Me.GroupBox3.Name = "GroupBox3"
		Me.GroupBox3.Size = New System.Drawing.Size(96, 96)
		Me.GroupBox3.TabIndex = 2
		Me.GroupBox3.TabStop = false
		Me.GroupBox3.Text = "背景色2"
		'
		'Color_But2
		'
		Me.Color_But2.Location = New System.Drawing.Point(16, 56)
		Me.Color_But2.Name = "Color_But2"
		Me.Color_But2.Size = New System.Drawing.Size(56, 24)
		Me.Color_But2.TabIndex = 1
		Me.Color_But2.Text = "変更"
		'
		'PicSample2
		'
		Me.PicSample2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.PicSample2.Location = New System.Drawing.Point(32, 24)
		Me.PicSample2.Name = "PicSample2"
		Me.PicSample2.Size = New System.Drawing.Size(24, 24)
		Me.PicSample2.TabIndex = 0
		Me.PicSample2.TabStop = false
		'
		'GroupBox2
		'
		Me.GroupBox2.Controls.AddRange(New System.Windows.Forms.Control() {Me.Color_But1, Me.PicSample1})
		Me.GroupBox2.Location = New System.Drawing.Point(16, 24)
		Me.GroupBox2.Name = "GroupBox2"
		Me.GroupBox2.Size = New System.Drawing.Size(96, 96)
		Me.GroupBox2.TabIndex = 2
		Me.GroupBox2.TabStop = false
		Me.GroupBox2.Text = "背景色1"
		'
		'Color_But1
		'
		Me.Color_But1.Location = New System.Drawing.Point(16, 56)
		Me.Color_But1.Name = "Color_But1"
		Me.Color_But1.Size = New System.Drawing.Size(56, 24)
		Me.Color_But1.TabIndex = 1
		Me.Color_But1.Text = "変更"
		'
		'PicSample1
		'
		Me.PicSample1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.PicSample1.Location = New System.Drawing.Point(32, 24)
		Me.PicSample1.Name = "PicSample1"
		Me.PicSample1.Size = New System.Drawing.Size(24, 24)
		Me.PicSample1.TabIndex = 0
		Me.PicSample1.TabStop = false
		'
		'GroupBox4
		'
		Me.GroupBox4.Controls.AddRange(New System.Windows.Forms.Control() {Me.BackPatternList})
		Me.GroupBox4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
		Me.GroupBox4.Location = New System.Drawing.Point(16, 176)
		Me.GroupBox4.Name = "GroupBox4"
		Me.GroupBox4.Size = New System.Drawing.Size(224, 64)
		Me.GroupBox4.TabIndex = 3
		Me.GroupBox4.TabStop = false
		Me.GroupBox4.Text = "背景描画パターン"
		'
		'BackPatternList
		'
		Me.BackPatternList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.BackPatternList.Items.AddRange(New Object() {"グラデーション(右上→左下)", "グラデーション(左上→右下)", "グラデーション(右→左)", "グラデーション(上→下)"})
		Me.BackPatternList.Location = New System.Drawing.Point(16, 24)
		Me.BackPatternList.Name = "BackPatternList"
		Me.BackPatternList.Size = New System.Drawing.Size(192, 20)
		Me.BackPatternList.TabIndex = 0
		'
		'TabPage3
		'
		Me.TabPage3.Controls.AddRange(New System.Windows.Forms.Control() {Me.GroupBox13, Me.GroupBox12, Me.GroupBox11})
		Me.TabPage3.Location = New System.Drawing.Point(4, 21)
		Me.TabPage3.Name = "TabPage3"
		Me.TabPage3.Size = New System.Drawing.Size(442, 343)
		Me.TabPage3.TabIndex = 2
		Me.TabPage3.Text = "印刷設定(開発中)"
		'
		'GroupBox13
		'
		Me.GroupBox13.Controls.AddRange(New System.Windows.Forms.Control() {Me.VerticalSet, Me.HorizontalSet})
		Me.GroupBox13.Location = New System.Drawing.Point(16, 224)
		Me.GroupBox13.Name = "GroupBox13"
		Me.GroupBox13.Size = New System.Drawing.Size(200, 64)
		Me.GroupBox13.TabIndex = 5
		Me.GroupBox13.TabStop = false
		Me.GroupBox13.Text = "センタリング"
		'
		'VerticalSet
		'
		Me.VerticalSet.Location = New System.Drawing.Point(104, 24)
		Me.VerticalSet.Name = "VerticalSet"
		Me.VerticalSet.Size = New System.Drawing.Size(77, 24)
		Me.VerticalSet.TabIndex = 1
		Me.VerticalSet.Text = "垂直(&V)"
		'
		'HorizontalSet
		'
		Me.HorizontalSet.Location = New System.Drawing.Point(16, 24)
		Me.HorizontalSet.Name = "HorizontalSet"
		Me.HorizontalSet.Size = New System.Drawing.Size(77, 24)
		Me.HorizontalSet.TabIndex = 0
		Me.HorizontalSet.Text = "水平(&Z)"
		'
		'GroupBox12
		'
		Me.GroupBox12.Controls.AddRange(New System.Windows.Forms.Control() {Me.Button1, Me.PrinterList})
		Me.GroupBox12.Location = New System.Drawing.Point(16, 16)
		Me.GroupBox12.Name = "GroupBox12"
		Me.GroupBox12.Size = New System.Drawing.Size(416, 88)
		Me.GroupBox12.TabIndex = 4
		Me.GroupBox12.TabStop = false
		Me.GroupBox12.Text = "プリンタ選択(&P)"
		'
		'Button1
		'
		Me.Button1.Location = New System.Drawing.Point(296, 56)
		Me.Button1.Name = "Button1"
		Me.Button1.TabIndex = 5
		Me.Button1.Text = "ﾌﾟﾛﾊﾟﾃｨ(&R)"
		'
		'PrinterList
		'
		Me.PrinterList.Location = New System.Drawing.Point(16, 24)
		Me.PrinterList.Name = "PrinterList"
		Me.PrinterList.Size = New System.Drawing.Size(368, 20)
		Me.PrinterList.TabIndex = 3
		Me.PrinterList.Text = "ComboBox2"
		'
		'GroupBox11
		'
		Me.GroupBox11.Controls.AddRange(New System.Windows.Forms.Control() {Me.DirectionChk, Me.PaperSizeList})
		Me.GroupBox11.Location = New System.Drawing.Point(16, 112)
		Me.GroupBox11.Name = "GroupBox11"
		Me.GroupBox11.Size = New System.Drawing.Size(416, 96)
		Me.GroupBox11.TabIndex = 2
		Me.GroupBox11.TabStop = false
		Me.GroupBox11.Text = "用紙選択(&S)"
		'
		'DirectionChk
		'
		Me.DirectionChk.Location = New System.Drawing.Point(32, 56)
		Me.DirectionChk.Name = "DirectionChk"
		Me.DirectionChk.Size = New System.Drawing.Size(152, 24)
		Me.DirectionChk.TabIndex = 1
		Me.DirectionChk.Text = "画像向き 補正(&D)"
		'
		'PaperSizeList
		'
		Me.PaperSizeList.Location = New System.Drawing.Point(16, 24)
		Me.PaperSizeList.Name = "PaperSizeList"
		Me.PaperSizeList.Size = New System.Drawing.Size(368, 20)
		Me.PaperSizeList.TabIndex = 0
		Me.PaperSizeList.Text = "ComboBox1"
		'
		'Ok_But
		'
		Me.Ok_But.Location = New System.Drawing.Point(152, 384)
		Me.Ok_But.Name = "Ok_But"
		Me.Ok_But.Size = New System.Drawing.Size(88, 32)
		Me.Ok_But.TabIndex = 1
		Me.Ok_But.Text = "設定反映して閉じる"
		'
		'can_But
		'
		Me.can_But.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.can_But.Location = New System.Drawing.Point(344, 384)
		Me.can_But.Name = "can_But"
		Me.can_But.Size = New System.Drawing.Size(88, 32)
		Me.can_But.TabIndex = 2
		Me.can_But.Text = "閉じる"
		'
		'Reflection_but
		'
		Me.Reflection_but.Location = New System.Drawing.Point(248, 384)
		Me.Reflection_but.Name = "Reflection_but"
		Me.Reflection_but.Size = New System.Drawing.Size(88, 32)
		Me.Reflection_but.TabIndex = 3
		Me.Reflection_but.Text = "設定反映"
		'
		'Form2
		'
		Me.AcceptButton = Me.Ok_But
		Me.AutoScaleBaseSize = New System.Drawing.Size(6, 12)
		Me.CancelButton = Me.can_But
		Me.ClientSize = New System.Drawing.Size(450, 423)
		Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Reflection_but, Me.can_But, Me.TabCon1, Me.Ok_But})
		Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = false
		Me.MinimizeBox = false
		Me.Name = "Form2"
		Me.ShowInTaskbar = false
		Me.Text = "設定"
		Me.TabCon1.ResumeLayout(false)
		Me.TabPage1.ResumeLayout(false)
		Me.GroupBox10.ResumeLayout(false)
		Me.GroupBox9.ResumeLayout(false)
		Me.GroupBox8.ResumeLayout(false)
		Me.GroupBox7.ResumeLayout(false)
		Me.GroupBox1.ResumeLayout(false)
		Me.TabPage2.ResumeLayout(false)
		Me.GroupBox6.ResumeLayout(false)
		Me.GroupBox3.ResumeLayout(false)
		Me.GroupBox2.ResumeLayout(false)
		Me.GroupBox4.ResumeLayout(false)
		Me.TabPage3.ResumeLayout(false)
		Me.GroupBox13.ResumeLayout(false)
		Me.GroupBox12.ResumeLayout(false)
		Me.GroupBox11.ResumeLayout(false)
		Me.ResumeLayout(false)

	End Sub

#End Region 

End Class
