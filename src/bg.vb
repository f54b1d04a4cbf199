Imports System.Windows

''' <summary>
''' The main form. It stays hidden: it holds the tray icon and the Print Screen hotkeys, and
''' lives until Quit.
''' </summary>
Public Class bg
    Private Const WM_HOTKEY As Integer = &H312
    Private Const MOD_CONTROL As Integer = &H2
    Private Const VK_SNAPSHOT As Integer = &H2C
    Private Const HOTKEY_PRINT As Integer = 1
    Private Const HOTKEY_CONTROL_PRINT As Integer = 2
    Private messageUp As Boolean

    ''' <summary>
    ''' The first request to show the form starts the program instead, and the form stays hidden.
    ''' The hotkeys are registered here, on a handle made before anything can recreate it.
    ''' </summary>
    Protected Overrides Sub SetVisibleCore(value As Boolean)
        If value AndAlso Not IsHandleCreated Then
            CreateHandle()
            AddHandler Application.ApplicationExit, AddressOf Application_ApplicationExit
            trayIcon.Icon = My.Resources.appIcon
            trayIcon.Text = My.Application.Info.Title
            trayIcon.Visible = True
            If API.RegisterHotKey(Handle, HOTKEY_PRINT, 0, VK_SNAPSHOT) Then
                API.RegisterHotKey(Handle, HOTKEY_CONTROL_PRINT, MOD_CONTROL, VK_SNAPSHOT)
                ShowMessage(My.Resources.msg_clickToConfigure)
            Else
                ShowMessage(My.Resources.msg_hotkeyClash)
            End If
            If My.Settings.ShowHelpOnStart Then
                My.Settings.ShowHelpOnStart = False
                ShowHelp()
            End If
            ' Mono runs no timers until the main form has been shown once, so it is shown off the
            ' screen and at once hidden again.
            MyBase.SetVisibleCore(True)
        End If
        MyBase.SetVisibleCore(False)
    End Sub

    ''' <summary>
    ''' The modifiers come with the message itself, in the low word of LParam.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)
        If m.Msg = WM_HOTKEY Then PrintRequest((m.LParam.ToInt32 And MOD_CONTROL) <> 0)
        MyBase.WndProc(m)
    End Sub

    Private Sub ShowMessage(text As String)
        messageUp = True
        trayIcon.ShowBalloonTip(10000, My.Application.Info.Title, text, ToolTipIcon.Info)
    End Sub

    ''' <summary>
    ''' Hiding the icon takes its message down with it. Only while a message may be up: each
    ''' re-dock can leave the icon a pixel wide in some trays.
    ''' </summary>
    Public Sub ClearMessage()
        If Not messageUp Then Return
        messageUp = False
        trayIcon.Visible = False
        trayIcon.Visible = True
    End Sub

    Private Sub trayIcon_MouseClick(sender As Object, e As MouseEventArgs) Handles trayIcon.MouseClick
        If e.Button = MouseButtons.Left Then ShowHelp()
    End Sub

    Private Sub trayIcon_BalloonTipClicked(sender As Object, e As EventArgs) Handles trayIcon.BalloonTipClicked, showHelpMenuItem.Click
        ShowHelp()
    End Sub

    Private Sub quitMenuItem_Click(sender As Object, e As EventArgs) Handles quitMenuItem.Click
        Quit()
    End Sub

    Private Sub bg_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        API.UnregisterHotKey(Handle, HOTKEY_PRINT)
        API.UnregisterHotKey(Handle, HOTKEY_CONTROL_PRINT)
    End Sub

    ''' <summary>
    ''' The icon goes while the display is still there: Mono closes no main form on exit.
    ''' </summary>
    Private Sub Application_ApplicationExit(sender As Object, e As EventArgs)
        trayIcon.Dispose()
    End Sub
End Class
