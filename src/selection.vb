''' <summary>
''' Shows without taking focus from the active window, and closes itself on the first Timer1 tick.
''' </summary>
Public Class selection

    Protected Overrides ReadOnly Property ShowWithoutActivation() As Boolean
        Get
            Return True
        End Get
    End Property

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Me.Close()
    End Sub
End Class
