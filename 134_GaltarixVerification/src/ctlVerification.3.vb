Imports Galtarix.Cascade.XDoc
Imports Galtarix.Memphis.Viewer

#Region " Partial class ctlVerification "

Partial Public Class ctlVerification
    Inherits UserControl

#Region "Public interface"

#Region "Viewer handling"

    ' Toggles docking side between left and right and between top and bottom
    Public Sub ToggleDockLeftRight()
        ' Only a docked pane is moved. A floating pane keeps its state, but the docking event
        ' below is still raised.
        If UltraDockManager1.PaneFromControl(PanelViewer).IsVisible Then
            If CType(UltraDockManager1.PaneFromControl(PanelViewer), Infragistics.Win.UltraWinDock.DockablePaneBase).DockAreaPane.DockedLocation = Infragistics.Win.UltraWinDock.DockedLocation.DockedLeft Then
                CType(UltraDockManager1.PaneFromControl(PanelViewer), Infragistics.Win.UltraWinDock.DockablePaneBase).Dock(Infragistics.Win.UltraWinDock.DockedSide.Right)
            ElseIf CType(UltraDockManager1.PaneFromControl(PanelViewer), Infragistics.Win.UltraWinDock.DockablePaneBase).DockAreaPane.DockedLocation = Infragistics.Win.UltraWinDock.DockedLocation.DockedRight Then
                CType(UltraDockManager1.PaneFromControl(PanelViewer), Infragistics.Win.UltraWinDock.DockablePaneBase).Dock(Infragistics.Win.UltraWinDock.DockedSide.Left)
            ElseIf CType(UltraDockManager1.PaneFromControl(PanelViewer), Infragistics.Win.UltraWinDock.DockablePaneBase).DockAreaPane.DockedLocation = Infragistics.Win.UltraWinDock.DockedLocation.DockedTop Then
                CType(UltraDockManager1.PaneFromControl(PanelViewer), Infragistics.Win.UltraWinDock.DockablePaneBase).Dock(Infragistics.Win.UltraWinDock.DockedSide.Bottom)
            ElseIf CType(UltraDockManager1.PaneFromControl(PanelViewer), Infragistics.Win.UltraWinDock.DockablePaneBase).DockAreaPane.DockedLocation = Infragistics.Win.UltraWinDock.DockedLocation.DockedBottom Then
                CType(UltraDockManager1.PaneFromControl(PanelViewer), Infragistics.Win.UltraWinDock.DockablePaneBase).Dock(Infragistics.Win.UltraWinDock.DockedSide.Top)
            End If
        End If
        Me.OnViewerDockingChanged()
    End Sub

    ' Internal supporting method to check docking state of the verification viewer
    Private Function InternalCheckDockedLocation(ByVal eDockedSide As Infragistics.Win.UltraWinDock.DockedSide) As Boolean
        Dim eDockedLocation As Infragistics.Win.UltraWinDock.DockedLocation

        eDockedLocation = CType(UltraDockManager1.PaneFromControl(PanelViewer), Infragistics.Win.UltraWinDock.DockablePaneBase).DockAreaPane.DockedLocation

        ' A floating viewer never matches any side, even though its last docked location was read
        ' above.
        If Me.IsViewerDocked = True Then

            If (eDockedLocation = Infragistics.Win.UltraWinDock.DockedLocation.DockedBottom) AndAlso (eDockedSide = Infragistics.Win.UltraWinDock.DockedSide.Bottom) Then
                Return True
            End If
            If (eDockedLocation = Infragistics.Win.UltraWinDock.DockedLocation.DockedTop) AndAlso (eDockedSide = Infragistics.Win.UltraWinDock.DockedSide.Top) Then
                Return True
            End If
            If (eDockedLocation = Infragistics.Win.UltraWinDock.DockedLocation.DockedLeft) AndAlso (eDockedSide = Infragistics.Win.UltraWinDock.DockedSide.Left) Then
                Return True
            End If
            If (eDockedLocation = Infragistics.Win.UltraWinDock.DockedLocation.DockedRight) AndAlso (eDockedSide = Infragistics.Win.UltraWinDock.DockedSide.Right) Then
                Return True
            End If
        End If

        Return False
    End Function

    ' Internal supporting method to maintain docking menu
    Private Sub InternalUpdateDockingMenus(ByVal bFloating As Boolean)
        ' The Dock and Float menu items are always in opposite states. Only one of them is shown
        ' and enabled at a time.
        UltraToolbarsManager1.Tools("DockViewer").SharedProps.Enabled = bFloating
        UltraToolbarsManager1.Tools("DockViewer").SharedProps.Visible = bFloating

        UltraToolbarsManager1.Tools("FloatViewer").SharedProps.Enabled = Not bFloating
        UltraToolbarsManager1.Tools("FloatViewer").SharedProps.Visible = Not bFloating
    End Sub

    ' Internal supporting method to handle the different cases while docking
    Private Sub InternalDocViewer(ByVal eDockedSide As Infragistics.Win.UltraWinDock.DockedSide)
        Dim bHalfWidth As Boolean
        Dim bHalfHeight As Boolean

        ' Nothing is done while the control is hidden.
        If Not Me.Visible Then Exit Sub

        ' If the viewer is already docked at the requested side, nothing changes and no event is
        ' raised.
        If InternalCheckDockedLocation(eDockedSide) = True Then
            Exit Sub
        End If

        ' Closing the floating window can put the pane back at a docked side. If that side is the
        ' one asked for, the method stops here. It raises the event directly and leaves the
        ' docking menus as they are.
        If (m_oDocumentWindow IsNot Nothing) AndAlso (m_oDocumentWindow.Visible) Then
            m_oDocumentWindow.Close()
            If InternalCheckDockedLocation(eDockedSide) = True Then
                RaiseEvent ViewerDockingChanged()
                Exit Sub
            End If
        End If

        bHalfWidth = False
        bHalfHeight = False

        ' The current location is read before Dock. Moving between a vertical edge and a
        ' horizontal edge needs the other dimension of the dock area halved.
        Select Case CType(UltraDockManager1.PaneFromControl(Me.PanelViewer), Infragistics.Win.UltraWinDock.DockablePaneBase).DockAreaPane.DockedLocation
            Case Infragistics.Win.UltraWinDock.DockedLocation.DockedLeft, Infragistics.Win.UltraWinDock.DockedLocation.DockedRight
                If (eDockedSide = Infragistics.Win.UltraWinDock.DockedSide.Top) OrElse (eDockedSide = Infragistics.Win.UltraWinDock.DockedSide.Bottom) Then
                    bHalfHeight = True
                End If
            Case Infragistics.Win.UltraWinDock.DockedLocation.DockedTop, Infragistics.Win.UltraWinDock.DockedLocation.DockedBottom
                If (eDockedSide = Infragistics.Win.UltraWinDock.DockedSide.Left) OrElse (eDockedSide = Infragistics.Win.UltraWinDock.DockedSide.Right) Then
                    bHalfWidth = True
                End If
        End Select

        ' The halving below runs after Dock, so PanelViewer.Parent.Parent is evaluated at the new
        ' position.
        CType(UltraDockManager1.PaneFromControl(PanelViewer), Infragistics.Win.UltraWinDock.DockablePaneBase).Dock(eDockedSide)

        If bHalfWidth Then
            ' CInt rounds halves to even. A width of 801 becomes 400 and a width of 803 becomes
            ' 402.
            PanelViewer.Parent.Parent.Width = CInt(PanelViewer.Parent.Parent.Width / 2)
        End If

        If bHalfHeight Then
            PanelViewer.Parent.Parent.Height = CInt(PanelViewer.Parent.Parent.Height / 2)
        End If

        ' False leaves only FloatViewer available after docking.
        Me.InternalUpdateDockingMenus(False)

        Me.OnViewerDockingChanged()
    End Sub


    ' Dock verification viewer to the left
    Public Sub DockViewerLeft()
        InternalDocViewer(Infragistics.Win.UltraWinDock.DockedSide.Left)
    End Sub

    ' Dock verification viewer to the right
    Public Sub DockViewerRight()
        InternalDocViewer(Infragistics.Win.UltraWinDock.DockedSide.Right)
    End Sub

    ' Dock verification viewer to the top
    Public Sub DockViewerTop()
        InternalDocViewer(Infragistics.Win.UltraWinDock.DockedSide.Top)
    End Sub

    ' Dock verification viewer to the bottom
    Public Sub DockViewerBottom()
        InternalDocViewer(Infragistics.Win.UltraWinDock.DockedSide.Bottom)
    End Sub


    ' Sets the view page of the viewer to the given page
    Public Sub DisplayPage(ByVal PageIndex As Integer)
        ' Select XDoc page only if it differs from the current
        If m_CurrentPage = PageIndex Then Exit Sub

        ' The index is stored without a range check. Callers pass a value from 0 to PageCount - 1.
        m_CurrentPage = PageIndex

        DisplayXDoc()
    End Sub

    ' Sets the view page of the viewer to the given page
    Public Sub DisplayPage(ByVal PageIndex As Integer, ByVal bForceRefresh As Boolean)
        ' Select XDoc page only if it differs from the current
        If (bForceRefresh = False) AndAlso (m_CurrentPage = PageIndex) Then Exit Sub

        m_CurrentPage = PageIndex

        DisplayXDoc()
    End Sub


    ' Navigate to the first page
    Public Sub DisplayFirstPage()
        If m_oXDoc Is Nothing Then Exit Sub

        m_CurrentPage = 0

        DisplayXDoc()
    End Sub

    ' Navigate to the last page
    Public Sub DisplayLastPage()
        If m_oXDoc Is Nothing Then Exit Sub

        ' With no pages this sets the index to -1.
        m_CurrentPage = m_oXDoc.CDoc.Pages.Count - 1

        DisplayXDoc()
    End Sub


    ' Navigate to the next page; until there are no more pages
    Public Sub DisplayNextPage()
        If m_oXDoc Is Nothing Then Exit Sub

        ' At the last page the index stays the same. With 5 pages, index 4 stays 4, but the page
        ' is still redisplayed.
        If m_CurrentPage < m_oXDoc.CDoc.Pages.Count - 1 Then
            m_CurrentPage += 1
        End If

        DisplayXDoc()
    End Sub

    ' Navigate to the previous page; until there are no more pages
    Public Sub DisplayPreviousPage()
        If m_oXDoc Is Nothing Then Exit Sub

        ' At page 0 the index stays 0, and the page is still redisplayed.
        If m_CurrentPage > 0 Then
            m_CurrentPage -= 1
        End If

        DisplayXDoc()
    End Sub

    ''' <summary>
    ''' Zooms in on image in verification viewer
    ''' </summary><remarks></remarks>
    Public Sub ViewerZoomIn()
        m_DocViewer.ZoomIn()
    End Sub

    ''' <summary>
    ''' Zooms out on image in verification viewer
    ''' </summary><remarks></remarks>
    Public Sub ViewerZoomOut()
        m_DocViewer.ZoomOut()
    End Sub

    ''' <summary>
    ''' Sets zoom mode of verification viewer
    ''' </summary><remarks></remarks>
    Public Sub SetViewerZoomMode(ByVal ZoomMode As MpsZoomMode)
        m_DocViewer.ZoomMode = ZoomMode
    End Sub

    ' Highlight color of verified fields in the viewer. Use "RGB(B, G, R)" to create a value.
    ''' <summary>
    ''' Gets or sets the highlight color of verified fields.
    ''' </summary><value>A standard Windows Color value as an unsigned 32 bit integer value.</value><remarks></remarks>
    Public Property ViewerHighlightColorVerified() As UInteger
        Get
            Return m_ViewerHighlightColorVerified
        End Get
        Set(ByVal Value As UInteger)
            Dim uiOldColor As UInteger

            uiOldColor = m_ViewerHighlightColorVerified
            ' The field is stored before ApplyHighlightColor runs, so the property already returns
            ' the new color.
            m_ViewerHighlightColorVerified = Value

            ApplyHighlightColor(uiOldColor, Value)
        End Set
    End Property

    ' Highlight color of not verified fields in the viewer. Use "RGB(B, G, R)" to create a value.
    ''' <summary>
    ''' Gets or sets the highlight color of not verified fields.
    ''' </summary><value>A standard Windows Color value as an unsigned 32 bit integer value.</value><remarks></remarks>
    Public Property ViewerHighlightColorNotVerified() As UInteger
        Get
            Return m_ViewerHighlightColorNotVerified
        End Get
        Set(ByVal Value As UInteger)
            Dim uiOldColor As UInteger

            uiOldColor = m_ViewerHighlightColorNotVerified
            ' The field is stored before ApplyHighlightColor runs, so the property already returns
            ' the new color.
            m_ViewerHighlightColorNotVerified = Value

            ApplyHighlightColor(uiOldColor, Value)
        End Set
    End Property


    ''' <summary>
    ''' Sets the zoom of verification viewer.
    ''' </summary><remarks></remarks>
    Public Sub SetViewerZoom(ByVal NewValue As Double)
        m_DocViewer.Zoom = NewValue
    End Sub

    ''' <summary>
    ''' Gets the zoom of verification viewer.
    ''' </summary><remarks></remarks>
    Public Function GetViewerZoom() As Double
        Return m_DocViewer.Zoom
    End Function

    ''' <summary>
    ''' Sets the zoom step of verification viewer.
    ''' </summary><value></value><remarks></remarks>
    Public Sub SetViewerZoomStep(ByVal NewValue As Double)
        m_DocViewer.ZoomStep = NewValue
    End Sub

    ''' <summary>
    ''' Gets the zoom step of verification viewer.
    ''' </summary><remarks></remarks>
    Public Function GetViewerZoomStep() As Double
        Return m_DocViewer.ZoomStep
    End Function

#End Region

    ''' <summary>
    ''' The color of the field text if the field is not yet verified.
    ''' </summary><remarks></remarks>
    Public Property TextColorNotVerified() As Color
        Get
            Return m_TextColorNotVerified
        End Get
        Set(ByVal Value As Color)
            Dim OldValue As Color

            OldValue = m_TextColorNotVerified
            ' The field is stored before ApplyTextColor runs, so the property already returns the
            ' new color.
            m_TextColorNotVerified = Value

            ApplyTextColor(OldValue, m_TextColorNotVerified)
        End Set
    End Property

    ''' <summary>
    ''' The color of the field text if the field is already verified.
    ''' </summary><remarks></remarks>
    Public Property TextColorVerified() As Color
        Get
            Return m_TextColorVerified
        End Get
        Set(ByVal Value As Color)
            Dim OldValue As Color

            OldValue = m_TextColorVerified
            ' The field is stored before ApplyTextColor runs, so the property already returns the
            ' new color.
            m_TextColorVerified = Value

            ApplyTextColor(OldValue, m_TextColorVerified)
        End Set
    End Property


#Region "Image handling"

    ''' <summary>
    ''' Gets whether the XDoc has a color image
    ''' </summary><value></value><returns></returns><remarks></remarks>
    Public ReadOnly Property HasColorImage() As Boolean
        Get
            If m_oXDoc Is Nothing Then Return False

            ' This reads the page at m_CurrentPage, so the index must be valid for the loaded
            ' document.
            Return m_oXDoc.CDoc.Pages.ItemByIndex(m_CurrentPage).HasDisplayImage
        End Get
    End Property

    ''' <summary>
    ''' Sets or gets whether to show the color image or not
    ''' </summary><value></value><returns></returns><remarks></remarks>
    Public Property ShowColorImage() As Boolean
        Get
            Return m_bShowColorImage
        End Get
        Set(ByVal Value As Boolean)
            m_bShowColorImage = Value

            ' In the designer only the value is stored, and no page is drawn.
            If Not Me.DesignMode Then
                DisplayPage(m_CurrentPage, True)
            End If
        End Set
    End Property

#End Region

#Region "Double keying"

    ''' <summary>
    ''' Sets text for the initial info
    ''' </summary><param name="sValue"></param><remarks></remarks>
    Public Sub SetDoubleKeyingInitialInfo(ByVal sValue As String)
        m_sDoubleKeyingInitialInfo = sValue
    End Sub

    ''' <summary>
    ''' Sets text for the value info
    ''' </summary><param name="sValue"></param><remarks></remarks>
    Public Sub SetDoubleKeyingValueInfo(ByVal sValue As String)
        m_sDoubleKeyingValueInfo = sValue
    End Sub

    ''' <summary>
    ''' Sets text for the initial info in case of blind keying
    ''' </summary><param name="sValue"></param><remarks></remarks>
    Public Sub SetBlindDoubleKeyingInitialInfo(ByVal sValue As String)
        m_sBlindDoubleKeyingInitialInfo = sValue
    End Sub

    ''' <summary>
    ''' Sets text for the error message
    ''' </summary><param name="sValue"></param><remarks></remarks>
    Public Sub SetBlindDoubleKeyingInfoFirstTryInfo(ByVal sValue As String)
        m_sBlindDoubleKeyingInfoFirstTryInfo = sValue
    End Sub

    ''' <summary>
    ''' Sets text for the error message
    ''' </summary><param name="sValue"></param><remarks></remarks>
    Public Sub SetBlindDoubleKeyingInfoSeveralTriesInfo(ByVal sValue As String)
        m_sBlindDoubleKeyingInfoSeveralTriesInfo = sValue
    End Sub

