''' <summary>
''' Form class for help content; loading it runs no setup of its own.
''' </summary>
Public Class HelpPage

    Private Sub HelpPage_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub
End Class
