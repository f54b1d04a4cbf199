''' <summary>
''' The window that holds the welcome, help, settings and about pages as tabs, in that order.
''' </summary>
Public Class WelcomeScreen

    Private Sub WelcomeScreen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Text = My.Application.Info.Title
        Icon = My.Resources.appIcon
    End Sub

    Public Sub SwitchTab(index As Integer)
        TabControl1.SelectedIndex = index
    End Sub
End Class
