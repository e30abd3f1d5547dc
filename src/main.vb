''' <summary>
''' 起動モジュール。表示中の画像リストと位置を各フォームで共有する
''' </summary>
Module main
    ''' <summary>表示する画像のパス</summary>
    Public OpenImage As ArrayList = New ArrayList
    ''' <summary>表示中の画像のインデックス</summary>
    Public PicPoint As Long
    ''' <summary>表示中の画像の回転角度(0-359)</summary>
    Public ImageAngle As Integer
    ''' <summary>メインウインドウ</summary>
    Public Fom_Miruzo As Fom_Miruzo

    ''' <summary>
    ''' Stores the form in the module field before the message loop starts, so other forms reach the
    ''' main window through it.
    ''' </summary>
    Public Sub Main()
        Fom_Miruzo = New Fom_Miruzo
        Application.Run(Fom_Miruzo)
    End Sub
End Module
