' Supplies the localized texts that the script variables editor form shows, looked up by key from
' an embedded resource set. Each text property calls the shared ResourceManager property, which
' creates the manager on first use and reuses it afterwards, and passes the shared resourceCulture
' to GetString. Setting Culture before reading a property changes which culture's resources
' answer; leaving it Nothing makes each lookup follow the calling thread's CurrentUICulture. No
' lookup result is cached here, so every property read goes back to the manager.
Option Strict Off
Option Explicit On

<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
Friend Class frmScriptVariablesEditor_lng
    ''' <summary>
    ''' Holds the single ResourceManager once it is created; it stays Nothing until the
    ''' ResourceManager property is first read.
    ''' </summary>
    Private Shared resourceMan As Global.System.Resources.ResourceManager

    ''' <summary>
    ''' Culture passed to every GetString call; it is Nothing by default, which makes
    ''' ResourceManager use the current thread's UI culture.
    ''' </summary>
    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    ''' <summary>
    ''' All members are Shared, so an instance carries no state; the constructor is Friend, so only
    ''' code in this assembly can create one.
    ''' </summary>
    Friend Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    '''   Returns the cached ResourceManager instance used by this class.
    ''' </summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
    Friend Shared ReadOnly Property ResourceManager As Global.System.Resources.ResourceManager
        Get
            ' The manager is built lazily on first access and then reused for every later lookup
            ' through this class.
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                ' The base name must match the embedded resource's manifest name in this class's
                ' assembly; if it does not, the manager is still created here, but each GetString
                ' call then fails with MissingManifestResourceException.
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectBuilder.frmScriptVariablesEditor_lng", GetType(frmScriptVariablesEditor_lng).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property

    ''' <summary>
    '''   Overrides the current thread's CurrentUICulture property for all
    '''   resource lookups using this strongly typed resource class.
    ''' </summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
    Friend Shared Property Culture As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set(ByVal value As Global.System.Globalization.CultureInfo)
            ' A new value applies only to property reads made after it is set; strings that
            ' callers have already read are not refreshed.
            resourceCulture = value
        End Set
    End Property

    Friend Shared ReadOnly Property ColDefault As String
        Get
            ' The key string is the same as the property name, so renaming a property must leave
            ' the key unchanged. GetString returns Nothing when the key is absent from both the
            ' chosen culture and its fallback cultures, so a missing entry gives callers Nothing
            ' rather than an exception.
            Return ResourceManager.GetString("ColDefault", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ColKey As String
        Get
            Return ResourceManager.GetString("ColKey", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ColName As String
        Get
            Return ResourceManager.GetString("ColName", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ColValue As String
        Get
            Return ResourceManager.GetString("ColValue", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property DefaultValue As String
        Get
            Return ResourceManager.GetString("DefaultValue", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Empty As String
        Get
            Return ResourceManager.GetString("Empty", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property EmptyKey As String
        Get
            Return ResourceManager.GetString("EmptyKey", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' The key is the lowercase "enter"; ResourceManager keys are case-sensitive by default, so the
    ''' resource entry must use this exact casing.
    ''' </summary>
    Friend Shared ReadOnly Property enter As String
        Get
            Return ResourceManager.GetString("enter", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Exists As String
        Get
            Return ResourceManager.GetString("Exists", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property KeyAlreadyExists As String
        Get
            Return ResourceManager.GetString("KeyAlreadyExists", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Localizations_Label_Property As String
        Get
            Return ResourceManager.GetString("Localizations_Label_Property", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' QuestionDeleteResource and QuestionDeleteResources are separate entries, so each language
    ''' supplies its own singular and plural wording; the caller decides which of the two to read.
    ''' </summary>
    Friend Shared ReadOnly Property QuestionDeleteResource As String
        Get
            Return ResourceManager.GetString("QuestionDeleteResource", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property QuestionDeleteResources As String
        Get
            Return ResourceManager.GetString("QuestionDeleteResources", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' The same singular and plural split applies to the variable deletion question.
    ''' </summary>
    Friend Shared ReadOnly Property QuestionDeleteVariable As String
        Get
            Return ResourceManager.GetString("QuestionDeleteVariable", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property QuestionDeleteVariables As String
        Get
            Return ResourceManager.GetString("QuestionDeleteVariables", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property QuestionSave As String
        Get
            Return ResourceManager.GetString("QuestionSave", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ReallyReload As String
        Get
            Return ResourceManager.GetString("ReallyReload", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ScriptResourceKey As String
        Get
            Return ResourceManager.GetString("ScriptResourceKey", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ScriptVariableKey As String
        Get
            Return ResourceManager.GetString("ScriptVariableKey", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Title_Localizations As String
        Get
            Return ResourceManager.GetString("Title_Localizations", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Title_Resources As String
        Get
            Return ResourceManager.GetString("Title_Resources", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Title_Variables As String
        Get
            Return ResourceManager.GetString("Title_Variables", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' TOOL_ and TOOLTIP_ keys are separate entries, so a toolbar label and its tooltip are
    ''' translated independently of each other.
    ''' </summary>
    Friend Shared ReadOnly Property TOOL_Add As String
        Get
            Return ResourceManager.GetString("TOOL_Add", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TOOL_Delete As String
        Get
            Return ResourceManager.GetString("TOOL_Delete", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TOOL_Reload As String
        Get
            Return ResourceManager.GetString("TOOL_Reload", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TOOL_Translations As String
        Get
            Return ResourceManager.GetString("TOOL_Translations", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TOOLTIP_Add As String
        Get
            Return ResourceManager.GetString("TOOLTIP_Add", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TOOLTIP_Add_Resource As String
        Get
            Return ResourceManager.GetString("TOOLTIP_Add_Resource", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TOOLTIP_Delete As String
        Get
            Return ResourceManager.GetString("TOOLTIP_Delete", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TOOLTIP_Delete_Resource As String
        Get
            Return ResourceManager.GetString("TOOLTIP_Delete_Resource", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TOOLTIP_Reload As String
        Get
            Return ResourceManager.GetString("TOOLTIP_Reload", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TOOLTIP_Translations As String
        Get
            ' This is the last text property; a key added to the resource set can be reached by
            ' name only through a new property like these or through a direct
            ' ResourceManager.GetString call with that key.
            Return ResourceManager.GetString("TOOLTIP_Translations", resourceCulture)
        End Get
    End Property
End Class
