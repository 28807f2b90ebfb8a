' Exposes the texts of the dlgDatabaseSelect_lng resource set as shared read-only String
' properties. Each property passes its own name as the key to one ResourceManager that is created
' on first use. dlgDatabaseSelect's Load handler reads associativeSearch, fuzzy, remoteFuzzy and
' sql in that order to label indexes 0 to 3 of its database type selector, so the order of those
' reads must stay in step with the selector's items.
Option Explicit On
Option Infer Off
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class dlgDatabaseSelect_lng

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    Friend Sub New()
        MyBase.New()
    End Sub

    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                ' The base name must match the manifest name of the embedded resource in this
                ' assembly, otherwise the first GetString call throws
                ' MissingManifestResourceException.
                resourceMan = New Global.System.Resources.ResourceManager("Galtarix.ProjectExtension.dlgDatabaseSelect_lng", GetType(dlgDatabaseSelect_lng).Assembly)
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

    Friend Shared ReadOnly Property associativeSearch() As String
        Get
            ' While resourceCulture is Nothing, GetString uses the current UI culture and falls
            ' back to the neutral resources. A key missing from every fallback level returns
            ' Nothing, which would leave the radio button label blank.
            Return ResourceManager.GetString("associativeSearch", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property fuzzy() As String
        Get
            Return ResourceManager.GetString("fuzzy", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property remoteFuzzy() As String
        Get
            Return ResourceManager.GetString("remoteFuzzy", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property sql() As String
        Get
            Return ResourceManager.GetString("sql", resourceCulture)
        End Get
    End Property
End Class
