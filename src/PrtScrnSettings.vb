''' <summary>
''' The settings in use. Load reads them from My.Settings at start and Save writes them back at
''' shutdown.
''' </summary>
Public Class PrtScrnSettings
    Public Property FreezeScreen As Boolean
    Public Property AutoSave As Boolean
    Public Property AutoSavePrompt As Boolean
    ''' <summary>Nothing when no folder is set.</summary>
    Public Property AutoSaveDirectory As IO.DirectoryInfo
    Public Property AutoSaveFormat As Imaging.ImageFormat
    Public Property OpenImage As Boolean
    Public Property AskBeforeOpen As Boolean
    Public Property SilentMode As Boolean
    ''' <summary>Nothing when no language is stored.</summary>
    Public Property Language As String

    ''' <summary>
    ''' The stored language becomes the UI culture here, before any form is created, on every
    ''' thread: a second start's command line arrives through another one.
    ''' </summary>
    Public Sub Load()
        With My.Settings
            FreezeScreen = .FreezeScreen
            AutoSave = .AutoSave
            AutoSavePrompt = .AutoSavePrompt
            AutoSaveDirectory = If(String.IsNullOrWhiteSpace(.AutoSaveDirectory), Nothing, New IO.DirectoryInfo(.AutoSaveDirectory))
            AutoSaveFormat = .AutoSaveFormat
            OpenImage = .OpenImage
            AskBeforeOpen = .AskBeforeOpen
            SilentMode = .SilentMode
            Language = If(String.IsNullOrWhiteSpace(.language), Nothing, .language)
        End With
        If Language IsNot Nothing Then
            Globalization.CultureInfo.DefaultThreadCurrentUICulture = New Globalization.CultureInfo(Language)
            Threading.Thread.CurrentThread.CurrentUICulture = Globalization.CultureInfo.DefaultThreadCurrentUICulture
        End If
    End Sub

    Public Sub Save()
        With My.Settings
            .FreezeScreen = FreezeScreen
            .AutoSave = AutoSave
            .AutoSavePrompt = AutoSavePrompt
            .AutoSaveDirectory = If(AutoSaveDirectory Is Nothing, "", AutoSaveDirectory.FullName)
            .AutoSaveFormat = AutoSaveFormat
            .OpenImage = OpenImage
            .AskBeforeOpen = AskBeforeOpen
            .SilentMode = SilentMode
            .language = If(Language, "")
            .Save()
        End With
    End Sub
End Class
