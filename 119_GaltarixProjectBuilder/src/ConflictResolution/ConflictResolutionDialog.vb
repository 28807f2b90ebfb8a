' Shows two documents side by side whose training for the same field conflicts, and lets the user
' step through a list of field conflicts and resolve each one by redrawing the field, clearing it,
' or deleting a document. Each navigation step goes through DisplayCurrentConflict, which picks
' the pages holding the field and calls UpdateView to reload page images, rebuild field and word
' zones, and refresh the navigation tools, counters and completion prompt. Each resolution that
' goes ahead raises Retrain, so the owner can retrain and update conflict states in the shared
' list; afterwards the view is rebuilt or the next unresolved conflict is shown. Init must run
' before the form is shown, because the Shown handler displays the conflict Init selected. The
' _editing flag makes the viewers' zoom, scroll and zone handlers ignore events caused by the
' dialog's own changes.
Imports System.IO
Imports Infragistics.Win.UltraWinToolbars
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.ProjectExtension
Imports Galtarix.Transformation.Interfaces
Imports Galtarix.Cascade.Stat
Imports Galtarix.Transformation.Shared.Registry
Imports Galtarix.Transformation.Shared
Imports Galtarix.OEM
Imports Galtarix.Memphis.Viewer
Imports Galtarix.Memphis.Extensions

Namespace ConflictResolution
Public Class ConflictResolutionDialog

#Region " Members "

    ''' <summary>
    ''' Passed to modMain.ShowHelp from both the F1 key and the Help toolbar tool.
    ''' </summary>
    Private Const HELP_CONTEXT_ID As Integer = 80
    ''' <summary>
    ''' Registry subkey under RegRoot that holds the saved window placement and the don't-ask-again
    ''' answers used by MsgBoxDontAskAgain.
    ''' </summary>
    Private Const REG_SECTION As String = "DlgConflictResolution"

    ''' <summary>
    ''' Margin added on each side of a field's box when its zone is drawn. A field at Left 100, Top
    ''' 200, 50 by 20 gets a zone at 90, 190, 70 by 40, and OnZoneAdded applies the same margin when
    ''' it moves a zone.
    ''' </summary>
    Private Const FIELD_PADDING As Integer = 10
    ''' <summary>
    ''' Background for field zones and the reset colour for highlighted word zones. It has the same
    ''' RGB components as the background CreateWordZones gives word zones, so resetting a highlight
    ''' restores a word zone's original look.
    ''' </summary>
    Private ReadOnly COLOR_TRANSPARENT As UInteger = RGB(255, 255, 255)
    ''' <summary>
    ''' Border colours for three cases: a shown field that is not the conflicting one, the
    ''' conflicting field while its conflict is unresolved, and the conflicting field once it is
    ''' resolved.
    ''' </summary>
    Private ReadOnly COLOR_FIELD_CONFLICT As UInteger = RGB(255, 255, 0)
    Private ReadOnly COLOR_FIELD_CURRENT_CONFLICT As UInteger = RGB(255, 0, 0)
    Private ReadOnly COLOR_FIELD_CURRENT_CONFLICT_RESOLVED As UInteger = RGB(0, 255, 255)
    ''' <summary>
    ''' Background painted on word zones that fall inside the rectangle being dragged; see
    ''' DisplayTooltip.
    ''' </summary>
    Private ReadOnly COLOR_TEXT As UInteger = RGB(250, 125, 25)

    ''' <summary>
    ''' Set at the end of Load. Until then, panel resizes only lay out the viewers and skip
    ''' OnBestFit, which reads the current conflict's documents.
    ''' </summary>
    Private _initialized As Boolean = False
    ''' <summary>
    ''' Reentrancy guard. It is True while the dialog itself changes zoom, scroll or zones, so the
    ''' viewer handlers ignore the events those changes raise instead of mirroring them back or
    ''' treating them as user edits.
    ''' </summary>
    Private _editing As Boolean = False

    ''' <summary>
    ''' Placement restored from the registry in Load, moved to stay on the desktop, then applied to
    ''' the form.
    ''' </summary>
    Private _width As Integer
    Private _height As Integer
    Private _left As Integer
    Private _top As Integer
    Private _windowState As Integer

    ''' <summary>
    ''' Zero-based page shown in each viewer. FindPagesForCurrentConflict and the page buttons set
    ''' it; UpdateView, zone creation, tooltips and repositioning read it.
    ''' </summary>
    Private _leftPageIndex As Integer = 0
    Private _rightPageIndex As Integer = 0
    ''' <summary>
    ''' Mouse-down and mouse-up points per viewer, in viewer client coordinates. The down point
    ''' feeds the drag preview in DisplayTooltip, and both points define the rectangle that
    ''' OnZoneAdded turns into field words when the viewer reports a new zone.
    ''' </summary>
    Private _isMouseDownLeft As Boolean = False
    Private _isMouseDownRight As Boolean = False
    Private _mouseDownLeftX As Integer
    Private _mouseDownLeftY As Integer
    Private _mouseDownRightX As Integer
    Private _mouseDownRightY As Integer
    Private _mouseUpLeftX As Integer
    Private _mouseUpLeftY As Integer
    Private _mouseUpRightX As Integer
    Private _mouseUpRightY As Integer
    ''' <summary>
    ''' Indices of the word zones painted with COLOR_TEXT during a drag, kept so they can be reset.
    ''' UpdateView empties them because it may rebuild the zones they point to.
    ''' </summary>
    Private _leftHighlights As List(Of Integer)
    Private _rightHighlights As List(Of Integer)
    ''' <summary>
    ''' Shared with the owner. Retrain handlers receive it ByRef and may change conflict states or
    ''' replace the list; navigation and statistics reread it afterwards.
    ''' </summary>
    Private _fieldConflicts As IList(Of FieldConflict)
    ''' <summary>
    ''' This index and _currentFieldConflict are kept together by Init and DisplayCurrentConflict.
    ''' Navigation searches by the object, while CreateZone, OnZoneAdded, the counter and the
    ''' toolbar state use the index.
    ''' </summary>
    Private _currentFieldConflictIndex As Integer = -1
    Private _currentFieldConflict As FieldConflict
    Private _cscClass As CscClass
    Private _cscProject As CscProject
    ''' <summary>
    ''' _closeDialogAsked stops the completion prompt in UpdateView from repeating while no conflict
    ''' is unresolved. The next flag limits the inconsistent-training warning to once per dialog
    ''' instance.
    ''' </summary>
    Private _closeDialogAsked As Boolean = False
    Private _inconsistendConflictsMsgBoxShown As Boolean = False
#End Region

#Region " EventHandler "

    ''' <summary>
    ''' The dialog only releases PDF images and raises this event; removing the document is left to
    ''' the handlers.
    ''' </summary>
    Public Event DocumentDeleted(ByVal document As IDocument)
    ''' <summary>
    ''' Raised after each resolution. fieldConflicts is passed ByRef, so a handler may replace the
    ''' dialog's list, and conflict states read after the call reflect whatever the handler set.
    ''' </summary>
    Public Event Retrain(ByVal cscClass As CscClass, ByVal currentFieldConflict As FieldConflict, ByRef fieldConflicts As IList(Of FieldConflict), ByVal resolutionAction As ConflictResolutionAction)
    ''' <summary>
    ''' previousVirtualClassIndex is -1 when Init selects the first conflict. Otherwise both indices
    ''' come from the conflicts being left and entered.
    ''' </summary>
    Public Event SwitchVirtualClass(ByVal fieldConflicts As IList(Of FieldConflict), ByVal previousVirtualClassIndex As Integer, ByVal nextVirtualClassIndex As Integer)
    ''' <summary>
    ''' Lets the owner show an informational box that the user can suppress; messageBoxId identifies
    ''' which box it is.
    ''' </summary>
    Public Event ShowDontAskAgainMessageBox(ByVal messageBoxId As String, ByVal buttons As MessageBoxButtons, ByVal message As String, ByVal messageBoxIcon As MessageBoxIcon)

#End Region

    Private Sub RaiseShowDontAskAgainMessageBox(messageBoxId As String, buttons As MessageBoxButtons, message As String, messageBoxIcon As MessageBoxIcon)
        RaiseEvent ShowDontAskAgainMessageBox(messageBoxId, buttons, message, messageBoxIcon)
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Close()
    End Sub

