Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the viewer as Sub Main does, beside the Miruzo.exe that the tests run, and answers its
''' dialogs.
''' </summary>
Public MustInherit Class Harness
    Implements IDisposable

    Protected Shared ReadOnly ExeDir As String = Path.GetDirectoryName(GetType(Fom_Miruzo).Assembly.Location)
    Protected Shared ReadOnly IniPath As String = Path.Combine(ExeDir, "Miruzo.ini")
    Protected Shared ReadOnly ItlPath As String = Path.Combine(ExeDir, "Miruzo.itl")
    ''' <summary>A new folder for the test's own files</summary>
    Protected ReadOnly Work As String = Path.Combine(Path.GetTempPath(), "miruzo-" & Guid.NewGuid().ToString("N"))

    Protected Sub New()
        Directory.CreateDirectory(Work)
        File.Delete(IniPath)
        File.Delete(ItlPath)
        If Directory.Exists(Path.Combine(ExeDir, "BookMark")) Then Directory.Delete(Path.Combine(ExeDir, "BookMark"), True)
        main.OpenImage = New ArrayList
        main.PicPoint = 0
    End Sub

    Private Shared ReadOnly Responders As New List(Of Timer)

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each t As Timer In Responders
            t.Dispose()
        Next
        Responders.Clear()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
            f.Dispose()
        Next
        Directory.Delete(Work, True)
    End Sub

    ''' <summary>Writes a PNG picture of the given size, filled with colour (transparent by default)</summary>
    Protected Function Picture(ByVal name As String, Optional ByVal width As Integer = 40, Optional ByVal height As Integer = 30, Optional ByVal colour As Color = Nothing) As String
        Dim file As String = Path.Combine(Work, name)
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        Using bmp As New Bitmap(width, height), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(colour)
            bmp.Save(file, Imaging.ImageFormat.Png)
        End Using
        Return file
    End Function

    Protected Shared Function Ini(ByVal section As String, ByVal key As String) As String
        Return Ctl_Ini.GetIniData(Ctl_Ini.GetIniPath(), section, key, "")
    End Function

    Protected Shared Sub SetIni(ByVal section As String, ByVal key As String, ByVal value As String)
        Ctl_Ini.SetIniData(Ctl_Ini.GetIniPath(), section, key, value)
    End Sub

    ''' <summary>Creates, keeps and shows the main window as Sub Main does, and lets its start-up run</summary>
    Protected Shared Function Start() As Fom_Miruzo
        main.Fom_Miruzo = New Fom_Miruzo
        main.Fom_Miruzo.Show()
        Pump(Function() Not main.Fom_Miruzo.Timer2.Enabled)
        Return main.Fom_Miruzo
    End Function

    ''' <summary>Runs the message loop until the condition holds</summary>
    Protected Shared Sub Pump(ByVal condition As Func(Of Boolean), <Runtime.CompilerServices.CallerLineNumber> Optional ByVal line As Integer = 0)
        Dim limit As Date = Date.Now.AddSeconds(20)
        Do Until condition()
            If Date.Now > limit Then Throw New TimeoutException("waited at line " & line)
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
    End Sub

    ''' <summary>Once a modal window (a form or a message box) opens, hands it to act</summary>
    Protected Shared Sub OnModal(ByVal act As Action(Of Form))
        Dim t As New Timer With {.Interval = 50}
        Responders.Add(t)
        AddHandler t.Tick, Sub()
                               Dim f As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
                               If f IsNot Nothing Then
                                   t.Dispose()
                                   act(f)
                               End If
                           End Sub
        t.Start()
    End Sub

    ''' <summary>Answers the next modal window with result</summary>
    Protected Shared Sub Answer(ByVal result As DialogResult)
        OnModal(Sub(f) f.DialogResult = result)
    End Sub

    ''' <summary>The text of a message box</summary>
    Protected Shared Function Message(ByVal box As Form) As String
        Return CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
    End Function

    ''' <summary>The common dialog (file, colour) that a modal window belongs to</summary>
    Protected Shared Function Owner(ByVal f As Form) As CommonDialog
        Return CType(f.GetType().GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), CommonDialog)
    End Function

    ''' <summary>Types name into the next file dialog and presses its Open or Save button</summary>
    Protected Shared Sub ChooseFile(ByVal name As String)
        OnModal(Sub(f)
                    Dim field As Func(Of String, Object) = Function(n) GetType(FileDialog).GetField(n, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Owner(f))
                    CType(field("fileNameComboBox"), ComboBox).Text = name
                    CType(field("openSaveButton"), Button).PerformClick()
                End Sub)
    End Sub

    ''' <summary>Calls a private member of the main window, as its events do</summary>
    Protected Shared Sub Invoke(ByVal name As String, ParamArray ByVal args() As Object)
        GetType(Fom_Miruzo).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(main.Fom_Miruzo, args)
    End Sub

    ''' <summary>The image that the main window draws</summary>
    Protected Shared Function Shown() As Image
        Return CType(GetType(Fom_Miruzo).GetField("_Image", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(main.Fom_Miruzo), Image)
    End Function

    ''' <summary>Presses a key on the main window as the user does</summary>
    Protected Shared Sub Press(ByVal key As Keys)
        Invoke(If(key = Keys.Escape, "Fom_Miruzo_KeyDown", "Fom_Miruzo_KeyUp"), main.Fom_Miruzo, New KeyEventArgs(key))
    End Sub
End Class
