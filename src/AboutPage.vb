Public Class AboutPage
    ''' <summary>
    ''' Labels come from assembly attributes, so designer text is replaced at load.
    ''' </summary>
    Private Sub AboutPage_Load(sender As Object, e As EventArgs) Handles Me.Load
        productnamestr.Text = My.Application.Info.Title
        versionstr.Text = My.Application.Info.Version.ToString
        copyrightstr.Text = My.Application.Info.Copyright
    End Sub
End Class
