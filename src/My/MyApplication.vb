' Hooks the application's lifecycle events. Startup makes the process DPI-aware when the OS major
' version is 6 or later, then loads settings. A second launch is routed to Command, and shutdown
' saves settings.
Option Strict On
Option Explicit On

Namespace My

    Partial Friend Class MyApplication
        Public Declare Function SetProcessDPIAware Lib "user32.dll" () As Boolean

        Public Sub MyApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            If Environment.OSVersion.Version.Major >= 6 Then SetProcessDPIAware()
            AppSettings.Load()
        End Sub

        Public Sub Command(sender As Object, e As ApplicationServices.StartupNextInstanceEventArgs) Handles Me.StartupNextInstance
            ' CommandLine.Contains matches whole arguments, so only an argument exactly equal to
            ' /p, /P, -p or -P prints. Anything else, including no arguments, shows help.
            If (e.CommandLine.Contains("/p") Or e.CommandLine.Contains("/P") Or e.CommandLine.Contains("-p") Or e.CommandLine.Contains("-P")) Then
                PrintRequest(False)
            Else
                ShowHelp()
            End If
        End Sub

        Public Sub shut(sender As Object, e As EventArgs) Handles Me.Shutdown
            AppSettings.Save()
        End Sub
    End Class
End Namespace
