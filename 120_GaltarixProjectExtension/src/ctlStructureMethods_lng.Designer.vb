Imports System.ComponentModel
Imports System.Globalization
Imports System.Resources

<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class ctlStructureMethods_lng

    Private Shared resourceMan As ResourceManager

    Private Shared resourceCulture As CultureInfo

    Friend Sub New()
    End Sub

    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Friend Shared ReadOnly Property ResourceManager() As ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                resourceMan = New ResourceManager("Galtarix.ProjectExtension.ctlStructureMethods_lng", GetType(ctlStructureMethods_lng).Assembly)
            End If
            Return resourceMan
        End Get
    End Property

    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Friend Shared Property Culture() As CultureInfo
        Get
            Return resourceCulture
        End Get
        Set(ByVal value As CultureInfo)
            resourceCulture = value
        End Set
    End Property

    Friend Shared ReadOnly Property AllowForceValid() As String
        Get
            Return ResourceManager.GetString("AllowForceValid", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property AllowForceValidTooltip() As String
        Get
            Return ResourceManager.GetString("AllowForceValidTooltip", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property AutomaticNavigation() As String
        Get
            Return ResourceManager.GetString("AutomaticNavigation", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property AutomaticNavigationTooltip() As String
        Get
            Return ResourceManager.GetString("AutomaticNavigationTooltip", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property DefaultMethodName() As String
        Get
            Return ResourceManager.GetString("DefaultMethodName", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Delete() As String
        Get
            Return ResourceManager.GetString("Delete", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property DisplayConfidence() As String
        Get
            Return ResourceManager.GetString("DisplayConfidence", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property DisplayConfidenceTooltip() As String
        Get
            Return ResourceManager.GetString("DisplayConfidenceTooltip", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property DocumentReviewSettings() As String
        Get
            Return ResourceManager.GetString("DocumentReviewSettings", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property EmptyName() As String
        Get
            Return ResourceManager.GetString("EmptyName", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property INFO_EnterName() As String
        Get
            Return ResourceManager.GetString("INFO_EnterName", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property InvalidChars() As String
        Get
            Return ResourceManager.GetString("InvalidChars", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MethodExists() As String
        Get
            Return ResourceManager.GetString("MethodExists", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Name() As String
        Get
            Return ResourceManager.GetString("Name", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ScriptMethodChanged() As String
        Get
            Return ResourceManager.GetString("ScriptMethodChanged", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Type() As String
        Get
            Return ResourceManager.GetString("Type", resourceCulture)
        End Get
    End Property
End Class
