' Part of the document review form, these helpers load or reuse the scripting project for a batch,
' decide from menu customizations which keys the review control suppresses, reject and unreject
' documents, and keep toolbar tools and status bar panels in step with the active batch and user
' settings. LoadProject is the main path: it reads the project path, creates or reuses the shared
' project and script window, loads the project file, reads the custom hotkey files, raises the
' script initialize event, binds the batch, and finally initializes the review control, returning
' False at the first stage that fails. OnShowSettings reapplies the same scripting, hotkey and
' control settings after the settings dialog closes, so both paths must keep these pieces aligned.
' Reject, unreject and note lookup all go from a global index to a document info, then through its
' __DOCGUID value to the batch's mailroom document.
Imports Infragistics
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports System.IO
Imports System.Security.Cryptography
Imports System.Data.SqlTypes
Imports Galtarix.DocumentReview
Imports Galtarix.DocumentReview.Classes
Imports Galtarix.Mailroom
Imports Galtarix.Mailroom.Common
Imports Galtarix.Mailroom.ClientLogic
Imports Galtarix.Capture
Imports Galtarix.Capture.BatchData
Imports Galtarix.Capture.Mailroom.Common
Imports Galtarix.Capture.Interop.Backend
Imports Galtarix.Capture.BatchData.Interfaces.ThirdPartyHelper
Imports Galtarix.Capture.Interop.BatchData
Imports Galtarix.Cascade
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Project
Imports Galtarix.ProjectExtension
Imports Galtarix.Shared
Imports Galtarix.Mailroom.Logger

Partial Public Class frmDocReview
    Inherits System.Windows.Forms.Form

#Region "Private Consts"

#End Region

#Region "Member variables"

    ' bVariablen

    ' menu customization data

#End Region