#Region " Forms Related Events "

    ''' <summary>
    ''' Saves position, size and window state under REG_SECTION. Load reads the same value names
    ''' back.
    ''' </summary>
    Private Sub dlgConflictResolution_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        RegistryAccessor.Instance.SetValue(RegRoot & "\\" & REG_SECTION, "Left", Left)
        RegistryAccessor.Instance.SetValue(RegRoot & "\\" & REG_SECTION, "Top", Top)
        RegistryAccessor.Instance.SetValue(RegRoot & "\\" & REG_SECTION, "Width", Size.Width)
        RegistryAccessor.Instance.SetValue(RegRoot & "\\" & REG_SECTION, "Height", Size.Height)
        RegistryAccessor.Instance.SetValue(RegRoot & "\\" & REG_SECTION, "Startup", WindowState)
    End Sub

    ''' <summary>
    ''' Restores the saved placement, pulls it back onto the combined desktop, sets the toolbar
    ''' defaults and localizes the texts.
    ''' </summary>
    Private Sub dlgConflictResolution_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        _left = RegistryAccessor.Instance.GetValue(RegRoot & "\\" & REG_SECTION, "Left", Left)
        _top = RegistryAccessor.Instance.GetValue(RegRoot & "\\" & REG_SECTION, "Top", Top)
        _width = RegistryAccessor.Instance.GetValue(RegRoot & "\\" & REG_SECTION, "Width", Size.Width)
        _height = RegistryAccessor.Instance.GetValue(RegRoot & "\\" & REG_SECTION, "Height", Size.Height)
        ' Each value falls back to the form's current value when nothing is stored.
        _windowState = RegistryAccessor.Instance.GetValue(RegRoot & "\\" & REG_SECTION, "Startup", WindowState)

        'Make sure dialog is not beyond screen
        Dim screens As Screen() = Screen.AllScreens
        Dim currentScreen As Screen
        ' These four values become the bounding box of all monitors together: the smallest left
        ' and top edges and the largest right and bottom edges.
        Dim rightMostBound As Integer = Integer.MinValue
        Dim bottomMostBound As Integer = Integer.MinValue
        Dim leftMostBound As Integer = Integer.MaxValue
        Dim topMostBound As Integer = Integer.MaxValue
        Dim FudgeFactor As Integer
        For Each currentScreen In screens
            If currentScreen.Bounds.Left < leftMostBound Then
                leftMostBound = currentScreen.Bounds.Left
            End If
            If currentScreen.Bounds.Right > rightMostBound Then
                rightMostBound = currentScreen.Bounds.Right
            End If
            If currentScreen.Bounds.Top < topMostBound Then
                topMostBound = currentScreen.Bounds.Top
            End If
            If currentScreen.Bounds.Bottom > bottomMostBound Then
                bottomMostBound = currentScreen.Bounds.Bottom
            End If
        Next
        'Ensure off right side
        If _left - 250 + _width < leftMostBound Then
            ' Moves the window right so at least 250 pixels of its width reach past the desktop's
            ' left edge. With that edge at 0, a window at Left -900 and 800 wide gives -350, so it
            ' shifts by 350 to Left -550 and its right 250 pixels are visible.
            FudgeFactor = leftMostBound - (_left - 250 + _width)
            _left += FudgeFactor
        End If
        'Ensure off left side
        If _left + 250 > rightMostBound Then
            ' Moves the window left so at most its left 250 pixels lie inside the desktop's right
            ' edge, keeping them visible. For a desktop ending at 1920, Left 1800 becomes 1670.
            FudgeFactor = _left + 250 - rightMostBound
            _left -= FudgeFactor
        End If
        'Ensure off bottom
        If _top < topMostBound Then
            ' The window's top is never placed above the top of the desktop.
            FudgeFactor = topMostBound - _top
            _top += FudgeFactor
        End If
        'Ensure off top
        If _top + 400 > bottomMostBound Then
            ' Keeps the top at least 400 pixels above the desktop's bottom edge. For a bottom of
            ' 1080, Top 900 becomes 680.
            FudgeFactor = _top + 400 - bottomMostBound
            _top -= FudgeFactor
        End If

        WindowState = CType(_windowState, FormWindowState)
        ' Setting Size can raise the panel resize handler; that handler skips OnBestFit here
        ' because _initialized is still False.
        Size = New System.Drawing.Size(_width, _height)
        Location = New System.Drawing.Point(_left, _top)

        'Set initial state for toolbar defined at compiletime
        CType(UltraToolbarsManager.Tools("SyncZoom"), StateButtonTool).Checked = True
        ' SyncZoom starts checked, so the two viewers follow each other's zoom and scroll.
        ' ShowAllFields starts unchecked, so only the conflicting field gets a zone.
        CType(UltraToolbarsManager.Tools("ShowAllFields"), StateButtonTool).Checked = False

        ' The highlight lists must exist before any viewer mouse event, since DisplayTooltip and
        ' ClearTooltip iterate them.
        _leftHighlights = New List(Of Integer)
        _rightHighlights = New List(Of Integer)

        btnClose.Text = dlgConflictResolution_lng.BUTTON_Close

        Text = dlgConflictResolution_lng.DialogTitle

        LocalizeToolbar()

        _initialized = True
    End Sub

    ''' <summary>
    ''' Places both viewers below a 53-pixel band at the top of their own panels, even though only
    ''' Panel2's resize is handled. The Shown handler also calls this method directly.
    ''' </summary>
    Private Sub SplitContainerMain_Panel2_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles SplitContainerMain.Panel2.Resize
        LeftViewer.Left = -1
        LeftViewer.Top = 53
        LeftViewer.Width = SplitContainerMain.Panel1.Width
        LeftViewer.Height = SplitContainerMain.Panel1.Height - 54
        RightViewer.Left = -1
        RightViewer.Top = 53
        RightViewer.Width = SplitContainerMain.Panel2.Width
        RightViewer.Height = SplitContainerMain.Panel2.Height - 54
        If _initialized Then OnBestFit()
    End Sub

    ''' <summary>
    ''' A zone the user draws on the left viewer repositions the field in the left document. When
    ''' OnZoneAdded returns False, bCancel makes the viewer drop the drawn zone. The zone is kept
    ''' only when the field moved to the shown page, in which case it becomes the new field zone.
    ''' </summary>
    Private Sub ViewerLeft_ZoneAdded(ByVal sender As Object, ByVal e As _IMpsViewerEvents_ZoneAddedEvent) Handles LeftViewer.ZoneAdded
        ' Zones appended by CreateZones while _editing is set belong to the dialog and must not be
        ' treated as a repositioning.
        If _editing Then
            Return
        End If
        e.bCancel = Not OnZoneAdded(_currentFieldConflict.LeftDocument, _currentFieldConflict.RightDocument, _leftPageIndex, LeftViewer, RightViewer, e.zoneIndex, _mouseDownLeftX, _mouseDownLeftY, _mouseUpLeftX, _mouseUpLeftY)
    End Sub

    ''' <summary>
    ''' Mirror of the left handler, with the documents, viewers and stored mouse points swapped.
    ''' </summary>
    Private Sub ViewerRight_ZoneAdded(ByVal sender As Object, ByVal e As _IMpsViewerEvents_ZoneAddedEvent) Handles RightViewer.ZoneAdded
        If _editing Then
            Return
        End If
        e.bCancel = Not OnZoneAdded(_currentFieldConflict.RightDocument, _currentFieldConflict.LeftDocument, _rightPageIndex, RightViewer, LeftViewer, e.zoneIndex, _mouseDownRightX, _mouseDownRightY, _mouseUpRightX, _mouseUpRightY)
    End Sub

    ''' <summary>
    ''' Ctrl+F9/F10 delete the left or right document, Shift+F9/F10 clear the field on that side,
    ''' Shift+F11/F12 step to the previous or next conflict, F11/F12 alone step to the previous or
    ''' next unresolved one, and F1 opens help. Each key acts only when the matching button or tool
    ''' is enabled, so shortcuts cannot act where the UI has disabled the action, for example while
    ''' the viewers are hidden.
    ''' </summary>
    Private Sub Form_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        If e.Control Then
            If e.KeyCode = Keys.F9 AndAlso btnDeleteDocumentLeft.Enabled Then
                btnDeleteLeft_Click(sender, e)
            ElseIf e.KeyCode = Keys.F10 AndAlso btnDeleteDocumentRight.Enabled Then
                btnDeleteRight_Click(sender, e)
            End If
        ElseIf e.Shift Then
            If e.KeyCode = Keys.F9 AndAlso btnClearFieldLeft.Enabled Then
                btnClearFieldLeft_Click(sender, e)
            ElseIf e.KeyCode = Keys.F10 AndAlso btnClearFieldRight.Enabled Then
                btnClearFieldRight_Click(sender, e)
            ElseIf e.KeyCode = Keys.F11 AndAlso UltraToolbarsManager.Tools("PreviousConflict").SharedProps.Enabled Then
                MoveToPreviousConflict(False)
            ElseIf e.KeyCode = Keys.F12 AndAlso UltraToolbarsManager.Tools("NextConflict").SharedProps.Enabled Then
                MoveToNextConflict(False)
            End If
        Else
            If e.KeyCode = Keys.F1 Then
                ShowHelp()
            ElseIf e.KeyCode = Keys.F11 AndAlso UltraToolbarsManager.Tools("MoveToPreviousUnresolvedConflict").SharedProps.Enabled Then
                MoveToPreviousUnresolvedConflict()
            ElseIf e.KeyCode = Keys.F12 AndAlso UltraToolbarsManager.Tools("MoveToNextUnresolvedConflict").SharedProps.Enabled Then
                MoveToNextUnresolvedConflict()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the left scroll position to the right viewer when sync is on and neither document is
    ''' protected. _editing keeps the right viewer's OffsetChanged from copying the position back
    ''' and looping.
    ''' </summary>
    Private Sub ViewerLeft_OffsetChanged(ByVal sender As Object, ByVal e As _IMpsViewerEvents_OffsetChangedEvent) Handles LeftViewer.OffsetChanged
        If Not CType(UltraToolbarsManager.Tools("SyncZoom"), StateButtonTool).Checked Then
            Return
        End If
        ' Protected documents are locked at a fixed zoom, so mirroring is skipped when either side
        ' is protected.
        If _currentFieldConflict.LeftDocument.IsProtectedDocument Or _currentFieldConflict.RightDocument.IsProtectedDocument Then
            Return
        End If
        If _editing Then
            Return
        End If
        _editing = True
        RightViewer.ScrollTo(LeftViewer.ScrollOffsetX, LeftViewer.ScrollOffsetY)
        _editing = False
    End Sub

    ''' <summary>
    ''' Same as the left handler, in the other direction.
    ''' </summary>
    Private Sub ViewerRight_OffsetChanged(ByVal sender As Object, ByVal e As _IMpsViewerEvents_OffsetChangedEvent) Handles RightViewer.OffsetChanged
        If Not CType(UltraToolbarsManager.Tools("SyncZoom"), StateButtonTool).Checked Then
            Return
        End If
        If _currentFieldConflict.LeftDocument.IsProtectedDocument Or _currentFieldConflict.RightDocument.IsProtectedDocument Then
            Return
        End If
        If _editing Then
            Return
        End If
        _editing = True
        LeftViewer.ScrollTo(RightViewer.ScrollOffsetX, RightViewer.ScrollOffsetY)
        _editing = False
    End Sub

    ''' <summary>
    ''' Zoom counterpart of the offset sync. OnZoomIn and OnZoomOut zoom only the left viewer, so
    ''' the right one follows only through this handler.
    ''' </summary>
    Private Sub ViewerLeft_ZoomChanged(ByVal sender As Object, ByVal e As EventArgs) Handles LeftViewer.ZoomChanged
        If Not CType(UltraToolbarsManager.Tools("SyncZoom"), StateButtonTool).Checked Then
            Return
        End If
        If _currentFieldConflict.LeftDocument.IsProtectedDocument Or _currentFieldConflict.RightDocument.IsProtectedDocument Then
            Return
        End If
        If _editing Then
            Return
        End If
        _editing = True
        RightViewer.Zoom = LeftViewer.Zoom
        _editing = False
    End Sub

    Private Sub ViewerRight_ZoomChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RightViewer.ZoomChanged
        If Not CType(UltraToolbarsManager.Tools("SyncZoom"), StateButtonTool).Checked Then
            Return
        End If
        If _currentFieldConflict.LeftDocument.IsProtectedDocument Or _currentFieldConflict.RightDocument.IsProtectedDocument Then
            Return
        End If
        If _editing Then
            Return
        End If
        _editing = True
        LeftViewer.Zoom = RightViewer.Zoom
        _editing = False
    End Sub

#End Region

#Region " Toolbar Clicked "

    ''' <summary>
    ''' Dispatches toolbar clicks by tool key. The keys must match those used in LocalizeToolbar,
    ''' UpdateFieldConflictNavigationState and the key handler.
    ''' </summary>
    Private Sub UltraToolbarsManager_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager.ToolClick
        Select Case e.Tool.Key
            Case "PreviousConflict"
                MoveToPreviousConflict(False)
            Case "NextConflict"
                MoveToNextConflict(False)
            Case "MoveToPreviousUnresolvedConflict"
                MoveToPreviousUnresolvedConflict()
            Case "MoveToNextUnresolvedConflict"
                MoveToNextUnresolvedConflict()
            Case "ZoomIn"
                OnZoomIn()
            Case "ZoomOut"
                OnZoomOut()
            Case "OnBestFit"
                OnBestFit()
            Case "SyncZoom"
                OnSyncZoom()
            Case "ShowAllFields"
                OnShowAllFields()
            Case "Help"
                ShowHelp()
            Case Else
                ' Do nothing here
        End Select
    End Sub

#End Region

#Region " Cleanup Behavior "

    Private Sub btnDeleteLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnDeleteDocumentLeft.Click
        DeleteDocumentAndAsk(_currentFieldConflict.LeftDocument, ConflictResolutionAction.DeleteDoc)
    End Sub

    Private Sub btnDeleteRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnDeleteDocumentRight.Click
        DeleteDocumentAndAsk(_currentFieldConflict.RightDocument, ConflictResolutionAction.DeleteDoc)
    End Sub

    ''' <summary>
    ''' Asks for confirmation unless it was suppressed, then deletes, retrains with the given action
    ''' and moves on to the next unresolved conflict. Cancelling leaves everything untouched.
    ''' </summary>
    Private Sub DeleteDocumentAndAsk(ByVal document As IDocument, ByVal resolutionAction As ConflictResolutionAction)
        If MsgBoxDontAskAgain("DontAskForDeleteDoc", dlgConflictResolution_lng.CAPTION_ReallyDeleteDoc, dlgConflictResolution_lng.MESSAGE_ReallyDeleteDoc, Path.GetFileName(document.AbsoluteFilename)) = Windows.Forms.DialogResult.Cancel Then
            Return
        End If
        ' The cursor is restored in Finally even if deletion, retraining or navigation throws.
        Dim currentCursor As Cursor = Cursor
        Try
            Cursor = Cursors.WaitCursor
            DeleteDocument(document)
            RetrainVirtualClass(resolutionAction)
            MoveToNextUnresolvedConflict()
        Finally
            Cursor = currentCursor
        End Try
    End Sub

    ''' <summary>
    ''' Only the first source file's type decides whether the PDF cleanup runs. Both viewers are
    ''' cleared even when one side is deleted, since the navigation that follows rebuilds the
    ''' display.
    ''' </summary>
    Private Sub DeleteDocument(ByVal document As IDocument)
        If document.XDocument.CDoc.SourceFiles.ItemByIndex(0).FileType = "PDF" Then
            ' If PDF, remove the cached images so that the document can be deleted by the DeleteDocument call.
            document.XDocument.CDoc.UnloadImages()
            LeftViewer.Clear()
            RightViewer.Clear()
            ' Forcing a collection and waiting for finalizers lets the objects released above let
            ' go of the file before DocumentDeleted is raised.
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End If

        ' Raised for every document passed in, PDF or not.
        RaiseEvent DocumentDeleted(document)
    End Sub

    ''' <summary>
    ''' Page buttons keep the index within the document's page range, then reload only that side's
    ''' page and zones.
    ''' </summary>
    Private Sub btnPreviousPageLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnPreviousPageLeft.Click
        If _leftPageIndex > 0 Then
            _leftPageIndex -= 1
        End If
        UpdateView(True, False, True, True)
    End Sub

    Private Sub btnNextPageLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnNextPageLeft.Click
        ' With 3 pages, the index can grow to 2 at most.
        If _leftPageIndex < _currentFieldConflict.LeftDocument.XDocument.CDoc.Pages.Count - 1 Then
            _leftPageIndex += 1
        End If
        UpdateView(True, False, True, True)
    End Sub

    Private Sub btnPreviousPageRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnPreviousPageRight.Click
        If _rightPageIndex > 0 Then
            _rightPageIndex -= 1
        End If
        UpdateView(False, True, True, True)
    End Sub

    Private Sub btnNextPageRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnNextPageRight.Click
        If _rightPageIndex < _currentFieldConflict.RightDocument.XDocument.CDoc.Pages.Count - 1 Then
            _rightPageIndex += 1
        End If
        UpdateView(False, True, True, True)
    End Sub

