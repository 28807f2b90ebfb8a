' Exposes the form's project, batch settings and script window, and turns toolbar clicks into
' batch, folder, document, page, field, viewer and annotation actions. ToolClick dispatches on the
' tool key, either to form methods or to members of CtlVerification1, and some keys read a state
' button's Checked value to choose between two actions. While m_bIgnoreToolClicks is set, clicks
' are dropped entirely. Toolbar edits and closing the customize dialog both set m_bToolbarChanged.
' TerminateOnCloseBatch decides whether CloseBatch closes the whole form and whether OpenBatch is
' available.
Imports Infragistics.Win.UltraWinDock
Imports Galtarix.Cascade.Project
Imports Galtarix.Capture.Mailroom.BatchData
Imports Galtarix.Capture.Mailroom.Common
Imports Galtarix.ProjectExtension
Imports Galtarix.Validation
Imports Galtarix.Verification

Partial Public Class frmVerification
    Inherits System.Windows.Forms.Form

#Region " Variables "

#End Region

#Region " TerminateOnCloseBatch "

    Public Property TerminateOnCloseBatch() As Boolean
        Get
            Return m_bTerminateOnCloseBatch
        End Get
        Set(ByVal value As Boolean)
            m_bTerminateOnCloseBatch = value
            ' OpenBatch stays enabled only while the form neither terminates on close nor has the
            ' script visible. For example, TerminateOnCloseBatch = True disables it whatever
            ' m_bScriptVisible holds.
            Toolbars.Tools("OpenBatch").SharedProps.Enabled = (Not m_bTerminateOnCloseBatch) And (Not m_bScriptVisible)
        End Set
    End Property

#End Region

#Region " Project (read-only) "

    Public ReadOnly Property Project() As CscProject
        Get
            Return m_oProject
        End Get
    End Property

#End Region

#Region " BatchSettings (read-only) "

    Public ReadOnly Property BatchSettings() As Galtarix.Validation.BatchSettings
        Get
            Return m_oBatchSettings
        End Get
    End Property

#End Region

#Region " Script (read-only) "

    ''' <summary>
    ''' Friend, so only code in the same assembly gets the script window; returns whatever m_Script
    ''' holds, including Nothing.
    ''' </summary>
    Friend ReadOnly Property Script() As frmScript
        Get
            Return m_Script
        End Get
    End Property

