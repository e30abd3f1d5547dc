Option Strict On
Option Explicit On
Option Infer Off
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Reflection
''' <summary>
''' INIファイル読み書きモジュール
''' </summary>
Module Ctl_Ini
#Region "取得設定"
    ''' <summary>
    ''' INIファイルから指定されたキーの文字列を
    ''' 取得する
    ''' </summary>
    ''' <param name="strFileName">操作対象のINIファイル</param>
    ''' <param name="strSection">操作対象のセクション</param>
    ''' <param name="strKey">操作対象のキー</param>
    ''' <param name="strDefault">解らない場合</param>
    ''' <returns>返される文字列</returns>
    Public Function GetIniData(ByRef strFileName As String, ByRef strSection As String,
                               ByRef strKey As String, ByRef strDefault As String) As String
        ' The value is read into 1024 characters at most; a longer value is cut short. A missing
        ' key, section or file gives strDefault.
        Dim sb As New StringBuilder(1024)

        ' The ANSI entry point is used, so section, key, value and path are converted with the
        ' system code page.
        IniFileHandler.GetPrivateProfileString(strSection, strKey, strDefault, sb, sb.Capacity, strFileName)

        Return sb.ToString

    End Function
    ''' <summary>
    ''' INIファイルの指定されたキーの値を
    ''' 設定する
    ''' </summary>
    ''' <param name="strFileName">操作対象のINIファイル</param>
    ''' <param name="strSection">操作対象のセクション</param>
    ''' <param name="strKey">操作対象のキー</param>
    ''' <param name="strValue">対象のキーに設定する値</param>
    ''' <returns>成功した場合は<c>true</c>、失敗した場合は<c>false</c></returns>
    Public Function SetIniData(ByRef strFileName As String, ByRef strSection As String,
                               ByRef strKey As String, ByRef strValue As String) As Boolean
        Dim rc As Integer

        ' A nonzero return means the write succeeded; the file is created when it does not exist.
        rc = IniFileHandler.WritePrivateProfileString(strSection, strKey, strValue, strFileName)
        If CBool(rc) Then
            SetIniData = True
        Else
            SetIniData = False
        End If

    End Function

    Public Function DelIniKey(ByRef strFileName As String, ByRef strSection As String,
                               ByRef strKey As String, ByRef strValue As String) As Boolean

        ' Nothing as the value deletes the key; strValue is not used.
        DelIniKey = CBool(IniFileHandler.WritePrivateProfileString(strSection, strKey, Nothing, strFileName))

    End Function
    Public Function DelIniSection(ByRef strFileName As String, ByRef strSection As String,
                               ByRef strKey As String, ByRef strValue As String) As Boolean

        ' Nothing as the key name deletes the whole section with all its keys.
        DelIniSection = CBool(IniFileHandler.WritePrivateProfileString(strSection, Nothing, Nothing, strFileName))

    End Function
#End Region

    ''' <summary>
    ''' INIファイルを特定
    ''' </summary>
    ''' <returns>INIファイルのパス</returns>
    Public Function GetIniPath() As String
        ' The INI file sits beside the running assembly and has its base name, for example
        ' "C:\Tools\Viewer.exe" gives "C:\Tools\Viewer.ini".
        Dim strFileName As String = Assembly.GetExecutingAssembly.Location
        GetIniPath = ChangeExtension(strFileName, "ini")
    End Function

    ''' <summary>
    ''' INIファイル操作クラス
    ''' </summary>
    Public Class IniFileHandler
#Region "ini制御関数"
        ''' <summary>
        ''' INIファイルをアクセスするためのAPI
        ''' </summary>
        ''' <param name="lpAppName">
        ''' 取得する情報のセクション名
        ''' </param>
        ''' <param name="lpKeyName">
        ''' 取得するキー値
        ''' </param>
        ''' <param name="lpDefault">
        ''' 取得する情報がなかった場合に戻り値として返す文字列
        ''' </param>
        ''' <param name="lpReturnedString">
        ''' 取得した情報
        ''' </param>
        ''' <param name="nSize">
        ''' 取得するサイズ(通常は文字列のサイズより
        ''' 1大きな値を指定する必要がある)
        ''' </param>
        ''' <param name="lpFileName">
        ''' INIファイルのファイル名
        ''' </param>
        ''' <returns>
        ''' 取得した情報数
        ''' </returns>
        Public Declare Function GetPrivateProfileString Lib "KERNEL32.DLL" _
        Alias "GetPrivateProfileStringA" (
        ByVal lpAppName As String,
        ByVal lpKeyName As String,
        ByVal lpDefault As String,
        ByVal lpReturnedString As StringBuilder,
        ByVal nSize As Integer,
        ByVal lpFileName As String
        ) As Integer

        ''' <summary>
        ''' INIファイルをアクセスするためのAPI
        ''' </summary>
        ''' <param name="lpAppName">
        ''' 取得する情報のセクション名
        ''' </param>
        ''' <param name="lpKeyName">
        ''' 取得するキー値
        ''' </param>
        ''' <param name="lpDefault">
        ''' 取得する情報がなかった場合に戻り値として返す文字列
        ''' </param>
        ''' <param name="lpReturnedString">
        ''' 取得した情報
        ''' </param>
        ''' <param name="nSize">
        ''' 取得するサイズ(通常は文字列のサイズより
        ''' 1大きな値を指定する必要がある)
        ''' </param>
        ''' <param name="lpFileName">
        ''' INIファイルのファイル名
        ''' </param>
        ''' <returns>
        ''' 取得した情報数
        ''' </returns>
        Public Declare Function GetPrivateProfileStringByByteArray Lib "KERNEL32.DLL" _
        Alias "GetPrivateProfileStringA" (
        ByVal lpAppName As String,
        ByVal lpKeyName As String,
        ByVal lpDefault As String,
        ByVal lpReturnedString() As Byte,
        ByVal nSize As Integer,
        ByVal lpFileName As String
        ) As Integer

        ''' <summary>
        ''' INIファイルをアクセスするためのAPI
        ''' </summary>
        ''' <param name="lpAppName">取得する値のセクション名</param>
        ''' <param name="lpKeyName">取得する値のキー名</param>
        ''' <param name="nDefault">デフォルト値</param>
        ''' <param name="lpFileName">INIファイル名</param>
        ''' <returns>取得される値</returns>
        Public Declare Function GetPrivateProfileInt Lib "KERNEL32.DLL" _
        Alias "GetPrivateProfileIntA" (
        ByVal lpAppName As String,
        ByVal lpKeyName As String,
        ByVal nDefault As Integer,
        ByVal lpFileName As String
        ) As Integer

        ''' <summary>
        ''' INIファイルをアクセスするためのAPI
        ''' </summary>
        ''' <param name="lpAppName">設定するセクション名</param>
        ''' <param name="lpKeyName">設定するキー名</param>
        ''' <param name="lpString">設定する文字列</param>
        ''' <param name="lpFileName">INIファイル名</param>
        ''' <returns>成功した場合は0以外</returns>
        Public Declare Function WritePrivateProfileString Lib "KERNEL32.DLL" _
        Alias "WritePrivateProfileStringA" (
        ByVal lpAppName As String,
        ByVal lpKeyName As String,
        ByVal lpString As String,
        ByVal lpFileName As String
        ) As Integer
#End Region
    End Class

End Module
