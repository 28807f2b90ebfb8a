' Partial user control that shows a document for verification, both in a docked viewer and in an
' optional floating document window. Init stores the project and must run before VerifyDocument,
' which reads project settings. VerifyDocument then loads the document and its class form and
' folder panel, fills in the data and focuses the first field. The fields m_oXDoc, m_DocViewer,
' m_oDocumentWindow and m_oSettings are shared by all members. m_DocViewer points at whichever
' viewer is active, and m_oSettings must be set by ApplyUserSettings before the viewer can float.
' The values -2 in m_ClassIDOfForm and m_LastLevel mean "no form" and "no folder level", so the
' next load always sees a change.
Option Explicit On
Imports System.Runtime.InteropServices
Imports Infragistics.Win
Imports System.Collections.Generic
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Shared
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinStatusBar
Imports Infragistics.Win.UltraWinToolbars
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.Project
Imports Galtarix.Transformation.Shared.Registry
Imports System.Drawing.Printing

Imports Galtarix.OEM


Partial Public Class ctlVerification
	Inherits UserControl

    Private Sub cmbClasses_MeasureItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs)

	End Sub


    'events from Viewer
    'end event declarations from Viewer

	Public Property ViewerWindowState() As FormWindowState
		Get
            ' With no floating window the viewer is docked, so Normal is reported.
            If m_oDocumentWindow Is Nothing Then Return FormWindowState.Normal

            Return m_oDocumentWindow.WindowState
        End Get
        Set(ByVal Value As FormWindowState)
            ' The value is dropped while no floating window exists.
            If m_oDocumentWindow IsNot Nothing Then m_oDocumentWindow.WindowState = Value
		End Set
	End Property

	''' <summary>
	''' The width belongs to the viewer's great-grandparent container. If the grandparent is
	''' missing, or any parent in the chain throws, the getter returns -1.
	''' </summary>
	Public Property ViewerWidth() As Integer
		Get
			Try
				If m_DocViewer.Parent.Parent IsNot Nothing Then
                    Return m_DocViewer.Parent.Parent.Parent.Width
                Else
                    Return -1
                End If
            Catch ex As Exception
                Return -1
            End Try
		End Get
		Set(ByVal Value As Integer)
			Try
                ' A value of -1 sets the container to half its own parent's width. For example, a
                ' parent of 1201 gives 600.5, which the implicit conversion rounds to 600. Any
                ' exception in either branch is swallowed.
                If Value = -1 Then
                    m_DocViewer.Parent.Parent.Parent.Width = m_DocViewer.Parent.Parent.Parent.Parent.Width / 2
                    Exit Property
                End If

                m_DocViewer.Parent.Parent.Parent.Width = Value
            Catch ex As Exception
			End Try
		End Set
	End Property

	Public Sub ZoomToPage(ByVal Quadrant As ImageQuadrant, ByVal Page As Integer)
		If m_oXDoc Is Nothing Then Exit Sub
		' Page -1 means the current page, shown without redisplaying it. Page -2 means the last
		' page, which is shown. Any other number outside 0 to Count-1 leaves without zooming.
		If Page = -1 Then
			Page = m_CurrentPage
        ElseIf Page = -2 Then
            Page = m_oXDoc.CDoc.Pages.Count - 1
            DisplayPage(Page)
        ElseIf (Page < -2 Or Page > m_oXDoc.CDoc.Pages.Count - 1) = True Then
            Exit Sub
        Else
            DisplayPage(Page)
        End If
        Dim oPage As CscCDocPage = m_oXDoc.CDoc.Pages.ItemByIndex(Page)

        ' Each quadrant is a half-width, half-height rectangle offset from the page origin. For a
        ' 2000x3000 page, BottomRight gives (1000, 1500, 1000, 1500).
        Select Case Quadrant
            Case ImageQuadrant.TopLeft
                m_DocViewer.ZoomToRectangle(0, 0, oPage.Width / 2, oPage.Height / 2)
            Case ImageQuadrant.TopRight
                m_DocViewer.ZoomToRectangle(oPage.Width / 2, 0, oPage.Width / 2, oPage.Height / 2)
            Case ImageQuadrant.BottomLeft
                m_DocViewer.ZoomToRectangle(0, oPage.Height / 2, oPage.Width / 2, oPage.Height / 2)
            Case ImageQuadrant.BottomRight
                m_DocViewer.ZoomToRectangle(oPage.Width / 2, oPage.Height / 2, oPage.Width / 2, oPage.Height / 2)
        End Select
	End Sub

    Public ReadOnly Property XDocument() As CscXDocument
        Get
            Return m_oXDoc
        End Get
    End Property

    Public Property InsertMode() As Boolean
        Get
            Return (m_bInsertMode)
        End Get
        Set(ByVal Value As Boolean)
            m_bInsertMode = Value
        End Set
    End Property

    Public Property AutomaticFocus() As Boolean
        Get
            Return (m_bAutomaticFocus)
        End Get
        Set(ByVal Value As Boolean)
            m_bAutomaticFocus = Value
        End Set
    End Property

    Public Sub DisplayFirstField()
        ' The flag is cleared after the first call, so later calls do nothing until the flag is
        ' set again.
        If m_bCanShowField Then ' display first field also in case of focus in viewer
            FocusFirstField(True, 0)
            m_bCanShowField = False
        End If
    End Sub
    Public Function IsReadyToDisplay() As Boolean
        Return (m_bCanShowField)
    End Function

    ' called when the active watch is vanishing
    Public Sub Clear()

        ' The document is detached from the viewers first, and only then is the form cleared.
        RemoveCurrentDocument()
        ClearForm(True)
        m_CurrentPage = 0

        ' The -2 sentinel makes the next VerifyDocument with a class report a class change, so the
        ' form is rebuilt.
        m_ClassIDOfForm = -2

        m_oVerificationForm = Nothing
        m_FolderPanelHeight = 0
        m_oFolderPanel = Nothing
        ' The -2 sentinel means no folder level was shown, so the next folder panel counts as a
        ' level change.
        m_LastLevel = -2
        lblFieldStatus.Text = ""
        m_oClass = Nothing
        m_oXDoc = Nothing
        m_oXFolder = Nothing
        m_oXRootFolder = Nothing
        m_oProj = Nothing
    End Sub

    Public Property DefaultLeftMouseAction() As VerificationUserSettings.eLeftMouseAction
        Get
            Return (m_DefaultLeftMouseAction)
        End Get
        Set(ByVal value As VerificationUserSettings.eLeftMouseAction)
            m_DefaultLeftMouseAction = value
            ' Pan mode and insert permission are always opposite. Pan disables insert, and every
            ' other action enables it. VerifyDocument later narrows AllowInsert to the zoom action
            ' only.
            If value = VerificationUserSettings.eLeftMouseAction.LeftMouseActionPan Then
                m_DocViewer.PanMode = True
            Else
                m_DocViewer.PanMode = False
            End If
            If value <> VerificationUserSettings.eLeftMouseAction.LeftMouseActionPan Then
                m_DocViewer.AllowInsert = True ' for zoom (in) mode, we allow insert in an unzoomed image since the user probably wants to do a pen edit
            Else
                m_DocViewer.AllowInsert = False
            End If
        End Set
    End Property

    Public Sub ApplyUserSettings(ByVal oSettings As VerificationUserSettings)
        ' The settings object is kept because InternalFloatDocument reads and writes its geometry.
        m_oSettings = oSettings
        ViewerHighlightColorNotVerified = oSettings.NotVerifiedViewerColorAsUINT32
        ViewerHighlightColorVerified = oSettings.VerifiedViewerColorAsUINT32

        TextColorVerified = oSettings.VerifiedTextColor
        m_TextColorNotVerified = oSettings.NotVerifiedTextColor

        DefaultLeftMouseAction = oSettings.DefaultLeftMouseAction

        m_DocViewer.ZoomMode = oSettings.ViewerZoomMode

        ' A stored width of -1 means no saved window geometry. In that case only the menus and
        ' listeners are updated, and no window is floated.
        If oSettings.ViewerWidth = -1 Then
            InternalUpdateDockingMenus(Not m_oSettings.ViewerDocked)
            RaiseEvent ViewerDockingChanged()
            Exit Sub
        End If

        ' The window is created or re-floated hidden only when the settings say undocked while the
        ' viewer is still docked or was never floated. Its position and size then come from the
        ' settings.
        If oSettings.ViewerDocked = False And (IsViewerDocked Or m_oDocumentWindow Is Nothing) Then 'this is the case when we call function from control and not from formSettings
            InternalFloatDocument(True)
            m_oDocumentWindow.Left = oSettings.ViewerLeft
            m_oDocumentWindow.Top = oSettings.ViewerTop
            m_oDocumentWindow.Width = oSettings.ViewerWidth
            m_oDocumentWindow.Height = oSettings.ViewerHeight
        Else
            RaiseEvent ViewerDockingChanged()
        End If

        InternalUpdateDockingMenus(Not oSettings.ViewerDocked)

    End Sub

    Public Sub UpdateUserSettings(ByVal oSettings As VerificationUserSettings)
        ' Geometry is copied only from an existing floating window. Without one, the settings are
        ' marked as docked.
        If m_oDocumentWindow IsNot Nothing Then
            oSettings.ViewerLeft = m_oDocumentWindow.Left
            oSettings.ViewerTop = m_oDocumentWindow.Top
            oSettings.ViewerWidth = m_oDocumentWindow.Width
            oSettings.ViewerHeight = m_oDocumentWindow.Height
        Else
            oSettings.ViewerDocked = True
        End If
        ' get viewer zoom mode from viewer
        If m_DocViewer IsNot Nothing Then
            oSettings.ViewerZoomMode = m_DocViewer.ZoomMode
            oSettings.ViewerZoomValue = m_DocViewer.Zoom
        End If
    End Sub

	Public Sub SaveDocking(ByVal Filename As String)
		' Writes the current dock layout to the file so LoadDocking can restore it.
		UltraDockManager1.SaveAsXML(Filename)
	End Sub

	Public Sub LoadDocking(ByVal Filename As String)
		' A missing file leaves the layout unchanged. After a load, the viewer is shown again and
		' CheckTheViewer resyncs with the restored windows.
		If System.IO.File.Exists(Filename) Then
			UltraDockManager1.LoadFromXML(Filename)
            'after loading the XML, we need to re-read the currently open windows
            m_DocViewer.Visible = True
			CheckTheViewer()
		End If
	End Sub

	Public Sub ResetDocking()
		' DoEvents lets the window close finish before the viewer is docked to the right. The
		' window, if still referenced, then gets a fixed position of 400,100.
		DockDocument() ' it means we move our document to pane
        Application.DoEvents()
		DockViewerRight()
		If Not m_oDocumentWindow Is Nothing Then
			m_oDocumentWindow.Left = 400
			m_oDocumentWindow.Top = 100
		End If
	End Sub

    Public Sub VerifyDocument(ByVal oClass As CscClass, ByVal oXDoc As CscXDocument)
        ' Any non-empty registry value turns automatic focus off. Listeners are told the new value
        ' in both cases.
        SPECIAL_ISR = RegistryAccessor.Instance.GetValue(eRegistryRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\Galtarix\Transformation\4.0", "ISRVERIFICATION", "")
        If Len(SPECIAL_ISR) > 0 Then
            m_bAutomaticFocus = False
        Else
            m_bAutomaticFocus = True
        End If
        RaiseEvent AutomaticFocusChanged(m_bAutomaticFocus)

        Dim bStayOnField As Boolean = False

        ' The license is checked once per control. On failure a message is shown and the method
        ' returns before the current document is touched.
        If m_bLicenseChecked = False Then
            Dim oLicense As New Galtarix.Cascade.Project.CscProjectLicensing()
            If Not (oLicense.Validation) Then
                MsgBox(My.Resources.ctlVerification_lng.Validation_is_not_licensed_, MsgBoxStyle.Exclamation, Main.m_sMsgBoxTitle)
                Return
            Else
                m_bLicenseChecked = True
            End If
        End If

        ' Images of the previous document are unloaded, and its reference dropped, before the
        ' forced collection so that memory can be reclaimed.
        If Not m_oXDoc Is Nothing Then
            m_oXDoc.CDoc.UnloadImages()
            m_oXDoc = Nothing
            GC.Collect()
        End If
        m_oXDoc = oXDoc

        If Not oXDoc.ParentFolder Is Nothing Then
            ' The document info is found by the document's index inside its parent folder.
            m_oXDocInfo = oXDoc.ParentFolder.DocInfos.ItemByIndex(m_oXDoc.IndexInFolder)
        Else
            m_oXDocInfo = Nothing
        End If

        m_oClass = oClass
        Dim ChangeClass As Boolean = False

        If Not m_oClass Is Nothing Then
            ' The form counts as changed when the class ID differs from that of the form last
            ' shown. In remote script mode the form is created before it is activated.
            ChangeClass = (m_oClass.ClassID <> m_ClassIDOfForm) ' first time ClassID = -2
            m_ClassIDOfForm = m_oClass.ClassID
            If m_oProj.ScriptExecutionMode = CscScriptExecutionMode.eScriptExecutionAllRemote Then m_oClass.CreateVerificationForm()
            m_oVerificationForm = m_oClass.VerificationForm
            m_oClass.ActivateVerificationForm()
        Else
            ' Without a class, a change is reported only if a class form was shown before.
            ChangeClass = (m_ClassIDOfForm <> -2) ' first time ClassID = -2
            m_ClassIDOfForm = -2
            m_oVerificationForm = Nothing
        End If

        ' The folder panel needs foldering enabled and a class, since -2 marks "no class".
        m_bShowFolderPanel = (m_oProj.FolderingEnabled AndAlso m_ClassIDOfForm > -2)

        If Not oXDoc.ParentFolder Is Nothing Then ' look for control list in matching form in parent folder
            m_oXFolder = m_oXDoc.ParentFolder
            m_oXRootFolder = GetRootFolder(m_oXFolder)
            m_oFolderDef = m_oProj.FolderByLevel(m_oXFolder.Level)
            If Not m_bShowFolderPanel Then
                m_oFolderPanel = Nothing
                m_LastLevel = -2
            Else

                'multi level folder
                If Not (m_oFolderDef Is Nothing) Then
                    If m_oProj.ScriptExecutionMode = CscScriptExecutionMode.eScriptExecutionAllRemote Then m_oFolderDef.CreateFolderVerificationPanel()
                    m_oFolderPanel = m_oFolderDef.FolderVerificationPanel
                    m_oFolderDef.ActivateVerificationPanel()
                Else
                    ' If the folder's level has no definition, the level-0 definition supplies the
                    ' panel.
                    m_oFolderDef = m_oProj.FolderByLevel(0)
                    If m_oProj.ScriptExecutionMode = CscScriptExecutionMode.eScriptExecutionAllRemote Then m_oFolderDef.CreateFolderVerificationPanel()
                    m_oFolderPanel = m_oFolderDef.FolderVerificationPanel
                    m_oFolderDef.ActivateVerificationPanel()
                End If
            End If
        Else
            m_oXFolder = Nothing
            m_oXRootFolder = Nothing
            m_oFolderDef = Nothing
            m_oFolderPanel = Nothing
            m_bShowFolderPanel = False
        End If

        ' ChangeLevel compares the new folder level with the last one shown. For example, a last
        ' level of 1 and a new definition of level 0 give True, which also forces ChangeClass so
        ' the form and panel are rebuilt.
        Dim ChangeLevel As Boolean
        If m_oFolderPanel Is Nothing Then
            ChangeLevel = (m_LastLevel <> -2)
            m_LastLevel = -2
        Else
            If Not (m_oFolderDef Is Nothing) Then
                ChangeLevel = (m_oFolderDef.Level <> m_LastLevel)
            Else
                ChangeLevel = (m_LastLevel <> -2)
            End If
            If Not (m_oFolderDef Is Nothing) Then
                m_LastLevel = m_oFolderDef.Level
            Else
                m_LastLevel = -2
            End If
        End If

        If ChangeLevel Then
            ChangeClass = True
        End If
        ' Page, current control and verify attempts are per-document state and restart for each
        ' load.
        m_CurrentPage = 0
        m_CurrentControl = Nothing
        m_sTryToVerify = Nothing
        m_TriesToVerify = 0

        ' Insert is allowed only when the left mouse action is zoom.
        m_DocViewer.AllowInsert = ((m_DefaultLeftMouseAction = VerificationUserSettings.eLeftMouseAction.LeftMouseActionZoom))

        CheckXDocFields()
        ' An unclassified document gets an empty form and only the image with field status.
        If m_oClass Is Nothing Then ' no class is set
            lblNoForm.Visible = True
            lblNoForm.Text = My.Resources.ctlVerification_lng.Unclassified

            ClearForm(True)

            UpdateFieldStatus()
            DisplayXDoc()
            PanelFields.Invalidate()
            m_DocViewer.Enabled = True
        Else
            lblNoForm.Visible = False
            m_DocViewer.Enabled = True
            If Not m_oDocumentWindow Is Nothing Then
                m_oDocumentWindow.Enabled = True
            End If
            PanelError.Visible = True
            ' The fields panel fills what remains of the main panel. For example, 600 - 20 - 40 -
            ' 4 gives 536.
            PanelFields.Height = PanelMain.Height - lblFieldStatus.Height - PanelError.Height - 4
            ' The form is rebuilt only on a class or level change; otherwise the existing controls
            ' are refilled.
            If ChangeClass Then
                DisplayForm(ChangeLevel)
            End If
            If (Not m_bViewerWidthInitialized AndAlso Not m_oSettings Is Nothing AndAlso m_oSettings.ViewerWidth = -1) Then
                m_bViewerWidthInitialized = True
            End If
            DisplayXDoc()

            DisplayData()
            ' The modified flag is cleared after filling the data, so any change made by the
            ' loaded-event handlers below is detected.
            m_bDocModified = False

            FireDocumentLoaded()

            ' Folder-loaded fires only for a new level or a folder whose global index differs from
            ' the last one. -1 records that no folder was loaded.
            If Not m_oXFolder Is Nothing AndAlso (ChangeLevel Or m_IndexOfLastFolder <> m_oXFolder.GlobalIndex) Then FireFolderLoaded()
            If m_oXFolder Is Nothing Then
                m_IndexOfLastFolder = -1
            Else
                m_IndexOfLastFolder = m_oXFolder.GlobalIndex
            End If
            ' If event handlers modified the document, the modified state is kept rather than
            ' reset below.
            If m_bDocModified Then bStayOnField = True
            ' Pending messages are processed after a form rebuild, before the first field is
            ' focused.
            If ChangeClass Then Application.DoEvents()
            FocusFirstField(True, 0)
        End If
        If Not bStayOnField Then ' otherwise we have to keep the document status
            m_bDocModified = False
        End If
        If Not m_oXDoc Is Nothing Then
            ' The verified state at load time is kept for later comparison.
            m_bOriginalVerifiedState = m_oXDoc.Verified
        End If

        m_bCanPaint = True
    End Sub

    Public Sub Init(ByVal oProject As CscProject)
        ' Clear runs before the project is set, so nothing from an earlier project remains.
        Clear()
        m_oProj = oProject
        AnnotationProvider1.MessageBoxCaption = Main.m_sMsgBoxTitle
    End Sub

    Public Sub RemoveCurrentDocument()
        ClearData()
        m_oXDoc = Nothing
        m_oXFolder = Nothing
        m_oXRootFolder = Nothing
        m_bDocModified = False
        ' Both the embedded viewer and the floating window's viewer drop the document. The window
        ' is then disabled and hidden, not closed.
        Viewer.Document = Nothing

        If Not m_oDocumentWindow Is Nothing Then
            m_oDocumentWindow.Viewer.Document = Nothing
        End If
        m_DocViewer.Enabled = False
        If Not m_oDocumentWindow Is Nothing Then
            m_oDocumentWindow.Enabled = False
            m_oDocumentWindow.Hide()
        End If
    End Sub

    Public Sub FloatDocument()
        InternalFloatDocument(False)
    End Sub

    Private Sub InternalFloatDocument(ByVal bHideWindow As Boolean)
        Dim nDocWidth As Integer
        Dim nDocHeight As Integer
        Dim nDocLeft As Integer
        Dim nDocTop As Integer

        ' On first float the window takes its geometry from the settings. When no geometry was
        ' saved, it starts at 50,50 with the docked panel's size, and these values are written
        ' back. An existing window keeps its own geometry.
        If m_oDocumentWindow Is Nothing Then
            m_oDocumentWindow = New frmDocument

            If m_oSettings.ViewerWidth = -1 Then
                m_oSettings.ViewerTop = 50
                m_oSettings.ViewerLeft = 50
                m_oSettings.ViewerWidth = PanelViewer.Width
                m_oSettings.ViewerHeight = PanelViewer.Height
            End If
            nDocWidth = m_oSettings.ViewerWidth
            nDocHeight = m_oSettings.ViewerHeight
            nDocLeft = m_oSettings.ViewerLeft
            nDocTop = m_oSettings.ViewerTop
        Else
            nDocWidth = m_oDocumentWindow.Width
            nDocHeight = m_oDocumentWindow.Height
            nDocLeft = m_oDocumentWindow.Left
            nDocTop = m_oDocumentWindow.Top
        End If

        If Not ParentForm Is Nothing Then
            ' Owning the window ties it to the parent form.
            ParentForm.AddOwnedForm(m_oDocumentWindow)
        End If

        ' From here on, m_DocViewer is the floating window's viewer, so ZoomToPage and the other
        ' members address it.
        m_DocViewer = m_oDocumentWindow.Viewer
        m_DocViewer.ZoomStep = Viewer.ZoomStep

        m_DocViewer.Enabled = True
        m_DocViewer.Visible = True

        ' The docked pane is closed and annotations are redirected to the floating viewer.
        UltraDockManager1.PaneFromControl(PanelViewer).Close()
        AnnotationProvider1.Viewer = m_DocViewer

        'set to their previous value
        m_oDocumentWindow.Width = nDocWidth
        m_oDocumentWindow.Height = nDocHeight
        m_oDocumentWindow.Top = nDocTop
        m_oDocumentWindow.Left = nDocLeft

        ' Insert permission, document, zoom and scroll position are copied from the docked viewer
        ' so the image appears unchanged.
        m_oDocumentWindow.Viewer.AllowInsert = Viewer.AllowInsert

        m_oDocumentWindow.Viewer.Document = Viewer.Document
        m_oDocumentWindow.Viewer.Zoom = Viewer.Zoom
        m_oDocumentWindow.Viewer.ScrollTo(Viewer.ScrollOffsetX, Viewer.ScrollOffsetY)

        m_oDocumentWindow.Viewer.BackColor = SPLITTER_BACK_COLOR

        m_oDocumentWindow.Viewer.BorderStyle = Galtarix.Memphis.Viewer.MpsViewBorderStyle.MpsNone

        If bHideWindow Then
            m_oDocumentWindow.Hide()
        Else
            m_oDocumentWindow.Show()
            m_oDocumentWindow.BringToFront()
        End If

        ' The position is applied again after Show or Hide so the window ends at the stored
        ' location.
        m_oDocumentWindow.Left = nDocLeft
        m_oDocumentWindow.Top = nDocTop
        m_oSettings.ViewerDocked = False

        'load first annotation!
        If Not m_oXDoc Is Nothing Then
            ' Annotations are synced for the current page only.
            If m_CurrentPage >= 0 Then
                AnnotationProvider1.SyncXDocToViewer(m_oXDoc, m_CurrentPage, False)
            End If
        End If

        InternalUpdateDockingMenus(True)

        OnViewerDockingChanged()

    End Sub

    Public Sub DockDocument()
        ' Nothing happens if the viewer never floated. Otherwise the window is closed, the menus
        ' switch to the docked state and listeners are notified.
        If Not m_oDocumentWindow Is Nothing Then
            m_oDocumentWindow.Close()
            InternalUpdateDockingMenus(False)
            OnViewerDockingChanged()

        End If
    End Sub

   
End Class
