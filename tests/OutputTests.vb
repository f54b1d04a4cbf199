''' <summary>
''' What PrintEnd does with a finished capture: clipboard and auto-save.
''' </summary>
Public Class OutputTests
    ''' <summary>
    ''' A 60×40 capture at (40,30); Finish hands PrintOutput a pattern bitmap of exactly this size.
    ''' </summary>
    Private Shared ReadOnly shot As New Rectangle(40, 30, 60, 40)

    ''' <summary>
    ''' PrintOutput then PrintEnd run in that order on the UI thread, and Run waits for both before
    ''' the caller checks the results.
    ''' </summary>
    Private Shared Sub Finish()
        Ui.Run(Sub()
                   PrintOutput(Ui.Pattern(shot.Width, shot.Height, 1), shot)
                   PrintEnd()
               End Sub)
    End Sub

    <Fact>
    Public Sub AutoSaveNamesTheFileByTimeAndWritesTheChosenFormat()
        ' Each tuple pairs a format with its expected extension and with the first byte that
        ' format's standard file signature begins with, so the file's content is checked, not just
        ' its name.
        Dim formats = {(Imaging.ImageFormat.Jpeg, "jpg", &HFF), (Imaging.ImageFormat.Png, "png", &H89),
                       (Imaging.ImageFormat.Gif, "gif", &H47), (Imaging.ImageFormat.Bmp, "bmp", &H42)}
        For Each f In formats
            ' Each format gets fresh settings and a fresh folder, so Single sees only that
            ' format's file.
            Ui.PlainSettings()
            AppSettings.AutoSave = True
            AppSettings.AutoSaveDirectory = Ui.NewFolder()
            AppSettings.AutoSaveFormat = f.Item1
            Finish()
            Dim saved = AppSettings.AutoSaveDirectory.GetFiles().Single()
            ' The name must be exactly 16 digits and the extension, such as 1234567890123456.png;
            ' any other digit count fails.
            Assert.Matches("^\d{16}\." & f.Item2 & "$", saved.Name)
            Assert.Equal(f.Item3, CInt(File.ReadAllBytes(saved.FullName)(0)))
        Next
    End Sub

    <Fact>
    Public Sub AutoSaveIsSkippedWhenTheFolderIsUnsetOrMissing()
        Dim parent = Ui.NewFolder()
        ' Two cases: no folder at all, and a path inside parent that was never created.
        For Each folder As DirectoryInfo In {Nothing, New DirectoryInfo(Path.Combine(parent.FullName, "missing"))}
            Ui.PlainSettings()
            AppSettings.AutoSave = True
            AppSettings.AutoSaveDirectory = folder
            Ui.Run(Sub() Clipboard.Clear())
            Finish()
            ' Nothing may be written, and the missing folder may not be created either; the
            ' clipboard copy must still happen.
            Assert.Empty(parent.GetFileSystemInfos())
            Assert.True(Ui.Copied())
        Next
    End Sub

    <Fact>
    Public Sub SaveDialogSavesTheChosenFileAsJpeg()
        Dim target = Path.Combine(Ui.NewFolder().FullName, "chosen.jpg")
        Ui.PlainSettings()
        AppSettings.AutoSave = True
        AppSettings.AutoSavePrompt = True
        ' Post, not Run: PrintEnd is expected to block in a modal save dialog, and Run would wait
        ' for it forever.
        Ui.Post(Sub()
                    PrintOutput(Ui.Pattern(shot.Width, shot.Height, 1), shot)
                    PrintEnd()
                End Sub)
        Dim dialog As Rectangle
        ' Polls for a visible modal form and keeps its bounds so the pointer can be aimed at it.
        Assert.True(Ui.Until(Function()
                                 Dim shown = Application.OpenForms.OfType(Of Form).FirstOrDefault(Function(f) f.Visible AndAlso f.Modal)
                                 If shown IsNot Nothing Then dialog = shown.Bounds
                                 Return shown IsNot Nothing
                             End Function))
        Threading.Thread.Sleep(500)
        ' The pointer goes to the dialog's centre; ctrl+a selects the current text, which the
        ' typed full path then replaces at 20 ms per key.
        Ui.Xdo($"mousemove {dialog.X + dialog.Width \ 2} {dialog.Y + dialog.Height \ 2} key ctrl+a type --delay 20 {target}")
        Ui.Xdo("key Return")
        ' Both conditions are needed: the file must exist and the capture must have ended.
        Assert.True(Ui.Until(Function() File.Exists(target) AndAlso Not IsPrinting))
        ' Comparing the RawFormat Guid checks that the file really is JPEG, not just named .jpg.
        Assert.Equal(Imaging.ImageFormat.Jpeg.Guid, Image.FromFile(target).RawFormat.Guid)
    End Sub

End Class
