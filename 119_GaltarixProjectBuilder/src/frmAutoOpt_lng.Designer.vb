'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Friend Class frmAutoOpt_lng

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    Friend Sub New()
    End Sub

    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectBuilder.frmAutoOpt_lng", GetType(Global.Galtarix.ProjectBuilder.frmAutoOpt_lng).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property

    '''<summary>
    '''  Overrides the current thread's CurrentUICulture property for all
    '''  resource lookups using this strongly typed resource class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set
            resourceCulture = value
        End Set
    End Property

    Friend Shared ReadOnly Property ApplyChanges() As String
        Get
            Return ResourceManager.GetString("ApplyChanges", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property DocumentSet() As String
        Get
            Return ResourceManager.GetString("DocumentSet", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property DocumentSubSet() As String
        Get
            Return ResourceManager.GetString("DocumentSubSet", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property LastPrecision() As String
        Get
            Return ResourceManager.GetString("LastPrecision", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property LastPrecisionAt() As String
        Get
            Return ResourceManager.GetString("LastPrecisionAt", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MaxPrecision() As String
        Get
            Return ResourceManager.GetString("MaxPrecision", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property OptimizeWith() As String
        Get
            Return ResourceManager.GetString("OptimizeWith", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property OptReached100() As String
        Get
            Return ResourceManager.GetString("OptReached100", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property PressStop() As String
        Get
            Return ResourceManager.GetString("PressStop", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property SelectTestset() As String
        Get
            Return ResourceManager.GetString("SelectTestset", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property SpecifyBaseDir() As String
        Get
            Return ResourceManager.GetString("SpecifyBaseDir", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TestMaxFeatureLen() As String
        Get
            Return ResourceManager.GetString("TestMaxFeatureLen", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TestMaxFeatures() As String
        Get
            Return ResourceManager.GetString("TestMaxFeatures", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TestMinClassEntropy() As String
        Get
            Return ResourceManager.GetString("TestMinClassEntropy", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TestMinFeatureLen() As String
        Get
            Return ResourceManager.GetString("TestMinFeatureLen", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TestMinFrequency() As String
        Get
            Return ResourceManager.GetString("TestMinFrequency", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TestOrgSettings() As String
        Get
            Return ResourceManager.GetString("TestOrgSettings", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property UseFuzzyMatchFALSE() As String
        Get
            Return ResourceManager.GetString("UseFuzzyMatchFALSE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property UseFuzzyMatchTRUE() As String
        Get
            Return ResourceManager.GetString("UseFuzzyMatchTRUE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property UseWordStartFALSE() As String
        Get
            Return ResourceManager.GetString("UseWordStartFALSE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property UseWordStartTRUE() As String
        Get
            Return ResourceManager.GetString("UseWordStartTRUE", resourceCulture)
        End Get
    End Property
End Class