#End Region

#Region " Tooltip Behavior "

    ''' <summary>
    ''' During a drag this previews the words inside the rectangle; otherwise it shows the hovered
    ''' zone's tag.
    ''' </summary>
    Private Sub ViewerLeft_MouseMoveEvent(ByVal sender As Object, ByVal e As _IMpsViewerEvents_MouseMoveEvent) _
        Handles LeftViewer.MouseMoveEvent
        DisplayTooltip(_currentFieldConflict.LeftDocument.XDocument, _leftPageIndex, LeftViewer, e.zoneIndex, _isMouseDownLeft, _mouseDownLeftX, _mouseDownLeftY, e.x, e.y, _leftHighlights)
    End Sub

    Private Sub ViewerRight_MouseMoveEvent(ByVal sender As Object, ByVal e As _IMpsViewerEvents_MouseMoveEvent) _
        Handles RightViewer.MouseMoveEvent
        DisplayTooltip(_currentFieldConflict.RightDocument.XDocument, _rightPageIndex, RightViewer, e.zoneIndex, _isMouseDownRight, _mouseDownRightX, _mouseDownRightY, e.x, e.y, _rightHighlights)
    End Sub

    ''' <summary>
    ''' Mouse-down starts a drag on this viewer; the point is stored for the preview and for
    ''' OnZoneAdded.
    ''' </summary>
    Private Sub ViewerLeft_MouseDownEvent(ByVal sender As Object, ByVal e As _IMpsViewerEvents_MouseDownEvent) _
        Handles LeftViewer.MouseDownEvent
        _isMouseDownLeft = True
        _mouseDownLeftX = e.x
        _mouseDownLeftY = e.y
    End Sub

    ''' <summary>
    ''' Mouse-up ends the drag, stores the end point that OnZoneAdded reads, and removes the preview
    ''' highlights and tooltip.
    ''' </summary>
    Private Sub ViewerLeft_MouseUpEvent(ByVal sender As Object, ByVal e As _IMpsViewerEvents_MouseUpEvent) _
        Handles LeftViewer.MouseUpEvent
        _isMouseDownLeft = False
        _mouseUpLeftX = e.x
        _mouseUpLeftY = e.y
        ClearTooltip(LeftViewer, _leftHighlights)
    End Sub

    Private Sub ViewerRight_MouseDownEvent(ByVal sender As Object, ByVal e As _IMpsViewerEvents_MouseDownEvent) _
        Handles RightViewer.MouseDownEvent
        _isMouseDownRight = True
        _mouseDownRightX = e.x
        _mouseDownRightY = e.y
    End Sub

    Private Sub ViewerRight_MouseUpEvent(ByVal sender As Object, ByVal e As _IMpsViewerEvents_MouseUpEvent) _
        Handles RightViewer.MouseUpEvent
        _isMouseDownRight = False
        _mouseUpRightX = e.x
        _mouseUpRightY = e.y
        ClearTooltip(RightViewer, _rightHighlights)
    End Sub

#End Region

