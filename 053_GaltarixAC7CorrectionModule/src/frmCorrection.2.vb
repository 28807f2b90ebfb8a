' Applies localized text to the correction form's toolbar tools, toolbar titles and status-bar key
' panels, then sets up accelerator keys. The "Update Commands" region keeps the Enabled and
' Checked state of the batch, edit, field and view tools in step with two inputs: whether
' MailroomBatch holds a batch, and the current mode of the correction control.
' internalUpdateBatchCommands is the broadest entry point. It sets the batch tools and then calls
' the field, edit and view updaters, and internalUpdateViewCommands calls the field and edit
' updaters again. The values those last calls write are therefore the ones that stay on the tools.
Imports Galtarix.Cascade.Project2
Imports Galtarix.Cascade.Image2
Imports System.Windows.Forms.Control
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinDock
Imports Galtarix.Correction
Imports Infragistics.Win
Imports Galtarix.Shared
Partial Public Class frmCorrection
    Inherits System.Windows.Forms.Form
    Implements Galtarix.ProjectExtension.IApplication

    ''' <summary>
    ''' Toolbar manager that owns every menu and toolbar tool. The tools are looked up by string
    ''' key, so those keys must match the keys defined on this manager.
    ''' </summary>
    Friend WithEvents utmCor As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    ''' <summary>
    ''' Correction control whose Current, FullImagePreview, IsInFullImageMode and IsInFullKeyMode
    ''' properties decide which commands are enabled.
    ''' </summary>
    Friend WithEvents CtlCorrection1 As Galtarix.Correction.ctlCorrection
    ''' <summary>
    ''' Status bar whose keyboard panels get their localized texts in Localize.
    ''' </summary>
    Friend WithEvents stbCorrection As Infragistics.Win.UltraWinStatusBar.UltraStatusBar

    ''' <summary>
    ''' Each step looks up a resource string by key through m_oResMgr and writes it to a tool's
    ''' Caption or Category. Every tool in a menu gets the same category key as its menu, so a
    ''' customize dialog can group tools by menu.
    ''' </summary>
    Private Sub Localize()
        ' Runs before the caption assignments below.
        LocalizeToolbarCustomize()
        ' Batch menu commands
        utmCor.Tools("Batch").SharedProps.Caption = m_oResMgr.GetString("MenuBatch")
        utmCor.Tools("Batch").SharedProps.Category = m_oResMgr.GetString("Category_Batch")
        ' Edit menu commands
        utmCor.Tools("Edit").SharedProps.Caption = m_oResMgr.GetString("MenuEdit")
        utmCor.Tools("Edit").SharedProps.Category = m_oResMgr.GetString("Category_Edit")
        ' Field menu commands
        utmCor.Tools("Field").SharedProps.Caption = m_oResMgr.GetString("MenuField")
        utmCor.Tools("Field").SharedProps.Category = m_oResMgr.GetString("Category_Field")
        ' View menu commands
        utmCor.Tools("View").SharedProps.Caption = m_oResMgr.GetString("MenuView")
        utmCor.Tools("View").SharedProps.Category = m_oResMgr.GetString("Category_View")
        ' Help menu commands
        utmCor.Tools("Help").SharedProps.Caption = m_oResMgr.GetString("MenuHelp")
        utmCor.Tools("Help").SharedProps.Category = m_oResMgr.GetString("Category_Help")
        ' Tools menu commands
        utmCor.Tools("Options").SharedProps.Caption = m_oResMgr.GetString("MenuOptions")
        utmCor.Tools("Options").SharedProps.Category = m_oResMgr.GetString("Category_Options")

        ' Batch commands
        utmCor.Tools("OpenBatch").SharedProps.Caption = m_oResMgr.GetString("MenuOpenBatch")
        ' Exit is filed under the batch category, so it is grouped with the batch commands rather
        ' than getting a category of its own.
        utmCor.Tools("OpenBatch").SharedProps.Category = m_oResMgr.GetString("Category_Batch")
        utmCor.Tools("CloseBatch").SharedProps.Caption = m_oResMgr.GetString("MenuCloseBatch")
        utmCor.Tools("CloseBatch").SharedProps.Category = m_oResMgr.GetString("Category_Batch")
        utmCor.Tools("SuspendBatch").SharedProps.Caption = m_oResMgr.GetString("MenuSuspendBatch")
        utmCor.Tools("SuspendBatch").SharedProps.Category = m_oResMgr.GetString("Category_Batch")
        utmCor.Tools("Exit").SharedProps.Caption = m_oResMgr.GetString("MenuExit")
        utmCor.Tools("Exit").SharedProps.Category = m_oResMgr.GetString("Category_Batch")

        'Edit menu commands
        utmCor.Tools("Cut").SharedProps.Caption = m_oResMgr.GetString("MenuCut")
        utmCor.Tools("Cut").SharedProps.Category = m_oResMgr.GetString("Category_Edit")
        utmCor.Tools("Paste").SharedProps.Caption = m_oResMgr.GetString("MenuPaste")
        utmCor.Tools("Paste").SharedProps.Category = m_oResMgr.GetString("Category_Edit")
        utmCor.Tools("Copy").SharedProps.Caption = m_oResMgr.GetString("MenuCopy")
        utmCor.Tools("Copy").SharedProps.Category = m_oResMgr.GetString("Category_Edit")
        utmCor.Tools("Copy").SharedProps.Caption = m_oResMgr.GetString("MenuCopy")
        utmCor.Tools("Copy").SharedProps.Category = m_oResMgr.GetString("Category_Edit")
        ' Assignments to the same tool overwrite one another, so the last value written for a tool
        ' is the one that stays.
        utmCor.Tools("Delete").SharedProps.Category = m_oResMgr.GetString("Category_Edit")
        utmCor.Tools("Cut").SharedProps.Caption = m_oResMgr.GetString("MenuCut")
        utmCor.Tools("Cut").SharedProps.Category = m_oResMgr.GetString("Category_Edit")
        utmCor.Tools("Paste").SharedProps.Caption = m_oResMgr.GetString("MenuPaste")
        utmCor.Tools("Paste").SharedProps.Category = m_oResMgr.GetString("Category_Edit")
        utmCor.Tools("Copy").SharedProps.Caption = m_oResMgr.GetString("MenuCopy")
        utmCor.Tools("Copy").SharedProps.Category = m_oResMgr.GetString("Category_Edit")
        utmCor.Tools("Delete").SharedProps.Caption = m_oResMgr.GetString("MenuDelete")
        utmCor.Tools("Delete").SharedProps.Category = m_oResMgr.GetString("Category_Edit")

        ' Help commands
        utmCor.Tools("About").SharedProps.Caption = m_oResMgr.GetString("MenuAbout")
        utmCor.Tools("About").SharedProps.Category = m_oResMgr.GetString("Category_Help")
        utmCor.Tools("Contents").SharedProps.Caption = m_oResMgr.GetString("MenuContents")
        utmCor.Tools("Contents").SharedProps.Category = m_oResMgr.GetString("Category_Help")

        'Options command
        utmCor.Tools("Settings").SharedProps.Caption = m_oResMgr.GetString("MenuSettings")
        utmCor.Tools("Settings").SharedProps.Category = m_oResMgr.GetString("Category_Options")
        utmCor.Tools("SelectLanguage").SharedProps.Caption = m_oResMgr.GetString("MenuSelectLanguage")
        utmCor.Tools("SelectLanguage").SharedProps.Category = m_oResMgr.GetString("Category_Options")

        'Field menu
        utmCor.Tools("NextInvalidField").SharedProps.Caption = m_oResMgr.GetString("MenuNextInvalidField")
        utmCor.Tools("NextInvalidField").SharedProps.Category = m_oResMgr.GetString("Category_Field")

        ' Tool keys and resource keys differ here: tool "First" reads "MenuFirstField" and tool
        ' "Last" reads "MenuLastField".
        utmCor.Tools("First").SharedProps.Caption = m_oResMgr.GetString("MenuFirstField")
        utmCor.Tools("First").SharedProps.Category = m_oResMgr.GetString("Category_Field")

        utmCor.Tools("Last").SharedProps.Caption = m_oResMgr.GetString("MenuLastField")
        utmCor.Tools("Last").SharedProps.Category = m_oResMgr.GetString("Category_Field")
        utmCor.Tools("NextField").SharedProps.Caption = m_oResMgr.GetString("MenuNextField")
        utmCor.Tools("NextField").SharedProps.Category = m_oResMgr.GetString("Category_Field")
        utmCor.Tools("ClearCurrentField").SharedProps.Caption = m_oResMgr.GetString("MenuClearCurrentField")
        utmCor.Tools("ClearCurrentField").SharedProps.Category = m_oResMgr.GetString("Category_Field")
        utmCor.Tools("PreviousField").SharedProps.Caption = m_oResMgr.GetString("MenuPreviousField")
        utmCor.Tools("PreviousField").SharedProps.Category = m_oResMgr.GetString("Category_Field")
        ' Some tool keys contain spaces and irregular casing, for example "Insert last value" and
        ' "Switch toFullKey". They must be written exactly as they appear here to find the tool.
        utmCor.Tools("Insert last value").SharedProps.Caption = m_oResMgr.GetString("MenuLastValue")
        utmCor.Tools("Insert last value").SharedProps.Category = m_oResMgr.GetString("Category_Field")
        utmCor.Tools("Insert OCR Value").SharedProps.Caption = m_oResMgr.GetString("MenuInsertOCRValue")
        utmCor.Tools("Insert OCR Value").SharedProps.Category = m_oResMgr.GetString("Category_Field")
        utmCor.Tools("Force Current Field").SharedProps.Caption = m_oResMgr.GetString("MenuForceCurrentField")
        utmCor.Tools("Force Current Field").SharedProps.Category = m_oResMgr.GetString("Category_Field")
        utmCor.Tools("Switch toFullKey").SharedProps.Caption = m_oResMgr.GetString("MenuSwitchtoFullKey")
        utmCor.Tools("Switch toFullKey").SharedProps.Category = m_oResMgr.GetString("Category_Field")

        'View menu
        utmCor.Tools("ShowFullImage").SharedProps.Caption = m_oResMgr.GetString("MenuShowFullImage")
        utmCor.Tools("ShowFullImage").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmCor.Tools("ZoomIn").SharedProps.Caption = m_oResMgr.GetString("MenuZoomIn")
        utmCor.Tools("ZoomIn").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmCor.Tools("ZoomOut").SharedProps.Caption = m_oResMgr.GetString("MenuZoomOut")
        utmCor.Tools("ZoomOut").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmCor.Tools("BestFit").SharedProps.Caption = m_oResMgr.GetString("MenuBestFit")
        utmCor.Tools("BestFit").SharedProps.Category = m_oResMgr.GetString("Category_View")

        utmCor.Tools("FirstPageTopLeft").SharedProps.Caption = m_oResMgr.GetString("MenuTopLeft")
        utmCor.Tools("FirstPageTopLeft").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmCor.Tools("FirstPageTopRight").SharedProps.Caption = m_oResMgr.GetString("MenuTopRight")
        utmCor.Tools("FirstPageTopRight").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmCor.Tools("FirstPageBottomLeft").SharedProps.Caption = m_oResMgr.GetString("MenuBottomLeft")
        utmCor.Tools("FirstPageBottomLeft").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmCor.Tools("FirstPageBottomRight").SharedProps.Caption = m_oResMgr.GetString("MenuBottomRight")
        utmCor.Tools("FirstPageBottomRight").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmCor.Tools("Reset Floating Windows").SharedProps.Caption = m_oResMgr.GetString("MenuResetWindowPos")
        utmCor.Tools("Reset Floating Windows").SharedProps.Category = m_oResMgr.GetString("Category_View")

        ' Tool "ResetShortcuts" takes its caption from resource "MenuResetMenu".
        utmCor.Tools("ResetShortcuts").SharedProps.Caption = m_oResMgr.GetString("MenuResetMenu")
        utmCor.Tools("ResetShortcuts").SharedProps.Category = m_oResMgr.GetString("Category_View")

        utmCor.Tools("ZoomTo").SharedProps.Caption = m_oResMgr.GetString("MenuZoomTo")
        utmCor.Tools("ZoomTo").SharedProps.Category = m_oResMgr.GetString("Category_View")

        utmCor.Tools("ZoomIn").SharedProps.Caption = m_oResMgr.GetString("MenuZoomIn")
        utmCor.Tools("ZoomIn").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmCor.Tools("ZoomOut").SharedProps.Caption = m_oResMgr.GetString("MenuZoomOut")
        utmCor.Tools("ZoomOut").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmCor.Tools("BestFit").SharedProps.Caption = m_oResMgr.GetString("MenuBestFit")
        utmCor.Tools("BestFit").SharedProps.Category = m_oResMgr.GetString("Category_View")

        utmCor.Tools("Reset Floating Windows").SharedProps.Caption = m_oResMgr.GetString("MenuResetWindowPos")
        utmCor.Tools("Reset Floating Windows").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmCor.Tools("ZoomTo").SharedProps.Caption = m_oResMgr.GetString("MenuZoomTo")
        utmCor.Tools("ZoomTo").SharedProps.Category = m_oResMgr.GetString("Category_View")

        'Toolbar names
        utmCor.Toolbars("View").Text = m_oResMgr.GetString("Toolbar_View")
        utmCor.Toolbars("Batch").Text = m_oResMgr.GetString("Toolbar_Batch")
        utmCor.Toolbars("Field").Text = m_oResMgr.GetString("Toolbar_Field")

        'Statusbar Panel
        stbCorrection.Panels("Keyboard").KeyStateInfo.OffText = m_oResMgr.GetString("Keyboard_Insert")
        stbCorrection.Panels("Keyboard").KeyStateInfo.OnText = m_oResMgr.GetString("Keyboard_Insert")
        stbCorrection.Panels("KeyboardNumLock").KeyStateInfo.OffText = m_oResMgr.GetString("Keyboard_NumLock")
        stbCorrection.Panels("KeyboardNumLock").KeyStateInfo.OnText = m_oResMgr.GetString("Keyboard_NumLock")
        stbCorrection.Panels("KeyboardCaps").KeyStateInfo.OffText = m_oResMgr.GetString("Keyboard_CapsLock")
        stbCorrection.Panels("KeyboardCaps").KeyStateInfo.OnText = m_oResMgr.GetString("Keyboard_CapsLock")

        ' Accelerator keys are set up last, after all captions are in place. The tool manager and
        ' a registry path string are passed to the shared toolbar helper.
        Galtarix.Shared.modToolbar.DefineAcceleratorKeys(utmCor, "SOFTWARE\Galtarix\Transformation\4.0\Languages")
    End Sub


