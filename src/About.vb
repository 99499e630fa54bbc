''' <summary>
''' Shows the application's title and version from its assembly info when the form loads, and closes
''' when OK is clicked.
''' </summary>
Public Class About
    Private Sub About_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LabelTitle.Text = My.Application.Info.Title
        LabelVersion.Text = "Version " & My.Application.Info.Version.ToString()
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Me.Close()
    End Sub
End Class
