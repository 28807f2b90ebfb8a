' Translates the texts of the toolbar library's customize dialogs into the language of the form's
' resource file. The single method below hands pairs of a library key and a resource property to
' the library's Customizer, all inside one With block. It reads and writes no other state of the
' form. The alias imported here names the generated resource class that every ResourcesLib
' property below comes from, so moving or renaming that resource file means changing only this
' line.
Imports ResourcesLib = Galtarix.Capture.DocumentReview.Module.My.Resources.frmDocReview_lng

Partial Public Class frmDocReview
    Inherits Form

#Region "Localization Functions"
    ''' <summary>
    ''' Localization of the Toolbar using the Language Resource file.
    ''' </summary>
    Private Sub LocalizeToolbarCustomize()
        ' Customizer is a shared object of the toolbars library, not tied to this form, so these
        ' overrides reach every toolbar customize dialog the process opens afterwards, including
        ' those of other forms. Each ResourcesLib property is read once, here, in the UI culture
        ' current at the time of the call; a culture change afterwards does not retranslate these
        ' dialogs until this method runs again.
        With Infragistics.Win.UltraWinToolbars.Resources.Customizer
            ' Each first argument is a resource name inside the toolbars library and has to match
            ' it exactly, including case. The compiler does not check it. The second argument is a
            ' generated resource property, so an entry missing from the language file breaks the
            ' build rather than the dialog. A new translated label needs both an entry in the
            ' language file and one more line here.
            .SetCustomizedString("CustomizeDialog_AlwaysShowFullMenus", ResourcesLib.INF_CustomizeDialog_AlwaysShowFullMenus)
            ' Keys ending in MidAmp, EndAmp, BeginAmp, NoAmp or Amp are distinct from their plain
            ' counterparts, for example CustomizeDialog_Category on the next line and
            ' CustomizeDialog_CategoriesMidAmp here. Setting one leaves the other untouched, so
            ' each variant needs its own resource and its own line.
            .SetCustomizedString("CustomizeDialog_CategoriesMidAmp", ResourcesLib.INF_CustomizeDialog_CategoriesMidAmp)
            .SetCustomizedString("CustomizeDialog_Category", ResourcesLib.INF_CustomizeDialog_Category)
            ' CloseNoAmp has no plain Close key in this block. The only other Close here is
            ' CustomizeDlgRearrangeCommands_Close further down, which is a separate key with its
            ' own resource.
            .SetCustomizedString("CustomizeDialog_CloseNoAmp", ResourcesLib.INF_CustomizeDialog_CloseNoAmp)
            .SetCustomizedString("CustomizeDialog_Commands", ResourcesLib.INF_CustomizeDialog_Commands)
            ' CustomizeDialog_Commands and CommandsEndAmp form a pair, like New and NewBeginAmp or
            ' Rename and RenameAmp below. The code copies each resource separately, so rewording
            ' one of these words in the language file means updating both entries of its pair.
            .SetCustomizedString("CustomizeDialog_CommandsEndAmp", ResourcesLib.INF_CustomizeDialog_CommandsEndAmp)
            .SetCustomizedString("CustomizeDialog_CustomizeMain", ResourcesLib.INF_CustomizeDialog_CustomizeMain)
            ' CustomizeDialog_Delete is one of three delete keys set in this method, with
            ' CustomizeDlgRearrangeCommands_Delete and CustomizeDlgDelete. Each reads its own
            ' resource, so the three show different words if their resources differ.
            .SetCustomizedString("CustomizeDialog_Delete", ResourcesLib.INF_CustomizeDialog_Delete)
            .SetCustomizedString("CustomizeDialog_Description", ResourcesLib.INF_CustomizeDialog_Description)
            .SetCustomizedString("CustomizeDialog_FloatingToolbarFadeDelay", ResourcesLib.INF_CustomizeDialog_FloatingToolbarFadeDelay)
            .SetCustomizedString("CustomizeDialog_KeyboardBeginAmp", ResourcesLib.INF_CustomizeDialog_KeyboardBeginAmp)
            .SetCustomizedString("CustomizeDialog_LargeIconsOnMenus", ResourcesLib.INF_CustomizeDialog_LargeIconsOnMenus)
            .SetCustomizedString("CustomizeDialog_LargeIconsOnToolbars", ResourcesLib.INF_CustomizeDialog_LargeIconsOnToolbars)
            .SetCustomizedString("CustomizeDialog_LargeImage", ResourcesLib.INF_CustomizeDialog_LargeImage)
            .SetCustomizedString("CustomizeDialog_MenuAnimations", ResourcesLib.INF_CustomizeDialog_MenuAnimations)
            .SetCustomizedString("CustomizeDialog_Milliseconds", ResourcesLib.INF_CustomizeDialog_Milliseconds)
            ' CustomizeDialog_ModifySelection and CustomizeDlgRearrangeCommands_ModifySelection
            ' further down share a suffix but not a key, and each call fills only the key it
            ' names.
            .SetCustomizedString("CustomizeDialog_ModifySelection", ResourcesLib.INF_CustomizeDialog_ModifySelection)
            .SetCustomizedString("CustomizeDialog_New", ResourcesLib.INF_CustomizeDialog_New)
            .SetCustomizedString("CustomizeDialog_NewBeginAmp", ResourcesLib.INF_CustomizeDialog_NewBeginAmp)
            .SetCustomizedString("CustomizeDialog_Options", ResourcesLib.INF_CustomizeDialog_Options)
            .SetCustomizedString("CustomizeDialog_Other", ResourcesLib.INF_CustomizeDialog_Other)
            .SetCustomizedString("CustomizeDialog_PersonalizedMenusAndToolbars", ResourcesLib.INF_CustomizeDialog_PersonalizedMenusAndToolbars)
            .SetCustomizedString("CustomizeDialog_RearrangeCommands", ResourcesLib.INF_CustomizeDialog_RearrangeCommands)
            .SetCustomizedString("CustomizeDialog_Rename", ResourcesLib.INF_CustomizeDialog_Rename)
            .SetCustomizedString("CustomizeDialog_RenameAmp", ResourcesLib.INF_CustomizeDialog_RenameAmp)
            ' ResetAmp and ResetMidAmp come from two different resources.
            ' CustomizeDlgRearrangeCommands_Reset and CustomizeDlgReset further down are two more
            ' separate entries, so rewording reset means checking all four resources.
            .SetCustomizedString("CustomizeDialog_ResetAmp", ResourcesLib.INF_CustomizeDialog_ResetAmp)
            .SetCustomizedString("CustomizeDialog_ResetMidAmp", ResourcesLib.INF_CustomizeDialog_ResetMidAmp)
            .SetCustomizedString("CustomizeDialog_ResetMyUsageData", ResourcesLib.INF_CustomizeDialog_ResetMyUsageData)
            ' ListFontNamesInTheirFont sits out of alphabetical order among its neighbours. Each
            ' call here sets a different key, so its position has no effect; only a key set twice
            ' makes the order of calls matter.
            .SetCustomizedString("CustomizeDialog_ListFontNamesInTheirFont", ResourcesLib.INF_CustomizeDialog_ListFontNamesInTheirFont)
            .SetCustomizedString("CustomizeDialog_ShowFullMenusAfterAShortDelay", ResourcesLib.INF_CustomizeDialog_ShowFullMenusAfterAShortDelay)
            .SetCustomizedString("CustomizeDialog_ShowScreenTipsOnToolbars", ResourcesLib.INF_CustomizeDialog_ShowScreenTipsOnToolbars)
            .SetCustomizedString("CustomizeDialog_ShowShortcutKeysInScreenTips", ResourcesLib.INF_CustomizeDialog_ShowShortcutKeysInScreenTips)
            .SetCustomizedString("CustomizeDialog_Toolbars", ResourcesLib.INF_CustomizeDialog_Toolbars)
            .SetCustomizedString("CustomizeDialog_ToolbarsList", ResourcesLib.INF_CustomizeDialog_ToolbarsList)
            ' From here on the keys no longer share the CustomizeDialog_ prefix, but they go
            ' through the same Customizer and follow the same exact-match rule for the key. The
            ' resource properties keep the INF_ prefix plus the library key.
            .SetCustomizedString("LockToolbars", ResourcesLib.INF_LockToolbars)
            ' The key Customize is also the start of many longer keys, such as CustomizeDlgName.
            ' Each call matches its full key, so setting Customize changes none of the longer
            ' ones.
            .SetCustomizedString("Customize", ResourcesLib.INF_Customize)
            ' Five keys share the CustomizeMenuAnimation prefix, running through Unfold. This
            ' method does not touch any such key that is left out of the list.
            .SetCustomizedString("CustomizeMenuAnimationFade", ResourcesLib.INF_CustomizeMenuAnimationFade)
            .SetCustomizedString("CustomizeMenuAnimationNone", ResourcesLib.INF_CustomizeMenuAnimationNone)
            .SetCustomizedString("CustomizeMenuAnimationRandom", ResourcesLib.INF_CustomizeMenuAnimationRandom)
            .SetCustomizedString("CustomizeMenuAnimationSlide", ResourcesLib.INF_CustomizeMenuAnimationSlide)
            .SetCustomizedString("CustomizeMenuAnimationUnfold", ResourcesLib.INF_CustomizeMenuAnimationUnfold)
            .SetCustomizedString("CustomizeNewToolbarTitle", ResourcesLib.INF_CustomizeNewToolbarTitle)
            ' This key is set a second time near the end of the block, from the same resource.
            ' Pointing only this line at a different resource would change nothing visible,
            ' because the later call overwrites it.
            .SetCustomizedString("NewToolbarButtonCaption", ResourcesLib.INF_NewToolbarButtonCaption)
            .SetCustomizedString("CustomDlgNewToolBarCancel", ResourcesLib.INF_CustomDlgNewToolBarCancel)
            .SetCustomizedString("CustomDlgNewToolBarLocation", ResourcesLib.INF_CustomDlgNewToolBarLocation)
            ' As with NewToolbarButtonCaption, CustomDlgNewToolBarTBName is set again near the
            ' end, and that later call decides the final text, so both lines have to change
            ' together.
            .SetCustomizedString("CustomDlgNewToolBarTBName", ResourcesLib.INF_CustomDlgNewToolBarTBName)
            .SetCustomizedString("CustomDlgNewToolBarTBOK", ResourcesLib.INF_CustomDlgNewToolBarTBOK)
            ' Five location keys follow, one for each docked side (bottom, left, right, top) and
            ' one for floating, each read from its own resource.
            .SetCustomizedString("CustomizeLocationDockedBottom", ResourcesLib.INF_CustomizeLocationDockedBottom)
            .SetCustomizedString("CustomizeLocationDockedLeft", ResourcesLib.INF_CustomizeLocationDockedLeft)
            .SetCustomizedString("CustomizeLocationDockedRight", ResourcesLib.INF_CustomizeLocationDockedRight)
            .SetCustomizedString("CustomizeLocationDockedTop", ResourcesLib.INF_CustomizeLocationDockedTop)
            .SetCustomizedString("CustomizeLocationFloating", ResourcesLib.INF_CustomizeLocationFloating)
            ' Sixteen keys with the CustomizeDlgRearrangeCommands_ prefix run from here to
            ' _Toolbar. They reuse words found elsewhere, such as Close, Delete, Reset and
            ' ModifySelection, but as separate keys.
            .SetCustomizedString("CustomizeDlgRearrangeCommands_Add", ResourcesLib.INF_CustomizeDlgRearrangeCommands_Add)
            .SetCustomizedString("CustomizeDlgRearrangeCommands_Choose", ResourcesLib.INF_CustomizeDlgRearrangeCommands_Choose)
            .SetCustomizedString("CustomizeDlgRearrangeCommands_Close", ResourcesLib.INF_CustomizeDlgRearrangeCommands_Close)
            .SetCustomizedString("CustomizeDlgRearrangeCommands_Commands", ResourcesLib.INF_CustomizeDlgRearrangeCommands_Commands)
            .SetCustomizedString("CustomizeDlgRearrangeCommands_Delete", ResourcesLib.INF_CustomizeDlgRearrangeCommands_Delete)
            .SetCustomizedString("CustomizeDlgRearrangeCommands_MenuBar", ResourcesLib.INF_CustomizeDlgRearrangeCommands_MenuBar)
            .SetCustomizedString("CustomizeDlgRearrangeCommands_ModifySelection", ResourcesLib.INF_CustomizeDlgRearrangeCommands_ModifySelection)
            .SetCustomizedString("CustomizeDlgRearrangeCommands_MoveDown", ResourcesLib.INF_CustomizeDlgRearrangeCommands_MoveDown)
            .SetCustomizedString("CustomizeDlgRearrangeCommands_MoveUp", ResourcesLib.INF_CustomizeDlgRearrangeCommands_MoveUp)
            .SetCustomizedString("CustomizeDlgRearrangeCommands_Reset", ResourcesLib.INF_CustomizeDlgRearrangeCommands_Reset)
            ' ResetMenuMessage and ResetMenuTitle, like ResetToolbarMessage and ResetToolbarTitle
            ' after them, are a message and its title read from two resources. A new confirmation
            ' of this kind needs two lines here, one per key.
            .SetCustomizedString("CustomizeDlgRearrangeCommands_ResetMenuMessage", ResourcesLib.INF_CustomizeDlgRearrangeCommands_ResetMenuMessage)
            .SetCustomizedString("CustomizeDlgRearrangeCommands_ResetMenuTitle", ResourcesLib.INF_CustomizeDlgRearrangeCommands_ResetMenuTitle)
            .SetCustomizedString("CustomizeDlgRearrangeCommands_ResetToolbarMessage", ResourcesLib.INF_CustomizeDlgRearrangeCommands_ResetToolbarMessage)
            .SetCustomizedString("CustomizeDlgRearrangeCommands_ResetToolbarTitle", ResourcesLib.INF_CustomizeDlgRearrangeCommands_ResetToolbarTitle)
            .SetCustomizedString("CustomizeDlgRearrangeCommands_Title", ResourcesLib.INF_CustomizeDlgRearrangeCommands_Title)
            .SetCustomizedString("CustomizeDlgRearrangeCommands_Toolbar", ResourcesLib.INF_CustomizeDlgRearrangeCommands_Toolbar)
            .SetCustomizedString("CustomizeCategoryAllCommands", ResourcesLib.INF_CustomizeCategoryAllCommands)
            .SetCustomizedString("CustomizeCategoryUnassigned", ResourcesLib.INF_CustomizeCategoryUnassigned)
            ' Four confirmations follow: ResetUsageData, ShortcutRemoval, ToolbarDelete and
            ' ToolbarReset. Each has a message key and a Title key, which makes eight calls in a
            ' fixed message-then-title pattern.
            .SetCustomizedString("CustomizeConfirmResetUsageData", ResourcesLib.INF_CustomizeConfirmResetUsageData)
            .SetCustomizedString("CustomizeConfirmResetUsageDataTitle", ResourcesLib.INF_CustomizeConfirmResetUsageDataTitle)
            .SetCustomizedString("CustomizeConfirmShortcutRemoval", ResourcesLib.INF_CustomizeConfirmShortcutRemoval)
            .SetCustomizedString("CustomizeConfirmShortcutRemovalTitle", ResourcesLib.INF_CustomizeConfirmShortcutRemovalTitle)
            .SetCustomizedString("CustomizeConfirmToolbarDelete", ResourcesLib.INF_CustomizeConfirmToolbarDelete)
            .SetCustomizedString("CustomizeConfirmToolbarDeleteTitle", ResourcesLib.INF_CustomizeConfirmToolbarDeleteTitle)
            .SetCustomizedString("CustomizeConfirmToolbarReset", ResourcesLib.INF_CustomizeConfirmToolbarReset)
            .SetCustomizedString("CustomizeConfirmToolbarResetTitle", ResourcesLib.INF_CustomizeConfirmToolbarResetTitle)
            ' Six CustomizeDlgAddCommand_ keys run through _Title. Cancel, Choose, Commands and OK
            ' here are separate from the keys ending in the same word in the groups above.
            .SetCustomizedString("CustomizeDlgAddCommand_Cancel", ResourcesLib.INF_CustomizeDlgAddCommand_Cancel)
            .SetCustomizedString("CustomizeDlgAddCommand_Categories", ResourcesLib.INF_CustomizeDlgAddCommand_Categories)
            .SetCustomizedString("CustomizeDlgAddCommand_Choose", ResourcesLib.INF_CustomizeDlgAddCommand_Choose)
            .SetCustomizedString("CustomizeDlgAddCommand_Commands", ResourcesLib.INF_CustomizeDlgAddCommand_Commands)
            .SetCustomizedString("CustomizeDlgAddCommand_OK", ResourcesLib.INF_CustomizeDlgAddCommand_OK)
            .SetCustomizedString("CustomizeDlgAddCommand_Title", ResourcesLib.INF_CustomizeDlgAddCommand_Title)
            ' From BeginGrp to ImageAndText the keys use the bare CustomizeDlg prefix with no
            ' underscore. Despite the shared start, they are separate keys from the
            ' CustomizeDlgAddCommand_ and CustomizeDlgRearrangeCommands_ ones.
            .SetCustomizedString("CustomizeDlgBeginGrp", ResourcesLib.INF_CustomizeDlgBeginGrp)
            .SetCustomizedString("CustomizeDlgCopyButtonImage", ResourcesLib.INF_CustomizeDlgCopyButtonImage)
            .SetCustomizedString("CustomizeDlgDefStyle", ResourcesLib.INF_CustomizeDlgDefStyle)
            .SetCustomizedString("CustomizeDlgDelete", ResourcesLib.INF_CustomizeDlgDelete)
            .SetCustomizedString("CustomizeDlgEditButtonImage", ResourcesLib.INF_CustomizeDlgEditButtonImage)
            .SetCustomizedString("CustomizeDlgPasteButtonImage", ResourcesLib.INF_CustomizeDlgPasteButtonImage)
            .SetCustomizedString("CustomizeDlgRecentlyUsed", ResourcesLib.INF_CustomizeDlgRecentlyUsed)
            .SetCustomizedString("CustomizeDlgReset", ResourcesLib.INF_CustomizeDlgReset)
            .SetCustomizedString("CustomizeDlgResetButtonImage", ResourcesLib.INF_CustomizeDlgResetButtonImage)
            .SetCustomizedString("CustomizeDlgTextOnAlways", ResourcesLib.INF_CustomizeDlgTextOnAlways)
            .SetCustomizedString("CustomizeDlgTextOnlyInMenus", ResourcesLib.INF_CustomizeDlgTextOnlyInMenus)
            .SetCustomizedString("CustomizeDlgImageAndText", ResourcesLib.INF_CustomizeDlgImageAndText)
            ' Nine CustomizeDlgKbd keys run from Assign through Title. They are distinct from
            ' CustomizeKeyboardTitle and the CustomizeKeyboardShortcut keys set near the end, so
            ' translating one title does not translate the other.
            .SetCustomizedString("CustomizeDlgKbdAssign", ResourcesLib.INF_CustomizeDlgKbdAssign)
            .SetCustomizedString("CustomizeDlgKbdCat", ResourcesLib.INF_CustomizeDlgKbdCat)
            .SetCustomizedString("CustomizeDlgKbdCmd", ResourcesLib.INF_CustomizeDlgKbdCmd)
            .SetCustomizedString("CustomizeDlgKbdDesc", ResourcesLib.INF_CustomizeDlgKbdDesc)
            .SetCustomizedString("CustomizeDlgKbdRemove", ResourcesLib.INF_CustomizeDlgKbdRemove)
            .SetCustomizedString("CustomizeDlgKbdResetAll", ResourcesLib.INF_CustomizeDlgKbdResetAll)
            .SetCustomizedString("CustomizeDlgKbdSpecCmd", ResourcesLib.INF_CustomizeDlgKbdSpecCmd)
            .SetCustomizedString("CustomizeDlgKbdSpecShrtcut", ResourcesLib.INF_CustomizeDlgKbdSpecShrtcut)
            .SetCustomizedString("CustomizeDlgKbdTitle", ResourcesLib.INF_CustomizeDlgKbdTitle)
            ' This key and the next were already set earlier in this block, from the same resource
            ' properties. The later call replaces the earlier value with an identical string, so
            ' the texts shown do not change. If the two calls for one key are ever given different
            ' resources, the later one decides.
            .SetCustomizedString("NewToolbarButtonCaption", ResourcesLib.INF_NewToolbarButtonCaption)
            .SetCustomizedString("CustomDlgNewToolBarTBName", ResourcesLib.INF_CustomDlgNewToolBarTBName)
            ' CustomizeDlgName is set only once, unlike the two keys just before it, so its
            ' resource alone decides its text.
            .SetCustomizedString("CustomizeDlgName", ResourcesLib.INF_CustomizeDlgName)
            ' The assigned and unassigned shortcut literals and CustomizeShortcutNoneLiteral are
            ' three separate keys, each filled from its own resource.
            .SetCustomizedString("CustomizeKeyboardShortcutAssignedLiteral", ResourcesLib.INF_CustomizeKeyboardShortcutAssignedLiteral)
            .SetCustomizedString("CustomizeKeyboardShortcutUnassignedLiteral", ResourcesLib.INF_CustomizeKeyboardShortcutUnassignedLiteral)
            .SetCustomizedString("CustomizeKeyboardTitle", ResourcesLib.INF_CustomizeKeyboardTitle)
            .SetCustomizedString("CustomizeShortcutNoneLiteral", ResourcesLib.INF_CustomizeShortcutNoneLiteral)
            ' AddRemoveButtons and ResetToolbar share no prefix with the keys above. ResetToolbar
            ' is also separate from CustomizeConfirmToolbarReset and
            ' CustomizeDlgRearrangeCommands_Reset, which are set on their own lines.
            .SetCustomizedString("AddRemoveButtons", ResourcesLib.INF_AddRemoveButtons)
            .SetCustomizedString("ResetToolbar", ResourcesLib.INF_ResetToolbar)
            ' QuickCustomizeToolTipXP is the last key. By the time the method returns, every key
            ' named in the block has been handed to the Customizer, and this method leaves any key
            ' it does not name as the Customizer already had it.
            .SetCustomizedString("QuickCustomizeToolTipXP", ResourcesLib.INF_QuickCustomizeToolTipXP)
        End With
    End Sub
#End Region

End Class
