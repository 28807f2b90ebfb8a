'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class clsFieldGroups_lng

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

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
                resourceMan = New Global.System.Resources.ResourceManager("Galtarix.ProjectExtension.clsFieldGroups_lng", GetType(clsFieldGroups_lng).Assembly)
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

    Friend Shared ReadOnly Property AdditionalFields() As String
        Get
            Return ResourceManager.GetString("AdditionalFields", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Amounts() As String
        Get
            Return ResourceManager.GetString("Amounts", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Custom() As String
        Get
            Return ResourceManager.GetString("Custom", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Dates() As String
        Get
            Return ResourceManager.GetString("Dates", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ErrorDeletingFieldGroup() As String
        Get
            Return ResourceManager.GetString("ErrorDeletingFieldGroup", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ErrorInvalidFieldIndex() As String
        Get
            Return ResourceManager.GetString("ErrorInvalidFieldIndex", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ErrorInvalidGroupIndex() As String
        Get
            Return ResourceManager.GetString("ErrorInvalidGroupIndex", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Order() As String
        Get
            Return ResourceManager.GetString("Order", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TaxGroup2() As String
        Get
            Return ResourceManager.GetString("TaxGroup2", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TaxGroup3() As String
        Get
            Return ResourceManager.GetString("TaxGroup3", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TaxGroup4() As String
        Get
            Return ResourceManager.GetString("TaxGroup4", resourceCulture)
        End Get
    End Property
End Class