#Region "Update Commands"

    ''' <summary>
    ''' Sets the view tools from the control's mode and then refreshes the field and edit tools.
    ''' Example: with FullImagePreview true, a batch loaded and full image mode on, ShowFullImage
    ''' ends enabled and checked, all four zoom tools are enabled, field commands get False and edit
    ''' commands get True.
    ''' </summary>
    Private Sub internalUpdateViewCommands()
        ' ShowFullImage is enabled only when preview is available and a batch is loaded. Every
        ' other combination disables it.
        If CtlCorrection1.FullImagePreview Then
            If MailroomBatch Is Nothing Then
                utmCor.Tools("ShowFullImage").SharedProps.Enabled = False
            Else
                utmCor.Tools("ShowFullImage").SharedProps.Enabled = True
            End If
        Else
            utmCor.Tools("ShowFullImage").SharedProps.Enabled = False
        End If

        ' The checked state and the zoom tools follow the mode, not the batch. With no batch but
        ' full image mode still reported, the zoom tools stay enabled.
        If CtlCorrection1.IsInFullImageMode Then
            ' The cast assumes ShowFullImage was created as a StateButtonTool, since only that
            ' tool type exposes Checked.
            CType(utmCor.Tools("ShowFullImage"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = True
            utmCor.Tools("ZoomIn").SharedProps.Enabled = True
            utmCor.Tools("ZoomOut").SharedProps.Enabled = True
            utmCor.Tools("BestFit").SharedProps.Enabled = True
            utmCor.Tools("ZoomTo").SharedProps.Enabled = True
            ' We are in full image correction
            InternalUpdateFieldCommands(False)
        Else
            ' Leaving full image mode unchecks the button and disables all four zoom tools
            ' together.
            CType(utmCor.Tools("ShowFullImage"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = False
            utmCor.Tools("ZoomIn").SharedProps.Enabled = False
            utmCor.Tools("ZoomOut").SharedProps.Enabled = False
            utmCor.Tools("BestFit").SharedProps.Enabled = False
            utmCor.Tools("ZoomTo").SharedProps.Enabled = False
            ' We are in full key correction
            InternalUpdateFieldCommands(Not (MailroomBatch Is Nothing))
        End If
        ' Runs in both branches, so the edit tools are always re-evaluated after any change to the
        ' view state.
        internalUpdateEditCommands(Not (MailroomBatch Is Nothing))
    End Sub

    ''' <summary>
    ''' Enables or disables Cut, Copy, Paste and Delete as one group. They are enabled only when the
    ''' control has a current item and is either in full image mode or in full key mode with bEnable
    ''' set.
    ''' </summary>
    Private Sub internalUpdateEditCommands(Optional ByVal bEnable As Boolean = True)
        ' With no current item, the whole group is disabled whatever bEnable says.
        If Not CtlCorrection1.Current Is Nothing Then
            ' In full image mode the group is enabled even when bEnable is False. For example,
            ' internalUpdateBatchCommands passes False when no batch is loaded, but this branch
            ' would still enable the tools if Current were set.
            If CtlCorrection1.IsInFullImageMode Then ' if is InFullImageMode
                utmCor.Tools("Cut").SharedProps.Enabled = True
                utmCor.Tools("Copy").SharedProps.Enabled = True
                utmCor.Tools("Paste").SharedProps.Enabled = True
                utmCor.Tools("Delete").SharedProps.Enabled = True
            ElseIf CtlCorrection1.IsInFullKeyMode And bEnable Then
                utmCor.Tools("Cut").SharedProps.Enabled = True
                utmCor.Tools("Copy").SharedProps.Enabled = True
                utmCor.Tools("Paste").SharedProps.Enabled = True
                utmCor.Tools("Delete").SharedProps.Enabled = True

            Else
                utmCor.Tools("Cut").SharedProps.Enabled = False
                utmCor.Tools("Copy").SharedProps.Enabled = False
                utmCor.Tools("Paste").SharedProps.Enabled = False
                utmCor.Tools("Delete").SharedProps.Enabled = False
            End If
        Else
            utmCor.Tools("Cut").SharedProps.Enabled = False
            utmCor.Tools("Copy").SharedProps.Enabled = False
            utmCor.Tools("Paste").SharedProps.Enabled = False
            utmCor.Tools("Delete").SharedProps.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Sets the batch tools so that OpenBatch is available exactly when CloseBatch and SuspendBatch
    ''' are not, and then cascades to the other groups. The bToOpen parameter is not read.
    ''' </summary>
    Private Sub internalUpdateBatchCommands(Optional ByVal bToOpen As Boolean = True)
        ' All three batch tools derive from the single test MailroomBatch Is Nothing, so they
        ' cannot get out of step with one another.
        utmCor.Tools("CloseBatch").SharedProps.Enabled = Not MailroomBatch Is Nothing
        utmCor.Tools("SuspendBatch").SharedProps.Enabled = Not MailroomBatch Is Nothing
        utmCor.Tools("OpenBatch").SharedProps.Enabled = MailroomBatch Is Nothing
        ' The field and edit calls in both branches run before internalUpdateViewCommands, which
        ' sets both groups again. For example, with a batch in full image mode, field commands
        ' receive True here and then False from the view update, and False is what remains.
        If MailroomBatch Is Nothing Then
            InternalUpdateFieldCommands(False)
            internalUpdateEditCommands(False)
            internalUpdateViewCommands()
        Else
            ' Edit tools are offered first, but the later view update recomputes them from the
            ' current item and the control's mode.
            internalUpdateEditCommands(True)
            ' We have a batch
            InternalUpdateFieldCommands(True)
            ' Must stay the last call in this branch, because its field and edit results replace
            ' those just set above.
            internalUpdateViewCommands()
        End If
    End Sub

#End Region

End Class
