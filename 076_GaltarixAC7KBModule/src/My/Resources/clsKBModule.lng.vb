' Gives the rest of the assembly typed, read-only access to a set of localized text resources, one
' shared property per resource key. Every string property calls the ResourceManager property,
' which builds a single ResourceManager on first use and then reuses it. The lookup passes the
' shared Culture value. While Culture is unset, the runtime picks the resources for the thread's
' current UI culture. No order of calls is needed: the first string read sets up the manager.
Option Strict On
Option Explicit On

Namespace My.Resources
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class clsKBModule_lng

    ''' <summary>
    ''' Cached manager shared by every accessor; it stays Nothing until the ResourceManager property
    ''' is first read.
    ''' </summary>
    Private Shared resourceMan As Global.System.Resources.ResourceManager

    ''' <summary>
    ''' Culture used for every lookup; while it stays Nothing, GetString falls back to the thread's
    ''' CurrentUICulture.
    ''' </summary>
    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    Friend Sub New()
    End Sub

    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            ' Created lazily and kept for all later calls, so the assembly's resources are bound
            ' only once.
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                ' The base name must match the full name of the embedded resource in this
                ' assembly. If it does not, the first GetString call throws
                ' MissingManifestResourceException instead of returning text.
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.AC7.KBModule.clsKBModule_lng", GetType(clsKBModule_lng).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property

    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set(ByVal value As Global.System.Globalization.CultureInfo)
            resourceCulture = value
        End Set
    End Property

    Friend Shared ReadOnly Property BatchClass() As String
        Get
            ' GetString returns Nothing for a key that is absent from both the chosen culture and
            ' the neutral resources. CStr keeps it as Nothing, so callers may receive Nothing
            ' rather than an empty string.
            Return CStr(ResourceManager.GetString("BatchClass", Culture))
        End Get
    End Property

    Friend Shared ReadOnly Property BatchClosed() As String
        Get
            Return CStr(ResourceManager.GetString("BatchClosed", Culture))
        End Get
    End Property

    Friend Shared ReadOnly Property BatchClosedWithError() As String
        Get
            Return CStr(ResourceManager.GetString("BatchClosedWithError", Culture))
        End Get
    End Property

    Friend Shared ReadOnly Property BatchClosedWithWarning() As String
        Get
            Return CStr(ResourceManager.GetString("BatchClosedWithWarning", Culture))
        End Get
    End Property

    Friend Shared ReadOnly Property BatchNotEnabled() As String
        Get
            Return CStr(ResourceManager.GetString("BatchNotEnabled", Culture))
        End Get
    End Property

    Friend Shared ReadOnly Property BatchOpened() As String
        Get
            Return CStr(ResourceManager.GetString("BatchOpened", Culture))
        End Get
    End Property

    Friend Shared ReadOnly Property BatchSuspended() As String
        Get
            Return CStr(ResourceManager.GetString("BatchSuspended", Culture))
        End Get
    End Property

    Friend Shared ReadOnly Property ErrorInFunction() As String
        Get
            Return CStr(ResourceManager.GetString("ErrorInFunction", Culture))
        End Get
    End Property

    Friend Shared ReadOnly Property Info_LoginToAscentSuccessful() As String
        Get
            Return CStr(ResourceManager.GetString("Info_LoginToAscentSuccessful", Culture))
        End Get
    End Property

    Friend Shared ReadOnly Property Info_LogoutFromAscentSuccessful() As String
        Get
            Return CStr(ResourceManager.GetString("Info_LogoutFromAscentSuccessful", Culture))
        End Get
    End Property

    Friend Shared ReadOnly Property Log_VersionInfo() As String
        Get
            Return CStr(ResourceManager.GetString("Log_VersionInfo", Culture))
        End Get
    End Property

    Friend Shared ReadOnly Property MaxDocCountReached() As String
        Get
            Return CStr(ResourceManager.GetString("MaxDocCountReached", Culture))
        End Get
    End Property

    Friend Shared ReadOnly Property NoActiveBatch() As String
        Get
            Return CStr(ResourceManager.GetString("NoActiveBatch", Culture))
        End Get
    End Property

    Friend Shared ReadOnly Property SwitchActiveBatchManager() As String
        Get
            Return CStr(ResourceManager.GetString("SwitchActiveBatchManager", Culture))
        End Get
    End Property

    Friend Shared ReadOnly Property XDocsCopiedGeneric() As String
        Get
            Return CStr(ResourceManager.GetString("XDocsCopiedGeneric", Culture))
        End Get
    End Property

    Friend Shared ReadOnly Property XDocsCopiedSpecific() As String
        Get
            ' Like every accessor above, this reads the text anew on each call using the current
            ' Culture, so nothing is cached per string.
            Return CStr(ResourceManager.GetString("XDocsCopiedSpecific", Culture))
        End Get
    End Property

End Class
End Namespace
