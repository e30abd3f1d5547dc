Option Explicit On
Option Infer Off
Imports System.Drawing
Imports System.Windows.Forms
''' <summary>
''' ウィンドウポジションを保存,取得するモジュール
''' </summary>
Module Ctl_WinPos
    ''' <summary>
    ''' IniFileよりウィンドウポジションを取得し,セットする
    ''' </summary>
    ''' <param name="GetForm">対象のフォーム</param>
    Public Sub LoadWinPos(ByRef GetForm As System.Windows.Forms.Form)
        ' Each key falls back to the form's current value, so a missing INI leaves the form as it
        ' is. Size and location are set before WindowState, so the normal bounds are in place
        ' first. A non-numeric entry makes CInt throw.
        With GetForm
            .Size = New Size(
                CInt(GetIniData(GetIniPath(), "WinPos", "Width", CStr(.Width))),
                CInt(GetIniData(GetIniPath(), "WinPos", "Height", CStr(.Height)))
            )
            .Location = New Point(
                CInt(GetIniData(GetIniPath(), "WinPos", "Left", CStr(.Left))),
                CInt(GetIniData(GetIniPath(), "WinPos", "Top", CStr(.Top)))
            )
            .WindowState = CType(CInt(
                GetIniData(GetIniPath(), "WinPos", "WindowsState", .WindowState)
            ),
                FormWindowState
            )
            .FormBorderStyle = CType(CInt(
                GetIniData(GetIniPath(), "WinPos", "FormBorderStyle", .FormBorderStyle)
            ),
                FormBorderStyle
            )
        End With
    End Sub

    ''' <summary>
    ''' IniFileにウィンドウポジションを保存する
    ''' </summary>
    ''' <param name="GetForm">対象のフォーム</param>
    Public Sub SaveWinPos(ByRef GetForm As System.Windows.Forms.Form)
        ' State and border are saved first. The form is then forced to Normal and Sizable, so the
        ' stored bounds are the normal ones, not maximised ones. This changes the form itself, so
        ' it suits closing time.
        With GetForm
            ' The enum is written as its number, for example "2" for Maximized; the key name
            ' "WindowsState" must match LoadWinPos. Minimized is saved as Normal, so the next start
            ' does not open minimised.
            SetIniData(GetIniPath(), "WinPos", "WindowsState", If(.WindowState = FormWindowState.Minimized, FormWindowState.Normal, .WindowState))
            SetIniData(GetIniPath(), "WinPos", "FormBorderStyle", .FormBorderStyle)
            .WindowState = FormWindowState.Normal
            .FormBorderStyle = FormBorderStyle.Sizable

            SetIniData(GetIniPath(), "WinPos", "Width", CStr(.Width))
            SetIniData(GetIniPath(), "WinPos", "Height", CStr(.Height))
            SetIniData(GetIniPath(), "WinPos", "Left", CStr(.Left))
            SetIniData(GetIniPath(), "WinPos", "Top", CStr(.Top))
        End With
    End Sub

End Module
