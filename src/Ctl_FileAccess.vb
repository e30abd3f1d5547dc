' Wraps System.IO.Path helpers, checks whether files and folders exist, lists files recursively
' and copies one file with result codes. ChkFile first asks ChkDir about the file's folder and
' only then calls File.Exists. FileCopy uses ChkFile to pick the case and passes the actual write
' to FileCopy2, which creates the destination folder before copying. Most parameters are ByRef,
' but none of these functions assigns to them, so the caller's variables stay unchanged.
Option Strict On
Option Explicit On
Option Infer Off
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.IO
''' <summary>
''' 基本操作は"System.IO.File","System.IO.Directory"を使ってください
''' </summary>
Module Ctl_FileAccess

    ''' <summary>
    ''' ディレクトリまたはファイルの存在を調べる。(API)
    ''' </summary>
    ''' <param name="pszPath">調査対象パス[in]</param>
    ''' <returns>
    ''' 該当なし:0,
    ''' 該当あり:16
    ''' </returns>
    Declare Function PathIsDirectory Lib "SHLWAPI.DLL" Alias "PathIsDirectoryA" (ByVal pszPath As String) As Integer


    ''' <summary>
    ''' ファイル名取得
    ''' </summary>
    ''' <param name="strFileName">取得するファイル名</param>
    ''' <returns>取得したファイル名(拡張子付)</returns>
    Public Function GetFileName(ByRef strFileName As String) As String
        GetFileName = System.IO.Path.GetFileName(strFileName)
    End Function
    ''' <summary>
    ''' ファイル名取得(拡張子無)
    ''' </summary>
    ''' <param name="strFileName">取得するファイル名</param>
    ''' <returns>取得したファイル名(拡張子無)</returns>
    Public Function GetFileName2(ByRef strFileName As String) As String
        GetFileName2 = System.IO.Path.GetFileNameWithoutExtension(strFileName)
    End Function
    ''' <summary>
    ''' 拡張子取得
    ''' </summary>
    ''' <param name="strFileName">取得するファイル</param>
    ''' <returns>拡張子</returns>
    Public Function GetExtension(ByRef strFileName As String) As String
        GetExtension = System.IO.Path.GetExtension(strFileName)
    End Function
    Public Function ChangeExtension(ByRef strFileName As String, ByRef strExtensionName As String) As String
        ' Replaces whatever follows the last dot of the file name, so "a\b.exe" with "ini" gives
        ' "a\b.ini", which is how GetIniPath derives its path.
        ChangeExtension = System.IO.Path.ChangeExtension(strFileName, strExtensionName)
    End Function

    ''' <summary>
    ''' ディレクトリ名取得
    ''' </summary>
    ''' <returns>取得したディレクトリ名</returns>
    Public Function GetDir(ByRef strFileName As String) As String
        ' GetDirectoryName gives Nothing for a root such as "C:\" and an empty string for a bare
        ' name with no folder part.
        GetDir = System.IO.Path.GetDirectoryName(strFileName)
    End Function
    ''' <summary>
    ''' ルートディレクトリ取得
    ''' </summary>
    ''' <param name="strFileName">取得するファイル</param>
    ''' <returns>ルートディレクトリ</returns>
    Public Function GetRootDir(ByRef strFileName As String) As String
        GetRootDir = System.IO.Path.GetPathRoot(strFileName)
    End Function
    ''' <summary>
    ''' パス結合
    ''' </summary>
    ''' <param name="strPathName1">パス１</param>
    ''' <param name="strPathName2">パス２</param>
    ''' <returns>結合後のパス</returns>
    Public Function CombinationPath(ByRef strPathName1 As String, ByRef strPathName2 As String) As String
        CombinationPath = System.IO.Path.Combine(strPathName1, strPathName2)
    End Function

    ''' <summary>
    ''' ファイルの存在を調べる
    ''' </summary>
    ''' <param name="strFileName">調査対象のファイル</param>
    ''' <returns>存在する場合はTrue</returns>
    Public Function ChkFile(ByRef strFileName As String) As Boolean
        ' The folder is checked before File.Exists. When ChkDir reports no folder, the result is
        ' False without looking at the file, and any exception from File.Exists also becomes
        ' False.
        If ChkDir(GetDir(strFileName)) = True Then
            Try
                ChkFile = System.IO.File.Exists(strFileName)
            Catch
                ChkFile = False
            End Try
        Else
            ChkFile = False
        End If
    End Function

    ''' <summary>
    ''' ディレクトリの存在を調べる
    ''' </summary>
    ''' <param name="strDirName">調査対象のディレクトリ</param>
    ''' <returns>存在する場合はTrue</returns>
    Public Function ChkDir(ByRef strDirName As String) As Boolean
        Try
            ' Dir returns the first matching name. The Directory and Hidden flags add folders and
            ' hidden entries to the plain files it matches, so an empty result means nothing
            ' exists at that path. Errors such as a malformed path are caught and reported as
            ' False.
            If Dir(strDirName, FileAttribute.Directory Or FileAttribute.Hidden) = "" Then
                Return False
            End If
            ChkDir = True
        Catch
            ChkDir = False
        End Try
    End Function

    ''' <summary>
    ''' 指定したキーワードに一致するファイルをディレクトリの中から検索する
    ''' </summary>
    ''' <param name="searchFolder">对象文件夹</param>
    ''' <param name="searchPattern">文件过滤条件</param>
    ''' <returns>返回指定文件夹中所有的符合条件的文件</returns>
    Public Function GetAllFiles(ByVal searchFolder As String, ByVal searchPattern As String) As ArrayList
        Dim folders As String()
        Dim folder As String
        Dim files As New ArrayList
        ' This folder's files come first, then each subfolder's results are appended depth first.
        ' Exceptions from GetFiles or GetDirectories, such as a folder that cannot be read, reach
        ' the caller.
        files.AddRange(Directory.GetFiles(searchFolder, searchPattern))
        folders = Directory.GetDirectories(searchFolder)
        For Each folder In folders
            ' A subfolder whose full path ends in a half-width or full-width space is skipped,
            ' together with everything below it.
            If Right(folder, 1) <> "　" And Right(folder, 1) <> " " Then
                files.AddRange(GetAllFiles(folder, searchPattern).ToArray())
            End If
        Next
        Return files
    End Function
    '指定されたファイルをファイルにコピーする
    Public Function FileCopy(ByVal File1 As String, ByVal File2 As String, ByVal SpFlg As Boolean) As Integer
        'FileCopy=0    正常終了
        'FileCopy=2    ファイルが存在しない
        'FileCopy=3    コピー先のファイルが存在する

        'SpFlg=にトゥルーを入れると上書きする

        If File1 = File2 Then
            'まず同じファイル(相対パスであっても同じ)なら即終了
            Return 0
        End If

        ' The equality test above compares the strings exactly, so two different spellings of one
        ' path reach this point. A missing source gives 2. A missing destination, or an existing
        ' one with SpFlg True, leads to a copy. An existing destination with SpFlg False gives 3.
        If ChkFile(File1) = True Then
            If Not (ChkFile(File2)) Then
                Return FileCopy2(File1, File2)
            End If
            If SpFlg = True Then
                Return FileCopy2(File1, File2)     '上書きか、ファイル無しだから書き込む
            End If

            'コピー先にファイルがある時,上書き不許可
            Return 3
        End If

        'コピー元にファイルがない
        Return 2
    End Function

    Private Function FileCopy2(ByVal File1 As String, ByVal File2 As String) As Integer
        '指定されたファイル1をファイル2にコピーする。
        '※このプロシージャには,ファイル存在チェックは含まれていない
        If Not (ChkDir(GetDir(File2))) Then
            Directory.CreateDirectory(GetDir(File2))
        End If
        ' Overwrite is passed as True because FileCopy has already decided whether replacing is
        ' allowed. Exceptions from Copy or CreateDirectory reach the caller, so 0 is the only code
        ' returned.
        System.IO.File.Copy(File1, File2, True)
        Return 0

    End Function
End Module
