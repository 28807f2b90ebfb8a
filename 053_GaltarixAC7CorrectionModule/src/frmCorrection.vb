' Replaces the built-in text of the Infragistics toolbar customization dialogs, menus and tooltips
' with translated strings from the application's own resources, as part of the frmCorrection form.
' The one method reads each application resource named "INF_" plus a library string name and
' passes the result to the toolbar library's shared ResourceCustomizer. The text it stores comes
' from whichever UI culture is current when the method runs. Option Explicit On makes every
' variable, oCustomizer included, need a declaration before use.
Option Explicit On 

Imports System.Resources
Imports System.Text
Imports System.Timers
Imports System.Windows.Forms
Imports Microsoft.VisualBasic

Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinToolbars

Imports Galtarix.ProjectExtension
Imports Galtarix.AC7.Mailroom.BatchData
Imports Galtarix.Cascade.Image2
Imports Galtarix.Cascade.RecSearch2

Partial Public Class frmCorrection
    Inherits System.Windows.Forms.Form
    Implements Galtarix.ProjectExtension.IApplication

    ''' <summary>
    ''' This is the application's resource manager for its own strings. LocalizeToolbarCustomize
    ''' uses it without checking for Nothing, so it must be assigned before that method runs.
    ''' Otherwise the first GetString call throws a NullReferenceException.
    ''' </summary>
    Private m_oResMgr As ResourceManager 'Application resource manager

#Region "Localization Functions"

    ' Localize ultrawintoolbars objects
    Private Sub LocalizeToolbarCustomize()
        ' Each resource lookup below runs once, when this method is called, and the result is
        ' stored as fixed text. If Thread.CurrentThread.CurrentUICulture changes later, the
        ' toolbar text does not follow until this method runs again. Running it again sets the
        ' same names to freshly looked-up values.
        Dim oCustomizer As Infragistics.Shared.ResourceCustomizer

        ' Customizer is read through the type rather than from a toolbar manager on this form, so
        ' it is shared. Strings set here apply to every UltraWinToolbars control in the process,
        ' including those on other forms.
        oCustomizer = Infragistics.Win.UltraWinToolbars.Resources.Customizer

        ' Each line maps one Infragistics string name to an application resource with the same
        ' name plus an "INF_" prefix. To add an override, add both the call here and the INF_
        ' entry in every resource file that should carry it. The left-hand name must match the
        ' library's name exactly, because a name the library never reads has no effect.
        With oCustomizer
            ' GetString looks the key up in the current UI culture and falls back to the neutral
            ' resources. A key found in neither yields Nothing, and that Nothing is passed on
            ' unchanged as the customized string. The calls do not depend on each other, so the
            ' grouping below is only for reading. Order matters only when the same name is set
            ' twice, because the later call replaces the earlier one.
            .SetCustomizedString("CustomizeDialog_AlwaysShowFullMenus", m_oResMgr.GetString("INF_CustomizeDialog_AlwaysShowFullMenus"))
            ' If the resource manager can find no usable resource set for any culture, GetString
            ' throws MissingManifestResourceException instead of returning Nothing. Because the
            ' customizer is shared, names set before the failing call keep their new text, while
            ' the failing name and every later name keep their previous values.
            .SetCustomizedString("CustomizeDialog_CategoriesMidAmp", m_oResMgr.GetString("INF_CustomizeDialog_CategoriesMidAmp"))
            .SetCustomizedString("CustomizeDialog_Category", m_oResMgr.GetString("INF_CustomizeDialog_Category"))
            .SetCustomizedString("CustomizeDialog_CloseNoAmp", m_oResMgr.GetString("INF_CustomizeDialog_CloseNoAmp"))
            .SetCustomizedString("CustomizeDialog_Commands", m_oResMgr.GetString("INF_CustomizeDialog_Commands"))
            ' In Windows Forms label and button text, an ampersand marks the next letter as the
            ' access key. A translated string that drops or moves the ampersand changes which Alt
            ' combination reaches the control. For example, "Ca&tegories" is reached with Alt+T.
            .SetCustomizedString("CustomizeDialog_CommandsEndAmp", m_oResMgr.GetString("INF_CustomizeDialog_CommandsEndAmp"))
            .SetCustomizedString("CustomizeDialog_CustomizeMain", m_oResMgr.GetString("INF_CustomizeDialog_CustomizeMain"))
            .SetCustomizedString("CustomizeDialog_Delete", m_oResMgr.GetString("INF_CustomizeDialog_Delete"))
            .SetCustomizedString("CustomizeDialog_Description", m_oResMgr.GetString("INF_CustomizeDialog_Description"))
            .SetCustomizedString("CustomizeDialog_FloatingToolbarFadeDelay", m_oResMgr.GetString("INF_CustomizeDialog_FloatingToolbarFadeDelay"))
            .SetCustomizedString("CustomizeDialog_KeyboardBeginAmp", m_oResMgr.GetString("INF_CustomizeDialog_KeyboardBeginAmp"))
            .SetCustomizedString("CustomizeDialog_LargeIconsOnMenus", m_oResMgr.GetString("INF_CustomizeDialog_LargeIconsOnMenus"))
            .SetCustomizedString("CustomizeDialog_LargeIconsOnToolbars", m_oResMgr.GetString("INF_CustomizeDialog_LargeIconsOnToolbars"))
            .SetCustomizedString("CustomizeDialog_LargeImage", m_oResMgr.GetString("INF_CustomizeDialog_LargeImage"))
            .SetCustomizedString("CustomizeDialog_MenuAnimations", m_oResMgr.GetString("INF_CustomizeDialog_MenuAnimations"))
            .SetCustomizedString("CustomizeDialog_Milliseconds", m_oResMgr.GetString("INF_CustomizeDialog_Milliseconds"))
            .SetCustomizedString("CustomizeDialog_ModifySelection", m_oResMgr.GetString("INF_CustomizeDialog_ModifySelection"))
            ' New and NewBeginAmp are separate library names with separate keys. Each needs its
            ' own INF_ entry, even when a translation uses the same word for both.
            .SetCustomizedString("CustomizeDialog_New", m_oResMgr.GetString("INF_CustomizeDialog_New"))
            .SetCustomizedString("CustomizeDialog_NewBeginAmp", m_oResMgr.GetString("INF_CustomizeDialog_NewBeginAmp"))
            .SetCustomizedString("CustomizeDialog_Options", m_oResMgr.GetString("INF_CustomizeDialog_Options"))
            .SetCustomizedString("CustomizeDialog_Other", m_oResMgr.GetString("INF_CustomizeDialog_Other"))
            .SetCustomizedString("CustomizeDialog_PersonalizedMenusAndToolbars", m_oResMgr.GetString("INF_CustomizeDialog_PersonalizedMenusAndToolbars"))
            .SetCustomizedString("CustomizeDialog_RearrangeCommands", m_oResMgr.GetString("INF_CustomizeDialog_RearrangeCommands"))
            ' As with New and NewBeginAmp, Rename and RenameAmp are two independent lookups, and
            ' so are the two Reset names that follow.
            .SetCustomizedString("CustomizeDialog_Rename", m_oResMgr.GetString("INF_CustomizeDialog_Rename"))
            .SetCustomizedString("CustomizeDialog_RenameAmp", m_oResMgr.GetString("INF_CustomizeDialog_RenameAmp"))
            .SetCustomizedString("CustomizeDialog_ResetAmp", m_oResMgr.GetString("INF_CustomizeDialog_ResetAmp"))
            .SetCustomizedString("CustomizeDialog_ResetMidAmp", m_oResMgr.GetString("INF_CustomizeDialog_ResetMidAmp"))
            .SetCustomizedString("CustomizeDialog_ResetMyUsageData", m_oResMgr.GetString("INF_CustomizeDialog_ResetMyUsageData"))
            .SetCustomizedString("CustomizeDialog_ListFontNamesInTheirFont", m_oResMgr.GetString("INF_CustomizeDialog_ListFontNamesInTheirFont"))
            .SetCustomizedString("CustomizeDialog_ShowFullMenusAfterAShortDelay", m_oResMgr.GetString("INF_CustomizeDialog_ShowFullMenusAfterAShortDelay"))
            .SetCustomizedString("CustomizeDialog_ShowScreenTipsOnToolbars", m_oResMgr.GetString("INF_CustomizeDialog_ShowScreenTipsOnToolbars"))
            .SetCustomizedString("CustomizeDialog_ShowShortcutKeysInScreenTips", m_oResMgr.GetString("INF_CustomizeDialog_ShowShortcutKeysInScreenTips"))
            .SetCustomizedString("CustomizeDialog_Toolbars", m_oResMgr.GetString("INF_CustomizeDialog_Toolbars"))
            .SetCustomizedString("CustomizeDialog_ToolbarsList", m_oResMgr.GetString("INF_CustomizeDialog_ToolbarsList"))

            ' These names have no CustomizeDialog_ prefix, so their keys have none either. The key
            ' is always INF_ plus the library name exactly as written, whatever the shape of that
            ' name.
            .SetCustomizedString("LockToolbars", m_oResMgr.GetString("INF_LockToolbars"))
            .SetCustomizedString("Customize", m_oResMgr.GetString("INF_Customize"))

            ' A worked example of the fallback: with CurrentUICulture set to de-DE, this call
            ' looks for INF_CustomizeMenuAnimationFade in the de-DE resources, then in de, then in
            ' the neutral set, and passes on the first value found.
            .SetCustomizedString("CustomizeMenuAnimationFade", m_oResMgr.GetString("INF_CustomizeMenuAnimationFade"))
            .SetCustomizedString("CustomizeMenuAnimationNone", m_oResMgr.GetString("INF_CustomizeMenuAnimationNone"))
            .SetCustomizedString("CustomizeMenuAnimationRandom", m_oResMgr.GetString("INF_CustomizeMenuAnimationRandom"))
            .SetCustomizedString("CustomizeMenuAnimationSlide", m_oResMgr.GetString("INF_CustomizeMenuAnimationSlide"))
            .SetCustomizedString("CustomizeMenuAnimationUnfold", m_oResMgr.GetString("INF_CustomizeMenuAnimationUnfold"))

            ' NewToolbarButtonCaption and CustomDlgNewToolBarTBName in this group are set again
            ' further down with the same keys. The later calls are the ones that remain in effect.
            .SetCustomizedString("CustomizeNewToolbarTitle", m_oResMgr.GetString("INF_CustomizeNewToolbarTitle"))
            .SetCustomizedString("NewToolbarButtonCaption", m_oResMgr.GetString("INF_NewToolbarButtonCaption"))
            ' The OK and Cancel captions of the new-toolbar dialog are their own names. They do
            ' not share text with the OK and Cancel of the add-command dialog set below.
            .SetCustomizedString("CustomDlgNewToolBarCancel", m_oResMgr.GetString("INF_CustomDlgNewToolBarCancel"))
            .SetCustomizedString("CustomDlgNewToolBarLocation", m_oResMgr.GetString("INF_CustomDlgNewToolBarLocation"))
            .SetCustomizedString("CustomDlgNewToolBarTBName", m_oResMgr.GetString("INF_CustomDlgNewToolBarTBName"))
            .SetCustomizedString("CustomDlgNewToolBarTBOK", m_oResMgr.GetString("INF_CustomDlgNewToolBarTBOK"))

            ' The four dock edges and the floating state are set as one group. Keep all five in
            ' each resource file so that the location choices do not mix two languages.
            .SetCustomizedString("CustomizeLocationDockedBottom", m_oResMgr.GetString("INF_CustomizeLocationDockedBottom"))
            .SetCustomizedString("CustomizeLocationDockedLeft", m_oResMgr.GetString("INF_CustomizeLocationDockedLeft"))
            .SetCustomizedString("CustomizeLocationDockedRight", m_oResMgr.GetString("INF_CustomizeLocationDockedRight"))
            .SetCustomizedString("CustomizeLocationDockedTop", m_oResMgr.GetString("INF_CustomizeLocationDockedTop"))
            .SetCustomizedString("CustomizeLocationFloating", m_oResMgr.GetString("INF_CustomizeLocationFloating"))

            ' All sixteen CustomizeDlgRearrangeCommands_ names are set in this run. Their keys
            ' copy the library spelling letter for letter, including Dlg rather than Dialog.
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
            ' The reset-menu and reset-toolbar texts each come as a message and a title. Like the
            ' confirmation pairs below, each pair should be translated together.
            .SetCustomizedString("CustomizeDlgRearrangeCommands_ResetMenuMessage", m_oResMgr.GetString("INF_CustomizeDlgRearrangeCommands_ResetMenuMessage"))
            .SetCustomizedString("CustomizeDlgRearrangeCommands_ResetMenuTitle", m_oResMgr.GetString("INF_CustomizeDlgRearrangeCommands_ResetMenuTitle"))
            .SetCustomizedString("CustomizeDlgRearrangeCommands_ResetToolbarMessage", m_oResMgr.GetString("INF_CustomizeDlgRearrangeCommands_ResetToolbarMessage"))
            .SetCustomizedString("CustomizeDlgRearrangeCommands_ResetToolbarTitle", m_oResMgr.GetString("INF_CustomizeDlgRearrangeCommands_ResetToolbarTitle"))
            .SetCustomizedString("CustomizeDlgRearrangeCommands_Title", m_oResMgr.GetString("INF_CustomizeDlgRearrangeCommands_Title"))
            .SetCustomizedString("CustomizeDlgRearrangeCommands_Toolbar", m_oResMgr.GetString("INF_CustomizeDlgRearrangeCommands_Toolbar"))

            ' The two category names are looked up separately from
            ' CustomizeDlgAddCommand_Categories and CustomizeDlgKbdCat. Changing one does not
            ' change the others.
            .SetCustomizedString("CustomizeCategoryAllCommands", m_oResMgr.GetString("INF_CustomizeCategoryAllCommands"))
            .SetCustomizedString("CustomizeCategoryUnassigned", m_oResMgr.GetString("INF_CustomizeCategoryUnassigned"))

            ' Each confirmation text here has a matching ...Title entry. Translate the message and
            ' its title together so one confirmation box does not mix two languages.
            .SetCustomizedString("CustomizeConfirmResetUsageData", m_oResMgr.GetString("INF_CustomizeConfirmResetUsageData"))
            .SetCustomizedString("CustomizeConfirmResetUsageDataTitle", m_oResMgr.GetString("INF_CustomizeConfirmResetUsageDataTitle"))
            .SetCustomizedString("CustomizeConfirmShortcutRemoval", m_oResMgr.GetString("INF_CustomizeConfirmShortcutRemoval"))
            .SetCustomizedString("CustomizeConfirmShortcutRemovalTitle", m_oResMgr.GetString("INF_CustomizeConfirmShortcutRemovalTitle"))
            .SetCustomizedString("CustomizeConfirmToolbarDelete", m_oResMgr.GetString("INF_CustomizeConfirmToolbarDelete"))
            .SetCustomizedString("CustomizeConfirmToolbarDeleteTitle", m_oResMgr.GetString("INF_CustomizeConfirmToolbarDeleteTitle"))
            .SetCustomizedString("CustomizeConfirmToolbarReset", m_oResMgr.GetString("INF_CustomizeConfirmToolbarReset"))
            .SetCustomizedString("CustomizeConfirmToolbarResetTitle", m_oResMgr.GetString("INF_CustomizeConfirmToolbarResetTitle"))

            ' These six names cover the add-command dialog only. Its Close and OK texts are
            ' separate from the Close entries of the other dialogs set elsewhere in this method.
            .SetCustomizedString("CustomizeDlgAddCommand_Cancel", m_oResMgr.GetString("INF_CustomizeDlgAddCommand_Cancel"))
            .SetCustomizedString("CustomizeDlgAddCommand_Categories", m_oResMgr.GetString("INF_CustomizeDlgAddCommand_Categories"))
            .SetCustomizedString("CustomizeDlgAddCommand_Choose", m_oResMgr.GetString("INF_CustomizeDlgAddCommand_Choose"))
            .SetCustomizedString("CustomizeDlgAddCommand_Commands", m_oResMgr.GetString("INF_CustomizeDlgAddCommand_Commands"))
            .SetCustomizedString("CustomizeDlgAddCommand_OK", m_oResMgr.GetString("INF_CustomizeDlgAddCommand_OK"))
            .SetCustomizedString("CustomizeDlgAddCommand_Title", m_oResMgr.GetString("INF_CustomizeDlgAddCommand_Title"))

            .SetCustomizedString("CustomizeDlgBeginGrp", m_oResMgr.GetString("INF_CustomizeDlgBeginGrp"))

            .SetCustomizedString("CustomizeDlgCopyButtonImage", m_oResMgr.GetString("INF_CustomizeDlgCopyButtonImage"))
            .SetCustomizedString("CustomizeDlgDefStyle", m_oResMgr.GetString("INF_CustomizeDlgDefStyle"))
            .SetCustomizedString("CustomizeDlgDelete", m_oResMgr.GetString("INF_CustomizeDlgDelete"))
            .SetCustomizedString("CustomizeDlgEditButtonImage", m_oResMgr.GetString("INF_CustomizeDlgEditButtonImage"))
            .SetCustomizedString("CustomizeDlgPasteButtonImage", m_oResMgr.GetString("INF_CustomizeDlgPasteButtonImage"))
            .SetCustomizedString("CustomizeDlgRecentlyUsed", m_oResMgr.GetString("INF_CustomizeDlgRecentlyUsed"))
            .SetCustomizedString("CustomizeDlgReset", m_oResMgr.GetString("INF_CustomizeDlgReset"))
            .SetCustomizedString("CustomizeDlgResetButtonImage", m_oResMgr.GetString("INF_CustomizeDlgResetButtonImage"))
            ' The three button display styles are set side by side. Keep their translations
            ' consistent so that the choices read as one set of options.
            .SetCustomizedString("CustomizeDlgTextOnAlways", m_oResMgr.GetString("INF_CustomizeDlgTextOnAlways"))
            .SetCustomizedString("CustomizeDlgTextOnlyInMenus", m_oResMgr.GetString("INF_CustomizeDlgTextOnlyInMenus"))
            .SetCustomizedString("CustomizeDlgImageAndText", m_oResMgr.GetString("INF_CustomizeDlgImageAndText"))

            ' Names such as CustomizeDlgKbdSpecShrtcut keep the library's short spelling.
            ' ResourceManager.IgnoreCase is false by default, so the key must also match in letter
            ' case, or GetString finds nothing.
            .SetCustomizedString("CustomizeDlgKbdAssign", m_oResMgr.GetString("INF_CustomizeDlgKbdAssign"))
            .SetCustomizedString("CustomizeDlgKbdCat", m_oResMgr.GetString("INF_CustomizeDlgKbdCat"))
            .SetCustomizedString("CustomizeDlgKbdCmd", m_oResMgr.GetString("INF_CustomizeDlgKbdCmd"))
            .SetCustomizedString("CustomizeDlgKbdDesc", m_oResMgr.GetString("INF_CustomizeDlgKbdDesc"))
            .SetCustomizedString("CustomizeDlgKbdRemove", m_oResMgr.GetString("INF_CustomizeDlgKbdRemove"))
            .SetCustomizedString("CustomizeDlgKbdResetAll", m_oResMgr.GetString("INF_CustomizeDlgKbdResetAll"))
            .SetCustomizedString("CustomizeDlgKbdSpecCmd", m_oResMgr.GetString("INF_CustomizeDlgKbdSpecCmd"))
            .SetCustomizedString("CustomizeDlgKbdSpecShrtcut", m_oResMgr.GetString("INF_CustomizeDlgKbdSpecShrtcut"))
            .SetCustomizedString("CustomizeDlgKbdTitle", m_oResMgr.GetString("INF_CustomizeDlgKbdTitle"))

            ' An accessible name is what assistive tools such as screen readers announce. Leaving
            ' it untranslated changes nothing on screen but still reaches those users in the wrong
            ' language.
            .SetCustomizedString("AccessibleName_RibbonCaptionButtonClose", m_oResMgr.GetString("INF_AccessibleName_RibbonCaptionButtonClose"))
            ' Several dialogs each have their own Close name, here and in the lines that follow.
            ' Each needs its own INF_ resource, even when every translation is the same word.
            .SetCustomizedString("CustomizeDlgGenerateCode_Close", m_oResMgr.GetString("INF_CustomizeDlgGenerateCode_Close"))
            .SetCustomizedString("CustomizeLoadSaveCloseButton", m_oResMgr.GetString("INF_CustomizeLoadSaveCloseButton"))

            .SetCustomizedString("DefaultAction_Popup_Opened", m_oResMgr.GetString("INF_DefaultAction_Popup_Opened"))
            .SetCustomizedString("ExistingToolDlg_Close", m_oResMgr.GetString("INF_ExistingToolDlg_Close"))
            .SetCustomizedString("GalleryFilterListOpenedDefaultAction", m_oResMgr.GetString("INF_GalleryFilterListOpenedDefaultAction"))
            .SetCustomizedString("MoreItemsDlgClose", m_oResMgr.GetString("INF_MoreItemsDlgClose"))

            ' CustomizeDialog_NewToolbar is the only name in this group not already set above. The
            ' two lines after it repeat earlier names with the same keys.
            .SetCustomizedString("CustomizeDialog_NewToolbar", m_oResMgr.GetString("INF_CustomizeDialog_NewToolbar"))
            ' This repeats an earlier call with the same key, so it stores the same looked-up
            ' value and the text shown does not change. If the two keys ever differ, this later
            ' call is the one that stays.
            .SetCustomizedString("NewToolbarButtonCaption", m_oResMgr.GetString("INF_NewToolbarButtonCaption"))
            ' Like the line above, this call replaces the earlier result for the same name and key
            ' with an identical value.
            .SetCustomizedString("CustomDlgNewToolBarTBName", m_oResMgr.GetString("INF_CustomDlgNewToolBarTBName"))

            ' Renaming a toolbar uses its own name-field label and title. These are separate from
            ' the new-toolbar dialog's CustomDlgNewToolBarTBName, so both need translating.
            .SetCustomizedString("CustomDlgRenameToolBarTBName", m_oResMgr.GetString("INF_CustomDlgRenameToolBarTBName"))
            .SetCustomizedString("CustomizeRenameToolbarTitle", m_oResMgr.GetString("INF_CustomizeRenameToolbarTitle"))
            .SetCustomizedString("CustomizeDlgName", m_oResMgr.GetString("INF_CustomizeDlgName"))

            ' These literals are separate entries, so a culture that translates only some of them
            ' shows the rest as whatever GetString returns for their own keys.
            .SetCustomizedString("CustomizeKeyboardShortcutAssignedLiteral", m_oResMgr.GetString("INF_CustomizeKeyboardShortcutAssignedLiteral"))
            .SetCustomizedString("CustomizeKeyboardShortcutUnassignedLiteral", m_oResMgr.GetString("INF_CustomizeKeyboardShortcutUnassignedLiteral"))
            .SetCustomizedString("CustomizeKeyboardTitle", m_oResMgr.GetString("INF_CustomizeKeyboardTitle"))
            .SetCustomizedString("CustomizeShortcutNoneLiteral", m_oResMgr.GetString("INF_CustomizeShortcutNoneLiteral"))

            ' These two names have no Customize prefix, so their keys are just INF_ plus the name,
            ' following the rule used for LockToolbars.
            .SetCustomizedString("AddRemoveButtons", m_oResMgr.GetString("INF_AddRemoveButtons"))
            .SetCustomizedString("ResetToolbar", m_oResMgr.GetString("INF_ResetToolbar"))

            ' The customizer is shared across the process, so this last assignment, like every
            ' earlier one, stays in force after this form closes unless other code sets the same
            ' name again.
            .SetCustomizedString("QuickCustomizeToolTipXP", m_oResMgr.GetString("INF_QuickCustomizeToolTipXP"))
        End With
    End Sub 'LocalizeToolbarCustomize

#End Region

End Class
