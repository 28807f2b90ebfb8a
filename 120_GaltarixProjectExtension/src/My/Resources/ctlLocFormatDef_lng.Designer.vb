Option Strict Off
Option Explicit On
Namespace My.Resources
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class ctlLocFormatDef_lng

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
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectExtension.ctlLocFormatDef_lng", GetType(ctlLocFormatDef_lng).Assembly)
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

    Friend Shared ReadOnly Property Are_you_sure_you_want_to_delete_the_format_() As String
        Get
            Return ResourceManager.GetString("Are you sure you want to delete the format?", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property CAPTION_DlgLocalizations() As String
        Get
            Return ResourceManager.GetString("CAPTION_DlgLocalizations", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Description() As String
        Get
            Return ResourceManager.GetString("Description", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Format() As String
        Get
            Return ResourceManager.GetString("Format", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Ignore_Blanks() As String
        Get
            Return ResourceManager.GetString("Ignore Blanks", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Ignore_Case() As String
        Get
            Return ResourceManager.GetString("Ignore Case", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Ignore_Chars() As String
        Get
            Return ResourceManager.GetString("Ignore Chars", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MatchedPart() As String
        Get
            Return ResourceManager.GetString("MatchedPart", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Please_enter_a_valid_expression_() As String
        Get
            Return ResourceManager.GetString("Please enter a valid expression!", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Refresh() As String
        Get
            Return ResourceManager.GetString("Refresh", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TOOL_Any_character_between_m_and_n_times() As String
        Get
            Return ResourceManager.GetString("TOOL_Any character between m and n times", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TOOL_Any_character_n_times() As String
        Get
            Return ResourceManager.GetString("TOOL_Any character n times", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TOOL_Any_character_one_or_more_times() As String
        Get
            Return ResourceManager.GetString("TOOL_Any character one or more times", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TOOL_Any_single_character() As String
        Get
            Return ResourceManager.GetString("TOOL_Any single character", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TOOL_Between_m_and_n_numbers() As String
        Get
            Return ResourceManager.GetString("TOOL_Between m and n numbers", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TOOL_Characters() As String
        Get
            Return ResourceManager.GetString("TOOL_Characters", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TOOL_Delete() As String
        Get
            Return ResourceManager.GetString("TOOL_Delete", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TOOL_Dictionaries() As String
        Get
            Return ResourceManager.GetString("TOOL_Dictionaries", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TOOL_n_numbers() As String
        Get
            Return ResourceManager.GetString("TOOL_n numbers", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TOOL_Number() As String
        Get
            Return ResourceManager.GetString("TOOL_Number", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TOOL_Numbers() As String
        Get
            Return ResourceManager.GetString("TOOL_Numbers", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TOOL_One_or_more_numbers() As String
        Get
            Return ResourceManager.GetString("TOOL_One or more numbers", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TOOL_Optional_character() As String
        Get
            Return ResourceManager.GetString("TOOL_Optional character", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TOOL_Optional_number() As String
        Get
            Return ResourceManager.GetString("TOOL_Optional number", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TOOL_PopupMenuTemplates() As String
        Get
            Return ResourceManager.GetString("TOOL_PopupMenuTemplates", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TOOL_Test() As String
        Get
            Return ResourceManager.GetString("TOOL_Test", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TOOLTIP_Localizations() As String
        Get
            Return ResourceManager.GetString("TOOLTIP_Localizations", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TOOLTIP_Message_Dir() As String
        Get
            Return ResourceManager.GetString("TOOLTIP_Message_Dir", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TOOLTIP_Title_Dir() As String
        Get
            Return ResourceManager.GetString("TOOLTIP_Title_Dir", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TOOLTIPTITLE_Localization() As String
        Get
            Return ResourceManager.GetString("TOOLTIPTITLE_Localization", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Whole_Word() As String
        Get
            Return ResourceManager.GetString("Whole Word", resourceCulture)
        End Get
    End Property
End Class
End Namespace
