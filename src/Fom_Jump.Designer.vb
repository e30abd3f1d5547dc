<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Fom_Jump
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        If disposing AndAlso _image IsNot Nothing Then _image.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Fom_Jump))
        Me.PageList = New System.Windows.Forms.ListBox
        Me.PicBox1 = New System.Windows.Forms.PictureBox
        Me.JumpButton = New System.Windows.Forms.Button
        Me.CountLabel = New System.Windows.Forms.Label
        Me.CancelButton1 = New System.Windows.Forms.Button
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'PageList
        '
        Me.PageList.ItemHeight = 12
        Me.PageList.Location = New System.Drawing.Point(8, 8)
        Me.PageList.Name = "PageList"
        Me.PageList.Size = New System.Drawing.Size(144, 388)
        Me.PageList.TabIndex = 0
        '
        'PicBox1
        '
        Me.PicBox1.Location = New System.Drawing.Point(168, 8)
        Me.PicBox1.Name = "PicBox1"
        Me.PicBox1.Size = New System.Drawing.Size(416, 392)
        Me.PicBox1.TabIndex = 1
        Me.PicBox1.TabStop = False
        '
        'JumpButton
        '
        Me.JumpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.JumpButton.Location = New System.Drawing.Point(424, 408)
        Me.JumpButton.Name = "JumpButton"
        Me.JumpButton.TabIndex = 2
        Me.JumpButton.Text = "ジャンプ"
        '
        'CountLabel
        '
        Me.CountLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CountLabel.Location = New System.Drawing.Point(8, 408)
        Me.CountLabel.Name = "CountLabel"
        Me.CountLabel.Size = New System.Drawing.Size(144, 24)
        Me.CountLabel.TabIndex = 3
        Me.CountLabel.Text = "1234567890/1234567890"
        Me.CountLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CancelButton1
        '
        Me.CancelButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton1.Location = New System.Drawing.Point(504, 408)
        Me.CancelButton1.Name = "CancelButton1"
        Me.CancelButton1.TabIndex = 4
        Me.CancelButton1.Text = "キャンセル"
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(176, 408)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(112, 24)
        Me.CheckBox1.TabIndex = 5
        Me.CheckBox1.Text = "フルパス表示"
        '
        'Fom_Jump
        '
        Me.AcceptButton = Me.JumpButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 12)
        Me.CancelButton = Me.CancelButton1
        Me.ClientSize = New System.Drawing.Size(600, 437)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.CheckBox1, Me.CancelButton1, Me.CountLabel, Me.JumpButton, Me.PicBox1, Me.PageList})
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Fom_Jump"
        Me.ShowInTaskbar = False
        Me.Text = "Fom_Jump"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents PicBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents JumpButton As System.Windows.Forms.Button
    Friend WithEvents PageList As System.Windows.Forms.ListBox
    Friend WithEvents CancelButton1 As System.Windows.Forms.Button
    Friend WithEvents CountLabel As System.Windows.Forms.Label
End Class
