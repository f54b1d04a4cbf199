Imports System.Runtime.InteropServices
Imports System.Windows

''' <summary>
''' Holds the state of the single capture in progress. IsPrinting stays True from PrintStart until
''' PrintEnd runs.
''' </summary>
Module GlobalModule
    Public Property IsPrinting As Boolean
    Public Property CallingWindowFromPoint As Boolean
    Public Property AppSettings As New PrtScrnSettings
    Public cu As API.CURSORINFO
    Public cp As Point
    Public forgroundRect As New Rectangle
    Private resultImage As Image, resultRect As Rectangle
    ''' <summary>
    ''' Request a print
    ''' </summary>
    Public Sub PrintRequest(isControlPressed As Boolean)
        ' A new request discards any unfinished capture first. The pause gives closed overlays
        ' time to leave the screen before the next grab.
        If IsPrinting Then
            PrintEnd(True) 'Discard existing screenshot
            System.Threading.Thread.Sleep(200)
        End If

        If AskBeforeOpen.Visible Then
            AskBeforeOpen.Close()
            System.Threading.Thread.Sleep(600) 'Make sure it really closes
        End If
        bg.ClearMessage() 'Remove existing message from background icon

        PrintStart(isControlPressed)
    End Sub

    ''' <summary>
    ''' Highlight specified screen
    ''' </summary>
    ''' <param name="rect">The screen location</param>
    Private Sub HighlightScreen(rect As Rectangle)
        ' Reversible fills invert the colors, so the second identical call restores the screen.
        ' The two calls must stay paired.
        ControlPaint.FillReversibleRectangle(rect, Color.Black) 'Black out the screen
        Threading.Thread.Sleep(50) 'Light the screen up
        ControlPaint.FillReversibleRectangle(rect, Color.Black) 'Black out (original color)
        ' A zero window handle invalidates and repaints every window, clearing any leftover
        ' inversion.
        API.InvalidateRect(IntPtr.Zero, IntPtr.Zero, True) 'Repaint the screen
        API.UpdateWindow(IntPtr.Zero)
    End Sub
    Private Sub PrintStart(isControlPressed As Boolean)
        IsPrinting = True

        ' Control-pressed captures the window under the cursor, not the foreground window. The
        ' rectangle set in GetCursorAndWnd is overwritten below.
        If isControlPressed Then
            SelectionOverlay.Hide() 'Hide selection box (only in screenshot mode)
            GetCursorAndWnd() 'Obtain necessary info for taking screenshot of foreground window
            Dim wi As New API.WINDOWINFO
            CallingWindowFromPoint = True 'Since the cursor is transparent and always allow clicking
            API.GetWindowInfo(API.WindowFromPoint(cp), wi)
            CallingWindowFromPoint = False
            forgroundRect = wi.rcWindow 'Get window size
            ' The grab happens before the highlight or flash, so neither appears in the image.
            PrintOutput(Helpers.GrabScreen(forgroundRect), forgroundRect) 'And set the output to the foreground screenshot

            If AppSettings.SilentMode Then
                HighlightScreen(forgroundRect)
            Else
                SelectionOverlay.FlashOnce()
                SelectionOverlay.Bounds = forgroundRect
            End If
            PrintEnd()
            Exit Sub
        End If
        ScreenshotOverlay.Reset()
        Dim captureBounds = Helpers.GetVirtualScreenBounds()

        If AppSettings.SilentMode Then
            PrintOutput(Helpers.GrabScreen(captureBounds), captureBounds)
            ' Grab first: highlighting earlier would capture the inverted screen.
            HighlightScreen(captureBounds)
            PrintEnd()
            Exit Sub
        End If

        ' Freeze grabs the screen now and shows it behind the overlay, so the user selects on a
        ' still image. Otherwise the overlay is transparent over the live screen.
        If AppSettings.FreezeScreen Then
            GetCursorAndWnd()
            Dim bmp = Helpers.GrabScreen(captureBounds)
            ScreenshotOverlay.SetTransparent(False)
            ScreenshotOverlay.BackgroundImage = bmp
        Else
            ScreenshotOverlay.SetTransparent(True)
            ScreenshotOverlay.BackgroundImage = Nothing
        End If

        ' The capture stays open here; it finishes only when PrintEnd is called.
        ScreenshotOverlay.Show()
    End Sub

    ''' <summary>
    ''' Only stores the result; nothing reaches the clipboard or disk until PrintEnd.
    ''' </summary>
    Public Sub PrintOutput(img As Image, rect As Rectangle)
        resultImage = img
        resultRect = rect
    End Sub

    Public Sub PrintEnd(Optional discard As Boolean = False)
        ScreenshotOverlay.Close() 'Make sure the screenshot overlay is closed

        ' In a single-line If, both statements after Then run when discarding. Otherwise the
        ' selection box stays until its flash timer closes it.
        If discard Then resultImage = Nothing : SelectionOverlay.Close() Else SelectionOverlay.CloseAfterwards() 'Reset image if discarding, else close the selection box

        If resultImage IsNot Nothing Then
            ' Any failure from here on ends the chain with a message. The reset at the end still runs.
            Try
                Clipboard.SetImage(resultImage) 'Set image to clipboard

                If AppSettings.AutoSave Then
                    If AppSettings.AutoSavePrompt Then
                        Dim dia As New SaveFileDialog
                        dia.Filter = "JPG|*.jpg|PNG|*.png|GIF|*.gif|BMP|*.bmp|All files|*.*"
                        If dia.ShowDialog(bg) = DialogResult.OK Then
                            Try
                                ' FilterIndex is 1-based; each image entry passes its own format.
                                Select Case dia.FilterIndex
                                    Case 1
                                        resultImage.Save(dia.FileName, Imaging.ImageFormat.Jpeg)
                                    Case 2
                                        resultImage.Save(dia.FileName, Imaging.ImageFormat.Png)
                                    Case 3
                                        resultImage.Save(dia.FileName, Imaging.ImageFormat.Gif)
                                    Case 4
                                        resultImage.Save(dia.FileName, Imaging.ImageFormat.Bmp)
                                    Case Else
                                        resultImage.Save(dia.FileName)
                                End Select
                            Catch ex As Exception
                                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                            End Try
                        End If
                    Else
                        ' Auto-save is skipped when the folder is unset or missing.
                        If Not AppSettings.AutoSaveDirectory Is Nothing AndAlso AppSettings.AutoSaveDirectory.Exists Then
                            If AppSettings.AutoSaveFormat Is Nothing Then AppSettings.AutoSaveFormat = Imaging.ImageFormat.Jpeg
                            Dim ext = AppSettings.AutoSaveFormat.ToString.ToLower
                            ' ImageFormat.Jpeg names itself "Jpeg", so it maps to "jpg". Other
                            ' formats keep their lowercase name, such as "png".
                            If ext = Imaging.ImageFormat.Jpeg.ToString.ToLower Then ext = "jpg"
                            ' The name has 16 digits down to hundredths of a second. Two saves
                            ' within one hundredth would use the same path.
                            resultImage.Save(IO.Path.Combine(AppSettings.AutoSaveDirectory.FullName, Now.ToString("yyyyMMddHHmmssff") & "." & ext), AppSettings.AutoSaveFormat)
                        End If
                    End If
                End If

                If AppSettings.OpenImage Then
                    If AppSettings.AskBeforeOpen Then 'Opens a dialog asking if it wants to view it
                        AskBeforeOpen.bmp = resultImage
                        AskBeforeOpen.rect = resultRect
                        AskBeforeOpen.Show()
                    Else 'Directly open image in BlackBoard
                        Try
                            Dim fnm = My.Computer.FileSystem.GetTempFileName
                            resultImage.Save(fnm)
                            ' The temp path is quoted for spaces. A capture at (100, 50) passes
                            ' /loc:100:50.
                            Process.Start(Application.StartupPath & "\BlackBoard.exe", """" & fnm & """ /t /loc:" & resultRect.X & ":" & resultRect.Y)
                        Catch ex As Exception
                            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                        End Try
                    End If
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try
        End If

        ' Reset after every path, including failures, so the next request starts fresh.
        resultImage = Nothing
        IsPrinting = False
    End Sub

    Private Sub GetCursorAndWnd()
        ' GetCursorInfo requires cbSize to be set before the call.
        cu = New API.CURSORINFO With {.cbSize = Marshal.SizeOf(GetType(API.CURSORINFO))}
        API.GetCursorInfo(cu) 'Obtain cursor info

        Dim fw As API.WINDOWINFO
        fw = New API.WINDOWINFO
        API.GetWindowInfo(API.GetForegroundWindow, fw)
        forgroundRect = fw.rcWindow 'Get window size

        Try
            cp = cu.ptScreenPos
        Catch ex As Exception
            cp = Cursor.Position
        End Try
    End Sub

    Public Sub ShowWin8Issue()
        ' Test 10 before 6.2, since Windows 10 also satisfies the 6.2 check.
        If Environment.OSVersion.Version >= New Version(10, 0, 0, 0) Then
            MsgBox(My.Resources.msg_win10, MsgBoxStyle.Information, My.Application.Info.Title)
        ElseIf Environment.OSVersion.Version >= New Version(6, 2, 0, 0) Then
            MsgBox(My.Resources.msg_win8, MsgBoxStyle.Information, My.Application.Info.Title)
        End If
    End Sub

    ''' <summary>
    ''' Show help text
    ''' </summary>
    Public Sub ShowHelp()
        WelcomeScreen.Show()
        WelcomeScreen.BringToFront()
        WelcomeScreen.Activate()
    End Sub

    Public Sub Quit()
        MsgBox(My.Resources.msg_quit, MsgBoxStyle.Information, My.Application.Info.Title)
        Application.Exit()
    End Sub
End Module