#End Region

#Region "Confirmation"

    ''' <summary>
    ''' Sets text for the initial info in confirmation message box
    ''' </summary><param name="sValue"></param><remarks></remarks>
    Public Sub SetConfirmInitialInfo(ByVal sValue As String)
        m_sConfirmInitialInfo = sValue
    End Sub

    ''' <summary>
    ''' Sets text for the initial info in case of no changes in confirmation message box
    ''' </summary><param name="sValue"></param><remarks></remarks>
    Public Sub SetConfirmNoChangesInitialInfo(ByVal sValue As String)
        m_sConfirmNoChangesInitialInfo = sValue
    End Sub

#End Region

#Region "Other methods"

    ''' <summary>
    ''' Gets the PageIndex of the document
    ''' </summary><value></value><returns></returns><remarks></remarks>
    Public ReadOnly Property PageIndex() As Integer
        Get
            ' -1 means no document, which keeps it distinct from page 0.
            If m_oXDoc Is Nothing Then Return -1

            Return m_CurrentPage
        End Get
    End Property

    ''' <summary>
    ''' Gets the pagecount of the document
    ''' </summary><value></value><returns></returns><remarks></remarks>
    Public ReadOnly Property PageCount() As Integer
        Get
            If m_oXDoc Is Nothing Then Return 0

            Return m_oXDoc.CDoc.Pages.Count
        End Get
    End Property

    ''' <summary>
    ''' Gets the verified status of the XDoc.
    ''' </summary><returns></returns><remarks></remarks>
    Public Function IsVerified() As Boolean
        ' m_oXDoc is read with no Nothing check, so call this only with a document loaded.
        Return m_oXDoc.Verified
    End Function

    ''' <summary>
    ''' Saves the XDoc
    ''' </summary><remarks></remarks>
    Public Sub SaveXDoc()
        If m_oXDoc IsNot Nothing Then
            m_oXDoc.Save()
        End If
    End Sub

    ''' <summary>
    ''' Sets or gets data has been changed by the user.
    ''' </summary><value></value><returns></returns><remarks></remarks>
    Public Property Modified() As Boolean
        Get
            ' Once the verified state differs from the snapshot, the flag stays True. It does not
            ' go back if the state returns to the snapshot value. Only setting Modified to False
            ' clears it.
            If m_oXDoc IsNot Nothing AndAlso Not m_bOriginalVerifiedState = m_oXDoc.Verified Then
                m_bDocModified = True
            End If
            Return m_bDocModified
        End Get

        Set(ByVal Value As Boolean)
            m_bDocModified = Value

            ' Setting False takes the current Verified state as the new baseline. Setting True
            ' keeps the old snapshot.
            If m_oXDoc IsNot Nothing AndAlso Not Value Then
                m_bOriginalVerifiedState = m_oXDoc.Verified
            End If
        End Set
    End Property

#End Region

#Region "Field handling"

    ''' <summary>
    ''' Focuses the next field in the fieldhandler regardless of the fields status
    ''' </summary><remarks></remarks>
    Public Sub NextField()
        If m_oClass Is Nothing Then Exit Sub

        FocusNextField(True, Nothing, False)
    End Sub

    ''' <summary>
    ''' Focuses the previous field in the fieldhandler regardless of the fields status
    ''' </summary><remarks></remarks>
    Public Sub PreviousField()
        If m_oClass Is Nothing Then Exit Sub

        FocusNextField(False, Nothing, False)
    End Sub

    ''' <summary>
    ''' Focuses the next field which is not verified. If there are no more not verified fields, the next one will be focused
    ''' </summary><remarks></remarks>
    Public Sub NextNotVerifiedField()
        If m_oClass Is Nothing Then Exit Sub

        FocusNextNotVerifiedField(True, Nothing)
    End Sub

    ''' <summary>
    ''' Sets the focused field back to not verified
    ''' </summary><remarks></remarks>
    Public Sub SetToNotVerified()
        Dim oItem As Galtarix.Cascade.XDoc.ICscXDocVerificationItem

        ' Without a focused field, nothing changes.
        If m_CurrentControl Is Nothing Then Exit Sub

        oItem = GetVerItem(m_CurrentControl)
        oItem.Verified = False

        ' The message is refreshed after the verified state changes, so it reflects the new state.
        UpdateErrorMessage(oItem)
    End Sub

    ''' <summary>
    ''' Focuses the next field in the fieldhandler regardless of the fields status. If KeyboardInput of a textbox is on, the cursor will be set to the beginning of the text
    ''' </summary><remarks></remarks>
    Public Sub NextFieldWithTab()
        If m_oClass Is Nothing Then Exit Sub

        FocusNextFieldWithTab(True)
    End Sub

    ''' <summary>
    ''' Focuses the previous field in the fieldhandler regardless of the fields status. If KeyboardInput of a textbox is on, the cursor will be set to the beginning of the text
    ''' </summary><remarks></remarks>
    Public Sub PreviousFieldWithTab()
        If m_oClass Is Nothing Then Exit Sub

        FocusNextFieldWithTab(False)
    End Sub

#End Region

    ''' <summary>
    ''' Kills the floating Panels for all windows
    ''' </summary><remarks></remarks>
    Public Sub KillFloatingWindows()
        If m_oDocumentWindow IsNot Nothing Then
            ' The flag is set before Close so it is already True while the window closes. It is
            ' not reset afterwards.
            m_bDocumentWindowAllowClose = True
            m_oDocumentWindow.Close()
        End If
    End Sub

    ''' <summary>
    ''' Gets the docking side of the verification viewer
    ''' </summary><value></value><returns></returns><remarks></remarks>
    Public ReadOnly Property ViewerDocking() As DockingType
        Get
            ' There is no Case Else. Any other location returns the default DockingType value.
            Select Case UltraDockManager1.PaneFromControl(Me.PanelViewer).DockAreaPane.DockedLocation
                Case Infragistics.Win.UltraWinDock.DockedLocation.DockedBottom
                    Return DockingType.DockBottom
                Case Infragistics.Win.UltraWinDock.DockedLocation.DockedLeft
                    Return DockingType.DockLeft
                Case Infragistics.Win.UltraWinDock.DockedLocation.DockedRight
                    Return DockingType.DockRight
                Case Infragistics.Win.UltraWinDock.DockedLocation.DockedTop
                    Return DockingType.DockTop
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets whether the verification viewer is docked or not
    ''' </summary><value></value><returns></returns><remarks></remarks>
    Public ReadOnly Property IsViewerDocked() As Boolean
        Get
            ' The viewer counts as docked while its pane is visible in the dock manager.
            Return UltraDockManager1.PaneFromControl(Me.PanelViewer).IsVisible
        End Get
    End Property

    ''' <summary>
    ''' Gets whether the focused field has the focus in the viewer and is verified
    ''' </summary><value></value><returns></returns><remarks></remarks>
    Public ReadOnly Property IsInViewer() As Boolean
        Get
            Return m_bInViewer
        End Get
    End Property

#Region "Annotation handling"



    ''' <summary>
    ''' Enables initiating of new annotation
    ''' </summary><remarks></remarks>
    Public Sub EnableAnnotationInsertion()
        AnnotationProvider1.InsertOneAnnotationByUserClick()
    End Sub


    ''' <summary>
    ''' Disables initiating of new annotation
    ''' </summary><remarks></remarks>
    Public Sub DisableAnnotationInsertion()
        AnnotationProvider1.StopInserting()
    End Sub


    ''' <summary>
    ''' Show or hide all annotations
    ''' </summary>
    ''' <param name="bShow">True = show all annotations.
    ''' False = hide all annotations.</param>
    Public Sub AnnotationViewState(ByVal bShow As Boolean)
        If bShow = True Then
            AnnotationProvider1.ShowAll()
        Else
            AnnotationProvider1.HideAll()
        End If
    End Sub


    ' Handler of AnnotationAdded event fired by the annotation provider
    Private Sub annotationProvider1_AnnotationAdded(ByVal sender As System.Object, ByVal e As Galtarix.Annotations.Events.AnnotationEventArgs) Handles AnnotationProvider1.AnnotationAdded
        ' The XDoc is synced before any listener is notified, so handlers see the saved annotation
        ' data.
        Me.SyncSelectedXdoc()

        ' For backward compatibility raise the old event after an annotation has been added
        RaiseEvent AfterAnnotationAdded(sender, New System.EventArgs())

        Me.FireApplicationAnnotationCreated(e.AnnIndex)
    End Sub

    ' Handler of AnnotationClosed event fired by the annotation provider
    Private Sub annotationProvider1_AnnotationClosed(ByVal sender As Object, ByVal e As Galtarix.Annotations.Events.AnnotationEventArgs) Handles AnnotationProvider1.AnnotationClosed
        Me.SyncSelectedXdoc()

    End Sub


    Private Sub SyncSelectedXdoc()
        ' Modified is set to True before syncing. Setting True leaves the verified-state snapshot
        ' untouched. And evaluates both conditions.
        If Not (m_oXDoc Is Nothing) And m_CurrentPage >= 0 Then

            ' Mark the document as modified.
            Me.Modified = True

            Me.AnnotationProvider1.SyncViewerToXDoc(False)

        End If
    End Sub

    ' Handler of AnnotationSaved event fired by the annotation provider
    Private Sub annotationProvider1_AnnotationSaved(ByVal sender As System.Object, ByVal e As Galtarix.Annotations.Events.AnnotationEventArgs) Handles AnnotationProvider1.AnnotationSaved

        Me.SyncSelectedXdoc()

        ' On save, the old event is raised only while an insertion is in progress.
        If AnnotationProvider1.IsInserting Then
            ' For backward compatibility raise the old event after an annotation has been added
            RaiseEvent AfterAnnotationAdded(sender, New System.EventArgs())
        End If

        Me.FireApplicationAnnotationSaved(e.AnnIndex)
    End Sub

    ' Handler of AnnotationDeleted event fired by the annotation provider
    Private Sub annotationProvider1_AnnotationDeleted(ByVal sender As System.Object, ByVal e As Galtarix.Annotations.Events.AnnotationEventArgs) Handles AnnotationProvider1.AnnotationDeleted
        Me.SyncSelectedXdoc()

    End Sub

    ' Handler of AnnotationMoved event fired by the annotation provider
    Private Sub annotationProvider1_AnnotationMoved(ByVal sender As System.Object, ByVal e As Galtarix.Annotations.Events.AnnotationEventArgs) Handles AnnotationProvider1.AnnotationMoved
        Me.SyncSelectedXdoc()

    End Sub


