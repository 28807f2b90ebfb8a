Option Strict Off
Option Explicit On

<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class frmLPDocView_lng
    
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
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectExtension.frmLPDocView_lng", GetType(frmLPDocView_lng).Assembly)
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
        Set
            resourceCulture = value
        End Set
    End Property
    
    Friend Shared ReadOnly Property _0_header_lines_trained() As String
        Get
            Return ResourceManager.GetString("0 header lines trained", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _0_non_header_lines_trained() As String
        Get
            Return ResourceManager.GetString("0 non-header lines trained", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _1_header_line_trained() As String
        Get
            Return ResourceManager.GetString("1 header line trained", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _1_non_header_line_trained() As String
        Get
            Return ResourceManager.GetString("1 non-header line trained", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property bad() As String
        Get
            Return ResourceManager.GetString("bad", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property good() As String
        Get
            Return ResourceManager.GetString("good", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property header_lines_trained() As String
        Get
            Return ResourceManager.GetString("header lines trained", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property MESSAGE_InvalidDoc() As String
        Get
            Return ResourceManager.GetString("MESSAGE_InvalidDoc", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property non_header_lines_trained() As String
        Get
            Return ResourceManager.GetString("non-header lines trained", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ok() As String
        Get
            Return ResourceManager.GetString("ok", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Quality_of_this_table_header_pack_is() As String
        Get
            Return ResourceManager.GetString("Quality of this table header pack is", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TAB_HEADERS() As String
        Get
            Return ResourceManager.GetString("TAB_HEADERS", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TAB_HOW() As String
        Get
            Return ResourceManager.GetString("TAB_HOW", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TAB_NOTES() As String
        Get
            Return ResourceManager.GetString("TAB_NOTES", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TAB_STATUS() As String
        Get
            Return ResourceManager.GetString("TAB_STATUS", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TAB_WHAT() As String
        Get
            Return ResourceManager.GetString("TAB_WHAT", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TableColumns() As String
        Get
            Return ResourceManager.GetString("TableColumns", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TableKeywords() As String
        Get
            Return ResourceManager.GetString("TableKeywords", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TOOL_Best_Fit() As String
        Get
            Return ResourceManager.GetString("TOOL_Best Fit", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TOOL_Headerlines() As String
        Get
            Return ResourceManager.GetString("TOOL_Headerlines", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TOOL_Help() As String
        Get
            Return ResourceManager.GetString("TOOL_Help", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TOOL_NextDoc() As String
        Get
            Return ResourceManager.GetString("TOOL_NextDoc", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TOOL_PrevDoc() As String
        Get
            Return ResourceManager.GetString("TOOL_PrevDoc", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TOOL_ShowInfo() As String
        Get
            Return ResourceManager.GetString("TOOL_ShowInfo", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TOOL_ZoomIn() As String
        Get
            Return ResourceManager.GetString("TOOL_ZoomIn", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TOOL_ZoomOut() As String
        Get
            Return ResourceManager.GetString("TOOL_ZoomOut", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Training_for_Table_Header_Pack() As String
        Get
            Return ResourceManager.GetString("Training for Table Header Pack", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Type_anything_here() As String
        Get
            Return ResourceManager.GetString("Type anything here", resourceCulture)
        End Get
    End Property
End Class
