Option Strict On
Option Explicit On


'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class ctlTableSettings_lng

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
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectExtension.ctlTableSettings_lng", GetType(ctlTableSettings_lng).Assembly)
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

    Friend Shared ReadOnly Property A_model_with_this_name_already_exists_() As String
        Get
            Return ResourceManager.GetString("A model with this name already exists!", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property A_table_header_pack_with_this_name_already_exists_() As String
        Get
            Return ResourceManager.GetString("A table header pack with this name already exists!", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property bad() As String
        Get
            Return ResourceManager.GetString("bad", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property CAPTION_DlgLocalizations() As String
        Get
            Return ResourceManager.GetString("CAPTION_DlgLocalizations", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property CAPTION_TotalAgility_DlgLocalizations() As String
        Get
            Return ResourceManager.GetString("CAPTION_TotalAgility_DlgLocalizations", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Check_Columns() As String
        Get
            Return ResourceManager.GetString("Check Columns", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Column() As String
        Get
            Return ResourceManager.GetString("Column", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Default_LPName() As String
        Get
            Return ResourceManager.GetString("Default_LPName", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property DefaultTableModel() As String
        Get
            Return ResourceManager.GetString("DefaultTableModel", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Delete_Column_() As String
        Get
            Return ResourceManager.GetString("Delete Column?", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Delete_LP_() As String
        Get
            Return ResourceManager.GetString("Delete LP?", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Delete_Model_() As String
        Get
            Return ResourceManager.GetString("Delete Model?", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property empty() As String
        Get
            Return ResourceManager.GetString("empty", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Export_table_header_pack() As String
        Get
            Return ResourceManager.GetString("Export table header pack", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Export_table_model() As String
        Get
            Return ResourceManager.GetString("Export table model", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ExportLPTooltip() As String
        Get
            Return ResourceManager.GetString("ExportLPTooltip", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Filter() As String
        Get
            Return ResourceManager.GetString("Filter", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property FilterLP() As String
        Get
            Return ResourceManager.GetString("FilterLP", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property GC_ArticleCode() As String
        Get
            Return ResourceManager.GetString("GC_ArticleCode", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property GC_DeliveryNoteNumber() As String
        Get
            Return ResourceManager.GetString("GC_DeliveryNoteNumber", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property GC_Description() As String
        Get
            Return ResourceManager.GetString("GC_Description", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property GC_Discount() As String
        Get
            Return ResourceManager.GetString("GC_Discount", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property GC_DiscountAmount() As String
        Get
            Return ResourceManager.GetString("GC_DiscountAmount", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property GC_MatchRemark() As String
        Get
            Return ResourceManager.GetString("GC_MatchRemark", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property GC_OrderNumber() As String
        Get
            Return ResourceManager.GetString("GC_OrderNumber", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property GC_POItemNumber() As String
        Get
            Return ResourceManager.GetString("GC_POItemNumber", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property GC_Position() As String
        Get
            Return ResourceManager.GetString("GC_Position", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property GC_Quantity() As String
        Get
            Return ResourceManager.GetString("GC_Quantity", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property GC_SupplierArticleCode() As String
        Get
            Return ResourceManager.GetString("GC_SupplierArticleCode", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property GC_Tax() As String
        Get
            Return ResourceManager.GetString("GC_Tax", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property GC_TaxAmount() As String
        Get
            Return ResourceManager.GetString("GC_TaxAmount", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property GC_TotalPrice() As String
        Get
            Return ResourceManager.GetString("GC_TotalPrice", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property GC_UnitMeasure() As String
        Get
            Return ResourceManager.GetString("GC_UnitMeasure", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property GC_UnitPrice() As String
        Get
            Return ResourceManager.GetString("GC_UnitPrice", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property good() As String
        Get
            Return ResourceManager.GetString("good", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property grpModels() As String
        Get
            Return ResourceManager.GetString("grpModels", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ID() As String
        Get
            Return ResourceManager.GetString("ID", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Import_model_table() As String
        Get
            Return ResourceManager.GetString("Import model table", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Import_table_header_pack() As String
        Get
            Return ResourceManager.GetString("Import table header pack", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ImportLPTooltip() As String
        Get
            Return ResourceManager.GetString("ImportLPTooltip", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ImportModel_() As String
        Get
            Return ResourceManager.GetString("ImportModel?", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property InputTableModelName() As String
        Get
            Return ResourceManager.GetString("InputTableModelName", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Languagename_invalid() As String
        Get
            Return ResourceManager.GetString("Languagename invalid", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property LLP_File_exists() As String
        Get
            Return ResourceManager.GetString("LLP File exists", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property LP() As String
        Get
            Return ResourceManager.GetString("LP", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Meaning() As String
        Get
            Return ResourceManager.GetString("Meaning", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Model() As String
        Get
            Return ResourceManager.GetString("Model", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ModelColumns() As String
        Get
            Return ResourceManager.GetString("ModelColumns", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Msg_Input_LPName() As String
        Get
            Return ResourceManager.GetString("Msg_Input_LPName", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ok() As String
        Get
            Return ResourceManager.GetString("ok", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property PROPERTYNAME_HeaderCaption() As String
        Get
            Return ResourceManager.GetString("PROPERTYNAME_HeaderCaption", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Quality() As String
        Get
            Return ResourceManager.GetString("Quality", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TOOL_CO_Add() As String
        Get
            Return ResourceManager.GetString("TOOL_CO_Add", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TOOL_CO_Delete() As String
        Get
            Return ResourceManager.GetString("TOOL_CO_Delete", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TOOL_CO_Properties() As String
        Get
            Return ResourceManager.GetString("TOOL_CO_Properties", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TOOL_CO_Properties_Barracuda() As String
        Get
            Return ResourceManager.GetString("TOOL_CO_Properties_Barracuda", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TOOL_LP_Add() As String
        Get
            Return ResourceManager.GetString("TOOL_LP_Add", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TOOL_LP_Delete() As String
        Get
            Return ResourceManager.GetString("TOOL_LP_Delete", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TOOL_LP_Import() As String
        Get
            Return ResourceManager.GetString("TOOL_LP_Import", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TOOL_LP_Properties() As String
        Get
            Return ResourceManager.GetString("TOOL_LP_Properties", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TOOL_MO_Add() As String
        Get
            Return ResourceManager.GetString("TOOL_MO_Add", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TOOL_MO_Delete() As String
        Get
            Return ResourceManager.GetString("TOOL_MO_Delete", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TOOL_MO_Properties() As String
        Get
            Return ResourceManager.GetString("TOOL_MO_Properties", resourceCulture)
        End Get
    End Property
End Class