#Region " State "

    ''' <summary>
    ''' Must run before the form is shown, because the Shown handler displays _currentFieldConflict.
    ''' The index must be a valid position in conflictList, otherwise ElementAt throws. The owner is
    ''' told to load the first conflict's virtual class, with -1 as the previous index.
    ''' </summary>
    Public Sub Init(ByVal cscProject As CscProject, ByVal cscClass As CscClass, ByVal conflictList As IList(Of FieldConflict), ByVal currentFieldConflictIndex As Integer)
        _cscClass = cscClass
        _cscProject = cscProject
        _fieldConflicts = conflictList
        _currentFieldConflictIndex = currentFieldConflictIndex
        _currentFieldConflict = _fieldConflicts.ElementAt(_currentFieldConflictIndex)

        RaiseEvent SwitchVirtualClass(_fieldConflicts, -1, _currentFieldConflict.VirtualClassIndex)

        Text = Text & " " & String.Format(dlgConflictResolution_lng.ForClass, _cscClass.Name)
    End Sub

    Private Shared Sub ShowHelp()
        modMain.ShowHelp(HELP_CONTEXT_ID)
    End Sub

    Private Sub MoveToNextUnresolvedConflict()
        MoveToNextConflict(True)
    End Sub

    ''' <summary>
    ''' Shows the conflict after the current one; with skipResolvedConflicts, the first later one
    ''' whose State is Unresolved. The search starts from the current object's position, so if a
    ''' Retrain handler replaced the list and the object is gone, IndexOf gives -1 and the search
    ''' starts at the first element.
    ''' </summary>
    Private Sub MoveToNextConflict(ByVal skipResolvedConflicts As Boolean)
        Dim currentCursor = Me.Cursor
        Try
            Me.Cursor = Cursors.WaitCursor

            Dim currentIndex As Integer = _fieldConflicts.IndexOf(_currentFieldConflict)
            ' ToList takes a snapshot, so the search does not see later changes to the list.
            Dim fieldConflictsAfterCurrent As IEnumerable(Of FieldConflict) = _fieldConflicts.Skip(currentIndex + 1).ToList()
            Dim nextVisibleFieldConflict As FieldConflict = Nothing
            If skipResolvedConflicts Then
                nextVisibleFieldConflict = fieldConflictsAfterCurrent.FirstOrDefault(
                    Function(fieldConflict) fieldConflict.State = ConflictState.Unresolved)
            Else
                nextVisibleFieldConflict = fieldConflictsAfterCurrent.FirstOrDefault()
            End If

            ' When nothing qualifies, the current conflict is redisplayed, so its view reflects
            ' any state change made by the last action.
            If nextVisibleFieldConflict Is Nothing Then
                'Requested conflict already displayed
                DisplayCurrentConflict(_currentFieldConflict)
                Return
            End If

            ' Raised only when the target conflict belongs to another virtual class, and before
            ' DisplayCurrentConflict, so the owner's handler runs first.
            If nextVisibleFieldConflict.VirtualClassIndex <> _currentFieldConflict.VirtualClassIndex Then
                'Switch Virtual Class 
                RaiseEvent SwitchVirtualClass(_fieldConflicts, _currentFieldConflict.VirtualClassIndex, nextVisibleFieldConflict.VirtualClassIndex)
            End If

            DisplayCurrentConflict(nextVisibleFieldConflict)
        Finally
            Me.Cursor = currentCursor
        End Try
    End Sub

    Private Sub MoveToPreviousUnresolvedConflict()
        MoveToPreviousConflict(True)
    End Sub

    ''' <summary>
    ''' Backward counterpart: Take(currentIndex) keeps the conflicts before the current one, and
    ''' LastOrDefault picks the nearest. For the first conflict, or one no longer in the list, the
    ''' slice is empty and the current conflict is redisplayed.
    ''' </summary>
    Private Sub MoveToPreviousConflict(ByVal skipResolvedConflicts As Boolean)
        Dim currentIndex As Integer = _fieldConflicts.IndexOf(_currentFieldConflict)
        Dim fieldConflictsBeforeCurrent As IEnumerable(Of FieldConflict) = _fieldConflicts.Take(currentIndex).ToList()
        Dim PreviousVisibleFieldConflict As FieldConflict = Nothing
        If skipResolvedConflicts Then
            PreviousVisibleFieldConflict = fieldConflictsBeforeCurrent.LastOrDefault(
                Function(fieldConflict) fieldConflict.State = ConflictState.Unresolved)
        Else
            PreviousVisibleFieldConflict = fieldConflictsBeforeCurrent.LastOrDefault()
        End If

        If PreviousVisibleFieldConflict Is Nothing Then
            'Requested conflict already displayed
            DisplayCurrentConflict(_currentFieldConflict)
            Return
        End If

        If PreviousVisibleFieldConflict.VirtualClassIndex <> _currentFieldConflict.VirtualClassIndex Then
            'Switch Virtual Class 
            RaiseEvent SwitchVirtualClass(_fieldConflicts, _currentFieldConflict.VirtualClassIndex, PreviousVisibleFieldConflict.VirtualClassIndex)
        End If

        DisplayCurrentConflict(PreviousVisibleFieldConflict)
    End Sub

    ''' <summary>
    ''' Makes fieldConflict current and fills the labels; deleted documents show an empty file name.
    ''' </summary>
    Private Sub DisplayCurrentConflict(ByVal fieldConflict As FieldConflict)
        _currentFieldConflictIndex = _fieldConflicts.IndexOf(fieldConflict)
        _currentFieldConflict = fieldConflict
        Dim currentCursor = Cursor
        Try
            Cursor = Cursors.WaitCursor
            lblLeft.Text = GetFileName(_currentFieldConflict.LeftDocument)
            lblRight.Text = GetFileName(_currentFieldConflict.RightDocument)
            Dim FieldLabel As String = dlgConflictResolution_lng.Conflicted_ & " " & _currentFieldConflict.FieldName
            lblLeft2.Text = FieldLabel
            lblRight2.Text = FieldLabel

            ' For conflicts resolved by deletion, no pages are loaded. UpdateView clears the
            ' viewers' documents and still refreshes navigation, statistics and the completion
            ' prompt.
            If _currentFieldConflict.ResolvedByDeletion Then
                UpdateView(True, True, True, False)
                ' HideViewers runs after UpdateView because UpdateView makes the viewers visible.
                ' This order leaves them hidden with their buttons disabled.
                HideViewers(dlgConflictResolution_lng.HideViewersBecauseResolvedByDeletion)
            Else
                ShowViewers()
                ' FindPagesForCurrentConflict chooses the pages and makes the UpdateView call for
                ' this branch.
                FindPagesForCurrentConflict()
            End If
        Finally
            Cursor = currentCursor
        End Try
    End Sub

    Private Function GetFileName(document As IDocument) As String
        If document.IsDeleted Then
            Return String.Empty
        End If
        Return Path.GetFileName(document.AbsoluteFilename)
    End Function

    ''' <summary>
    ''' Zooms only the left viewer. The right one follows through ViewerLeft_ZoomChanged when
    ''' SyncZoom is checked and neither document is protected.
    ''' </summary>
    Private Sub OnZoomIn()
        LeftViewer.ZoomIn()
    End Sub

    Private Sub OnZoomOut()
        LeftViewer.ZoomOut()
    End Sub

    ''' <summary>
    ''' Fits both pages, then lets UpdateZoomMode replace a protected side's fit with its fixed 60
    ''' percent. _editing keeps the zoom-changed handlers from copying one viewer's zoom onto the
    ''' other in the meantime.
    ''' </summary>
    Private Sub OnBestFit()
        _editing = True
        LeftViewer.ZoomMode = MpsZoomMode.mpsZoomFitBoth
        RightViewer.ZoomMode = MpsZoomMode.mpsZoomFitBoth
        UpdateZoomMode(_currentFieldConflict.LeftDocument, LeftViewer)
        UpdateZoomMode(_currentFieldConflict.RightDocument, RightViewer)
        _editing = False
    End Sub

    ''' <summary>
    ''' Runs after the SyncZoom tool has been toggled. Unchecking does nothing; checking copies the
    ''' left zoom and scroll to the right viewer once, so both start aligned and the change handlers
    ''' keep them that way.
    ''' </summary>
    Private Sub OnSyncZoom()
        If Not CType(UltraToolbarsManager.Tools("SyncZoom"), StateButtonTool).Checked Then
            Return
        End If
        _editing = True
        If _currentFieldConflict.LeftDocument.IsProtectedDocument Or _currentFieldConflict.RightDocument.IsProtectedDocument Then
            _editing = False
        Else
            RightViewer.Zoom = LeftViewer.Zoom
            RightViewer.ScrollTo(LeftViewer.ScrollOffsetX, LeftViewer.ScrollOffsetY)
            _editing = False
        End If
    End Sub

    ''' <summary>
    ''' Showing or hiding the other fields needs only a zone rebuild on both sides, not a page
    ''' reload.
    ''' </summary>
    Private Sub OnShowAllFields()
        UpdateView(True, True, False, True)
    End Sub

    ''' <summary>
    ''' Central refresh. updateLeft and updateRight pick the sides, updatePages reloads page images
    ''' and page labels, and updateZones rebuilds field and word zones; the navigation state,
    ''' counters and completion check run on every call. Page buttons refresh one side, conflict
    ''' display reloads everything, and clearing, repositioning and ShowAllFields rebuild zones
    ''' only.
    ''' </summary>
    Private Sub UpdateView(ByVal updateLeft As Boolean, ByVal updateRight As Boolean, ByVal updatePages As Boolean, ByVal updateZones As Boolean)
        Dim showAllFields As Boolean = CType(UltraToolbarsManager.Tools("ShowAllFields"), StateButtonTool).Checked

        Dim leftDocument As IDocument = _currentFieldConflict.LeftDocument
        Dim rightDocument As IDocument = _currentFieldConflict.RightDocument

        UpdateLeftViewerAndCreateZones(updateLeft, updatePages, leftDocument, updateZones, showAllFields)
        UpdateRightViewerAndCreateZone(updateRight, updatePages, rightDocument, updateZones, showAllFields)

        ' The recorded indices may point at zones that CreateZones has removed, so they are
        ' dropped.
        _leftHighlights.Clear()
        _rightHighlights.Clear()

        UpdateFieldConflictNavigationState()
        UpdateFieldConflictsStatistic()

        ' Asks once whether to close when no conflict is unresolved. If the user declines,
        ' _closeDialogAsked keeps later refreshes quiet. Once some conflict becomes unresolved
        ' again the flag is cleared, so resolving it brings the question back.
        If GetUnresolvedConflictCount() <= 0 Then
            If Not _closeDialogAsked Then
                If MsgBox(dlgConflictResolution_lng.Done, MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, m_IOEM.MsgBoxTitle) = MsgBoxResult.Ok Then
                    Close()
                End If
                _closeDialogAsked = True
            End If
        Else
            ' Once user verified resolution from last conflict it must be possible to ask to close again.
            If _closeDialogAsked Then
                _closeDialogAsked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Protected documents get a fixed view; other documents just have zooming allowed again.
    ''' </summary>
    Private Sub UpdateZoomMode(ByVal document As IDocument, ByVal axMpsViewer As AxMpsViewer)
        If document.IsProtectedDocument Then
            UpdateMpsViewerForProtectedDocument(axMpsViewer)
        Else
            AllowZoom(axMpsViewer)
        End If
    End Sub

    ''' <summary>
    ''' Locks a protected document's viewer at a fixed 60 percent zoom, removes its zones and
    ''' unchecks SyncZoom. The sync handlers test SyncZoom first, so the other viewer's zoom is no
    ''' longer mirrored.
    ''' </summary>
    Private Sub UpdateMpsViewerForProtectedDocument(ByVal axMpsViewer As AxMpsViewer)
        axMpsViewer.Zoom = 60
        axMpsViewer.ZoomMode = MpsZoomMode.mpsZoomFixedPercent
        axMpsViewer.AllowZoom = False
        axMpsViewer.Zones.Clear()
        CType(UltraToolbarsManager.Tools("SyncZoom"), StateButtonTool).Checked = False
    End Sub

    Private Sub AllowZoom(ByVal axMpsViewer As AxMpsViewer)
        axMpsViewer.AllowZoom = True
    End Sub

    ''' <summary>
    ''' Prepares the right viewer for UpdateView. For a protected document the right-side page,
    ''' clear and clear-both buttons are disabled and updateZones is forced to False; since it is
    ''' ByVal, this affects only this call, not the left side.
    ''' </summary>
    Private Sub UpdateRightViewerAndCreateZone(ByVal updateRight As Boolean, ByVal updatePages As Boolean, ByVal rightDocument As IDocument, ByVal updateZones As Boolean, ByVal showAllFields As Boolean)
        If rightDocument.IsProtectedDocument Then
            btnNextPageRight.Enabled = False
            btnPreviousPageRight.Enabled = False
            btnClearFieldRight.Enabled = False
            btnClearFieldsRight.Enabled = False
            btnClearFieldsLeft.Enabled = False
            updateZones = False
            UpdateMpsViewerForProtectedDocument(RightViewer)
        Else
            AllowZoom(RightViewer)
        End If
        If updateRight Then
            ' A negative page index hides the viewer instead of loading a page.
            If _rightPageIndex >= 0 Then
                'Update the Viewer
                RightViewer.Visible = True

                If updatePages Then
                    ' A conflict resolved by deletion has no page to show, so the viewer's
                    ' document is removed.
                    If _currentFieldConflict.ResolvedByDeletion Then
                        RightViewer.Document = Nothing
                    Else
                        Dim PageCount As Integer = rightDocument.XDocument.CDoc.Pages.Count
                        ' Sets the page label and buttons. For index 1 of 3 the label reads Page 2
                        ' / 3 and both buttons are enabled; on index 2, Next is disabled.
                        If PageCount = 1 Then
                            lblPageIndexRight.Text = dlgConflictResolution_lng.Page & " 1 / 1"
                            btnPreviousPageRight.Enabled = False
                            btnNextPageRight.Enabled = False
                        Else
                            lblPageIndexRight.Text = dlgConflictResolution_lng.Page & " " & (_rightPageIndex + 1) & " / " & PageCount
                            btnPreviousPageRight.Enabled = (_rightPageIndex > 0)
                            btnNextPageRight.Enabled = (_rightPageIndex < PageCount - 1)
                        End If
                        RightViewer.ShowPageImage(rightDocument.XDocument, _rightPageIndex)
                    End If
                End If

                If updateZones Then
                    CreateZones(rightDocument, RightViewer, _rightPageIndex, showAllFields)
                End If
            Else
                'No page found, hide the viewer
                RightViewer.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Left-side twin of UpdateRightViewerAndCreateZone. Its protected branch also disables
    ''' btnClearFieldsRight, because the clear-both action exists on both sides.
    ''' </summary>
    Private Sub UpdateLeftViewerAndCreateZones(ByVal updateLeft As Boolean, ByVal updatePages As Boolean, ByVal leftDocument As IDocument, ByVal updateZones As Boolean, ByVal showAllFields As Boolean)
        If leftDocument.IsProtectedDocument Then
            btnPreviousPageLeft.Enabled = False
            btnNextPageLeft.Enabled = False
            btnClearFieldLeft.Enabled = False
            btnClearFieldsLeft.Enabled = False
            btnClearFieldsRight.Enabled = False
            updateZones = False
            UpdateMpsViewerForProtectedDocument(LeftViewer)
        Else
            AllowZoom(LeftViewer)
        End If
        If updateLeft Then
            If _leftPageIndex >= 0 Then
                'Update the Viewer
                LeftViewer.Visible = True

                If updatePages Then
                    If _currentFieldConflict.ResolvedByDeletion Then
                        LeftViewer.Document = Nothing
                    Else
                        Dim PageCount As Integer = leftDocument.XDocument.CDoc.Pages.Count
                        If PageCount = 1 Then
                            lblPageIndexLeft.Text = dlgConflictResolution_lng.Page & " 1 / 1"
                            btnPreviousPageLeft.Enabled = False
                            btnNextPageLeft.Enabled = False
                        Else
                            lblPageIndexLeft.Text = dlgConflictResolution_lng.Page & " " & (_leftPageIndex + 1) & " / " & PageCount
                            btnPreviousPageLeft.Enabled = (_leftPageIndex > 0)
                            btnNextPageLeft.Enabled = (_leftPageIndex < PageCount - 1)
                        End If
                        LeftViewer.ShowPageImage(leftDocument.XDocument, _leftPageIndex)
                    End If
                End If

                If updateZones Then
                    CreateZones(leftDocument, LeftViewer, _leftPageIndex, showAllFields)
                End If
            Else
                'No page found, hide the viewer
                LeftViewer.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enables the plain previous and next tools by position. The unresolved ones are enabled only
    ''' when a conflict that is not Resolved lies before or after the current index. For 5 conflicts
    ''' at index 0, Previous is off and Next is on.
    ''' </summary>
    Private Sub UpdateFieldConflictNavigationState()
        UltraToolbarsManager.Tools("PreviousConflict").SharedProps.Enabled = _currentFieldConflictIndex > 0
        UltraToolbarsManager.Tools("NextConflict").SharedProps.Enabled = _currentFieldConflictIndex < _fieldConflicts.Count - 1
        UltraToolbarsManager.Tools("MoveToPreviousUnresolvedConflict").SharedProps.Enabled =
            _fieldConflicts.Take(_currentFieldConflictIndex).Any(Function(conflict) Not conflict.Resolved)
        UltraToolbarsManager.Tools("MoveToNextUnresolvedConflict").SharedProps.Enabled =
            _fieldConflicts.Skip(_currentFieldConflictIndex + 1).Any(Function(conflict) Not conflict.Resolved)
    End Sub

    ''' <summary>
    ''' The singular remaining text is chosen when the list count minus all resolved conflicts is 1;
    ''' otherwise the count shown is the Unresolved count. For 10 conflicts with 6 directly and 3
    ''' indirectly resolved, 10 minus 9 gives 1, so the singular text is used. The resolved label
    ''' then gets the direct and indirect counts appended.
    ''' </summary>
    Private Sub UpdateFieldConflictsStatistic()
        Dim unresolvedConflictCount As Integer = GetUnresolvedConflictCount()
        Dim totalResolvedConflictCount As Integer = GetTotalResolvedConflictCount()
        If _fieldConflicts.Count - totalResolvedConflictCount = 1 Then
            lblRemaining.Text = dlgConflictResolution_lng.RemainingConflictCount1
        Else
            lblRemaining.Text = String.Format(dlgConflictResolution_lng.RemainingConflictCountM, unresolvedConflictCount)
        End If
        If totalResolvedConflictCount = 1 Then
            lblResolved.Text = dlgConflictResolution_lng.ResolvedConflictCount1
        Else
            lblResolved.Text = String.Format(dlgConflictResolution_lng.ResolvedConflictCountM, totalResolvedConflictCount)
        End If
        UpdateConflictPosition()

        lblResolved.Text &= "     " & String.Format(dlgConflictResolution_lng.ResolvedConflictStatistic, GetDirectlyResolvedConflictCount(), GetIndirectlyResolvedConflictCount())

    End Sub

    ''' <summary>
    ''' One-based position: index 2 of 10 conflicts shows 3 / 10.
    ''' </summary>
    Private Sub UpdateConflictPosition()
        CType(UltraToolbarsManager.Tools("ConflictCounter"), LabelTool).SharedProps.Caption = (_currentFieldConflictIndex + 1).ToString() & " / " & _fieldConflicts.Count.ToString
    End Sub

    ''' <summary>
    ''' Combines the two resolved states; conflicts in any other state count in neither total.
    ''' </summary>
    Private Function GetTotalResolvedConflictCount() As Integer
        Return GetIndirectlyResolvedConflictCount() + GetDirectlyResolvedConflictCount()
    End Function

    Public Function GetUnresolvedConflictCount() As Integer
        Return _fieldConflicts.Where(Function(conflict) conflict.State = ConflictState.Unresolved).Count()
    End Function

    Private Function GetIndirectlyResolvedConflictCount() As Integer
        Return _fieldConflicts.Where(Function(conflict) conflict.State = ConflictState.ResolvedIndirectly).Count()
    End Function

    Private Function GetDirectlyResolvedConflictCount() As Integer
        Return _fieldConflicts.Where(Function(conflict) conflict.State = ConflictState.Resolved).Count()
    End Function

    ''' <summary>
    ''' Picks, for each side, the page holding the conflicting field, treating a negative PageIndex
    ''' as page 0. If either document lacks the field, the training data is inconsistent. The
    ''' warning then appears once per dialog, the counter and navigation tools are refreshed
    ''' directly because UpdateView is skipped, and the viewers are hidden with the reason shown.
    ''' </summary>
    Private Sub FindPagesForCurrentConflict()
        If _currentFieldConflict.ResolvedByDeletion Then
            Return
        End If
        Dim xDocField As CscXDocField
        Dim fieldName As String = _currentFieldConflict.FieldName
        Dim missingConflictField As Boolean = False
        If _currentFieldConflict.LeftDocument.XDocument.Fields.Exists(fieldName) Then
            xDocField = _currentFieldConflict.LeftDocument.XDocument.Fields.ItemByName(fieldName)
            _leftPageIndex = If(xDocField.PageIndex < 0, 0, xDocField.PageIndex)
        Else
            _leftPageIndex = 0
            missingConflictField = True
        End If

        If _currentFieldConflict.RightDocument.XDocument.Fields.Exists(fieldName) Then
            xDocField = _currentFieldConflict.RightDocument.XDocument.Fields.ItemByName(fieldName)
            _rightPageIndex = If(xDocField.PageIndex < 0, 0, xDocField.PageIndex)
        Else
            _rightPageIndex = 0
            missingConflictField = True
        End If

        If missingConflictField Then
            If Not _inconsistendConflictsMsgBoxShown Then
                MsgBox(dlgConflictResolution_lng.InconsistentTrainingData, MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle)
                _inconsistendConflictsMsgBoxShown = True
            End If
            UpdateFieldConflictNavigationState()
            UpdateConflictPosition()

            HideViewers(dlgConflictResolution_lng.HideViewersBecauseInconsistentConflict)
        Else
            UpdateView(True, True, True, True)
        End If
    End Sub

