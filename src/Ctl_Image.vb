' Loads, saves and lays out images for WinForms. GetImage reads a file into a bitmap that does not
' depend on the file. SaveImage writes a PictureBox image chosen by extension, while SaveImageEx
' writes JPEG at quality 100 through the encoder that GetEncoderInfo finds. GetDisplayRect centres
' an image inside a box while keeping its aspect ratio.
Option Explicit On
Option Infer Off
''' <summary>
''' 画像操作クラスライブラリ
''' </summary>
Module Ctl_Image
    ''' <summary>
    ''' A missing or locked file makes the FileStream constructor throw before the Try. Only
    ''' decoding errors show the W0020 message, and in that case the function returns Nothing and
    ''' the stream is still closed.
    ''' </summary>
    Public Function GetImage(ByRef Openimage As String) As System.Drawing.Image
        'メニュー　機能：画像読込
        '処理始め
        Dim stream As New IO.FileStream(Openimage, IO.FileMode.Open, IO.FileAccess.Read)

        Try
            ' A 32bpp copy that no longer needs the stream: libgdiplus crashes when a 24bpp image
            ' that has been drawn is turned by RotateFlip.
            Dim original As System.Drawing.Image = System.Drawing.Image.FromStream(stream)
            GetImage = New Bitmap(original)
            original.Dispose()
        Catch
            MsgBox("(W0020)" + vbCr + "エラー番号:" + CStr(Err.Number) + vbCr + Err.Description, MsgBoxStyle.Exclamation)
        End Try
        stream.Close()
        '処理終り
    End Function
    ''' <summary>
    ''' 指定したイメージをファイルに保存
    ''' </summary>
    ''' <param name="myBitmap">
    ''' 保存したい画像が入ったピクチャーボックス・bmpイメージ
    ''' </param>
    ''' <param name="FileName">
    ''' (GetImageでの読み込みイメージを差し込む)
    ''' "D:\Test.bmp"等
    ''' </param>
    Public Sub SaveImage(ByVal myBitmap As PictureBox, ByVal FileName As String)
        Dim file_ext As String
        'ファイルの拡張子で場合分け
        file_ext = Ctl_FileAccess.GetExtension(UCase(FileName))

        ' The extension was taken from the upper-cased name, so ".bmp" and ".BMP" both match. Only
        ' the .BMP branch writes a file.
        Select Case file_ext
            Case ".JPG", ".JPEG"
            Case ".BMP"
                myBitmap.Image.Save(FileName, System.Drawing.Imaging.ImageFormat.Bmp)
            Case Else
                ''その他の拡張子には未対応
                Exit Sub
        End Select

    End Sub
    Public Sub SaveImageEx(ByVal myBitmap As Object, ByVal FileName As String)
        ' 画像の保存
        Dim file_ext As String

        Dim CQuality As Integer = 100

        Dim myEncoderParameters As New System.Drawing.Imaging.EncoderParameters(1)

        Dim myEncoderParameter As New System.Drawing.Imaging.EncoderParameter(System.Drawing.Imaging.Encoder.Quality, CQuality)
        myEncoderParameters.Param(0) = myEncoderParameter

        Dim jpgEncoder As System.Drawing.Imaging.ImageCodecInfo = GetEncoderInfo("image/jpeg")

        ' The first pattern in the encoder's extension list decides the saved extension. For
        ' example, a list starting "*.JPG;*.JPEG" yields ".jpg", so "D:\a.bmp" is saved as
        ' "D:\a.jpg".
        file_ext = jpgEncoder.FilenameExtension.Split(";"C)(0)
        file_ext = System.IO.Path.GetExtension(file_ext).ToLower

        Dim save_file As String = System.IO.Path.ChangeExtension(FileName, file_ext)

        myBitmap.Save(save_file, jpgEncoder, myEncoderParameters)

    End Sub
    Private Function GetEncoderInfo(ByVal mimeType As String) As System.Drawing.Imaging.ImageCodecInfo
        Dim encoders() As System.Drawing.Imaging.ImageCodecInfo
        encoders = System.Drawing.Imaging.ImageCodecInfo.GetImageEncoders()

        Dim enc As System.Drawing.Imaging.ImageCodecInfo
        For Each enc In encoders
            ' The MIME comparison is exact and case-sensitive. The first match wins, and Nothing
            ' is returned when none matches.
            If enc.MimeType = mimeType Then
                Return enc
            End If
        Next enc

        Return Nothing
    End Function
    ''' <summary>
    ''' PictureBoxに画像をアスペクト比を維持し且最大化して表示する場合における
    ''' 画像の表示座標領域を応答するメソッド
    ''' </summary>
    ''' <param name="SizeP">PictureBoxのサイズインスタンス</param>
    ''' <param name="SizeI">表示したい画像のサイズインスタンス</param>
    ''' <returns>PictureBoxに表示すべき領域情報を含むRectangle構造体を返す</returns>
    Public Function GetDisplayRect(ByVal SizeP As Size, ByVal SizeI As Size) _
    As Rectangle
        Dim horizontal As Single
        Dim vertical As Single
        Dim scale As Single
        Dim l_sng_Left As Single
        Dim l_sng_Top As Single
        '画像は縦横比をそのままに get scale
        Dim IW As Long = SizeI.Width
        Dim IH As Long = SizeI.Height

        '仮スケール
        horizontal = SizeP.Width / IW
        vertical = SizeP.Height / IH

        '横か縦の枠にあわせる
        If ((SizeP.Width - IW * vertical) < (SizeP.Height - IH * horizontal)) Then
            ' The chosen ratio is the one that keeps the other side inside the box. For a 400x300
            ' box and a 200x100 image, horizontal is 2 and vertical is 3. Since 400-600=-200 is
            ' less than 300-200=100, scale 2 is used, giving 400x200.
            scale = horizontal
        Else
            scale = vertical
        End If

        '本スケール
        horizontal = IW * scale
        vertical = IH * scale

        'センタリングの為の座標
        l_sng_Left = (SizeP.Width - horizontal) / 2
        ' Spare space is split evenly: (300-200)/2 puts that 400x200 image at top 50, left 0. The
        ' Single values are rounded to Integer when passed to Rectangle.
        l_sng_Top = (SizeP.Height - vertical) / 2

        '                          X座標     Y座標   幅        高さ
        Dim rect As Rectangle = New Rectangle(l_sng_Left, l_sng_Top, horizontal, vertical)
        Return rect
    End Function
End Module
