''' <summary>
''' Dialog that, on OK, saves the image in bmp to a temporary file and launches BlackBoard.exe from
''' the application folder on that file, passing rect's top-left corner; the caller sets bmp and
''' rect before showing it.
''' </summary>
Public Class AskBeforeOpen
    Public bmp As Image
    Public rect As Rectangle

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Try
            Dim path As String = My.Computer.FileSystem.GetTempFileName()
            bmp.Save(path)

            ' The temp path is wrapped in quotes so that spaces survive; a rect at (10,20) yields
            ' the argument /loc:10:20.
            System.Diagnostics.Process.Start(Application.StartupPath & "\BlackBoard.exe", """" & path & """ /t /loc:" & rect.X & ":" & rect.Y)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
        ' Runs whether or not the save or launch failed, so the dialog closes after any error
        ' message.
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
