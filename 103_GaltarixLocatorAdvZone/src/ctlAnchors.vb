' A WinForms user control that lists the anchor zones of an advanced zone locator in a five-column
' tree grid and lets the user insert, delete, rename, configure and toggle them for registration.
' Init stores the locator, project, class and zone viewer, then builds the columns and rows.
' TreeGridUpdateAll rebuilds every row from the locator's AnchorZones collection, so grid row i
' always stands for AnchorZones.Item(i), and most handlers rely on that. Every change is written
' straight into the anchor objects, the zone viewer is refreshed, and Modified is raised for the
' host. A timer makes a warning icon blink while anchor registration is on and
' dlgLocZone.GetAnchorsCountMissmatch reports a mismatch.
Imports System.Resources
Imports Galtarix.Cascade.AdvZoneLoc
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Memphis.TreeGrid
Imports Galtarix.Shared
Imports System.IO
Imports Infragistics


''' <summary>
''' Implements ILocZoneControl, so a host can drive it through InitialUpdate, UpdateControls,
''' Activate and Save and listen for Modified.
''' </summary>
Public Class ctlAnchors
    Inherits UserControl
    Implements ILocZoneControl

#Region "Private Variables and Constants"

    Private _editing As Boolean

    Private _zoneViewer As Galtarix.Locator.AdvZone.frmZoneView
    ''' <summary>
    ''' The anchor collection of this locator is what the grid shows and edits, and Init must set it
    ''' before AddAnchor, DoSettings or the grid handlers are used.
    ''' </summary>
    Private _zoneLoc As CscAdvZoneLocator
    Private _cscProject As CscProject
    ''' <summary>
    ''' Sample document needed before an anchor can be inserted or its settings opened; it is set
    ''' through XDoc, loaded by CheckForSample or loaded in DoSettings, and may stay Nothing when
    ''' the project has no sample.
    ''' </summary>
    Private _xDoc As Galtarix.Cascade.XDoc.CscXDocument
    Private _cscClass As CscClass
    ''' <summary>
    ''' The valid and invalid icons are loaded once on first use and then shared by every row.
    ''' </summary>
    Private _validImage As Image = Nothing
    Private _invalidImage As Image = Nothing

    ''' <summary>
    ''' Column indices must match the order of the five headers set up in TreeGridInit.
    ''' </summary>
    Private Const COLUMN_NAME As Short = 0
    Private Const COLUMN_TYPE As Short = 1
    Private Const COLUMN_PAGE As Short = 2
    Private Const COLUMN_VALID As Short = 3
    Private Const COLUMN_REGISTRATION As Short = 4

    Private ReadOnly _warningImage As Bitmap = My.Resources.Warning32
    ''' <summary>
    ''' Blank 16x16 bitmap used both to hide the warning and as the "off" phase of its blinking.
    ''' </summary>
    Private ReadOnly _transparentImage As New Bitmap(16, 16)
    ''' <summary>
    ''' Flipped on each mismatch check, so successive timer ticks alternate between the warning
    ''' image and the blank one.
    ''' </summary>
    Private _toggleImageDisplayState As Boolean = True

    ''' <summary>
    ''' Looks up checkbox bitmaps by a composed name in GetCheckBoxImage.
    ''' </summary>
    Private ReadOnly _ctlAnchorsResourceManager As New ResourceManager("Galtarix.Locator.AdvZone.ctlAnchors_lng", GetType(My.Resources.ctlAnchors_lng).Assembly)

#End Region


#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        _editing = True
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        _editing = False
        ' User painting with a transparent back color lets the parent's background show through
        ' the control.
        SetStyle(ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
        BackColor = Color.Transparent
    End Sub

#End Region


#Region " ILocZoneControl Implementation "

    Public Event Modified() Implements ILocZoneControl.Modified

    ''' <summary>
    ''' Columns are set up before the rows are filled, because TreeGridInit clears the grid.
    ''' </summary>
    Public Sub InitialUpdate() Implements ILocZoneControl.InitialUpdate
        TreeGridInit()
        UpdateControls()
    End Sub

    ' reset controls to make sure they are aligned to the current state
    Public Sub UpdateControls() Implements ILocZoneControl.UpdateControls
        ' Without a locator or anchor collection nothing is refreshed and the buttons keep their
        ' current state.
        If Not _zoneLoc Is Nothing AndAlso Not _zoneLoc.AnchorZones Is Nothing Then
            Dim projectHasAnchors As Boolean = (_zoneLoc.AnchorZones.Count > 0)

            If _xDoc Is Nothing Then CheckForSample()
            ' A protected sample disables Insert and Settings, while Delete and Rename depend only
            ' on whether anchors exist; with 0 anchors and an unprotected sample only Insert is
            ' enabled.
            If Not _xDoc Is Nothing AndAlso _xDoc.IsProtected Then
                btnInsert.Enabled = False
                btnSettings.Enabled = False
            Else
                btnInsert.Enabled = True
                btnSettings.Enabled = projectHasAnchors
            End If

            btnDelete.Enabled = projectHasAnchors
            btnRename.Enabled = projectHasAnchors

            ' Note: The following TreeGridUpdateAll() method call within the method UpdateControls(),
            '       which is ALSO called within the sub New() of class frmZoneView, is necessary to 
            '       avoid drawing problems of VS2010 in Win 7 64 bit. Therefore it must NOT be deleted!!!
            TreeGridUpdateAll()
        End If
    End Sub

    ''' <summary>
    ''' Only activation refreshes the control; deactivation does nothing.
    ''' </summary>
    Public Sub Activate(ByVal activate As Boolean) Implements ILocZoneControl.Activate
        If activate Then
            UpdateControls()
        End If
    End Sub

    Public Sub Save() Implements ILocZoneControl.Save
        ' nothing to do
    End Sub

    ''' <summary>
    ''' Lets the host supply the sample document; btnInsert_Click replaces it by calling
    ''' CheckForSample.
    ''' </summary>
    Public WriteOnly Property XDoc() As Galtarix.Cascade.XDoc.CscXDocument
        Set(ByVal value As Galtarix.Cascade.XDoc.CscXDocument)
            _xDoc = value
        End Set
    End Property

#End Region


#Region " ILocZoneControl Methods "

    Private ReadOnly Property ValidImage() As Image
        Get
            If _validImage Is Nothing Then
                ' Reads the embedded resource "Valid.png", resolved against this type's namespace.
                Dim ImageStream As Stream = Me.GetType().Module.Assembly.GetManifestResourceStream(Me.GetType(), "Valid.png")
                _validImage = Image.FromStream(ImageStream)
            End If

            Return _validImage
        End Get
    End Property

    Private ReadOnly Property InvalidImage() As Image
        Get
            If _invalidImage Is Nothing Then
                ' Reads the embedded resource "Invalid.png" the same way and caches it.
                Dim ImageStream As Stream = Me.GetType().Module.Assembly.GetManifestResourceStream(Me.GetType(), "Invalid.png")
                _invalidImage = Image.FromStream(ImageStream)
            End If

            Return _invalidImage
        End Get
    End Property

    ' add a new anchor to the project with default values
    Private Sub AddAnchor()
        ' A new anchor starts on the first page (pages are zero-based), at the top-left corner, 50
        ' by 50, marked for registration and without a type.
        Dim anchorZone As CscAdvZoneLocAnchorZone = New CscAdvZoneLocAnchorZone

        anchorZone.Name = UniqueNameCreator.GetUniqueAnchorName(_zoneLoc)
        anchorZone.Id = _zoneLoc.AnchorZones.GetNextId()
        anchorZone.Page = 0
        anchorZone.Left = 0
        anchorZone.Top = 0
        anchorZone.Width = 50
        anchorZone.Height = 50
        anchorZone.UseForRegistration = True
        anchorZone.AnchorType = CscAdvZoneLocAnchorType.ALAT_None
        _zoneLoc.AnchorZones.Append(anchorZone)
        ' UpdateControls rebuilds the grid from the collection, so the appended anchor now sits in
        ' the last row; with 3 anchors before, the new one is at index 3 and row 3 is selected.
        UpdateControls()
        Dim anchorTreeGridIndex As Integer = _zoneLoc.AnchorZones.Count - 1
        TreeGrid.ListIndex = anchorTreeGridIndex
        TreeGrid.Selected(anchorTreeGridIndex) = True
        RaiseEvent Modified()
    End Sub

    ' Open the properties-dialog for the selected anchor. If anything has changed
    ' the tree grid will be updated and so the zone viewer. 
    Private Sub DoSettings(ByVal treeGridIndex As Integer)
        ' The grid index is used directly as the collection index, which holds because the rows
        ' are rebuilt in collection order.
        Dim anchorZone As CscAdvZoneLocAnchorZone = _zoneLoc.AnchorZones.Item(treeGridIndex)
        Dim originalAnchorName As String = anchorZone.Name

        ' When no sample is loaded, the first sample of the class given by the locator's ClassId
        ' is tried.
        If _xDoc Is Nothing Then
            Dim clazz As CscClass = _cscProject.ClassByID(_zoneLoc.ClassId)

            If Not _cscProject Is Nothing AndAlso Not clazz Is Nothing Then
                _xDoc = _cscProject.GetSampleDoc(clazz.Name, 0)
            End If
        End If

        ' Without a sample the properties dialog is not opened and the anchor stays unchanged.
        If _xDoc Is Nothing Then
            MessageBox.Show(My.Resources.ctlAnchors_lng.NoSampleDocument, AppTitle, MessageBoxButtons.OK)
            Return
        End If

        Dim propertyDialog As New dlgAnchorProperties
        ' The anchor object itself is passed, so the dialog edits it in place.
        propertyDialog.Init(anchorZone, _xDoc, _cscProject, anchorZone.AnchorType, _zoneLoc, _zoneViewer)
        AddHandler propertyDialog.ShowHelp, AddressOf OnShowHelp
        propertyDialog.ShowDialog(Me)

        If propertyDialog.Modified Then
            ' A name cleared in the dialog is restored, so an anchor never keeps an empty name.
            If anchorZone.Name.Length = 0 Then anchorZone.Name = originalAnchorName
            ' The same row is reselected; both callers then rebuild the grid with
            ' TreeGridUpdateAll to show the new values.
            Me.TreeGrid.ListIndex = treeGridIndex
            Me.TreeGrid.Selected(treeGridIndex) = True
            _zoneViewer.RefreshCurrentPage(False)
            RaiseEvent Modified()
        End If
        ' The handler is detached before disposal so the disposed dialog no longer refers back to
        ' this control.
        RemoveHandler propertyDialog.ShowHelp, AddressOf OnShowHelp
        propertyDialog.Dispose()
    End Sub

    ''' <summary>
    ''' Forwards the dialog's help request as this control's own ShowHelp event.
    ''' </summary>
    Private Sub OnShowHelp(ByVal topicId As Integer)
        RaiseEvent ShowHelp(topicId)
    End Sub
