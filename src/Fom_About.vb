''' <summary>
''' Loads the about box's name label and shows this assembly's version after the word Version.
''' </summary>
Public Class Fom_About

    Private Sub Fom_About_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        NameLabel.Text = "みる蔵"
        VersionLabel.Text = "Version " & GetType(Fom_About).Assembly.GetName().Version.ToString()
    End Sub

End Class
