Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class dlgDatabaseSettings_lng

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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectExtension.dlgDatabaseSettings_lng", GetType(dlgDatabaseSettings_lng).Assembly)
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

        Friend Shared ReadOnly Property DBReplaceText() As String
            Get
                Return ResourceManager.GetString("DBReplaceText", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DBSearchText() As String
            Get
                Return ResourceManager.GetString("DBSearchText", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DefaultFieldType() As String
            Get
                Return ResourceManager.GetString("DefaultFieldType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DialogCaption() As String
            Get
                Return ResourceManager.GetString("DialogCaption", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Do_you_want_to_delete_the_selected_search_text_() As String
            Get
                Return ResourceManager.GetString("Do you want to delete the selected search text?", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Do_you_want_to_replace_the_existing_entry_() As String
            Get
                Return ResourceManager.GetString("Do you want to replace the existing entry?", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Do_you_want_to_save_changes_() As String
            Get
                Return ResourceManager.GetString("Do you want to save changes?", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Field() As String
            Get
                Return ResourceManager.GetString("Field", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Field_name_already_exists_() As String
            Get
                Return ResourceManager.GetString("Field name already exists.", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Field_names_must_not_be_empty() As String
            Get
                Return ResourceManager.GetString("Field names must not be empty", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FieldCountChanged() As String
            Get
                Return ResourceManager.GetString("FieldCountChanged", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FileFilter() As String
            Get
                Return ResourceManager.GetString("FileFilter", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Filter() As String
            Get
                Return ResourceManager.GetString("Filter", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Import_file_not_found() As String
            Get
                Return ResourceManager.GetString("Import file not found", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ImportDBSubstitutionList_() As String
            Get
                Return ResourceManager.GetString("ImportDBSubstitutionList?", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InvalidSDLFile() As String
            Get
                Return ResourceManager.GetString("InvalidSDLFile", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NeedImportFile() As String
            Get
                Return ResourceManager.GetString("NeedImportFile", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NetworkFilepath() As String
            Get
                Return ResourceManager.GetString("NetworkFilepath", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property No_empty_files_allowed() As String
            Get
                Return ResourceManager.GetString("No empty files allowed", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property No_empty_strings_allowed() As String
            Get
                Return ResourceManager.GetString("No empty strings allowed", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property noDelimiterDefined() As String
            Get
                Return ResourceManager.GetString("noDelimiterDefined", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NotPresentOnDocument() As String
            Get
                Return ResourceManager.GetString("NotPresentOnDocument", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RenameField() As String
            Get
                Return ResourceManager.GetString("RenameField", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Search_text_must_not_be_part() As String
            Get
                Return ResourceManager.GetString("Search text must not be part", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property The_character_is_already_used() As String
            Get
                Return ResourceManager.GetString("The character is already used", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TitleExportDBSubstitutionList() As String
            Get
                Return ResourceManager.GetString("TitleExportDBSubstitutionList", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TitleImportDBSubstitutionList() As String
            Get
                Return ResourceManager.GetString("TitleImportDBSubstitutionList", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WarnManyColumns() As String
            Get
                Return ResourceManager.GetString("WarnManyColumns", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WarnWrongFileType() As String
            Get
                Return ResourceManager.GetString("WarnWrongFileType", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
