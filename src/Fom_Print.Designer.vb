Partial Class Fom_Print
    Inherits System.Windows.Forms.Form

    'Form はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PageList = New System.Windows.Forms.ListBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.RBut_ViewPage = New System.Windows.Forms.RadioButton
        Me.RBut_AllPage = New System.Windows.Forms.RadioButton
        Me.RBut_SelectPage = New System.Windows.Forms.RadioButton
        Me.PrintPreviewControl1 = New System.Windows.Forms.PrintPreviewControl
        Me.Ok_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.Option_Button = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'PageList
        '
        Me.PageList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PageList.HorizontalScrollbar = True
        Me.PageList.ItemHeight = 12
        Me.PageList.Location = New System.Drawing.Point(8, 128)
        Me.PageList.Name = "PageList"
        Me.PageList.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.PageList.Size = New System.Drawing.Size(152, 208)
        Me.PageList.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.GroupBox2, Me.PageList, Me.PrintPreviewControl1})
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(432, 360)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "頁指定"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.AddRange(New System.Windows.Forms.Control() {Me.RBut_ViewPage, Me.RBut_AllPage, Me.RBut_SelectPage})
        Me.GroupBox2.Location = New System.Drawing.Point(8, 24)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(152, 96)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        '
        'RBut_ViewPage
        '
        Me.RBut_ViewPage.Location = New System.Drawing.Point(8, 16)
        Me.RBut_ViewPage.Name = "RBut_ViewPage"
        Me.RBut_ViewPage.Size = New System.Drawing.Size(128, 24)
        Me.RBut_ViewPage.TabIndex = 1
        Me.RBut_ViewPage.Text = "表示中の頁を印刷"
        '
        'RBut_AllPage
        '
        Me.RBut_AllPage.Location = New System.Drawing.Point(8, 40)
        Me.RBut_AllPage.Name = "RBut_AllPage"
        Me.RBut_AllPage.Size = New System.Drawing.Size(128, 24)
        Me.RBut_AllPage.TabIndex = 2
        Me.RBut_AllPage.Text = "全頁印刷"
        '
        'RBut_SelectPage
        '
        Me.RBut_SelectPage.Location = New System.Drawing.Point(8, 64)
        Me.RBut_SelectPage.Name = "RBut_SelectPage"
        Me.RBut_SelectPage.Size = New System.Drawing.Size(128, 24)
        Me.RBut_SelectPage.TabIndex = 3
        Me.RBut_SelectPage.Text = "指定頁を印刷"
        '
        'PrintPreviewControl1
        '
        Me.PrintPreviewControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PrintPreviewControl1.AutoZoom = False
        Me.PrintPreviewControl1.Location = New System.Drawing.Point(176, 24)
        Me.PrintPreviewControl1.Name = "PrintPreviewControl1"
        Me.PrintPreviewControl1.Size = New System.Drawing.Size(240, 320)
        Me.PrintPreviewControl1.TabIndex = 2
        Me.PrintPreviewControl1.Zoom = 0.30000001192092896
        '
        'Ok_Button
        '
        Me.Ok_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ok_Button.Location = New System.Drawing.Point(256, 384)
        Me.Ok_Button.Name = "Ok_Button"
        Me.Ok_Button.TabIndex = 2
        Me.Ok_Button.Text = "印刷開始"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(344, 384)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.TabIndex = 3
        Me.Cancel_Button.Text = "キャンセル"
        '
        'Option_Button
        '
        Me.Option_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Option_Button.Location = New System.Drawing.Point(168, 384)
        Me.Option_Button.Name = "Option_Button"
        Me.Option_Button.TabIndex = 4
        Me.Option_Button.Text = "設定"
        '
        'Fom_Print
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 12)
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(442, 413)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Option_Button, Me.Cancel_Button, Me.Ok_Button, Me.GroupBox1})
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Name = "Fom_Print"
        Me.ShowInTaskbar = False
        Me.Text = "印刷"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Option_Button As System.Windows.Forms.Button
    Friend WithEvents RBut_SelectPage As System.Windows.Forms.RadioButton
    Friend WithEvents Ok_Button As System.Windows.Forms.Button
    Friend WithEvents PageList As System.Windows.Forms.ListBox
    Friend WithEvents RBut_AllPage As System.Windows.Forms.RadioButton
    Friend WithEvents PrintPreviewControl1 As System.Windows.Forms.PrintPreviewControl
    Friend WithEvents RBut_ViewPage As System.Windows.Forms.RadioButton
End Class
