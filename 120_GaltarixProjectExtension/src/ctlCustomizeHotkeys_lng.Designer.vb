Option Strict Off
Option Explicit On

Imports System.Resources

<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Friend Class ctlCustomizeHotkeys_lng
    
    Private Shared resourceMan As Global.System.Resources.ResourceManager
    
    Private Shared resourceCulture As Global.System.Globalization.CultureInfo
    
    Friend Sub New()
        MyBase.New()
    End Sub
    
    '<summary>
    '  Returns the cached ResourceManager instance used by this class.
    '</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectExtension.ctlCustomizeHotkeys_lng", GetType(ctlCustomizeHotkeys_lng).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property
    
    '<summary>
    '  Overrides the current thread's CurrentUICulture property for all
    '  resource lookups using this strongly typed resource class.
    '</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set
            resourceCulture = value
        End Set
    End Property
    
    Friend Shared ReadOnly Property CustomSubMenuName() As String
        Get
            Return ResourceManager.GetString("CustomSubMenuName", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property DefaultHotkeyFileName() As String
        Get
            Return ResourceManager.GetString("DefaultHotkeyFileName", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ExportHotkeySettingsFile() As String
        Get
            Return ResourceManager.GetString("ExportHotkeySettingsFile", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property HotkeySettingsFileSuccessfullyImported() As String
        Get
            Return ResourceManager.GetString("HotkeySettingsFileSuccessfullyImported", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property HotkeysSettingsFiles() As String
        Get
            Return ResourceManager.GetString("HotkeysSettingsFiles", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ImportHotkeySettingsFile() As String
        Get
            Return ResourceManager.GetString("ImportHotkeySettingsFile", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Localizations_Caption_Property() As String
        Get
            Return ResourceManager.GetString("Localizations_Caption_Property", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ResetCustomMenusShortcutsHotkeys() As String
        Get
            Return ResourceManager.GetString("ResetCustomMenusShortcutsHotkeys", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ResetShortcutsHotkeys() As String
        Get
            Return ResourceManager.GetString("ResetShortcutsHotkeys", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Title_Localizations() As String
        Get
            Return ResourceManager.GetString("Title_Localizations", resourceCulture)
        End Get
    End Property
End Class
