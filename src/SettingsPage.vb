Imports System.Windows.Forms

Public Class SettingsPage

    ''' <summary>
    ''' Copies each stored setting into its control. Setting Checked, Text or SelectedIndex raises
    ''' the matching change handler below, which writes the value back to AppSettings and sets the
    ''' enabled or visible state of dependent controls. A handler runs only when the loaded value
    ''' differs from the control's current state.
    ''' </summary>
    Private Sub SettingsPage_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Screen Capture
        freezescreen.Checked = AppSettings.FreezeScreen
        'Auto save to file
        enableautosave.Checked = AppSettings.AutoSave
        autosaveprompt.Checked = AppSettings.AutoSavePrompt
        'Post action
        openimage.Checked = AppSettings.OpenImage
        askbeforeopen.Checked = AppSettings.AskBeforeOpen
        'Other
        silentmode.Checked = AppSettings.SilentMode
        'i18n
        If Not DesignMode Then
            If AppSettings.Language IsNot Nothing Then
                ' The comparison ignores case and checks only the prefix, so "zh-CN" selects index
                ' 1. The SelectedIndexChanged handler then stores plain "zh". Any other non-null
                ' value selects index 0 and is stored as "en".
                If AppSettings.Language.ToLower.StartsWith("zh") Then
                    languageSelect.SelectedIndex = 1
                Else
                    languageSelect.SelectedIndex = 0
                End If
            End If
            ' Assigning Text runs autosavedir_TextChanged, which rebuilds AutoSaveDirectory from
            ' this full path.
            If AppSettings.AutoSaveDirectory IsNot Nothing Then autosavedir.Text = AppSettings.AutoSaveDirectory.FullName
            If AppSettings.AutoSaveFormat IsNot Nothing Then
                ' Formats are matched by their string form. A format that matches none of the four
                ' cases leaves every radio button as it was.
                Select Case AppSettings.AutoSaveFormat.ToString
                    Case Imaging.ImageFormat.Bmp.ToString
                        imgbmp.Checked = True
                    Case Imaging.ImageFormat.Gif.ToString
                        imggif.Checked = True
                    Case Imaging.ImageFormat.Jpeg.ToString
                        imgjpg.Checked = True
                    Case Imaging.ImageFormat.Png.ToString
                        imgpng.Checked = True
                End Select
            End If
        End If
    End Sub

    Private Sub freezescreen_CheckedChanged(sender As Object, e As EventArgs) Handles freezescreen.CheckedChanged
        ' The note is shown only while freezing is turned off.
        freezenote.Visible = Not freezescreen.Checked
        AppSettings.FreezeScreen = freezescreen.Checked
    End Sub

    Private Sub enableautosave_CheckedChanged(sender As Object, e As EventArgs) Handles enableautosave.CheckedChanged
        AppSettings.AutoSave = enableautosave.Checked
    End Sub

    Private Sub autosavedir_TextChanged(sender As Object, e As EventArgs) Handles autosavedir.TextChanged
        Try
            ' Empty or whitespace-only text clears the directory. The path is not checked for
            ' existence here.
            If (autosavedir.Text.Trim.Length > 0) Then
                AppSettings.AutoSaveDirectory = New IO.DirectoryInfo(autosavedir.Text.Trim)
            Else
                AppSettings.AutoSaveDirectory = Nothing
            End If
        Catch ex As Exception
            ' A path the DirectoryInfo constructor rejects also clears the directory instead of
            ' raising an error.
            AppSettings.AutoSaveDirectory = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves all four format buttons and picks the format from the button's caption. A
    ''' caption other than JPG, PNG, GIF or BMP leaves AutoSaveFormat unchanged.
    ''' </summary>
    Private Sub imgjpg_CheckedChanged(sender As RadioButton, e As EventArgs) Handles imgjpg.CheckedChanged, imgpng.CheckedChanged, imggif.CheckedChanged, imgbmp.CheckedChanged
        Select Case sender.Text
            Case "JPG"
                AppSettings.AutoSaveFormat = Imaging.ImageFormat.Jpeg
            Case "PNG"
                AppSettings.AutoSaveFormat = Imaging.ImageFormat.Png
            Case "GIF"
                AppSettings.AutoSaveFormat = Imaging.ImageFormat.Gif
            Case "BMP"
                AppSettings.AutoSaveFormat = Imaging.ImageFormat.Bmp
        End Select
    End Sub

    Private Sub autosaveBrowseBtn_Click(sender As Object, e As EventArgs) Handles autosaveBrowseBtn.Click
        ' The dialog opens at the current text. A confirmed choice is written back to the text
        ' box, so it reaches AppSettings through autosavedir_TextChanged.
        With New FolderBrowserDialog With {.SelectedPath = autosavedir.Text, .ShowNewFolderButton = True}
            If .ShowDialog = DialogResult.OK Then
                autosavedir.Text = .SelectedPath
            End If
        End With
    End Sub

    Private Sub btnCreateShortcut_Click(sender As Object, e As EventArgs) Handles btnCreateShortcut.Click
        Try
            ' Places a shortcut with no arguments in the current user's Startup folder. Any
            ' failure is reported in a message box instead of being thrown.
            Helpers.CreateShortcut(Application.ExecutablePath, "", Environment.GetFolderPath(Environment.SpecialFolder.Startup) & "\Print Screen.lnk")
            MsgBox("Done!", MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub btnCreateCmdShortcut_Click(sender As Object, e As EventArgs) Handles btnCreateCmdShortcut.Click
        ' The user chooses where the shortcut goes. Cancelling the dialog creates nothing.
        With New SaveFileDialog With {.FileName = "Take Screenshot", .Filter = "Link|*.lnk"}
            If .ShowDialog() = DialogResult.OK Then
                Try
                    ' Unlike the Startup shortcut, this one passes "/p" to the executable.
                    Helpers.CreateShortcut(Application.ExecutablePath, "/p", .FileName)
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                End Try
            End If
        End With
    End Sub

    Private Sub languageSelect_SelectedIndexChanged(sender As Object, e As EventArgs) Handles languageSelect.SelectedIndexChanged
        ' Index 1 maps to "zh". Every other index, including -1 when nothing is selected, maps to
        ' "en".
        Select Case languageSelect.SelectedIndex
            Case 1
                AppSettings.Language = "zh"
            Case Else
                AppSettings.Language = "en"
        End Select
    End Sub

    Private Sub autosaveprompt_CheckedChanged(sender As Object, e As EventArgs) Handles autosaveprompt.CheckedChanged
        AppSettings.AutoSavePrompt = autosaveprompt.Checked
        ' While prompting is on, the fixed directory and format controls are disabled.
        autosaveBrowseBtn.Enabled = Not autosaveprompt.Checked
        autosavedir.Enabled = Not autosaveprompt.Checked
        imgjpg.Enabled = Not autosaveprompt.Checked
        imgbmp.Enabled = Not autosaveprompt.Checked
        imgpng.Enabled = Not autosaveprompt.Checked
        imggif.Enabled = Not autosaveprompt.Checked
    End Sub

    Private Sub openimage_CheckedChanged(sender As Object, e As EventArgs) Handles openimage.CheckedChanged
        ' Asking before opening only applies when opening is enabled, so the option is disabled
        ' otherwise.
        askbeforeopen.Enabled = openimage.Checked
        AppSettings.OpenImage = openimage.Checked
    End Sub

    Private Sub askbeforeopen_CheckedChanged(sender As Object, e As EventArgs) Handles askbeforeopen.CheckedChanged
        AppSettings.AskBeforeOpen = askbeforeopen.Checked
    End Sub

    Private Sub silentmode_CheckedChanged(sender As Object, e As EventArgs) Handles silentmode.CheckedChanged
        AppSettings.SilentMode = silentmode.Checked
        ' Silent mode disables the whole panel of options grouped under it.
        silentModePanel.Enabled = Not silentmode.Checked
    End Sub

End Class
