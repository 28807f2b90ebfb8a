' Exposes the localized text of the zone settings dialog as shared read-only string properties,
' each reading one named entry from an embedded resource set. Every property goes through a single
' ResourceManager, created on first use and tied to this class's assembly. Every lookup also
' passes the shared culture override. Setting Culture before reading a string picks which
' localized version comes back, and leaving it Nothing makes ResourceManager fall back to the
' current UI culture. Instances hold no state of their own.
Option Strict Off
Option Explicit On
Imports System
Imports System.Globalization
Imports System.Resources
<System.CodeDom.Compiler.GeneratedCode("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
 System.Diagnostics.DebuggerNonUserCode()> _
Friend Class dlgZoneSettings_lng

    ''' <summary>
    ''' Cached manager shared by all lookups; it stays Nothing until ResourceManager is first read.
    ''' </summary>
    Private Shared resourceMan As ResourceManager

    ''' <summary>
    ''' Culture override passed to every GetString call below; it is Nothing until Culture is set.
    ''' </summary>
    Private Shared resourceCulture As CultureInfo

    Friend Sub New()
        MyBase.New()
    End Sub

    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared ReadOnly Property ResourceManager() As ResourceManager
        Get
            ' Lazy creation without a lock, so two threads arriving together may each build a
            ' manager and the later assignment replaces the earlier one; both read the same
            ' resources.
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                ' The base name must match the manifest name of the embedded resources in this
                ' assembly, or lookups fail with MissingManifestResourceException.
                Dim temp As ResourceManager = New ResourceManager("Galtarix.Locator.A2iAZone.dlgZoneSettings_lng", GetType(dlgZoneSettings_lng).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property

    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared Property Culture() As CultureInfo
        Get
            Return resourceCulture
        End Get
        Set(ByVal value As CultureInfo)
            ' Because the field is shared, a new value changes the result of every later lookup in
            ' this class, not just the caller's.
            resourceCulture = value
        End Set
    End Property

    Friend Shared ReadOnly Property BRInfoNotAvailable() As String
        Get
            ' GetString walks the culture fallback chain down to the neutral resources and returns
            ' Nothing if no resource set holds the key.
            Return ResourceManager.GetString("BRInfoNotAvailable", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property BRNotApplicable() As String
        Get
            Return ResourceManager.GetString("BRNotApplicable", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property BROnlyWithReg() As String
        Get
            Return ResourceManager.GetString("BROnlyWithReg", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' As in every property here, the key string is identical to the property name, so renaming one
    ''' without the other silently breaks that lookup.
    ''' </summary>
    Friend Shared ReadOnly Property Confidence() As String
        Get
            Return ResourceManager.GetString("Confidence", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property DefaultOcr() As String
        Get
            Return ResourceManager.GetString("DefaultOcr", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property DefaultOmr() As String
        Get
            Return ResourceManager.GetString("DefaultOmr", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property HeaderHeight() As String
        Get
            Return ResourceManager.GetString("HeaderHeight", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property HeaderLeft() As String
        Get
            Return ResourceManager.GetString("HeaderLeft", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property HeaderTop() As String
        Get
            Return ResourceManager.GetString("HeaderTop", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property HeaderWidth() As String
        Get
            Return ResourceManager.GetString("HeaderWidth", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Last() As String
        Get
            Return ResourceManager.GetString("Last", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Name() As String
        Get
            Return ResourceManager.GetString("Name", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NameExists() As String
        Get
            Return ResourceManager.GetString("NameExists", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property None() As String
        Get
            Return ResourceManager.GetString("None", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property OCR() As String
        Get
            Return ResourceManager.GetString("OCR", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property OMR() As String
        Get
            Return ResourceManager.GetString("OMR", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property OMRSettings() As String
        Get
            Return ResourceManager.GetString("OMRSettings", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Result() As String
        Get
            Return ResourceManager.GetString("Result", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property SettingsForZone() As String
        Get
            ' Singular and plural forms are separate resource entries, so each must be translated
            ' on its own.
            Return ResourceManager.GetString("SettingsForZone", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property SettingsForZones() As String
        Get
            Return ResourceManager.GetString("SettingsForZones", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property UnknownName() As String
        Get
            Return ResourceManager.GetString("UnknownName", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ZoneIsMemberOf() As String
        Get
            ' Same pattern as the other properties, with the same culture and
            ' Nothing-on-missing-key behaviour.
            Return ResourceManager.GetString("ZoneIsMemberOf", resourceCulture)
        End Get
    End Property
End Class
