'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
 Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
Friend Class frmZoneView_lng
    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
    Friend Sub New()
        MyBase.New()
    End Sub

    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Locator.AdvZone.frmZoneView_lng", GetType(frmZoneView_lng).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property

    '''<summary>
    '''  Overrides the current thread's CurrentUICulture property for all
    '''  resource lookups using this strongly typed resource class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set(ByVal value As Global.System.Globalization.CultureInfo)
            resourceCulture = value
        End Set
    End Property

    Friend Shared ReadOnly Property Anchor() As String
        Get
            Return ResourceManager.GetString("Anchor", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ColorNotSupported() As String
        Get
            Return ResourceManager.GetString("ColorNotSupported", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property DeleteAnchorSingle() As String
        Get
            Return ResourceManager.GetString("DeleteAnchorSingle", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property DeleteZone() As String
        Get
            Return ResourceManager.GetString("DeleteZone", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property InvalidAnchorAppendix() As String
        Get
            Return ResourceManager.GetString("InvalidAnchorAppendix", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NoBackgroundRemoval() As String
        Get
            Return ResourceManager.GetString("NoBackgroundRemoval", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property notclassified() As String
        Get
            Return ResourceManager.GetString("notclassified", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ReferenceDoc() As String
        Get
            Return ResourceManager.GetString("ReferenceDoc", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property SampleDocuments() As String
        Get
            Return ResourceManager.GetString("SampleDocuments", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TestDocuments() As String
        Get
            Return ResourceManager.GetString("TestDocuments", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TT_AddAnchor_Text() As String
        Get
            Return ResourceManager.GetString("TT_AddAnchor_Text", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TT_AddAnchor_Title() As String
        Get
            Return ResourceManager.GetString("TT_AddAnchor_Title", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TT_AddOmrGroupZone_Text() As String
        Get
            Return ResourceManager.GetString("TT_AddOmrGroupZone_Text", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TT_AddOmrGroupZone_Title() As String
        Get
            Return ResourceManager.GetString("TT_AddOmrGroupZone_Title", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TT_AddOmrZone_Text() As String
        Get
            Return ResourceManager.GetString("TT_AddOmrZone_Text", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TT_AddOmrZone_Title() As String
        Get
            Return ResourceManager.GetString("TT_AddOmrZone_Title", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TT_AddTextZone_Text() As String
        Get
            Return ResourceManager.GetString("TT_AddTextZone_Text", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TT_AddTextZone_Title() As String
        Get
            Return ResourceManager.GetString("TT_AddTextZone_Title", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TT_BestFit_Text() As String
        Get
            Return ResourceManager.GetString("TT_BestFit_Text", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TT_BestFit_Title() As String
        Get
            Return ResourceManager.GetString("TT_BestFit_Title", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TT_DoRegistration_Text() As String
        Get
            Return ResourceManager.GetString("TT_DoRegistration_Text", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TT_DoRegistration_Title() As String
        Get
            Return ResourceManager.GetString("TT_DoRegistration_Title", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TT_Help_Text() As String
        Get
            Return ResourceManager.GetString("TT_Help_Text", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TT_Help_Title() As String
        Get
            Return ResourceManager.GetString("TT_Help_Title", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TT_NextDoc_Text() As String
        Get
            Return ResourceManager.GetString("TT_NextDoc_Text", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TT_NextDoc_Title() As String
        Get
            Return ResourceManager.GetString("TT_NextDoc_Title", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TT_NextPage_Text() As String
        Get
            Return ResourceManager.GetString("TT_NextPage_Text", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TT_NextPage_Title() As String
        Get
            Return ResourceManager.GetString("TT_NextPage_Title", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TT_PrevDoc_Text() As String
        Get
            Return ResourceManager.GetString("TT_PrevDoc_Text", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TT_PrevDoc_Title() As String
        Get
            Return ResourceManager.GetString("TT_PrevDoc_Title", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TT_PrevPage_Text() As String
        Get
            Return ResourceManager.GetString("TT_PrevPage_Text", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TT_PrevPage_Title() As String
        Get
            Return ResourceManager.GetString("TT_PrevPage_Title", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TT_SelectionMode_Text() As String
        Get
            Return ResourceManager.GetString("TT_SelectionMode_Text", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TT_SelectionMode_Title() As String
        Get
            Return ResourceManager.GetString("TT_SelectionMode_Title", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TT_ShowBW_Text() As String
        Get
            Return ResourceManager.GetString("TT_ShowBW_Text", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TT_ShowBW_Title() As String
        Get
            Return ResourceManager.GetString("TT_ShowBW_Title", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TT_ShowFO_Text() As String
        Get
            Return ResourceManager.GetString("TT_ShowFO_Text", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TT_ShowFO_Title() As String
        Get
            Return ResourceManager.GetString("TT_ShowFO_Title", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TT_Source_Text() As String
        Get
            Return ResourceManager.GetString("TT_Source_Text", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TT_Source_Title() As String
        Get
            Return ResourceManager.GetString("TT_Source_Title", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TT_ZoomIn_Text() As String
        Get
            Return ResourceManager.GetString("TT_ZoomIn_Text", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TT_ZoomIn_Title() As String
        Get
            Return ResourceManager.GetString("TT_ZoomIn_Title", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TT_ZoomOut_Text() As String
        Get
            Return ResourceManager.GetString("TT_ZoomOut_Text", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TT_ZoomOut_Title() As String
        Get
            Return ResourceManager.GetString("TT_ZoomOut_Title", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ZoneName() As String
        Get
            Return ResourceManager.GetString("ZoneName", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ZoneSettings() As String
        Get
            Return ResourceManager.GetString("ZoneSettings", resourceCulture)
        End Get
    End Property
End Class