#End Region

#Region " Tooltip Handling "

    ''' <summary>
    ''' While the mouse is down it previews a selection. Previously highlighted word zones are
    ''' reset, the words inside the rectangle from the down point to the current point are
    ''' collected, and each word's zone, found by hit-testing 5 units inside its top-left corner, is
    ''' painted COLOR_TEXT. The words joined by spaces become the tooltip. With the mouse up it
    ''' shows the StringTag of the zone under the pointer: the field name for field zones, the word
    ''' text for word zones. Any exception is swallowed.
    ''' </summary>
    Private Sub DisplayTooltip(ByVal xDoc As CscXDocument, ByVal pageIndex As Integer, _
                               ByVal viewer As AxMpsViewer, ByVal zoneIndex As Integer, _
                               ByVal isMouseDown As Boolean, ByVal mouseDownX As Integer, ByVal mouseDownY As Integer, ByVal mouseX As Integer, ByVal mouseY As Integer, _
                               ByVal highlights As List(Of Integer))
        Dim textZone As MpsSelectionZone
        Dim words As ICscXDocWords
        Dim word As ICscXDocWord
        Dim i As Integer
        Dim j As Integer
        Dim tooltipText As String = ""
        Try
            If isMouseDown Then
                'Are we resizing a zone
                If (Control.ModifierKeys And Keys.Shift) > 0 Then
                    Return
                End If
                'Are we dragging a zone
                If (Control.ModifierKeys And Keys.Control) > 0 Then
                    Return
                End If
                'We need to split a word for correctly capturing words partially surrounded by the selection zone
                viewer.Client2Doc(mouseDownX, mouseDownY)
                ' The converted values stay local to this call, because the parameters are ByVal
                ' copies. The stored mouse-down point remains in client coordinates for the next
                ' move event.
                viewer.Client2Doc(mouseX, mouseY)
                For i = 0 To highlights.Count - 1
                    viewer.Zones(highlights.Item(i)).BackgroundColor = COLOR_TRANSPARENT
                Next
                highlights.Clear()
                words = dlgConflictResolution.GetWordsInRect(xDoc, pageIndex, mouseDownX, mouseDownY, mouseX, mouseY)
                For i = 0 To words.Count - 1
                    word = words.ItemByIndex(i)
                    If Len(tooltipText) > 0 Then
                        tooltipText += " "
                    End If
                    tooltipText += word.Text
                    j = viewer.GetZoneAt(word.Left + 5, word.Top + 5)
                    If j >= 0 Then
                        viewer.Zones(j).BackgroundColor = COLOR_TEXT
                        highlights.Add(j)
                    End If
                Next

                ' The tooltip is set only when its text changes, so repeated move events do not
                ' reset it.
                If ToolTip.GetToolTip(viewer) <> tooltipText Then
                    ToolTip.SetToolTip(viewer, tooltipText)
                End If
            Else
                ' -1 means no zone is under the pointer, so the tooltip is cleared.
                If zoneIndex = -1 Then
                    ToolTip.SetToolTip(viewer, "")
                    Return
                End If
                textZone = viewer.Zones(zoneIndex)
                If ToolTip.GetToolTip(viewer) <> textZone.StringTag Then
                    ToolTip.SetToolTip(viewer, textZone.StringTag)
                End If
            End If
        Catch ex As Exception
            'Catch unexpected click-patterns.
        End Try
    End Sub

    ''' <summary>
    ''' Undoes the drag preview: resets each recorded zone's background, forgets the indices and
    ''' clears the tooltip.
    ''' </summary>
    Private Sub ClearTooltip(ByVal viewer As AxMpsViewer, ByVal highlights As List(Of Integer))
        For i As Integer = 0 To highlights.Count - 1
            viewer.Zones(highlights.Item(i)).BackgroundColor = COLOR_TRANSPARENT
        Next
        highlights.Clear()
        ToolTip.SetToolTip(viewer, "")
    End Sub

