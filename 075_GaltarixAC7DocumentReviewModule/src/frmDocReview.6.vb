' Replaces the built-in English captions of the Infragistics toolbar library with text taken from
' the form's resource manager, so that the Customize dialog and its sub-dialogs appear in the
' application's language. A single method does the work: for each library string key it reads the
' resource named by the same key with an "INF_" prefix and passes that text to the library's
' shared string customizer. No state is read back and nothing is returned; the only effect is the
' set of overrides held by the customizer. The method has to run before the user opens any
' customizing UI, since only text the library looks up afterwards can pick up the translated
' values.
Imports System.Drawing.Drawing2D
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTabControl
Imports Galtarix.AC7.BatchData
Imports Galtarix.DocumentReview
Imports Galtarix.Memphis.Viewer2
Imports Galtarix.Cascade.XDoc2
Imports Galtarix.Cascade.Project2
Imports Galtarix.OEM
Imports Galtarix.Cascade.RecSearch2

Partial Public Class frmDocReview
    Inherits System.Windows.Forms.Form

#Region "Localization"

    ''' <summary>
    ''' Pairs each library string key with the resource key formed by putting "INF_" in front of it,
    ''' so "CustomizeDialog_Delete" takes its text from "INF_CustomizeDialog_Delete". Any library
    ''' key not listed here keeps the library's default wording. m_oResMgr has to be set before this
    ''' runs, because every line dereferences it.
    ''' </summary>
    Private Sub LocalizeToolbarCustomize()
        ' The customizer is reached through the library's Resources class rather than through a
        ' toolbar manager on this form, so the overrides are not tied to one control instance.
        With Infragistics.Win.UltraWinToolbars.Resources.Customizer
            ' Main Customize dialog, Options tab. Each SetCustomizedString call stores the
            ' looked-up text for its key. The library then shows that text instead of its own
            ' built-in string wherever that key is used.
            .SetCustomizedString("CustomizeDialog_AlwaysShowFullMenus", m_oResMgr.GetString("INF_CustomizeDialog_AlwaysShowFullMenus"))
            .SetCustomizedString("CustomizeDialog_CategoriesMidAmp", m_oResMgr.GetString("INF_CustomizeDialog_CategoriesMidAmp"))
            .SetCustomizedString("CustomizeDialog_Category", m_oResMgr.GetString("INF_CustomizeDialog_Category"))
            .SetCustomizedString("CustomizeDialog_CloseNoAmp", m_oResMgr.GetString("INF_CustomizeDialog_CloseNoAmp"))
            .SetCustomizedString("CustomizeDialog_Commands", m_oResMgr.GetString("INF_CustomizeDialog_Commands"))
            ' Keys come in variants such as CommandsEndAmp, CloseNoAmp and KeyboardBeginAmp next
            ' to the plain forms. The library treats each variant as a separate key, so each one
            ' needs its own translated resource entry.
            .SetCustomizedString("CustomizeDialog_CommandsEndAmp", m_oResMgr.GetString("INF_CustomizeDialog_CommandsEndAmp"))
            .SetCustomizedString("CustomizeDialog_CustomizeMain", m_oResMgr.GetString("INF_CustomizeDialog_CustomizeMain"))
            .SetCustomizedString("CustomizeDialog_Delete", m_oResMgr.GetString("INF_CustomizeDialog_Delete"))
            .SetCustomizedString("CustomizeDialog_Description", m_oResMgr.GetString("INF_CustomizeDialog_Description"))
            ' FadeDelay and Milliseconds label the same setting in the dialog. If they are
            ' translated separately, the two resources must still read sensibly next to each
            ' other.
            .SetCustomizedString("CustomizeDialog_FloatingToolbarFadeDelay", m_oResMgr.GetString("INF_CustomizeDialog_FloatingToolbarFadeDelay"))
            .SetCustomizedString("CustomizeDialog_KeyboardBeginAmp", m_oResMgr.GetString("INF_CustomizeDialog_KeyboardBeginAmp"))
            .SetCustomizedString("CustomizeDialog_LargeIconsOnMenus", m_oResMgr.GetString("INF_CustomizeDialog_LargeIconsOnMenus"))
            .SetCustomizedString("CustomizeDialog_LargeIconsOnToolbars", m_oResMgr.GetString("INF_CustomizeDialog_LargeIconsOnToolbars"))
            .SetCustomizedString("CustomizeDialog_LargeImage", m_oResMgr.GetString("INF_CustomizeDialog_LargeImage"))
            .SetCustomizedString("CustomizeDialog_MenuAnimations", m_oResMgr.GetString("INF_CustomizeDialog_MenuAnimations"))
            .SetCustomizedString("CustomizeDialog_Milliseconds", m_oResMgr.GetString("INF_CustomizeDialog_Milliseconds"))
            .SetCustomizedString("CustomizeDialog_ModifySelection", m_oResMgr.GetString("INF_CustomizeDialog_ModifySelection"))
            .SetCustomizedString("CustomizeDialog_New", m_oResMgr.GetString("INF_CustomizeDialog_New"))
            .SetCustomizedString("CustomizeDialog_NewBeginAmp", m_oResMgr.GetString("INF_CustomizeDialog_NewBeginAmp"))
            .SetCustomizedString("CustomizeDialog_Options", m_oResMgr.GetString("INF_CustomizeDialog_Options"))
            .SetCustomizedString("CustomizeDialog_Other", m_oResMgr.GetString("INF_CustomizeDialog_Other"))
            .SetCustomizedString("CustomizeDialog_PersonalizedMenusAndToolbars", m_oResMgr.GetString("INF_CustomizeDialog_PersonalizedMenusAndToolbars"))
            .SetCustomizedString("CustomizeDialog_RearrangeCommands", m_oResMgr.GetString("INF_CustomizeDialog_RearrangeCommands"))
            .SetCustomizedString("CustomizeDialog_Rename", m_oResMgr.GetString("INF_CustomizeDialog_Rename"))
            .SetCustomizedString("CustomizeDialog_RenameAmp", m_oResMgr.GetString("INF_CustomizeDialog_RenameAmp"))
            .SetCustomizedString("CustomizeDialog_ResetAmp", m_oResMgr.GetString("INF_CustomizeDialog_ResetAmp"))
            .SetCustomizedString("CustomizeDialog_ResetMidAmp", m_oResMgr.GetString("INF_CustomizeDialog_ResetMidAmp"))
            .SetCustomizedString("CustomizeDialog_ResetMyUsageData", m_oResMgr.GetString("INF_CustomizeDialog_ResetMyUsageData"))
            ' Font-list option. It sits between the usage-data and screen-tip options, but that
            ' position has no effect, because each call only sets its own key.
            .SetCustomizedString("CustomizeDialog_ListFontNamesInTheirFont", m_oResMgr.GetString("INF_CustomizeDialog_ListFontNamesInTheirFont"))
            .SetCustomizedString("CustomizeDialog_ShowFullMenusAfterAShortDelay", m_oResMgr.GetString("INF_CustomizeDialog_ShowFullMenusAfterAShortDelay"))
            .SetCustomizedString("CustomizeDialog_ShowScreenTipsOnToolbars", m_oResMgr.GetString("INF_CustomizeDialog_ShowScreenTipsOnToolbars"))
            .SetCustomizedString("CustomizeDialog_ShowShortcutKeysInScreenTips", m_oResMgr.GetString("INF_CustomizeDialog_ShowShortcutKeysInScreenTips"))
            .SetCustomizedString("CustomizeDialog_Toolbars", m_oResMgr.GetString("INF_CustomizeDialog_Toolbars"))
            .SetCustomizedString("CustomizeDialog_ToolbarsList", m_oResMgr.GetString("INF_CustomizeDialog_ToolbarsList"))
            ' LockToolbars and Customize are the lone entries without the CustomizeDialog_ prefix
            ' in this run of keys. Their resources still follow the same "INF_" + key rule.
            .SetCustomizedString("LockToolbars", m_oResMgr.GetString("INF_LockToolbars"))
            .SetCustomizedString("Customize", m_oResMgr.GetString("INF_Customize"))
            ' Choices for the menu animation setting in the Options tab. Translate all five
            ' resources, or the list shows a mix of translated and default wording.
            .SetCustomizedString("CustomizeMenuAnimationFade", m_oResMgr.GetString("INF_CustomizeMenuAnimationFade"))
            .SetCustomizedString("CustomizeMenuAnimationNone", m_oResMgr.GetString("INF_CustomizeMenuAnimationNone"))
            .SetCustomizedString("CustomizeMenuAnimationRandom", m_oResMgr.GetString("INF_CustomizeMenuAnimationRandom"))
            .SetCustomizedString("CustomizeMenuAnimationSlide", m_oResMgr.GetString("INF_CustomizeMenuAnimationSlide"))
            .SetCustomizedString("CustomizeMenuAnimationUnfold", m_oResMgr.GetString("INF_CustomizeMenuAnimationUnfold"))
            ' Captions for the dialog that creates a new toolbar: title, name field, OK, Cancel
            ' and the default name given to a new toolbar.
            .SetCustomizedString("CustomizeNewToolbarTitle", m_oResMgr.GetString("INF_CustomizeNewToolbarTitle"))
            .SetCustomizedString("NewToolbarButtonCaption", m_oResMgr.GetString("INF_NewToolbarButtonCaption"))
            .SetCustomizedString("CustomDlgNewToolBarCancel", m_oResMgr.GetString("INF_CustomDlgNewToolBarCancel"))
            .SetCustomizedString("CustomDlgNewToolBarLocation", m_oResMgr.GetString("INF_CustomDlgNewToolBarLocation"))
            .SetCustomizedString("CustomDlgNewToolBarTBName", m_oResMgr.GetString("INF_CustomDlgNewToolBarTBName"))
            .SetCustomizedString("CustomDlgNewToolBarTBOK", m_oResMgr.GetString("INF_CustomDlgNewToolBarTBOK"))
            ' Names of the five dock positions, one resource per location, as listed in the
            ' toolbar location choices.
            .SetCustomizedString("CustomizeLocationDockedBottom", m_oResMgr.GetString("INF_CustomizeLocationDockedBottom"))
            .SetCustomizedString("CustomizeLocationDockedLeft", m_oResMgr.GetString("INF_CustomizeLocationDockedLeft"))
            .SetCustomizedString("CustomizeLocationDockedRight", m_oResMgr.GetString("INF_CustomizeLocationDockedRight"))
            .SetCustomizedString("CustomizeLocationDockedTop", m_oResMgr.GetString("INF_CustomizeLocationDockedTop"))
            .SetCustomizedString("CustomizeLocationFloating", m_oResMgr.GetString("INF_CustomizeLocationFloating"))
            ' Strings for the Rearrange Commands dialog: buttons, the menu-bar/toolbar selector,
            ' and its title.
            .SetCustomizedString("CustomizeDlgRearrangeCommands_Add", m_oResMgr.GetString("INF_CustomizeDlgRearrangeCommands_Add"))
            .SetCustomizedString("CustomizeDlgRearrangeCommands_Choose", m_oResMgr.GetString("INF_CustomizeDlgRearrangeCommands_Choose"))
            .SetCustomizedString("CustomizeDlgRearrangeCommands_Close", m_oResMgr.GetString("INF_CustomizeDlgRearrangeCommands_Close"))
            .SetCustomizedString("CustomizeDlgRearrangeCommands_Commands", m_oResMgr.GetString("INF_CustomizeDlgRearrangeCommands_Commands"))
            .SetCustomizedString("CustomizeDlgRearrangeCommands_Delete", m_oResMgr.GetString("INF_CustomizeDlgRearrangeCommands_Delete"))
            .SetCustomizedString("CustomizeDlgRearrangeCommands_MenuBar", m_oResMgr.GetString("INF_CustomizeDlgRearrangeCommands_MenuBar"))
            .SetCustomizedString("CustomizeDlgRearrangeCommands_ModifySelection", m_oResMgr.GetString("INF_CustomizeDlgRearrangeCommands_ModifySelection"))
            .SetCustomizedString("CustomizeDlgRearrangeCommands_MoveDown", m_oResMgr.GetString("INF_CustomizeDlgRearrangeCommands_MoveDown"))
            .SetCustomizedString("CustomizeDlgRearrangeCommands_MoveUp", m_oResMgr.GetString("INF_CustomizeDlgRearrangeCommands_MoveUp"))
            .SetCustomizedString("CustomizeDlgRearrangeCommands_Reset", m_oResMgr.GetString("INF_CustomizeDlgRearrangeCommands_Reset"))
            ' The reset message and title resources come in a menu pair and a toolbar pair. Each
            ' pair is set on its own, so each gets its own translation.
            .SetCustomizedString("CustomizeDlgRearrangeCommands_ResetMenuMessage", m_oResMgr.GetString("INF_CustomizeDlgRearrangeCommands_ResetMenuMessage"))
            .SetCustomizedString("CustomizeDlgRearrangeCommands_ResetMenuTitle", m_oResMgr.GetString("INF_CustomizeDlgRearrangeCommands_ResetMenuTitle"))
            .SetCustomizedString("CustomizeDlgRearrangeCommands_ResetToolbarMessage", m_oResMgr.GetString("INF_CustomizeDlgRearrangeCommands_ResetToolbarMessage"))
            .SetCustomizedString("CustomizeDlgRearrangeCommands_ResetToolbarTitle", m_oResMgr.GetString("INF_CustomizeDlgRearrangeCommands_ResetToolbarTitle"))
            .SetCustomizedString("CustomizeDlgRearrangeCommands_Title", m_oResMgr.GetString("INF_CustomizeDlgRearrangeCommands_Title"))
            .SetCustomizedString("CustomizeDlgRearrangeCommands_Toolbar", m_oResMgr.GetString("INF_CustomizeDlgRearrangeCommands_Toolbar"))
            ' Category names for commands that belong to every category or to none.
            .SetCustomizedString("CustomizeCategoryAllCommands", m_oResMgr.GetString("INF_CustomizeCategoryAllCommands"))
            .SetCustomizedString("CustomizeCategoryUnassigned", m_oResMgr.GetString("INF_CustomizeCategoryUnassigned"))
            ' Confirmation prompts use a message key plus a matching Title key. Both resources of
            ' each pair must exist for the prompt to be fully translated.
            .SetCustomizedString("CustomizeConfirmResetUsageData", m_oResMgr.GetString("INF_CustomizeConfirmResetUsageData"))
            .SetCustomizedString("CustomizeConfirmResetUsageDataTitle", m_oResMgr.GetString("INF_CustomizeConfirmResetUsageDataTitle"))
            .SetCustomizedString("CustomizeConfirmShortcutRemoval", m_oResMgr.GetString("INF_CustomizeConfirmShortcutRemoval"))
            .SetCustomizedString("CustomizeConfirmShortcutRemovalTitle", m_oResMgr.GetString("INF_CustomizeConfirmShortcutRemovalTitle"))
            .SetCustomizedString("CustomizeConfirmToolbarDelete", m_oResMgr.GetString("INF_CustomizeConfirmToolbarDelete"))
            .SetCustomizedString("CustomizeConfirmToolbarDeleteTitle", m_oResMgr.GetString("INF_CustomizeConfirmToolbarDeleteTitle"))
            .SetCustomizedString("CustomizeConfirmToolbarReset", m_oResMgr.GetString("INF_CustomizeConfirmToolbarReset"))
            .SetCustomizedString("CustomizeConfirmToolbarResetTitle", m_oResMgr.GetString("INF_CustomizeConfirmToolbarResetTitle"))
            ' Captions for the dialog that adds a single command to a toolbar or menu.
            .SetCustomizedString("CustomizeDlgAddCommand_Cancel", m_oResMgr.GetString("INF_CustomizeDlgAddCommand_Cancel"))
            .SetCustomizedString("CustomizeDlgAddCommand_Categories", m_oResMgr.GetString("INF_CustomizeDlgAddCommand_Categories"))
            .SetCustomizedString("CustomizeDlgAddCommand_Choose", m_oResMgr.GetString("INF_CustomizeDlgAddCommand_Choose"))
            .SetCustomizedString("CustomizeDlgAddCommand_Commands", m_oResMgr.GetString("INF_CustomizeDlgAddCommand_Commands"))
            .SetCustomizedString("CustomizeDlgAddCommand_OK", m_oResMgr.GetString("INF_CustomizeDlgAddCommand_OK"))
            .SetCustomizedString("CustomizeDlgAddCommand_Title", m_oResMgr.GetString("INF_CustomizeDlgAddCommand_Title"))
            ' Items of the right-click menu used while customizing: group start, button image
            ' editing, display style and reset.
            .SetCustomizedString("CustomizeDlgBeginGrp", m_oResMgr.GetString("INF_CustomizeDlgBeginGrp"))
            .SetCustomizedString("CustomizeDlgCopyButtonImage", m_oResMgr.GetString("INF_CustomizeDlgCopyButtonImage"))
            .SetCustomizedString("CustomizeDlgDefStyle", m_oResMgr.GetString("INF_CustomizeDlgDefStyle"))
            .SetCustomizedString("CustomizeDlgDelete", m_oResMgr.GetString("INF_CustomizeDlgDelete"))
            .SetCustomizedString("CustomizeDlgEditButtonImage", m_oResMgr.GetString("INF_CustomizeDlgEditButtonImage"))
            .SetCustomizedString("CustomizeDlgPasteButtonImage", m_oResMgr.GetString("INF_CustomizeDlgPasteButtonImage"))
            .SetCustomizedString("CustomizeDlgRecentlyUsed", m_oResMgr.GetString("INF_CustomizeDlgRecentlyUsed"))
            .SetCustomizedString("CustomizeDlgReset", m_oResMgr.GetString("INF_CustomizeDlgReset"))
            .SetCustomizedString("CustomizeDlgResetButtonImage", m_oResMgr.GetString("INF_CustomizeDlgResetButtonImage"))
            ' The three display-style choices for a tool: text always, text only in menus, or
            ' image and text.
            .SetCustomizedString("CustomizeDlgTextOnAlways", m_oResMgr.GetString("INF_CustomizeDlgTextOnAlways"))
            .SetCustomizedString("CustomizeDlgTextOnlyInMenus", m_oResMgr.GetString("INF_CustomizeDlgTextOnlyInMenus"))
            .SetCustomizedString("CustomizeDlgImageAndText", m_oResMgr.GetString("INF_CustomizeDlgImageAndText"))
            ' Labels of the keyboard-shortcut page: assign, remove, reset all, category, command
            ' and description.
            .SetCustomizedString("CustomizeDlgKbdAssign", m_oResMgr.GetString("INF_CustomizeDlgKbdAssign"))
            .SetCustomizedString("CustomizeDlgKbdCat", m_oResMgr.GetString("INF_CustomizeDlgKbdCat"))
            .SetCustomizedString("CustomizeDlgKbdCmd", m_oResMgr.GetString("INF_CustomizeDlgKbdCmd"))
            .SetCustomizedString("CustomizeDlgKbdDesc", m_oResMgr.GetString("INF_CustomizeDlgKbdDesc"))
            .SetCustomizedString("CustomizeDlgKbdRemove", m_oResMgr.GetString("INF_CustomizeDlgKbdRemove"))
            .SetCustomizedString("CustomizeDlgKbdResetAll", m_oResMgr.GetString("INF_CustomizeDlgKbdResetAll"))
            .SetCustomizedString("CustomizeDlgKbdSpecCmd", m_oResMgr.GetString("INF_CustomizeDlgKbdSpecCmd"))
            .SetCustomizedString("CustomizeDlgKbdSpecShrtcut", m_oResMgr.GetString("INF_CustomizeDlgKbdSpecShrtcut"))
            .SetCustomizedString("CustomizeDlgKbdTitle", m_oResMgr.GetString("INF_CustomizeDlgKbdTitle"))

            ' Close captions and accessible names for secondary dialogs and popups, which are set
            ' alongside the main Customize dialog strings.
            .SetCustomizedString("AccessibleName_RibbonCaptionButtonClose", m_oResMgr.GetString("INF_AccessibleName_RibbonCaptionButtonClose"))
            .SetCustomizedString("CustomizeDlgGenerateCode_Close", m_oResMgr.GetString("INF_CustomizeDlgGenerateCode_Close"))
            .SetCustomizedString("CustomizeLoadSaveCloseButton", m_oResMgr.GetString("INF_CustomizeLoadSaveCloseButton"))
            .SetCustomizedString("DefaultAction_Popup_Opened", m_oResMgr.GetString("INF_DefaultAction_Popup_Opened"))
            .SetCustomizedString("ExistingToolDlg_Close", m_oResMgr.GetString("INF_ExistingToolDlg_Close"))
            .SetCustomizedString("GalleryFilterListOpenedDefaultAction", m_oResMgr.GetString("INF_GalleryFilterListOpenedDefaultAction"))
            .SetCustomizedString("MoreItemsDlgClose", m_oResMgr.GetString("INF_MoreItemsDlgClose"))

            ' New Toolbar
            .SetCustomizedString("CustomizeDialog_NewToolbar", m_oResMgr.GetString("INF_CustomizeDialog_NewToolbar"))
            ' NewToolbarButtonCaption and CustomDlgNewToolBarTBName were already set above from
            ' the same resource keys. Setting a key again replaces the stored value, so both calls
            ' leave the same text in place.
            .SetCustomizedString("NewToolbarButtonCaption", m_oResMgr.GetString("INF_NewToolbarButtonCaption"))
            .SetCustomizedString("CustomDlgNewToolBarTBName", m_oResMgr.GetString("INF_CustomDlgNewToolBarTBName"))

            ' Rename Toolbar
            .SetCustomizedString("CustomDlgRenameToolBarTBName", m_oResMgr.GetString("INF_CustomDlgRenameToolBarTBName"))
            ' The rename dialog uses its own title and field keys instead of the new-toolbar ones,
            ' so it needs separate resources even if the wording is the same.
            .SetCustomizedString("CustomizeRenameToolbarTitle", m_oResMgr.GetString("INF_CustomizeRenameToolbarTitle"))
            .SetCustomizedString("CustomizeDlgName", m_oResMgr.GetString("INF_CustomizeDlgName"))

            ' Ultra Keyboard Manager
            .SetCustomizedString("CustomizeKeyboardShortcutAssignedLiteral", m_oResMgr.GetString("INF_CustomizeKeyboardShortcutAssignedLiteral"))
            ' Literals used when a keyboard shortcut is reported as assigned or unassigned, plus
            ' the keyboard dialog title.
            .SetCustomizedString("CustomizeKeyboardShortcutUnassignedLiteral", m_oResMgr.GetString("INF_CustomizeKeyboardShortcutUnassignedLiteral"))
            .SetCustomizedString("CustomizeKeyboardTitle", m_oResMgr.GetString("INF_CustomizeKeyboardTitle"))

            ' Text shown where a command has no shortcut. Like every entry above, it is read from
            ' its "INF_" resource rather than from the library's default.
            .SetCustomizedString("CustomizeShortcutNoneLiteral", m_oResMgr.GetString("INF_CustomizeShortcutNoneLiteral"))

            ' Option 1 for Text SubMenu
            .SetCustomizedString("AddRemoveButtons", m_oResMgr.GetString("INF_AddRemoveButtons"))

            ' Option 2 for Text SubMenu
            .SetCustomizedString("ResetToolbar", m_oResMgr.GetString("INF_ResetToolbar"))

            ' Quick Customize
            .SetCustomizedString("QuickCustomizeToolTipXP", m_oResMgr.GetString("INF_QuickCustomizeToolTipXP"))
        End With
    End Sub

#End Region 'Localization

End Class
