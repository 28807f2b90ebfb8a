' Runs a verification window for a batch, with a batch tree (BatchView1) in the left panel of a
' split container and a verification control with an image viewer (CtlVerification1) on the right,
' both driven by the toolbar manager utmVal and the status bar usbTestValidation. The host calls
' Init and may call SelectDocument, SelectPage or SelectFolder before showing the form. The Load
' handler then restores user settings, docking and window bounds, binds the batch and navigates to
' the requested item. From then on, navigation events from the batch tree enable or disable
' toolbar commands, refresh the status bar and pass each loaded document to the verification
' control. On closing, the docking layout goes to an XML file and the window bounds go to the
' registry. The last selected object is also stored so the host can read it back through
' GetLastSelected.
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Memphis.Viewer
Imports Galtarix.Validation
Imports Galtarix.Mailroom.Common
Imports Galtarix.Transformation.Shared

''' <summary>
''' Form that links the batch tree, the verification control, the toolbar and the status bar. It
''' keeps the project, the root folder and the requested start selection, which are set by the host
''' and used by the Load handler.
''' </summary>
Public Class frmVerifyFolder
    ''' <summary>
    ''' Help context number passed to the web help call in InternalShowHelp.
    ''' </summary>
    Private Const HELPCONTEXT_ID As Integer = 3006

    ''' <summary>
    ''' Project and root folder passed in by Init, which must run before Load because Load reads
    ''' both without a null check.
    ''' </summary>
    Private m_oProject As CscProject
    Private m_oXRootFolder As CscXFolder
    ''' <summary>
    ''' Start selection requested by the host. A value of -1 means nothing was requested, and Load
    ''' tests the document index before the folder index, so a requested document wins over a
    ''' requested folder.
    ''' </summary>
    Private m_nGlobalDocIndex As Integer = -1
    Private m_nPageIndex As Integer = 0
    Private m_nGlobalFolderIndex As Integer = -1
    ' Passed in user settings from host
    Private m_oUserSettings As VerificationUserSettings
    ''' <summary>
    ''' RegRoot and RegSection are joined to form the registry key where InitializeForm reads and
    ''' FormClosing writes the window bounds, splitter distance and viewer width. They must be set
    ''' before Load to take effect.
    ''' </summary>
    Private m_sRegRoot As String = "SOFTWARE\Galtarix\Transformation\4.0"
    Private m_sRegSection As String = "Settings"
    ''' <summary>
    ''' IntegratorName and SuiteName become the two folder levels under local application data where
    ''' the docking layout file is kept (see GetDockingPath).
    ''' </summary>
    Private m_sIntegratorName As String
    Private m_sPlatformName As String
    Private m_sSuiteName As String
    ' store last selected object when closing
    ' the dialog and select them when reopening
    Private m_eLastSelectedOT As Mailroom.Common.BatchEditing.ObjectType
    Private m_nLastSelectedGI As Integer
    Private m_nLastSelectedPI As Integer

    ' This variable is used to remember the width of the viewer
    ' the first time the xDoc is displayed.  The user can turn on or off the
    ' side-by-side view.  This variable is used when we restore the previous view
    Private m_ViewerWidth As Integer = -1

    ''' <summary>
    ''' Set to True by Init and cleared at the end of the Load handler, so it is True only while the
    ''' form is still being set up.
    ''' </summary>
    Private m_bOnInit As Boolean = True

    ''' <summary>
    ''' Empties the verification control; the batch tree is not touched.
    ''' </summary>
    Public Sub Clear()
        CtlVerification1.Clear()
    End Sub

    ''' <summary>
    ''' Only stores the value in m_ViewerWidth. The viewer width that is actually restored comes
    ''' from the registry in InitializeForm.
    ''' </summary>
    Public WriteOnly Property ViewerWidth() As Integer
        Set(ByVal Value As Integer)
            m_ViewerWidth = Value
        End Set
    End Property

    ''' <summary>
    ''' Passes straight through to the split container, so the host can read or set the width of the
    ''' batch tree panel.
    ''' </summary>
    Public Property SplitterDistance() As Integer
        Get
            Return SplitContainer1.SplitterDistance
        End Get
        Set(ByVal Value As Integer)
            SplitContainer1.SplitterDistance = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the folder bound to the batch tree, not the m_oXRootFolder field, so it reflects the
    ''' tree only after Load has called InitBatch.
    ''' </summary>
    Public ReadOnly Property XRootFolder() As CscXFolder
        Get
            Return BatchView1.XRootFolder()
        End Get
    End Property

    ''' <summary>
    ''' Registry section under RegRoot used for the window layout values. The user settings object
    ''' built in Load uses the fixed section "Settings" whatever this property holds.
    ''' </summary>
    Public Property RegSection() As String
        Get
            Return m_sRegSection
        End Get
        Set(ByVal Value As String)
            m_sRegSection = Value
        End Set
    End Property

    Public Property RegRoot() As String
        Get
            Return m_sRegRoot
        End Get
        Set(ByVal Value As String)
            m_sRegRoot = Value
        End Set
    End Property

    Public Property IntegratorName() As String
        Get
            Return m_sIntegratorName
        End Get
        Set(ByVal Value As String)
            m_sIntegratorName = Value
        End Set
    End Property

    Public Property PlatformName() As String
        Get
            Return m_sPlatformName
        End Get
        Set(ByVal Value As String)
            m_sPlatformName = Value
        End Set
    End Property
    Public Property SuiteName() As String
        Get
            Return m_sSuiteName
        End Get
        Set(ByVal Value As String)
            m_sSuiteName = Value
        End Set
    End Property

    ''' <summary>
    ''' Stores the batch and project and prepares the batch tree for verification mode. The Folder
    ''' toolbar command is enabled only when the project has foldering turned on. Label colors are
    ''' refreshed before the splitter takes its back color, so the color read is the current one.
    ''' </summary>
    Public Sub Init(ByVal oXRootFolder As CscXFolder, ByVal oProject As CscProject)
        m_oXRootFolder = oXRootFolder
        m_oProject = oProject

        ' Enable folder commands
        utmVal.Tools("Folder").SharedProps.Enabled = m_oProject.FolderingEnabled

        ' Column headers are hidden and the tree runs in verification state mode.
        BatchView1.DisplayColumnHeaders = False
        BatchView1.StateMode = Galtarix.Validation.BatchView.Mode.modVerification
        BatchView1.RunInDesigner = True

        ' Initialize colors
        Galtarix.Verification.modColorLabel.RefreshLabelColors()
        SplitContainer1.BackColor = modColorLabel.SPLITTER_BACK_COLOR

        ' Marks the form as being set up again until the next Load completes.
        m_bOnInit = True
    End Sub
    ''' <summary>
    ''' Asks Load to open this document at its first page. It has an effect only when called before
    ''' the form loads.
    ''' </summary>
    Public Sub SelectDocument(ByVal nGlobalDocIndex As Integer)
        m_nGlobalDocIndex = nGlobalDocIndex
        m_nPageIndex = 0
    End Sub
    ''' <summary>
    ''' Asks Load to open this document at the given page. For example, (4, 2) makes Load call
    ''' GotoDocument(4) and then GotoPage(2).
    ''' </summary>
    Public Sub SelectPage(ByVal nGlobalDocIndex As Integer, ByVal nPageIndex As Integer)
        m_nGlobalDocIndex = nGlobalDocIndex
        m_nPageIndex = nPageIndex
    End Sub
    ''' <summary>
    ''' Asks Load to open this folder. It is ignored if a document was also requested, because Load
    ''' checks the document index first.
    ''' </summary>
    Public Sub SelectFolder(ByVal nGlobalIndex As Integer)
        m_nGlobalFolderIndex = nGlobalIndex
    End Sub
    ''' <summary>
    ''' Returns the object type, global index and page index captured in FormClosing. Before the
    ''' form has closed once, the enum default and zeros are returned. If GetSelectedObject failed
    ''' during closing, the previous values are returned.
    ''' </summary>
    Public Sub GetLastSelected(ByRef eOT As Mailroom.Common.BatchEditing.ObjectType, ByRef nGlobalIndex As Integer, ByRef nPageIndex As Integer)
        eOT = m_eLastSelectedOT
        nGlobalIndex = m_nLastSelectedGI
        nPageIndex = m_nLastSelectedPI
    End Sub
    ''' <summary>
    ''' Cancels every toolbar list dropdown, so the user cannot open the menu that shows or hides
    ''' toolbars.
    ''' </summary>
    Private Sub utmVal_BeforeToolbarListDropdown(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.BeforeToolbarListDropdownEventArgs) Handles utmVal.BeforeToolbarListDropdown
        e.Cancel = True
    End Sub

    Private Sub utmVal_BeforeToolDropdown(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.BeforeToolDropdownEventArgs) Handles utmVal.BeforeToolDropdown
        Select Case DirectCast(e, Infragistics.Win.UltraWinToolbars.BeforeToolDropdownEventArgs).Tool.Key
            Case "Batch", "Folder", "Document", "Page", "Field", "Help", "View", "Viewer", "InPlace Editor", "ViewerDock", "InPlaceEditorDock"
        End Select
    End Sub

    ''' <summary>
    ''' Maps each toolbar command key to a batch tree navigation call or a verification control
    ''' call. The keys must match the tool keys defined for utmVal; a key with no case does nothing.
    ''' </summary>
    Private Sub utmVal_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles utmVal.ToolClick
        Dim stb As Infragistics.Win.UltraWinToolbars.StateButtonTool

        Select Case CType(e, Infragistics.Win.UltraWinToolbars.ToolEventArgs).Tool.Key
            Case "Exit"
                Me.Close()
            Case "FirstFolder"
                BatchView1.GotoFolder(BatchView.GotoOptions.gotoFirst)
            Case "PreviousFolder"
                BatchView1.GotoFolder(BatchView.GotoOptions.gotoPrevious)
            Case "NextFolder"
                BatchView1.GotoFolder(BatchView.GotoOptions.gotoNext)
            Case "LastFolder"
                BatchView1.GotoFolder(BatchView.GotoOptions.gotoLast)
            Case "FirstDocument"
                BatchView1.GotoDocument(BatchView.GotoOptions.gotoFirst)
            Case "PreviousDocument"
                BatchView1.GotoDocument(BatchView.GotoOptions.gotoPrevious)
            Case "NextDocument"
                BatchView1.GotoDocument(BatchView.GotoOptions.gotoNext)
            Case "LastDocument"
                BatchView1.GotoDocument(BatchView.GotoOptions.gotoLast)
            Case "GoTo"
                OnGoToDocument()
            Case "FirstPage"
                BatchView1.GotoPage(BatchView.GotoOptions.gotoFirst)
            Case "PreviousPage"
                BatchView1.GotoPage(BatchView.GotoOptions.gotoPrevious)
            Case "NextPage"
                BatchView1.GotoPage(BatchView.GotoOptions.gotoNext)
            Case "LastPage"
                BatchView1.GotoPage(BatchView.GotoOptions.gotoLast)
            Case "SetFieldToNotVerified"
                CtlVerification1.SetToNotVerified()
            Case "NextField"
                CtlVerification1.NextField()
            Case "PreviousField"
                CtlVerification1.PreviousField()
            Case "NextNotVerifiedField"
                CtlVerification1.NextNotVerifiedField()
            ' Docking is reset only while the verification control is visible, that is, while a
            ' document is loaded.
            Case "ResetFloatingWindows"
                If (CtlVerification1.Visible) Then
                    CtlVerification1.ResetDocking()
                End If
            Case "FloatViewer"
                CtlVerification1.FloatDocument()
            Case "DockViewer"
                CtlVerification1.DockDocument()
            Case "ViewerDockLeft"
                CtlVerification1.DockViewerLeft()
            Case "ViewerDockRight"
                CtlVerification1.DockViewerRight()
            Case "ViewerDockTop"
                CtlVerification1.DockViewerTop()
            Case "ViewerDockBottom"
                CtlVerification1.DockViewerBottom()
            Case "ZoomIn"
                CtlVerification1.ViewerZoomIn()
            Case "ZoomOut"
                CtlVerification1.ViewerZoomOut()
            Case "BestFit"
                CtlVerification1.SetViewerZoomMode(MpsZoomMode.linActualSize)
            Case "ShowScript"
                OnShowScript()
            Case "Settings..."
                OnShowSettings()
            Case "DisplayColorImage"
                ' State buttons report their new checked state after the click, so the checked
                ' value is copied straight to the control.
                stb = CType(CType(e, Infragistics.Win.UltraWinToolbars.ToolEventArgs).Tool, Infragistics.Win.UltraWinToolbars.StateButtonTool)
                CtlVerification1.ShowColorImage = stb.Checked
            Case "BatchContent"
                stb = DirectCast(CType(e, Infragistics.Win.UltraWinToolbars.ToolEventArgs).Tool, Infragistics.Win.UltraWinToolbars.StateButtonTool)
                ' Checking Batch Content shows the tree panel; unchecking it collapses Panel1 and
                ' leaves the verification control taking the full width.
                SplitContainer1.Panel1Collapsed = Not (stb.Checked)
            Case "OpenHelp"
                InternalShowHelp()
            Case "Automatic Zoom"
                ' The state is read from the tool in the toolbar's Tools collection, looked up by
                ' the clicked key, rather than from the event's tool instance.
                Dim oButtonTool As Infragistics.Win.UltraWinToolbars.StateButtonTool = DirectCast(utmVal.Tools(CType(e, Infragistics.Win.UltraWinToolbars.ToolEventArgs).Tool.Key), Infragistics.Win.UltraWinToolbars.StateButtonTool)
                CtlVerification1.AutomaticFocus = oButtonTool.Checked

            ' The second ZoomToPage argument selects the page: 0 for the First Page commands, -1
            ' for the Current Page commands and -2 for the Last Page commands. The quadrant
            ' selects which corner to zoom to.
            Case "First Page Top Left"
                CtlVerification1.ZoomToPage(ctlVerification.ImageQuadrant.TopLeft, 0)
            Case "First Page Top Right"
                CtlVerification1.ZoomToPage(ctlVerification.ImageQuadrant.TopRight, 0)
            Case "First Page Bottom Left"
                CtlVerification1.ZoomToPage(ctlVerification.ImageQuadrant.BottomLeft, 0)
            Case "First Page Bottom Right"
                CtlVerification1.ZoomToPage(ctlVerification.ImageQuadrant.BottomRight, 0)

            Case "Current Page Top Left"
                CtlVerification1.ZoomToPage(ctlVerification.ImageQuadrant.TopLeft, -1)
            Case "Current Page Top Right"
                CtlVerification1.ZoomToPage(ctlVerification.ImageQuadrant.TopRight, -1)
            Case "Current Page Bottom Left"
                CtlVerification1.ZoomToPage(ctlVerification.ImageQuadrant.BottomLeft, -1)
            Case "Current Page Bottom Right"
                CtlVerification1.ZoomToPage(ctlVerification.ImageQuadrant.BottomRight, -1)

            Case "Last Page Top Left"
                CtlVerification1.ZoomToPage(ctlVerification.ImageQuadrant.TopLeft, -2)
            Case "Last Page Top Right"
                CtlVerification1.ZoomToPage(ctlVerification.ImageQuadrant.TopRight, -2)
            Case "Last Page Bottom Left"
                CtlVerification1.ZoomToPage(ctlVerification.ImageQuadrant.BottomLeft, -2)
            Case "Last Page Bottom Right"
                CtlVerification1.ZoomToPage(ctlVerification.ImageQuadrant.BottomRight, -2)
            ' Annotation
            Case "InsertAnnotation"
                ' Checking Insert Annotation puts the viewer into annotation insertion mode, and
                ' unchecking it leaves that mode. AfterAnnotationAdded unchecks the button again
                ' once an annotation has been placed.
                If (DirectCast(CType(e, Infragistics.Win.UltraWinToolbars.ToolEventArgs).Tool, Infragistics.Win.UltraWinToolbars.StateButtonTool)).Checked Then
                    CtlVerification1.EnableAnnotationInsertion()
                Else
                    CtlVerification1.DisableAnnotationInsertion()
                End If

            Case "ShowAnnotations"
                ' Insert Annotation is enabled or disabled to match Show Annotations only while a
                ' document or a page is selected. With a folder or the batch selected, its enabled
                ' state is left as it is.
                If (BatchView1.IsDocumentSelected Or BatchView1.IsPageSelected) Then
                    utmVal.Tools("InsertAnnotation").SharedProps.Enabled = DirectCast(utmVal.Tools("ShowAnnotations"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked
                End If
                ' Hiding annotations also unchecks Insert Annotation, so insertion mode is never
                ' left on while annotations are hidden.
                If (Not DirectCast(utmVal.Tools("ShowAnnotations"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked) Then
                    DirectCast(utmVal.Tools("InsertAnnotation"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = False
                End If
                ' The viewer then receives the new visibility state of the annotations.
                CtlVerification1.AnnotationViewState(DirectCast(CType(e, Infragistics.Win.UltraWinToolbars.ToolEventArgs).Tool, Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked())
        End Select
    End Sub
    ''' <summary>
    ''' Sets every toolbar caption and status bar key-state text from the localized resources. Each
    ''' tool key must exist in utmVal, or the lookup fails.
    ''' </summary>
    Private Sub InternalLocalize()
        utmVal.Tools("Batch").SharedProps.Caption = My.Resources.TOOL_Batch
        utmVal.Tools("View").SharedProps.Caption = My.Resources.TOOL_View
        utmVal.Tools("Folder").SharedProps.Caption = My.Resources.TOOL_Folder
        utmVal.Tools("Document").SharedProps.Caption = My.Resources.TOOL_Document
        utmVal.Tools("Page").SharedProps.Caption = My.Resources.TOOL_Page
        utmVal.Tools("Field").SharedProps.Caption = My.Resources.TOOL_Field
        utmVal.Tools("Options").SharedProps.Caption = My.Resources.TOOL_Options
        utmVal.Tools("Settings...").SharedProps.Caption = My.Resources.TOOL_Settings
        utmVal.Tools("Help").SharedProps.Caption = My.Resources.TOOL_Help
        utmVal.Tools("BatchContent").SharedProps.Caption = My.Resources.TOOL_BatchContent
        utmVal.Tools("DisplayColorImage").SharedProps.Caption = My.Resources.TOOL_DisplayColorImage
        utmVal.Tools("BestFit").SharedProps.Caption = My.Resources.TOOL_BestFit
        utmVal.Tools("Exit").SharedProps.Caption = My.Resources.TOOL_Exit
        utmVal.Tools("FirstDocument").SharedProps.Caption = My.Resources.TOOL_FirstDocument
        utmVal.Tools("FirstFolder").SharedProps.Caption = My.Resources.TOOL_FirstFolder
        utmVal.Tools("FirstPage").SharedProps.Caption = My.Resources.TOOL_FirstPage
        utmVal.Tools("FloatViewer").SharedProps.Caption = My.Resources.TOOL_FloatViewer
        utmVal.Tools("LastDocument").SharedProps.Caption = My.Resources.TOOL_LastDocument
        utmVal.Tools("GoTo").SharedProps.Caption = My.Resources.TOOL_GoTo
        utmVal.Tools("LastFolder").SharedProps.Caption = My.Resources.TOOL_LastFolder
        utmVal.Tools("LastPage").SharedProps.Caption = My.Resources.TOOL_LastPage
        utmVal.Tools("NextDocument").SharedProps.Caption = My.Resources.TOOL_NextDocument
        utmVal.Tools("NextField").SharedProps.Caption = My.Resources.TOOL_NextField
        utmVal.Tools("NextFolder").SharedProps.Caption = My.Resources.TOOL_NextFolder
        utmVal.Tools("NextNotVerifiedField").SharedProps.Caption = My.Resources.TOOL_NextNotVerifiedField
        utmVal.Tools("SetFieldToNotVerified").SharedProps.Caption = My.Resources.TOOL_SetFieldToNotVerified
        utmVal.Tools("NextPage").SharedProps.Caption = My.Resources.TOOL_NextPage
        utmVal.Tools("OpenHelp").SharedProps.Caption = My.Resources.TOOL_OpenHelp
        utmVal.Tools("PreviousDocument").SharedProps.Caption = My.Resources.TOOL_PreviousDocument
        utmVal.Tools("PreviousField").SharedProps.Caption = My.Resources.TOOL_PreviousField
        utmVal.Tools("PreviousFolder").SharedProps.Caption = My.Resources.TOOL_PreviousFolder
        utmVal.Tools("PreviousPage").SharedProps.Caption = My.Resources.TOOL_PreviousPage
        utmVal.Tools("ResetFloatingWindows").SharedProps.Caption = My.Resources.TOOL_ResetFloatingWindows
        utmVal.Tools("Viewer").SharedProps.Caption = My.Resources.TOOL_Viewer
        utmVal.Tools("DockViewer").SharedProps.Caption = My.Resources.TOOL_DockViewer
        utmVal.Tools("ViewerDock").SharedProps.Caption = My.Resources.TOOL_ViewerDock
        utmVal.Tools("ViewerDockBottom").SharedProps.Caption = My.Resources.TOOL_ViewerDockBottom
        utmVal.Tools("ViewerDockLeft").SharedProps.Caption = My.Resources.TOOL_ViewerDockLeft
        utmVal.Tools("ViewerDockRight").SharedProps.Caption = My.Resources.TOOL_ViewerDockRight
        utmVal.Tools("ViewerDockTop").SharedProps.Caption = My.Resources.TOOL_ViewerDockTop
        utmVal.Tools("ZoomIn").SharedProps.Caption = My.Resources.TOOL_ZoomIn
        utmVal.Tools("ZoomOut").SharedProps.Caption = My.Resources.TOOL_ZoomOut
        utmVal.Tools("Automatic Zoom").SharedProps.Caption = My.Resources.TOOL_AutomaticFocus
        utmVal.Tools("First Page Top Left").SharedProps.Caption = My.Resources.TOOL_FPTL
        utmVal.Tools("First Page Top Right").SharedProps.Caption = My.Resources.TOOL_FPTR
        utmVal.Tools("First Page Bottom Left").SharedProps.Caption = My.Resources.TOOL_FPBL
        utmVal.Tools("First Page Bottom Right").SharedProps.Caption = My.Resources.TOOL_FPBR
        utmVal.Tools("Current Page Top Left").SharedProps.Caption = My.Resources.TOOL_CPTL
        utmVal.Tools("Current Page Top Right").SharedProps.Caption = My.Resources.TOOL_CPTR
        utmVal.Tools("Current Page Bottom Left").SharedProps.Caption = My.Resources.TOOL_CPBL
        utmVal.Tools("Current Page Bottom Right").SharedProps.Caption = My.Resources.TOOL_CPBR
        utmVal.Tools("Last Page Top Left").SharedProps.Caption = My.Resources.TOOL_LPTL
        utmVal.Tools("Last Page Top Right").SharedProps.Caption = My.Resources.TOOL_LPTR
        utmVal.Tools("Last Page Bottom Left").SharedProps.Caption = My.Resources.TOOL_LPBL
        utmVal.Tools("Last Page Bottom Right").SharedProps.Caption = My.Resources.TOOL_LPBR
        utmVal.Tools("Zoom to").SharedProps.Caption = My.Resources.TOOL_ZoomTo
        utmVal.Tools("ShowScript").SharedProps.Caption = My.Resources.TOOL_ShowScript
        utmVal.Tools("ShowAnnotations").SharedProps.Caption = My.Resources.TOOL_ShowAnnotations
        utmVal.Tools("InsertAnnotation").SharedProps.Caption = My.Resources.TOOL_InsertAnnotation

        ' The Insert, NumLock and CapsLock panels show the same text in both key states, so the
        ' panel shows which key it watches and the panel's own state display shows whether it is
        ' on.
        usbTestValidation.Panels.Item("Keyboard").KeyStateInfo.OffText = My.Resources.STB_Keyboard_Insert
        usbTestValidation.Panels.Item("Keyboard").KeyStateInfo.OnText = My.Resources.STB_Keyboard_Insert
        usbTestValidation.Panels.Item("KeyboardNumLock").KeyStateInfo.OffText = My.Resources.STB_Keyboard_NumLock
        usbTestValidation.Panels.Item("KeyboardNumLock").KeyStateInfo.OnText = My.Resources.STB_Keyboard_NumLock
        usbTestValidation.Panels.Item("KeyboardCaps").KeyStateInfo.OffText = My.Resources.STB_Keyboard_CapsLock
        usbTestValidation.Panels.Item("KeyboardCaps").KeyStateInfo.OnText = My.Resources.STB_Keyboard_CapsLock

        ' Accelerator keys are defined after the captions are set. The registry path used here is
        ' fixed and does not come from RegRoot.
        Galtarix.Shared.modToolbar.DefineAcceleratorKeys(utmVal, "SOFTWARE\Galtarix\Transformation\4.0\Languages")
    End Sub

    ''' <summary>
    ''' Opens web help at HELPCONTEXT_ID. The help root path is looked up under the registry path
    ''' built from the OEM registry section held by Main.
    ''' </summary>
    Private Sub InternalShowHelp()
        Galtarix.Shared.modHelp.ShowWebHelp(HELPCONTEXT_ID, "ProjectBuilder", Galtarix.Mailroom.Common.modMain.GetWebHelpRegistryPath(Main.m_IOEM.RegSection), "HelpRootPath", Main.m_sMsgBoxTitle)
    End Sub

    ''' <summary>
    ''' Asks for a 1-based document number and opens that document across the whole batch.
    ''' </summary>
    Private Sub OnGoToDocument()
        Dim sAnswer As String
        Dim nAnswer As Integer

        ' The input box is pre-filled with 1.
        sAnswer = Galtarix.Shared.InputDialog.InputBox(My.Resources.Input_Number, My.Resources.Input_Title_GotoDocument, "1")
        ' An empty answer, as when the box is cancelled or cleared, ends the command without a
        ' message.
        If Len(sAnswer) = 0 Then Exit Sub
        Try
            ' A non-numeric entry such as "abc" makes the conversion throw, which shows a
            ' numbers-only message and ends the command.
            nAnswer = CType(sAnswer, Integer)
        Catch ex As Exception
            MessageBox.Show(My.Resources.Msg_Error_OnlyNumericValues, Main.m_sMsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End Try
        ' Valid numbers run from 1 to the total document count. For example, with 10 documents, an
        ' entry of 4 calls GotoDocument(3) because the tree index is 0-based. Entries of 0 or 11
        ' show the range message instead.
        If nAnswer > 0 AndAlso nAnswer <= BatchView1.XRootFolder().GetTotalDocumentCount() Then
            BatchView1.GotoDocument(nAnswer - 1)
        Else
            ' The range message is given "1" and the total count as its lower and upper bounds.
            MessageBox.Show(String.Format(My.Resources.Msg_Error_InvalidDocumentIndex, "1", BatchView1.XRootFolder().GetTotalDocumentCount()), Main.m_sMsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub
    ''' <summary>
    ''' Opens the project's script window for the extraction class of the current document. It does
    ''' nothing when there is no project or no document is loaded.
    ''' </summary>
    Private Sub OnShowScript()
        If (m_oProject IsNot Nothing) AndAlso (BatchView1.XDocInfo IsNot Nothing) Then
            ' Get the XDocument's document type
            Dim sDocType As String
            sDocType = BatchView1.XDocInfo.XDocument.ExtractionClass

            m_oProject.ShowScriptWindow(sDocType)
        End If
    End Sub
    ''' <summary>
    ''' Shows the settings dialog on m_oUserSettings. Only when the user presses OK are the
    ''' highlight colors, text colors and default left-mouse action copied to the verification
    ''' control.
    ''' </summary>
    Private Sub OnShowSettings()

        ' Any error message left in the status bar is replaced with the ready text before the
        ' dialog opens.
        SetStatusbarInfoMessage("")

        If (dlgVerificationSettings.StartDialog(Me, Nothing, m_oUserSettings) = System.Windows.Forms.DialogResult.OK) Then
            ' Viewer highlight colors are passed in their UINT32 form, while text colors are
            ' passed as they are stored.
            CtlVerification1.ViewerHighlightColorNotVerified = m_oUserSettings.NotVerifiedViewerColorAsUINT32
            CtlVerification1.ViewerHighlightColorVerified = m_oUserSettings.VerifiedViewerColorAsUINT32
            CtlVerification1.TextColorVerified = m_oUserSettings.VerifiedTextColor
            CtlVerification1.TextColorNotVerified = m_oUserSettings.NotVerifiedTextColor
            CtlVerification1.DefaultLeftMouseAction = m_oUserSettings.DefaultLeftMouseAction
        End If
    End Sub
    ''' <summary>
    ''' Turns all field navigation commands and the Field menu on or off together, so they never
    ''' disagree.
    ''' </summary>
    Private Sub InternalUpdateFieldCommands(ByVal bEnabled As Boolean)
        utmVal.Tools("Field").SharedProps.Enabled = bEnabled
        utmVal.Tools("NextField").SharedProps.Enabled = bEnabled
        utmVal.Tools("PreviousField").SharedProps.Enabled = bEnabled
        utmVal.Tools("NextNotVerifiedField").SharedProps.Enabled = bEnabled
        utmVal.Tools("SetFieldToNotVerified").SharedProps.Enabled = bEnabled
    End Sub
    ''' <summary>
    ''' Restores the window state, position, size, splitter distance and viewer width from the
    ''' registry. Each read uses the current designer value as its default, so on a first run, with
    ''' nothing stored, the layout stays as designed.
    ''' </summary>
    Private Sub InitializeForm()
        ' The window state is written in FormClosing as CStr of the enum and read back here with
        ' CType, so both sides use the same numeric string.
        WindowState = CType(Registry.RegistryAccessor.Instance.GetValue(m_sRegRoot & "\\" & m_sRegSection, "TestVerificationWindowState", CStr(WindowState)), FormWindowState)
        Left = CInt(Registry.RegistryAccessor.Instance.GetValue(m_sRegRoot & "\\" & m_sRegSection, "TestVerificationXPos", CStr(Location.X)))
        Top = CInt(Registry.RegistryAccessor.Instance.GetValue(m_sRegRoot & "\\" & m_sRegSection, "TestVerificationYPos", CStr(Location.Y)))
        Width = CInt(Registry.RegistryAccessor.Instance.GetValue(m_sRegRoot & "\\" & m_sRegSection, "TestVerificationWidth", CStr(Size.Width)))
        Height = CInt(Registry.RegistryAccessor.Instance.GetValue(m_sRegRoot & "\\" & m_sRegSection, "TestVerificationHeight", CStr(Size.Height)))
        ' The splitter distance and viewer width are restored after the form size, because the
        ' split container's valid range depends on the form's width.
        SplitContainer1.SplitterDistance = CInt(Registry.RegistryAccessor.Instance.GetValue(m_sRegRoot & "\\" & m_sRegSection, "TestVerificationSplitterDist", CStr(SplitContainer1.SplitterDistance)))
        CtlVerification1.ViewerWidth = CInt(Registry.RegistryAccessor.Instance.GetValue(m_sRegRoot & "\\" & m_sRegSection, "TestVerificationViewerWidth", CStr(CtlVerification1.ViewerWidth)))
    End Sub
    ''' <summary>
    ''' Pushes the user settings to the verification control and copies the script debugging flag to
    ''' the project.
    ''' </summary>
    Private Sub ApplyUserSettings()
        ' The control receives the settings only while it is visible.
        If CtlVerification1.Visible Then
            CtlVerification1.ApplyUserSettings(m_oUserSettings)
        End If
        ' Script debugging is passed on only when a project has been set through Init.
        If m_oProject IsNot Nothing Then
            m_oProject.AllowScriptDebugging = m_oUserSettings.AllowScriptDebugging()
        End If
    End Sub
    ''' <summary>
    ''' Updates the document navigation buttons and the document panel of the status bar. An index
    ''' of -1 means no document is selected.
    ''' </summary>
    Private Sub BatchView1_DocumentNavigation(ByVal nDocumentIndex As Integer, ByVal nDocumentCount As Integer) Handles BatchView1.DocumentNavigation
        ' With nothing selected, only Next and Last make sense, and only when there is at least
        ' one document.
        If nDocumentIndex < 0 Then
            utmVal.Tools("FirstDocument").SharedProps.Enabled = False
            utmVal.Tools("PreviousDocument").SharedProps.Enabled = False
            utmVal.Tools("NextDocument").SharedProps.Enabled = nDocumentCount > 0
            utmVal.Tools("LastDocument").SharedProps.Enabled = nDocumentCount > 0
        Else
            ' For example, index 2 of 3 documents enables First and Previous (2 > 0) and disables
            ' Next and Last (2 + 1 is not less than 3).
            utmVal.Tools("FirstDocument").SharedProps.Enabled = (nDocumentIndex > 0)
            utmVal.Tools("PreviousDocument").SharedProps.Enabled = (nDocumentIndex > 0)
            utmVal.Tools("NextDocument").SharedProps.Enabled = (nDocumentIndex + 1 < nDocumentCount)
            utmVal.Tools("LastDocument").SharedProps.Enabled = (nDocumentIndex + 1 < nDocumentCount)
        End If
        ' Go To is available whenever the batch has any document, even when none is selected.
        utmVal.Tools("GoTo").SharedProps.Enabled = (nDocumentCount > 0)

        ' The status bar receives a 1-based index, so -1 becomes 0, which
        ' SetStatusbarDocumentIndex shows as "-".
        SetStatusbarDocumentIndex(nDocumentIndex + 1, nDocumentCount)
    End Sub
    ''' <summary>
    ''' Does the same for folders: First and Previous are enabled only after the first folder, and
    ''' Next and Last only before the last one, or when no folder is selected but folders exist.
    ''' </summary>
    Private Sub BatchView1_FolderNavigation(ByVal nFolderIndex As Integer, ByVal nFolderCount As Integer) Handles BatchView1.FolderNavigation
        If nFolderIndex < 0 Then
            utmVal.Tools.Item("FirstFolder").SharedProps.Enabled = False
            utmVal.Tools.Item("PreviousFolder").SharedProps.Enabled = False
            utmVal.Tools.Item("NextFolder").SharedProps.Enabled = nFolderCount > 0
            utmVal.Tools.Item("LastFolder").SharedProps.Enabled = nFolderCount > 0
        Else
            utmVal.Tools.Item("FirstFolder").SharedProps.Enabled = (nFolderIndex > 0)
            utmVal.Tools.Item("PreviousFolder").SharedProps.Enabled = (nFolderIndex > 0)
            utmVal.Tools.Item("NextFolder").SharedProps.Enabled = (nFolderIndex + 1 < nFolderCount)
            utmVal.Tools.Item("LastFolder").SharedProps.Enabled = (nFolderIndex + 1 < nFolderCount)
        End If

        ' The index is shifted to 1-based, so an index of -1 reaches the status bar as 0 and is
        ' shown as "-".
        SetStatusbarFolderIndex(nFolderIndex + 1, nFolderCount)
    End Sub
    ''' <summary>
    ''' Called by the batch tree when the current document changes, and called directly with Nothing
    ''' from Load to start with an empty viewer.
    ''' </summary>
    Private Sub BatchView1_LoadDocument(ByVal oXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo) Handles BatchView1.LoadDocument
        If Nothing IsNot oXDocInfo Then
            ' A document that does not match the project only triggers a warning. It is still
            ' loaded and shown.
            If Not m_oProject.IsDocumentValidForThisProject(DirectCast(oXDocInfo.XDocument(), Galtarix.Cascade.XDoc.CscXDocument), True) Then
                MessageBox.Show(My.Resources.Msg_InvalidDocument, Main.m_sMsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End If

        ' With no document, the current document is removed from the control and the control is
        ' hidden. That also disables the viewer commands on the next SelectionChanged.
        If oXDocInfo Is Nothing Then

            CtlVerification1.RemoveCurrentDocument()

            CtlVerification1.Visible = False
        Else
            CtlVerification1.Visible = True

            Dim oClass As CscClass
            ' The project class used for verification is looked up by the document's extraction
            ' class name.
            oClass = m_oProject.ClassByName(oXDocInfo.XDocument().ExtractionClass)
            ' VerifyDocument must be called before DisplayPage
            CtlVerification1.VerifyDocument(oClass, oXDocInfo.XDocument())
            ' The page shown is the page selected in the tree, which may be -1 when the document
            ' node itself is selected; SelectionChanged then shows page 0.
            CtlVerification1.DisplayPage(BatchView1.PageIndex)
        End If
    End Sub

    ''' <summary>
    ''' Shows the chosen page in the viewer and updates the page buttons using the same index rules
    ''' as documents.
    ''' </summary>
    Private Sub BatchView1_PageNavigation(ByVal nPageIndex As Integer, ByVal nPageCount As Integer) Handles BatchView1.PageNavigation
        If nPageIndex < 0 Then
            utmVal.Tools.Item("FirstPage").SharedProps.Enabled = False
            utmVal.Tools.Item("PreviousPage").SharedProps.Enabled = False
            utmVal.Tools.Item("NextPage").SharedProps.Enabled = nPageCount > 0
            utmVal.Tools.Item("LastPage").SharedProps.Enabled = nPageCount > 0
        Else
            ' The viewer is updated only for a real page index; -1 leaves the current image in
            ' place.
            CtlVerification1.DisplayPage(nPageIndex)
            utmVal.Tools.Item("FirstPage").SharedProps.Enabled = (nPageIndex > 0)
            utmVal.Tools.Item("PreviousPage").SharedProps.Enabled = (nPageIndex > 0)
            utmVal.Tools.Item("NextPage").SharedProps.Enabled = (nPageIndex + 1 < nPageCount)
            utmVal.Tools.Item("LastPage").SharedProps.Enabled = (nPageIndex + 1 < nPageCount)
        End If
        ' A page index of -1 reaches the status bar as 0 and is shown as "-".
        SetStatusbarPageIndex(nPageIndex + 1, nPageCount)
    End Sub
    ''' <summary>
    ''' Cancels unloading of the current document whenever it has been modified.
    ''' </summary>
    Private Sub BatchView1_QueryUnloadXDocument(ByRef bCanceled As Boolean, ByVal oXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo) Handles BatchView1.QueryUnloadXDocument
        bCanceled = oXDocInfo.Modified
    End Sub

    Private Sub BatchView1_SaveChangesToXDocument(ByVal oXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo, ByRef bActionCanceled As Boolean) Handles BatchView1.SaveChangesToXDocument
    End Sub
    Private Sub BatchView1_SaveRootXFolder(ByVal oRootXFolder As Galtarix.Cascade.XDoc.CscXFolder) Handles BatchView1.SaveRootXFolder
    End Sub
    ''' <summary>
    ''' Saves the document only when m_bMustSaveXDoc is set. Save errors are caught and discarded,
    ''' and the flag is cleared in every case.
    ''' </summary>
    Private Sub BatchView1_SaveXDocument(ByVal oXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo) Handles BatchView1.SaveXDocument
        If (m_bMustSaveXDoc) Then
            Try
                oXDocInfo.XDocument.Save()
            Catch ex As Exception
            End Try
        End If
        m_bMustSaveXDoc = False
    End Sub
    ''' <summary>
    ''' One-shot flag read and cleared by the SaveXDocument handler.
    ''' </summary>
    Private m_bMustSaveXDoc As Boolean = False

    ''' <summary>
    ''' Recomputes command availability and the status message each time the tree selection changes.
    ''' </summary>
    Private Sub BatchView1_SelectionChanged() Handles BatchView1.SelectionChanged
        ' Field commands are enabled only when neither a folder nor the batch is selected and
        ' batch editing is off.
        InternalUpdateFieldCommands(Not BatchView1.IsFolderSelected And Not BatchView1.IsBatchSelected And Not BatchView1.AllowBatchEditing)
        ' Viewer commands need the verification control to be both enabled and visible. It is
        ' hidden whenever no document is loaded.
        If (Not CtlVerification1.Enabled) Or (Not CtlVerification1.Visible) Then
            utmVal.Tools.Item("Viewer").SharedProps.Enabled = False
            utmVal.Tools.Item("ResetFloatingWindows").SharedProps.Enabled = False
        Else
            utmVal.Tools.Item("Viewer").SharedProps.Enabled = True
            utmVal.Tools.Item("ResetFloatingWindows").SharedProps.Enabled = True
        End If

        ' When a document node is selected with no page (PageIndex -1), the viewer shows the first
        ' page.
        If Not BatchView1.XDocInfo Is Nothing Then
            If (BatchView1.PageIndex = -1) Then
                CtlVerification1.DisplayPage(0)
            End If
        End If

        ' Zoom commands need a loaded document.
        utmVal.Tools.Item("ZoomIn").SharedProps.Enabled = (Not BatchView1.XDocInfo Is Nothing)
        utmVal.Tools.Item("ZoomOut").SharedProps.Enabled = (Not BatchView1.XDocInfo Is Nothing)
        utmVal.Tools.Item("BestFit").SharedProps.Enabled = (Not BatchView1.XDocInfo Is Nothing)

        ' Annotation
        If utmVal.Tools("ShowAnnotations").SharedProps.Enabled And DirectCast(utmVal.Tools("ShowAnnotations"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked Then
            ' Insert Annotation follows whether a document is loaded only while Show Annotations
            ' is enabled and checked.
            utmVal.Tools("InsertAnnotation").SharedProps.Enabled = Not BatchView1.XDocInfo Is Nothing
        End If
        ' Any pending insertion mode button is unchecked on every selection change.
        DirectCast(utmVal.Tools("InsertAnnotation"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = False

        ' Update error message text in ribbon bar if selection changed
        If (BatchView1.IsFolderSelected AndAlso Not BatchView1.XFolder().Verified()) Then
            ' The status bar shows the error description of the selected object when it is not
            ' verified. The folder is checked first, then the batch, then the document; otherwise
            ' the message is reset to the ready text.
            SetStatusbarInfoMessage(BatchView1.GetSelectedFolder(0).ErrorDescription)
        ElseIf (BatchView1.IsBatchSelected AndAlso Not BatchView1.XRootFolder().Verified()) Then
            SetStatusbarInfoMessage(BatchView1.XRootFolder().ErrorDescription)
        ElseIf (BatchView1.IsDocumentSelected AndAlso Not BatchView1.XDocInfo().Verified()) Then
            SetStatusbarInfoMessage(BatchView1.GetSelectedDocument(0).XDocument().ErrorDescription)
        Else
            ' remove obsolete error message
            SetStatusbarInfoMessage("")

        End If
    End Sub
    Private Sub BatchView1_ShowContextMenuXBatch() Handles BatchView1.ShowContextMenuXBatch
    End Sub
    Private Sub BatchView1_ShowContextMenuXBatchWithPos(ByVal x As Integer, ByVal y As Integer) Handles BatchView1.ShowContextMenuXBatchWithPos
    End Sub
    Private Sub BatchView1_ShowContextMenuXDocument() Handles BatchView1.ShowContextMenuXDocument
        ' The overloads without a position let the toolbar manager place the menu. The overloads
        ' with a position convert the tree's client coordinates to screen coordinates before
        ' showing the popup.
        utmVal.ShowPopup("Document_Context")
    End Sub
    Private Sub BatchView1_ShowContextMenuXDocumentWithPos(ByVal x As Integer, ByVal y As Integer) Handles BatchView1.ShowContextMenuXDocumentWithPos
        utmVal.ShowPopup("Document_Context", BatchView1.PointToScreen(New Point(x, y)))
    End Sub
    Private Sub BatchView1_ShowContextMenuXFolder() Handles BatchView1.ShowContextMenuXFolder
        utmVal.ShowPopup("Folder_Context")
    End Sub
    Private Sub BatchView1_ShowContextMenuXFolderWithPos(ByVal x As Integer, ByVal y As Integer) Handles BatchView1.ShowContextMenuXFolderWithPos
        utmVal.ShowPopup("Folder_Context", BatchView1.PointToScreen(New Point(x, y)))
    End Sub
    Private Sub BatchView1_ShowContextMenuXPage() Handles BatchView1.ShowContextMenuXPage
        utmVal.ShowPopup("Page_Context")
    End Sub
    Private Sub BatchView1_ShowContextMenuXPageWithPos(ByVal x As Integer, ByVal y As Integer) Handles BatchView1.ShowContextMenuXPageWithPos
        utmVal.ShowPopup("Page_Context", BatchView1.PointToScreen(New Point(x, y)))
    End Sub
    Private Sub BatchView1_XDocInfoVerifiedStateChanged(ByVal oXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo) Handles BatchView1.XDocInfoVerifiedStateChanged
    End Sub
    Private Sub BatchView1_XFolderVerifiedStateChanged(ByVal oXFolder As Galtarix.Cascade.XDoc.CscXFolder) Handles BatchView1.XFolderVerifiedStateChanged
    End Sub

    ''' <summary>
    ''' Leaves insertion mode after one annotation has been placed, so each insertion needs a new
    ''' click.
    ''' </summary>
    Private Sub CtlVerification1_AfterAnnotationAdded(ByVal sender As Object, ByVal e As System.EventArgs) Handles CtlVerification1.AfterAnnotationAdded
        DirectCast(utmVal.Tools("InsertAnnotation"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = False
    End Sub

    ''' <summary>
    ''' Keeps the Automatic Zoom button in step with the control when the control changes the
    ''' setting itself.
    ''' </summary>
    Private Sub CtlVerification1_AutomaticFocusChanged(ByVal AutomaticFocus As Boolean) Handles CtlVerification1.AutomaticFocusChanged
        Dim stb As Infragistics.Win.UltraWinToolbars.StateButtonTool
        stb = CType(utmVal.Tools("Automatic Zoom"), Infragistics.Win.UltraWinToolbars.StateButtonTool)
        stb.Checked = AutomaticFocus
    End Sub

    ''' <summary>
    ''' After a document is verified, the count of documents not yet verified is refreshed, and the
    ''' tree moves on to the next document that is not verified.
    ''' </summary>
    Private Sub CtlVerification1_DocumentVerified() Handles CtlVerification1.DocumentVerified
        SetStatusbarNotVerifiedDocCount(m_oXRootFolder.GetNotVerifiedDocumentCount())
        BatchView1.GotoNextNotVerified()
    End Sub
    ''' <summary>
    ''' A page change made inside the viewer is mirrored as a page selection in the batch tree.
    ''' </summary>
    Private Sub CtlVerification1_PageChanged(ByVal PageIndex As Integer) Handles CtlVerification1.PageChanged
        BatchView1.GotoPage(PageIndex)
    End Sub
    ''' <summary>
    ''' Only one of Float Viewer and Dock Viewer is visible and enabled at a time: Float while
    ''' docked, Dock while floating.
    ''' </summary>
    Private Sub CtlVerification1_ViewerDockingChanged() Handles CtlVerification1.ViewerDockingChanged
        Dim bViewerDocked As Boolean = CtlVerification1.IsViewerDocked
        utmVal.Tools("FloatViewer").SharedProps.Enabled = bViewerDocked
        utmVal.Tools("FloatViewer").SharedProps.Visible = bViewerDocked
        utmVal.Tools("DockViewer").SharedProps.Enabled = Not bViewerDocked
        utmVal.Tools("DockViewer").SharedProps.Visible = Not bViewerDocked
    End Sub
    ''' <summary>
    ''' Runs after FormClosing. The control's current settings are copied back into m_oUserSettings
    ''' and saved, and floating viewer windows are closed.
    ''' </summary>
    Private Sub frmVerifiyFolder_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        CtlVerification1.UpdateUserSettings(m_oUserSettings)
        m_oUserSettings.Save()
        ' The batch is then cleared from the tree, and the folder reference is dropped.
        CtlVerification1.KillFloatingWindows()
        BatchView1.ClearBatchObject()
        m_oXRootFolder = Nothing
    End Sub

    ''' <summary>
    ''' The docking file name is built from this base name plus the format number, for example
    ''' "VerificationDesign" + "1" + ".xml" gives "VerificationDesign1.xml".
    ''' </summary>
    Private Const FILE_VERIFICATIONDOCKING As String = "VerificationDesign"
    Private Const FILE_VERIFICATIONDOCKING_VERSION As Integer = 1

    Private Shared Function GetDockingFilename() As String
        Return FILE_VERIFICATIONDOCKING &
               FILE_VERIFICATIONDOCKING_VERSION.ToString & ".xml"
    End Function

    ''' <summary>
    ''' Builds the folder for the docking file as local application data, then IntegratorName, then
    ''' SuiteName.
    ''' </summary>
    Private Function GetDockingPath() As String
        Dim sPath As String
        sPath = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
        sPath &= System.IO.Path.DirectorySeparatorChar & m_sIntegratorName & System.IO.Path.DirectorySeparatorChar & m_sSuiteName
        ' CreateDirectory creates any missing levels and does nothing if the folder exists, so the
        ' save and load that follow have a folder to use.
        System.IO.Directory.CreateDirectory(sPath)
        Return sPath
    End Function

    ''' <summary>
    ''' Saves the docking layout, records the last selection, unloads the current page image,
    ''' releases the tree and stores the window layout in the registry.
    ''' </summary>
    Private Sub frmVerifiyFolder_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' The docking layout is saved before the tree is released, while the viewer windows still
        ' exist.
        CtlVerification1.SaveDocking(GetDockingPath() & System.IO.Path.DirectorySeparatorChar & GetDockingFilename())

        Try
            ' Fills the fields returned by GetLastSelected. A failure here is ignored, so closing
            ' still goes on.
            BatchView1.GetSelectedObject(m_eLastSelectedOT, m_nLastSelectedGI, m_nLastSelectedPI)
        Catch ex As Exception

        End Try

        Try
            If Nothing IsNot BatchView1.XDocInfo Then
                ' The image of the selected page is unloaded only when a page index is set. Errors
                ' are ignored.
                If BatchView1.PageIndex > -1 Then
                    BatchView1.XDocInfo.XDocument().CDoc.Pages.ItemByIndex(BatchView1.PageIndex).UnloadImage()
                End If
            End If
        Catch ex As Exception
        End Try
        BatchView1.DeInit()

        ' Bounds are stored only when the window is not minimized, so a minimized state and its
        ' position are not restored on the next open.
        If (Me.WindowState <> FormWindowState.Minimized) Then
            Registry.RegistryAccessor.Instance.SetValue(m_sRegRoot & "\\" & m_sRegSection, "TestVerificationWindowState", CStr(WindowState))
            Registry.RegistryAccessor.Instance.SetValue(m_sRegRoot & "\\" & m_sRegSection, "TestVerificationXPos", Location.X)
            Registry.RegistryAccessor.Instance.SetValue(m_sRegRoot & "\\" & m_sRegSection, "TestVerificationYPos", Location.Y)
            Registry.RegistryAccessor.Instance.SetValue(m_sRegRoot & "\\" & m_sRegSection, "TestVerificationWidth", Size.Width)
            Registry.RegistryAccessor.Instance.SetValue(m_sRegRoot & "\\" & m_sRegSection, "TestVerificationHeight", Size.Height)
            Registry.RegistryAccessor.Instance.SetValue(m_sRegRoot & "\\" & m_sRegSection, "TestVerificationSplitterDist", CStr(SplitContainer1.SplitterDistance))
            Registry.RegistryAccessor.Instance.SetValue(m_sRegRoot & "\\" & m_sRegSection, "TestVerificationViewerWidth", CStr(CtlVerification1.ViewerWidth))

        End If
    End Sub

    ''' <summary>
    ''' The Insert key toggles the control's insert mode. Load starts it as the opposite of the
    ''' current Insert key state.
    ''' </summary>
    Private Sub frmVerifiyFolder_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Insert Then
            CtlVerification1.InsertMode = Not CtlVerification1.InsertMode
        End If
    End Sub
    ''' <summary>
    ''' Set-up order matters here: settings, then docking, then captions and layout, then Main, then
    ''' the batch tree, then the verification control, and finally the start selection.
    ''' </summary>
    Private Sub frmVerifiyFolder_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' User settings come from RegRoot with the fixed section "Settings", not from RegSection.
        m_oUserSettings = New VerificationUserSettings(m_sRegRoot, "Settings")
        ' This line is really wrong. What we really should do is set this to true
        ' in VerificationUserSettings and have the constructor set the value of "AllowScriptDebugging" into the registry
        m_oUserSettings.AllowScriptDebugging = True
        ' Settings are applied before LoadDocking, as the next comment requires.
        ApplyUserSettings()

        ' perform loading of docking of windows after user settings have been applied
        CtlVerification1.LoadDocking(GetDockingPath() & System.IO.Path.DirectorySeparatorChar & GetDockingFilename())

        InternalLocalize()
        InitializeForm()
        ' The color image command is hidden and disabled, while the control is set to show color
        ' images.
        utmVal.Tools("DisplayColorImage").SharedProps.Enabled = False
        utmVal.Tools("DisplayColorImage").SharedProps.Visible = False
        ' Main.Init runs with the OEM object and private folder before the BatchView1.Init call
        ' that passes Main.m_sMsgBoxTitle.
        Main.Init(Main.m_IOEM, Main.m_sPrivateFolder)
        CtlVerification1.ShowColorImage = True
        CtlVerification1.InsertMode = Not Galtarix.Shared.Keyboard.InsertKeyPressed()
        BatchView1.Init(Main.m_sMsgBoxTitle)
        ' Binds the batch and project from Init to the tree; both must be set by then.
        BatchView1.InitBatch(m_oXRootFolder, m_oProject)

        ' The status bar gets the number of documents not yet verified right after the batch is
        ' bound.
        SetStatusbarNotVerifiedDocCount(m_oXRootFolder.GetNotVerifiedDocumentCount())

        ' Init CtlVerification1 AFTER BatchView1 has Batch-data
        CtlVerification1.Init(m_oProject)

        ' Starts with field commands off and the viewer hidden, as if no document were selected.
        InternalUpdateFieldCommands(False)
        BatchView1_LoadDocument(Nothing)
        ' Set-up is finished before navigating, and the navigation that follows raises the tree's
        ' events.
        m_bOnInit = False

        ' For example, after SelectPage(4, 2), the form opens document 4 at page 2. After
        ' SelectFolder(1) with no document requested, it opens folder 1.
        If (m_nGlobalDocIndex > -1) Then
            BatchView1.GotoDocument(m_nGlobalDocIndex)
            BatchView1.GotoPage(m_nPageIndex)
        ElseIf m_nGlobalFolderIndex > -1 Then
            BatchView1.GotoFolder(m_nGlobalFolderIndex)
        End If
    End Sub

    ''' <summary>
    ''' When the left toolbar dock area receives focus, focus is passed to the first field of the
    ''' verification control.
    ''' </summary>
    Private Sub _frmVerifiyFolder_Toolbars_Dock_Area_Left_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles _frmValidateFolder_Toolbars_Dock_Area_Left.GotFocus
        CtlVerification1.FocusFirstField(False, 0)
    End Sub
#Region "Statusbar"
    ''' <summary>
    ''' An empty message is replaced with the ready text. The status bar is refreshed so the text
    ''' shows at once, even during long work.
    ''' </summary>
    Private Sub SetStatusbarInfoMessage(ByVal sInfo As String)
        If Len(sInfo) = 0 Then sInfo = My.Resources.STB_Ready
        usbTestValidation.Panels.Item(0).Text = sInfo
        usbTestValidation.Refresh()
    End Sub

    ''' <summary>
    ''' Expects a 1-based folder index. An index of 0 means no folder is selected and is shown as
    ''' "-". A folder count of 0 leaves the panel blank.
    ''' </summary>
    Private Sub SetStatusbarFolderIndex(ByVal nFolderIndex As Integer, ByVal nFolderCount As Integer)
        Dim sInfo As String

        If nFolderCount > 0 Then
            If nFolderIndex = 0 Then
                sInfo = String.Format(My.Resources.STB_FolderIndex, "-", nFolderCount.ToString)
            Else
                sInfo = String.Format(My.Resources.STB_FolderIndex, nFolderIndex.ToString, nFolderCount.ToString)
            End If
        Else
            sInfo = ""
        End If

        usbTestValidation.Panels("Folder").Text = sInfo
    End Sub

    ''' <summary>
    ''' Expects a 1-based document index. An index of 0 shows "-" and also resets the page panel,
    ''' because no page can be selected without a document.
    ''' </summary>
    Private Sub SetStatusbarDocumentIndex(ByVal nDocIndex As Integer, ByVal nDocCount As Integer)
        Dim sInfo As String

        If nDocIndex = 0 Then
            sInfo = String.Format(My.Resources.STB_DocIndex, "-", nDocCount.ToString)
            ' Calling SetStatusbarPageIndex with a count of 0 shows "-/-".
            SetStatusbarPageIndex(0, 0)
        Else
            sInfo = String.Format(My.Resources.STB_DocIndex, nDocIndex.ToString, nDocCount.ToString)
        End If

        usbTestValidation.Panels("Document").Text = sInfo
    End Sub

    ''' <summary>
    ''' Expects a 1-based page index. For example, (3, 5) formats page 3 of 5, and (0, 5) shows "-"
    ''' of 5. Without pages, the text is "-/-".
    ''' </summary>
    Private Sub SetStatusbarPageIndex(ByVal nPageIndex As Integer, ByVal nPageCount As Integer)
        Dim sInfo As String

        If nPageCount > 0 Then
            If nPageIndex = 0 Then
                sInfo = String.Format(My.Resources.STB_PageIndex, "-", nPageCount.ToString)
            Else
                sInfo = String.Format(My.Resources.STB_PageIndex, nPageIndex.ToString, nPageCount.ToString)
            End If
        Else
            sInfo = "-/-"
        End If

        usbTestValidation.Panels("Page").Text = sInfo
    End Sub

    ''' <summary>
    ''' Shows the number of documents in the batch that are not yet verified, in the Invalid panel.
    ''' </summary>
    Private Sub SetStatusbarNotVerifiedDocCount(ByVal nNotVerifiedCount As Integer)
        Dim sInfo As String

        sInfo = String.Format(My.Resources.STB_NotVerifiedDocs, nNotVerifiedCount.ToString)
        usbTestValidation.Panels("Invalid").Text = sInfo
    End Sub
    ''' <summary>
    ''' Blanks all four batch panels; the info message panel is left unchanged.
    ''' </summary>
    Private Sub StatusbarClearBatchInfo()
        usbTestValidation.Panels("Folder").Text = ""
        usbTestValidation.Panels("Document").Text = ""
        usbTestValidation.Panels("Page").Text = ""
        usbTestValidation.Panels("Invalid").Text = ""
    End Sub
#End Region


    Private Enum eRotate
        erRight = 0
        erLeft = 1
    End Enum
End Class