#End Region

    Public Sub UpdateUserSettingsObject()
        ' Hands the form's m_oUserSettings object to the verification control's
        ' UpdateUserSettings.
        CtlVerification1.UpdateUserSettings(m_oUserSettings)
    End Sub

    Private Sub Colorize()
        Me.dockVal.SplitterBarAppearance.BackColor = Galtarix.Shared.Colorize.SPLITTER_BACK_COLOR
    End Sub

    ''' <summary>
    ''' Decides whether "Show Script" is enabled; bActivate is only a request and can be overridden
    ''' below.
    ''' </summary>
    Private Sub EnableDisableScriptMenu(ByVal bActivate As Boolean)
        Galtarix.Mailroom.Logger.ApplicationLogger.LogDebug("frmVerification", "EnableDisableScriptMenu", String.Format("Activate: {0}", bActivate), Galtarix.Mailroom.Logger.MethodStartEnd.None)

        ' If user settings forbid script debugging, the tool is disabled no matter what bActivate
        ' says.
        If Not m_oUserSettings.AllowScriptDebugging Then
            Toolbars.Tools("Show Script").SharedProps.Enabled = False
        ElseIf MailroomBatch IsNot Nothing Then
            ' With a batch loaded, the batch must also allow scripting. For example, bActivate =
            ' True with VerAllowScripting = False leaves it disabled.
            Toolbars.Tools("Show Script").SharedProps.Enabled = bActivate And (MailroomBatch.VerAllowScripting)
        Else
            ' With no batch loaded, bActivate alone decides.
            Toolbars.Tools("Show Script").SharedProps.Enabled = bActivate
        End If
    End Sub

    Private Sub utmVer_ToolbarModified(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolbarModifiedEventArgs) Handles Toolbars.ToolbarModified
        ' Only records that the toolbar layout changed; nothing is saved here.
        m_bToolbarChanged = True
    End Sub

    Private Sub utmVer_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles Toolbars.ToolClick
        ' Suppressed clicks return before the START log entry, so they leave no trace in the batch
        ' log.
        If m_bIgnoreToolClicks Then Exit Sub

        ' START and END entries bracket each handled click. A key with no matching Case still logs
        ' both, but an exception thrown by a handler skips END, because there is no Try block.
        Galtarix.Capture.Mailroom.Common.Logging.BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Progress, "frmVerification.ToolClick", String.Format("START ToolClick {0}", e.Tool.Key), 0, False)
        Dim oButton As Infragistics.Win.UltraWinToolbars.StateButtonTool

        Select Case e.Tool.Key
            Case "OpenBatch"
                OpenBatch()

            Case "CloseBatch"
                ' In terminate mode, closing the batch closes the whole form instead of calling
                ' CloseBatch(False, True).
                If Me.TerminateOnCloseBatch Then
                    Me.Close()
                Else
                    CloseBatch(False, True)
                End If

            Case "SuspendBatch"
                SuspendBatch(False)

            Case "Exit"
                Me.Close()

            Case "About"
                Main._oem.ShowAbout(Me)

            Case "Contents"
                Main._oem.ShowHelp(nCONTEXTID_MAIN)

            Case "FirstDocument"
                OnFirstDocument()

            Case "PreviousDocument"
                OnPreviousDocument()
            Case "NextDocument"
                OnNextDocument()
            Case "LastDocument"
                OnLastDocument()
            Case "GoToDocument"
                GoToDocument()
            Case "Reject"
                Reject()
            Case "Unreject"
                Unreject()
            Case "FirstPage"
                OnFirstPage()
            Case "PreviousPage"
                OnPreviousPage()
            Case "NextPage"
                OnNextPage()
            Case "LastPage"
                OnLastPage()
            Case "PageProperties"
                OnShowPageProperties()
            Case "PreviousField"
                ' Field navigation runs only when the control has a loaded XDocument; otherwise
                ' the click does nothing.
                If CtlVerification1.XDocument IsNot Nothing Then CtlVerification1.PreviousField()
            Case "NextField"
                If CtlVerification1.XDocument IsNot Nothing Then CtlVerification1.NextField()
            Case "NextNotVerifiedField"
                If CtlVerification1.XDocument IsNot Nothing Then CtlVerification1.NextNotVerifiedField()
            Case "SetFieldToNotVerified"
                CtlVerification1.SetToNotVerified()
            Case "ZoomIn"
                CtlVerification1.ViewerZoomIn()
            Case "ZoomOut"
                CtlVerification1.ViewerZoomOut()
            Case "BestFit"
                CtlVerification1.SetViewerZoomMode(Galtarix.Memphis.Viewer.MpsZoomMode.MPS_ZOOM_BESTFIT)
            Case "AutomaticZoom"
                ' The button's Checked state is copied straight into AutomaticFocus, so the
                ' toolbar state and the control stay in step.
                oButton = Toolbars.Tools("AutomaticZoom")
                CtlVerification1.AutomaticFocus = oButton.Checked
            Case "Settings"
                OnShowSettings()
            Case "Show Script"
                OnShowScript()
            Case "SelectLanguage"
                ShowLanguageDialog()
            Case "Display Color Image"
                OnDisplayColorImage()

            Case "FirstFolder"
                OnFirstFolder()
            Case "PreviousFolder"
                OnPreviousFolder()
            Case "NextFolder"
                OnNextFolder()
            Case "LastFolder"
                OnLastFolder()

            Case "BatchContent"
                oButton = Toolbars.Tools(e.Tool.Key)
                ' The "Batch" dock pane is shown or closed to match the button's Checked state.
                If oButton.Checked Then
                    dockVal.PaneFromKey("Batch").Show()
                Else
                    dockVal.PaneFromKey("Batch").Close()
                End If

            Case "FloatViewer"
                CtlVerification1.FloatDocument()

            Case "DockViewer"
                CtlVerification1.DockDocument()

            Case "DockTypeViewerLeft"
                CtlVerification1.DockViewerLeft()

            Case "DockTypeViewerRight"
                CtlVerification1.DockViewerRight()

            Case "DockTypeViewerTop"
                CtlVerification1.DockViewerTop()

            Case "DockTypeViewerBottom"
                CtlVerification1.DockViewerBottom()

            Case "Reset Floating Windows"
                ResetDocking()

            Case "FirstPageTopLeft"
                ' The second argument picks the page by key group: 0 for the FirstPage keys, -1
                ' for the CurrentPage keys and -2 for the LastPage keys. The quadrant comes from
                ' the key's suffix.
                CtlVerification1.ZoomToPage(ctlVerification.ImageQuadrant.TopLeft, 0)
            Case "FirstPageTopRight"
                CtlVerification1.ZoomToPage(ctlVerification.ImageQuadrant.TopRight, 0)
            Case "FirstPageBottomLeft"
                CtlVerification1.ZoomToPage(ctlVerification.ImageQuadrant.BottomLeft, 0)
            Case "FirstPageBottomRight"
                CtlVerification1.ZoomToPage(ctlVerification.ImageQuadrant.BottomRight, 0)

            Case "CurrentPageTopLeft"
                CtlVerification1.ZoomToPage(ctlVerification.ImageQuadrant.TopLeft, -1)
            Case "CurrentPageTopRight"
                CtlVerification1.ZoomToPage(ctlVerification.ImageQuadrant.TopRight, -1)
            Case "CurrentPageBottomLeft"
                CtlVerification1.ZoomToPage(ctlVerification.ImageQuadrant.BottomLeft, -1)
            Case "CurrentPageBottomRight"
                CtlVerification1.ZoomToPage(ctlVerification.ImageQuadrant.BottomRight, -1)

            Case "LastPageTopLeft"
                CtlVerification1.ZoomToPage(ctlVerification.ImageQuadrant.TopLeft, -2)
            Case "LastPageTopRight"
                CtlVerification1.ZoomToPage(ctlVerification.ImageQuadrant.TopRight, -2)
            Case "LastPageBottomLeft"
                CtlVerification1.ZoomToPage(ctlVerification.ImageQuadrant.BottomLeft, -2)
            Case "LastPageBottomRight"
                CtlVerification1.ZoomToPage(ctlVerification.ImageQuadrant.BottomRight, -2)

            Case "InsertAnnotation"
                ' Checking the button turns annotation insertion on; unchecking it turns insertion
                ' off.
                If (CType(e.Tool, Infragistics.Win.UltraWinToolbars.StateButtonTool)).Checked Then
                    CtlVerification1.EnableAnnotationInsertion()
                Else
                    CtlVerification1.DisableAnnotationInsertion()
                End If

            Case "ShowAnnotations"
                ' InsertAnnotation's enabled state follows ShowAnnotations only while a document
                ' or page is selected in BatchView1; otherwise its enabled state is left as it
                ' was.
                If BatchView1.IsDocumentSelected Or BatchView1.IsPageSelected Then
                    Toolbars.Tools("InsertAnnotation").SharedProps.Enabled = CType(Toolbars.Tools("ShowAnnotations"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked
                End If

                ' Hiding annotations also unchecks InsertAnnotation, so insertion is never left
                ' armed while annotations are hidden.
                If CType(Toolbars.Tools("ShowAnnotations"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = False Then
                    CType(Toolbars.Tools("InsertAnnotation"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = False
                End If
                ' The viewer's annotation visibility is then set from the clicked button's Checked
                ' value.
                CtlVerification1.AnnotationViewState(CType(e.Tool, Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked)

        End Select
        Galtarix.Capture.Mailroom.Common.Logging.BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Progress, "frmVerification.ToolClick", String.Format("END   ToolClick {0}", e.Tool.Key), 0, False)
    End Sub

    ''' <summary>
    ''' Runs just before a menu drops down. Only the Document menu changes anything; the other
    ''' listed keys are empty cases.
    ''' </summary>
    Private Sub utmVer_BeforeToolDropdown(sender As Object, e As Infragistics.Win.UltraWinToolbars.BeforeToolDropdownEventArgs) Handles Toolbars.BeforeToolDropdown
        Select Case e.Tool.Key
            Case "Batch"
            Case "Folder"
            Case "Document"
                ' Reject is enabled only if a document is selected at the moment the menu opens,
                ' so its state is refreshed on every dropdown.
                Toolbars.Tools("Reject").SharedProps.Enabled = BatchView1.IsDocumentSelected
            Case "Page"
            Case "Field"
            Case "View"
            Case "Options"
            Case "Help"
            Case "DockTypeViewer"
            Case "Viewer"
        End Select
    End Sub

    Private Sub utmVer_AfterCustomizeDialogClosed(sender As Object, e As System.EventArgs) Handles Toolbars.AfterCustomizeDialogClosed
        ' Changes made in the customize dialog are flagged the same way as direct toolbar edits.
        m_bToolbarChanged = True
    End Sub

End Class
