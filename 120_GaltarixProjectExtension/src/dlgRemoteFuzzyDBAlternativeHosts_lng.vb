' Provides the localized texts of the dlgRemoteFuzzyDBAlternativeHosts_lng resource set through
' shared read-only String properties. Each read asks one lazily created ResourceManager for the
' key that equals the property name, using the culture stored in resourceCulture. The Culture
' property and the manager are shared by all callers. Setting Culture first and then reading texts
' therefore yields that language, while leaving Culture at Nothing follows the UI culture of
' whichever thread reads.
Option Explicit On
Option Infer Off
''' <summary>
''' Because of DebuggerNonUserCode, stepping into any of these getters lands back in the caller
''' instead of inside the lookup.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class dlgRemoteFuzzyDBAlternativeHosts_lng

    ''' <summary>
    ''' Filled on the first access to ResourceManager and reused afterwards. The manager caches the
    ''' resource sets it loads, so repeated reads avoid reloading them.
    ''' </summary>
    Private Shared resourceMan As Global.System.Resources.ResourceManager

    ''' <summary>
    ''' Passed to every GetString call below. Nothing defers the choice to
    ''' CultureInfo.CurrentUICulture at each lookup.
    ''' </summary>
    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    ''' <summary>
    ''' Only Shared members exist, so nothing needs an instance. The Friend constructor keeps
    ''' instantiation within this assembly.
    ''' </summary>
    Friend Sub New()
        MyBase.New()
    End Sub

    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                ' The ResourceManager is tied to this class's assembly and to this exact manifest
                ' name. A mismatch surfaces as MissingManifestResourceException on the first text
                ' read, not here.
                resourceMan = New Global.System.Resources.ResourceManager("Galtarix.ProjectExtension.dlgRemoteFuzzyDBAlternativeHosts_lng", GetType(dlgRemoteFuzzyDBAlternativeHosts_lng).Assembly)
            End If
            Return resourceMan
        End Get
    End Property

    ''' <summary>
    ''' Shown in IntelliSense only when advanced members are enabled. This affects neither behaviour
    ''' nor accessibility.
    ''' </summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set(ByVal value As Global.System.Globalization.CultureInfo)
            ' No validation is done on the value. An assignment applies to lookups made after it,
            ' and text already placed on controls keeps its old language.
            resourceCulture = value
        End Set
    End Property

    Friend Shared ReadOnly Property CannotConnect() As String
        Get
            ' The lookup searches the specific culture, then its parent, then the neutral
            ' resources, and stops at the first match.
            Return ResourceManager.GetString("CannotConnect", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property DBAccessType() As String
        Get
            Return ResourceManager.GetString("DBAccessType", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property DBDoesNotExist() As String
        Get
            Return ResourceManager.GetString("DBDoesNotExist", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property DBNotValid() As String
        Get
            Return ResourceManager.GetString("DBNotValid", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property DBSuccess() As String
        Get
            Return ResourceManager.GetString("DBSuccess", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property DialogCaption() As String
        Get
            Return ResourceManager.GetString("DialogCaption", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property eDBAny() As String
        Get
            ' The key is passed verbatim, including its lowercase prefix, so the resource entry
            ' must carry the same spelling.
            Return ResourceManager.GetString("eDBAny", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property eDBExtraction() As String
        Get
            Return ResourceManager.GetString("eDBExtraction", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property eDBValidation() As String
        Get
            Return ResourceManager.GetString("eDBValidation", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property HostName() As String
        Get
            Return ResourceManager.GetString("HostName", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property HostNameEmpty() As String
        Get
            Return ResourceManager.GetString("HostNameEmpty", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property HostNameInvalid() As String
        Get
            Return ResourceManager.GetString("HostNameInvalid", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property InstanceName() As String
        Get
            Return ResourceManager.GetString("InstanceName", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property InstDefault() As String
        Get
            Return ResourceManager.GetString("InstDefault", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property InstLoadBalancer() As String
        Get
            Return ResourceManager.GetString("InstLoadBalancer", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Port() As String
        Get
            ' Returns the stored text as is. Any formatting or placeholder substitution is left to
            ' the caller.
            Return ResourceManager.GetString("Port", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property PortNotNumeric() As String
        Get
            Return ResourceManager.GetString("PortNotNumeric", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property PortRangeInvalid() As String
        Get
            Return ResourceManager.GetString("PortRangeInvalid", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property PrimaryDBDoesNotExist() As String
        Get
            Return ResourceManager.GetString("PrimaryDBDoesNotExist", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property PrimaryHostAndDBSuccess() As String
        Get
            Return ResourceManager.GetString("PrimaryHostAndDBSuccess", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property PrimaryHostNotReachable() As String
        Get
            Return ResourceManager.GetString("PrimaryHostNotReachable", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property UnexpectedError() As String
        Get
            ' Like every other key in this class, a missing entry comes back as Nothing, so
            ' callers that concatenate or display the result get no text.
            Return ResourceManager.GetString("UnexpectedError", resourceCulture)
        End Get
    End Property
End Class
