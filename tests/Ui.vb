Imports System.Threading

''' <summary>
''' Test helpers: one UI thread with a message loop, as the program has, plus the user's hands
''' (xdotool) and a known picture on the screen.
''' </summary>
Public Class Ui
    Private Shared ReadOnly host As Control = StartHost()

    Private Shared Function StartHost() As Control
        Dim made As Control = Nothing
        Dim ready As New ManualResetEvent(False)
        Dim t As New Thread(Sub()
                                made = New Control()
                                made.CreateControl()
                                ready.Set()
                                Application.Run()
                            End Sub) With {.IsBackground = True}
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        ready.WaitOne()
        Return made
    End Function

    ''' <summary>Runs the action on the UI thread and waits for it.</summary>
    Public Shared Sub Run(action As Action)
        host.Invoke(action)
    End Sub

    ''' <summary>Starts the action on the UI thread without waiting, for modal dialogs.</summary>
    Public Shared Sub Post(action As Action)
        host.BeginInvoke(action)
    End Sub

    ''' <summary>Lets the UI thread work until the condition, checked there, holds.</summary>
    Public Shared Function Until(condition As Func(Of Boolean), Optional ms As Integer = 8000) As Boolean
        Dim watch = Stopwatch.StartNew()
        Do
            Dim ok As Boolean
            Run(Sub() ok = condition())
            If ok Then Return True
            Thread.Sleep(50)
        Loop While watch.ElapsedMilliseconds < ms
        Return False
    End Function

    ''' <summary>
    ''' Whether the clipboard holds an image. Mono hands its own process no image back from the
    ''' clipboard, so only its presence can be seen here.
    ''' </summary>
    Public Shared Function Copied() As Boolean
        Dim holds As Boolean
        Run(Sub() holds = Clipboard.ContainsImage())
        Return holds
    End Function

    Public Shared Function Xdo(args As String) As String
        Using p = Process.Start(New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim output = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return output.Trim()
        End Using
    End Function

    Public Shared Sub Drag(x1 As Integer, y1 As Integer, x2 As Integer, y2 As Integer)
        Xdo($"mousemove {x1} {y1} sleep 0.3 mousedown 1 sleep 0.2 mousemove {(x1 + x2) \ 2} {(y1 + y2) \ 2} sleep 0.2 mousemove {x2} {y2} sleep 0.2 mouseup 1")
    End Sub

    ''' <summary>A picture in which every pixel differs from its neighbours.</summary>
    Public Shared Function Pattern(w As Integer, h As Integer, seed As Integer) As Bitmap
        Dim bmp As New Bitmap(w, h, Imaging.PixelFormat.Format24bppRgb)
        For y = 0 To h - 1
            For x = 0 To w - 1
                bmp.SetPixel(x, y, Color.FromArgb((x * 7 + seed) Mod 256, (y * 5) Mod 256, (x + y * 3 + seed * 11) Mod 256))
            Next
        Next
        Return bmp
    End Function

    ''' <summary>Shows the picture at the rectangle, in a plain window of the test's own.</summary>
    Public Shared Function ShowPicture(rect As Rectangle, Optional seed As Integer = 0) As Form
        Dim f As Form = Nothing
        Run(Sub()
                f = New Form With {.FormBorderStyle = FormBorderStyle.None, .StartPosition = FormStartPosition.Manual,
                    .ShowInTaskbar = False, .BackgroundImage = Pattern(rect.Width, rect.Height, seed), .Bounds = rect}
                f.Show()
                f.Bounds = rect
            End Sub)
        Thread.Sleep(500)
        Return f
    End Function

    Public Shared Sub Close(f As Form)
        Run(Sub() f.Close())
    End Sub

    ''' <summary>True when both images hold the same pixels.</summary>
    Public Shared Function SamePixels(a As Bitmap, b As Bitmap) As Boolean
        If a.Size <> b.Size Then Return False
        For y = 0 To a.Height - 1
            For x = 0 To a.Width - 1
                If a.GetPixel(x, y).ToArgb() <> b.GetPixel(x, y).ToArgb() Then Return False
            Next
        Next
        Return True
    End Function

    Public Shared Function NewFolder() As DirectoryInfo
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "prtscrn-" & Guid.NewGuid().ToString("N")))
    End Function

    ''' <summary>
    ''' The settings a capture test starts from: no freeze, no saving, no opening, not silent.
    ''' </summary>
    Public Shared Sub PlainSettings()
        AppSettings = New PrtScrnSettings()
    End Sub

    ''' <summary>Loads a saved image without keeping its file open.</summary>
    Public Shared Function LoadImage(file As String) As Bitmap
        Using s = IO.File.OpenRead(file), img = Image.FromStream(s)
            Return New Bitmap(img)
        End Using
    End Function
End Class
