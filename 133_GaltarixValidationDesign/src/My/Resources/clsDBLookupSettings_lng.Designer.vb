Namespace My.Resources

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0")> _
    Friend Class clsDBLookupSettings_lng

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
        End Sub

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Validation.Design.clsDBLookupSettings_lng", GetType(clsDBLookupSettings_lng).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend Shared ReadOnly Property AllowMultiselect_desc() As String
            Get
                Return ResourceManager.GetString("AllowMultiselect_desc", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AllowMultiselect_name() As String
            Get
                Return ResourceManager.GetString("AllowMultiselect_name", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Alternatives() As String
            Get
                Return ResourceManager.GetString("Alternatives", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AssociativeSearchDatabase() As String
            Get
                Return ResourceManager.GetString("AssociativeSearchDatabase", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Both() As String
            Get
                Return ResourceManager.GetString("Both", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Caption_ArgumentOutOfRangeException() As String
            Get
                Return ResourceManager.GetString("Caption_ArgumentOutOfRangeException", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ColumnHeaders_Desc() As String
            Get
                Return ResourceManager.GetString("ColumnHeaders_Desc", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ColumnHeaders_Name() As String
            Get
                Return ResourceManager.GetString("ColumnHeaders_Name", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ConnectionType_Desc() As String
            Get
                Return ResourceManager.GetString("ConnectionType_Desc", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ConnectionType_Name() As String
            Get
                Return ResourceManager.GetString("ConnectionType_Name", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DataSource_Desc() As String
            Get
                Return ResourceManager.GetString("DataSource_Desc", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DataSource_Name() As String
            Get
                Return ResourceManager.GetString("DataSource_Name", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DialogCaption_Desc() As String
            Get
                Return ResourceManager.GetString("DialogCaption_Desc", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DialogCaption_Name() As String
            Get
                Return ResourceManager.GetString("DialogCaption_Name", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property First() As String
            Get
                Return ResourceManager.GetString("First", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FuzzyDB() As String
            Get
                Return ResourceManager.GetString("FuzzyDB", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property KatMisc() As String
            Get
                Return ResourceManager.GetString("KatMisc", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Last() As String
            Get
                Return ResourceManager.GetString("Last", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ListCaption_Desc() As String
            Get
                Return ResourceManager.GetString("ListCaption_Desc", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ListCaption_Name() As String
            Get
                Return ResourceManager.GetString("ListCaption_Name", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Mappings_Desc() As String
            Get
                Return ResourceManager.GetString("Mappings_Desc", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Mappings_Name() As String
            Get
                Return ResourceManager.GetString("Mappings_Name", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MaxDisplayResult_Desc() As String
            Get
                Return ResourceManager.GetString("MaxDisplayResult_Desc", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MaxDisplayResult_Name() As String
            Get
                Return ResourceManager.GetString("MaxDisplayResult_Name", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MaxResult_ArgumentOutOfRangeException() As String
            Get
                Return ResourceManager.GetString("MaxResult_ArgumentOutOfRangeException", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MaxResult_Desc() As String
            Get
                Return ResourceManager.GetString("MaxResult_Desc", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MaxResult_Name() As String
            Get
                Return ResourceManager.GetString("MaxResult_Name", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MinQueryToAllowSearching_ArgumentOutOfRangeException() As String
            Get
                Return ResourceManager.GetString("MinQueryToAllowSearching_ArgumentOutOfRangeException", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MinQueryToAllowSearching_desc() As String
            Get
                Return ResourceManager.GetString("MinQueryToAllowSearching_desc", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MinQueryToAllowSearching_name() As String
            Get
                Return ResourceManager.GetString("MinQueryToAllowSearching_name", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property None() As String
            Get
                Return ResourceManager.GetString("None", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OptimizeForPrecision_Desc() As String
            Get
                Return ResourceManager.GetString("OptimizeForPrecision_Desc", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OptimizeForPrecision_Name() As String
            Get
                Return ResourceManager.GetString("OptimizeForPrecision_Name", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SearchAsYouType_desc() As String
            Get
                Return ResourceManager.GetString("SearchAsYouType_desc", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SearchAsYouType_name() As String
            Get
                Return ResourceManager.GetString("SearchAsYouType_name", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ShowResultsByStep_Desc() As String
            Get
                Return ResourceManager.GetString("ShowResultsByStep_Desc", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ShowResultsByStep_Name() As String
            Get
                Return ResourceManager.GetString("ShowResultsByStep_Name", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SQLDatabase() As String
            Get
                Return ResourceManager.GetString("SQLDatabase", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VisibleFields_desc() As String
            Get
                Return ResourceManager.GetString("VisibleFields_desc", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VisibleFields_name() As String
            Get
                Return ResourceManager.GetString("VisibleFields_name", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WildCarts_desc() As String
            Get
                Return ResourceManager.GetString("WildCarts_desc", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WildCarts_name() As String
            Get
                Return ResourceManager.GetString("WildCarts_name", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
