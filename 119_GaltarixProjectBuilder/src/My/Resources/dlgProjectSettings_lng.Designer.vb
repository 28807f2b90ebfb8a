Option Strict Off
Option Explicit On

Namespace My.Resources
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class dlgProjectSettings_lng
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        Friend Sub New()
            MyBase.New
        End Sub
        
        '  Returns the cached ResourceManager instance used by this class.
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectBuilder.dlgProjectSettings_lng", GetType(dlgProjectSettings_lng).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '  Overrides the current thread's CurrentUICulture property for all
        '  resource lookups using this strongly typed resource class.
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend Shared ReadOnly Property DeactivatedTabMsg() As String
            Get
                Return ResourceManager.GetString("DeactivatedTabMsg", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Do_you_want_to_save_changes_() As String
            Get
                Return ResourceManager.GetString("Do you want to save changes?", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TabClassification() As String
            Get
                Return ResourceManager.GetString("TabClassification", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TabCleanupProfiles() As String
            Get
                Return ResourceManager.GetString("TabCleanupProfiles", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TabCountrySettings() As String
            Get
                Return ResourceManager.GetString("TabCountrySettings", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TabDatabases() As String
            Get
                Return ResourceManager.GetString("TabDatabases", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TabDictionaries() As String
            Get
                Return ResourceManager.GetString("TabDictionaries", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TabDocumentSeparation() As String
            Get
                Return ResourceManager.GetString("TabDocumentSeparation", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TabFormatting() As String
            Get
                Return ResourceManager.GetString("TabFormatting", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TabGeneral() As String
            Get
                Return ResourceManager.GetString("TabGeneral", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TabLocalization() As String
            Get
                Return ResourceManager.GetString("TabLocalization", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TabRecogProfiles() As String
            Get
                Return ResourceManager.GetString("TabRecogProfiles", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TabTables() As String
            Get
                Return ResourceManager.GetString("TabTables", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TabValidation() As String
            Get
                Return ResourceManager.GetString("TabValidation", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TabView() As String
            Get
                Return ResourceManager.GetString("TabView", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
