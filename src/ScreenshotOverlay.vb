''' <summary>
''' Covers every monitor while the user drags out the region to capture, over the frozen still
''' (its BackgroundImage) or over the live screen.
''' </summary>
Public Class ScreenshotOverlay
    Private dragging As Boolean
    Private dragStart As Point

    ''' <summary>
    ''' Clears an earlier selection and covers the whole desktop again.
    ''' </summary>
    Public Sub Reset()
        dragging = False
        SelectionOverlay.Hide()
        Bounds = Helpers.GetVirtualScreenBounds()
    End Sub

    ''' <summary>
    ''' Transparent, the overlay only dims the live screen; otherwise it shows the frozen still.
    ''' </summary>
    Public Sub SetTransparent(transparent As Boolean)
        Opacity = If(transparent, 0.3, 1.0)
    End Sub

    Private Sub ScreenshotOverlay_MouseDown(sender As Object, e As MouseEventArgs) Handles Me.MouseDown
        If e.Button = MouseButtons.Right Then
            PrintEnd(True)
        ElseIf e.Button = MouseButtons.Left Then
            dragging = True
            dragStart = PointToScreen(e.Location)
            SelectionOverlay.Selection = Helpers.PointToRect(dragStart, dragStart)
            SelectionOverlay.Show()
        End If
    End Sub

    Private Sub ScreenshotOverlay_MouseMove(sender As Object, e As MouseEventArgs) Handles Me.MouseMove
        If dragging Then SelectionOverlay.Selection = Helpers.PointToRect(dragStart, PointToScreen(e.Location))
    End Sub

    ''' <summary>
    ''' A live capture waits for the overlays to leave the screen, and the windows below to
    ''' repaint, before it grabs.
    ''' </summary>
    Private Sub ScreenshotOverlay_MouseUp(sender As Object, e As MouseEventArgs) Handles Me.MouseUp
        If Not dragging OrElse e.Button <> MouseButtons.Left Then Exit Sub
        dragging = False
        Dim rect = Helpers.PointToRect(dragStart, PointToScreen(e.Location))
        If BackgroundImage IsNot Nothing Then
            PrintOutput(Helpers.CropImage(BackgroundImage, rect, Bounds.Location), rect)
        Else
            Hide()
            SelectionOverlay.Hide()
            Application.DoEvents()
            Threading.Thread.Sleep(200)
            Application.DoEvents()
            PrintOutput(Helpers.GrabScreen(rect), rect)
        End If
        PrintEnd()
    End Sub

    Private Sub ScreenshotOverlay_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then PrintEnd(True)
    End Sub
End Class