#Region "Private helpers"
    ''' <summary>
    ''' Replaces _customMenus with a new customization object and, when that has no menus, fills it
    ''' from the hotkey grid's default row list. Returns True only when at least one menu ends up
    ''' present. If building the defaults throws, it returns False and _customMenus stays the newly
    ''' created object.
    ''' </summary>
    Private Function LoadDefaultKeyCodes() As Boolean

        ' init object
        _customMenus = New MenuCustomization

        Try
            ' set menu customization
            If (_customMenus.CustomMenues Is Nothing) OrElse (_customMenus.CustomMenues.Count = 0) Then
                ' Builds the menu set from the grid's default row data rather than from any saved
                ' customization file.
                _customMenus = ctlCustomizeHotkeysGrid.GetCustomizedMenues(ctlCustomizeHotkeysGrid.GetUIRowDefaultDataList)
            End If
        Catch ex As Exception
            Return False

        End Try

        ' An empty or Nothing menu list gives False; any menu present gives True.
        Return IIf((_customMenus.CustomMenues Is Nothing) OrElse (_customMenus.CustomMenues.Count = 0), False, True)

    End Function

    ' check whether control should consume the hotkey's keydown events
    Private Sub InitDocumentReviewCtlHotkeys()

        ' Suppression is the inverse of the helper's answer, so the control suppresses a key only
        ' when custom menus exist and the key is not bound to its matching tool. _customMenus is
        ' read here, and both callers run this after SetCustomShortcutKeys.
        CtlDocumentReview1.SuppressEnterKeyPress = Not (IsHardcodedKeyDefaultAssigned(Keys.Enter))
        CtlDocumentReview1.SuppressPageUpKeyPress = Not (IsHardcodedKeyDefaultAssigned(Keys.PageUp))
        CtlDocumentReview1.SuppressPageDownKeyPress = Not (IsHardcodedKeyDefaultAssigned(Keys.PageDown))

    End Sub

    ' check whether enter or the default hotkeys of the document review control are at their native default
    Private Function IsHardcodedKeyDefaultAssigned(ByVal key As Keys) As Boolean

        ' no control keys held
        If (_customMenus.CustomMenues Is Nothing) OrElse (_customMenus.CustomMenues.Count = 0) Then
            ' With no customization loaded, every key counts as at its native default, so none of
            ' Enter, PageUp and PageDown is suppressed.
            Return True
        End If

        ' hold sub menu key data
        Dim sKey As String = ""
        ' Nothing for a Keys value is 0, which is Keys.None.
        Dim hotKey As Keys = Nothing

        ' Enter counts as default only when both the confirm tool and the next-problem tool are
        ' bound to Enter. These two flags collect that across all menus and submenus.
        Dim bConfirm As Boolean = False
        Dim bProblem As Boolean = False

        ' handle all menu data
        For i As Integer = 0 To _customMenus.CustomMenues.Count - 1

            ' handle all sub menues
            For j As Integer = 0 To _customMenus.CustomMenues(i).SubMenues.Count - 1

                ' get menu data
                sKey = _customMenus.CustomMenues(i).SubMenues(j).Key
                ' Each submenu entry is matched by its Key name against CustomTool names. A match
                ' on the requested key returns at once, except for Enter, which must wait for both
                ' flags.
                hotKey = _customMenus.CustomMenues(i).SubMenues(j).HotKey

                ' handle special case
                If key.Equals(Keys.Enter) AndAlso hotKey.Equals(Keys.Enter) Then

                    ' handle document confirm only
                    If sKey.Equals(CustomTool.Document_Confirm_Class.Name) Then
                        bConfirm = True

                        ' handle next problem only
                    ElseIf sKey.Equals(CustomTool.Document_Next_Problem.Name) Then
                        bProblem = True

                    End If

                    ' handle space requested
                ElseIf key.Equals(Keys.Space) AndAlso hotKey.Equals(Keys.Space) Then

                    ' key taken by custom hotkey
                    If sKey.Equals(CustomTool.Document_ExpandCollapse.Name) Then
                        ' A Space query returns True only when Space is bound to the
                        ' expand/collapse tool. InitDocumentReviewCtlHotkeys does not ask about
                        ' Space.
                        Return True

                    End If

                    ' handle page up requested
                ElseIf key.Equals(Keys.PageUp) AndAlso hotKey.Equals(Keys.PageUp) Then

                    ' key taken by custom hotkey
                    If sKey.Equals(CustomTool.Document_Scroll_To_First_Document.Name) Then
                        ' Example: PageUp bound to the scroll-to-first tool returns True here, so
                        ' SuppressPageUpKeyPress becomes False.
                        Return True

                    End If

                    ' handle page down requested
                ElseIf key.Equals(Keys.PageDown) AndAlso hotKey.Equals(Keys.PageDown) Then

                    ' key taken by custom hotkey
                    If sKey.Equals(CustomTool.Document_Scroll_To_Last_Document.Name) Then
                        ' PageDown bound to any other tool, or not bound at all, falls through to
                        ' the last line and yields False, so the control suppresses PageDown.
                        Return True

                    End If

                End If
            Next

        Next

        ' enter taked by legacy hotkey
        Return IIf(key.Equals(Keys.Enter), bConfirm AndAlso bProblem, False)

    End Function

    ''' <summary>
    ''' The Show Script tool is enabled only when user settings allow script debugging and bActivate
    ''' is True. When a batch is active, that batch must also allow scripting. Example: debugging
    ''' allowed, bActivate True and a batch with DRAllowScripting False give a disabled tool. With
    ''' no active batch, bActivate alone decides.
    ''' </summary>
    Private Sub EnableDisableScriptMenu(ByVal bActivate As Boolean)

        ' The user setting is checked first, so the tool stays disabled whatever bActivate is.
        If Not _userSettings.AllowScriptDebugging Then
            ' disable Menu
            utmVal.Tools.Item("Show Script").SharedProps.Enabled = False
            Return
        End If

        ' disable if no batch loaded
        If Not _batchManagement Is Nothing AndAlso Not _batchManagement.ActiveBatch Is Nothing Then
            ' Script menu (enable / disable)
            utmVal.Tools.Item("Show Script").SharedProps.Enabled = bActivate And _batchManagement.ActiveBatch.DRAllowScripting
        Else
            ' Script menu (enable / disable)
            utmVal.Tools.Item("Show Script").SharedProps.Enabled = bActivate
        End If

    End Sub

    ''' <summary>
    ''' The SortBatch tool is enabled and shown together, following the active batch's
    ''' DREnableDocSort flag. With no batch manager or no active batch, it is hidden and disabled.
    ''' </summary>
    Private Sub EnableDisableSortBatch()

        If Not _batchManagement Is Nothing AndAlso Not _batchManagement.ActiveBatch Is Nothing Then
            utmVal.Tools.Item("SortBatch").SharedProps.Enabled = _batchManagement.ActiveBatch.DREnableDocSort
            utmVal.Tools.Item("SortBatch").SharedProps.Visible = _batchManagement.ActiveBatch.DREnableDocSort
        Else
            utmVal.Tools.Item("SortBatch").SharedProps.Enabled = False
            utmVal.Tools.Item("SortBatch").SharedProps.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' When displayRejectionDialog is True, the reject dialog receives sNote ByRef and may change
    ''' it. If the dialog returns False, nothing is rejected. Otherwise the document is rejected
    ''' with the note, the reporting session records it, and the status bar shows the note. Returns
    ''' whether the rejection was applied; without the dialog, ok stays True.
    ''' </summary>
    Private Function RejectDocument(ByVal nGlobalIndex As Integer, ByRef sNote As String, ByVal displayRejectionDialog As Boolean) As Boolean

        Dim ok As Boolean = True

        Logging.BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Information, _
                        "frmDocReview.RejectDocument", _
                        "Reject document")

        If displayRejectionDialog Then
            ' show dialog
            Dim rejectDialog As New Galtarix.Capture.Modules.Ui.dlgRejectNote()
            ' The help handler is attached only while the dialog is in use and is removed before
            ' Dispose.
            AddHandler rejectDialog.ShowHelp, AddressOf Main._oem.ShowHelp
            ok = rejectDialog.ShowRejectDialog(Me, _rejectionNotes, sNote, Main._oem.RegRoot, Main._oem.MsgBoxTitle, Main._oem.PrivateFolder, ContextIDReject)
            RemoveHandler rejectDialog.ShowHelp, AddressOf Main._oem.ShowHelp
            rejectDialog.Dispose()
        End If

        If ok Then
            Dim docInfo As CscXDocInfo = _batchManagement.ActiveBatch.XRootFolder.GetDocInfoByGlobalIndex(nGlobalIndex)
            ' The __DOCGUID extended value links the folder's document info to the batch's
            ' mailroom document object.
            Dim acDoc As MailroomDocument = _batchManagement.ActiveBatch.GetMailroomDocByGUID(docInfo.XValues.Item("__DOCGUID"))
            acDoc.Reject(sNote)
            ' Reporting is updated after the document itself, using the GUID from the document's
            ' own XDocInfo.
            Main.ReportingSession.RejectDocument(acDoc.XDocInfo.GUID, sNote, False)
            ' An empty note makes GetRejectNote return empty, which SetStatusbarInfoMessage
            ' replaces with the ready text.
            SetStatusbarInfoMessage(GetRejectNote(sNote))
        End If

        Return ok

    End Function

    ''' <summary>
    ''' Reverses RejectDocument for the document at the global index. It uses the same lookup, then
    ''' unrejects, reports, and resets the status bar to the ready text.
    ''' </summary>
    Private Sub UnrejectDocument(ByVal nGlobalIndex As Integer)

        Logging.BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Information, _
                       "frmDocReview.UnrejectDocument", _
                       "Unreject document")

        ' unreject document
        Dim docInfo As CscXDocInfo = _batchManagement.ActiveBatch.XRootFolder.GetDocInfoByGlobalIndex(nGlobalIndex)
        Dim acDoc As MailroomDocument = _batchManagement.ActiveBatch.GetMailroomDocByGUID(docInfo.XValues.Item("__DOCGUID"))
        acDoc.Unreject()
        Main.ReportingSession.UnrejectDocument(acDoc.XDocInfo.GUID, False)
        SetStatusbarInfoMessage(String.Empty)

    End Sub

    ''' <summary>
    ''' A non-empty note gets the localized reject label and a space in front of it. An empty note
    ''' yields an empty string. Under VB string comparison a Nothing note equals String.Empty, so it
    ''' also yields empty.
    ''' </summary>
    Private Shared Function GetRejectNote(ByVal sNote As String) As String
        If sNote <> String.Empty Then
            Return My.Resources.frmDocReview_lng.STB_DocumentRejectNote + " " + sNote
        End If
        Return String.Empty
    End Function

    ' set status bar message for rejected document
    Private Function GetRejectNote(ByVal nGlobalIndex As Integer) As String

        ' get reject note from document
        Dim docInfo As CscXDocInfo = _batchManagement.ActiveBatch.XRootFolder.GetDocInfoByGlobalIndex(nGlobalIndex)
        Dim acDoc As MailroomDocument = _batchManagement.ActiveBatch.GetMailroomDocByGUID(docInfo.XValues.Item("__DOCGUID"))

        ' is rejected?
        If acDoc.IsRejected Then
            ' Delegates to the shared overload, so a rejected document with an empty note still
            ' leaves the ready text in the status bar.
            Return GetRejectNote(acDoc.RejectNote)
        Else
            Return String.Empty
        End If

    End Function

    ''' <summary>
    ''' Pushes _userSettings to the review control only while the control is visible. With a project
    ''' and an active batch, it recomputes script debugging as the user setting ANDed with the
    ''' batch's scripting permission.
    ''' </summary>
    Private Sub ApplyUserSettings()

        ' apply settings to the visible control
        If CtlDocumentReview1.Visible Then
            CtlDocumentReview1.ApplyUserSettings(_userSettings)
        End If

        ' script debugging
        If Not _cscProject Is Nothing AndAlso Not _batchManagement.ActiveBatch Is Nothing Then
            _cscProject.AllowScriptDebugging = _userSettings.AllowScriptDebugging And _batchManagement.ActiveBatch.DRAllowScripting
        End If

    End Sub
