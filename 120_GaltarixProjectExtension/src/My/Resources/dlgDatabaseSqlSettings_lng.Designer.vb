Namespace My.Resources
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class dlgDatabaseSqlSettings_lng
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        Friend Sub New()
        End Sub
        
        '<summary>
        '  Returns the cached ResourceManager instance used by this class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectExtension.dlgDatabaseSqlSettings_lng", GetType(dlgDatabaseSqlSettings_lng).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '<summary>
        '  Overrides the current thread's CurrentUICulture property for all
        '  resource lookups using this strongly typed resource class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property
        
        Friend Shared ReadOnly Property CNStrMissing() As String
            Get
                Return ResourceManager.GetString("CNStrMissing", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DBNotExist() As String
            Get
                Return ResourceManager.GetString("DBNotExist", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DialogCaption() As String
            Get
                Return ResourceManager.GetString("DialogCaption", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Discard_Cahnges_() As String
            Get
                Return ResourceManager.GetString("Discard Cahnges?", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Do_you_want_to_save_changes_() As String
            Get
                Return ResourceManager.GetString("Do you want to save changes?", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrorAviable() As String
            Get
                Return ResourceManager.GetString("ErrorAviable", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Failed_to_retrieve_data_for_selected_table_view() As String
            Get
                Return ResourceManager.GetString("Failed to retrieve data for selected table/view", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property OracleProviderIsNotInstalled() As String
            Get
                Return ResourceManager.GetString("OracleProviderIsNotInstalled", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TBLMissing() As String
            Get
                Return ResourceManager.GetString("TBLMissing", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property The_Connection_String_is_invalid() As String
            Get
                Return ResourceManager.GetString("The Connection String is invalid", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
