Imports System.Threading

''' <summary>
''' The welcome window's pages, the settings they keep, and the screens that hold resources.
''' </summary>
Public Class PagesTests
    ''' <summary>
    ''' ShowHelp runs on the UI thread, and the default My.Forms instance it uses is returned for
    ''' the test to drive. Each test closes it at the end.
    ''' </summary>
    Private Shared Function Welcome() As WelcomeScreen
        Dim w As WelcomeScreen = Nothing
        Ui.Run(Sub()
                   ShowHelp()
                   w = My.Forms.WelcomeScreen
               End Sub)
        Return w
    End Function

    ''' <summary>
    ''' Converts a point x pixels in from the control's left edge, at its vertical middle, to screen
    ''' coordinates on the UI thread. It returns an xdotool mousemove to that point.
    ''' </summary>
    Private Shared Function OnScreen(c As Control, x As Integer) As String
        Dim p As Point
        Ui.Run(Sub() p = c.PointToScreen(New Point(x, c.Height \ 2)))
        Return $"mousemove {p.X} {p.Y}"
    End Function

    <Fact>
    Public Sub WelcomePageShowsTitleAndVersionAndLinksToHelpAndCompatibilityNotes()
        Dim w = Welcome()
        Dim page = w.WelcomePage1
        Ui.Run(Sub() Assert.Equal({"Print Screen", "v 1.0.0.0"}, {page.heading.Text, page.versionlabel.Text}))
        ' A click 15 px in from the subheading's right end must switch the tab control to index 1.
        Ui.Xdo(OnScreen(page.subHeading, page.subHeading.Width - 15) & " sleep 0.3 click 1")
        Assert.True(Ui.Until(Function() w.TabControl1.SelectedIndex = 1))

        Ui.Run(Sub() w.SwitchTab(0))
        ' The compatibility link must open a modal form. It is dismissed by clicking inside the
        ' visible window named exactly OK, and no modal form may stay open afterwards.
        Ui.Xdo(OnScreen(page.showCompatIssueLink, 20) & " sleep 0.3 click 1")
        Assert.True(Ui.Until(Function() Application.OpenForms.Count > 1 AndAlso Application.OpenForms.OfType(Of Form).Any(Function(f) f.Modal)))
        Ui.Xdo("search --onlyvisible --name ^OK$ mousemove --window %1 10 10 click 1")
        Assert.True(Ui.Until(Function() Not Application.OpenForms.OfType(Of Form).Any(Function(f) f.Modal)))
        Ui.Run(Sub() w.Close())
    End Sub

    <Fact>
    Public Sub HelpPageLaysOutTheHelpScrollsAndFollowsItsLinks()
        Dim w = Welcome()
        Dim panel = w.HelpPage1.helptxt
        Ui.Run(Sub() w.SwitchTab(1))
        Ui.Run(Sub()
                   ' The laid-out help must need vertical scrolling but never horizontal: its
                   ' minimum scroll height exceeds the client height while its width fits.
                   Assert.True(panel.AutoScrollMinSize.Height > panel.ClientSize.Height)
                   Assert.True(panel.AutoScrollMinSize.Width <= panel.ClientSize.Width)
               End Sub)

        Dim marker = Path.Combine(Ui.NewFolder().FullName, "followed")
        ' The link's target is a shell script that only touches a marker file, so the marker
        ' appearing proves the click ran the link.
        File.WriteAllText(marker & ".sh", $"#!/bin/sh{vbLf}touch '{marker}'{vbLf}")
        Process.Start("chmod", $"+x ""{marker}.sh""").WaitForExit()
        Ui.Run(Sub()
                   ' Replacing the help with a single link puts it at a known spot near the top
                   ' left.
                   panel.Text = $"<p><a href=""{marker}.sh"">Follow this link</a></p>"
                   panel.Refresh()
               End Sub)
        Dim link, below As Point
        Ui.Run(Sub()
                   ' (30,12) falls on the link's line, and (30,60) falls below it in empty space.
                   link = panel.PointToScreen(New Point(30, 12))
                   below = panel.PointToScreen(New Point(30, 60))
               End Sub)
        ' Away from the link the cursor must stay the default; over it, the cursor must become the
        ' hand.
        Ui.Xdo($"mousemove {below.X} {below.Y} sleep 0.3")
        Ui.Run(Sub() Assert.Equal(Cursors.Default, panel.Cursor))
        Ui.Xdo($"mousemove {link.X} {link.Y} sleep 0.3")
        Ui.Run(Sub() Assert.Equal(Cursors.Hand, panel.Cursor))
        Ui.Xdo("click 1")
        Assert.True(Ui.Until(Function() File.Exists(marker)))
        Ui.Run(Sub() w.Close())
    End Sub

    <Fact>
    Public Sub SettingsPageWritesEverySettingAndTheSettingsOutliveARestart()
        Dim folder = Ui.NewFolder().FullName
        ' Reset plus a fresh load gives the defaults: freeze and ask-before-open on, PNG, no
        ' folder and no language.
        My.Settings.Reset()
        AppSettings = New PrtScrnSettings()
        AppSettings.Load()
        Assert.True(AppSettings.FreezeScreen AndAlso AppSettings.AskBeforeOpen)
        Assert.Equal(Imaging.ImageFormat.Png, AppSettings.AutoSaveFormat)
        Assert.Null(AppSettings.AutoSaveDirectory)
        Assert.Null(AppSettings.Language)

        Dim host As Form = Nothing, page As SettingsPage = Nothing
        Ui.Run(Sub()
                   page = New SettingsPage With {.Dock = DockStyle.Fill}
                   host = New Form With {.Size = New Size(560, 420)}
                   host.Controls.Add(page)
                   host.Show()
                   Assert.True(page.imgpng.Checked)
                   ' Each control change is expected to write straight into AppSettings without a
                   ' save step. After the host closes, the GIF choice is already there.
                   page.silentmode.Checked = True
                   page.freezescreen.Checked = False
                   page.openimage.Checked = True
                   page.askbeforeopen.Checked = False
                   page.enableautosave.Checked = True
                   page.autosaveprompt.Checked = True
                   page.autosavedir.Text = folder
                   page.imggif.Checked = True
                   page.languageSelect.SelectedIndex = 1
                   host.Close()
               End Sub)
        Assert.Equal(Imaging.ImageFormat.Gif, AppSettings.AutoSaveFormat)

        ' Load may change the current thread's UI culture for the stored language, so the culture
        ' is restored whatever happens.
        Dim culture = Thread.CurrentThread.CurrentUICulture
        Try
            AppSettings.Save()
            ' Reload rereads the stored values, so the checks below pass only if Save really
            ' persisted them.
            My.Settings.Reload()
            AppSettings = New PrtScrnSettings()
            AppSettings.Load()
        Finally
            Thread.CurrentThread.CurrentUICulture = culture
        End Try
        With AppSettings
            Assert.Equal({True, False, True, False, True, True}, { .SilentMode, .FreezeScreen, .OpenImage, .AskBeforeOpen, .AutoSave, .AutoSavePrompt})
            Assert.Equal(folder, .AutoSaveDirectory.FullName)
            Assert.Equal(Imaging.ImageFormat.Gif, .AutoSaveFormat)
            Assert.Equal("zh", .Language)
        End With
        Ui.Run(Sub()
                   ' A new page must come up showing the saved values, with language index 1
                   ' matching the stored zh.
                   page = New SettingsPage()
                   host = New Form()
                   host.Controls.Add(page)
                   host.Show()
                   Assert.Equal({True, False, folder, "1"}, {page.imggif.Checked, page.imgpng.Checked, page.autosavedir.Text, page.languageSelect.SelectedIndex.ToString()})
                   host.Close()
               End Sub)
        ' Restores the defaults so later tests start from them.
        My.Settings.Reset()
    End Sub

    <Fact>
    Public Sub TheStoredLanguageShowsFromTheNextStart()
        Dim seen As New List(Of String)
        For Each language In {"zh", "en"}
            ' Each language runs on its own STA thread, like a fresh start. The stored language is
            ' set and loaded, then a new WelcomeScreen and a resource string are read under it.
            Dim t As New Thread(Sub()
                                    My.Settings.language = language
                                    Dim settings As New PrtScrnSettings()
                                    settings.Load()
                                    Using w As New WelcomeScreen()
                                        seen.Add(w.TabPage1.Text & "|" & w.WelcomePage1.subHeading.Text & "|" & My.Resources.msg_quit)
                                    End Using
                                End Sub)
            t.SetApartmentState(ApartmentState.STA)
            t.Start()
            t.Join()
        Next
        ' Clears the stored language and the process-wide default UI culture so later tests are
        ' unaffected.
        My.Settings.language = ""
        Globalization.CultureInfo.DefaultThreadCurrentUICulture = Nothing
        Assert.StartsWith("欢迎|", seen(0))
        Assert.StartsWith("Welcome|Press Print Screen", seen(1))
        ' More than ten characters from the CJK Unified Ideographs block (U+4E00–U+9FFF) shows the
        ' texts really are translated.
        Assert.True(seen(0).Count(Function(ch) ch >= ChrW(&H4E00) AndAlso ch <= ChrW(&H9FFF)) > 10)
    End Sub

    ''' <summary>
    ''' Looks for the text as UTF-16LE bytes at every offset. i stops at Length − wanted.Length so
    ''' the window never runs past the end; if wanted is longer, the loop never runs and the result
    ''' is False.
    ''' </summary>
    Private Shared Function Holds(bytes As Byte(), text As String) As Boolean
        Dim wanted = System.Text.Encoding.Unicode.GetBytes(text)
        For i = 0 To bytes.Length - wanted.Length
            If bytes.Skip(i).Take(wanted.Length).SequenceEqual(wanted) Then Return True
        Next
        Return False
    End Function

    <Fact>
    Public Sub ShortcutsPointAtTheProgramWithTheirArguments()
        Dim folder = Ui.NewFolder().FullName
        Dim exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TorriNiaUtilitiesPrtScrn.exe")
        Dim lnk = Path.Combine(folder, "Take Screenshot.lnk")
        Helpers.CreateShortcut(exe, "/p", lnk)
        Dim bytes = File.ReadAllBytes(lnk)
        ' A shell link file begins with its header size, 0x4C.
        Assert.Equal(&H4C, CInt(bytes(0)))
        ' The target, its arguments and the exe's folder as working directory must all appear as
        ' UTF-16 strings.
        Assert.True(Holds(bytes, exe) AndAlso Holds(bytes, "/p") AndAlso Holds(bytes, Path.GetDirectoryName(exe)))
        ' Creating a shortcut in a folder that does not exist must throw some IOException rather
        ' than create the folder.
        Assert.ThrowsAny(Of IOException)(Sub() Helpers.CreateShortcut(exe, "", Path.Combine(folder, "missing", "Print Screen.lnk")))
    End Sub

    <Fact>
    Public Sub AboutPageShowsTitleVersionAndCopyright()
        Dim w = Welcome()
        ' Tab index 3 holds the About page.
        Ui.Run(Sub() w.SwitchTab(3))
        Dim page = w.AboutPage1
        Ui.Run(Sub()
                   Assert.Equal("Print Screen", page.productnamestr.Text)
                   Assert.Equal("1.0.0.0", page.versionstr.Text)
                   Assert.Equal("Copyright © TorriNia 2026", page.copyrightstr.Text)
                   w.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub EveryScreenOpensWithItsResources()
        Ui.Run(Sub()
                   ' Each form is shown and closed at once; the test passes as long as loading and
                   ' showing their resources throws nothing.
                   For Each f As Form In {New AskBeforeOpen(), New SelectionOverlay(), New selection(), New ScreenRecordToolbar()}
                       f.Show()
                       f.Close()
                   Next
                   Assert.NotNull(My.Resources.cross)
               End Sub)
        For Each message In {My.Resources.msg_altHotkey, My.Resources.msg_clickToConfigure, My.Resources.msg_hotkeyClash, My.Resources.msg_quit, My.Resources.msg_win10, My.Resources.msg_win8}
            Assert.False(String.IsNullOrWhiteSpace(message))
        Next
    End Sub

    <Fact>
    Public Sub RecordPresetsFillWidthAndHeightAndCustomKeepsThem()
        Ui.Run(Sub()
                   Using bar As New ScreenRecordToolbar()
                       bar.Show()
                       ' Index 2 fills 1280×720. Switching to index 0 must leave those values
                       ' untouched, and index 4 must take the virtual screen's size.
                       bar.recPreset.SelectedIndex = 2
                       Assert.Equal({1280D, 720D}, {bar.recWidth.Value, bar.recHeight.Value})
                       bar.recPreset.SelectedIndex = 0
                       Assert.Equal({1280D, 720D}, {bar.recWidth.Value, bar.recHeight.Value})
                       bar.recPreset.SelectedIndex = 4
                       Assert.Equal(Helpers.GetVirtualScreenBounds().Size, New Size(CInt(bar.recWidth.Value), CInt(bar.recHeight.Value)))
                   End Using
               End Sub)
    End Sub
End Class