#End Region


#Region "Treegrid processing"

    Private Sub TreeGridInit()
        TreeGrid.Clear()

        TreeGrid.Columns = 5
        TreeGrid.ColumnText(COLUMN_NAME) = My.Resources.ctlAnchors_lng.TGridHeaderName
        TreeGrid.ColumnText(COLUMN_TYPE) = My.Resources.ctlAnchors_lng.TGridHeaderType
        TreeGrid.ColumnText(COLUMN_PAGE) = My.Resources.ctlAnchors_lng.TGridHeaderPage
        TreeGrid.ColumnText(COLUMN_VALID) = My.Resources.ctlAnchors_lng.TGridHeaderValid
        TreeGrid.ColumnText(COLUMN_REGISTRATION) = My.Resources.ctlAnchors_lng.TGridHeaderUseForRegistration
        ' Column widths are the header's optimal width plus padding, except Valid, which is fixed
        ' at 40 because it holds only an icon.
        TreeGrid.ColumnWidth(COLUMN_NAME) = TreeGrid.CalcOptimalColumnWidth(COLUMN_NAME) + 80
        TreeGrid.ColumnWidth(COLUMN_TYPE) = TreeGrid.CalcOptimalColumnWidth(COLUMN_TYPE) + 40
        TreeGrid.ColumnWidth(COLUMN_PAGE) = TreeGrid.CalcOptimalColumnWidth(COLUMN_PAGE) + 40
        TreeGrid.ColumnWidth(COLUMN_VALID) = 40
        TreeGrid.ColumnWidth(COLUMN_REGISTRATION) = TreeGrid.CalcOptimalColumnWidth(COLUMN_REGISTRATION) + 40
        TreeGrid.ColumnPictureAlign(COLUMN_VALID) = AlignConstants.AlignLeft
        TreeGrid.ColumnPictureAlign(COLUMN_REGISTRATION) = AlignConstants.AlignLeft

        TreeGrid.RowHeaderAppearance = RowHeaderAppearanceConstants.RowHeaderAppearanceNone
        TreeGrid.NoFocusStyle = NoFocusStyleConstants.NoFocusStyleNone
        TreeGrid.OpenEnded = True


        ' The horizontal extent is the sum of all column widths, so horizontal scrolling reaches
        ' the last column.
        Dim horizontalExtent As Integer = 0
        For i = 0 To TreeGrid.Columns - 1
            horizontalExtent += TreeGrid.ColumnWidth(i)
        Next
        TreeGrid.HorizontalExtent = horizontalExtent
    End Sub

    ' update TreeGrid for all anchors of the project
    Private Sub TreeGridUpdateAll()
        _editing = True

        ' Holds the selected row index, which is restored after the rebuild.
        Dim oldSelectedColumn As Integer = TreeGrid.ListIndex
        ' BulkUpdate suppresses redrawing while the rows are cleared and re-added.
        TreeGrid.BulkUpdate = True
        TreeGrid.Clear()
        For element As Integer = 0 To _zoneLoc.AnchorZones.Count - 1
            TreeGridUpdate(element, True)
        Next

        ' Selection is restored by row index: -1 selects the first row, an index past the end
        ' selects the last. With 5 rows and row 4 selected, a delete leaves 4 rows, 4 >= 4, so row
        ' 3 is selected.
        If TreeGrid.ListCount > 0 Then
            If oldSelectedColumn = -1 Then                                     ' first call
                TreeGrid.ListIndex = 0
                TreeGrid.Selected(0) = True
            ElseIf oldSelectedColumn >= TreeGrid.ListCount Then                 ' last row was selected but maybe deleted
                TreeGrid.ListIndex = TreeGrid.ListCount - 1
                TreeGrid.Selected(TreeGrid.ListCount - 1) = True
            Else
                TreeGrid.ListIndex = oldSelectedColumn                          ' selection was in the rows above
                TreeGrid.Selected(oldSelectedColumn) = True
            End If
        End If

        TreeGrid.BulkUpdate = False
        _editing = False
    End Sub

    ' update the TreeGrid row for the given anchor zone
    Private Sub TreeGridUpdate(ByVal treeGridIndex As Integer, ByVal isNew As Boolean)
        Dim anchorZone As CscAdvZoneLocAnchorZone = _zoneLoc.AnchorZones.Item(treeGridIndex)
        Dim row As Integer

        If isNew Then
            row = TreeGrid.AddItem(anchorZone.Name)
            TreeGrid.ItemDataTag(row) = anchorZone
        Else
            row = treeGridIndex
        End If

        TreeGrid.CellText(row, COLUMN_NAME) = anchorZone.Name

        ' Pages are stored zero-based and shown one-based, so Page 0 shows "1"; Page -1 stands for
        ' the last page and shows the localized "Last" text.
        Dim page As String = anchorZone.Page + 1
        If anchorZone.Page = -1 Then
            TreeGrid.CellText(row, COLUMN_PAGE) = My.Resources.ctlAnchors_lng.Last
        Else
            TreeGrid.CellText(row, COLUMN_PAGE) = page
        End If

        ' localize anchor type without using Char()-function. 
        ' For explanation see article KBA No: 000019816
        Select Case anchorZone.AnchorType
            Case CscAdvZoneLocAnchorType.ALAT_None
                TreeGrid.CellText(row, COLUMN_TYPE) = My.Resources.ctlAnchors_lng.AnchorTypeNone

            Case CscAdvZoneLocAnchorType.ALAT_CornerLowerLeft
                TreeGrid.CellText(row, COLUMN_TYPE) = My.Resources.ctlAnchors_lng.AnchorTypeCornerLowerLeft

            Case CscAdvZoneLocAnchorType.ALAT_CornerLowerRight
                TreeGrid.CellText(row, COLUMN_TYPE) = My.Resources.ctlAnchors_lng.AnchorTypeCornerLowerRight

            Case CscAdvZoneLocAnchorType.ALAT_CornerUpperLeft
                TreeGrid.CellText(row, COLUMN_TYPE) = My.Resources.ctlAnchors_lng.AnchorTypeCornerUpperLeft

            Case CscAdvZoneLocAnchorType.ALAT_CornerUpperRight
                TreeGrid.CellText(row, COLUMN_TYPE) = My.Resources.ctlAnchors_lng.AnchorTypeCornerUpperRight

            Case CscAdvZoneLocAnchorType.ALAT_Cross
                TreeGrid.CellText(row, COLUMN_TYPE) = My.Resources.ctlAnchors_lng.AnchorTypeCross

            Case CscAdvZoneLocAnchorType.ALAT_HorizontalLine
                TreeGrid.CellText(row, COLUMN_TYPE) = My.Resources.ctlAnchors_lng.AnchorTypeHorizontalLine

            Case CscAdvZoneLocAnchorType.ALAT_TLeft
                TreeGrid.CellText(row, COLUMN_TYPE) = My.Resources.ctlAnchors_lng.AnchorTypeTLeft

            Case CscAdvZoneLocAnchorType.ALAT_TLower
                TreeGrid.CellText(row, COLUMN_TYPE) = My.Resources.ctlAnchors_lng.AnchorTypeTLower

            Case CscAdvZoneLocAnchorType.ALAT_TRight
                TreeGrid.CellText(row, COLUMN_TYPE) = My.Resources.ctlAnchors_lng.AnchorTypeTRight

            Case CscAdvZoneLocAnchorType.ALAT_TUpper
                TreeGrid.CellText(row, COLUMN_TYPE) = My.Resources.ctlAnchors_lng.AnchorTypeTUpper

            Case CscAdvZoneLocAnchorType.ALAT_VerticalLine
                TreeGrid.CellText(row, COLUMN_TYPE) = My.Resources.ctlAnchors_lng.AnchorTypeVerticalLine

            Case CscAdvZoneLocAnchorType.ALAT_Box
                TreeGrid.CellText(row, COLUMN_TYPE) = My.Resources.ctlAnchors_lng.AnchorTypeBox

            Case CscAdvZoneLocAnchorType.ALAT_Blob
                TreeGrid.CellText(row, COLUMN_TYPE) = My.Resources.ctlAnchors_lng.AnchorTypeBlob

            Case CscAdvZoneLocAnchorType.ALAT_Text
                TreeGrid.CellText(row, COLUMN_TYPE) = My.Resources.ctlAnchors_lng.AnchorTypeText

            Case CscAdvZoneLocAnchorType.ALAT_Locator
                TreeGrid.CellText(row, COLUMN_TYPE) = My.Resources.ctlAnchors_lng.AnchorTypeLocator

        End Select

        If anchorZone.IsInvalid Then
            TreeGrid.CellPicture(row, COLUMN_VALID) = InvalidImage
        Else
            TreeGrid.CellPicture(row, COLUMN_VALID) = ValidImage
        End If

        ' The registration cell shows a checkbox image rather than a real checkbox, so clicks are
        ' handled in TreeGrid_ItemClick.
        Dim checkboxImage As Bitmap = GetCheckBoxImage(anchorZone)
        TreeGrid.CellPicture(row, COLUMN_REGISTRATION) = checkboxImage

    End Sub

    Private Function GetCheckBoxImage(ByVal anchorZone As CscAdvZoneLocAnchorZone) As Bitmap

        ' The resource name combines both flags; an anchor used for registration while anchor mode
        ' is off gives "Checkbox_Checked_disabled".
        Dim checkboxImageName As String = "Checkbox_"
        checkboxImageName &= If(anchorZone.UseForRegistration, "Checked_", "UnChecked_")
        checkboxImageName &= If(IsAnchorsRegistrationModeUsed(), "enabled", "disabled")

        Return _ctlAnchorsResourceManager.GetObject(checkboxImageName)
    End Function
