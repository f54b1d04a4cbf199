Imports System.Windows

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The captures, from the request through GlobalModule as the hotkeys start them.
''' </summary>
Public Class CaptureTests
    Private Shared Function OpenOverlays() As Integer
        Return Application.OpenForms.OfType(Of ScreenshotOverlay).Count(Function(f) f.Visible)
    End Function

    ''' <summary>
    ''' Replaces AppSettings with a fresh PrtScrnSettings before turning auto-save on, so freeze or
    ''' silent settings from an earlier test cannot leak in. It returns the folder so the caller can
    ''' count and load what gets written there.
    ''' </summary>
    Private Shared Function SaveTo(dir As DirectoryInfo) As DirectoryInfo
        Ui.PlainSettings()
        AppSettings.AutoSave = True
        AppSettings.AutoSaveDirectory = dir
        AppSettings.AutoSaveFormat = Imaging.ImageFormat.Png
        Return dir
    End Function

    ''' <summary>
    ''' Runs the same drag once with FreezeScreen on and once off; both paths must give identical
    ''' pixels.
    ''' </summary>
    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub RegionCaptureSavesAndCopiesTheDraggedPixels(freeze As Boolean)
        Dim dir = SaveTo(Ui.NewFolder())
        AppSettings.FreezeScreen = freeze
        Dim pic = Ui.ShowPicture(New Rectangle(0, 0, 400, 300))
        Try
            ' Clearing the clipboard first makes Ui.Copied below prove that this capture put an
            ' image there.
            Ui.Run(Sub() Clipboard.Clear())
            Ui.Run(Sub() PrintRequest(False))
            Assert.True(Ui.Until(Function() OpenOverlays() = 1))
            Ui.Drag(100, 100, 300, 200)
            Assert.True(Ui.Until(Function() dir.GetFiles().Length = 1))

            ' Dragging from (100,100) to (300,200) must save a 201×101 region, so both end pixels
            ' are included. The window sits at (0,0) with seed 0, so cropping the same pattern
            ' gives what the screen showed there.
            Dim expected = Ui.Pattern(400, 300, 0).Clone(New Rectangle(100, 100, 201, 101), Imaging.PixelFormat.Format24bppRgb)
            Assert.True(Ui.SamePixels(expected, Ui.LoadImage(dir.GetFiles()(0).FullName)))
            Assert.True(Ui.Copied())
            ' By the time the file exists the capture must have finished, leaving IsPrinting
            ' false.
            Assert.False(IsPrinting)
        Finally
            Ui.Close(pic)
        End Try
    End Sub

    <Fact>
    Public Sub EscapeDiscardsTheCaptureAndANewRequestReplacesAnOpenOne()
        Dim dir = SaveTo(Ui.NewFolder())
        Ui.Run(Sub() PrintRequest(False))
        Assert.True(Ui.Until(Function() OpenOverlays() = 1))
        ' A second request while an overlay is open must still leave exactly one overlay, with the
        ' capture still in progress.
        Ui.Run(Sub() PrintRequest(False))
        Assert.True(Ui.Until(Function() OpenOverlays() = 1))
        Assert.True(IsPrinting)

        ' Escape goes through xdotool as a real key press. Afterwards no overlay may remain,
        ' IsPrinting must be false and nothing may be saved.
        Ui.Xdo("mousemove 200 200 sleep 0.2 key Escape")
        Assert.True(Ui.Until(Function() OpenOverlays() = 0))
        Assert.False(IsPrinting)
        Assert.Empty(dir.GetFiles())
    End Sub

    <Fact>
    Public Sub WindowCaptureTakesTheWindowUnderThePointer()
        Dim dir = SaveTo(Ui.NewFolder())
        ' The pointer at (350,260) lies inside this 200×150 window at (300,200), which spans x
        ' 300–500 and y 200–350. The seed-3 picture is therefore what must be saved.
        Dim pic = Ui.ShowPicture(New Rectangle(300, 200, 200, 150), 3)
        Try
            Ui.Xdo("mousemove 350 260")
            Ui.Run(Sub() Clipboard.Clear())
            ' No Until here: the file and clipboard image are expected to exist as soon as
            ' PrintRequest(True) returns, and Single also demands exactly one file.
            Ui.Run(Sub() PrintRequest(True))
            Assert.True(Ui.Copied())
            Assert.True(Ui.SamePixels(Ui.Pattern(200, 150, 3), Ui.LoadImage(dir.GetFiles().Single().FullName)))
        Finally
            Ui.Close(pic)
        End Try
    End Sub

    <Fact>
    Public Sub SilentCaptureSavesTheWholeDesktopAtOnce()
        Dim dir = SaveTo(Ui.NewFolder())
        ' With SilentMode on, PrintRequest is expected to save at once, with no overlay, so
        ' nothing is polled.
        AppSettings.SilentMode = True
        Dim pic = Ui.ShowPicture(New Rectangle(0, 0, 400, 300), 5)
        Try
            Ui.Run(Sub() PrintRequest(False))
            Assert.Equal(0, OpenOverlays())
            Dim saved = Ui.LoadImage(dir.GetFiles().Single().FullName)
            ' The saved image must span the whole virtual screen; only its top-left 400×300, where
            ' the seed-5 window sits, is compared pixel by pixel.
            Assert.Equal(Helpers.GetVirtualScreenBounds().Size, saved.Size)
            Assert.True(Ui.SamePixels(Ui.Pattern(400, 300, 5), saved.Clone(New Rectangle(0, 0, 400, 300), saved.PixelFormat)))
        Finally
            Ui.Close(pic)
        End Try
    End Sub

    <Fact>
    Public Sub WindowRectangleRunsFromLeftTopToRightBottom()
        ' RECT holds edges, so converting it to a Rectangle must give width 110−10 = 100 and
        ' height 70−20 = 50.
        Dim r As Rectangle = New API.RECT With {.left = 10, .top = 20, .right = 110, .bottom = 70}
        Assert.Equal(New Rectangle(10, 20, 100, 50), r)
    End Sub
End Class
