Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")> _
    Friend Class ctlFormDesigner_lng

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
        End Sub

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Validation.Design.ctlFormDesigner_lng", GetType(ctlFormDesigner_lng).Assembly)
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

        '''<summary>
        '''  Looks up a localized string similar to Already a table on the form.
        '''</summary>
        Friend Shared ReadOnly Property Already_a_table_on_the_form() As String
            Get
                Return ResourceManager.GetString("Already a table on the form", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Button.
        '''</summary>
        Friend Shared ReadOnly Property Button() As String
            Get
                Return ResourceManager.GetString("Button", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Control below table.
        '''</summary>
        Friend Shared ReadOnly Property Control_below_table() As String
            Get
                Return ResourceManager.GetString("Control below table", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DBLookup Button.
        '''</summary>
        Friend Shared ReadOnly Property CscValidationButtonTypeDBLookup() As String
            Get
                Return ResourceManager.GetString("CscValidationButtonTypeDBLookup", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Standard Button.
        '''</summary>
        Friend Shared ReadOnly Property CscValidationButtonTypeStandard() As String
            Get
                Return ResourceManager.GetString("CscValidationButtonTypeStandard", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DB Lookup Button.
        '''</summary>
        Friend Shared ReadOnly Property DBLookupButton() As String
            Get
                Return ResourceManager.GetString("DBLookupButton", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Default Area.
        '''</summary>
        Friend Shared ReadOnly Property Default_Area() As String
            Get
                Return ResourceManager.GetString("Default Area", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Sure you want to delete all items?.
        '''</summary>
        Friend Shared ReadOnly Property DeleteAllSelectedItems() As String
            Get
                Return ResourceManager.GetString("DeleteAllSelectedItems", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to One or more folders entered do not exist, or are not accessible to your account..
        '''</summary>
        Friend Shared ReadOnly Property ERRORPROVIDER_Folders() As String
            Get
                Return ResourceManager.GetString("ERRORPROVIDER_Folders", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Group.
        '''</summary>
        Friend Shared ReadOnly Property Group() As String
            Get
                Return ResourceManager.GetString("Group", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Label.
        '''</summary>
        Friend Shared ReadOnly Property Label() As String
            Get
                Return ResourceManager.GetString("Label", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Masked Area.
        '''</summary>
        Friend Shared ReadOnly Property Masked_Area() As String
            Get
                Return ResourceManager.GetString("Masked Area", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Button.
        '''</summary>
        Friend Shared ReadOnly Property MenuAddButton() As String
            Get
                Return ResourceManager.GetString("MenuAddButton", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DB Lookup Button.
        '''</summary>
        Friend Shared ReadOnly Property MenuAddDBLookupButton() As String
            Get
                Return ResourceManager.GetString("MenuAddDBLookupButton", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Field.
        '''</summary>
        Friend Shared ReadOnly Property MenuAddField() As String
            Get
                Return ResourceManager.GetString("MenuAddField", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Field Group.
        '''</summary>
        Friend Shared ReadOnly Property MenuAddFieldGroup() As String
            Get
                Return ResourceManager.GetString("MenuAddFieldGroup", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Field Label.
        '''</summary>
        Friend Shared ReadOnly Property MenuAddFieldLabel() As String
            Get
                Return ResourceManager.GetString("MenuAddFieldLabel", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Label.
        '''</summary>
        Friend Shared ReadOnly Property MenuAddLabel() As String
            Get
                Return ResourceManager.GetString("MenuAddLabel", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Add Tab.
        '''</summary>
        Friend Shared ReadOnly Property MenuAddTab() As String
            Get
                Return ResourceManager.GetString("MenuAddTab", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Add Viewer.
        '''</summary>
        Friend Shared ReadOnly Property MenuAddViewer() As String
            Get
                Return ResourceManager.GetString("MenuAddViewer", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Auto Align Groups.
        '''</summary>
        Friend Shared ReadOnly Property MenuAutoAlignGroups() As String
            Get
                Return ResourceManager.GetString("MenuAutoAlignGroups", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Clear.
        '''</summary>
        Friend Shared ReadOnly Property MenuClear() As String
            Get
                Return ResourceManager.GetString("MenuClear", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Copy.
        '''</summary>
        Friend Shared ReadOnly Property MenuCopy() As String
            Get
                Return ResourceManager.GetString("MenuCopy", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Copy From Class.
        '''</summary>
        Friend Shared ReadOnly Property MenuCopyFromClass() As String
            Get
                Return ResourceManager.GetString("MenuCopyFromClass", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Copy From Instance.
        '''</summary>
        Friend Shared ReadOnly Property MenuCopyFromInstance() As String
            Get
                Return ResourceManager.GetString("MenuCopyFromInstance", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Delete.
        '''</summary>
        Friend Shared ReadOnly Property MenuDelete() As String
            Get
                Return ResourceManager.GetString("MenuDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Delete Tab.
        '''</summary>
        Friend Shared ReadOnly Property MenuDeleteTab() As String
            Get
                Return ResourceManager.GetString("MenuDeleteTab", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Document Visible?.
        '''</summary>
        Friend Shared ReadOnly Property MenuDocViewerVisible() As String
            Get
                Return ResourceManager.GetString("MenuDocViewerVisible", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Groups.
        '''</summary>
        Friend Shared ReadOnly Property MenuFieldGroup() As String
            Get
                Return ResourceManager.GetString("MenuFieldGroup", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Field Labels.
        '''</summary>
        Friend Shared ReadOnly Property MenuFieldLabels() As String
            Get
                Return ResourceManager.GetString("MenuFieldLabels", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Fields.
        '''</summary>
        Friend Shared ReadOnly Property MenuFields() As String
            Get
                Return ResourceManager.GetString("MenuFields", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Font Settings.
        '''</summary>
        Friend Shared ReadOnly Property MenuFontSettings() As String
            Get
                Return ResourceManager.GetString("MenuFontSettings", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Field Group.
        '''</summary>
        Friend Shared ReadOnly Property MenuGroup() As String
            Get
                Return ResourceManager.GetString("MenuGroup", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Group Selection.
        '''</summary>
        Friend Shared ReadOnly Property MenuGroupSelection() As String
            Get
                Return ResourceManager.GetString("MenuGroupSelection", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Insert Tab.
        '''</summary>
        Friend Shared ReadOnly Property MenuInsertTab() As String
            Get
                Return ResourceManager.GetString("MenuInsertTab", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Layout 1.
        '''</summary>
        Friend Shared ReadOnly Property MenuLayout1() As String
            Get
                Return ResourceManager.GetString("MenuLayout1", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Layout 2.
        '''</summary>
        Friend Shared ReadOnly Property MenuLayout2() As String
            Get
                Return ResourceManager.GetString("MenuLayout2", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Main Properties.
        '''</summary>
        Friend Shared ReadOnly Property MenuMainProps() As String
            Get
                Return ResourceManager.GetString("MenuMainProps", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Make Table Width Optional.
        '''</summary>
        Friend Shared ReadOnly Property MenuMakeTableWidthOpt() As String
            Get
                Return ResourceManager.GetString("MenuMakeTableWidthOpt", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to MiniViewer.
        '''</summary>
        Friend Shared ReadOnly Property MenuMiniViewer() As String
            Get
                Return ResourceManager.GetString("MenuMiniViewer", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Move Tab Left.
        '''</summary>
        Friend Shared ReadOnly Property MenuMoveTabLeft() As String
            Get
                Return ResourceManager.GetString("MenuMoveTabLeft", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Move Tab Right.
        '''</summary>
        Friend Shared ReadOnly Property MenuMoveTabRight() As String
            Get
                Return ResourceManager.GetString("MenuMoveTabRight", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Selection Visible?.
        '''</summary>
        Friend Shared ReadOnly Property MenuSelViewerVisible() As String
            Get
                Return ResourceManager.GetString("MenuSelViewerVisible", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Tab Mode.
        '''</summary>
        Friend Shared ReadOnly Property MenuTabMode() As String
            Get
                Return ResourceManager.GetString("MenuTabMode", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Ungroup.
        '''</summary>
        Friend Shared ReadOnly Property MenuUngroup() As String
            Get
                Return ResourceManager.GetString("MenuUngroup", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Viewers.
        '''</summary>
        Friend Shared ReadOnly Property MenuViewers() As String
            Get
                Return ResourceManager.GetString("MenuViewers", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Sorry, cannot delete last tab..
        '''</summary>
        Friend Shared ReadOnly Property MESSAGE_CannotDeleteLastTab() As String
            Get
                Return ResourceManager.GetString("MESSAGE_CannotDeleteLastTab", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to The tab is not empty. Sure you want to delete it?.
        '''</summary>
        Friend Shared ReadOnly Property MESSAGE_TabIsNotEmpty() As String
            Get
                Return ResourceManager.GetString("MESSAGE_TabIsNotEmpty", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Sure you want to add a Field Group?.
        '''</summary>
        Friend Shared ReadOnly Property MSG_SureYouWantToAddFieldGroup() As String
            Get
                Return ResourceManager.GetString("MSG_SureYouWantToAddFieldGroup", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Sure you want to copy selected items?.
        '''</summary>
        Friend Shared ReadOnly Property MSG_SureYouWantToCopy() As String
            Get
                Return ResourceManager.GetString("MSG_SureYouWantToCopy", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Sure you want to copy from another instance?.
        '''</summary>
        Friend Shared ReadOnly Property MSG_SureYouWantToCopyFromInstance() As String
            Get
                Return ResourceManager.GetString("MSG_SureYouWantToCopyFromInstance", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Properties.
        '''</summary>
        Friend Shared ReadOnly Property PanelProperties() As String
            Get
                Return ResourceManager.GetString("PanelProperties", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Properties.
        '''</summary>
        Friend Shared ReadOnly Property Props() As String
            Get
                Return ResourceManager.GetString("Props", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Button Properties.
        '''</summary>
        Friend Shared ReadOnly Property PropsButton() As String
            Get
                Return ResourceManager.GetString("PropsButton", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DB Lookup Button Properties.
        '''</summary>
        Friend Shared ReadOnly Property PropsDBButton() As String
            Get
                Return ResourceManager.GetString("PropsDBButton", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Viewer Properties.
        '''</summary>
        Friend Shared ReadOnly Property PropsDocViewer() As String
            Get
                Return ResourceManager.GetString("PropsDocViewer", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Field Properties.
        '''</summary>
        Friend Shared ReadOnly Property PropsField() As String
            Get
                Return ResourceManager.GetString("PropsField", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Field Label Properties.
        '''</summary>
        Friend Shared ReadOnly Property PropsFieldLabel() As String
            Get
                Return ResourceManager.GetString("PropsFieldLabel", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Field Group Properties.
        '''</summary>
        Friend Shared ReadOnly Property PropsGroup() As String
            Get
                Return ResourceManager.GetString("PropsGroup", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to In Place Properties.
        '''</summary>
        Friend Shared ReadOnly Property PropsInPlace() As String
            Get
                Return ResourceManager.GetString("PropsInPlace", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Label Properties.
        '''</summary>
        Friend Shared ReadOnly Property PropsLabel() As String
            Get
                Return ResourceManager.GetString("PropsLabel", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Main Properties.
        '''</summary>
        Friend Shared ReadOnly Property PropsMain() As String
            Get
                Return ResourceManager.GetString("PropsMain", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Multiple Properties.
        '''</summary>
        Friend Shared ReadOnly Property PropsMultiple() As String
            Get
                Return ResourceManager.GetString("PropsMultiple", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Tab Properties.
        '''</summary>
        Friend Shared ReadOnly Property PropsTab() As String
            Get
                Return ResourceManager.GetString("PropsTab", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Table Properties.
        '''</summary>
        Friend Shared ReadOnly Property PropsTable() As String
            Get
                Return ResourceManager.GetString("PropsTable", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Selection Viewer Properties.
        '''</summary>
        Friend Shared ReadOnly Property PropsViewer() As String
            Get
                Return ResourceManager.GetString("PropsViewer", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Sure you want reset?.
        '''</summary>
        Friend Shared ReadOnly Property Sure_you_want_reset_() As String
            Get
                Return ResourceManager.GetString("Sure you want reset?", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Sure you want to clear?.
        '''</summary>
        Friend Shared ReadOnly Property Sure_you_want_to_clear_() As String
            Get
                Return ResourceManager.GetString("Sure you want to clear?", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to You must select a Class and Instance before you may add <item>.
        '''</summary>
        Friend Shared ReadOnly Property TOOL_ClassInstanceNotDefined() As String
            Get
                Return ResourceManager.GetString("TOOL_ClassInstanceNotDefined", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to You must select a Class before you may add an Instance.
        '''</summary>
        Friend Shared ReadOnly Property TOOL_ClassNotDefined() As String
            Get
                Return ResourceManager.GetString("TOOL_ClassNotDefined", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Copy From Instance.
        '''</summary>
        Friend Shared ReadOnly Property TOOL_CopyFromInstance() As String
            Get
                Return ResourceManager.GetString("TOOL_CopyFromInstance", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to You must select a Class instance before you may add <item>.
        '''</summary>
        Friend Shared ReadOnly Property TOOL_InstanceNotDefined() As String
            Get
                Return ResourceManager.GetString("TOOL_InstanceNotDefined", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Ungroup.
        '''</summary>
        Friend Shared ReadOnly Property TOOL_MoveOutOfGroup() As String
            Get
                Return ResourceManager.GetString("TOOL_MoveOutOfGroup", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Move to Group.
        '''</summary>
        Friend Shared ReadOnly Property TOOL_MoveToGroup() As String
            Get
                Return ResourceManager.GetString("TOOL_MoveToGroup", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Move to Tab.
        '''</summary>
        Friend Shared ReadOnly Property TOOL_MoveToTab() As String
            Get
                Return ResourceManager.GetString("TOOL_MoveToTab", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Move to Tab&gt;.
        '''</summary>
        Friend Shared ReadOnly Property TOOL_MoveToTabpop() As String
            Get
                Return ResourceManager.GetString("TOOL_MoveToTabpop", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Delete Tab.
        '''</summary>
        Friend Shared ReadOnly Property Tooltip_DeleteTab() As String
            Get
                Return ResourceManager.GetString("Tooltip_DeleteTab", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Insert Tab.
        '''</summary>
        Friend Shared ReadOnly Property Tooltip_InsertTab() As String
            Get
                Return ResourceManager.GetString("Tooltip_InsertTab", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Standard Layout.
        '''</summary>
        Friend Shared ReadOnly Property Tooltip_Layout1() As String
            Get
                Return ResourceManager.GetString("Tooltip_Layout1", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Galtarix Layout.
        '''</summary>
        Friend Shared ReadOnly Property Tooltip_Layout2() As String
            Get
                Return ResourceManager.GetString("Tooltip_Layout2", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to You must group all items before you can align the groups.
        '''</summary>
        Friend Shared ReadOnly Property You_must_group_all_items_before_you_can_align_the_groups() As String
            Get
                Return ResourceManager.GetString("You must group all items before you can align the groups", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