#End Region

#Region "Treegrid Event Processing"

    Private Sub TreeGrid_ItemClickAgain(ByVal sender As Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemClickAgainEvent) Handles TreeGrid.ItemClickAgain
        ' A second click on an already selected name cell starts inline editing; other columns
        ' cannot be edited this way.
        If e.button = ButtonConstants.LeftButton AndAlso e.colNum = COLUMN_NAME Then
            TreeGrid.StartEdit(e.index, e.colNum)
        End If
    End Sub

    Private Sub TreeGrid_PostEdit(ByVal sender As Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_PostEditEvent) Handles TreeGrid.PostEdit
        ' Only an accepted edit of the name column is written back; the page and type columns are
        ' not editable here.
        If e.accepted Then
            Dim Anchor As CscAdvZoneLocAnchorZone = _zoneLoc.AnchorZones.Item(e.index)
            _editing = True
            Select Case (e.colNum)
                Case COLUMN_NAME
                    ' An unchanged name leaves the method at once, so no Modified event is raised.
                    If TreeGrid.CellText(e.index, COLUMN_NAME) = Anchor.Name Then Exit Sub
                    ' Any exception while renaming is caught and ignored, and in that case
                    ' Modified is not raised.
                    Try
                        Anchor.Name = TreeGrid.CellText(e.index, COLUMN_NAME)
                        _zoneViewer.UpdateAnchorLabels()
                        RaiseEvent Modified()
                    Catch ex As Exception
                    End Try
                Case COLUMN_PAGE

                Case COLUMN_TYPE

            End Select
            _editing = False
        End If
    End Sub

    Private Sub TreeGrid_AfterEdit(ByVal sender As Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_AfterEditEvent) Handles TreeGrid.AfterEdit
        ' Rejects an empty name and a name already used by another anchor by cancelling the edit;
        ' keeping the anchor's own name passes because the first comparison is False.
        If e.colNum = COLUMN_NAME Then
            If e.newString Is Nothing OrElse e.newString.Length = 0 Then
                MessageBox.Show(My.Resources.ctlAnchors_lng.NameEmpty, AppTitle)
                e.cancel = True
                Return
            End If

            If _zoneLoc.AnchorZones.Item(e.index).Name <> e.newString AndAlso _zoneLoc.AnchorZones.ItemExistsByName(e.newString) Then
                MessageBox.Show(String.Format(My.Resources.ctlAnchors_lng.NameExists, e.newString), AppTitle)
                e.cancel = True
            End If
        End If
    End Sub

    Private Sub TreeGrid_ItemDblClick(ByVal sender As Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemDblClickEvent) Handles TreeGrid.ItemDblClick
        ' Opens the settings only when a row is both current and selected, then rebuilds the grid
        ' to show what the dialog changed.
        If (e.button = ButtonConstants.LeftButton) AndAlso (Not TreeGrid.ListIndex = -1) AndAlso TreeGrid.Selected(TreeGrid.ListIndex) Then
            DoSettings(TreeGrid.ListIndex)
            TreeGridUpdateAll()
        End If
    End Sub

    Private Sub TreeGrid_ItemClick(ByVal sender As Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemClickEvent) Handles TreeGrid.ItemClick
        ' The registration flag can be toggled only with a left click on that cell while the
        ' locator uses anchor registration, which matches the "enabled" images.
        If e.button = ButtonConstants.LeftButton AndAlso e.areaType = AreaTypeConstants.CellArea AndAlso e.colNum = COLUMN_REGISTRATION AndAlso IsAnchorsRegistrationModeUsed() Then

            Dim anchorZone As CscAdvZoneLocAnchorZone = _zoneLoc.AnchorZones.Item(TreeGrid.ListIndex)
            anchorZone.UseForRegistration = Not anchorZone.UseForRegistration

            If anchorZone.UseForRegistration Then
                TreeGrid.CellPicture(e.index, COLUMN_REGISTRATION) = My.Resources.ctlAnchors_lng.Checkbox_Checked_enabled
            Else
                TreeGrid.CellPicture(e.index, COLUMN_REGISTRATION) = My.Resources.ctlAnchors_lng.Checkbox_UnChecked_enabled
            End If

            ' Toggling can change whether enough anchors are marked, so the warning is
            ' re-evaluated and the document viewer refreshed.
            CheckMinimumAnchorsCountForRegistration()
            CheckDocViewerForUpdate()

            RaiseEvent Modified()
        End If
    End Sub

