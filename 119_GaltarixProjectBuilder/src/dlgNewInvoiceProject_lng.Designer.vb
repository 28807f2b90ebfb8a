Option Strict On
Option Explicit On

Imports System


'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
 Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
Friend Module dlgNewInvoiceProject_lng
    
    Private resourceMan As Global.System.Resources.ResourceManager
    
    Private resourceCulture As Global.System.Globalization.CultureInfo
    
    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectBuilder.dlgNewInvoiceProject_lng", GetType(dlgNewInvoiceProject_lng).Assembly)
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
    Friend Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set
            resourceCulture = value
        End Set
    End Property
    
    Friend ReadOnly Property DefNameContentClassifier() As String
        Get
            Return ResourceManager.GetString("DefNameContentClassifier", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property DefNameLayoutClassifier() As String
        Get
            Return ResourceManager.GetString("DefNameLayoutClassifier", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property Delete_all_() As String
        Get
            Return ResourceManager.GetString("Delete all?", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property Delete_project_base_folder() As String
        Get
            Return ResourceManager.GetString("Delete project base folder", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property Enter_Valid_Tax() As String
        Get
            Return ResourceManager.GetString("Enter Valid Tax", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property Failed_to_create_project_folder__because_() As String
        Get
            Return ResourceManager.GetString("Failed to create project folder, because:", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property Failed_to_create_view__because_() As String
        Get
            Return ResourceManager.GetString("Failed to create view, because:", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property Failed_to_delete_base_folder__because_() As String
        Get
            Return ResourceManager.GetString("Failed to delete base folder, because:", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property Folder_for_Content_Classification() As String
        Get
            Return ResourceManager.GetString("Folder for Content Classification", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property Folder_for_Layout_Classification() As String
        Get
            Return ResourceManager.GetString("Folder for Layout Classification", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property Msg_Info_CharsNotAllowed() As String
        Get
            Return ResourceManager.GetString("Msg_Info_CharsNotAllowed", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property Msg_Info_CharsNotAllowedForDir() As String
        Get
            Return ResourceManager.GetString("Msg_Info_CharsNotAllowedForDir", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property No_Tax_Selected() As String
        Get
            Return ResourceManager.GetString("No Tax Selected", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property Please_specify_an_empty_folder() As String
        Get
            Return ResourceManager.GetString("Please specify an empty folder", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property Project_folder_not_empty() As String
        Get
            Return ResourceManager.GetString("Project folder not empty", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property Project1() As String
        Get
            Return ResourceManager.GetString("Project1", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property Sales_Tax__e_g__US_() As String
        Get
            Return ResourceManager.GetString("Sales Tax (e.g. US)", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property Select_a_base_folder_for_the_new_project() As String
        Get
            Return ResourceManager.GetString("Select a base folder for the new project", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property TaxExists() As String
        Get
            Return ResourceManager.GetString("TaxExists", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property TaxModelMix() As String
        Get
            Return ResourceManager.GetString("TaxModelMix", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property TOOLTIP_Sales() As String
        Get
            Return ResourceManager.GetString("TOOLTIP_Sales", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property TOOLTIP_VAT() As String
        Get
            Return ResourceManager.GetString("TOOLTIP_VAT", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property VAT__e_g__Europe_() As String
        Get
            Return ResourceManager.GetString("VAT (e.g. Europe)", resourceCulture)
        End Get
    End Property
End Module