#End Region

#Region " Zone creation "

    ''' <summary>
    ''' Rebuilds all zones of one viewer for a page: field zones first, then a zone for each word on
    ''' that page. A field is skipped when the class defines it with ShowInTrainingDialog off;
    ''' fields unknown to the class are still shown. Unless showAllFields is set, only the
    ''' conflicting field gets a zone. _editing stays set so any ZoneAdded events from these appends
    ''' are ignored.
    ''' </summary>
    Private Sub CreateZones(ByVal document As IDocument, ByVal viewer As AxMpsViewer, ByVal pageIndex As Integer, ByVal showAllFields As Boolean)
        Dim xDoc As ICscXDocument = document.XDocument
        _editing = True
        viewer.Zones.Clear()
        Dim xDocField As CscXDocField
        Dim isCurrentConflictField As Boolean
        For i As Integer = 0 To xDoc.Fields.Count - 1
            xDocField = xDoc.Fields.ItemByIndex(i)
            If _cscClass.Fields.ItemExists(xDocField.Name) Then
                If Not _cscClass.Fields.ItemByName(xDocField.Name).ShowInTrainingDialog Then
                    Continue For
                End If
            End If
            If xDocField.PageIndex = pageIndex Then
                isCurrentConflictField = xDocField.Name.Equals(_currentFieldConflict.FieldName)
                If Not showAllFields AndAlso Not isCurrentConflictField Then
                    Continue For
                End If
                ' The loop index becomes the zone's LongTag. OnZoneAdded finds a field's zone by
                ' comparing LongTag with the field's Index, so the two must stay equal.
                CreateZone(viewer, i, xDocField, isCurrentConflictField)
            End If
        Next
        CreateWordZones(viewer, xDoc, pageIndex)

        _editing = False
    End Sub

    ''' <summary>
    ''' The zone is the field box enlarged by FIELD_PADDING on every side, captioned with the name
    ''' and text, and tagged with the field name for the hover tooltip. Its border shows whether
    ''' this is the conflicting field and, if so, whether the current conflict is Resolved.
    ''' </summary>
    Private Sub CreateZone(ByVal viewer As AxMpsViewer, ByVal longTag As Integer, ByVal xDocField As ICscXDocField, ByVal isCurrentConflictField As Boolean)
        Dim zone As MpsSelectionZone
        zone = viewer.Zones.Append(xDocField.Left - FIELD_PADDING, xDocField.Top - FIELD_PADDING, _
         xDocField.Width + (2 * FIELD_PADDING), xDocField.Height + (2 * FIELD_PADDING), xDocField.Name & ": " & xDocField.Text)
        zone.LongTag = longTag
        zone.StringTag = xDocField.Name
        zone.BackgroundColor = COLOR_TRANSPARENT
        zone.BorderWidth = 3
        If (isCurrentConflictField) Then
            If _fieldConflicts(_currentFieldConflictIndex).Resolved Then
                zone.BorderColor = COLOR_FIELD_CURRENT_CONFLICT_RESOLVED
            Else
                zone.BorderColor = COLOR_FIELD_CURRENT_CONFLICT
            End If
        Else
            zone.BorderColor = COLOR_FIELD_CONFLICT
        End If
    End Sub

    ''' <summary>
    ''' Word zones come from the first representation only. They carry the word text as StringTag
    ''' and have no caption and no border, so they are invisible until DisplayTooltip paints them.
    ''' They are appended after the field zones.
    ''' </summary>
    Private Shared Sub CreateWordZones(ByVal viewer As AxMpsViewer, ByVal xDoc As ICscXDocument, ByVal pageIndex As Integer)
        Dim words As ICscXDocWords = xDoc.Representations.ItemByIndex(0).Words
        Dim word As ICscXDocWord
        Dim zone As MpsSelectionZone
        For i As Integer = 0 To words.Count - 1
            word = words.ItemByIndex(i)
            If word.PageIndex = pageIndex Then
                zone = viewer.Zones.Append(word.Left, word.Top, word.Width, word.Height, "")
                zone.StringTag = word.Text
                zone.BackgroundColor = RGB(255, 255, 255)
                zone.BorderVisible = False
            End If
        Next
    End Sub

#End Region

#Region " VC Retrain "

    ''' <summary>
    ''' Disables the form while the Retrain handlers run. Finally re-enables it even if a handler
    ''' throws; the exception then propagates and no message follows. The informational message is
    ''' raised only when the current conflict was Unresolved before the retrain and still is
    ''' afterwards.
    ''' </summary>
    Private Sub RetrainVirtualClass(ByVal resolutionAction As ConflictResolutionAction)
        Dim currentStateUnresolved As Boolean = _currentFieldConflict.State = ConflictState.Unresolved

        Me.Enabled = False
        Try
            RaiseEvent Retrain(_cscClass, _currentFieldConflict, _fieldConflicts, resolutionAction)
        Finally
            Me.Enabled = True
        End Try

        If currentStateUnresolved Then
            If _currentFieldConflict.State = ConflictState.Unresolved Then
                RaiseShowDontAskAgainMessageBox("DontAskForCantResolve", MessageBoxButtons.OK, dlgConflictResolution_lng.ConflictUnresolvable, MessageBoxIcon.Information)
            End If
        End If
    End Sub

#End Region

#Region " Reposition Field "

    ''' <summary>
    ''' Repositions the conflicting field in changingDocument to the words inside the rectangle the
    ''' user dragged, retrains and updates the zones. The return value says whether the field was on
    ''' another page than the one shown, which tells the caller to keep the drawn zone. In that case
    ''' the drawn zone becomes the field zone; otherwise the existing field zone is moved and the
    ''' drawn one is cancelled.
    ''' </summary>
    Private Function OnZoneAdded(ByVal changingDocument As IDocument, ByVal staticDocument As IDocument, ByVal pageIndex As Integer, ByVal changingViewer As AxMpsViewer, ByVal staticViewer As AxMpsViewer, ByVal zoneIndex As Integer, ByVal mouseDownX As Integer, ByVal mouseDownY As Integer, ByVal mouseUpX As Integer, ByVal mouseUpY As Integer) As Boolean
        Dim previousCursor As Cursor = Cursor
        Dim currentFieldConflict As FieldConflict = _fieldConflicts(_currentFieldConflictIndex)
        Dim xdocField As CscXDocField = changingDocument.XDocument.Fields.ItemByName(currentFieldConflict.FieldName)
        ' Computed before the field changes: the field's page before repositioning, compared with
        ' the page on screen.
        Dim fieldHasChangedPages As Boolean = pageIndex <> xdocField.PageIndex
        Try
            ' Only local copies are converted; the stored mouse fields stay in client coordinates.
            changingViewer.Client2Doc(mouseDownX, mouseDownY)
            changingViewer.Client2Doc(mouseUpX, mouseUpY)
            Dim words As ICscXDocWords = dlgConflictResolution.GetWordsInRect(changingDocument.XDocument, pageIndex, mouseDownX, mouseDownY, mouseUpX, mouseUpY)
            ' An empty selection cancels the drawn zone and leaves the field untouched. Finally
            ' still restores the cursor, but no refresh happens.
            If words.Count = 0 Then
                Return False
            End If
            ' The field's earlier training is cleared before the selected words are appended, so
            ' the field holds only the new selection.
            xdocField.ClearForExtractionTraining()
            For i As Integer = 0 To words.Count - 1
                xdocField.Words.Append(words.ItemByIndex(i))
            Next
            Cursor = Cursors.WaitCursor

            'Set trainableextractionmethod
            Dim fieldDef As CscFieldDef = _cscClass.GetFieldDef(xdocField.Name)
            ' Keyword detection runs only when the class has a definition for this field;
            ' otherwise the field keeps just the appended words.
            If fieldDef IsNot Nothing Then
                Dim trainableExtractionMethod As CscTrainableExtractionMethod = fieldDef.GetTrainableExtractionMethod(_cscProject)
                xdocField.DetectKeywords(changingDocument.XDocument, trainableExtractionMethod)
            End If

            ' Retraining may change the conflict's state, which the border colours below read.
            RetrainVirtualClass(ConflictResolutionAction.Reposition)

            ' On the same page the field already has a zone, found by its LongTag. If none
            ' matches, zoneIndex stays -1 and no zone is moved.
            If Not fieldHasChangedPages Then
                zoneIndex = -1
                For i As Integer = 0 To changingViewer.Zones.Count - 1
                    Dim zone As MpsSelectionZone = changingViewer.Zones(i)
                    If zone.LongTag = xdocField.Index Then
                        zoneIndex = i
                        Exit For
                    End If
                Next
            End If
            If zoneIndex >= 0 Then
                Dim zone As MpsSelectionZone = changingViewer.Zones(zoneIndex)
                zone.Left = xdocField.Left - FIELD_PADDING
                zone.Top = xdocField.Top - FIELD_PADDING
                zone.Width = xdocField.Width + 2 * FIELD_PADDING
                zone.Height = xdocField.Height + 2 * FIELD_PADDING
                zone.Text = xdocField.Name & ": " & xdocField.Text

                If currentFieldConflict.Resolved Then
                    zone.BorderColor = COLOR_FIELD_CURRENT_CONFLICT_RESOLVED
                Else
                    zone.BorderColor = COLOR_FIELD_CURRENT_CONFLICT
                End If

                ' A drawn zone taken over as the field zone does not yet have the tags and styling
                ' that CreateZone gives field zones.
                If fieldHasChangedPages Then
                    'If the field is not visible on the current page then the zones have to be recreated
                    zone.LongTag = xdocField.Index
                    zone.StringTag = xdocField.Name
                    zone.BackgroundColor = COLOR_TRANSPARENT
                    zone.BorderWidth = 3
                End If
            End If

            ' The other document's zone for the same field gets the same border colour, so both
            ' sides show the new state.
            xdocField = staticDocument.XDocument.Fields.ItemByName(currentFieldConflict.FieldName)
            For i As Integer = 0 To staticViewer.Zones.Count - 1
                Dim zone As MpsSelectionZone = staticViewer.Zones(i)
                If zone.LongTag = xdocField.Index Then
                    If currentFieldConflict.Resolved Then
                        zone.BorderColor = COLOR_FIELD_CURRENT_CONFLICT_RESOLVED
                    Else
                        zone.BorderColor = COLOR_FIELD_CURRENT_CONFLICT
                    End If
                    Exit For
                End If
            Next
        Catch ex As Exception
            'Catch unexpected click-patterns.
        Finally
            Cursor = previousCursor
        End Try

        ' Rebuilds both viewers' zones from the retrained fields without reloading pages, which
        ' also refreshes navigation, counters and the completion check.
        UpdateView(True, True, False, True)

        Return fieldHasChangedPages
    End Function

