Option Strict On
Option Explicit On
Option Infer Off
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Module Ctl_SHFileOperation

    ''' <summary>
    ''' The ANSI entry point is used; the structure is passed by reference so the shell can set
    ''' fAnyOperationsAborted.
    ''' </summary>
    Private Declare Function SHFileOperation Lib "shell32.dll" Alias "SHFileOperationA" _
    (<System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)> ByRef lpFileOp As _
    SHFILEOPSTRUCT) As Integer

    Public Const FO_DELETE As Integer = &H3
    Public Const FO_COPY As Integer = &H2
    Public Const FO_MOVE As Integer = &H1
    Public Const FO_RENAME As Integer = &H4

    Public Const FOF_ALLOWUNDO As Integer = &H40
    'This flag permits the item to be recovered from the Recycle Bin if the item
    '   is deleted.
    Public Const FOF_NOCONFIRMATION As Integer = &H10
    'No confirmation dialog
    Public Const FOF_NOERRORUI As Integer = &H400
    'No error dialog if errors occur

    Public Const FOF_MULTIDESTFILES As Integer = &H1
    Public Const FOF_SILENT As Integer = &H4
    Public Const FOF_RENAMEONCOLLISION As Integer = &H8

    ''' <summary>
    ''' Field order must follow the native SHFILEOPSTRUCT. The handle fields are Integer, so the
    ''' layout fits a 32-bit process only.
    ''' </summary>
    Public Structure SHFILEOPSTRUCT
        Dim hwnd As Integer
        ''' <summary>
        ''' (FO_DELETE etc)
        ''' </summary>
        Public wFunc As Integer
        ''' <summary>
        ''' ワイルドカードは許可されない。
        ''' 複数ファイルを扱う場合はNUL文字で区切り
        ''' 終端を必ず二つのNUL文字で示すこと
        ''' </summary>
        Public pFrom As String
        Public pTo As String
        ''' <summary>
        ''' FOF_ALLOWUNDO(&H40)等の定数の組み合わせによる
        ''' フラグ
        ''' </summary>
        Public fFlags As Integer
        Public fAnyOperationsAborted As Integer
        Public hNameMappings As Integer
        Public lpszProgressTitle As String
    End Structure

    Public Function ExKill(ByRef hwnd As Integer, ByRef DelFile As String, ByRef DelFlg As Integer) As Integer

        Dim SSFILE As SHFILEOPSTRUCT


        With SSFILE                             '']構造体を設定
            .hwnd = hwnd              'ウインドウハンドル
            .wFunc = FO_DELETE                 '操作の種類
            ' The list in pFrom must end with two NUL characters. A single path is passed here,
            ' and it must not hold wildcards.
            .pFrom = DelFile + vbNullChar + vbNullChar  '']複数ファイルの対応 Chr(0)
            .pTo = Nothing                        '既定でにNUL
            .fFlags = DelFlg          'オプション
        End With
        ' When ChkFile finds no file, nothing is deleted and 0 is returned, which is the same
        ' value as a successful delete. Folders are never deleted here, since ChkFile only finds
        ' files.
        If Ctl_FileAccess.ChkFile(DelFile) = True Then
            Return SHFileOperation(SSFILE)            ']API呼び出し
        End If
    End Function

End Module
