'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
 System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Friend Class dlgValidateLicence_lng
    
    Private Shared resourceMan As Global.System.Resources.ResourceManager
    
    Private Shared resourceCulture As Global.System.Globalization.CultureInfo
    
    Friend Sub New()
        MyBase.New
    End Sub
    
    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectBuilder.dlgValidateLicence_lng", GetType(dlgValidateLicence_lng).Assembly)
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
    
    Friend Shared ReadOnly Property Allowed() As String
        Get
            Return ResourceManager.GetString("Allowed", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Clarity() As String
        Get
            Return ResourceManager.GetString("Clarity", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ClarityUsedButNotLicensed() As String
        Get
            Return ResourceManager.GetString("ClarityUsedButNotLicensed", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Comment() As String
        Get
            Return ResourceManager.GetString("Comment", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Content_Classification() As String
        Get
            Return ResourceManager.GetString("Content Classification", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property correction() As String
        Get
            Return ResourceManager.GetString("correction", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property CursiveRecognitionUsedButNotLicensed() As String
        Get
            Return ResourceManager.GetString("CursiveRecognitionUsedButNotLicensed", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property docreviewbatch() As String
        Get
            Return ResourceManager.GetString("docreviewbatch", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property docreviewclass() As String
        Get
            Return ResourceManager.GetString("docreviewclass", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Error_103() As String
        Get
            Return ResourceManager.GetString("Error_103", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Error_104() As String
        Get
            Return ResourceManager.GetString("Error_104", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Error_12() As String
        Get
            Return ResourceManager.GetString("Error_12", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Error_17() As String
        Get
            Return ResourceManager.GetString("Error_17", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Error_18() As String
        Get
            Return ResourceManager.GetString("Error_18", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Error_19() As String
        Get
            Return ResourceManager.GetString("Error_19", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Error_20() As String
        Get
            Return ResourceManager.GetString("Error_20", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Error_21() As String
        Get
            Return ResourceManager.GetString("Error_21", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Error_22() As String
        Get
            Return ResourceManager.GetString("Error_22", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Error_23() As String
        Get
            Return ResourceManager.GetString("Error_23", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Error_24() As String
        Get
            Return ResourceManager.GetString("Error_24", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Error_25() As String
        Get
            Return ResourceManager.GetString("Error_25", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Error_26() As String
        Get
            Return ResourceManager.GetString("Error_26", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Error_27() As String
        Get
            Return ResourceManager.GetString("Error_27", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Error_28() As String
        Get
            Return ResourceManager.GetString("Error_28", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Error_29() As String
        Get
            Return ResourceManager.GetString("Error_29", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Error_33() As String
        Get
            Return ResourceManager.GetString("Error_33", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Error_34() As String
        Get
            Return ResourceManager.GetString("Error_34", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Error_35() As String
        Get
            Return ResourceManager.GetString("Error_35", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Error_36() As String
        Get
            Return ResourceManager.GetString("Error_36", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Error_37() As String
        Get
            Return ResourceManager.GetString("Error_37", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Error_38() As String
        Get
            Return ResourceManager.GetString("Error_38", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Error_41() As String
        Get
            Return ResourceManager.GetString("Error_41", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Error_42() As String
        Get
            Return ResourceManager.GetString("Error_42", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Error_43() As String
        Get
            Return ResourceManager.GetString("Error_43", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Error_44() As String
        Get
            Return ResourceManager.GetString("Error_44", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Error_45() As String
        Get
            Return ResourceManager.GetString("Error_45", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Error_48() As String
        Get
            Return ResourceManager.GetString("Error_48", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Error_49() As String
        Get
            Return ResourceManager.GetString("Error_49", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Error_50() As String
        Get
            Return ResourceManager.GetString("Error_50", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Error_987() As String
        Get
            Return ResourceManager.GetString("Error_987", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Error_PostFix() As String
        Get
            Return ResourceManager.GetString("Error_PostFix", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Feature() As String
        Get
            Return ResourceManager.GetString("Feature", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GrpHeader() As String
        Get
            Return ResourceManager.GetString("GrpHeader", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GrpHeaderWithAppName() As String
        Get
            Return ResourceManager.GetString("GrpHeaderWithAppName", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property KeyingModulesCor() As String
        Get
            Return ResourceManager.GetString("KeyingModulesCor", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property KeyingModulesDR() As String
        Get
            Return ResourceManager.GetString("KeyingModulesDR", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property KeyingModulesVal() As String
        Get
            Return ResourceManager.GetString("KeyingModulesVal", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property KeyingModulesVer() As String
        Get
            Return ResourceManager.GetString("KeyingModulesVer", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Layout_Classification() As String
        Get
            Return ResourceManager.GetString("Layout Classification", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LicNumOfFields() As String
        Get
            Return ResourceManager.GetString("LicNumOfFields", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Name_103() As String
        Get
            Return ResourceManager.GetString("Name_103", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Name_104() As String
        Get
            Return ResourceManager.GetString("Name_104", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Name_12() As String
        Get
            Return ResourceManager.GetString("Name_12", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Name_17() As String
        Get
            Return ResourceManager.GetString("Name_17", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Name_18() As String
        Get
            Return ResourceManager.GetString("Name_18", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Name_19() As String
        Get
            Return ResourceManager.GetString("Name_19", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Name_20() As String
        Get
            Return ResourceManager.GetString("Name_20", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Name_21() As String
        Get
            Return ResourceManager.GetString("Name_21", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Name_22() As String
        Get
            Return ResourceManager.GetString("Name_22", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Name_23() As String
        Get
            Return ResourceManager.GetString("Name_23", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Name_24() As String
        Get
            Return ResourceManager.GetString("Name_24", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Name_25() As String
        Get
            Return ResourceManager.GetString("Name_25", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Name_26() As String
        Get
            Return ResourceManager.GetString("Name_26", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Name_27() As String
        Get
            Return ResourceManager.GetString("Name_27", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Name_28() As String
        Get
            Return ResourceManager.GetString("Name_28", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Name_29() As String
        Get
            Return ResourceManager.GetString("Name_29", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Name_33() As String
        Get
            Return ResourceManager.GetString("Name_33", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Name_34() As String
        Get
            Return ResourceManager.GetString("Name_34", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Name_35() As String
        Get
            Return ResourceManager.GetString("Name_35", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Name_36() As String
        Get
            Return ResourceManager.GetString("Name_36", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Name_37() As String
        Get
            Return ResourceManager.GetString("Name_37", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Name_38() As String
        Get
            Return ResourceManager.GetString("Name_38", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Name_41() As String
        Get
            Return ResourceManager.GetString("Name_41", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Name_42() As String
        Get
            Return ResourceManager.GetString("Name_42", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Name_43() As String
        Get
            Return ResourceManager.GetString("Name_43", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Name_44() As String
        Get
            Return ResourceManager.GetString("Name_44", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Name_45() As String
        Get
            Return ResourceManager.GetString("Name_45", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Name_48() As String
        Get
            Return ResourceManager.GetString("Name_48", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Name_49() As String
        Get
            Return ResourceManager.GetString("Name_49", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Name_50() As String
        Get
            Return ResourceManager.GetString("Name_50", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Name_987() As String
        Get
            Return ResourceManager.GetString("Name_987", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property No() As String
        Get
            Return ResourceManager.GetString("No", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property No_key() As String
        Get
            Return ResourceManager.GetString("No key", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property NonSimpleProject() As String
        Get
            Return ResourceManager.GetString("NonSimpleProject", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Not_allowed() As String
        Get
            Return ResourceManager.GetString("Not allowed", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Not_used() As String
        Get
            Return ResourceManager.GetString("Not used", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Number_of_fields() As String
        Get
            Return ResourceManager.GetString("Number of fields", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property OK() As String
        Get
            Return ResourceManager.GetString("OK", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Project() As String
        Get
            Return ResourceManager.GetString("Project", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property SimpleProject() As String
        Get
            Return ResourceManager.GetString("SimpleProject", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TDS() As String
        Get
            Return ResourceManager.GetString("TDS", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TDS_used_but_not_licensed() As String
        Get
            Return ResourceManager.GetString("TDS used but not licensed", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property There_is_a_content_classifier_in_the_project_() As String
        Get
            Return ResourceManager.GetString("There is a content classifier in the project.", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property unlimited() As String
        Get
            Return ResourceManager.GetString("unlimited", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Used() As String
        Get
            Return ResourceManager.GetString("Used", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property validation_form() As String
        Get
            Return ResourceManager.GetString("validation form", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Value() As String
        Get
            Return ResourceManager.GetString("Value", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property verification() As String
        Get
            Return ResourceManager.GetString("verification", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property WebModules() As String
        Get
            Return ResourceManager.GetString("WebModules", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property webmodulesused() As String
        Get
            Return ResourceManager.GetString("webmodulesused", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Yes() As String
        Get
            Return ResourceManager.GetString("Yes", resourceCulture)
        End Get
    End Property
End Class