#End Region

#Region " Localization "

    ''' <summary>
    ''' The tool keys here must match those in the toolbar layout. The clear-both and delete-both
    ''' buttons appear on both sides and share their texts.
    ''' </summary>
    Private Sub LocalizeToolbar()
        UltraToolbarsManager.Tools("PreviousConflict").SharedProps.Caption = dlgConflictResolution_lng.TOOL_PreviousConflict
        UltraToolbarsManager.Tools("NextConflict").SharedProps.Caption = dlgConflictResolution_lng.TOOL_NextConflict
        UltraToolbarsManager.Tools("MoveToPreviousUnresolvedConflict").SharedProps.Caption = dlgConflictResolution_lng.TOOL_MoveToPreviousConflict
        UltraToolbarsManager.Tools("MoveToNextUnresolvedConflict").SharedProps.Caption = dlgConflictResolution_lng.TOOL_MoveToNextConflict
        UltraToolbarsManager.Tools("ZoomIn").SharedProps.Caption = dlgConflictResolution_lng.TOOL_ZoomIn
        UltraToolbarsManager.Tools("ZoomOut").SharedProps.Caption = dlgConflictResolution_lng.TOOL_ZoomOut
        UltraToolbarsManager.Tools("OnBestFit").SharedProps.Caption = dlgConflictResolution_lng.TOOL_BestFit
        UltraToolbarsManager.Tools("SyncZoom").SharedProps.Caption = dlgConflictResolution_lng.TOOL_SyncZoom
        UltraToolbarsManager.Tools("ShowAllFields").SharedProps.Caption = dlgConflictResolution_lng.TOOL_ShowAllFields
        UltraToolbarsManager.Tools("Help").SharedProps.Caption = dlgConflictResolution_lng.TOOL_Help

        ToolTip.SetToolTip(btnDeleteDocumentLeft, dlgConflictResolution_lng.BUTTON_DeleteLeft)
        ToolTip.SetToolTip(btnDeleteDocumentRight, dlgConflictResolution_lng.BUTTON_DeleteRight)

        ToolTip.SetToolTip(btnClearFieldLeft, dlgConflictResolution_lng.BUTTON_UntrainLeft)
        ToolTip.SetToolTip(btnClearFieldRight, dlgConflictResolution_lng.BUTTON_UntrainRight)

        ToolTip.SetToolTip(btnPreviousPageLeft, dlgConflictResolution_lng.BUTTON_PreviousPage)
        ToolTip.SetToolTip(btnNextPageLeft, dlgConflictResolution_lng.BUTTON_NextPage)
        ToolTip.SetToolTip(btnPreviousPageRight, dlgConflictResolution_lng.BUTTON_PreviousPage)
        ToolTip.SetToolTip(btnNextPageRight, dlgConflictResolution_lng.BUTTON_NextPage)

        ToolTip.SetToolTip(btnDeleteDocumentsLeft, dlgConflictResolution_lng.BUTTON_DeleteBoth)
        ToolTip.SetToolTip(btnDeleteDocumentsRight, dlgConflictResolution_lng.BUTTON_DeleteBoth)
        ToolTip.SetToolTip(btnClearFieldsLeft, dlgConflictResolution_lng.BUTTON_UntrainBoth)
        ToolTip.SetToolTip(btnClearFieldsRight, dlgConflictResolution_lng.BUTTON_UntrainBoth)
    End Sub