#End Region


#End Region

#Region "Internal supporting methods"

    ' Internal recursive supporting method to verify folders.
    Private Sub InternalVerifyFolderRecursive(ByVal oFolderDef As Galtarix.Cascade.Project.CscFolderDef, ByVal oXFolder As CscXFolder)
        Dim bVerified As Boolean

        ' A Nothing definition ends the recursion, including when the root's parent is reached.
        If oFolderDef Is Nothing Then
            Exit Sub
        End If

        ' Verify runs for this level in every case. The walk climbs to the parent folder only if
        ' this folder is verified now or already was. It stops at the root or at the first folder
        ' that stays unverified. Or evaluates both operands.
        bVerified = oFolderDef.Verify(oXFolder)

        If (bVerified Or oXFolder.Verified) Then
            If (oFolderDef.ParentFolder IsNot Nothing) Then
                InternalVerifyFolderRecursive(oFolderDef.ParentFolder, oXFolder.ParentFolder)
            End If
        End If
    End Sub


    ' Returns whether there are fields on the page or not
    Private Function HaveFieldsOnPage(ByVal PageIndex As Integer) As Boolean
        Dim oField As CscXDocField
        Dim i As Integer
        Dim j As Integer

        ' Single-value fields match on PageIndex and table fields match on a row's StartPage.
        ' Other field types never count.
        For i = 0 To m_oXDoc.Fields.Count - 1
            oField = m_oXDoc.Fields.ItemByIndex(i)

            If oField.FieldType = CscExtractionFieldType.cscFieldSingleValue Then
                If oField.PageIndex = PageIndex Then
                    Return True
                End If
            ElseIf oField.FieldType = CscExtractionFieldType.cscFieldTable Then
                For j = oField.Table.Rows.Count - 1 To 0 Step -1
                    If oField.Table.Rows.ItemByIndex(j).StartPage = PageIndex Then
                        Return True
                    End If
                Next j
            End If
        Next i

        Return False
    End Function

    ' Removes all fields of the actual page of the actual XDoc 
    Private Sub ClearFieldsOnPage(ByVal PageIndex As Integer)
        Dim oField As CscXDocField
        Dim i As Integer
        Dim j As Integer

        For i = 0 To m_oXDoc.Fields.Count - 1
            oField = m_oXDoc.Fields.ItemByIndex(i)

            If oField.FieldType = CscExtractionFieldType.cscFieldSingleValue Then
                If oField.PageIndex = PageIndex Then
                    ' Text, position and confidence are reset, but the Verified state of the field
                    ' is left as it is.
                    oField.Text = ""
                    oField.Left = 0
                    oField.Top = 0
                    oField.Width = 0
                    oField.Height = 0
                    ' A page index of -1 together with the zero rectangle detaches the field from
                    ' every page, so HaveFieldsOnPage no longer finds it.
                    oField.PageIndex = -1
                    oField.ExtractionConfident = False
                End If
            ElseIf oField.FieldType = CscExtractionFieldType.cscFieldTable Then
                ' Rows are walked from the last index down because Remove(j) shifts later rows
                ' forward. With rows 0 to 3 and rows 1 and 2 on the page, row 2 is removed and
                ' then row 1. Walking forward would skip the row that moves into the freed index.
                For j = oField.Table.Rows.Count - 1 To 0 Step -1
                    If oField.Table.Rows.ItemByIndex(j).StartPage = PageIndex Then
                        oField.Table.Rows.Remove(j)
                    End If
                Next j
            End If
        Next i

        ' The textboxes are refreshed so the cleared values appear at once.
        DisplayData()
    End Sub

    ' Returns the verification item of the current control
    Private Function GetCurrentField() As Galtarix.Cascade.XDoc.ICscXDocVerificationItem
        If m_CurrentControl Is Nothing Then Return Nothing

        Return GetVerItem(m_CurrentControl)
    End Function


    ' Displays the informations of all fields in the XDoc and if necessary folders in the XFolder to the textboxes
    Private Sub DisplayData()
        Dim bFieldDisplayed As Boolean
        Dim i As Integer
        Dim j As Integer
        Dim oXDocField As CscXDocField
        Dim oXDocVerItem As ICscXDocVerificationItem
        Dim oTextbox As VerificationTextBox

        ' If docClass is nothing ==> document complete verified!
        If m_oClass Is Nothing Then Exit Sub

        ' Suspend layout to prevent multiple rearrangement due to the following screen updates.
        Me.GaltarixSuspendLayout()

        ' When automatic changes are enabled, never set the document modified flag.
        m_bAutomaticChanges = True


        ' Display the single values.
        For i = 0 To m_oXDoc.Fields.Count - 1
            oXDocField = m_oXDoc.Fields.ItemByIndex(i)
            oXDocVerItem = oXDocField

            ' Table fields are skipped here. Only single-value fields get textboxes in this loop.
            If Not oXDocField.FieldType = CscExtractionFieldType.cscFieldTable Then
                bFieldDisplayed = False

                oTextbox = Me.GetTextBox(oXDocVerItem, -1)
                If oTextbox IsNot Nothing Then
                    Me.InitialUpdateTextBoxText(oTextbox, oXDocVerItem)
                    Me.UpdateTextBoxState(oTextbox, oXDocVerItem)

                    ' A read-only textbox marks the document as modified.
                    If oTextbox.ReadOnly Then
                        m_bDocModified = True
                    End If

                    bFieldDisplayed = True
                End If

                ' A field with no textbox on the form also marks the document as modified.
                If Not bFieldDisplayed Then
                    m_bEvalFieldChange = False
                    m_bDocModified = True
                    m_bEvalFieldChange = True
                End If
            End If
        Next i


        ' Display folder information if available
        If (m_bShowFolderPanel) Then

            ' m_oXFolder is read only when the folder panel is shown.
            For j = 0 To m_oXFolder.Fields.Count - 1
                oXDocVerItem = m_oXFolder.Fields.ItemByIndex(j)

                bFieldDisplayed = False

                oTextbox = Me.GetTextBox(oXDocVerItem, -1)
                If oTextbox IsNot Nothing Then
                    Me.InitialUpdateTextBoxText(oTextbox, oXDocVerItem)
                    Me.UpdateTextBoxState(oTextbox, oXDocVerItem)

                    If oTextbox.ReadOnly Then
                        m_bDocModified = True
                    End If

                    bFieldDisplayed = True
                End If

                If Not bFieldDisplayed Then
                    m_bEvalFieldChange = False
                    m_bDocModified = True
                    m_bEvalFieldChange = True
                End If
            Next j

        End If


        ' The status is counted while the automatic-changes flag is still set.
        UpdateFieldStatus()

        ' restore the original value of the AutomaticChanges flag.
        m_bAutomaticChanges = False

        ' Continue with normal layout behavior by resuming layout.
        Me.GaltarixResumeLayout()

    End Sub

    ' Clears the text of all the textboxes
    Private Sub ClearData()
        Dim oControl As Control = Nothing
        Dim oTextbox As VerificationTextBox
        Dim oPanel As Panel

        ' Textbox edits below are marked as automatic. Both exits reset the flag.
        m_bAutomaticChanges = True

        For Each oPanel In m_Panels
            If oPanel.Controls.Count > 0 Then
                oControl = oPanel.Controls.Item(0)
            End If

            ' After a panel's walk, oControl is Nothing, so any panel without controls ends the
            ' whole method. Panels after it are not cleared. The automatic flag is reset before
            ' leaving.
            If oControl Is Nothing Then
                m_bAutomaticChanges = False
                Exit Sub
            End If

            Do
                If IsVerificationTextbox(oControl) Then
                    oTextbox = CType(oControl, VerificationTextBox)
                    oTextbox.Text = ""
                End If

                ' Me.GetNextControl follows the tab order of the whole control, so the walk runs
                ' on past this panel's own controls until no next control exists.
                oControl = Me.GetNextControl(oControl, True)
                If oControl Is Nothing Then Exit Do
            Loop
        Next

        m_bAutomaticChanges = False
    End Sub


    ' Updates lblFieldStatus to display verified/not verified fields
    Private Sub UpdateFieldStatus()
        Dim iNotVerifiedCount As Integer
        Dim iVerifiedCount As Integer
        Dim sText As String

        Call CountFields(iVerifiedCount, iNotVerifiedCount)

        ' Four resource strings cover every singular and plural combination. For example, 1
        ' verified and 3 not verified uses InfoVerifiedFieldNotVerifiedFields, and 0 counts as
        ' plural.
        If (iVerifiedCount = 1) And (iNotVerifiedCount = 1) Then
            sText = String.Format(My.Resources.ctlVerification_lng.InfoVerifiedFieldNotVerifiedField, iVerifiedCount, iNotVerifiedCount)
        ElseIf iVerifiedCount = 1 Then
            sText = String.Format(My.Resources.ctlVerification_lng.InfoVerifiedFieldNotVerifiedFields, iVerifiedCount, iNotVerifiedCount)
        ElseIf iNotVerifiedCount = 1 Then
            sText = String.Format(My.Resources.ctlVerification_lng.InfoVerifiedFieldsNotVerifiedField, iVerifiedCount, iNotVerifiedCount)
        Else
            sText = String.Format(My.Resources.ctlVerification_lng.InfoVerifiedFieldsNotVerifiedFields, iVerifiedCount, iNotVerifiedCount)
        End If

        Me.lblFieldStatus.Text = sText
        ' Refresh paints the label immediately instead of waiting for the next paint message.
        Me.lblFieldStatus.Refresh()
    End Sub


    ' Counts the fields of the XDoc and XFolder. The Verified and not verified counts are returned.
    Private Sub CountFields(ByRef VerifiedCount As Integer, ByRef NotVerifiedCount As Integer)
        Dim i As Integer

        VerifiedCount = 0
        NotVerifiedCount = 0

        For i = 0 To m_oXDoc.Fields.Count - 1
            ' Only fields that are both visible and writable are counted, so hidden or read-only
            ' fields appear in neither total.
            If IsFieldVisible(m_oXDoc.Fields.ItemByIndex(i)) And IsFieldWritable(m_oXDoc.Fields.ItemByIndex(i)) Then
                If m_oXDoc.Fields.ItemByIndex(i).Verified = True Then
                    VerifiedCount += 1
                Else
                    NotVerifiedCount += 1
                End If
            End If
        Next i

        ' Folder fields are added to the same totals only when the folder panel is shown.
        If (m_bShowFolderPanel) Then
            For i = 0 To m_oXFolder.Fields.Count - 1
                If IsFieldVisible(m_oXFolder.Fields.ItemByIndex(i)) And IsFieldWritable(m_oXFolder.Fields.ItemByIndex(i)) Then
                    If m_oXFolder.Fields.ItemByIndex(i).Verified = True Then
                        VerifiedCount += 1
                    Else
                        NotVerifiedCount += 1
                    End If
                End If
            Next

        End If
    End Sub

#End Region

    Public Function IsFieldVerItem(ByVal c As Control) As Boolean
        Return Galtarix.Verification.modGeneral.IsVerificationTextbox(c)
    End Function

End Class

#End Region
