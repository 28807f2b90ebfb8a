Option Strict Off
Option Explicit On
Namespace My.Resources
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class ctlStructureMethods_lng

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    Friend Sub New()
        MyBase.New()
    End Sub

    '<summary>
    '  Returns the cached ResourceManager instance used by this class.
    '</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectExtension.ctlStructureMethods_lng", GetType(ctlStructureMethods_lng).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property

    '<summary>
    '  Overrides the current thread's CurrentUICulture property for all
    '  resource lookups using this strongly typed resource class.
    '</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set(ByVal value As Global.System.Globalization.CultureInfo)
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
End Namespace
