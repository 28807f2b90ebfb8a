Option Strict Off
Option Explicit On

Namespace My.Resources
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class dlgValidateLicence_lng
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        Friend Sub New()
            MyBase.New
        End Sub
        
        '  Returns the cached ResourceManager instance used by this class.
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
        
        '  Overrides the current thread's CurrentUICulture property for all
        '  resource lookups using this strongly typed resource class.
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
        
        Friend Shared ReadOnly Property any() As String
            Get
                Return ResourceManager.GetString("any", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Choose_one_of_3() As String
            Get
                Return ResourceManager.GetString("Choose one of 3", resourceCulture)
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
        
        Friend Shared ReadOnly Property Classification_Only() As String
            Get
                Return ResourceManager.GetString("Classification Only", resourceCulture)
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
        
        Friend Shared ReadOnly Property DocReader() As String
            Get
                Return ResourceManager.GetString("DocReader", resourceCulture)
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
        
        Friend Shared ReadOnly Property Error_105() As String
            Get
                Return ResourceManager.GetString("Error_105", resourceCulture)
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
        
        Friend Shared ReadOnly Property Error_42() As String
            Get
                Return ResourceManager.GetString("Error_42", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_987() As String
            Get
                Return ResourceManager.GetString("Error_987", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrorDocReader() As String
            Get
                Return ResourceManager.GetString("ErrorDocReader", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrorVERUS() As String
            Get
                Return ResourceManager.GetString("ErrorVERUS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Feature() As String
            Get
                Return ResourceManager.GetString("Feature", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Fields_or_Locators_exist() As String
            Get
                Return ResourceManager.GetString("Fields or Locators exist", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property FineReader() As String
            Get
                Return ResourceManager.GetString("FineReader", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property FineReader_CJK() As String
            Get
                Return ResourceManager.GetString("FineReader CJK", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property FineReaderUsedButNotLicensed() As String
            Get
                Return ResourceManager.GetString("FineReaderUsedButNotLicensed", resourceCulture)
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
        
        Friend Shared ReadOnly Property LLC() As String
            Get
                Return ResourceManager.GetString("LLC", resourceCulture)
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
        
        Friend Shared ReadOnly Property Name_105() As String
            Get
                Return ResourceManager.GetString("Name_105", resourceCulture)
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
        
        Friend Shared ReadOnly Property Name_42() As String
            Get
                Return ResourceManager.GetString("Name_42", resourceCulture)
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
        
        Friend Shared ReadOnly Property No_Fields() As String
            Get
                Return ResourceManager.GetString("No Fields", resourceCulture)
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
        
        Friend Shared ReadOnly Property oldlic() As String
            Get
                Return ResourceManager.GetString("oldlic", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property optChoice0() As String
            Get
                Return ResourceManager.GetString("optChoice0", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property optChoice1() As String
            Get
                Return ResourceManager.GetString("optChoice1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property optChoice2() As String
            Get
                Return ResourceManager.GetString("optChoice2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Project() As String
            Get
                Return ResourceManager.GetString("Project", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RecoStar() As String
            Get
                Return ResourceManager.GetString("RecoStar", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RecoStarUsedButNotLicensed() As String
            Get
                Return ResourceManager.GetString("RecoStarUsedButNotLicensed", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Service_() As String
            Get
                Return ResourceManager.GetString("Service?", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Service_not_running() As String
            Get
                Return ResourceManager.GetString("Service not running", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SimpleProject() As String
            Get
                Return ResourceManager.GetString("SimpleProject", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SoftwareVersion() As String
            Get
                Return ResourceManager.GetString("SoftwareVersion", resourceCulture)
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
        
        Friend Shared ReadOnly Property The_recognition_profile_uses_Finereader_CJK_languages__but_they_are_not_licensed_() As String
            Get
                Return ResourceManager.GetString("The recognition profile uses Finereader CJK languages, but they are not licensed.", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property There_is_a_content_classifier_in_the_project_() As String
            Get
                Return ResourceManager.GetString("There is a content classifier in the project.", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property There_is_a_layout_classifier_in_the_project_() As String
            Get
                Return ResourceManager.GetString("There is a layout classifier in the project.", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property This_version_of_the_software_is_not_licensed_() As String
            Get
                Return ResourceManager.GetString("This version of the software is not licensed!", resourceCulture)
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
        
        Friend Shared ReadOnly Property VERUS() As String
            Get
                Return ResourceManager.GetString("VERUS", resourceCulture)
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
        
        Friend Shared ReadOnly Property You_cannot_have_fields_or_locators_in_a_project_if_your_licence_disallows_extraction_() As String
            Get
                Return ResourceManager.GetString("You cannot have fields or locators in a project if your licence disallows extraction.", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CursiveRecognitionUsedButNotLicensed() As String
            Get
                Return ResourceManager.GetString("CursiveRecognitionUsedButNotLicensed", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_PostFix() As String
            Get
                Return ResourceManager.GetString("Error_PostFix", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
