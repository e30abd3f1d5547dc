' Declares the ANSI ShellExecuteEx shell call, the SHELLEXECUTEINFO structure it reads and fills,
' and one fMask flag value.
Option Strict On
Option Explicit On
Option Infer Off
Module Ctl_ShellExecuteEx
    Declare Function ShellExecuteEx Lib "shell32.dll" Alias "ShellExecuteExA" (ByRef lpExecInfo _
       As SHELLEXECUTEINFO) As Integer

    '■////////////////////////////////////////////////////////////////////////////////////////
    'SHELLEXECUTEINFO構造体の定義
    '////////////////////////////////////////////////////////////////////////////////////////■
    Structure SHELLEXECUTEINFO
        ''' <summary>
        ''' The native call expects cbSize to hold the marshalled size of this structure, for
        ''' example Marshal.SizeOf(info). The fields must stay in this order because they are
        ''' marshalled by position.
        ''' </summary>
        Dim cbSize As Integer 'DWORD
        Dim fMask As Integer 'ULONG
        Dim hWnd As Integer 'HWND
        Dim lpVerb As String 'LPCTSTR
        Dim lpFile As String 'LPCTSTR
        Dim lpParameters As String 'LPCTSTR
        Dim lpDirectory As String 'LPCTSTR
        Dim nShow As Integer 'int
        Dim hInstApp As Integer 'HINSTANCE
        Dim lpIDList As Integer 'LPVOID
        Dim lpClass As String 'LPCTSTR
        Dim hkeyClass As Integer 'HKEY
        Dim dwHotKey As Integer 'DWORD
        Dim hIcon As Integer 'HANDLE
        Dim hProcess As Integer 'HANDLE
    End Structure


    '■////////////////////////////////////////////////////////////////////////////////////////
    'fMaskに指定する定数
    '////////////////////////////////////////////////////////////////////////////////////////■
    Public Const SEE_MASK_INVOKEIDLIST As Short = &HC

End Module
