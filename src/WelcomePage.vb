Option Explicit On
Option Strict On

Public Class WelcomePage

    ''' <summary>
    ''' Heading and version come from the assembly's metadata at load time, so they follow the
    ''' project settings rather than hard-coded text.
    ''' </summary>
    Private Sub WelcomePage_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        heading.Text = My.Application.Info.Title
        versionlabel.Text = "v " & My.Application.Info.Version.ToString
        ' Version 6.2 build 9200 is Windows 8, so the compatibility link shows only there and on
        ' later releases.
        showCompatIssueLink.Visible = Environment.OSVersion.Version >= New Version(6, 2, 9200, 0)
    End Sub

    Private Sub subHeading_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles subHeading.LinkClicked
        ' Uses the default WelcomeScreen instance from My.Forms, switching it to the tab at index
        ' 1.
        My.Forms.WelcomeScreen.SwitchTab(1)
    End Sub

    Private Sub showCompatIssueLink_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles showCompatIssueLink.LinkClicked
        ShowWin8Issue()
    End Sub

End Class
