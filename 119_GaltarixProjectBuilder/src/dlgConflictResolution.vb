' Lets the user work through a list of field-level training conflicts between pairs of training
' documents, showing both documents side by side in ViewerLeft and ViewerRight with zones for
' fields and OCR words. Init supplies the conflicts, class, project and field mapping. Form_Load
' then shows the selected conflict through DisplayCurrentConflict, which loads both documents and
' reaches UpdateGUI and CreateZones to draw pages and zones. A conflict is resolved by drawing a
' new region for the field (OnZoneAdded), by untraining the field, or by deleting a document; each
' path updates the conflict's flags and the shared resolved counters, raises
' ConflictResolveChanged and moves on through MoveToNextConflict. The mbEditing flag marks
' programmatic zoom, scroll and zone changes so that the viewers' event handlers do not echo them
' back.
Imports System.IO
Imports Infragistics.Win.UltraWinToolbars
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Shared
Imports Galtarix.Locator
Imports Galtarix.Mailroom.Common
Imports Galtarix.Cascade.Stat
Imports Galtarix.ProjectExtension
Imports Galtarix.Memphis.Viewer

''' <summary>
''' Init must run before the form is shown, because Form_Load reads mConflicts, mFieldMapping and
''' mClass straight away.
''' </summary>
Public Class dlgConflictResolution
    ''' <summary>
    ''' Help context number that OnShowHelp passes to ShowWebHelp.
    ''' </summary>
    Private Const CONTEXT_ID As Integer = 80
    ''' <summary>
    ''' User registry section that holds the saved window geometry and the "don't ask again" choices
    ''' of MsgBoxDontAskAgain.
    ''' </summary>
    Private Const REG_SECTION As String = "DlgConflictResolution"

    ''' <summary>
    ''' Margin added on each side of a field zone; CreateZones and OnZoneAdded grow width and height
    ''' by 20, which is twice this value.
    ''' </summary>
    Private Const FIELD_PADDING As Integer = 10

    ''' <summary>
    ''' Zone colours are built with the VB RGB function and go to BorderColor or BackgroundColor of
    ''' viewer zones; CreateZones and OnZoneAdded pick a border colour by conflict state, and
    ''' DisplayTooltip paints COLOR_TEXT behind selected words.
    ''' </summary>
    Dim COLOR_TRANSPARENT As UInteger = RGB(&HFF, &HFF, &HFF)
    Dim COLOR_FIELD_OK As UInteger = RGB(&H0, &HFF, &H0)
    Dim COLOR_FIELD_CONFLICT As UInteger = RGB(&HFF, &HFF, &H0)
    Dim COLOR_FIELD_CONFLICT_RESOLVED As UInteger = RGB(&H0, &H0, &HFF)
    Dim COLOR_FIELD_CURRENT_CONFLICT As UInteger = RGB(&HFF, &H0, &H0)
    Dim COLOR_FIELD_CURRENT_CONFLICT_RESOLVED As UInteger = RGB(&H0, &HFF, &HFF)
    Dim COLOR_TEXT As UInteger = RGB(&HFA, &H7D, &H19)

    ''' <summary>
    ''' Set at the end of Form_Load; until then the resize handler only lays out the viewers and
    ''' does not read or restore zoom modes.
    ''' </summary>
    Private mbInitialized As Boolean = False
    ''' <summary>
    ''' Re-entrancy guard that is True while the code itself changes zoom, scroll position or zones.
    ''' The ZoneAdded, OffsetChanged and ZoomChanged handlers return at once while it is set, so a
    ''' synchronised change does not bounce back to the viewer that started it.
    ''' </summary>
    Private mbEditing As Boolean = False
    ''' <summary>
    ''' Set whenever a training document is saved; callers read it through HasChanged after the
    ''' dialog closes.
    ''' </summary>
    Private mbChanged As Boolean = False
    Private mWidth As Integer
    Private mHeight As Integer
    Private mLeft As Integer
    Private mTop As Integer
    Private mWindowState As Integer

    ''' <summary>
    ''' Paths of the document pair currently on screen. DisplayCurrentConflict compares them with
    ''' the next conflict's paths so that it rewrites the file labels only when the pair changes.
    ''' </summary>
    Private mFilename1 As String = ""
    Private mFilename2 As String = ""
    Private mXDoc1 As CscXDocument
    Private mXDoc2 As CscXDocument
    ''' <summary>
    ''' Page objects shown in each viewer; Nothing when the conflict field has no page, and
    ''' UpdateGUI then clears that viewer's document.
    ''' </summary>
    Private mCPage1 As ICscCDocPage
    Private mCPage2 As ICscCDocPage
    ''' <summary>
    ''' Zero-based page index per side; -1 until FindPagesForCurrentConflict finds the field's page.
    ''' </summary>
    Private mPageIndex1 As Integer = -1
    Private mPageIndex2 As Integer = -1
    ''' <summary>
    ''' Drag state per viewer, in viewer client coordinates. DisplayTooltip reads the mouse-down
    ''' point during a drag, and OnZoneAdded reads both the down and up points.
    ''' </summary>
    Private mIsMouseDownLeft As Boolean = False
    Private mIsMouseDownRight As Boolean = False
    Private mMouseDownLeftX As Integer
    Private mMouseDownLeftY As Integer
    Private mMouseDownRightX As Integer
    Private mMouseDownRightY As Integer
    Private mMouseUpLeftX As Integer
    Private mMouseUpLeftY As Integer
    Private mMouseUpRightX As Integer
    Private mMouseUpRightY As Integer

    ''' <summary>
    ''' Indices into the viewer's Zones of word zones painted with COLOR_TEXT during a drag, kept so
    ''' that their background can be reset later.
    ''' </summary>
    Private mHighlights1 As List(Of Integer)
    Private mHighlights2 As List(Of Integer)
    ''' <summary>
    ''' The conflict list passed to Init; mCurrentConflictIndex selects the entry that is shown and
    ''' is used as an index into this list throughout.
    ''' </summary>
    Private mConflicts As List(Of FieldLevelConflict)
    Private mCurrentConflictIndex As Integer = -1

    ''' <summary>
    ''' Maps a conflict's FieldName to the field name used in the training documents and in labels.
    ''' A conflict whose FieldName has no key is treated as a field that no longer exists and is
    ''' resolved by deletion.
    ''' </summary>
    Private mFieldMapping As Dictionary(Of String, String)
    ''' <summary>
    ''' Paths of documents saved or deleted in this session. IsDirty uses them to re-check conflicts
    ''' whose documents changed after the conflict was last judged.
    ''' </summary>
    Private mDirtyDocuments As New List(Of String)
    ''' <summary>
    ''' Files already repaired by HandleChangedFieldNames(String), so that a file shared by several
    ''' conflicts is loaded and saved at most once.
    ''' </summary>
    Private mSeenDocuments As New List(Of String)

    Private mClass As CscClass
    Private mProject As CscProject

    ''' <summary>
    ''' mConflictsResolvedCount is kept equal to the sum of the three category counters: every place
    ''' that changes a category counter changes the total by the same amount, and
    ''' AdjustResolvedConflicts moves a conflict between categories without counting it twice.
    ''' </summary>
    Private mConflictsResolvedCount As Integer = 0
    Private mConflictsResolvedByCorrectionCount As Integer = 0
    Private mConflictsResolvedByDeletionCount As Integer = 0
    Private mConflictsResolvedIndirectCount As Integer = 0

    ''' <summary>
    ''' These flags only choose which completion message Done shows.
    ''' </summary>
    Private mbTableConflictsSkipped As Boolean = False
    Private mbVendorConflictsSkipped As Boolean = False

    ''' <summary>
    ''' Ensures that the changed-field-names prompt appears at most once per dialog instance.
    ''' </summary>
    Private mHandledChangedFieldNames As Boolean = False

    ''' <summary>
    ''' Localized strings for labels, tool captions, tooltips and message boxes come from this
    ''' resource set.
    ''' </summary>
    Private m_oResMgr As New System.Resources.ResourceManager("Galtarix.ProjectBuilder.dlgConflictResolution_lng", GetType(dlgConflictResolution).Module.Assembly)

    ''' <summary>
    ''' ConflictResolveChanged is raised each time a conflict's Resolved flag changes in either
    ''' direction. DocumentDeleted carries the deleted document path, and UnloadPDF is raised before
    ''' a PDF-backed document is deleted.
    ''' </summary>
    Public Event ConflictResolveChanged(ByVal Resolved As Boolean, ByVal ConflictFileName As String, ByVal Id As String, ByVal FieldName As String)
    Public Event DocumentDeleted(ByVal FileName As String)
    Public Event UnloadPDF()

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Stores the geometry and window state that Form_Load reads back on the next opening.
    ''' </summary>
    Private Sub dlgConflictResolution_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' save size and position
        Registry.Instance.SaveUserSettings(oIApplication.RegRoot, REG_SECTION, "Left", Left)
        Registry.Instance.SaveUserSettings(oIApplication.RegRoot, REG_SECTION, "Top", Top)
        Registry.Instance.SaveUserSettings(oIApplication.RegRoot, REG_SECTION, "Width", Size.Width)
        Registry.Instance.SaveUserSettings(oIApplication.RegRoot, REG_SECTION, "Height", Size.Height)
        Registry.Instance.SaveUserSettings(oIApplication.RegRoot, REG_SECTION, "Startup", WindowState)
    End Sub

    ' Form.Load event handler
    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim screenFromDx As Integer
        Dim screenFromDy As Integer
        Dim monitorR As Integer
        Dim monitorB As Integer
        Dim scr As Screen
        Dim arrScr() As Screen
        Dim screenIndex As Integer
        Dim dx As Integer
        Dim minWidth As Integer
        Dim minHeight As Integer

        ' The current form values serve as defaults when no setting has been stored yet.
        mLeft = Registry.Instance.GetUserSettings(oIApplication.RegRoot, REG_SECTION, "Left", Left)
        mTop = Registry.Instance.GetUserSettings(oIApplication.RegRoot, REG_SECTION, "Top", Top)
        mWidth = Registry.Instance.GetUserSettings(oIApplication.RegRoot, REG_SECTION, "Width", Size.Width)
        mHeight = Registry.Instance.GetUserSettings(oIApplication.RegRoot, REG_SECTION, "Height", Size.Height)
        mWindowState = Registry.Instance.GetUserSettings(oIApplication.RegRoot, REG_SECTION, "Startup", WindowState)

        ' Place window main screen
        arrScr = Screen.AllScreens
        ' Builds the union rectangle of all monitors: the smallest left and top and the largest
        ' right and bottom.
        screenFromDx = Integer.MaxValue
        screenFromDy = Integer.MaxValue
        monitorR = Integer.MinValue
        monitorB = Integer.MinValue
        For screenIndex = 0 To arrScr.Length - 1
            scr = arrScr(screenIndex)
            If scr.Bounds.Left < screenFromDx Then
                screenFromDx = scr.Bounds.Left
            End If
            If scr.Bounds.Right > monitorR Then
                monitorR = scr.Bounds.Right
            End If
            If scr.Bounds.Top < screenFromDy Then
                screenFromDy = scr.Bounds.Top
            End If
            If scr.Bounds.Bottom > monitorB Then
                monitorB = scr.Bounds.Bottom
            End If
        Next
        ' The restored position is pulled back so that at least 250 pixels of width and 400 of
        ' height lie inside the monitor union. For example, with the union starting at x 0, a
        ' saved Left of -900 and Width of 1000 gives -900 + 1000 - 250 = -150, so Left moves by
        ' 150 to -750 and the rightmost 250 pixels are on screen.
        minWidth = 250
        minHeight = 400
        If (mLeft + mWidth - minWidth) < screenFromDx Then
            dx = screenFromDx - (mLeft + mWidth - minWidth)
            mLeft += dx
        End If
        ' Example: with the union ending at x 1920 and Left 1800, dx = 1800 + 250 - 1920 = 130 and
        ' Left becomes 1670.
        If mLeft + minWidth > monitorR Then
            dx = mLeft + minWidth - monitorR
            mLeft -= dx
        End If
        If mTop < screenFromDy Then
            dx = screenFromDy - mTop
            mTop += dx
        End If
        ' Same idea vertically: a Top of 900 on a union ending at y 1080 gives dx = 900 + 400 -
        ' 1080 = 220, so Top becomes 680.
        If mTop + minHeight > monitorB Then
            dx = mTop + minHeight - monitorB
            mTop -= dx
        End If

        WindowState = mWindowState
        Size = New Size(mWidth, mHeight)
        Location = New Point(mLeft, mTop)

        ' Create state of sync zoom button
        CType(UltraToolbarsManager.Tools("SyncZoom"), StateButtonTool).Checked = True
        ' Create state of ShowAllfields button
        CType(UltraToolbarsManager.Tools("ShowAllFields"), StateButtonTool).Checked = False

        ' The lists must exist before DisplayCurrentConflict runs, because UpdateGUI clears them
        ' on every call.
        mHighlights1 = New List(Of Integer)
        mHighlights2 = New List(Of Integer)

        ' Shows the conflict chosen in Init; when that conflict is resolved by deletion or
        ' indirectly, the call returns False and only the hidden-viewer state is shown.
        If DisplayCurrentConflict(False) Then
            FindPagesForCurrentConflict()
        End If

        ' Best fit is set with the guard raised so that the resulting ZoomChanged events do not
        ' copy one viewer's zoom onto the other.
        mbEditing = True
        ViewerLeft.ZoomMode = MpsZoomMode.MPS_ZOOM_MODE_BEST_FIT
        ViewerRight.ZoomMode = MpsZoomMode.MPS_ZOOM_MODE_BEST_FIT
        mbEditing = False

        ' Lays out both viewers once; mbInitialized is still False here, so the handler does not
        ' try to restore zoom modes.
        SplitContainerMain_Panel2_Resize(Me, Nothing)

        LocalizeToolbar()

        mbInitialized = True
    End Sub

    Private Sub SplitContainerMain_Panel2_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles SplitContainerMain.Panel2.Resize
        Dim zoomModeLeft As MpsZoomMode
        Dim zoomModeRight As MpsZoomMode

        ' Zoom modes are read before the viewers are resized so that best fit can be applied again
        ' afterwards at the new size; before initialization the viewers have no mode worth
        ' keeping.
        If mbInitialized Then
            zoomModeLeft = ViewerLeft.ZoomMode
            zoomModeRight = ViewerRight.ZoomMode
        End If

        ' Each viewer fills its split panel except for a 53-pixel band at the top, starting one
        ' pixel left of the panel edge.
        ViewerLeft.Left = -1
        ViewerLeft.Top = 53
        ViewerLeft.Width = SplitContainerMain.Panel1.Width
        ViewerLeft.Height = SplitContainerMain.Panel1.Height - 54

        ViewerRight.Left = -1
        ViewerRight.Top = 53
        ViewerRight.Width = SplitContainerMain.Panel2.Width
        ViewerRight.Height = SplitContainerMain.Panel2.Height - 54

        ' Only viewers that were in best-fit mode are refitted; a manual zoom level is left as it
        ' was.
        If mbInitialized Then
            mbEditing = True
            If zoomModeLeft = MpsZoomMode.MPS_ZOOM_MODE_BEST_FIT Then
                ViewerLeft.ZoomMode = MpsZoomMode.MPS_ZOOM_MODE_BEST_FIT
            End If
            If zoomModeRight = MpsZoomMode.MPS_ZOOM_MODE_BEST_FIT Then
                ViewerRight.ZoomMode = MpsZoomMode.MPS_ZOOM_MODE_BEST_FIT
            End If
            mbEditing = False
        End If
    End Sub

    ''' <summary>
    ''' A zone drawn by the user on the left viewer is handed to OnZoneAdded with the left document
    ''' as the edited one. The new zone is cancelled unless OnZoneAdded returns True; zones appended
    ''' by CreateZones arrive while mbEditing is set and are ignored.
    ''' </summary>
    Private Sub ViewerLeft_ZoneAdded(ByVal sender As Object, ByVal e As Galtarix.Memphis.Viewer._IMpsViewerEvents_ZoneAddedEvent) Handles ViewerLeft.ZoneAdded
        If mbEditing Then
            Exit Sub
        End If
        e.bCancel = Not OnZoneAdded(mXDoc1, mXDoc2, mPageIndex1, ViewerLeft, ViewerRight, e.zoneIndex, mMouseDownLeftX, mMouseDownLeftY, mMouseUpLeftX, mMouseUpLeftY)
    End Sub

    ''' <summary>
    ''' Mirror of the left handler, with the documents, viewers and mouse points swapped.
    ''' </summary>
    Private Sub ViewerRight_ZoneAdded(ByVal sender As Object, ByVal e As Galtarix.Memphis.Viewer._IMpsViewerEvents_ZoneAddedEvent) Handles ViewerRight.ZoneAdded
        If mbEditing Then
            Exit Sub
        End If
        e.bCancel = Not OnZoneAdded(mXDoc2, mXDoc1, mPageIndex2, ViewerRight, ViewerLeft, e.zoneIndex, mMouseDownRightX, mMouseDownRightY, mMouseUpRightX, mMouseUpRightY)
    End Sub

    ''' <summary>
    ''' Keyboard shortcuts: Ctrl+F9 and Ctrl+F10 delete the left or right document, Shift+F9 and
    ''' Shift+F10 untrain the field on that side, and F1 opens help. The Enabled checks keep
    ''' shortcuts blocked whenever HideViewers has disabled the matching buttons.
    ''' </summary>
    Private Sub Form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Control Then
            If e.KeyData = (Keys.F9 Or Keys.Control) Then
                If btnDeleteLeft.Enabled Then btnDeleteLeft_Click(sender, e)
            ElseIf e.KeyData = (Keys.F10 Or Keys.Control) Then
                If btnDeleteRight.Enabled Then btnDeleteRight_Click(sender, e)
            End If
        ElseIf e.Shift Then
            If e.KeyData = (Keys.F9 Or Keys.Shift) Then
                If btnUntrainLeft.Enabled Then btnUntrainLeft_Click(sender, e)
            ElseIf e.KeyData = (Keys.F10 Or Keys.Shift) Then
                If btnUntrainRight.Enabled Then btnUntrainRight_Click(sender, e)
            End If
        Else
            If e.KeyCode = Keys.F1 Then
                OnShowHelp()
            End If
        End If
    End Sub

    ''' <summary>
    ''' When SyncZoom is checked, a scroll in the left viewer is copied to the right one; the guard
    ''' stops the right viewer's OffsetChanged from scrolling the left one again.
    ''' </summary>
    Private Sub ViewerLeft_OffsetChanged(ByVal sender As Object, ByVal e As Galtarix.Memphis.Viewer._IMpsViewerEvents_OffsetChangedEvent) Handles ViewerLeft.OffsetChanged
        If Not CType(UltraToolbarsManager.Tools("SyncZoom"), StateButtonTool).Checked Then
            Exit Sub
        End If
        If mbEditing Then
            Exit Sub
        End If

        mbEditing = True
        ViewerRight.ScrollTo(ViewerLeft.ScrollOffsetX, ViewerLeft.ScrollOffsetY)
        mbEditing = False
    End Sub

    Private Sub ViewerRight_OffsetChanged(ByVal sender As Object, ByVal e As Galtarix.Memphis.Viewer._IMpsViewerEvents_OffsetChangedEvent) Handles ViewerRight.OffsetChanged
        If Not CType(UltraToolbarsManager.Tools("SyncZoom"), StateButtonTool).Checked Then
            Exit Sub
        End If
        If mbEditing Then
            Exit Sub
        End If

        mbEditing = True
        ViewerLeft.ScrollTo(ViewerRight.ScrollOffsetX, ViewerRight.ScrollOffsetY)
        mbEditing = False
    End Sub

    ''' <summary>
    ''' Zoom is copied across in the same guarded way, so a single ZoomIn on the left viewer also
    ''' zooms the right viewer while SyncZoom is checked.
    ''' </summary>
    Private Sub ViewerLeft_ZoomChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewerLeft.ZoomChanged
        If Not CType(UltraToolbarsManager.Tools("SyncZoom"), StateButtonTool).Checked Then
            Exit Sub
        End If
        If mbEditing Then
            Exit Sub
        End If

        mbEditing = True
        ViewerRight.Zoom = ViewerLeft.Zoom
        mbEditing = False
    End Sub

    Private Sub ViewerRight_ZoomChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewerRight.ZoomChanged
        If Not CType(UltraToolbarsManager.Tools("SyncZoom"), StateButtonTool).Checked Then
            Exit Sub
        End If
        If mbEditing Then
            Exit Sub
        End If

        mbEditing = True
        ViewerLeft.Zoom = ViewerRight.Zoom
        mbEditing = False
    End Sub

    ' Toolbar UltraToolbarsManager.ToolClick event handler
    Private Sub UltraToolbarsManager_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager.ToolClick
        ' Toolbar navigation passes ForceSkip False, so stepping onto a resolved conflict shows it
        ' with hidden viewers instead of skipping past it.
        Dim sToolKey As String = e.Tool.Key

        Select Case sToolKey
            Case "PreviousConflict"
                OnPreviousConflict(False)
            Case "NextConflict"
                OnNextConflict(False)
            Case "ZoomIn"
                OnZoomIn()
            Case "ZoomOut"
                OnZoomOut()
            Case "BestFit"
                OnBestFit()
            Case "SyncZoom"
                OnSyncZoom()
            Case "ShowAllFields"
                OnShowAllFields()
            Case "Help"
                OnShowHelp()
        End Select
    End Sub

    ''' <summary>
    ''' Both delete buttons lead to DeleteDocument, which asks for confirmation and then moves to
    ''' another conflict.
    ''' </summary>
    Private Sub btnDeleteLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteLeft.Click
        DeleteDocument(mXDoc1)
    End Sub

    Private Sub btnDeleteRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteRight.Click
        DeleteDocument(mXDoc2)
    End Sub

    Private Sub btnPreviousPageLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreviousPageLeft.Click
        ' The index is clamped to the page range; the page is reloaded and only the left side is
        ' redrawn, with page and zones.
        If mPageIndex1 > 0 Then
            mPageIndex1 -= 1
        End If

        mCPage1 = mXDoc1.CDoc.Pages.ItemByIndex(mPageIndex1)
        UpdateGUI(True, False, True, True)
    End Sub

    Private Sub btnNextPageLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNextPageLeft.Click
        If mPageIndex1 < mXDoc1.CDoc.Pages.Count - 1 Then
            mPageIndex1 += 1
        End If

        mCPage1 = mXDoc1.CDoc.Pages.ItemByIndex(mPageIndex1)
        UpdateGUI(True, False, True, True)
    End Sub

    Private Sub btnPreviousPageRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreviousPageRight.Click
        If mPageIndex2 > 0 Then
            mPageIndex2 -= 1
        End If

        mCPage2 = mXDoc2.CDoc.Pages.ItemByIndex(mPageIndex2)
        UpdateGUI(False, True, True, True)
    End Sub

    Private Sub btnNextPageRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNextPageRight.Click
        If mPageIndex2 < mXDoc2.CDoc.Pages.Count - 1 Then
            mPageIndex2 += 1
        End If

        mCPage2 = mXDoc2.CDoc.Pages.ItemByIndex(mPageIndex2)
        UpdateGUI(False, True, True, True)
    End Sub

    ''' <summary>
    ''' Mouse moves either show the tooltip of the zone under the cursor or, during a drag,
    ''' highlight the words being selected.
    ''' </summary>
    Private Sub ViewerLeft_MouseMoveEvent(ByVal sender As Object, ByVal e As Galtarix.Memphis.Viewer._IMpsViewerEvents_MouseMoveEvent) Handles ViewerLeft.MouseMoveEvent
        DisplayTooltip(mXDoc1, mPageIndex1, ViewerLeft, e.zoneIndex, mIsMouseDownLeft, mMouseDownLeftX, mMouseDownLeftY, e.x, e.y, mHighlights1)
    End Sub

    Private Sub ViewerRight_MouseMoveEvent(ByVal sender As Object, ByVal e As Galtarix.Memphis.Viewer._IMpsViewerEvents_MouseMoveEvent) Handles ViewerRight.MouseMoveEvent
        DisplayTooltip(mXDoc2, mPageIndex2, ViewerRight, e.zoneIndex, mIsMouseDownRight, mMouseDownRightX, mMouseDownRightY, e.x, e.y, mHighlights2)
    End Sub

    ''' <summary>
    ''' The press point is kept in client coordinates for DisplayTooltip and OnZoneAdded.
    ''' </summary>
    Private Sub ViewerLeft_MouseDownEvent(ByVal sender As Object, ByVal e As Galtarix.Memphis.Viewer._IMpsViewerEvents_MouseDownEvent) Handles ViewerLeft.MouseDownEvent
        mIsMouseDownLeft = True
        mMouseDownLeftX = e.x
        mMouseDownLeftY = e.y
    End Sub

    ''' <summary>
    ''' Releasing the button ends the drag, records the release point for OnZoneAdded and removes
    ''' the drag highlighting.
    ''' </summary>
    Private Sub ViewerLeft_MouseUpEvent(ByVal sender As Object, ByVal e As Galtarix.Memphis.Viewer._IMpsViewerEvents_MouseUpEvent) Handles ViewerLeft.MouseUpEvent
        mIsMouseDownLeft = False
        mMouseUpLeftX = e.x
        mMouseUpLeftY = e.y
        ClearTooltip(ViewerLeft, mHighlights1)
    End Sub

    Private Sub ViewerRight_MouseDownEvent(ByVal sender As Object, ByVal e As Galtarix.Memphis.Viewer._IMpsViewerEvents_MouseDownEvent) Handles ViewerRight.MouseDownEvent
        mIsMouseDownRight = True
        mMouseDownRightX = e.x
        mMouseDownRightY = e.y
    End Sub

    Private Sub ViewerRight_MouseUpEvent(ByVal sender As Object, ByVal e As Galtarix.Memphis.Viewer._IMpsViewerEvents_MouseUpEvent) Handles ViewerRight.MouseUpEvent
        mIsMouseDownRight = False
        mMouseUpRightX = e.x
        mMouseUpRightY = e.y
        ClearTooltip(ViewerRight, mHighlights2)
    End Sub

    ''' <summary>
    ''' Stores the data for the dialog before it is shown. Form_Load indexes the list at the
    ''' selected position straight away, so the list must not be empty.
    ''' </summary>
    Public Sub Init(ByVal conflictList As List(Of FieldLevelConflict), ByVal selectedindex As Integer, ByVal oClass As CscClass, ByVal oProject As CscProject, ByVal FieldMapping As Dictionary(Of String, String), ByVal bTableConflictsSkipped As Boolean, ByVal bVendorConflictsSkipped As Boolean)
        mClass = oClass
        mProject = oProject
        mFieldMapping = FieldMapping
        mbTableConflictsSkipped = bTableConflictsSkipped
        mbVendorConflictsSkipped = bVendorConflictsSkipped

        mConflicts = conflictList
        mCurrentConflictIndex = selectedindex
        ' A selected index of -1 means no selection and starts at the first conflict.
        If mCurrentConflictIndex = -1 Then
            mCurrentConflictIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' True once any training document has been saved from this dialog.
    ''' </summary>
    Public Function HasChanged() As Boolean
        Return mbChanged
    End Function

    ''' <summary>
    ''' Loads and shows the conflict at mCurrentConflictIndex. Returns True when both documents are
    ''' open and displayed. Returns False when the conflict is, or has just become, resolved by
    ''' deletion or indirectly; with ForceSkip set, nothing is shown in that case, so that
    ''' navigation can skip on silently.
    ''' </summary>
    Private Function DisplayCurrentConflict(ByVal ForceSkip As Boolean) As Boolean
        Dim oConflict As FieldLevelConflict
        Dim sDisplayFieldName As String

        oConflict = mConflicts(mCurrentConflictIndex)

        ' The cursor is reset to default on every return path below.
        Me.Cursor = Cursors.WaitCursor

        ' Open documents
        If (GetPath1(oConflict) <> mFilename1) Or (GetPath2(oConflict) <> mFilename2) Then
            ' GetPath1 and GetPath2 also cache the computed paths on the conflict object.
            mFilename1 = GetPath1(oConflict)
            mFilename2 = GetPath2(oConflict)

            ' A missing file marks every conflict that refers to it as resolved by deletion
            ' through the "<DOC>" marker. Because that includes this conflict, its
            ' ResolvedByDeletion is already True when the second file is checked, so at most one
            ' warning appears per call.
            If Not oConflict.ResolvedByDeletion AndAlso Not System.IO.File.Exists(mFilename1) Then
                AdjustResolvedConflicts(mFilename1, "<DOC>")
                lblLeft.Text = ""
                lblLeft2.Text = ""
                lblRight.Text = ""
                lblRight2.Text = ""
                MsgBox(String.Format(m_oResMgr.GetString("FileNotFoundPleaseRetrain"), mFilename1), MsgBoxStyle.OkOnly, m_IOEM.MsgBoxTitle)
            End If
            If Not oConflict.ResolvedByDeletion AndAlso Not System.IO.File.Exists(mFilename2) Then
                AdjustResolvedConflicts(mFilename2, "<DOC>")
                lblLeft.Text = ""
                lblLeft2.Text = ""
                lblRight.Text = ""
                lblRight2.Text = ""
                MsgBox(String.Format(m_oResMgr.GetString("FileNotFoundPleaseRetrain"), mFilename2), MsgBoxStyle.OkOnly, m_IOEM.MsgBoxTitle)
            End If

            ' Labels show "subfolder - file name" when the conflict has a subfolder, otherwise
            ' just the file name.
            If oConflict.Subfolder1.Length > 0 Then
                lblLeft.Text = oConflict.Subfolder1 & " - " & oConflict.FileName1
            Else
                lblLeft.Text = oConflict.FileName1
            End If

            If oConflict.Subfolder2.Length > 0 Then
                lblRight.Text = oConflict.Subfolder2 & " - " & oConflict.FileName2
            Else
                lblRight.Text = oConflict.FileName2
            End If
        End If

        ' A field with no mapping entry no longer exists, so the conflict is settled as a
        ' deletion, counted in both the total and the deletion counter, and reported to listeners.
        If Not oConflict.ResolvedByDeletion AndAlso Not mFieldMapping.ContainsKey(oConflict.FieldName) Then
            oConflict.Resolved = True
            mConflictsResolvedCount += 1
            oConflict.ResolvedByDeletion = True
            mConflictsResolvedByDeletionCount += 1
            RaiseEvent ConflictResolveChanged(True, oConflict.ConflictFileName, oConflict.Id, oConflict.FieldName)
            ' forget document because field does not exist anymore
            lblLeft.Text = ""
            lblLeft2.Text = ""
            lblRight.Text = ""
            lblRight2.Text = ""
        End If

        ' Load documents if not resolved by deletion and if not resolved indirect
        If oConflict.ResolvedByDeletion Or oConflict.ResolvedIndirect Then
            ' Resolved-by-deletion or indirect conflicts keep no documents open, which is why
            ' UpdateGUI is called below with pages and zones switched off.
            mXDoc1 = Nothing
            mXDoc2 = Nothing
        Else
            ' Both documents are loaded fresh on each call, even when the file pair is unchanged,
            ' so that edits saved by earlier actions are seen.
            mXDoc1 = New CscXDocument
            mXDoc1.Load(mFilename1)
            mXDoc2 = New CscXDocument
            mXDoc2.Load(mFilename2)
        End If

        ' Display field names
        sDisplayFieldName = ""
        ' Both field labels show the mapped field name; an unmapped field leaves them empty.
        If mFieldMapping.ContainsKey(oConflict.FieldName) Then
            sDisplayFieldName = m_oResMgr.GetString("Conflicted:") & " " & mFieldMapping(oConflict.FieldName)
        End If
        lblLeft2.Text = sDisplayFieldName
        lblRight2.Text = sDisplayFieldName


        ' UpdateGUI with UpdateLeft and UpdateRight but no pages or zones only refreshes counters
        ' and navigation, so the documents being Nothing here is not read.
        If oConflict.ResolvedByDeletion Or oConflict.ResolvedIndirect Then
            ' just exit
            If Not ForceSkip Then
                HideViewers(HiddenType.Deleted)
                UpdateGUI(True, True, False, False)
            End If
            Me.Cursor = Cursors.Default
            Return False
        ElseIf Not oConflict.Resolved And IsDirty(oConflict) Then
            If Not AreInConflict(mXDoc2, mXDoc1, oConflict.FieldName, mClass, mProject) Then
                oConflict.Resolved = True
                mConflictsResolvedCount += 1
                oConflict.ResolvedIndirect = True
                mConflictsResolvedIndirectCount += 1
                RaiseEvent ConflictResolveChanged(True, oConflict.ConflictFileName, oConflict.Id, oConflict.FieldName)

                If Not ForceSkip Then
                    HideViewers(HiddenType.Deleted)
                    UpdateGUI(True, True, False, False)
                End If
                Me.Cursor = Cursors.Default
                Return False
            End If
        End If

        ' Only a still-open or user-resolved conflict reaches this point and gets visible viewers,
        ' page lookup and a full redraw.
        ShowViewers()
        FindPagesForCurrentConflict()
        UpdateGUI(True, True, True, True)
        Me.Cursor = Cursors.Default
        Return True
    End Function

    ''' <summary>
    ''' Opens the product's web help at this dialog's context number.
    ''' </summary>
    Private Sub OnShowHelp()
        Galtarix.Shared.modHelp.ShowWebHelp(CONTEXT_ID, "ProjectBuilder", GetWebHelpRegistryPath(m_IOEM.RegSection), "HelpRootPath", Galtarix.Shared.modMain.AppTitle)
    End Sub

    ''' <summary>
    ''' Steps back one conflict. With ForceSkip, it keeps stepping back until DisplayCurrentConflict
    ''' returns True or the first entry is reached. At the first entry it redisplays that entry with
    ''' ForceSkip False and returns False, leaving mCurrentConflictIndex at wherever the search
    ''' stopped.
    ''' </summary>
    Private Function OnPreviousConflict(ByVal ForceSkip As Boolean) As Boolean
        If mCurrentConflictIndex > 0 Then
            mCurrentConflictIndex -= 1
            If Not DisplayCurrentConflict(ForceSkip) Then
                If ForceSkip Then
                    ' Recursion
                    Return OnPreviousConflict(True)
                Else
                    Return False
                End If
            End If
            Return True
        Else
            ' At the start of the list the current conflict is shown again, so the screen reflects
            ' its latest state.
            DisplayCurrentConflict(False)
        End If
        Return False
    End Function

    ''' <summary>
    ''' Forward counterpart of OnPreviousConflict. Example with 5 conflicts, ForceSkip True, current
    ''' index 2, and entries 3 and 4 resolved: index 3 fails, the recursion moves to 4, which fails,
    ''' then index 4 is the last, so entry 4 is redisplayed and False is returned with the index
    ''' left at 4.
    ''' </summary>
    Private Function OnNextConflict(ByVal ForceSkip As Boolean) As Boolean
        If mCurrentConflictIndex < mConflicts.Count - 1 Then
            mCurrentConflictIndex += 1
            If Not DisplayCurrentConflict(ForceSkip) Then
                If ForceSkip Then
                    ' Recursion
                    Return OnNextConflict(True)
                Else
                    Return False
                End If
            End If
            Return True
        Else
            DisplayCurrentConflict(False)
        End If
        Return False
    End Function

    ''' <summary>
    ''' Only the left viewer is zoomed; the right one follows through ViewerLeft_ZoomChanged when
    ''' SyncZoom is checked.
    ''' </summary>
    Private Sub OnZoomIn()
        ViewerLeft.ZoomIn()
    End Sub

    Private Sub OnZoomOut()
        ViewerLeft.ZoomOut()
    End Sub

    ''' <summary>
    ''' Both viewers are set to best fit under the guard so that neither copies its zoom onto the
    ''' other.
    ''' </summary>
    Private Sub OnBestFit()
        mbEditing = True
        ViewerLeft.ZoomMode = MpsZoomMode.MPS_ZOOM_MODE_BEST_FIT
        ViewerRight.ZoomMode = MpsZoomMode.MPS_ZOOM_MODE_BEST_FIT
        mbEditing = False
    End Sub

    ''' <summary>
    ''' Runs after the toolbar has toggled the button; turning sync on aligns the right viewer's
    ''' zoom and scroll with the left one, and turning it off changes nothing.
    ''' </summary>
    Private Sub OnSyncZoom()
        If CType(UltraToolbarsManager.Tools("SyncZoom"), StateButtonTool).Checked Then
            mbEditing = True
            ViewerRight.Zoom = ViewerLeft.Zoom
            ViewerRight.ScrollTo(ViewerLeft.ScrollOffsetX, ViewerLeft.ScrollOffsetY)
            mbEditing = False
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the zones on both sides without reloading pages, so the ShowAllFields state takes
    ''' effect.
    ''' </summary>
    Private Sub OnShowAllFields()
        UpdateGUI(True, True, False, True)
    End Sub

    ' Update the complete GUI
    Private Sub UpdateGUI(ByVal UpdateLeft As Boolean, ByVal UpdateRight As Boolean, ByVal UpdatePages As Boolean, ByVal UpdateZones As Boolean)
        ' Redraws the selected parts of the dialog. UpdateLeft or UpdateRight together with
        ' UpdatePages or UpdateZones reads mXDoc1 or mXDoc2, so those combinations need loaded
        ' documents. The counters, navigation tools and conflict caption are refreshed on every
        ' call.
        Dim ShowAllFields As Boolean
        Dim pageIndex As Integer
        Dim sourceFileIndex As Integer

        ' The toolbar state decides whether CreateZones draws every visible field or only the
        ' current conflict field.
        ShowAllFields = CType(UltraToolbarsManager.Tools("ShowAllFields"), StateButtonTool).Checked

        ' left side
        If UpdateLeft Then
            If UpdatePages Then
                ' Example: page index 1 of a 3-page document shows "Page 2 / 3" with both page
                ' buttons enabled; a single-page document disables both.
                If mXDoc1.CDoc.Pages.Count = 1 Then
                    ' one page
                    lblPageIndexLeft.Text = m_oResMgr.GetString("Page") & " 1 / 1"
                    btnPreviousPageLeft.Enabled = False
                    btnNextPageLeft.Enabled = False
                Else
                    ' multi page
                    lblPageIndexLeft.Text = m_oResMgr.GetString("Page") & " " & CStr(mPageIndex1 + 1) & " / " & mXDoc1.CDoc.Pages.Count
                    btnPreviousPageLeft.Enabled = (mPageIndex1 > 0)
                    btnNextPageLeft.Enabled = (mPageIndex1 < mXDoc1.CDoc.Pages.Count - 1)
                End If

                ' For a PDF source the viewer gets the whole PDF and mPageIndex1 is used as the
                ' PDF page number; image sources show the page image instead.
                If mCPage1 Is Nothing Then
                    ViewerLeft.Document = Nothing
                Else
                    ' Find out, if source is PDF; if so, load it and set page index
                    pageIndex = mXDoc1.CDoc.Pages.ItemByIndex(mPageIndex1).IndexOfSourceFile
                    If mXDoc1.CDoc.SourceFiles.ItemByIndex(pageIndex).FileType = "PDF" Then
                        ViewerLeft.Document = mXDoc1.CDoc.SourceFiles.ItemByIndex(pageIndex).PDFDocument
                        ViewerLeft.DisplayPage = mPageIndex1
                    Else
                        ' image: use page image
                        ViewerLeft.Document = mCPage1.GetImage()
                    End If
                End If
            End If

            ' Zones are rebuilt after the page is set.
            If UpdateZones Then
                CreateZones(mXDoc1, ViewerLeft, mPageIndex1, ShowAllFields)
            End If
        End If

        ' right side
        If UpdateRight Then
            If UpdatePages Then
                If mXDoc2.CDoc.Pages.Count = 1 Then
                    ' one page
                    lblPageIndexRight.Text = m_oResMgr.GetString("Page") & " 1 / 1"
                    btnPreviousPageRight.Enabled = False
                    btnNextPageRight.Enabled = False
                Else
                    ' multi page
                    lblPageIndexRight.Text = m_oResMgr.GetString("Page") & " " & CStr(mPageIndex2 + 1) & " / " & mXDoc2.CDoc.Pages.Count
                    btnPreviousPageRight.Enabled = (mPageIndex2 > 0)
                    btnNextPageRight.Enabled = (mPageIndex2 < mXDoc2.CDoc.Pages.Count - 1)
                End If

                If mCPage2 Is Nothing Then
                    ViewerRight.Document = Nothing
                Else
                    ' Find out, if source is PDF; if so, load it and set page index
                    sourceFileIndex = mXDoc2.CDoc.Pages.ItemByIndex(mPageIndex2).IndexOfSourceFile
                    If mXDoc2.CDoc.SourceFiles.ItemByIndex(sourceFileIndex).FileType = "PDF" Then
                        ViewerRight.Document = mXDoc2.CDoc.SourceFiles.ItemByIndex(sourceFileIndex).PDFDocument
                        ViewerRight.DisplayPage = mPageIndex2
                    Else
                        ' image: use page image
                        ViewerRight.Document = mCPage2.GetImage()
                    End If
                End If
            End If

            If UpdateZones Then
                CreateZones(mXDoc2, ViewerRight, mPageIndex2, ShowAllFields)
            End If
        End If

        ' The highlight lists hold zone indices, and CreateZones replaces the whole zone
        ' collection, so stored indices are dropped here.
        mHighlights1.Clear()
        mHighlights2.Clear()

        ' Previous and next are enabled only when a neighbour exists in the list, whatever its
        ' resolved state.
        UltraToolbarsManager.Tools("PreviousConflict").SharedProps.Enabled = mCurrentConflictIndex > 0
        UltraToolbarsManager.Tools("NextConflict").SharedProps.Enabled = mCurrentConflictIndex < mConflicts.Count - 1

        ' Example: 5 conflicts with 4 resolved leaves 1 remaining and picks the singular text;
        ' with 2 resolved, the plural text is formatted with 3.
        If mConflicts.Count - mConflictsResolvedCount = 1 Then
            lblRemaining.Text = m_oResMgr.GetString("RemainingConflictCount1")
        Else
            lblRemaining.Text = String.Format(m_oResMgr.GetString("RemainingConflictCountM"), mConflicts.Count - mConflictsResolvedCount)
        End If

        If mConflictsResolvedCount = 1 Then
            lblResolved.Text = m_oResMgr.GetString("ResolvedConflictCount1")
        Else
            lblResolved.Text = String.Format(m_oResMgr.GetString("ResolvedConflictCountM"), mConflictsResolvedCount)
        End If

        ' Shows the one-based position, such as "3 / 5".
        UltraToolbarsManager.Tools("ConflictCounter").SharedProps.Caption = (mCurrentConflictIndex + 1).ToString + " / " + mConflicts.Count.ToString
    End Sub

    ''' <summary>
    ''' Counts the Resolved flags directly, so conflicts that arrived already resolved through Init
    ''' are not counted as open.
    ''' </summary>
    Public Function GetUnresolvedConflictCount() As Integer
        Dim Count As Integer = 0
        Dim oConflict As FieldLevelConflict

        For Each oConflict In mConflicts
            If Not oConflict.Resolved Then
                Count += 1
            End If
        Next

        Return Count
    End Function

    Private Sub FindPagesForCurrentConflict()
        Dim fieldName As String
        Dim xDocField As CscXDocField

        ' Both page objects are reset first; a side whose field is missing or has no page keeps
        ' Nothing, and UpdateGUI then clears that viewer.
        fieldName = GetCurrentConflictFieldname()

        mCPage1 = Nothing
        mCPage2 = Nothing

        ' left side
        If mXDoc1.Fields.Exists(fieldName) Then
            xDocField = mXDoc1.Fields.ItemByName(fieldName)
            mPageIndex1 = xDocField.PageIndex
            ' A field that exists but has page index -1 hides both viewers with the ChangedName
            ' label.
            If mPageIndex1 = -1 Then
                HideViewers(HiddenType.ChangedName)
            Else
                mCPage1 = mXDoc1.CDoc.Pages.ItemByIndex(mPageIndex1)
            End If
        Else
            ' A field name that the document does not hold starts the one-time changed-field-names
            ' prompt, which can close the dialog.
            HandleChangedFieldNames()
        End If

        ' right side
        If mXDoc2.Fields.Exists(fieldName) Then
            xDocField = mXDoc2.Fields.ItemByName(fieldName)
            mPageIndex2 = xDocField.PageIndex
            If mPageIndex2 = -1 Then
                HideViewers(HiddenType.ChangedName)
            Else
                mCPage2 = mXDoc2.CDoc.Pages.ItemByIndex(mPageIndex2)
            End If
        Else
            HandleChangedFieldNames()
        End If

        UpdateGUI(True, True, True, True)
    End Sub

    ''' <summary>
    ''' Returns the document field name for the current conflict, or String.Empty when its FieldName
    ''' has no mapping entry.
    ''' </summary>
    Private Function GetCurrentConflictFieldname() As String
        Dim sField As String

        sField = mConflicts(mCurrentConflictIndex).FieldName

        If mFieldMapping.ContainsKey(sField) Then
            Return mFieldMapping(sField)
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' Drives the viewer tooltip. While dragging with no Shift or Ctrl held, it highlights and
    ''' joins the words that GetWordsInRect returns for the drag rectangle. Otherwise it shows the
    ''' StringTag of the zone under the cursor. Any exception is swallowed so that mouse handling
    ''' never raises.
    ''' </summary>
    Private Sub DisplayTooltip(ByVal XDoc As CscXDocument, ByVal PageIndex As Integer, ByVal Viewer As Galtarix.Memphis.Viewer.AxMpsViewer, ByVal ZoneIndex As Integer, ByVal IsMouseDown As Boolean, ByVal MouseDownX As Integer, ByVal MouseDownY As Integer, ByVal MouseX As Integer, ByVal MouseY As Integer, ByVal Highlights As List(Of Integer))
        Dim Word As ICscXDocWord
        Dim Words As ICscXDocWords
        Dim index As Integer
        Dim XMinus As Integer
        Dim YMinus As Integer
        Dim Text As String
        Dim ZoneIndexAt As Integer
        Dim oZone As Galtarix.Memphis.Viewer.MpsSelectionZone

        Text = ""
        ' Offsets used to probe the word zone just inside its top-left corner.
        XMinus = 5
        YMinus = 5

        Try
            If IsMouseDown Then
                ' mouse down and moving
                If CInt(System.Windows.Forms.Control.ModifierKeys And Keys.Shift) > 0 Then
                    'nothing
                ElseIf CInt(System.Windows.Forms.Control.ModifierKeys And Keys.Control) > 0 Then
                    'nothing
                Else
                    ' Client2Doc is applied to the press point and the current point before they
                    ' are used as page coordinates in GetWordsInRect.
                    Viewer.Client2Doc(MouseDownX, MouseDownY)
                    Viewer.Client2Doc(MouseX, MouseY)

                    ' Reset Highlights background
                    For index = 0 To Highlights.Count - 1
                        Viewer.Zones(Highlights.Item(index)).BackgroundColor = COLOR_TRANSPARENT
                    Next
                    ' Earlier highlights are reset first, so only the words of the current drag
                    ' rectangle stay painted.
                    Highlights.Clear()

                    ' Create selected ocr text
                    Words = GetWordsInRect(XDoc, PageIndex, MouseDownX, MouseDownY, MouseX, MouseY)
                    ' Word texts are joined with single spaces in the order the collection returns
                    ' them.
                    For index = 0 To Words.Count - 1
                        Word = Words.ItemByIndex(index)
                        ' Words selection
                        If Len(Text) > 0 Then
                            Text = Text & " "
                        End If
                        Text = Text & Word.Text
                        ' The word zone under the probe point is painted and its index recorded;
                        ' -1 means no zone was found there, and that word is only added to the
                        ' text.
                        ZoneIndexAt = Viewer.GetZoneAt(Word.Left + XMinus, Word.Top + YMinus)
                        If ZoneIndexAt >= 0 Then
                            Viewer.Zones(ZoneIndexAt).BackgroundColor = COLOR_TEXT
                            Highlights.Add(ZoneIndexAt)
                        End If

                    Next

                    ' The tooltip is set only when its text changes, so repeated moves over the
                    ' same selection do not reset it.
                    If ToolTip.GetToolTip(Viewer) <> Text Then
                        ToolTip.SetToolTip(Viewer, Text)
                    End If
                End If
            Else
                ' mouse moving
                If ZoneIndex = -1 Then
                    ' Outside any zone, the tooltip is cleared.
                    ToolTip.SetToolTip(Viewer, "")
                Else
                    oZone = Viewer.Zones(ZoneIndex)
                    If ToolTip.GetToolTip(Viewer) <> oZone.StringTag Then
                        ToolTip.SetToolTip(Viewer, oZone.StringTag)
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Restores the background of highlighted word zones and clears the tooltip; called on mouse-up
    ''' so that a finished drag leaves no colouring behind.
    ''' </summary>
    Private Sub ClearTooltip(ByVal Viewer As Galtarix.Memphis.Viewer.AxMpsViewer, ByVal Highlights As List(Of Integer))
        Dim index As Integer

        ' Reset Highlights background
        For index = 0 To Highlights.Count - 1
            Viewer.Zones(Highlights.Item(index)).BackgroundColor = COLOR_TRANSPARENT
        Next
        Highlights.Clear()

        ToolTip.SetToolTip(Viewer, "")
    End Sub

    ''' <summary>
    ''' Replaces all zones in a viewer for one page. Field zones come first, then one borderless
    ''' zone per word from the first representation, which DisplayTooltip uses for word
    ''' highlighting. The whole rebuild runs under mbEditing so that the appended zones are not
    ''' treated as user-drawn.
    ''' </summary>
    Private Sub CreateZones(ByVal XDoc As CscXDocument, ByVal Viewer As Galtarix.Memphis.Viewer.AxMpsViewer, ByVal PageIndex As Integer, ByVal ShowAllFields As Boolean)
        Dim index As Integer
        Dim Field As CscXDocField
        Dim Word As ICscXDocWord
        Dim Words As ICscXDocWords
        Dim isCurrentConflictField As Boolean
        Dim oZone As Galtarix.Memphis.Viewer.MpsSelectionZone

        mbEditing = True

        Viewer.Zones.Clear()

        For index = 0 To XDoc.Fields.Count - 1
            Field = XDoc.Fields.ItemByIndex(index)
            ' Class fields flagged not to show in the training dialog get no zone.
            If mClass.Fields.ItemExists(Field.Name) Then
                If mClass.Fields.ItemByName(Field.Name).ShowInTrainingDialog = False Then
                    Continue For
                End If
            Else
                ' A document field unknown to the class starts the one-time repair prompt; when
                ' that prompt has run and the dialog is closing, zone building stops.
                If HandleChangedFieldNames() Then
                    Exit For
                End If
            End If
            ' Only fields on the shown page get zones; unless ShowAllFields is on, that is just
            ' the current conflict field.
            If Field.PageIndex = PageIndex Then
                isCurrentConflictField = Field.Name.Equals(GetCurrentConflictFieldname())
                If Not ShowAllFields AndAlso Not isCurrentConflictField Then
                    Continue For
                End If
                'Add Field
                oZone = Viewer.Zones.Append(Field.Left - FIELD_PADDING, Field.Top - FIELD_PADDING, Field.Width + 20, Field.Height + 20, Field.Name + ": " + Field.Text)
                ' Example: a field at Left 100, Top 200, Width 50, Height 20 gets a zone at 90,
                ' 190 sized 70 by 40. LongTag keeps the field's position so OnZoneAdded can find
                ' this zone again, and StringTag is what the tooltip shows.
                oZone.LongTag = index
                oZone.StringTag = Field.Name
                oZone.BackgroundColor = COLOR_TRANSPARENT
                ' Fields named in any conflict for this file get a thick border. The current
                ' conflict field is coloured by its Resolved flag, other conflicting fields share
                ' one colour, and fields without conflicts get the OK colour.
                If IsInConflict(Field.Name, XDoc.FileName) Then
                    oZone.BorderWidth = 3
                    If isCurrentConflictField Then
                        If mConflicts(mCurrentConflictIndex).Resolved Then
                            oZone.BorderColor = COLOR_FIELD_CURRENT_CONFLICT_RESOLVED
                        Else
                            oZone.BorderColor = COLOR_FIELD_CURRENT_CONFLICT
                        End If
                    Else
                        oZone.BorderColor = COLOR_FIELD_CONFLICT
                    End If
                Else
                    oZone.BorderColor = COLOR_FIELD_OK
                End If
            End If
        Next

        ' Word zones come from representation 0 and are limited to the same page.
        Words = XDoc.Representations.ItemByIndex(0).Words
        For index = 0 To Words.Count - 1
            Word = Words.ItemByIndex(index)
            If Word.PageIndex = PageIndex Then
                oZone = Viewer.Zones.Append(Word.Left, Word.Top, Word.Width, Word.Height, "")
                oZone.StringTag = Word.Text
                ' The same value that COLOR_TRANSPARENT holds; DisplayTooltip paints these zones
                ' while a drag is in progress.
                oZone.BackgroundColor = &HFFFFFF
                oZone.BorderVisible = False
            End If
        Next

        mbEditing = False
    End Sub

    ''' <summary>
    ''' True when any conflict, resolved or not, maps to this field name and names this file on
    ''' either side. File names are compared as exact strings against the cached conflict paths.
    ''' </summary>
    Private Function IsInConflict(ByVal fieldName As String, ByVal filename As String) As Boolean
        Dim oConflict As FieldLevelConflict

        For Each oConflict In mConflicts
            If mFieldMapping.ContainsKey(oConflict.FieldName) AndAlso mFieldMapping(oConflict.FieldName) = fieldName And (filename = GetPath1(oConflict) Or filename = GetPath2(oConflict)) Then
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Asks for confirmation (unless suppressed), deletes the document with its source images, then
    ''' moves to another conflict.
    ''' </summary>
    Private Sub DeleteDocument(ByVal XDoc As CscXDocument)
        If MsgBoxDontAskAgain("DontAskForDeleteDoc", "CAPTION_ReallyDeleteDoc", "MESSAGE_ReallyDeleteDoc", System.IO.Path.GetFileName(XDoc.FileName)) = DialogResult.Cancel Then
            Return
        End If

        DeleteXDoc(XDoc)

        Me.MoveToNextConflict()
    End Sub

    ''' <summary>
    ''' Deletes a training document's page source files and the document file, then marks every
    ''' conflict that refers to it as resolved by deletion. A failure to delete a page file is
    ''' reported and the loop continues with the next page.
    ''' </summary>
    Private Sub DeleteXDoc(ByVal XDoc As CscXDocument)
        Dim index As Integer
        Dim fileNameCopy As String

        Me.Cursor = Cursors.WaitCursor

        ' For a PDF source, UnloadPDF is raised for listeners, images are unloaded, both document
        ' references and viewers are cleared, and a collection with pending finalizers is forced
        ' before the files are deleted. This also sets mXDoc1 and mXDoc2 to Nothing, which
        ' btnDeleteBoth_Click relies on copying beforehand.
        If XDoc.CDoc.SourceFiles.ItemByIndex(0).FileType = "PDF" Then
            RaiseEvent UnloadPDF()
            XDoc.CDoc.UnloadImages()
            mXDoc1 = Nothing
            mXDoc2 = Nothing
            ViewerLeft.Clear()
            ViewerRight.Clear()
            GC.Collect(1)
            GC.WaitForPendingFinalizers()
        End If

        ' Each page's source file is deleted when it still exists.
        For index = 0 To XDoc.CDoc.Pages.Count - 1
            If System.IO.File.Exists(XDoc.CDoc.Pages.ItemByIndex(index).SourceFileName) Then
                Try
                    System.IO.File.Delete(XDoc.CDoc.Pages.ItemByIndex(index).SourceFileName)
                Catch ex As Exception
                    MessageBox.Show(String.Format(m_oResMgr.GetString("Could_not_delete_file"), XDoc.CDoc.Pages.ItemByIndex(index).SourceFileName, ex.Message), "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End Try
            End If
        Next

        ' The name is copied before the file is deleted so that DocumentDeleted receives it.
        fileNameCopy = XDoc.FileName
        If System.IO.File.Exists(XDoc.FileName) Then
            System.IO.File.Delete(XDoc.FileName)
        End If

        ' Marking the path dirty makes later conflicts on this file get re-checked when displayed.
        AddDirtyDocument(XDoc.FileName)

        ' The "<DOC>" marker makes AdjustResolvedConflicts act on every conflict with this file,
        ' whatever its field.
        AdjustResolvedConflicts(XDoc.FileName, "<DOC>")
        RaiseEvent DocumentDeleted(fileNameCopy)
    End Sub

    ''' <summary>
    ''' Completion prompt with OK and Cancel; the text mentions skipped table conflicts, vendor
    ''' conflicts or both, and falls back to the plain message when neither was skipped.
    ''' </summary>
    Private Function Done() As MsgBoxResult
        If mbTableConflictsSkipped And mbVendorConflictsSkipped Then
            Return MsgBox(m_oResMgr.GetString("DoneTablesAndVendor"), MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, m_IOEM.MsgBoxTitle)
        ElseIf mbTableConflictsSkipped Then
            Return MsgBox(m_oResMgr.GetString("DoneTables"), MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, m_IOEM.MsgBoxTitle)
        ElseIf mbVendorConflictsSkipped Then
            Return MsgBox(m_oResMgr.GetString("DoneVendor"), MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, m_IOEM.MsgBoxTitle)
        End If
        Return MsgBox(m_oResMgr.GetString("Done"), MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, m_IOEM.MsgBoxTitle)
    End Function

    ' Go to next conflict. If no next conflict is found, go to previous one.
    ' If no previous one is found too, update GUI.
    ' This method must be called, if a conflict was resolved, e.g. the current
    ' document was deleted.
    Private Sub MoveToNextConflict()
        ' The starting index is kept because OnNextConflict and OnPreviousConflict leave the index
        ' wherever their search stopped. Example: from index 2, a failed forward search ends at
        ' the last entry, the index goes back to 2, and the backward search starts from there; if
        ' that also fails, the index is restored again and only counters are refreshed.
        Dim success As Boolean = False
        Dim currentConflictIndex As Integer
        currentConflictIndex = mCurrentConflictIndex

        ' ForceSkip True moves past conflicts that are already settled without showing them.
        success = OnNextConflict(True)
        If Not success Then
            ' reset conflict index: in OnNextConflict, it gets incremented even if you reach the last conflict!
            mCurrentConflictIndex = currentConflictIndex
            success = OnPreviousConflict(True)
        End If

        If Not success Then
            ' reset conflict index: in OnNextConflict, it gets incremented even if you reach the last conflict!
            mCurrentConflictIndex = currentConflictIndex
            UpdateGUI(False, False, False, False)
        End If

        ' When nothing open is left, Done asks whether to close; on Cancel the viewers stay hidden
        ' with the deletion label.
        If Not success Then
            If Me.GetUnresolvedConflictCount() = 0 Then
                If Done() = MsgBoxResult.Ok Then
                    Me.Close()
                Else
                    HideViewers(HiddenType.Deleted)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the words inside the rectangle spanned by two points, reduced to the single text
    ''' line whose word top is nearest the press point. Shared, so it uses only its arguments.
    ''' </summary>
    Friend Shared Function GetWordsInRect(ByVal XDoc As CscXDocument, ByVal PageIndex As Integer, ByVal MouseDownX As Integer, ByVal MouseDownY As Integer, ByVal MouseX As Integer, ByVal MouseY As Integer) As ICscXDocWords
        ' Exclude select most top not totaly containing word
        Dim index As Integer
        Dim Word As ICscXDocWord
        Dim Words As ICscXDocWords
        Dim left As Integer
        Dim top As Integer
        Dim right As Integer
        Dim bottom As Integer
        Dim rectLeft As Integer
        Dim rectTop As Integer
        Dim rectWidth As Integer
        Dim rectHeight As Integer
        Dim selectionLeft As Integer
        Dim selectionTop As Integer
        Dim selectionline As Integer

        ' The corners are normalised so any drag direction works, and the size is inclusive.
        ' Example: press at (120, 300), release at (40, 280) gives left 40, top 280, width 81,
        ' height 21.
        left = Math.Min(MouseDownX, MouseX)
        right = Math.Max(MouseDownX, MouseX)
        top = Math.Min(MouseDownY, MouseY)
        bottom = Math.Max(MouseDownY, MouseY)
        rectLeft = left
        rectTop = top
        rectWidth = right - left + 1
        rectHeight = bottom - top + 1
        'get Default line for top select
        Words = XDoc.GetWordsInRect(PageIndex, rectLeft, rectTop, rectWidth, rectHeight)
        ' The nearest line is chosen by comparing each word's top with MouseDownY; the first
        ' candidate must beat the distance to y 0, and ties keep the earlier word. If no word
        ' wins, selectionline keeps its default of 0.
        selectionLeft = 0
        selectionTop = 0
        For index = 0 To Words.Count - 1
            Word = Words.ItemByIndex(index)
            If Math.Abs(MouseDownY - Word.Top) < Math.Abs(MouseDownY - selectionTop) Then
                selectionLeft = Word.Left
                selectionTop = Word.Top
                selectionline = Word.LineIndex
            End If
        Next

        'correct rect top
        For index = Words.Count - 1 To 0 Step -1
            ' Walks backwards so that Remove(index) does not shift the entries still to be
            ' visited.
            Word = Words.ItemByIndex(index)
            If Word.LineIndex <> selectionline Then
                Words.Remove(index)
            End If
        Next

        Return Words
    End Function

    ''' <summary>
    ''' Applies a user-drawn region to the current conflict field: the words under the drag become
    ''' the field's words, the document is saved, and the conflict is re-evaluated against the other
    ''' document. Returns True only when the drawn zone should stay. That happens when the field lay
    ''' on a different page and so had no zone; otherwise the existing field zone is moved and the
    ''' drawn one is cancelled.
    ''' </summary>
    Private Function OnZoneAdded(ByVal XDoc As CscXDocument, ByVal OtherXDoc As CscXDocument, ByVal PageIndex As Integer, ByVal Viewer As Galtarix.Memphis.Viewer.AxMpsViewer, ByVal OtherViewer As Galtarix.Memphis.Viewer.AxMpsViewer, ByVal zi As Integer, ByVal MouseDownX As Integer, ByVal MouseDownY As Integer, ByVal MouseUpX As Integer, ByVal MouseUpY As Integer) As Boolean
        Dim OriginalZoneIndex As Integer = zi
        Dim index As Integer
        Dim oConflict As FieldLevelConflict
        Dim Field As CscXDocField
        Dim OtherField As CscXDocField
        Dim isFirstTimeWord As Boolean
        Dim Words As ICscXDocWords
        Dim oZone As Galtarix.Memphis.Viewer.MpsSelectionZone
        Dim resolved As Boolean

        Me.Cursor = Cursors.WaitCursor

        ' The current conflict's FieldName must have a mapping entry and the field must exist in
        ' this document.
        oConflict = mConflicts(mCurrentConflictIndex)
        Field = XDoc.Fields.ItemByName(mFieldMapping(oConflict.FieldName))
        isFirstTimeWord = (PageIndex <> Field.PageIndex) ' if page has changed, zone has not been created!

        ' Client2Doc is applied to the press and release points before they are used as page
        ' coordinates.
        Viewer.Client2Doc(MouseDownX, MouseDownY)
        Viewer.Client2Doc(MouseUpX, MouseUpY)

        ' Create selected ocr text
        Words = GetWordsInRect(XDoc, PageIndex, MouseDownX, MouseDownY, MouseUpX, MouseUpY)
        'Dont Add Field for NoText
        If Words.Count = 0 Then
            ' A drag over no text changes nothing and cancels the drawn zone.
            Me.Cursor = Cursors.Default
            Return False
        End If

        ' Remove former words from field
        For index = Field.Words.count - 1 To 0 Step -1
            Field.Words.Remove(index)
        Next
        ' Add new words to field
        For index = 0 To Words.Count - 1
            Field.Words.Append(Words.ItemByIndex(index))
        Next

        ' Remove Keyword
        Field.Keywords.Clear()

        ' Setup subfields
        Call SetupTrainingSubfields(XDoc, mClass)

        ' Saving here persists the correction at once; the document is then marked changed and
        ' dirty.
        XDoc.Save()
        ' write changed boolean  
        mbChanged = True
        AddDirtyDocument(XDoc.FileName)

        ' The conflict is judged again with the freshly edited document, symmetrically across both
        ' documents.
        resolved = Not AreInConflict(mXDoc2, mXDoc1, oConflict.FieldName, mClass, mProject)

        ' When the field is already on this page, its zone is looked up by LongTag; if none
        ' matches, zi stays -1 and no zone is updated.
        If Not isFirstTimeWord Then
            ' update zone
            zi = -1
            For index = 0 To Viewer.Zones.Count - 1
                oZone = Viewer.Zones.Item(index)
                If oZone.LongTag = Field.Index Then
                    zi = index
                    Exit For
                End If
            Next
        End If

        ' For a first-time placement, zi is still the index of the drawn zone, which is here
        ' turned into a field zone with the padded bounds and conflict colour.
        If zi >= 0 Then
            oZone = Viewer.Zones.Item(zi)
            oZone.Left = Field.Left - FIELD_PADDING
            oZone.Top = Field.Top - FIELD_PADDING
            oZone.Width = Field.Width + 20
            oZone.Height = Field.Height + 20
            oZone.Text = Field.Name + ": " + Field.Text
            If resolved Then
                oZone.BorderColor = COLOR_FIELD_CURRENT_CONFLICT_RESOLVED
            Else
                oZone.BorderColor = COLOR_FIELD_CURRENT_CONFLICT
            End If
            ' Only the newly kept zone needs the tags and border width that CreateZones gives to
            ' field zones.
            If isFirstTimeWord Then
                oZone.LongTag = Field.Index
                oZone.StringTag = Field.Name
                oZone.BackgroundColor = COLOR_TRANSPARENT
                oZone.BorderWidth = 3
            End If
        End If

        ' The other viewer's zone for the same field gets the same resolved or unresolved border
        ' colour, so both sides agree.
        OtherField = OtherXDoc.Fields.ItemByName(mFieldMapping(oConflict.FieldName))
        For index = 0 To OtherViewer.Zones.Count - 1
            oZone = OtherViewer.Zones.Item(index)
            If oZone.LongTag = OtherField.Index Then
                If resolved Then
                    oZone.BorderColor = COLOR_FIELD_CURRENT_CONFLICT_RESOLVED
                Else
                    oZone.BorderColor = COLOR_FIELD_CURRENT_CONFLICT
                End If
                Exit For
            End If
        Next

        ' Flags and counters change only when the state actually flips; a second correction that
        ' leaves the state as it was raises no event.
        If resolved Then
            If Not oConflict.Resolved Then
                oConflict.Resolved = True
                mConflictsResolvedCount += 1
                oConflict.ResolvedByCorrection = True
                mConflictsResolvedByCorrectionCount += 1
                RaiseEvent ConflictResolveChanged(True, oConflict.ConflictFileName, oConflict.Id, oConflict.FieldName)
            End If
        Else
            ' A correction that brings the conflict back counts it as open again and reports it.
            If oConflict.Resolved Then
                oConflict.Resolved = False
                mConflictsResolvedCount -= 1
                oConflict.ResolvedByCorrection = False
                mConflictsResolvedByCorrectionCount -= 1
                RaiseEvent ConflictResolveChanged(False, oConflict.ConflictFileName, oConflict.Id, oConflict.FieldName)
            End If
        End If

        ' Refreshes only counters and navigation, since the zones were edited directly above.
        UpdateGUI(False, False, False, False)
        Me.Cursor = Cursors.Default

        ' After the last open conflict is resolved, the drawn zone is hidden before the completion
        ' prompt when it is about to be cancelled, and OK closes the dialog.
        If Me.GetUnresolvedConflictCount() = 0 Then
            If Not isFirstTimeWord Then
                ' delete the created zone
                Viewer.Zones(OriginalZoneIndex).Visible = False
            End If
            If Done() = MsgBoxResult.Ok Then
                Me.Close()
            End If
        End If

        ' The ZoneAdded handlers cancel the drawn zone when this is False.
        Return isFirstTimeWord
    End Function

    ''' <summary>
    ''' Fills tool captions and button tooltips from the resource set; the two delete-both and
    ''' untrain-both buttons on each side share one text per action.
    ''' </summary>
    Private Sub LocalizeToolbar()
        UltraToolbarsManager.Tools("PreviousConflict").SharedProps.Caption = m_oResMgr.GetString("TOOL_PreviousConflict")
        UltraToolbarsManager.Tools("NextConflict").SharedProps.Caption = m_oResMgr.GetString("TOOL_NextConflict")
        UltraToolbarsManager.Tools("ZoomIn").SharedProps.Caption = m_oResMgr.GetString("TOOL_ZoomIn")
        UltraToolbarsManager.Tools("ZoomOut").SharedProps.Caption = m_oResMgr.GetString("TOOL_ZoomOut")
        UltraToolbarsManager.Tools("BestFit").SharedProps.Caption = m_oResMgr.GetString("TOOL_BestFit")
        UltraToolbarsManager.Tools("SyncZoom").SharedProps.Caption = m_oResMgr.GetString("TOOL_SyncZoom")
        UltraToolbarsManager.Tools("ShowAllFields").SharedProps.Caption = m_oResMgr.GetString("TOOL_ShowAllFields")
        UltraToolbarsManager.Tools("Help").SharedProps.Caption = m_oResMgr.GetString("TOOL_Help")

        ToolTip.SetToolTip(btnDeleteLeft, m_oResMgr.GetString("BUTTON_DeleteLeft"))
        ToolTip.SetToolTip(btnDeleteRight, m_oResMgr.GetString("BUTTON_DeleteRight"))
        ToolTip.SetToolTip(btnUntrainLeft, m_oResMgr.GetString("BUTTON_UntrainLeft"))
        ToolTip.SetToolTip(btnUntrainRight, m_oResMgr.GetString("BUTTON_UntrainRight"))
        ToolTip.SetToolTip(btnPreviousPageLeft, m_oResMgr.GetString("BUTTON_PreviousPage"))
        ToolTip.SetToolTip(btnNextPageLeft, m_oResMgr.GetString("BUTTON_NextPage"))
        ToolTip.SetToolTip(btnPreviousPageRight, m_oResMgr.GetString("BUTTON_PreviousPage"))
        ToolTip.SetToolTip(btnNextPageRight, m_oResMgr.GetString("BUTTON_NextPage"))

        ToolTip.SetToolTip(btnDeleteBothLeft, m_oResMgr.GetString("BUTTON_DeleteBoth"))
        ToolTip.SetToolTip(btnDeleteBothRight, m_oResMgr.GetString("BUTTON_DeleteBoth"))
        ToolTip.SetToolTip(btnUntrainBothLeft, m_oResMgr.GetString("BUTTON_UntrainBoth"))
        ToolTip.SetToolTip(btnUntrainBothRight, m_oResMgr.GetString("BUTTON_UntrainBoth"))

    End Sub

    ''' <summary>
    ''' Computes the left document path once from the class's extraction training folder, the file
    ''' name and the subfolder, and stores it on the conflict. Later comparisons against document
    ''' file names use this cached string.
    ''' </summary>
    Private Function GetPath1(oConflict As FieldLevelConflict) As String
        If String.IsNullOrEmpty(oConflict.Path1) Then
            oConflict.Path1 = KBConflict.GetFilePath(GetExtractionTrainingPath(mProject, mClass, Nothing), oConflict.FileName1, oConflict.Subfolder1)
        End If

        Return oConflict.Path1
    End Function

    ''' <summary>
    ''' Same lazy lookup for the right document.
    ''' </summary>
    Private Function GetPath2(oConflict As FieldLevelConflict) As String
        If String.IsNullOrEmpty(oConflict.Path2) Then
            oConflict.Path2 = KBConflict.GetFilePath(GetExtractionTrainingPath(mProject, mClass, Nothing), oConflict.FileName2, oConflict.Subfolder2)
        End If

        Return oConflict.Path2
    End Function

    Private Sub btnUntrainLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUntrainLeft.Click
        UntrainConflictFieldAndMoveToNextConflict(mXDoc1)
    End Sub

    Private Sub btnUntrainRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUntrainRight.Click
        UntrainConflictFieldAndMoveToNextConflict(mXDoc2)
    End Sub

    ''' <summary>
    ''' Looks up the field only to name it in the confirmation text, then untrains it and moves to
    ''' another conflict.
    ''' </summary>
    Private Sub UntrainConflictFieldAndMoveToNextConflict(ByVal oXDoc As CscXDocument)
        Dim oConflict As FieldLevelConflict
        Dim Field As CscXDocField

        oConflict = mConflicts(mCurrentConflictIndex)
        Field = oXDoc.Fields.ItemByName(mFieldMapping(oConflict.FieldName))

        ' The message receives the field name and the document's file name as format arguments.
        If MsgBoxDontAskAgain("DontAskForUntrainField", "CAPTION_ReallyDeleteField", "MESSAGE_ReallyDeleteField", Field.Name, System.IO.Path.GetFileName(oXDoc.FileName)) = DialogResult.Cancel Then
            Exit Sub
        End If

        UntrainConflictField(oXDoc)

        Me.MoveToNextConflict()
    End Sub

    ''' <summary>
    ''' Empties the conflict field, marks it as needing no training, rebuilds the training subfields
    ''' and saves. Then it settles as deleted every conflict on this file for this field, but not
    ''' conflicts on other fields.
    ''' </summary>
    Private Sub UntrainConflictField(ByVal oXDoc As CscXDocument)
        Me.Cursor = Cursors.WaitCursor

        Dim oConflict As FieldLevelConflict
        Dim Field As CscXDocField
        oConflict = mConflicts(mCurrentConflictIndex)
        Field = oXDoc.Fields.ItemByName(mFieldMapping(oConflict.FieldName))

        ' clear field
        Field.Clear()
        ' Clearing alone would leave the field flagged for training; this flag is turned off as
        ' well.
        Field.TrainingNeeded = False

        ' setup training subfields
        SetupTrainingSubfields(oXDoc, mClass)

        oXDoc.Save()
        mbChanged = True
        AddDirtyDocument(oXDoc.FileName)

        ' Passing the field name instead of "<DOC>" limits the adjustment to conflicts on this
        ' field.
        AdjustResolvedConflicts(oXDoc.FileName, oConflict.FieldName)

        UpdateGUI(False, False, False, False)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' True when either document of the conflict was saved or deleted during this session.
    ''' </summary>
    Private Function IsDirty(ByVal oConflict As FieldLevelConflict) As Boolean
        Return mDirtyDocuments.Contains(GetPath1(oConflict)) Or mDirtyDocuments.Contains(GetPath2(oConflict))
    End Function

    ''' <summary>
    ''' Each path is stored once.
    ''' </summary>
    Private Sub AddDirtyDocument(ByVal FileName As String)
        If Not mDirtyDocuments.Contains(FileName) Then
            mDirtyDocuments.Add(FileName)
        End If
    End Sub

    ''' <summary>
    ''' Chooses the explanatory text that HideViewers shows in place of the viewers.
    ''' </summary>
    Private Enum HiddenType
        Deleted
        ChangedName
    End Enum

    ''' <summary>
    ''' Undoes HideViewers: the viewers and the per-side buttons come back and the field labels are
    ''' re-enabled.
    ''' </summary>
    Private Sub ShowViewers()
        lblDeletedLeft.Visible = False
        lblDeletedRight.Visible = False
        ViewerLeft.Visible = True
        ViewerRight.Visible = True
        btnDeleteLeft.Enabled = True
        btnDeleteRight.Enabled = True
        btnDeleteBothLeft.Enabled = True
        btnDeleteBothRight.Enabled = True
        btnUntrainLeft.Enabled = True
        btnUntrainRight.Enabled = True
        btnUntrainBothLeft.Enabled = True
        btnUntrainBothRight.Enabled = True

        lblLeft2.Enabled = True
        lblRight2.Enabled = True
    End Sub

    ''' <summary>
    ''' Replaces both viewers with a label and disables every delete, untrain and page button, which
    ''' also blocks the keyboard shortcuts. Page labels read "0 / 0".
    ''' </summary>
    Private Sub HideViewers(ByVal ht As HiddenType)
        Dim l As String

        Select Case ht
            Case HiddenType.Deleted
                l = m_oResMgr.GetString("HideViewersBecauseResolvedByDeletion")
            Case HiddenType.ChangedName
                l = m_oResMgr.GetString("HideViewersBecauseFieldNotFound")
            Case Else
                l = "?"
        End Select

        ViewerLeft.Visible = False
        ViewerRight.Visible = False
        lblDeletedLeft.Text = l
        lblDeletedRight.Text = l
        lblDeletedLeft.Visible = True
        lblDeletedRight.Visible = True
        btnDeleteLeft.Enabled = False
        btnDeleteRight.Enabled = False
        btnDeleteBothLeft.Enabled = False
        btnDeleteBothRight.Enabled = False
        btnUntrainLeft.Enabled = False
        btnUntrainRight.Enabled = False
        btnUntrainBothLeft.Enabled = False
        btnUntrainBothRight.Enabled = False

        btnPreviousPageLeft.Enabled = False
        btnNextPageLeft.Enabled = False
        btnPreviousPageRight.Enabled = False
        btnNextPageRight.Enabled = False
        lblPageIndexLeft.Text = m_oResMgr.GetString("Page") + " 0 / 0"
        lblPageIndexRight.Text = m_oResMgr.GetString("Page") + " 0 / 0"

        lblLeft2.Enabled = False
        lblRight2.Enabled = False
    End Sub

    ' returns true if MessageBox.Show() has been called once for this conflict resolution dialog
    Private Function HandleChangedFieldNames() As Boolean
        ' Returns False on every call after the first, so nested callers do not prompt again.
        If mHandledChangedFieldNames Then
            Return False
        End If
        ' The flag is set before the prompt so that re-entry during it cannot prompt a second
        ' time.
        mHandledChangedFieldNames = True

        ' First time a X..Doc couldn't read a field by name, knowing it exists in class, inform user
        ' how the field names will be fixed automatically for those conflict documents must be handled.
        If MsgBox(m_oResMgr.GetString("FixChangedFieldNames"), MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, m_IOEM.MsgBoxTitle) <> MsgBoxResult.Yes Then
            ' Both answers end with the dialog closing and True returned, which tells CreateZones
            ' to stop building zones.
            Me.Close()
            Return True
        Else
            ' handle changed field names:
            ' load all documents with mismatched fields
            ' save them and delete other fields
            Dim conflict As FieldLevelConflict
            ' Each conflict's two documents are repaired; a file shared by several conflicts is
            ' handled once through mSeenDocuments.
            For Each conflict In mConflicts
                HandleChangedFieldNames(GetPath1(conflict))
                HandleChangedFieldNames(GetPath2(conflict))
            Next
            MsgBox(m_oResMgr.GetString("FixChangedFieldNames_Done"), MsgBoxStyle.OkOnly, m_IOEM.MsgBoxTitle)
            Me.Close()
            Return True
        End If
    End Function

    ''' <summary>
    ''' Loads a training document once, drops fields that the class no longer defines, aligns the
    ''' rest with the class fields, and saves only when one of the two steps reports a change. Files
    ''' that do not exist are skipped.
    ''' </summary>
    Private Sub HandleChangedFieldNames(ByVal Filename As String)
        Dim XDoc As CscXDocument
        Dim PrepareXDoc As Boolean = False

        If System.IO.File.Exists(Filename) Then
            ' Recording the path before loading means a file seen through any conflict is never
            ' reloaded.
            If Not mSeenDocuments.Contains(Filename) Then
                mSeenDocuments.Add(Filename)
                XDoc = New CscXDocument
                XDoc.Load(Filename)
                If RemapXDocFieldsForTrainingDocuments(XDoc, mClass) Then
                    PrepareXDoc = True
                End If

                ' prepare to make sure that all training fields not existing in XDoc are created
                If PrepareXDocFields(XDoc, mClass) Then
                    PrepareXDoc = True
                End If

                ' Saving sets mbChanged, so the caller learns through HasChanged that documents
                ' were rewritten.
                If PrepareXDoc Then
                    ' prepare by saving
                    XDoc.Save()
                    mbChanged = True
                End If
            End If
        End If

        XDoc = Nothing
    End Sub

    ' Prepare an XDoc by forcing all X..Doc fields to have a valid Name.
    ' It is called after a field is renamed in a class.
    ' All conflict documents (and live documents also but not done yet) should have this problem fixed.
    Private Function PrepareXDocFields(ByVal XDoc As CscXDocument, ByVal oBaseClass As CscClass) As Boolean
        ' Removes document fields that are found under a class field's name but carry another
        ' Name, then lets the class add any of its fields still absent from the document. The
        ' return value reports only the removals.
        Dim PrepareXDoc As Boolean = False
        Dim FieldCount As Integer
        Dim ClassFieldName As String
        Dim index As Integer

        FieldCount = oBaseClass.Fields.Count
        For index = 0 To FieldCount - 1
            ClassFieldName = oBaseClass.Fields.Item(index).Name
            ' Only a lookup that succeeds by name but yields a different Name triggers removal.
            If XDoc.Fields.Exists(ClassFieldName) Then
                If XDoc.Fields.ItemByName(ClassFieldName).Name <> ClassFieldName Then
                    ' This is the case where a training field with Name != null hasn't been loaded with its name
                    XDoc.Fields.Remove(XDoc.Fields.ItemByName(ClassFieldName).Index)
                    PrepareXDoc = True
                End If
            End If
        Next

        ' Initialize all fields existing in Class but not yet available in XDoc:
        oBaseClass.InitializeXDocFieldsPreserve(XDoc)
        ' The return value does not include changes that InitializeXDocFieldsPreserve may make.
        Return PrepareXDoc
    End Function

    ''' <summary>
    ''' Marks conflicts that refer to a file as resolved by deletion: all of them for "&lt;DOC&gt;",
    ''' or only those on the given field. A conflict already resolved by deletion is left as it is.
    ''' </summary>
    Private Sub AdjustResolvedConflicts(ByVal Filename As String, ByVal Fieldname As String)
        Dim oConflict As FieldLevelConflict
        Dim index As Integer

        For index = 0 To mConflicts.Count - 1
            oConflict = mConflicts(index)
            If GetPath1(oConflict).Equals(Filename) Or GetPath2(oConflict).Equals(Filename) Then
                If oConflict.ResolvedByDeletion Then
                    'some one deleted document, so conflict is resolved. Keep it.
                    Continue For
                ElseIf Fieldname.Equals(oConflict.FieldName) Or Fieldname.Equals("<DOC>") Then
                    ' A conflict previously resolved indirectly or by correction is taken out of
                    ' that category and out of the total first, so that the increments below count
                    ' it once. Example: total 3 with 1 correction; after switching that conflict
                    ' the total is still 3, with corrections 0 and deletions 1.
                    If oConflict.ResolvedIndirect Then
                        oConflict.ResolvedIndirect = False
                        mConflictsResolvedIndirectCount -= 1
                        mConflictsResolvedCount -= 1
                    End If
                    If oConflict.ResolvedByCorrection Then
                        oConflict.ResolvedByCorrection = False
                        mConflictsResolvedByCorrectionCount -= 1
                        mConflictsResolvedCount -= 1
                    End If
                    ' Every matching conflict ends as resolved by deletion and is reported, even
                    ' when it was open before.
                    oConflict.Resolved = True
                    mConflictsResolvedCount += 1
                    oConflict.ResolvedByDeletion = True
                    mConflictsResolvedByDeletionCount += 1
                    RaiseEvent ConflictResolveChanged(True, oConflict.ConflictFileName, oConflict.Id, oConflict.FieldName)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Both delete-both buttons delete the two documents of the current conflict after one
    ''' confirmation.
    ''' </summary>
    Private Sub btnDeleteBoth_Click(sender As System.Object, e As System.EventArgs) Handles btnDeleteBothLeft.Click, btnDeleteBothRight.Click
        If MsgBoxDontAskAgain("DontAskForDeleteBothDocs", "CAPTION_ReallyDeleteDoc", "MESSAGE_ReallyDeleteBothDocuments") = DialogResult.Cancel Then
            Exit Sub
        End If

        ' The references are copied first because deleting a PDF-backed document sets mXDoc1 and
        ' mXDoc2 to Nothing, and the second call needs the original document.
        Dim oXDoc1 As CscXDocument = mXDoc1
        Dim oXDoc2 As CscXDocument = mXDoc2
        DeleteXDoc(oXDoc1)
        DeleteXDoc(oXDoc2)
        MoveToNextConflict()
    End Sub

    ''' <summary>
    ''' Untrains the conflict field in both documents after one confirmation, then moves on.
    ''' </summary>
    Private Sub btnUntrainBoth_Click(sender As System.Object, e As System.EventArgs) Handles btnUntrainBothLeft.Click, btnUntrainBothRight.Click
        If MsgBoxDontAskAgain("DontAskForUntrainBothFields", "CAPTION_ReallyDeleteField", "MESSAGE_ReallyDeleteBothField") = DialogResult.Cancel Then
            Exit Sub
        End If

        UntrainConflictField(mXDoc1)
        UntrainConflictField(mXDoc2)
        MoveToNextConflict()
    End Sub

    ''' <summary>
    ''' Shows a confirmation with a "don't ask again" option and returns its result. The stored
    ''' value "0", also used when nothing is stored, means ask. For any other stored value the
    ''' function ends without a Return and yields DialogResult.None, which callers treat as not
    ''' Cancel, so the action runs without a prompt.
    ''' </summary>
    Private Function MsgBoxDontAskAgain(ByVal registryValueName As String, ByVal titleResource As String, ByVal messageResource As String, ByVal ParamArray messageParameters() As Object) As DialogResult
        Dim sSetting As String
        Dim bCancelMsg As Boolean
        Dim oDlgNotAgain As dlgNotAgain
        Dim DlgResult As DialogResult
        Dim sTitle As String
        Dim sMesg As String

        sSetting = Registry.Instance.GetUserSettings(oIApplication.RegRoot, REG_SECTION, registryValueName, "0")
        If String.Equals(sSetting, "0") Then
            oDlgNotAgain = New dlgNotAgain
            sTitle = m_oResMgr.GetString(titleResource)
            ' The optional parameters fill the placeholders of the localized message.
            sMesg = String.Format(m_oResMgr.GetString(messageResource), messageParameters)
            bCancelMsg = False
            oDlgNotAgain.btnOK.Text = m_oResMgr.GetString("CAPTION_ReallyDeleteYes")
            oDlgNotAgain.btnCancel.Text = m_oResMgr.GetString("CAPTION_ReallyDeleteNo")
            DlgResult = oDlgNotAgain.ShowNotAgain(Me, sTitle, sMesg, bCancelMsg)
            ' The opt-out is saved only when the user confirmed; cancelling never suppresses
            ' future prompts.
            If DlgResult <> DialogResult.Cancel Then
                If bCancelMsg Then
                    Registry.Instance.SaveUserSettings(oIApplication.RegRoot, REG_SECTION, registryValueName, "1")
                End If
            End If
            Return DlgResult
        End If
    End Function

    ''' <summary>
    ''' Whether two training documents still conflict on a field: both hold a value for the class field that the
    ''' conflict's field maps to, and the values differ.
    ''' </summary>
    Private Function AreInConflict(ByVal XDoc1 As CscXDocument, ByVal XDoc2 As CscXDocument, ByVal FieldName As String, ByVal oClass As CscClass, ByVal oProject As CscProject) As Boolean
        ' The name is mapped when a mapping exists, otherwise used as given.
        Dim sField As String = If(mFieldMapping.ContainsKey(FieldName), mFieldMapping(FieldName), FieldName)
        ' A missing document or a field absent from either document counts as no conflict, so
        ' callers settle the conflict.
        If XDoc1 Is Nothing OrElse XDoc2 Is Nothing Then Return False
        If Not (XDoc1.Fields.Exists(sField) AndAlso XDoc2.Fields.Exists(sField)) Then Return False
        Dim sText1 As String = XDoc1.Fields.ItemByName(sField).Text
        Dim sText2 As String = XDoc2.Fields.ItemByName(sField).Text
        ' Both values must be non-empty and different. Example: "A" and "B" conflict; "" and "B"
        ' do not; "A" and "A" do not.
        Return Len(sText1) > 0 AndAlso Len(sText2) > 0 AndAlso sText1 <> sText2
    End Function

    ''' <summary>
    ''' Maps the fields of a training document onto the fields of its class: fields that the class no longer
    ''' defines (renamed or deleted there) are taken out. Returns True where the document changed.
    ''' </summary>
    Private Function RemapXDocFieldsForTrainingDocuments(ByVal XDoc As CscXDocument, ByVal oClass As CscClass) As Boolean
        ' Removes every document field whose Name matches no class field name exactly, and reports
        ' whether any field was removed.
        Dim bChanged As Boolean = False
        ' Iterating from the end lets Remove(index) run without skipping the next field.
        For index As Integer = XDoc.Fields.Count - 1 To 0 Step -1
            Dim sName As String = XDoc.Fields.ItemByIndex(index).Name
            Dim bDefined As Boolean = False
            For nField As Integer = 0 To oClass.Fields.Count - 1
                If oClass.Fields.Item(nField).Name = sName Then bDefined = True
            Next
            If Not bDefined Then
                XDoc.Fields.Remove(index)
                bChanged = True
            End If
        Next
        Return bChanged
    End Function

End Class
