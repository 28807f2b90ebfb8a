<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class ctlAdvanced_lng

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
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Locator.Table.ctlAdvanced_lng", GetType(ctlAdvanced_lng).Assembly)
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

    Friend Shared ReadOnly Property COLHEADER_Column() As String
        Get
            Return ResourceManager.GetString("COLHEADER_Column", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property COLHEADER_DestColumn() As String
        Get
            Return ResourceManager.GetString("COLHEADER_DestColumn", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property COLHEADER_Locator() As String
        Get
            Return ResourceManager.GetString("COLHEADER_Locator", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property COLHEADER_Threshold() As String
        Get
            Return ResourceManager.GetString("COLHEADER_Threshold", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property optONLN0() As String
        Get
            Return ResourceManager.GetString("optONLN0", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property optONLN1() As String
        Get
            Return ResourceManager.GetString("optONLN1", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TOOLTIP_ColumnNameMissing() As String
        Get
            Return ResourceManager.GetString("TOOLTIP_ColumnNameMissing", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TOOLTIP_DestColumnNameMissing() As String
        Get
            Return ResourceManager.GetString("TOOLTIP_DestColumnNameMissing", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TOOLTIP_LocatorNameMissing() As String
        Get
            Return ResourceManager.GetString("TOOLTIP_LocatorNameMissing", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TOOLTIP_Row() As String
        Get
            Return ResourceManager.GetString("TOOLTIP_Row", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property WarningNoGCID() As String
        Get
            Return ResourceManager.GetString("WarningNoGCID", resourceCulture)
        End Get
    End Property
End Class
