''' <summary>
''' Shows the program's title and version.
''' </summary>
Public Class AboutBox1

    ''' <summary>
    ''' Caption, product label and version label all come from the assembly's info, so the version
    ''' shown follows the project's assembly version.
    ''' </summary>
    Private Sub AboutBox1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = "About " & My.Application.Info.Title
        LabelProductName.Text = My.Application.Info.Title
        LabelVersion.Text = "Version " & My.Application.Info.Version.ToString
    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub
End Class
