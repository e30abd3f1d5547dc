Partial Class Fom_Miruzo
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

	'Windows Form デザイナで必要です。
	Private components As System.ComponentModel.IContainer

	Friend WithEvents PicBox1 As System.Windows.Forms.PictureBox
	Friend WithEvents Timer1 As System.Windows.Forms.Timer
	Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
	Friend WithEvents MenuSlide As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuOption As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuEnd As System.Windows.Forms.MenuItem
	Friend WithEvents MenuOpen As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuProp As System.Windows.Forms.MenuItem
	Friend WithEvents MenuWindow As System.Windows.Forms.MenuItem
	Friend WithEvents PicBox2 As System.Windows.Forms.PictureBox
	Friend WithEvents MenuMaxWindow As System.Windows.Forms.MenuItem
	Friend WithEvents MenuMinWindow As System.Windows.Forms.MenuItem
	Friend WithEvents MenuOpen2 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuKabe As System.Windows.Forms.MenuItem
	Friend WithEvents MenuR90 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuL90 As System.Windows.Forms.MenuItem
	Friend WithEvents Menu180 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuHelps As System.Windows.Forms.MenuItem
	Friend WithEvents MenuExtensionInfo As System.Windows.Forms.MenuItem
	Friend WithEvents MenuAbout As System.Windows.Forms.MenuItem
	Friend WithEvents MenuEdit1 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuHelp As System.Windows.Forms.MenuItem
	Friend WithEvents MenuFiles As System.Windows.Forms.MenuItem
	Friend WithEvents MenuOpenEx As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuRefresh As System.Windows.Forms.MenuItem
	Friend WithEvents MenuPrint As System.Windows.Forms.MenuItem
	Friend WithEvents MenuSave1 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuSaveBmk As System.Windows.Forms.MenuItem
	Friend WithEvents MenuSave2 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuDelete As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuLoadBmk As System.Windows.Forms.MenuItem
	Friend WithEvents MenuJump As System.Windows.Forms.MenuItem
	Friend WithEvents MenuFullWindow As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
	Friend WithEvents Timer2 As System.Windows.Forms.Timer
	Friend WithEvents MenuEdit0 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Fom_Miruzo))
		Me.PicBox1 = New System.Windows.Forms.PictureBox
		Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
		Me.MenuSlide = New System.Windows.Forms.MenuItem
		Me.MenuRefresh = New System.Windows.Forms.MenuItem
		Me.MenuItem2 = New System.Windows.Forms.MenuItem
		Me.MenuFiles = New System.Windows.Forms.MenuItem
		Me.MenuOpen = New System.Windows.Forms.MenuItem
		Me.MenuItem7 = New System.Windows.Forms.MenuItem
		Me.MenuLoadBmk = New System.Windows.Forms.MenuItem
		Me.MenuSaveBmk = New System.Windows.Forms.MenuItem
		Me.MenuSave1 = New System.Windows.Forms.MenuItem
		Me.MenuSave2 = New System.Windows.Forms.MenuItem
		Me.MenuItem11 = New System.Windows.Forms.MenuItem
		Me.MenuJump = New System.Windows.Forms.MenuItem
		Me.MenuItem10 = New System.Windows.Forms.MenuItem
		Me.MenuKabe = New System.Windows.Forms.MenuItem
		Me.MenuItem1 = New System.Windows.Forms.MenuItem
		Me.MenuPrint = New System.Windows.Forms.MenuItem
		Me.MenuItem9 = New System.Windows.Forms.MenuItem
		Me.MenuDelete = New System.Windows.Forms.MenuItem
		Me.MenuItem6 = New System.Windows.Forms.MenuItem
		Me.MenuProp = New System.Windows.Forms.MenuItem
		Me.MenuOpen2 = New System.Windows.Forms.MenuItem
		Me.MenuOpenEx = New System.Windows.Forms.MenuItem
		Me.MenuEdit0 = New System.Windows.Forms.MenuItem
		Me.MenuEdit1 = New System.Windows.Forms.MenuItem
		Me.MenuR90 = New System.Windows.Forms.MenuItem
		Me.MenuL90 = New System.Windows.Forms.MenuItem
		Me.Menu180 = New System.Windows.Forms.MenuItem
		Me.MenuOption = New System.Windows.Forms.MenuItem
		Me.MenuItem5 = New System.Windows.Forms.MenuItem
		Me.MenuWindow = New System.Windows.Forms.MenuItem
		Me.MenuFullWindow = New System.Windows.Forms.MenuItem
		Me.MenuItem3 = New System.Windows.Forms.MenuItem
		Me.MenuMaxWindow = New System.Windows.Forms.MenuItem
		Me.MenuMinWindow = New System.Windows.Forms.MenuItem
		Me.MenuItem4 = New System.Windows.Forms.MenuItem
		Me.MenuHelps = New System.Windows.Forms.MenuItem
		Me.MenuHelp = New System.Windows.Forms.MenuItem
		Me.MenuExtensionInfo = New System.Windows.Forms.MenuItem
		Me.MenuItem8 = New System.Windows.Forms.MenuItem
		Me.MenuAbout = New System.Windows.Forms.MenuItem
		Me.MenuEnd = New System.Windows.Forms.MenuItem
		Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
		Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
		Me.PicBox2 = New System.Windows.Forms.PictureBox
		Me.SuspendLayout()
		'
		'PicBox1
		'
		Me.PicBox1.ContextMenu = Me.ContextMenu1
		Me.PicBox1.Enabled = False
		Me.PicBox1.Location = New System.Drawing.Point(8, 8)
		Me.PicBox1.Name = "PicBox1"
		Me.PicBox1.TabIndex = 0
		Me.PicBox1.TabStop = False
		'
		'ContextMenu1
		'
		Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuSlide, Me.MenuRefresh, Me.MenuItem2, Me.MenuFiles, Me.MenuEdit0, Me.MenuOption, Me.MenuItem5, Me.MenuWindow, Me.MenuItem4, Me.MenuHelps, Me.MenuEnd})
		'
		'MenuSlide
		'
		Me.MenuSlide.Index = 0
		Me.MenuSlide.Text = "自動スライド"
		'
		'MenuRefresh
		'
		Me.MenuRefresh.Index = 1
		Me.MenuRefresh.Text = "表示中の画像を再描画"
		'
		'MenuItem2
		'
		Me.MenuItem2.Index = 2
		Me.MenuItem2.Text = "-"
		'
		'MenuFiles
		'
		Me.MenuFiles.Index = 3
		Me.MenuFiles.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuOpen, Me.MenuItem7, Me.MenuLoadBmk, Me.MenuSaveBmk, Me.MenuSave1, Me.MenuSave2, Me.MenuItem11, Me.MenuJump, Me.MenuItem10, Me.MenuKabe, Me.MenuItem1, Me.MenuPrint, Me.MenuItem9, Me.MenuDelete, Me.MenuItem6, Me.MenuProp, Me.MenuOpen2, Me.MenuOpenEx})
		Me.MenuFiles.Text = "ファイル"
		'
		'MenuOpen
		'
		Me.MenuOpen.Index = 0
		Me.MenuOpen.Text = "開く"
		'
		'MenuItem7
		'
		Me.MenuItem7.Index = 1
		Me.MenuItem7.Text = "-"
		'
		'MenuLoadBmk
		'
		Me.MenuLoadBmk.Index = 2
		Me.MenuLoadBmk.Text = "しおり (お気に入り) を開く"
		'
		'MenuSaveBmk
		'
		Me.MenuSaveBmk.Index = 3
		Me.MenuSaveBmk.Text = "しおり (お気に入り) を保存"
		'
		'MenuSave1
		'
		Me.MenuSave1.Index = 4
		Me.MenuSave1.Text = "画像保存(上書き)"
		Me.MenuSave1.Visible = False
		'
		'MenuSave2
		'
		Me.MenuSave2.Index = 5
		Me.MenuSave2.Text = "画像保存(ファイル名を変更)"
		Me.MenuSave2.Visible = False
		'
		'MenuItem11
		'
		Me.MenuItem11.Index = 6
		Me.MenuItem11.Text = "-"
		'
		'MenuJump
		'
		Me.MenuJump.Index = 7
		Me.MenuJump.Text = "ジャンプ"
		'
		'MenuItem10
		'
		Me.MenuItem10.Index = 8
		Me.MenuItem10.Text = "-"
		'
		'MenuKabe
		'
		Me.MenuKabe.Index = 9
		Me.MenuKabe.Text = "表示中の画像を壁紙にする"
		'
		'MenuItem1
		'
		Me.MenuItem1.Index = 10
		Me.MenuItem1.Text = "-"
		'
		'MenuPrint
		'
		Me.MenuPrint.Index = 11
		Me.MenuPrint.Text = "印刷"
		'
		'MenuItem9
		'
		Me.MenuItem9.Index = 12
		Me.MenuItem9.Text = "-"
		'
		'MenuDelete
		'
		Me.MenuDelete.Index = 13
		Me.MenuDelete.Text = "削除 (ごみ箱)"
		'
		'MenuItem6
		'
		Me.MenuItem6.Index = 14
		Me.MenuItem6.Text = "-"
		'
		'MenuProp
		'
		Me.MenuProp.Index = 15
		Me.MenuProp.Text = "プロパティ"
		'
		'MenuOpen2
		'
		Me.MenuOpen2.Index = 16
		Me.MenuOpen2.Text = "関連付けられているソフトで開く"
		'
		'MenuOpenEx
		'
		Me.MenuOpenEx.Index = 17
		Me.MenuOpenEx.Text = "エクスプローラ"
		'
		'MenuEdit0
		'
		Me.MenuEdit0.Index = 4
		Me.MenuEdit0.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuEdit1})
		Me.MenuEdit0.Text = "編集"
		'
		'MenuEdit1
		'
		Me.MenuEdit1.Index = 0
		Me.MenuEdit1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuR90, Me.MenuL90, Me.Menu180})
		Me.MenuEdit1.Text = "回転する"
		'
		'MenuR90
		'
		Me.MenuR90.Index = 0
		Me.MenuR90.Text = "右90°"
		'
		'MenuL90
		'
		Me.MenuL90.Index = 1
		Me.MenuL90.Text = "左90°"
		'
		'Menu180
		'
		Me.Menu180.Index = 2
		Me.Menu180.Text = "180°"
		'
		'MenuOption
		'
		Me.MenuOption.Index = 5
		Me.MenuOption.Text = "設定"
		'
		'MenuItem5
		'
		Me.MenuItem5.Index = 6
		Me.MenuItem5.Text = "-"
		'
		'MenuWindow
		'
		Me.MenuWindow.Index = 7
		Me.MenuWindow.MdiList = True
		Me.MenuWindow.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuFullWindow, Me.MenuItem3, Me.MenuMaxWindow, Me.MenuMinWindow})
		Me.MenuWindow.Text = "ウインドウサイズ"
		'
		'MenuFullWindow
		'
		Me.MenuFullWindow.Index = 0
		Me.MenuFullWindow.Text = "フルスクリーン"
		'
		'MenuItem3
		'
		Me.MenuItem3.Index = 1
		Me.MenuItem3.Text = "-"
		'
		'MenuMaxWindow
		'
		Me.MenuMaxWindow.Index = 2
		Me.MenuMaxWindow.Text = "最大化"
		'
		'MenuMinWindow
		'
		Me.MenuMinWindow.Index = 3
		Me.MenuMinWindow.Text = "最小化"
		'
		'MenuItem4
		'
		Me.MenuItem4.Index = 8
		Me.MenuItem4.Text = "-"
		'
		'MenuHelps
		'
		Me.MenuHelps.Index = 9
		Me.MenuHelps.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuHelp, Me.MenuExtensionInfo, Me.MenuItem8, Me.MenuAbout})
		Me.MenuHelps.Text = "ヘルプ"
		'
		'MenuHelp
		'
		Me.MenuHelp.Index = 0
		Me.MenuHelp.Text = "取扱説明書を開く"
		'
		'MenuExtensionInfo
		'
		Me.MenuExtensionInfo.Index = 1
		Me.MenuExtensionInfo.Text = "利用可能な拡張子を確認"
		'
		'MenuItem8
		'
		Me.MenuItem8.Index = 2
		Me.MenuItem8.Text = "-"
		'
		'MenuAbout
		'
		Me.MenuAbout.Index = 3
		Me.MenuAbout.Text = "バージョン情報"
		'
		'MenuEnd
		'
		Me.MenuEnd.Index = 10
		Me.MenuEnd.Text = "終了"
		'
		'Timer1
		'
		Me.Timer1.Interval = 1
		'
		'PicBox2
		'
		Me.PicBox2.Location = New System.Drawing.Point(8, 80)
		Me.PicBox2.Name = "PicBox2"
		Me.PicBox2.TabIndex = 1
		Me.PicBox2.TabStop = False
		'
		'Fom_Miruzo
		'
		Me.AllowDrop = True
		Me.AutoScaleBaseSize = New System.Drawing.Size(6, 12)
		Me.BackColor = System.Drawing.Color.Black
		Me.ClientSize = New System.Drawing.Size(592, 573)
		Me.ContextMenu = Me.ContextMenu1
		Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.PicBox2, Me.PicBox1})
		Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Name = "Fom_Miruzo"
		Me.Text = "みる蔵"
		Me.ResumeLayout(False)

	End Sub
End Class
