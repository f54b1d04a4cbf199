Imports System.Xml.Linq

''' <summary>
''' The program itself, started as the README says, in a home of its own, and used with the keys,
''' the mouse and the tray icon (in trayer).
''' </summary>
Public Class ProgramTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own folder as HOME, so the program's user.config is written
    ''' there and never shared.
    ''' </summary>
    Private ReadOnly home As String = Ui.NewFolder().FullName
    Private program As Process

    ''' <summary>
    ''' Starts a trayer panel once per run if none exists, giving the tray icon a place at the
    ''' bottom-right, then allows a second for it to appear.
    ''' </summary>
    Shared Sub New()
        If Ui.Xdo("search --class ^trayer$") = "" Then
            Process.Start("trayer", "--edge bottom --align right --widthtype pixel --width 32 --height 32")
            Threading.Thread.Sleep(1000)
        End If
    End Sub

    Private Function Start(Optional args As String = "") As Process
        Dim exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TorriNiaUtilitiesPrtScrn.exe")
        ' The program runs under mono with HOME set to this test's folder. MONO_IOMAP=all lets
        ' Mono ignore case and backslashes in paths.
        Dim psi As New ProcessStartInfo("mono", $"""{exe}"" {args}") With {.UseShellExecute = False}
        psi.EnvironmentVariables("HOME") = home
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Dim started = Process.Start(psi)
        ' Only a start with no arguments waits for a window whose name contains configure. Starts
        ' with arguments are expected to hand off and exit.
        If args = "" Then Assert.True(Shown("configure"))
        Return started
    End Function

    ''' <summary>
    ''' Polls xdotool for a visible window whose name matches the pattern, for up to ms.
    ''' </summary>
    Private Shared Function Shown(name As String, Optional ms As Integer = 15000) As Boolean
        Return Ui.Until(Function() Ui.Xdo($"search --onlyvisible --name ""{name}""") <> "", ms)
    End Function

    Private Shared Sub Press(button As String)
        Assert.True(Shown($"^{button}$"))
        Ui.Xdo($"search --onlyvisible --name ""^{button}$"" mousemove --window %1 10 10 click 1")
    End Sub

    Private Sub CaptureAndDiscard()
        ' Print must open the overlay, and after Escape it must be gone within one second.
        Ui.Xdo("mousemove 640 300 key Print")
        Assert.True(Shown("^ScreenshotOverlay$"))
        Ui.Xdo("key Escape")
        Assert.False(Shown("^ScreenshotOverlay$", 1000))
    End Sub

    ''' <summary>
    ''' Quit from the tray icon's menu, and the message it shows. The menu opens above and to the
    ''' left of the pointer, Quit at its bottom.
    ''' </summary>
    Private Sub Quit()
        Dim corner = Screen.PrimaryScreen.Bounds
        ' A right-click 16 px in from the screen's bottom-right corner lands on the tray icon.
        ' After 1.5 s a left-click 100 px further left and 12 px lower lands on Quit, and the OK
        ' in the quit message must then be pressed.
        Ui.Xdo($"mousemove {corner.Right - 16} {corner.Bottom - 16} click 3 sleep 1.5 mousemove {corner.Right - 116} {corner.Bottom - 28} sleep 0.3 click 1")
        Press("OK")
        Assert.True(program.WaitForExit(10000))
    End Sub

    ''' <summary>Starts the program once, so that it keeps its settings, then sets some.</summary>
    Private Sub Settle(ParamArray settings As String())
        ' The first start writes user.config and quitting stores it. Only then can values be
        ' edited by name, and the restart picks them up.
        If program Is Nothing Then program = Start()
        CaptureAndDiscard()
        Quit()
        Dim config = Directory.GetFiles(home, "user.config", SearchOption.AllDirectories).Single()
        Dim xml = XDocument.Load(config)
        ' Settings come as name/value pairs: ("OpenImage","True","AskBeforeOpen","True") sets two.
        ' An odd count would index past the end.
        For i = 0 To settings.Length - 1 Step 2
            Dim name = settings(i)
            xml.Descendants("setting").Single(Function(s) s.Attribute("name").Value = name).Element("value").Value = settings(i + 1)
        Next
        xml.Save(config)
        program = Start()
    End Sub

    <Fact>
    Public Sub StartsHiddenWithItsHotkeysShowsWelcomeOnceAndQuitsFromTheTray()
        program = Start()
        Assert.True(Shown("^Print Screen$"))
        ' Six rounds of one Print and one ctrl+Print make twelve captures.
        For capture = 1 To 6 ' the icon stays in the tray, at its size, after a dozen captures
            CaptureAndDiscard()
            Ui.Xdo("mousemove 640 300 key ctrl+Print sleep 1")
        Next
        Assert.False(Shown("^bg$", 500)) ' after start, which shows it off the screen for a moment
        Quit()
        ' Some setting must be stored as False after the first run, and the second start then
        ' shows no welcome window.
        Assert.Contains("<value>False</value>", File.ReadAllText(Directory.GetFiles(home, "user.config", SearchOption.AllDirectories).Single()))

        program = Start()
        Assert.False(Shown("^Print Screen$", 4000))
        CaptureAndDiscard()
    End Sub

    <Fact>
    Public Sub ASecondStartPassesItsCommandLineToTheRunningOne()
        Settle()
        Assert.False(Shown("^Print Screen$", 4000))
        ' Each second instance must exit after passing its argument on. /p makes the running
        ' program open the overlay, and /x makes it show the Print Screen window.
        Start("/p").WaitForExit(10000)
        Assert.True(Shown("^ScreenshotOverlay$"))
        Ui.Xdo("key Escape")
        Start("/x").WaitForExit(10000)
        Assert.True(Shown("^Print Screen$"))
    End Sub

    Private Sub CaptureRegion()
        Ui.Xdo("mousemove 640 300 key Print")
        Assert.True(Shown("^ScreenshotOverlay$"))
        Ui.Drag(100, 100, 300, 200)
    End Sub

    Private Shared Function BlackBoardAt() As String
        If Not Shown("\.tmp$") Then Return ""
        Dim place = Ui.Xdo("search --onlyvisible --name ""\.tmp$"" getwindowgeometry --shell").Split({vbLf}, StringSplitOptions.None)
        Process.Start("pkill", "-f BlackBoard.exe").WaitForExit()
        Return place(1) & "," & place(2)
    End Function

    <Fact>
    Public Sub OpenImageShowsTheCaptureInBlackBoardAfterAskingOrDirectly()
        Settle("OpenImage", "True", "AskBeforeOpen", "True")
        CaptureRegion()
        Press("Cancel")
        Assert.False(Shown("\.tmp$", 2000))
        CaptureRegion()
        Press("Open")
        Assert.Equal("X=100,Y=100", BlackBoardAt())

        Start("/x").WaitForExit(10000)
        Assert.True(Shown("^Print Screen$"))
        Dim place = Ui.Xdo("search --onlyvisible --name ""^Print Screen$"" getwindowgeometry --shell").Split({vbLf}, StringSplitOptions.None)
        ' Substring(2) drops the leading X= and Y= to leave the window's top-left corner.
        Dim x = CInt(place(1).Substring(2)), y = CInt(place(2).Substring(2))
        ' Clicks at fixed offsets from that corner. Afterwards a capture must open directly, with
        ' no Open prompt.
        Ui.Xdo($"mousemove {x + 136} {y + 10} click 1 sleep 1 mousemove {x + 40} {y + 196} click 1 sleep 0.5")
        CaptureRegion()
        Assert.Equal("X=100,Y=100", BlackBoardAt())
        Assert.False(Shown("^Open$", 500))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Ends any program instance still running and the program opening captures, so the next
        ' test starts without them.
        If program IsNot Nothing AndAlso Not program.HasExited Then program.Kill()
        Process.Start("pkill", "-f BlackBoard.exe").WaitForExit()
    End Sub
End Class