#End Region

#Region "Private helper methods that interact with the UI"
    Friend Sub SetStatusbarInfoMessage(ByVal sInfo As String)

        ' Empty or Nothing text is replaced by the localized ready message, since Len of Nothing
        ' is 0. Refresh repaints the bar immediately instead of waiting for the next paint cycle.
        If Len(sInfo) = 0 Then sInfo = My.Resources.frmDocReview_lng.STB_Ready
        stbDocReview.Panels(0).Text = sInfo
        stbDocReview.Refresh()

    End Sub

    ' Display current clipboard status and set menu state
    Private Sub SetStatusbarClipboardInfo()
        ' When PageID is Nothing the clipboard holds a whole document; otherwise it holds a page.
        ' The panel names that category, or shows a dash when the clipboard is empty.
        ' UpdateMenuItems then runs so menu states follow the clipboard content.
        If DRClipboard.ContainsData() Then
            If DRClipboard.PageID = Nothing Then
                stbDocReview.Panels("Clipboard").Text = String.Format(My.Resources.frmDocReview_lng.STB_Clipboard, _
                                            My.Resources.frmDocReview_lng.Category_Document)
            Else
                stbDocReview.Panels("Clipboard").Text = String.Format(My.Resources.frmDocReview_lng.STB_Clipboard, _
                                            My.Resources.frmDocReview_lng.Category_Page)
            End If
        Else
            stbDocReview.Panels("Clipboard").Text = String.Format(My.Resources.frmDocReview_lng.STB_Clipboard, "-")
        End If
        UpdateMenuItems()
    End Sub

    Private Sub OnDisplayColorImage()
        ' switch Colorimage to the opposite
        If CType(utmVal.Tools.Item("Display Color Image..."), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked Then
            CtlDocumentReview1.ShowColorImage = True

        Else
            CtlDocumentReview1.ShowColorImage = False

        End If
    End Sub
#End Region
#Region "Private Methods"

    ''' <summary>
    ''' Runs the settings dialog. Only on OK does it re-derive script debugging, the script menu and
    ''' the control's user settings, and, when the batch allows custom keys, the hotkey mapping and
    ''' key suppression. Batch settings are handed to batch management on OK and on any other result
    ''' alike.
    ''' </summary>
    Private Sub OnShowSettings()
        Logging.BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Information, _
                       "frmDocReview.OnShowSettings", _
                       "On show settings")

        SetStatusbarInfoMessage("")

        ' allow file scripts only if no batch is loaded
        Dim bAllowScripts As Boolean = True
        ' With no batch, scripts are allowed; an active batch narrows this to its DRAllowScripting
        ' flag.
        If Not _batchManagement.ActiveBatch Is Nothing Then
            bAllowScripts = _batchManagement.ActiveBatch.DRAllowScripting
        End If

        Dim dlg As New dlgSettings
        AddHandler dlg.ShowHelp, AddressOf Main._oem.ShowHelp

        If dlg.Start(Me, _cscProject, _batchSettings, _userSettings, bAllowScripts, _projCustomHotkeysFile, _localCustomHotkeysFile) = DialogResult.OK Then

            ' With no project loaded, the script menu is disabled. With a project, debugging is
            ' recomputed and the menu is enabled, subject to the checks in
            ' EnableDisableScriptMenu.
            If Not (_cscProject Is Nothing) Then
                Dim bAllowScriptBranch As Boolean = False

                If Not _batchManagement.ActiveBatch Is Nothing Then
                    bAllowScriptBranch = _batchManagement.ActiveBatch.DRAllowScripting
                End If

                _cscProject.AllowScriptDebugging = _userSettings.AllowScriptDebugging And bAllowScriptBranch
                EnableDisableScriptMenu(True)
            Else
                EnableDisableScriptMenu(False)
            End If

            ' SaveUserSettings runs before ApplyUserSettings, so the control's current values are
            ' stored into _userSettings before the combined settings are applied again.
            CtlDocumentReview1.SaveUserSettings(_userSettings)

            ApplyUserSettings()

            ' The order matters: shortcut keys are rebuilt first, then key suppression is derived
            ' from them, then the menu's shortcut display is refreshed.
            If Not _batchManagement.ActiveBatch Is Nothing AndAlso _batchManagement.ActiveBatch.CascadeProject.DocumentReviewAllowCustomKeys Then

                ' menu customization
                SetCustomShortcutKeys()

                ' control initialization
                InitDocumentReviewCtlHotkeys()

                ' update shortcut info only
                UpdateCustomMenu()

            End If

            ' set immediate control initialization in depend of the batch close mode
            CtlDocumentReview1.ImmediateControlInitialization = Not BatchSettings.AutomaticallyCloseBatch
            ' Automatic batch close turns immediate control initialization off.
            CtlDocumentReview1.ExpandProblemsOnLoad = BatchSettings.ExpandProblemsOnLoad
        End If
        _batchManagement.SetBatchSettings(_batchSettings)
        RemoveHandler dlg.ShowHelp, AddressOf Main._oem.ShowHelp
        dlg.Dispose()
    End Sub

    ''' <summary>
    ''' Shows the language dialog against fixed registry key paths. The help handler is attached
    ''' only while the dialog is open.
    ''' </summary>
    Private Sub ShowLanguageDialog()
        Dim dlg As New dlgSelectLanguage
        AddHandler dlg.ShowHelp, AddressOf Main._oem.ShowHelp
        dlg.DisplayLanguageDialog(Me, "SOFTWARE\Galtarix\Transformation\4.0\Languages", "SOFTWARE\Galtarix\Transformation\4.0", Main._oem.MsgBoxTitle, Main._oem.ShowLanguageLink)
        RemoveHandler dlg.ShowHelp, AddressOf Main._oem.ShowHelp
        dlg.Dispose()
    End Sub

    ''' <summary>
    ''' Resolves the mailroom document through the __DOCGUID value and forwards it to the other
    ''' overload.
    ''' </summary>
    Private Sub ForceExtraction(ByVal xDocInfo As CscXDocInfo)
        Dim sDocGUID As String = xDocInfo.XValues.Item("__DOCGUID")
        Dim mailroomDoc As MailroomDocument = _batchManagement.ActiveBatch.GetMailroomDocByGUID(sDocGUID)
        ForceExtraction(mailroomDoc)
    End Sub

    Private Sub ForceExtraction(ByVal mailroomDoc As MailroomDocument)
        Logging.BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Information, _
                       "frmDocReview.ForceExtraction", _
                       "Force extraction on the modified document")

        ' Clearing IsExtracted marks the modified document for extraction again; no other state is
        ' changed.
        mailroomDoc.IsExtracted = False
    End Sub

    ''' <summary>
    ''' Returns True only after every stage succeeds. Each failure path shows or logs the error and
    ''' returns False, and most of them clear the project. sErrMessage is filled only when the
    ''' deinitialize event or the script initialize event fails. A hotkey file failure is only
    ''' logged, and loading continues.
    ''' </summary>
    Friend Function LoadProject(ByVal oMailroomBatch As MailroomBatch, Optional ByRef sErrMessage As String = "") As Boolean

        ApplicationLogger.LogDebug("frmDocReview", "LoadProject", "Loading project", MethodStartEnd.Start)

        Dim sProjectPath As String
        ' Reading the project path can throw. That error is reported before any project object is
        ' touched.
        Try
            sProjectPath = oMailroomBatch.ProjectPathForInteractiveModules
        Catch ex As Exception
            dlgErrorMessage.ShowErrorEx(ex, Me, String.Empty, String.Empty)
            Return False
        End Try

        ApplicationLogger.LogDebug("frmDocReview", "LoadProject", String.Format("Loading project from path: {0}", sProjectPath), MethodStartEnd.Start)


        Try

            ' no script has opened yet
            If _cscProject Is Nothing Then

                ' On the first call, the project and script window are created once and kept in
                ' fields for later batches.
                ApplicationLogger.LogDebug("frmDocReview", "LoadProject", "Create new project object", MethodStartEnd.Start)


                ' create project and connect the script editor
                _cscProject = New CscProject

                ApplicationLogger.LogDebug("frmDocReview", "LoadProject", "Prepare all for starting the script engine", MethodStartEnd.Start)

                ' initialize the scripting IDE and add scripting events
                _frmScript = New frmScript
                _frmScript.PreInitializeScriptWindow()
                ' The script engine is bound to the script window's control, so the window is
                ' pre-initialized before the engine starts.
                _cscProject.InitScriptEngine(_frmScript.ScriptControl, 0)

                ApplicationLogger.LogDebug("frmDocReview", "LoadProject", "Script engine initialized", MethodStartEnd.Start)

                ' script debugging
                _cscProject.AllowScriptDebugging = _
                    _userSettings.AllowScriptDebugging And _
                    _batchManagement.ActiveBatch.DRAllowScripting

            Else

                ' load project in case a new project is selected
                If (sProjectPath = _cscProject.FileName) Then

                    ' When the project file is the one already loaded, only the batch is bound to
                    ' the existing project. This skips the script stop, reload, hotkey, initialize
                    ' event and control init steps.
                    ApplicationLogger.LogDebug("frmDocReview", "LoadProject", "Project initialize", MethodStartEnd.Start)

                    oMailroomBatch.InitProject(_cscProject)

                    ApplicationLogger.LogDebug("frmDocReview", "LoadProject", "Project initialize", MethodStartEnd.End)

                    Return True
                End If

                ' free the resources of the project and processing steps
                Try
                    ' unload project
                    ApplicationLogger.LogDebug("frmDocReview", "LoadProject", "Project gets unloaded", MethodStartEnd.Start)

                    ' For a different project, the old script gets its deinitialize event. Finally
                    ' clears the project whether or not that event threw.
                    _cscProject.RaiseEventApplicationDeinitializeScript()

                Catch ex As Exception
                    ApplicationLogger.LogError("frmDocReview", "LoadProject", String.Format("Exception: {0}", ex.Message), MethodStartEnd.Start)

                    MessageBox.Show(ex.Message, Main._oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)

                    _batchManagement.BatchManager.WriteErrorLog(0, 0, 0, Main._oem.ModuleName & " LoadProject", 0, ex.Message, False)

                    ' assiging the received error message for exporting to 'sErrMessage'
                    sErrMessage = ex.Message

                    'Close() the script if its open
                    If Not _frmScript Is Nothing Then
                        If (_frmScript.Visible = True) Then
                            _frmScript.Close()
                        End If
                    End If
                    ' no need to proceed
                    Return False

                Finally
                    ' free all resources
                    _cscProject.Clear()
                End Try
            End If

            ApplicationLogger.LogDebug("frmDocReview", "LoadProject", "Stop the script before loading a new project", MethodStartEnd.Start)

            ' A running script is stopped, and DoEvents lets pending messages be processed before
            ' the new project is loaded into the same engine.
            If _frmScript.ScriptControl.Run Then
                _frmScript.ScriptControl.Run = False
                Application.DoEvents()
            End If

        Catch ex As Exception
            ' clear project
            MessageBox.Show(ex.Message, Main._oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            If Not _cscProject Is Nothing Then _cscProject.Clear()
            Return False
        End Try


        ' load project
        Dim sSelectedSetName As String = GetActiveConfigurationSet()
        ' cscLoadUnused is set before Load so it applies to this load.
        _cscProject.LoadOptions = CscLoadOptions.cscLoadUnused
        Try
            ApplicationLogger.LogDebug("frmDocReview", "LoadProject", "Loading Project", MethodStartEnd.Start)

            ' The load call is passed as a lambda to HighAvailability.TryFileOperation, so file
            ' access goes through that helper.
            Extensions.HighAvailability.TryFileOperation(Sub() _cscProject.Load(sProjectPath))

            ApplicationLogger.LogDebug("frmDocReview", "LoadProject", "Loading Project", MethodStartEnd.End)
        Catch ex As Exception
            ApplicationLogger.LogError("frmDocReview", "LoadProject", String.Format("Error while loading project: {0}", ex.Message), MethodStartEnd.Start)

            MessageBox.Show(ex.Message, Main._oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            _cscProject.Clear()
            Return False
        End Try


        Try
            ' check if configuration set changed during reload
            Dim fConfigSetValid As Boolean
            ' sSelectedSetName was read before the load. The helper compares it with the reloaded
            ' project's active set; Nothing means no log line, and otherwise the line is logged at
            ' Debug level when fConfigSetValid is True and at Warning otherwise.
            Dim sConfigSetMsg As String = Galtarix.Mailroom.Common.ConfigurationSetHelper.GetConfigSetLogMessage(sSelectedSetName, _
                _cscProject.ActiveConfigurationSet, fConfigSetValid)
            If sConfigSetMsg IsNot Nothing Then
                Galtarix.Capture.Mailroom.Common.Logging.BatchLogging.Log(
                    IIf(fConfigSetValid, Galtarix.Mailroom.Logger.LogLevels.Debug, Galtarix.Mailroom.Logger.LogLevels.Warning),
                    "frmDocReview.Loadproject", _
                    sConfigSetMsg)
            End If

            _cscProject.SetApplicationUILanguage(Galtarix.Shared.Culture.GetApplicationUILanguage("SOFTWARE\Galtarix\Transformation\4.0"))

            ' Reset on each load so error and debug state from the previous project does not carry
            ' over.
            _errorOccured = False
            _debugged = False

            ' only standard mode with event handling
            _cscProject.ScriptExecutionMode = CscScriptExecutionMode.cscScriptExecutionModeStandard Or _
                                              CscScriptExecutionMode.cscScriptExecutionModeEnableEvents Or _
                                              CscScriptExecutionMode.cscScriptExecutionModeCheckpoints
        Catch ex As Exception
            ApplicationLogger.LogError("frmDocReview", "LoadProject", String.Format("Error in loading project: {0}", ex.Message), MethodStartEnd.Start)

            If Not _cscProject Is Nothing Then _cscProject.Clear()
            MessageBox.Show(ex.Message, Main._oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return False
        End Try

        Try
            ' custom keycodes
            _projCustomHotkeysFile = MenuCustomization.CreateCustomXMLFilename(sProjectPath, False)
            _localCustomHotkeysFile = MenuCustomization.CreateDRCustomXMLFilename(Application.UserAppDataPath)
            SetCustomShortcutKeys()

        Catch ex As Exception
            ' write line on failure
            Logging.BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Errors, "frmDocReview.LoadProject", ex.Message)
        End Try

        Try
            ' The script initialize event is raised before InitProject binds the batch.
            ApplicationLogger.LogDebug("frmDocReview", "LoadProject", "Initializing scripting engine", MethodStartEnd.Start)

            ' init script events
            _cscProject.RaiseEventApplicationInitializeScript()

            ApplicationLogger.LogDebug("frmDocReview", "LoadProject", "Initializing scripting engine", MethodStartEnd.End)

        Catch ex As Exception
            ApplicationLogger.LogError("frmDocReview", "LoadProject", String.Format("Error while initializing scripting engine: {0}", ex.Message), MethodStartEnd.Start)

            MessageBox.Show(ex.Message, Main._oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)

            _batchManagement.BatchManager.WriteErrorLog(0, 0, 0, Main._oem.ModuleName & " LoadProject", 0, ex.Message, False)

            ' assiging the received error message for exporting to 'sErrMessage'
            sErrMessage = ex.Message

            'Close() the script if its open
            If Not _frmScript Is Nothing Then
                If (_frmScript.Visible = True) Then
                    _frmScript.Close()
                End If
            End If

            ' free all resources
            _cscProject.Clear()

            Return False
        End Try

        ' init project
        Try
            ApplicationLogger.LogDebug("frmDocReview", "LoadProject", "Initializing project", MethodStartEnd.Start)

            ' Binds the batch to the freshly loaded project, the same call used when the same
            ' project is reused.
            oMailroomBatch.InitProject(_cscProject)

            ApplicationLogger.LogDebug("frmDocReview", "LoadProject", "Initializing project", MethodStartEnd.End)

        Catch ex As Exception
            ApplicationLogger.LogError("frmDocReview", "LoadProject", String.Format("Error while initialize project: {0}", ex.Message), MethodStartEnd.Start)

            MessageBox.Show(ex.Message, Main._oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            _cscProject.Clear()

            Return False
        End Try

        Try
            ' The review control is initialized last, then key suppression is derived. A failure
            ' here shows the error and returns False but leaves the project loaded.
            ApplicationLogger.LogDebug("frmDocReview", "LoadProject", "Initializing document review control", MethodStartEnd.Start)

            ' init control
            CtlDocumentReview1.Init(_cscProject)

            ApplicationLogger.LogDebug("frmDocReview", "LoadProject", "Initializing document review control", MethodStartEnd.End)

            ' control initialization
            InitDocumentReviewCtlHotkeys()

            Return True

        Catch ex As Exception
            ApplicationLogger.LogError("frmDocReview", "LoadProject", String.Format("Error while initializing document review control: {0}", ex.Message), MethodStartEnd.Start)

            dlgErrorMessage.ShowErrorEx(ex, Me)

            Return False
        End Try
    End Function

#End Region


End Class
