''' <summary>
''' On load, fills the window caption, title label and version label from the application's assembly
''' info.
''' </summary>
Public Class AboutForm

    Private Sub AboutForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.Text = "About " & My.Application.Info.Title
        TitleLbl.Text = My.Application.Info.Title
        VersionLbl.Text = "Version " & My.Application.Info.Version.ToString

    End Sub

End Class
