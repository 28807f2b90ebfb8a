Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class ctlFolderPanelDesigner_lng

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Validation.Design.ctlFolderPanelDesigner_lng", GetType(ctlFolderPanelDesigner_lng).Assembly)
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

        Friend Shared ReadOnly Property Already_a_table_on_the_form() As String
            Get
                Return ResourceManager.GetString("Already a table on the form", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Button() As String
            Get
                Return ResourceManager.GetString("Button", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Control_below_table() As String
            Get
                Return ResourceManager.GetString("Control below table", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CscValidationButtonTypeDBLookup() As String
            Get
                Return ResourceManager.GetString("CscValidationButtonTypeDBLookup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CscValidationButtonTypeStandard() As String
            Get
                Return ResourceManager.GetString("CscValidationButtonTypeStandard", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DBLookupButton() As String
            Get
                Return ResourceManager.GetString("DBLookupButton", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Default_Area() As String
            Get
                Return ResourceManager.GetString("Default Area", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Group() As String
            Get
                Return ResourceManager.GetString("Group", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Label() As String
            Get
                Return ResourceManager.GetString("Label", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuAddButton() As String
            Get
                Return ResourceManager.GetString("MenuAddButton", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuAddDBLookupButton() As String
            Get
                Return ResourceManager.GetString("MenuAddDBLookupButton", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuAddField() As String
            Get
                Return ResourceManager.GetString("MenuAddField", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuAddFieldGroup() As String
            Get
                Return ResourceManager.GetString("MenuAddFieldGroup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuAddFieldLabel() As String
            Get
                Return ResourceManager.GetString("MenuAddFieldLabel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuAddLabel() As String
            Get
                Return ResourceManager.GetString("MenuAddLabel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuAddViewer() As String
            Get
                Return ResourceManager.GetString("MenuAddViewer", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuAutoAlignGroups() As String
            Get
                Return ResourceManager.GetString("MenuAutoAlignGroups", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuClear() As String
            Get
                Return ResourceManager.GetString("MenuClear", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuDefaultLayout() As String
            Get
                Return ResourceManager.GetString("MenuDefaultLayout", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuDelete() As String
            Get
                Return ResourceManager.GetString("MenuDelete", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuDocViewerVisible() As String
            Get
                Return ResourceManager.GetString("MenuDocViewerVisible", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuFieldGroup() As String
            Get
                Return ResourceManager.GetString("MenuFieldGroup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuFieldLabels() As String
            Get
                Return ResourceManager.GetString("MenuFieldLabels", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuFields() As String
            Get
                Return ResourceManager.GetString("MenuFields", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuFontSettings() As String
            Get
                Return ResourceManager.GetString("MenuFontSettings", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuGroup() As String
            Get
                Return ResourceManager.GetString("MenuGroup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuGroupSelection() As String
            Get
                Return ResourceManager.GetString("MenuGroupSelection", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuLayout2() As String
            Get
                Return ResourceManager.GetString("MenuLayout2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuMainProps() As String
            Get
                Return ResourceManager.GetString("MenuMainProps", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuMiniViewer() As String
            Get
                Return ResourceManager.GetString("MenuMiniViewer", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuMoveTo() As String
            Get
                Return ResourceManager.GetString("MenuMoveTo", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuSelViewerVisible() As String
            Get
                Return ResourceManager.GetString("MenuSelViewerVisible", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuTabMode() As String
            Get
                Return ResourceManager.GetString("MenuTabMode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuUngroup() As String
            Get
                Return ResourceManager.GetString("MenuUngroup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuViewers() As String
            Get
                Return ResourceManager.GetString("MenuViewers", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MSG_SureYouWantToAddFieldGroup() As String
            Get
                Return ResourceManager.GetString("MSG_SureYouWantToAddFieldGroup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Props() As String
            Get
                Return ResourceManager.GetString("Props", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PropsButton() As String
            Get
                Return ResourceManager.GetString("PropsButton", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PropsDocViewer() As String
            Get
                Return ResourceManager.GetString("PropsDocViewer", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PropsField() As String
            Get
                Return ResourceManager.GetString("PropsField", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PropsFieldLabel() As String
            Get
                Return ResourceManager.GetString("PropsFieldLabel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PropsGroup() As String
            Get
                Return ResourceManager.GetString("PropsGroup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PropsInPlace() As String
            Get
                Return ResourceManager.GetString("PropsInPlace", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PropsLabel() As String
            Get
                Return ResourceManager.GetString("PropsLabel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PropsMain() As String
            Get
                Return ResourceManager.GetString("PropsMain", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PropsMultiple() As String
            Get
                Return ResourceManager.GetString("PropsMultiple", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PropsTable() As String
            Get
                Return ResourceManager.GetString("PropsTable", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PropsViewer() As String
            Get
                Return ResourceManager.GetString("PropsViewer", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Sure_you_want_reset_() As String
            Get
                Return ResourceManager.GetString("Sure you want reset?", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Sure_you_want_to_clear_() As String
            Get
                Return ResourceManager.GetString("Sure you want to clear?", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TOOL_MoveOutOfGroup() As String
            Get
                Return ResourceManager.GetString("TOOL_MoveOutOfGroup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TOOL_MoveToGroup() As String
            Get
                Return ResourceManager.GetString("TOOL_MoveToGroup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property You_must_group_all_items_before_you_can_align_the_groups() As String
            Get
                Return ResourceManager.GetString("You must group all items before you can align the groups", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
