' Serves the texts of the dlgDatabaseSettingsRemoteFuzzy_lng resource set as shared read-only
' String properties. Every property hands its own name as the key, together with resourceCulture,
' to a single ResourceManager that is built on the first read. Assigning Culture before reading a
' property changes the language of every later read from this class. It leaves the other _lng
' classes untouched, because each of them keeps its own culture field and its own manager.
Option Explicit On
Option Infer Off
''' <summary>
''' DebuggerNonUserCode makes the debugger step over these members by default, so breakpoints inside
''' them are skipped unless Just My Code is turned off.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class dlgDatabaseSettingsRemoteFuzzy_lng

    ''' <summary>
    ''' Stays Nothing until ResourceManager is first read. From then on, the same instance serves
    ''' every lookup in this class.
    ''' </summary>
    Private Shared resourceMan As Global.System.Resources.ResourceManager

    ''' <summary>
    ''' Nothing means each lookup uses the thread's current UI culture at the time of the call.
    ''' Because the field is Shared, one assignment affects every caller in the process.
    ''' </summary>
    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    ''' <summary>
    ''' All members are Shared, so no instance is needed. Friend keeps any construction inside this
    ''' assembly.
    ''' </summary>
    Friend Sub New()
        MyBase.New()
    End Sub

    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                ' This name has to equal the embedded resource's manifest name, which is root
                ' namespace plus file name. If either one is renamed without the other, every
                ' property below throws on first use.
                resourceMan = New Global.System.Resources.ResourceManager("Galtarix.ProjectExtension.dlgDatabaseSettingsRemoteFuzzy_lng", GetType(dlgDatabaseSettingsRemoteFuzzy_lng).Assembly)
            End If
            Return resourceMan
        End Get
    End Property

    ''' <summary>
    ''' EditorBrowsable Advanced hides this member from IntelliSense unless advanced members are
    ''' shown. It has no effect at run time.
    ''' </summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set(ByVal value As Global.System.Globalization.CultureInfo)
            resourceCulture = value
        End Set
    End Property

    Friend Shared ReadOnly Property AbortRetryIgnore() As String
        Get
            ' The key must match the resource entry name exactly, because the manager's IgnoreCase
            ' is left at its default of False.
            Return ResourceManager.GetString("AbortRetryIgnore", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property AltHostsConfigured() As String
        Get
            Return ResourceManager.GetString("AltHostsConfigured", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property CannotConnect() As String
        Get
            Return ResourceManager.GetString("CannotConnect", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Connect() As String
        Get
            Return ResourceManager.GetString("Connect", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Connected() As String
        Get
            Return ResourceManager.GetString("Connected", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property DatabaseNameEmpty() As String
        Get
            Return ResourceManager.GetString("DatabaseNameEmpty", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property DBDoesNotExist() As String
        Get
            Return ResourceManager.GetString("DBDoesNotExist", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property DialogCaption() As String
        Get
            Return ResourceManager.GetString("DialogCaption", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Disconnect() As String
        Get
            Return ResourceManager.GetString("Disconnect", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Disconnected() As String
        Get
            Return ResourceManager.GetString("Disconnected", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property FieldIsNotSelectedForFuzzySearch() As String
        Get
            Return ResourceManager.GetString("FieldIsNotSelectedForFuzzySearch", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property FieldIsSelectedForFiltering() As String
        Get
            Return ResourceManager.GetString("FieldIsSelectedForFiltering", resourceCulture)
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

    Friend Shared ReadOnly Property NoDBSelected() As String
        Get
            Return ResourceManager.GetString("NoDBSelected", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property OkCancel() As String
        Get
            Return ResourceManager.GetString("OkCancel", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' As with every property here, a key found neither in the chosen culture nor in the neutral
    ''' resources returns Nothing rather than throwing.
    ''' </summary>
    Friend Shared ReadOnly Property ServerDoesNotExist() As String
        Get
            Return ResourceManager.GetString("ServerDoesNotExist", resourceCulture)
        End Get
    End Property
End Class
