' Stand-in for the Windows Script Host's COM object "WScript.Shell", compiled into Miruzo so that
' CreateObject("WScript.shell") in Ctl_ShortCutFile.GetSPath finds it by its ProgId. Only what
' GetSPath calls: CreateShortcut(path).TargetPath, read from the .lnk file itself (the local base
' path and common path suffix of its LinkInfo).
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text

<ProgId("WScript.Shell")>
Public Class WScriptShell
    Public Function CreateShortcut(ByVal PathLink As String) As WshShortcut
        Return New WshShortcut(PathLink)
    End Function
End Class

Public Class WshShortcut
    Public ReadOnly TargetPath As String = ""

    Public Sub New(ByVal PathLink As String)
        Dim data() As Byte = File.ReadAllBytes(PathLink)
        Dim flags As Integer = BitConverter.ToInt32(data, &H14)
        Dim pos As Integer = &H4C                       'ShellLinkHeader の後
        If (flags And &H1) <> 0 Then                    'HasLinkTargetIDList
            pos += 2 + BitConverter.ToUInt16(data, pos)
        End If
        If (flags And &H2) <> 0 AndAlso (BitConverter.ToInt32(data, pos + 8) And &H1) <> 0 Then
            'HasLinkInfo, VolumeIDAndLocalBasePath
            TargetPath = AnsiString(data, pos + BitConverter.ToInt32(data, pos + 16)) &
                         AnsiString(data, pos + BitConverter.ToInt32(data, pos + 24))
        End If
    End Sub

    Private Shared Function AnsiString(ByVal data() As Byte, ByVal start As Integer) As String
        Dim last As Integer = Array.IndexOf(data, CByte(0), start)
        Return Encoding.Default.GetString(data, start, last - start)
    End Function
End Class
