Namespace My.Resources

    '''<summary>
    '''  Eine stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class frmCorrection_lng

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub

        '''<summary>
        '''  Gibt die zwischengespeicherte ResourceManager-Instanz zurück, die von dieser Klasse verwendet wird.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Capture.Correction.Module.frmCorrection_lng", GetType(frmCorrection_lng).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Überschreibt die CurrentUICulture-Eigenschaft des aktuellen Threads für alle
        '''  Ressourcenzuordnungen, die diese stark typisierte Ressourcenklasse verwenden.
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

        Friend Shared ReadOnly Property Category_Batch() As String
            Get
                Return ResourceManager.GetString("Category_Batch", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Category_Document() As String
            Get
                Return ResourceManager.GetString("Category_Document", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Category_Edit() As String
            Get
                Return ResourceManager.GetString("Category_Edit", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Category_Field() As String
            Get
                Return ResourceManager.GetString("Category_Field", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Category_Folder() As String
            Get
                Return ResourceManager.GetString("Category_Folder", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Category_Help() As String
            Get
                Return ResourceManager.GetString("Category_Help", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Category_Options() As String
            Get
                Return ResourceManager.GetString("Category_Options", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Category_Page() As String
            Get
                Return ResourceManager.GetString("Category_Page", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Category_View() As String
            Get
                Return ResourceManager.GetString("Category_View", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DockPanelBatchContent() As String
            Get
                Return ResourceManager.GetString("DockPanelBatchContent", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DocNote() As String
            Get
                Return ResourceManager.GetString("DocNote", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Error_DocumentModification() As String
            Get
                Return ResourceManager.GetString("Error_DocumentModification", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Error_NoDocumentCreated() As String
            Get
                Return ResourceManager.GetString("Error_NoDocumentCreated", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Error_NoMailroomDocumentAvailable() As String
            Get
                Return ResourceManager.GetString("Error_NoMailroomDocumentAvailable", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ErrorBatchNeedServerProcessing() As String
            Get
                Return ResourceManager.GetString("ErrorBatchNeedServerProcessing", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ErrorProjectNotExisting() As String
            Get
                Return ResourceManager.GetString("ErrorProjectNotExisting", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ErrorSendBatchToServer() As String
            Get
                Return ResourceManager.GetString("ErrorSendBatchToServer", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Goto_Document() As String
            Get
                Return ResourceManager.GetString("Goto Document", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Goto_Page() As String
            Get
                Return ResourceManager.GetString("Goto Page", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_AddRemoveButtons() As String
            Get
                Return ResourceManager.GetString("INF_AddRemoveButtons", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomDlgNewToolBarCancel() As String
            Get
                Return ResourceManager.GetString("INF_CustomDlgNewToolBarCancel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomDlgNewToolBarLocation() As String
            Get
                Return ResourceManager.GetString("INF_CustomDlgNewToolBarLocation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomDlgNewToolBarTBName() As String
            Get
                Return ResourceManager.GetString("INF_CustomDlgNewToolBarTBName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomDlgNewToolBarTBOK() As String
            Get
                Return ResourceManager.GetString("INF_CustomDlgNewToolBarTBOK", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_Customize() As String
            Get
                Return ResourceManager.GetString("INF_Customize", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeCategoryAllCommands() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeCategoryAllCommands", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeCategoryUnassigned() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeCategoryUnassigned", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeConfirmMenuReset() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeConfirmMenuReset", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeConfirmMenuResetTitle() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeConfirmMenuResetTitle", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeConfirmResetUsageData() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeConfirmResetUsageData", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeConfirmResetUsageDataTitle() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeConfirmResetUsageDataTitle", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeConfirmShortcutRemoval() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeConfirmShortcutRemoval", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeConfirmShortcutRemovalTitle() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeConfirmShortcutRemovalTitle", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeConfirmToolbarDelete() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeConfirmToolbarDelete", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeConfirmToolbarDeleteTitle() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeConfirmToolbarDeleteTitle", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeConfirmToolbarReset() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeConfirmToolbarReset", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeConfirmToolbarResetTitle() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeConfirmToolbarResetTitle", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeConfirmWindowReset() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeConfirmWindowReset", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeConfirmWindowResetTitle() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeConfirmWindowResetTitle", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDialog_AlwaysShowFullMenus() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDialog_AlwaysShowFullMenus", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDialog_CategoriesMidAmp() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDialog_CategoriesMidAmp", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDialog_Category() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDialog_Category", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDialog_CloseNoAmp() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDialog_CloseNoAmp", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDialog_Commands() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDialog_Commands", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDialog_CommandsEndAmp() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDialog_CommandsEndAmp", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDialog_CustomizeMain() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDialog_CustomizeMain", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDialog_Delete() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDialog_Delete", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDialog_Description() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDialog_Description", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDialog_FloatingToolbarFadeDelay() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDialog_FloatingToolbarFadeDelay", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDialog_KeyboardBeginAmp() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDialog_KeyboardBeginAmp", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDialog_LargeIconsOnMenus() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDialog_LargeIconsOnMenus", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDialog_LargeIconsOnToolbars() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDialog_LargeIconsOnToolbars", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDialog_LargeImage() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDialog_LargeImage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDialog_ListFontNamesInTheirFont() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDialog_ListFontNamesInTheirFont", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDialog_MenuAnimations() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDialog_MenuAnimations", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDialog_Milliseconds() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDialog_Milliseconds", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDialog_ModifySelection() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDialog_ModifySelection", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDialog_New() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDialog_New", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDialog_NewBeginAmp() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDialog_NewBeginAmp", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDialog_Options() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDialog_Options", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDialog_Other() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDialog_Other", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDialog_PersonalizedMenusAndToolbars() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDialog_PersonalizedMenusAndToolbars", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDialog_RearrangeCommands() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDialog_RearrangeCommands", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDialog_Rename() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDialog_Rename", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDialog_RenameAmp() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDialog_RenameAmp", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDialog_ResetAmp() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDialog_ResetAmp", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDialog_ResetMidAmp() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDialog_ResetMidAmp", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDialog_ResetMyUsageData() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDialog_ResetMyUsageData", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDialog_ShowFullMenusAfterAShortDelay() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDialog_ShowFullMenusAfterAShortDelay", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDialog_ShowScreenTipsOnToolbars() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDialog_ShowScreenTipsOnToolbars", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDialog_ShowShortcutKeysInScreenTips() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDialog_ShowShortcutKeysInScreenTips", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDialog_Toolbars() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDialog_Toolbars", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDialog_ToolbarsList() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDialog_ToolbarsList", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDlgAddCommand_Cancel() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDlgAddCommand_Cancel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDlgAddCommand_Categories() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDlgAddCommand_Categories", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDlgAddCommand_Choose() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDlgAddCommand_Choose", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDlgAddCommand_Commands() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDlgAddCommand_Commands", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDlgAddCommand_OK() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDlgAddCommand_OK", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDlgAddCommand_Title() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDlgAddCommand_Title", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDlgBeginGrp() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDlgBeginGrp", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDlgCopyButtonImage() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDlgCopyButtonImage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDlgDefStyle() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDlgDefStyle", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDlgDelete() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDlgDelete", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDlgEditButtonImage() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDlgEditButtonImage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDlgImageAndText() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDlgImageAndText", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDlgKbdAssign() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDlgKbdAssign", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDlgKbdCat() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDlgKbdCat", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDlgKbdClose() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDlgKbdClose", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDlgKbdCmd() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDlgKbdCmd", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDlgKbdDesc() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDlgKbdDesc", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDlgKbdRemove() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDlgKbdRemove", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDlgKbdResetAll() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDlgKbdResetAll", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDlgKbdSpecCmd() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDlgKbdSpecCmd", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDlgKbdSpecShrtcut() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDlgKbdSpecShrtcut", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDlgKbdTitle() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDlgKbdTitle", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDlgName() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDlgName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDlgPasteButtonImage() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDlgPasteButtonImage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDlgRearrangeCommands_Add() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDlgRearrangeCommands_Add", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDlgRearrangeCommands_Choose() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDlgRearrangeCommands_Choose", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDlgRearrangeCommands_Close() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDlgRearrangeCommands_Close", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDlgRearrangeCommands_Commands() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDlgRearrangeCommands_Commands", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDlgRearrangeCommands_Delete() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDlgRearrangeCommands_Delete", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDlgRearrangeCommands_MenuBar() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDlgRearrangeCommands_MenuBar", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDlgRearrangeCommands_ModifySelection() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDlgRearrangeCommands_ModifySelection", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDlgRearrangeCommands_MoveDown() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDlgRearrangeCommands_MoveDown", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDlgRearrangeCommands_MoveUp() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDlgRearrangeCommands_MoveUp", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDlgRearrangeCommands_Reset() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDlgRearrangeCommands_Reset", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDlgRearrangeCommands_ResetMenuMessage() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDlgRearrangeCommands_ResetMenuMessage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDlgRearrangeCommands_ResetMenuTitle() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDlgRearrangeCommands_ResetMenuTitle", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDlgRearrangeCommands_ResetToolbarMessage() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDlgRearrangeCommands_ResetToolbarMessage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDlgRearrangeCommands_ResetToolbarTitle() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDlgRearrangeCommands_ResetToolbarTitle", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDlgRearrangeCommands_Title() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDlgRearrangeCommands_Title", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDlgRearrangeCommands_Toolbar() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDlgRearrangeCommands_Toolbar", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDlgRecentlyUsed() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDlgRecentlyUsed", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDlgReset() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDlgReset", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDlgResetButtonImage() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDlgResetButtonImage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDlgTextOnAlways() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDlgTextOnAlways", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeDlgTextOnlyInMenus() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeDlgTextOnlyInMenus", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeKeyboardShortcutAssignedLiteral() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeKeyboardShortcutAssignedLiteral", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeKeyboardShortcutUnassignedLiteral() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeKeyboardShortcutUnassignedLiteral", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeKeyboardTitle() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeKeyboardTitle", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeLocationDockedBottom() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeLocationDockedBottom", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeLocationDockedLeft() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeLocationDockedLeft", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeLocationDockedRight() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeLocationDockedRight", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeLocationDockedTop() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeLocationDockedTop", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeLocationFloating() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeLocationFloating", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeMenuAnimationFade() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeMenuAnimationFade", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeMenuAnimationNone() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeMenuAnimationNone", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeMenuAnimationRandom() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeMenuAnimationRandom", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeMenuAnimationSlide() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeMenuAnimationSlide", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeMenuAnimationUnfold() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeMenuAnimationUnfold", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeNewToolbarTitle() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeNewToolbarTitle", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_CustomizeShortcutNoneLiteral() As String
            Get
                Return ResourceManager.GetString("INF_CustomizeShortcutNoneLiteral", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_LockToolbars() As String
            Get
                Return ResourceManager.GetString("INF_LockToolbars", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_NewToolbarButtonCaption() As String
            Get
                Return ResourceManager.GetString("INF_NewToolbarButtonCaption", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_QuickCustomizeToolTipXP() As String
            Get
                Return ResourceManager.GetString("INF_QuickCustomizeToolTipXP", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INF_ResetToolbar() As String
            Get
                Return ResourceManager.GetString("INF_ResetToolbar", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_AutoFolderingStructureModified() As String
            Get
                Return ResourceManager.GetString("Info_AutoFolderingStructureModified", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_BatchEditModeChanged() As String
            Get
                Return ResourceManager.GetString("Info_BatchEditModeChanged", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_BatchSendToQC() As String
            Get
                Return ResourceManager.GetString("Info_BatchSendToQC", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_DeleteFileXDoc() As String
            Get
                Return ResourceManager.GetString("Info_DeleteFileXDoc", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_DocumentAdded() As String
            Get
                Return ResourceManager.GetString("Info_DocumentAdded", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_DocumentCleared() As String
            Get
                Return ResourceManager.GetString("Info_DocumentCleared", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_DocumentCopied() As String
            Get
                Return ResourceManager.GetString("Info_DocumentCopied", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_DocumentDeleted() As String
            Get
                Return ResourceManager.GetString("Info_DocumentDeleted", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_DocumentDeletedPageCount0() As String
            Get
                Return ResourceManager.GetString("Info_DocumentDeletedPageCount0", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_DocumentMerged() As String
            Get
                Return ResourceManager.GetString("Info_DocumentMerged", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_DocumentMoved() As String
            Get
                Return ResourceManager.GetString("Info_DocumentMoved", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_DocumentRotated() As String
            Get
                Return ResourceManager.GetString("Info_DocumentRotated", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_DocumentSplitted() As String
            Get
                Return ResourceManager.GetString("Info_DocumentSplitted", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_FolderDeleted() As String
            Get
                Return ResourceManager.GetString("Info_FolderDeleted", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_FolderMerged() As String
            Get
                Return ResourceManager.GetString("Info_FolderMerged", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_FolderMoved() As String
            Get
                Return ResourceManager.GetString("Info_FolderMoved", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_FolderSplitted() As String
            Get
                Return ResourceManager.GetString("Info_FolderSplitted", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_NewDocumentCreated() As String
            Get
                Return ResourceManager.GetString("Info_NewDocumentCreated", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_NewFolderCreated() As String
            Get
                Return ResourceManager.GetString("Info_NewFolderCreated", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_NewXDocumentCreated() As String
            Get
                Return ResourceManager.GetString("Info_NewXDocumentCreated", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_NewXDocumentCreatedNameChanged() As String
            Get
                Return ResourceManager.GetString("Info_NewXDocumentCreatedNameChanged", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_NoXDoc() As String
            Get
                Return ResourceManager.GetString("Info_NoXDoc", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_PageAdded() As String
            Get
                Return ResourceManager.GetString("Info_PageAdded", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_PageDeleted() As String
            Get
                Return ResourceManager.GetString("Info_PageDeleted", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_PageMoved() As String
            Get
                Return ResourceManager.GetString("Info_PageMoved", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_PagesAdded() As String
            Get
                Return ResourceManager.GetString("Info_PagesAdded", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_PagesChanged() As String
            Get
                Return ResourceManager.GetString("Info_PagesChanged", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_PagesDeleted() As String
            Get
                Return ResourceManager.GetString("Info_PagesDeleted", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_PagesModificationDateChanged() As String
            Get
                Return ResourceManager.GetString("Info_PagesModificationDateChanged", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_SaveChangesToXDocument() As String
            Get
                Return ResourceManager.GetString("Info_SaveChangesToXDocument", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_SaveRootXFolder() As String
            Get
                Return ResourceManager.GetString("Info_SaveRootXFolder", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InfoBatchSendToQC_LoosePages() As String
            Get
                Return ResourceManager.GetString("InfoBatchSendToQC_LoosePages", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InfoBatchSendToQC_RejectedDocs() As String
            Get
                Return ResourceManager.GetString("InfoBatchSendToQC_RejectedDocs", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InfoBatchSendToQC_RejectedPages() As String
            Get
                Return ResourceManager.GetString("InfoBatchSendToQC_RejectedPages", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Invalid_document_index() As String
            Get
                Return ResourceManager.GetString("Invalid document index", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Invalid_page_index() As String
            Get
                Return ResourceManager.GetString("Invalid page index", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Keyboard_CapsLock() As String
            Get
                Return ResourceManager.GetString("Keyboard_CapsLock", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Keyboard_Insert() As String
            Get
                Return ResourceManager.GetString("Keyboard_Insert", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Keyboard_NumLock() As String
            Get
                Return ResourceManager.GetString("Keyboard_NumLock", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuAbout() As String
            Get
                Return ResourceManager.GetString("MenuAbout", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuACFields() As String
            Get
                Return ResourceManager.GetString("MenuACFields", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuACFieldsV() As String
            Get
                Return ResourceManager.GetString("MenuACFieldsV", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuAddDocument() As String
            Get
                Return ResourceManager.GetString("MenuAddDocument", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuAddDocumentBefore() As String
            Get
                Return ResourceManager.GetString("MenuAddDocumentBefore", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuAddPage() As String
            Get
                Return ResourceManager.GetString("MenuAddPage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuAddPageBefore() As String
            Get
                Return ResourceManager.GetString("MenuAddPageBefore", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuAutoFoldering() As String
            Get
                Return ResourceManager.GetString("MenuAutoFoldering", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuAutomaticZoom() As String
            Get
                Return ResourceManager.GetString("MenuAutomaticZoom", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuBatch() As String
            Get
                Return ResourceManager.GetString("MenuBatch", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuBatchContent() As String
            Get
                Return ResourceManager.GetString("MenuBatchContent", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuBestFit() As String
            Get
                Return ResourceManager.GetString("MenuBestFit", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuBottomLeft() As String
            Get
                Return ResourceManager.GetString("MenuBottomLeft", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuBottomRight() As String
            Get
                Return ResourceManager.GetString("MenuBottomRight", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuClearAllFields() As String
            Get
                Return ResourceManager.GetString("MenuClearAllFields", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuClearCurrentField() As String
            Get
                Return ResourceManager.GetString("MenuClearCurrentField", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuCloseBatch() As String
            Get
                Return ResourceManager.GetString("MenuCloseBatch", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuContents() As String
            Get
                Return ResourceManager.GetString("MenuContents", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuCopy() As String
            Get
                Return ResourceManager.GetString("MenuCopy", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuCreateDocument() As String
            Get
                Return ResourceManager.GetString("MenuCreateDocument", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuCreateFolder() As String
            Get
                Return ResourceManager.GetString("MenuCreateFolder", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuCurrentPageBottomLeft() As String
            Get
                Return ResourceManager.GetString("MenuCurrentPageBottomLeft", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuCurrentPageBottomRight() As String
            Get
                Return ResourceManager.GetString("MenuCurrentPageBottomRight", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuCurrentPageTopLeft() As String
            Get
                Return ResourceManager.GetString("MenuCurrentPageTopLeft", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuCurrentPageTopRight() As String
            Get
                Return ResourceManager.GetString("MenuCurrentPageTopRight", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuCut() As String
            Get
                Return ResourceManager.GetString("MenuCut", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuDelete() As String
            Get
                Return ResourceManager.GetString("MenuDelete", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuDisplayColorImage() As String
            Get
                Return ResourceManager.GetString("MenuDisplayColorImage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuDockInplaceEditor() As String
            Get
                Return ResourceManager.GetString("MenuDockInplaceEditor", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuDockTypeInplaceEditor() As String
            Get
                Return ResourceManager.GetString("MenuDockTypeInplaceEditor", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuDockTypeInplaceEditorBottom() As String
            Get
                Return ResourceManager.GetString("MenuDockTypeInplaceEditorBottom", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuDockTypeInplaceEditorTop() As String
            Get
                Return ResourceManager.GetString("MenuDockTypeInplaceEditorTop", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuDockTypeViewer() As String
            Get
                Return ResourceManager.GetString("MenuDockTypeViewer", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuDockTypeViewerBottom() As String
            Get
                Return ResourceManager.GetString("MenuDockTypeViewerBottom", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuDockTypeViewerLeft() As String
            Get
                Return ResourceManager.GetString("MenuDockTypeViewerLeft", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuDockTypeViewerRight() As String
            Get
                Return ResourceManager.GetString("MenuDockTypeViewerRight", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuDockTypeViewerTop() As String
            Get
                Return ResourceManager.GetString("MenuDockTypeViewerTop", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuDockViewer() As String
            Get
                Return ResourceManager.GetString("MenuDockViewer", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuDocument() As String
            Get
                Return ResourceManager.GetString("MenuDocument", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuEdit() As String
            Get
                Return ResourceManager.GetString("MenuEdit", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuEditBatch() As String
            Get
                Return ResourceManager.GetString("MenuEditBatch", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuExit() As String
            Get
                Return ResourceManager.GetString("MenuExit", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuField() As String
            Get
                Return ResourceManager.GetString("MenuField", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuFirstDocument() As String
            Get
                Return ResourceManager.GetString("MenuFirstDocument", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuFirstField() As String
            Get
                Return ResourceManager.GetString("MenuFirstField", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuFirstFolder() As String
            Get
                Return ResourceManager.GetString("MenuFirstFolder", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuFirstPage() As String
            Get
                Return ResourceManager.GetString("MenuFirstPage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuFirstPageBottomLeft() As String
            Get
                Return ResourceManager.GetString("MenuFirstPageBottomLeft", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuFirstPageBottomRight() As String
            Get
                Return ResourceManager.GetString("MenuFirstPageBottomRight", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuFirstPageTopLeft() As String
            Get
                Return ResourceManager.GetString("MenuFirstPageTopLeft", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuFirstPageTopRight() As String
            Get
                Return ResourceManager.GetString("MenuFirstPageTopRight", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuFloatInPlaceEditor() As String
            Get
                Return ResourceManager.GetString("MenuFloatInPlaceEditor", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuFloatViewer() As String
            Get
                Return ResourceManager.GetString("MenuFloatViewer", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuFolder() As String
            Get
                Return ResourceManager.GetString("MenuFolder", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuForceCurrentField() As String
            Get
                Return ResourceManager.GetString("MenuForceCurrentField", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuGoToDocument() As String
            Get
                Return ResourceManager.GetString("MenuGoToDocument", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuHelp() As String
            Get
                Return ResourceManager.GetString("MenuHelp", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuInPlaceEditor() As String
            Get
                Return ResourceManager.GetString("MenuInPlaceEditor", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuInsertOCRValue() As String
            Get
                Return ResourceManager.GetString("MenuInsertOCRValue", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuLastDocument() As String
            Get
                Return ResourceManager.GetString("MenuLastDocument", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuLastField() As String
            Get
                Return ResourceManager.GetString("MenuLastField", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuLastFolder() As String
            Get
                Return ResourceManager.GetString("MenuLastFolder", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuLastPage() As String
            Get
                Return ResourceManager.GetString("MenuLastPage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuLastPageBottomLeft() As String
            Get
                Return ResourceManager.GetString("MenuLastPageBottomLeft", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuLastPageBottomRight() As String
            Get
                Return ResourceManager.GetString("MenuLastPageBottomRight", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuLastPageTopLeft() As String
            Get
                Return ResourceManager.GetString("MenuLastPageTopLeft", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuLastPageTopRight() As String
            Get
                Return ResourceManager.GetString("MenuLastPageTopRight", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuLastValue() As String
            Get
                Return ResourceManager.GetString("MenuLastValue", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuMerge() As String
            Get
                Return ResourceManager.GetString("MenuMerge", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuNextDocument() As String
            Get
                Return ResourceManager.GetString("MenuNextDocument", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuNextField() As String
            Get
                Return ResourceManager.GetString("MenuNextField", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuNextFolder() As String
            Get
                Return ResourceManager.GetString("MenuNextFolder", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuNextInvalidField() As String
            Get
                Return ResourceManager.GetString("MenuNextInvalidField", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuNextPage() As String
            Get
                Return ResourceManager.GetString("MenuNextPage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuOnlineLearningGeneric() As String
            Get
                Return ResourceManager.GetString("MenuOnlineLearningGeneric", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuOnlineLearningSpecific() As String
            Get
                Return ResourceManager.GetString("MenuOnlineLearningSpecific", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuOpenBatch() As String
            Get
                Return ResourceManager.GetString("MenuOpenBatch", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuOptions() As String
            Get
                Return ResourceManager.GetString("MenuOptions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuPage() As String
            Get
                Return ResourceManager.GetString("MenuPage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuPageProperties() As String
            Get
                Return ResourceManager.GetString("MenuPageProperties", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuPaste() As String
            Get
                Return ResourceManager.GetString("MenuPaste", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuPreviousDocument() As String
            Get
                Return ResourceManager.GetString("MenuPreviousDocument", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuPreviousField() As String
            Get
                Return ResourceManager.GetString("MenuPreviousField", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuPreviousFolder() As String
            Get
                Return ResourceManager.GetString("MenuPreviousFolder", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuPreviousInvalidField() As String
            Get
                Return ResourceManager.GetString("MenuPreviousInvalidField", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuPreviousPage() As String
            Get
                Return ResourceManager.GetString("MenuPreviousPage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuReclassification() As String
            Get
                Return ResourceManager.GetString("MenuReclassification", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuRedo() As String
            Get
                Return ResourceManager.GetString("MenuRedo", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuReject() As String
            Get
                Return ResourceManager.GetString("MenuReject", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuResetMenu() As String
            Get
                Return ResourceManager.GetString("MenuResetMenu", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuResetWindowPos() As String
            Get
                Return ResourceManager.GetString("MenuResetWindowPos", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuRotateLeft() As String
            Get
                Return ResourceManager.GetString("MenuRotateLeft", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuRotateRight() As String
            Get
                Return ResourceManager.GetString("MenuRotateRight", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuSave() As String
            Get
                Return ResourceManager.GetString("MenuSave", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuSelectLanguage() As String
            Get
                Return ResourceManager.GetString("MenuSelectLanguage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuSettings() As String
            Get
                Return ResourceManager.GetString("MenuSettings", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuShowFullImage() As String
            Get
                Return ResourceManager.GetString("MenuShowFullImage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuShowScript() As String
            Get
                Return ResourceManager.GetString("MenuShowScript", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuSplit() As String
            Get
                Return ResourceManager.GetString("MenuSplit", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuSuspendBatch() As String
            Get
                Return ResourceManager.GetString("MenuSuspendBatch", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuSwitchtoFullKey() As String
            Get
                Return ResourceManager.GetString("MenuSwitchtoFullKey", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuTopLeft() As String
            Get
                Return ResourceManager.GetString("MenuTopLeft", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuTopRight() As String
            Get
                Return ResourceManager.GetString("MenuTopRight", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuUndo() As String
            Get
                Return ResourceManager.GetString("MenuUndo", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuUnreject() As String
            Get
                Return ResourceManager.GetString("MenuUnreject", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuView() As String
            Get
                Return ResourceManager.GetString("MenuView", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuViewer() As String
            Get
                Return ResourceManager.GetString("MenuViewer", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuZoomIn() As String
            Get
                Return ResourceManager.GetString("MenuZoomIn", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuZoomOut() As String
            Get
                Return ResourceManager.GetString("MenuZoomOut", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuZoomTo() As String
            Get
                Return ResourceManager.GetString("MenuZoomTo", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_AllDocsValidCloseBatch() As String
            Get
                Return ResourceManager.GetString("Msg_AllDocsValidCloseBatch", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_AllDocsValidCloseBatchPartialBatchRelease() As String
            Get
                Return ResourceManager.GetString("Msg_AllDocsValidCloseBatchPartialBatchRelease", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_Error_NoFormTypeAssigned() As String
            Get
                Return ResourceManager.GetString("Msg_Error_NoFormTypeAssigned", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_Error_NoXDoc() As String
            Get
                Return ResourceManager.GetString("Msg_Error_NoXDoc", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_Error_PagesAdded() As String
            Get
                Return ResourceManager.GetString("Msg_Error_PagesAdded", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_Error_PagesChanged() As String
            Get
                Return ResourceManager.GetString("Msg_Error_PagesChanged", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_Error_PagesDeleted() As String
            Get
                Return ResourceManager.GetString("Msg_Error_PagesDeleted", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_Error_PagesModificationDateChanged() As String
            Get
                Return ResourceManager.GetString("Msg_Error_PagesModificationDateChanged", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_Info_ColorImagesNotAllowed() As String
            Get
                Return ResourceManager.GetString("Msg_Info_ColorImagesNotAllowed", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_Info_ColorImagesNotAllowedContinue() As String
            Get
                Return ResourceManager.GetString("Msg_Info_ColorImagesNotAllowedContinue", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_Info_CopyingColorImagesNotAllowed() As String
            Get
                Return ResourceManager.GetString("Msg_Info_CopyingColorImagesNotAllowed", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_Info_SettingsReset() As String
            Get
                Return ResourceManager.GetString("Msg_Info_SettingsReset", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_Info_ToolbarReset() As String
            Get
                Return ResourceManager.GetString("Msg_Info_ToolbarReset", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_Info_XDocCreated() As String
            Get
                Return ResourceManager.GetString("Msg_Info_XDocCreated", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_Loading() As String
            Get
                Return ResourceManager.GetString("Msg_Loading", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_Progress_Load_Percent() As String
            Get
                Return ResourceManager.GetString("Msg_Progress_Load_Percent", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_Progress_Percent() As String
            Get
                Return ResourceManager.GetString("Msg_Progress_Percent", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_Saving() As String
            Get
                Return ResourceManager.GetString("Msg_Saving", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Number() As String
            Get
                Return ResourceManager.GetString("Number", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Only_numeric_values_are_allowed() As String
            Get
                Return ResourceManager.GetString("Only numeric values are allowed", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PollingTimer() As String
            Get
                Return ResourceManager.GetString("PollingTimer", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProjectLoaded() As String
            Get
                Return ResourceManager.GetString("ProjectLoaded", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STB_BatchErrorDescription() As String
            Get
                Return ResourceManager.GetString("STB_BatchErrorDescription", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STB_DocumentRejectNote() As String
            Get
                Return ResourceManager.GetString("STB_DocumentRejectNote", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STB_FieldIndex() As String
            Get
                Return ResourceManager.GetString("STB_FieldIndex", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STB_FolderErrorDescription() As String
            Get
                Return ResourceManager.GetString("STB_FolderErrorDescription", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STB_FolderIndex() As String
            Get
                Return ResourceManager.GetString("STB_FolderIndex", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STB_InvalidFields() As String
            Get
                Return ResourceManager.GetString("STB_InvalidFields", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STB_LoadBatch() As String
            Get
                Return ResourceManager.GetString("STB_LoadBatch", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STB_PageIndex() As String
            Get
                Return ResourceManager.GetString("STB_PageIndex", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STB_PageRejectNote() As String
            Get
                Return ResourceManager.GetString("STB_PageRejectNote", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STB_Ready() As String
            Get
                Return ResourceManager.GetString("STB_Ready", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Toolbar_Batch() As String
            Get
                Return ResourceManager.GetString("Toolbar_Batch", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Toolbar_Document() As String
            Get
                Return ResourceManager.GetString("Toolbar_Document", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Toolbar_Edit() As String
            Get
                Return ResourceManager.GetString("Toolbar_Edit", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Toolbar_Field() As String
            Get
                Return ResourceManager.GetString("Toolbar_Field", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Toolbar_Folder() As String
            Get
                Return ResourceManager.GetString("Toolbar_Folder", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Toolbar_Page() As String
            Get
                Return ResourceManager.GetString("Toolbar_Page", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Toolbar_View() As String
            Get
                Return ResourceManager.GetString("Toolbar_View", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ToolTipOnlineLearningGeneric() As String
            Get
                Return ResourceManager.GetString("ToolTipOnlineLearningGeneric", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ToolTipOnlineLearningSpecific() As String
            Get
                Return ResourceManager.GetString("ToolTipOnlineLearningSpecific", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TreeInfo_Loading() As String
            Get
                Return ResourceManager.GetString("TreeInfo_Loading", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
