Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("TorriNia.Utilities.PrtScrn.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property appIcon() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("appIcon", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property cross() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("cross", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property msg_altHotkey() As String
            Get
                Return ResourceManager.GetString("msg_altHotkey", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msg_clickToConfigure() As String
            Get
                Return ResourceManager.GetString("msg_clickToConfigure", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msg_hotkeyClash() As String
            Get
                Return ResourceManager.GetString("msg_hotkeyClash", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msg_quit() As String
            Get
                Return ResourceManager.GetString("msg_quit", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msg_win10() As String
            Get
                Return ResourceManager.GetString("msg_win10", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msg_win8() As String
            Get
                Return ResourceManager.GetString("msg_win8", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
