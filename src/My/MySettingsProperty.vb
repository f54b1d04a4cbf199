' Gives code a My.Settings shortcut. The property does no work of its own and returns
' Settings.Default from TorriNia.Utilities.PrtScrn, with HideModuleName dropping the module
' qualifier.
Option Strict On
Option Explicit On


Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.TorriNia.Utilities.PrtScrn.Settings
            Get
                Return Global.TorriNia.Utilities.PrtScrn.Settings.Default
            End Get
        End Property
    End Module
End Namespace
