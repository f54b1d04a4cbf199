''' <summary>
''' Frames a screen rectangle in a window that doesn't take focus when shown: setting Selection
''' grows the rectangle by 3 pixels per side to make the form bounds, while reading it returns
''' Panel1 in screen coordinates. FlashOnce shows the form and restarts closeTimer, whose tick
''' closes it; CloseAfterwards closes at once unless that timer is still running.
''' </summary>
Public Class SelectionOverlay
    Protected Overrides ReadOnly Property ShowWithoutActivation() As Boolean
        Get
            Return True
        End Get
    End Property
    Public Property Selection As Rectangle
        Get
            Return RectangleToScreen(Panel1.Bounds)
        End Get
        Set(ByVal value As Rectangle)
            value.Inflate(3, 3)
            Bounds = value
        End Set
    End Property

    Private Sub closeTimer_Tick(sender As Object, e As EventArgs) Handles closeTimer.Tick
        Me.Close()
    End Sub

    Public Sub DelayedClose()
        closeTimer.Stop()
        closeTimer.Start()
    End Sub

    Public Sub FlashOnce()
        Show()
        DelayedClose()
    End Sub

    Public Sub CloseAfterwards()
        If Not closeTimer.Enabled Then Me.Close()
    End Sub
End Class
