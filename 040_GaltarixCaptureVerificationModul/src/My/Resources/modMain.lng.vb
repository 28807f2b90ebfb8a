' Exposes the modMain_lng localized strings as shared read-only properties, using the same lazily
' created manager and shared culture as modBatch_lng but with its own manager, base name and
' culture field. Every string property reads through ResourceManager with resourceCulture, so
' setting Culture here affects only these five entries.
Option Strict On
Option Explicit On


Namespace My.Resources

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class modMain_lng

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        ''' <summary>
        ''' Nothing by default, so lookups use the thread's CurrentUICulture; this is independent of
        ''' modBatch_lng.Culture.
        ''' </summary>
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
            MyBase.New()
        End Sub

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                ' The manager is built on first access from the manifest name below in this
                ' class's assembly, and later reads reuse it.
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Capture.Verification.Module.modMain_lng", GetType(modMain_lng).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property

        Friend Shared ReadOnly Property Info_KCSupportsReporting As String
            Get
                Return ResourceManager.GetString("Info_KCSupportsReporting", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LicVal As String
            Get
                Return ResourceManager.GetString("LicVal", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' This is the only key here that differs from its property name: the key "no dongle"
        ''' contains a space, which a Visual Basic identifier cannot, so the property is named
        ''' no_dongle. Renaming either side breaks the lookup.
        ''' </summary>
        Friend Shared ReadOnly Property no_dongle As String
            Get
                Return ResourceManager.GetString("no dongle", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NoAccessRights As String
            Get
                Return ResourceManager.GetString("NoAccessRights", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property StartupMessage As String
            Get
                Return ResourceManager.GetString("StartupMessage", resourceCulture)
            End Get
        End Property

    End Class
End Namespace
