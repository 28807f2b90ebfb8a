' Localizes the correction form's toolbar, menus and status bar, and keeps the view-related
' commands in step with the form's current state. Localize pulls every caption and category from
' the form's resource strings, renames the toolbars and status-bar key panels, and then hands
' accelerator setup to DefineAcceleratorKeys. internalUpdateViewCommands reads the correction
' control's full-image flags and whether MailroomBatch is set. From those it enables or checks the
' ShowFullImage and zoom tools, then forwards the result to InternalUpdateFieldCommands and
' internalUpdateEditCommands so those command groups follow the same state.
Imports System.Drawing.Printing

Imports System.Reflection
Imports Infragistics.Win.UltraWinToolbars

Imports Galtarix.Correction
Imports Galtarix.Shared
Imports Galtarix.ProjectExtension
Imports Galtarix.Capture.BatchData
Imports Galtarix.Capture.SDK.CustomModule
Imports Galtarix.Capture.Modules.Ui
Imports Galtarix.Capture.Correction
Imports Galtarix.Mailroom.Common

Partial Public Class frmCorrection
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Tools are looked up by their string key, so each key here must match the key given to the
    ''' tool in the toolbars manager exactly, including spaces and case. Category sets the group a
    ''' tool appears under when the user customizes the toolbars, which is why it is localized right
    ''' after the customize dialog itself.
    ''' </summary>
    Private Sub Localize()
        'Localization for Toolbar and status bar
        Culture.LocalizeToolbarCustomize()
        ' The top-level menu tools take their caption from the Menu resources and a category
        ' matching their own menu, so Batch lands in Category_Batch, Edit in Category_Edit, and so
        ' on.
        utmCor.Tools("Batch").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuBatch
        utmCor.Tools("Batch").SharedProps.Category = My.Resources.frmCorrection_lng.Category_Batch
        utmCor.Tools("Edit").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuEdit
        utmCor.Tools("Edit").SharedProps.Category = My.Resources.frmCorrection_lng.Category_Edit
        utmCor.Tools("Field").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuField
        utmCor.Tools("Field").SharedProps.Category = My.Resources.frmCorrection_lng.Category_Field
        utmCor.Tools("View").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuView
        utmCor.Tools("View").SharedProps.Category = My.Resources.frmCorrection_lng.Category_View
        utmCor.Tools("Help").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuHelp
        utmCor.Tools("Help").SharedProps.Category = My.Resources.frmCorrection_lng.Category_Help
        utmCor.Tools("Options").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuOptions
        utmCor.Tools("Options").SharedProps.Category = My.Resources.frmCorrection_lng.Category_Options

        ' Every item of the batch menu, Exit included, is placed in Category_Batch, so all four
        ' are grouped together when customizing.
        utmCor.Tools("OpenBatch").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuOpenBatch
        utmCor.Tools("OpenBatch").SharedProps.Category = My.Resources.frmCorrection_lng.Category_Batch
        utmCor.Tools("CloseBatch").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuCloseBatch
        utmCor.Tools("CloseBatch").SharedProps.Category = My.Resources.frmCorrection_lng.Category_Batch
        utmCor.Tools("SuspendBatch").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuSuspendBatch
        utmCor.Tools("SuspendBatch").SharedProps.Category = My.Resources.frmCorrection_lng.Category_Batch
        utmCor.Tools("Exit").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuExit
        utmCor.Tools("Exit").SharedProps.Category = My.Resources.frmCorrection_lng.Category_Batch
        ' The clipboard tools go into Category_Edit, and each tool's caption comes from a matching
        ' Menu resource.
        utmCor.Tools("Cut").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuCut
        utmCor.Tools("Cut").SharedProps.Category = My.Resources.frmCorrection_lng.Category_Edit
        utmCor.Tools("Paste").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuPaste
        utmCor.Tools("Paste").SharedProps.Category = My.Resources.frmCorrection_lng.Category_Edit
        utmCor.Tools("Copy").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuCopy
        utmCor.Tools("Copy").SharedProps.Category = My.Resources.frmCorrection_lng.Category_Edit

        utmCor.Tools("Copy").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuCopy
        utmCor.Tools("Copy").SharedProps.Category = My.Resources.frmCorrection_lng.Category_Edit

        ' Delete gets only its category at this point; its caption is assigned in the following
        ' group.
        utmCor.Tools("Delete").SharedProps.Category = My.Resources.frmCorrection_lng.Category_Edit

        ' This group writes Cut, Paste and Copy again with the same resource values and adds
        ' Delete's caption, so after this block all four edit tools carry both caption and
        ' category.
        utmCor.Tools("Cut").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuCut
        utmCor.Tools("Cut").SharedProps.Category = My.Resources.frmCorrection_lng.Category_Edit
        utmCor.Tools("Paste").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuPaste
        utmCor.Tools("Paste").SharedProps.Category = My.Resources.frmCorrection_lng.Category_Edit
        utmCor.Tools("Copy").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuCopy
        utmCor.Tools("Copy").SharedProps.Category = My.Resources.frmCorrection_lng.Category_Edit
        utmCor.Tools("Delete").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuDelete
        utmCor.Tools("Delete").SharedProps.Category = My.Resources.frmCorrection_lng.Category_Edit


        ' The help tools, About and Contents, fall under Category_Help.
        utmCor.Tools("About").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuAbout
        utmCor.Tools("About").SharedProps.Category = My.Resources.frmCorrection_lng.Category_Help
        utmCor.Tools("Contents").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuContents
        utmCor.Tools("Contents").SharedProps.Category = My.Resources.frmCorrection_lng.Category_Help


        ' Settings and SelectLanguage are grouped under Category_Options next to the Options menu.
        utmCor.Tools("Settings").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuSettings
        utmCor.Tools("Settings").SharedProps.Category = My.Resources.frmCorrection_lng.Category_Options
        utmCor.Tools("SelectLanguage").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuSelectLanguage
        utmCor.Tools("SelectLanguage").SharedProps.Category = My.Resources.frmCorrection_lng.Category_Options


        ' The field navigation and value tools share Category_Field. Keys such as "Insert last
        ' value" and "Switch toFullKey" are used exactly as they stand and must match the tool
        ' keys verbatim.
        utmCor.Tools("NextInvalidField").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuNextInvalidField
        utmCor.Tools("NextInvalidField").SharedProps.Category = My.Resources.frmCorrection_lng.Category_Field
        utmCor.Tools("First").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuFirstField
        utmCor.Tools("First").SharedProps.Category = My.Resources.frmCorrection_lng.Category_Field
        utmCor.Tools("Last").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuLastField
        utmCor.Tools("Last").SharedProps.Category = My.Resources.frmCorrection_lng.Category_Field
        utmCor.Tools("NextField").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuNextField
        utmCor.Tools("NextField").SharedProps.Category = My.Resources.frmCorrection_lng.Category_Field
        utmCor.Tools("ClearCurrentField").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuClearCurrentField
        utmCor.Tools("ClearCurrentField").SharedProps.Category = My.Resources.frmCorrection_lng.Category_Field
        utmCor.Tools("PreviousField").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuPreviousField
        utmCor.Tools("PreviousField").SharedProps.Category = My.Resources.frmCorrection_lng.Category_Field
        utmCor.Tools("Insert last value").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuLastValue
        utmCor.Tools("Insert last value").SharedProps.Category = My.Resources.frmCorrection_lng.Category_Field
        utmCor.Tools("Insert OCR Value").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuInsertOCRValue
        utmCor.Tools("Insert OCR Value").SharedProps.Category = My.Resources.frmCorrection_lng.Category_Field
        utmCor.Tools("Force Current Field").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuForceCurrentField
        utmCor.Tools("Force Current Field").SharedProps.Category = My.Resources.frmCorrection_lng.Category_Field
        utmCor.Tools("Switch toFullKey").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuSwitchtoFullKey
        utmCor.Tools("Switch toFullKey").SharedProps.Category = My.Resources.frmCorrection_lng.Category_Field
        ' ShowFullImage sits among the field tools here but is filed under Category_View. Its
        ' enabled and checked state is set later by internalUpdateViewCommands.
        utmCor.Tools("ShowFullImage").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuShowFullImage
        utmCor.Tools("ShowFullImage").SharedProps.Category = My.Resources.frmCorrection_lng.Category_View

        ' The zoom tools start out enabled or disabled according to internalUpdateViewCommands,
        ' which turns them on only while the full image is shown.
        utmCor.Tools("ZoomIn").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuZoomIn
        utmCor.Tools("ZoomIn").SharedProps.Category = My.Resources.frmCorrection_lng.Category_View
        utmCor.Tools("ZoomOut").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuZoomOut
        utmCor.Tools("ZoomOut").SharedProps.Category = My.Resources.frmCorrection_lng.Category_View
        utmCor.Tools("BestFit").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuBestFit
        utmCor.Tools("BestFit").SharedProps.Category = My.Resources.frmCorrection_lng.Category_View
        ' The four FirstPage corner tools take their captions from the TopLeft, TopRight,
        ' BottomLeft and BottomRight resources and all belong to Category_View.
        utmCor.Tools("FirstPageTopLeft").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuTopLeft
        utmCor.Tools("FirstPageTopLeft").SharedProps.Category = My.Resources.frmCorrection_lng.Category_View
        utmCor.Tools("FirstPageTopRight").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuTopRight
        utmCor.Tools("FirstPageTopRight").SharedProps.Category = My.Resources.frmCorrection_lng.Category_View
        utmCor.Tools("FirstPageBottomLeft").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuBottomLeft
        utmCor.Tools("FirstPageBottomLeft").SharedProps.Category = My.Resources.frmCorrection_lng.Category_View
        utmCor.Tools("FirstPageBottomRight").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuBottomRight
        utmCor.Tools("FirstPageBottomRight").SharedProps.Category = My.Resources.frmCorrection_lng.Category_View
        ' Reset Floating Windows and ResetShortcuts are also grouped under Category_View, with
        ' their captions coming from the MenuResetWindowPos and MenuResetMenu resources.
        utmCor.Tools("Reset Floating Windows").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuResetWindowPos
        utmCor.Tools("Reset Floating Windows").SharedProps.Category = My.Resources.frmCorrection_lng.Category_View
        utmCor.Tools("ResetShortcuts").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuResetMenu
        utmCor.Tools("ResetShortcuts").SharedProps.Category = My.Resources.frmCorrection_lng.Category_View
        utmCor.Tools("ZoomTo").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuZoomTo
        utmCor.Tools("ZoomTo").SharedProps.Category = My.Resources.frmCorrection_lng.Category_View

        ' These lines reassign the same view captions and categories set above, so the final
        ' result is unchanged.
        utmCor.Tools("ZoomIn").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuZoomIn
        utmCor.Tools("ZoomIn").SharedProps.Category = My.Resources.frmCorrection_lng.Category_View
        utmCor.Tools("ZoomOut").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuZoomOut
        utmCor.Tools("ZoomOut").SharedProps.Category = My.Resources.frmCorrection_lng.Category_View
        utmCor.Tools("BestFit").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuBestFit
        utmCor.Tools("BestFit").SharedProps.Category = My.Resources.frmCorrection_lng.Category_View
        utmCor.Tools("Reset Floating Windows").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuResetWindowPos
        utmCor.Tools("Reset Floating Windows").SharedProps.Category = My.Resources.frmCorrection_lng.Category_View
        utmCor.Tools("ZoomTo").SharedProps.Caption = My.Resources.frmCorrection_lng.MenuZoomTo
        utmCor.Tools("ZoomTo").SharedProps.Category = My.Resources.frmCorrection_lng.Category_View

        ' These lines rename the toolbars themselves, which is separate from the tool captions;
        ' only the View, Batch and Field toolbars receive a localized title.
        utmCor.Toolbars("View").Text = My.Resources.frmCorrection_lng.Toolbar_View
        utmCor.Toolbars("Batch").Text = My.Resources.frmCorrection_lng.Toolbar_Batch
        utmCor.Toolbars("Field").Text = My.Resources.frmCorrection_lng.Toolbar_Field

        'Localization of OnText/OffText for Status Keyboarding Mode
        stbCorrection.Panels("Keyboard").KeyStateInfo.OffText = My.Resources.frmCorrection_lng.Keyboard_Insert
        ' OnText and OffText receive the same string, so each key-state panel shows the same label
        ' whether the key is on or off. This applies to the Insert, NumLock and CapsLock panels
        ' alike.
        stbCorrection.Panels("Keyboard").KeyStateInfo.OnText = My.Resources.frmCorrection_lng.Keyboard_Insert
        stbCorrection.Panels("KeyboardNumLock").KeyStateInfo.OffText = My.Resources.frmCorrection_lng.Keyboard_NumLock
        stbCorrection.Panels("KeyboardNumLock").KeyStateInfo.OnText = My.Resources.frmCorrection_lng.Keyboard_NumLock
        stbCorrection.Panels("KeyboardCaps").KeyStateInfo.OffText = My.Resources.frmCorrection_lng.Keyboard_CapsLock
        stbCorrection.Panels("KeyboardCaps").KeyStateInfo.OnText = My.Resources.frmCorrection_lng.Keyboard_CapsLock


        'Localize the Accelarators
        DefineAcceleratorKeys(utmCor, "SOFTWARE\Galtarix\Transformation\4.0\Languages")


    End Sub

    ''' <summary>
    ''' Update of View commands.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub internalUpdateViewCommands()
        ' ShowFullImage is enabled only when both conditions hold: the control allows a full-image
        ' preview and a batch is loaded. For example, FullImagePreview True with MailroomBatch
        ' Nothing disables it, FullImagePreview False disables it whatever the batch, and only
        ' True with a batch enables it.
        If CtlCorrection1.FullImagePreview = True Then
            If MailroomBatch Is Nothing Then
                utmCor.Tools("ShowFullImage").SharedProps.Enabled = False
            Else
                utmCor.Tools("ShowFullImage").SharedProps.Enabled = True
            End If
        Else
            utmCor.Tools("ShowFullImage").SharedProps.Enabled = False
        End If

        ' In full-image mode the state button is checked to reflect the mode. CType raises an
        ' InvalidCastException if the ShowFullImage tool is not a StateButtonTool.
        If CtlCorrection1.IsInFullImageMode = True Then
            CType(utmCor.Tools("ShowFullImage"), StateButtonTool).Checked = True
            ' The zoom tools work only on the full image, so they are enabled in this branch and
            ' disabled in the other one.
            utmCor.Tools("ZoomIn").SharedProps.Enabled = True
            utmCor.Tools("ZoomOut").SharedProps.Enabled = True
            utmCor.Tools("BestFit").SharedProps.Enabled = True
            utmCor.Tools("ZoomTo").SharedProps.Enabled = True

            ' While the full image is shown, field commands are turned off by passing False,
            ' whether or not a batch is loaded.
            Me.InternalUpdateFieldCommands(False)
        Else
            ' Outside full-image mode the button is unchecked and the zoom tools are disabled,
            ' which mirrors the branch above.
            CType(utmCor.Tools("ShowFullImage"), StateButtonTool).Checked = False
            utmCor.Tools("ZoomIn").SharedProps.Enabled = False
            utmCor.Tools("ZoomOut").SharedProps.Enabled = False
            utmCor.Tools("BestFit").SharedProps.Enabled = False
            utmCor.Tools("ZoomTo").SharedProps.Enabled = False
            ' Field commands come back only if a batch is open. For example, with MailroomBatch
            ' set this passes True; after the batch is closed and MailroomBatch is Nothing, it
            ' passes False.
            Me.InternalUpdateFieldCommands(MailroomBatch IsNot Nothing)
        End If

        ' Unlike field commands, edit commands follow batch presence alone in both modes. This
        ' call runs after the field update in either branch.
        Me.internalUpdateEditCommands(MailroomBatch IsNot Nothing)
    End Sub

End Class