#End Region

#Region " Control Event Processing "

    Private Sub CheckForSample()
        ' _xDoc is always cleared first, so a document given through XDoc is replaced by the
        ' class's first sample, or by Nothing when the project or class is missing.
        _xDoc = Nothing
        If Not _cscProject Is Nothing AndAlso Not _cscClass Is Nothing Then
            _xDoc = _cscProject.GetSampleDoc(_cscClass.Name, 0)
        End If
    End Sub
    Private Sub ctlAnchors_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
    End Sub

    Private Sub btnInsert_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnInsert.Click
        ' Inserting requires a sample document; without one only a message is shown.
        CheckForSample()
        If Not _xDoc Is Nothing Then
            AddAnchor()
            _zoneViewer.RefreshCurrentPage(False)
        Else
            MessageBox.Show(My.Resources.ctlAnchors_lng.NoSampleDocument, AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If Not TreeGrid.ListIndex = -1 AndAlso TreeGrid.Selected(TreeGrid.ListIndex) Then
            ' The anchor is taken from the row's ItemDataTag, not from the collection by index.
            Dim anchorZone As CscAdvZoneLocAnchorZone = TreeGrid.ItemDataTag(TreeGrid.ListIndex)
            ' The zone viewer asks for confirmation and performs the deletion; the row is then
            ' removed directly instead of rebuilding the grid.
            If _zoneViewer.AskForDeleteAnchorZone(anchorZone) Then
                _zoneViewer.DeleteAnchorZone(anchorZone)
                _zoneViewer.RefreshCurrentPage(False)
                TreeGrid.RemoveItem(TreeGrid.ListIndex)
                RaiseEvent Modified()
            End If
        End If
    End Sub

    Private Sub btnRename_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRename.Click
        If TreeGrid.ListIndex >= 0 Then
            ' Ends any pending edit before starting a new one on the selected name cell.
            TreeGrid.EndEdit(False)
            TreeGrid.StartEdit(TreeGrid.ListIndex, COLUMN_NAME)
            _zoneViewer.UpdateAnchorLabels()
        End If
    End Sub

    Private Sub btnSettings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSettings.Click
        If Not TreeGrid.ListIndex = -1 AndAlso TreeGrid.Selected(TreeGrid.ListIndex) Then
            DoSettings(TreeGrid.ListIndex)
            TreeGridUpdateAll()
        End If
    End Sub

#End Region

#Region " Events "

    Public Event ShowHelp(ByVal topicId As Integer)

#End Region

#Region " Public Methods "

    Public Sub UpdateAnchors()
        ' Nothing happens before Init has supplied a locator.
        If Not _zoneLoc Is Nothing Then
            TreeGridUpdateAll()
            UpdateControls()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Must run before the control is used: it stores the references that the grid, buttons and
    ''' zone viewer calls depend on, then builds the grid.
    ''' </summary>
    Public Sub Init(ByVal advZoneLoc As CscAdvZoneLocator, ByVal project As CscProject, ByVal cscClass As CscClass, ByRef frmZoneViewer As frmZoneView, ByRef xDocument As Galtarix.Cascade.XDoc.CscXDocument)
        _zoneLoc = advZoneLoc
        _zoneViewer = frmZoneViewer
        _cscProject = project
        _cscClass = cscClass

        TreeGridInit()
        UpdateControls()

    End Sub

    ' add: \Docviewer\viewer\docviewer should be updated only if it is visible
    ' otherwise the call to zonEditor.Refresh() results in errors
    Private _docViewerPane As System.Windows.UIElement

    ''' <summary>
    ''' Refreshes the zone viewer only while the WPF element named "ViewerPane" in the application's
    ''' main window is visible. The element is looked up once and cached; if it is not found,
    ''' nothing is refreshed and the lookup is tried again on the next call.
    ''' </summary>
    Private Sub CheckDocViewerForUpdate()

        If _zoneViewer IsNot Nothing Then

            If _docViewerPane Is Nothing Then
                Dim win As System.Windows.Window = System.Windows.Application.Current.MainWindow
                _docViewerPane = CType(win.FindName("ViewerPane"), System.Windows.UIElement)

                If _docViewerPane Is Nothing Then
                    Return
                End If
            End If

            If _docViewerPane.Visibility = System.Windows.Visibility.Visible Then
                _zoneViewer.RefreshCurrentPage(False)
            End If

        End If

    End Sub

    Private Function IsAnchorsRegistrationModeUsed() As Boolean
        ' RegModes is a bit set, and the anchor mode counts as used when its flag bit is set.
        Return (Not _zoneLoc Is Nothing) _
               AndAlso ((_zoneLoc.RegModes And CscAdvZoneAnchorRegMode.ALRM_Anchors) > 0)
    End Function

    Private Sub CheckMinimumAnchorsCountForRegistration()
        ' When the locator does not use anchor registration, or the control is hidden, the warning
        ' is hidden and blinking stops.
        If Not IsAnchorsRegistrationModeUsed() Or Me.Visible = False Then
            Me.PictureBox_WarningMissingAnchors.Visible = False
            Me.PictureBox_WarningMissingAnchors.Image = _transparentImage
            TimerBlinkingWarning.Stop()
            Return
        End If

        ' *** the code snipped below was moved into the function GetAnchorsCountMissmatch() of class dlgLocZone 
        '     in order to avoid duplicated code ***

        If dlgLocZone.GetAnchorsCountMissmatch(_zoneLoc) Then
            Me.PictureBox_WarningMissingAnchors.Visible = True
            If _toggleImageDisplayState Then
                Me.PictureBox_WarningMissingAnchors.Image = _warningImage
            Else
                Me.PictureBox_WarningMissingAnchors.Image = _transparentImage
            End If
            _toggleImageDisplayState = Not _toggleImageDisplayState
            TimerBlinkingWarning.Start()
        Else
            Me.PictureBox_WarningMissingAnchors.Visible = False
            Me.PictureBox_WarningMissingAnchors.Image = _transparentImage
            TimerBlinkingWarning.Stop()
        End If
    End Sub

    ''' <summary>
    ''' Each tick re-runs the check, so the warning both blinks and disappears as soon as the
    ''' mismatch is resolved.
    ''' </summary>
    Private Sub TimerBlinkingWarning_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerBlinkingWarning.Tick
        CheckMinimumAnchorsCountForRegistration()
    End Sub

    Private Sub ctlAnchors_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        ' Showing the control re-evaluates the warning; hiding it stops the timer so no blinking
        ' runs unseen.
        If Me.Visible Then
            CheckMinimumAnchorsCountForRegistration()
        Else
            TimerBlinkingWarning.Stop()
        End If
    End Sub


End Class
