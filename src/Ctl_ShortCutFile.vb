' Resolves a shortcut's target through the late-bound WScript.Shell COM object. CreateShortcut
' opens the existing shortcut without saving it, so TargetPath reads the stored target.
Option Explicit On
Option Infer Off
''' <summary>
''' ショートカットファイル操作クラス
''' </summary>
Module Ctl_ShortCutFile
    ''' <summary>
    ''' ショートカットファイルのリンク先を取得する
    ''' </summary>
    ''' <param name="ShortCutFile">Linkを取得したいファイル</param>
    Public Function GetSPath(ByRef ShortCutFile As String) As String
        Dim objWsh As Object = CreateObject("WScript.shell")
        Dim objLink As Object = objWsh.CreateShortcut(ShortCutFile)
        Return objLink.TargetPath
    End Function

End Module
