''' <summary>
''' A LinkLabel that shows the system's hand cursor over its links instead of the built-in one.
''' </summary>
Public Class LinkLabelEx
    Inherits LinkLabel

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        If OverrideCursor Is Cursors.Hand Then OverrideCursor = Helpers.SystemHandCursor
    End Sub
End Class