#End Region

#Region " Clear Fields "

    Private Sub btnClearFieldLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnClearFieldLeft.Click
        ClearConflictingFieldAndAsk(_currentFieldConflict.LeftDocument)
    End Sub

    Private Sub btnClearFieldRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnClearFieldRight.Click
        ClearConflictingFieldAndAsk(_currentFieldConflict.RightDocument)
    End Sub

    ''' <summary>
    ''' The confirmation names the field and the document's file name. On OK the field is cleared,
    ''' Retrain runs with FieldClear and the zones are rebuilt.
    ''' </summary>
    Private Sub ClearConflictingFieldAndAsk(ByVal document As IDocument)
        Dim xDocField As CscXDocField = document.XDocument.Fields.ItemByName(_currentFieldConflict.FieldName)
        If MsgBoxDontAskAgain("DontAskForUntrainField", dlgConflictResolution_lng.CAPTION_ReallyDeleteField, dlgConflictResolution_lng.MESSAGE_ReallyDeleteField, xDocField.Name, Path.GetFileName(document.AbsoluteFilename)) = Windows.Forms.DialogResult.Cancel Then
            Return
        End If
        Dim prevCursor As Cursor = Cursor
        Cursor = Cursors.WaitCursor
        ClearConflictingField(document)
        RetrainVirtualClass(ConflictResolutionAction.FieldClear)
        UpdateView(True, True, False, True)
        Cursor = prevCursor
    End Sub

    ''' <summary>
    ''' Removes the field's extraction training and marks it as not needing training.
    ''' </summary>
    Private Sub ClearConflictingField(ByVal document As IDocument)
        Dim xDocField As CscXDocField = document.XDocument.Fields.ItemByName(_currentFieldConflict.FieldName)
        xDocField.ClearForExtractionTraining()
        xDocField.TrainingNeeded = False
    End Sub

#End Region

    ''' <summary>
    ''' Counterpart of HideViewers, used when a conflict with both documents present is displayed.
    ''' The page buttons are left for UpdateView to set from the page count.
    ''' </summary>
    Private Sub ShowViewers()
        'Hide any delete message
        lblDeletedLeft.Visible = False
        lblDeletedRight.Visible = False

        'And display the viewers
        LeftViewer.Visible = True
        RightViewer.Visible = True

        'And enabled the buttons
        btnDeleteDocumentLeft.Enabled = True
        btnDeleteDocumentRight.Enabled = True
        btnDeleteDocumentsLeft.Enabled = True
        btnDeleteDocumentsRight.Enabled = True
        btnClearFieldLeft.Enabled = True
        btnClearFieldRight.Enabled = True
        btnClearFieldsLeft.Enabled = True
        btnClearFieldsRight.Enabled = True

        lblLeft2.Enabled = True
        lblRight2.Enabled = True
    End Sub

    ''' <summary>
    ''' Replaces both viewers with hideReason, disables all document, field and page buttons, and
    ''' shows 0 / 0 pages. Neither clicks nor the F9/F10 shortcuts can then act on a conflict
    ''' without pages.
    ''' </summary>
    Private Sub HideViewers(ByVal hideReason As String)
        'Hide the viewers
        LeftViewer.Visible = False
        RightViewer.Visible = False

        lblDeletedLeft.Text = hideReason
        lblDeletedRight.Text = hideReason

        'Display a messsage which side has been deleted
        lblDeletedLeft.Visible = True
        lblDeletedRight.Visible = True

        'Disable the buttons
        btnDeleteDocumentLeft.Enabled = False
        btnDeleteDocumentRight.Enabled = False
        btnDeleteDocumentsLeft.Enabled = False
        btnDeleteDocumentsRight.Enabled = False
        btnClearFieldLeft.Enabled = False
        btnClearFieldRight.Enabled = False
        btnClearFieldsLeft.Enabled = False
        btnClearFieldsRight.Enabled = False
        btnPreviousPageLeft.Enabled = False
        btnNextPageLeft.Enabled = False
        btnPreviousPageRight.Enabled = False
        btnNextPageRight.Enabled = False

        lblPageIndexLeft.Text = dlgConflictResolution_lng.Page & " 0 / 0"
        lblPageIndexRight.Text = dlgConflictResolution_lng.Page & " 0 / 0"

        'Grey out link labels
        lblLeft2.Enabled = False
        lblRight2.Enabled = False
    End Sub

    ''' <summary>
    ''' Shared by the delete-both buttons on each side. Both documents are deleted before a single
    ''' Retrain with DeleteDoc, then the next unresolved conflict is shown.
    ''' </summary>
    Private Sub btnDeleteDocuments_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
       Handles btnDeleteDocumentsLeft.Click, btnDeleteDocumentsRight.Click
        If MsgBoxDontAskAgain("DontAskForDeleteBothDocs", dlgConflictResolution_lng.CAPTION_ReallyDeleteDoc, dlgConflictResolution_lng.MESSAGE_ReallyDeleteBothDocuments) = Windows.Forms.DialogResult.Cancel Then
            Return
        End If
        Dim currentCursor As Cursor = Cursor
        Try
            Cursor = Cursors.WaitCursor
            DeleteDocument(_currentFieldConflict.LeftDocument)
            DeleteDocument(_currentFieldConflict.RightDocument)
            RetrainVirtualClass(ConflictResolutionAction.DeleteDoc)
            MoveToNextUnresolvedConflict()
        Finally
            Cursor = currentCursor
        End Try
    End Sub

    ''' <summary>
    ''' Clears the field in both documents, retrains once with FieldClear and rebuilds the zones.
    ''' </summary>
    Private Sub btnClearFields_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnClearFieldsLeft.Click, btnClearFieldsRight.Click
        If MsgBoxDontAskAgain("DontAskForUntrainBothFields", dlgConflictResolution_lng.CAPTION_ReallyDeleteField, dlgConflictResolution_lng.MESSAGE_ReallyDeleteBothField) = Windows.Forms.DialogResult.Cancel Then
            Return
        End If
        Dim currentCursor As Cursor = Cursor
        Try
            Cursor = Cursors.WaitCursor
            ClearConflictingField(_currentFieldConflict.LeftDocument)
            ClearConflictingField(_currentFieldConflict.RightDocument)
            RetrainVirtualClass(ConflictResolutionAction.FieldClear)
            UpdateView(True, True, False, True)
        Finally
            Cursor = currentCursor
        End Try
    End Sub

    ''' <summary>
    ''' Returns OK without asking when the registry value for registryValueName is anything but "0";
    ''' the default is "0", so with no stored value it asks. The message is formatted with
    ''' messageParameters. "1" is stored only when the user confirms and ticks the don't-ask-again
    ''' box, so a cancel is never remembered.
    ''' </summary>
    Private Function MsgBoxDontAskAgain(ByVal registryValueName As String, ByVal title As String, _
                                        ByVal message As String, ByVal ParamArray messageParameters() As Object) As DialogResult
        Dim returnValue As DialogResult = Windows.Forms.DialogResult.OK
        Dim answer As String = RegistryAccessor.Instance.GetValue(RegRoot & "\\" & REG_SECTION, registryValueName, "0")
        If String.Equals(answer, "0") Then
            Dim dlg As New Galtarix.Shared.dlgNotAgain()
            Dim dontAskAgain As Boolean = False
            dlg.btnOK.Text = dlgConflictResolution_lng.CAPTION_ReallyDeleteYes
            dlg.btnCancel.Text = dlgConflictResolution_lng.CAPTION_ReallyDeleteNo
            returnValue = dlg.ShowNotAgain(Me, title, String.Format(message, messageParameters), dontAskAgain)
            If returnValue <> DialogResult.Cancel Then
                If dontAskAgain Then
                    RegistryAccessor.Instance.SetValue(RegRoot & "\\" & REG_SECTION, registryValueName, "1")
                End If
            End If
        End If
        Return returnValue
    End Function

    ''' <summary>
    ''' Shown runs after Load. The conflict selected by Init is displayed, both viewers are fitted,
    ''' and the panel layout handler is called directly to size the viewers; with _initialized now
    ''' set, that handler fits them once more.
    ''' </summary>
    Private Sub ConflictResolutionDialog_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        DisplayCurrentConflict(_currentFieldConflict)
        OnBestFit()
        SplitContainerMain_Panel2_Resize(Me, Nothing)
    End Sub

End Class
End Namespace
