' Provides a selectable design-surface control that can be dragged and resized, with its position
' and size snapped to a grid. A mouse-down selects the item (Ctrl toggles the selection), records
' the starting cursor and bounds in SaveValues and raises StartDimensionChange. Each mouse-move
' then recomputes the bounds from that record and reports the offsets through DimensionsChanged.
' Mouse-up releases the cursor clip, restores the anchor and raises EndDimensionChange. Eight
' hidden PictureBox grab handles, created by CreateGrabHandles and repositioned on Resize, drive
' the same cycle for resizing. Freeze hides the handles while a drag or an external change is in
' progress.
Imports Galtarix.Mailroom.Common

Public Class ValItem

#Region "Events"
    Public Event Modified()
    Public Event DimensionsChanged(ByVal sender As Galtarix.Validation.Design.ValItem, ByVal l As Integer, ByVal t As Integer, ByVal w As Integer, ByVal h As Integer)
    Public Event StartDimensionChange(ByVal sender As Galtarix.Validation.Design.ValItem)
    Public Event EndDimensionChange(ByVal sender As Galtarix.Validation.Design.ValItem)
    Public Event SelectionChanging(ByVal sender As Galtarix.Validation.Design.ValItem, ByVal bSelected As Boolean, ByVal bAlreadyCleared As Boolean)
    Public Event SelectionChanged(ByVal sender As Galtarix.Validation.Design.ValItem, ByVal bSelected As Boolean)
    Public Event SelectedPropertyChanged(ByVal sender As Galtarix.Validation.Design.ValItem)
#End Region

#Region "Member vars"
    ''' <summary>
    ''' UseDefault means the selection has never been set; SetSelected does not treat a first change
    ''' from it to False as a state change.
    ''' </summary>
    Private _selected As TriState = TriState.UseDefault
    Private _verticallySizable As Boolean = True
    Private _isBeingResized As Boolean = False
    Private _showSelection As Boolean = True
    Private _frozen As Boolean = False
    Private _mouseDown As Boolean = False
    ''' <summary>
    ''' Holds the Anchor that was in effect before a drag, so the mouse-up handlers can restore it
    ''' after the drag has forced Left|Top anchoring.
    ''' </summary>
    Private _tempAnchorStyle As AnchorStyles
    ''' <summary>
    ''' _x and _y are the screen cursor position at the start of a drag, and the _old fields are the
    ''' bounds at that moment; every move handler measures from these, so snapping errors never
    ''' build up across mouse-move events. _hotArea records whether the whole body or a particular
    ''' handle started the drag.
    ''' </summary>
    Private _y As Integer = 0, _x As Integer = 0, _oldLeft As Integer = 0, _oldHeight As Integer = 0, _oldTop As Integer = 0, _oldWidth As Integer = 0, _gridSize As Integer = 8, _hotArea As Integer = SizableWindowObjects.MOUSEMOVE, _widthBeforeExtChange As Integer, _leftBeforeExtChange As Integer, _topBeforeExtChange As Integer, _heightBeforeExtChange As Integer 'store the dimensions just before the object enters a "using" block
    ''' <summary>
    ''' These limits take effect as MinimumSize only once CreateGrabHandles has run; after that, any
    ''' resize below 15 pixels is clamped.
    ''' </summary>
    Private Const MIN_WIDTH As Integer = 15, MIN_HEIGHT As Integer = 15
    Private _dottedPen As New Drawing.Pen(Color.Gray, 1)
    Private ReadOnly _guid As String

#End Region
#Region "Constructors"
    ''' <summary>
    ''' GUID is assigned by both constructors.
    ''' </summary>
    Public Sub New(ByVal gridSize As Integer)
        ' The grid size must be nonzero, because GetBestGridValue takes a remainder by it.
        _gridSize = gridSize
        _guid = System.Guid.NewGuid.ToString
    End Sub

#End Region
#Region "Properties & methods"
    Public Sub FireModified()
        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' Gets the unique serial ID of this item.
    ''' </summary>
    Public ReadOnly Property GUID() As String
        Get
            Return _guid
        End Get
    End Property

    Public Property ShowSelection() As Boolean
        Get
            Return _showSelection
        End Get
        Set(ByVal Value As Boolean)
            _showSelection = Value
        End Set
    End Property
    Public WriteOnly Property GridSize() As Integer
        Set(ByVal Value As Integer)
            _gridSize = Value
        End Set
    End Property
    Public Function IsBeingResized() As Boolean
        Return _isBeingResized
    End Function
    ''' <summary>
    ''' For a selected item, shows or hides the child controls: every child when the item is
    ''' vertically sizable, otherwise only the children tagged 0, 4 or 8. The children of an
    ''' unselected item are left as they are. Unfreezing also reapplies a ValField's style when it
    ''' has a validation field.
    ''' </summary>
    Public Sub Freeze(ByVal b As Boolean)
        _frozen = b
        For i As Integer = 0 To Me.Controls.Count - 1
            If _verticallySizable Then
                If _selected = TriState.True Then
                    Me.Controls(i).Visible = Not b
                End If
            Else
                'only show middle vertical bars
                If _selected = TriState.True And ((CInt(Me.Controls(i).Tag) = 0) Or (CInt(Me.Controls(i).Tag) = 4) Or (CInt(Me.Controls(i).Tag) = 8)) Then
                    Me.Controls(i).Visible = Not b
                End If
            End If
        Next
        If b = False And IsField(Me) AndAlso CType(Me, ValField).GetValidationField() IsNot Nothing Then CType(Me, ValField).ApplyStyle()
    End Sub
    ''' <summary>
    ''' Records the current bounds so that the BeforeExternalChange properties can report them while
    ''' the item is frozen; this must be paired with ExternalEndDimensionChange.
    ''' </summary>
    Public Sub ExternalStartDimensionChange()
        'a big-enough change that requires the object to be re-created.
        _widthBeforeExtChange = Me.Width
        _leftBeforeExtChange = Me.Left
        _topBeforeExtChange = Me.Top
        _heightBeforeExtChange = Me.Height
        Me.Freeze(True)
    End Sub
    ''' <summary>
    ''' Outside a start/end pair, all four BeforeExternalChange properties read 0.
    ''' </summary>
    Public Sub ExternalEndDimensionChange()
        _widthBeforeExtChange = 0
        _leftBeforeExtChange = 0
        _topBeforeExtChange = 0
        _heightBeforeExtChange = 0
        Me.Freeze(False)
    End Sub
    Public ReadOnly Property WidthBeforeExternalChange() As Integer
        Get
            Return _widthBeforeExtChange
        End Get
    End Property
    Public ReadOnly Property LeftBeforeExternalChange() As Integer
        Get
            Return _leftBeforeExtChange
        End Get
    End Property
    Public ReadOnly Property TopBeforeExternalChange() As Integer
        Get
            Return _topBeforeExtChange
        End Get
    End Property
    Public ReadOnly Property HeightBeforeExternalChange() As Integer
        Get
            Return _heightBeforeExtChange
        End Get
    End Property
    ''' <summary>
    ''' ValItems should be capable of restoring their exact previous location on screen whenever
    ''' they get re-created. AllBoxes demonstrates the persistence of an item's exact dimentions over successive re-creations.
    '''But what happens when an item's interal logic prevent its location from being fully restored... 
    ''' Good examples are with ValFields, who cannot restore their entire width if it exceeds the width of the underlying field.
    '''in this case, we save the width regardless and adjust for it in the the SetDimensions() method.
    '''ValField, however does no reperesent its full dimensions on the overlay.
    '''Furthermore, matching has nothing to do with the ValField: it is directly derived from the underlying field. In this case,
    '''we have a problem: how do we compute the matching text on the ValItem side when the ValItem cannot represent its true dimensions? 
    '''The answer: compute the text for the entire width and save it on the validation button, regardless of our representation, with the extending text hidden on overlay...
    ''' </summary>
    Public Overridable Sub SaveDimensions(ByVal scrollX As Integer, ByVal scrollY As Integer, ByVal panelWidth As Integer, ByVal panelHeight As Integer)
        'no default implementation
    End Sub
    Public Overridable Sub SetDimensions()
        'no default implementation
    End Sub

    ''' <summary>
    ''' Does nothing when the value is unchanged. The field is updated before any event fires, so
    ''' handlers that call GetSelected see the new state. SelectedPropertyChanged and
    ''' SelectionChanging are skipped only for a change from UseDefault to False, while
    ''' SelectionChanged always fires last. Example: a fresh item given False raises only
    ''' SelectionChanged(False); given True, it raises all three events.
    ''' </summary>
    Public Overridable Sub SetSelected(ByVal value As TriState, ByVal bAlreadyCleared As Boolean)
        'Inheritors should call this before adjusting themselves, incase selection
        'state conditions the inheritor's behavior
        If value.Equals(_selected) Then Exit Sub

        Dim bStateChange As Boolean = False
        If Not _selected = TriState.UseDefault Or value = TriState.True Then
            bStateChange = True
        End If

        _selected = value
        If bStateChange Then
            RaiseEvent SelectedPropertyChanged(Me)
            RaiseEvent SelectionChanging(Me, (value = TriState.True), bAlreadyCleared)
        End If

        ' Selecting brings the item above its siblings and repaints it so that Paint draws the
        ' dotted border; deselecting erases the border and hides the handles.
        If (value = TriState.True) Then
            Me.Cursor = Windows.Forms.Cursors.SizeAll
            Invalidate()
            BringToFront()
        Else
            Me.Cursor = Windows.Forms.Cursors.Default
            HideSelection()
        End If

        If (value = TriState.True) Then
            RaiseEvent SelectionChanged(Me, True)
        Else
            RaiseEvent SelectionChanged(Me, False)
        End If
    End Sub
    Public Function GetSelected() As Boolean
        Return (_selected = TriState.True)
    End Function ' GetSelected

    Public Property VerticallySizable() As Boolean
        Get
            Return _verticallySizable
        End Get
        Set(ByVal Value As Boolean)
            _verticallySizable = Value
        End Set
    End Property
#End Region
    '---------------------------------------------------
#Region "Private Methods"

    ''' <summary>
    ''' The flag is set only while DimensionsChanged runs, so handlers can call IsBeingResized to
    ''' tell a drag-driven change from any other change.
    ''' </summary>
    Private Sub DimsChanged(ByVal l As Integer, ByVal t As Integer, ByVal w As Integer, ByVal h As Integer)
        _isBeingResized = True
        RaiseEvent DimensionsChanged(Me, l, t, w, h)
        _isBeingResized = False
    End Sub
    Private Sub HideSelection()
        ' Erases the one-pixel border by drawing over it in the Control system colour, which is
        ' the same colour DisplaySelection clears to.
        Dim gr As Drawing.Graphics = Me.CreateGraphics
        Dim Pen1 As New Drawing.Pen(Color.FromKnownColor(KnownColor.Control))

        gr.DrawRectangle(Pen1, 0, 0, Width - 1, Height - 1)
        Pen1.Dispose()
        gr.Dispose()

        ShowGrabHandles(False)
        Freeze(False)
    End Sub

    ''' <summary>
    ''' Clears the whole surface, then draws a dotted border along the inside of the client edge;
    ''' the handles are not shown while the item is frozen.
    ''' </summary>
    Private Sub DisplaySelection(ByVal g As Drawing.Graphics)
        If Not _frozen Then ShowGrabHandles()
        _dottedPen.DashStyle = Drawing2D.DashStyle.Dot

        g.Clear(Color.FromKnownColor(KnownColor.Control))
        g.DrawLine(_dottedPen, 0, 0, Width - 1, 0)
        g.DrawLine(_dottedPen, 0, Height - 1, Width - 1, Height - 1)
        g.DrawLine(_dottedPen, 0, 0, 0, Height - 1)
        g.DrawLine(_dottedPen, Width - 1, 0, Width - 1, Height - 1)

    End Sub

    Private Sub SaveValues()
        _x = Cursor.Position.X
        _y = Cursor.Position.Y
        _oldTop = Top
        _oldHeight = Height
        _oldLeft = Left
        _oldWidth = Width
    End Sub

    ''' <summary>
    ''' Releases the dotted pen that every selected paint reuses.
    ''' </summary>
    Private Sub ValItem_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        _dottedPen.Dispose()
    End Sub
#End Region
#Region "Main Object MouseListeners"

    Private Sub ValItem_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        If _selected = TriState.True And _showSelection Then
            DisplaySelection(e.Graphics)
        End If
    End Sub

    Private Sub ValItem_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        _mouseDown = True
        ' Ctrl toggles the selection, while a plain click only selects, so clicking an item that
        ' is already selected keeps it selected. Selection responds to any button, but only the
        ' left button starts a move.
        If Galtarix.Shared.Keyboard.CtrlKeyPressed() Then
            ' Toggles the selection: True goes to False, anything else goes to True.
            SetSelected(If(_selected = TriState.True, TriState.False, TriState.True), False)
        Else
            If _selected <> TriState.True Then SetSelected(TriState.True, False)
        End If
        If e.Button <> MouseButtons.Left Then Exit Sub

        ' Anchoring is forced to Left|Top for the duration of the drag and restored on mouse-up.
        ' Setting _hotArea to MOUSEMOVE makes the move handler reposition the item rather than
        ' resize it.
        _tempAnchorStyle = Me.Anchor
        Me.Anchor = AnchorStyles.Left Or AnchorStyles.Top
        _hotArea = SizableWindowObjects.MOUSEMOVE
        SaveValues()
        RaiseEvent StartDimensionChange(Me)
    End Sub

    Private Sub ValItem_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        ' Acts only while a body drag is active and the left button is held: the handles are
        ' hidden and the cursor is clipped to the parent's client area in screen coordinates.
        If Not _mouseDown Then Exit Sub
        If e.Button = MouseButtons.Left Then Freeze(True)
        If e.Button = MouseButtons.Left Then
            Cursor.Clip = Parent.RectangleToScreen(Parent.ClientRectangle)
            If e.Button = MouseButtons.Left Then
                Dim dx As Integer = Cursor.Position.X - _x
                Dim dy As Integer = Cursor.Position.Y - _y
                ' Offsets are measured from the start of the drag. Example with grid 8: an old
                ' Left of 16 and dx of 5 give 21, which snaps to 24, so DimensionsChanged reports
                ' a left offset of 8 and no size change.
                If dx = 0 And dy = 0 Then Exit Sub
                'handle grow/shrink vertically
                Select Case _hotArea
                    Case SizableWindowObjects.MOUSEMOVE
                        Left = GetBestGridValue(_oldLeft + dx)
                        Top = GetBestGridValue(_oldTop + dy)
                        DimsChanged(Left - _oldLeft, Top - _oldTop, 0, 0)
                End Select
            End If
        End If
    End Sub
    Private Sub ValItem_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        If e.Button <> MouseButtons.Left Then Exit Sub

        ' An empty rectangle releases the cursor clip. EndDimensionChange fires on every left
        ' mouse-up, including one that did not start a drag here.
        Cursor.Clip = New Rectangle
        RaiseEvent EndDimensionChange(Me)
        If _mouseDown Then
            Anchor = _tempAnchorStyle
            _mouseDown = False
        End If
    End Sub

#End Region
#Region "Grab Handle Objects"

    ''' <summary>
    ''' A left-button press hides the handles, and the handle's Tag selects the edge or corner that
    ''' GrabHandle_MouseMove resizes. StartDimensionChange is raised for any button.
    ''' </summary>
    Private Sub GrabHandle_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = MouseButtons.Left Then Freeze(True)
        _tempAnchorStyle = Me.Anchor
        Me.Anchor = AnchorStyles.Left Or AnchorStyles.Top

        Dim GrabHandle As Control = CType(sender, Control)
        _hotArea = CInt(GrabHandle.Tag)
        SaveValues()
        RaiseEvent StartDimensionChange(Me)
    End Sub

    Private Sub GrabHandle_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim gh As Control = CType(sender, Control)
        If e.Button = MouseButtons.Left Then
            Dim dx As Integer = Cursor.Position.X - _x
            Dim dy As Integer = Cursor.Position.Y - _y
            Select Case (CInt(gh.Tag))
                ' On the left and top, the position is snapped and the size derived from it, so
                ' the opposite edge stays put. Example with grid 8: an old Left of 16, Width of 40
                ' and dx of -5 give 11, which snaps to 8, and Width becomes 48, keeping the right
                ' edge at 56.
                Case SizableWindowObjects.TOPLEFT
                    'grow/shrink in all 4 directions
                    Left = GetBestGridValue(_oldLeft + dx)
                    Width = _oldWidth + _oldLeft - Left
                    Top = GetBestGridValue(_oldTop + dy)
                    Height = _oldTop + _oldHeight - Top
                    DimsChanged(Left - _oldLeft, Top - _oldTop, Width - _oldWidth, Height - _oldHeight)
                Case SizableWindowObjects.TOP
                    'top
                    Top = GetBestGridValue(_oldTop + dy)
                    Height = _oldTop + _oldHeight - Top
                    DimsChanged(0, Top - _oldTop, 0, Height - _oldHeight)
                ' On the right and bottom, the size itself is snapped rather than the edge, so
                ' that edge lands on the grid only when the left or top already does.
                Case SizableWindowObjects.TOPRIGHT
                    Width = GetBestGridValue(_oldWidth + dx)
                    Top = GetBestGridValue(_oldTop + dy)
                    Height = _oldTop + _oldHeight - Top
                    DimsChanged(0, Top - _oldTop, Width - _oldWidth, Height - _oldHeight)
                Case SizableWindowObjects.RIGHT
                    Dim v As Integer = GetBestGridValue(_oldWidth + dx)
                    ' Unlike the other cases, RIGHT reports only when the snapped width actually
                    ' changes.
                    If v <> Width Then
                        Width = v
                        DimsChanged(0, 0, v - _oldWidth, 0)
                    End If
                Case SizableWindowObjects.BOTTOMRIGHT
                    Width = GetBestGridValue(_oldWidth + dx)
                    Height = GetBestGridValue(_oldHeight + dy)
                    DimsChanged(0, 0, Width - _oldWidth, Height - _oldHeight)
                Case SizableWindowObjects.BOTTOM
                    Height = GetBestGridValue(_oldHeight + dy)
                    DimsChanged(0, 0, 0, Height - _oldHeight)
                Case SizableWindowObjects.BOTTOMLEFT
                    Left = GetBestGridValue(_oldLeft + dx)
                    Width = _oldWidth + _oldLeft - Left
                    Height = GetBestGridValue(_oldHeight + dy)
                    DimsChanged(Left - _oldLeft, 0, Width - _oldWidth, Height - _oldHeight)
                Case SizableWindowObjects.LEFT
                    Left = GetBestGridValue(_oldLeft + dx)
                    Width = _oldWidth + _oldLeft - Left
                    DimsChanged(Left - _oldLeft, 0, Width - _oldWidth, 0)
            End Select
        End If
        ' Repaints after every move so the dotted border follows the new size.
        Invalidate()
    End Sub

    Private Sub GrabHandle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Anchor = _tempAnchorStyle
        Cursor.Clip = New Rectangle
        RaiseEvent EndDimensionChange(Me)
    End Sub

    ''' <summary>
    ''' Returns the multiple of the grid size nearest to v, testing v+i before v-i so that ties
    ''' round up. Examples with grid 8: 13 gives 16, 11 gives 8 and 12 gives 16. For any positive
    ''' grid size, the loop bound of half the grid plus one is enough to reach a multiple, and VB's
    ''' signed Mod also handles negative v, so -3 gives 0.
    ''' </summary>
    Private Function GetBestGridValue(ByVal v As Integer) As Integer

        If (v Mod _gridSize) = 0 Then
            Return v
        End If

        'take a guess, start with grid+1

        For i As Integer = 1 To ((_gridSize / 2) + 1)
            If ((v + i) Mod _gridSize) = 0 Then
                Return v + i
            End If
            If ((v - i) Mod _gridSize) = 0 Then
                Return v - i
            End If
        Next

    End Function

    ''' <summary>
    ''' Returns the first child whose Tag converts to index, or Nothing; MoveGrabHandle relies on
    ''' Nothing to skip handles that were never created.
    ''' </summary>
    Private Function GetGrabHandle(ByVal index As Integer) As Control
        For i As Integer = 0 To Me.Controls.Count - 1
            If CInt(Me.Controls(i).Tag) = index Then Return Me.Controls(i)
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Only children tagged above 0 are affected. When the item is not vertically sizable, showing
    ''' makes only tags 4 and 8 visible, and hiding hides all of them.
    ''' </summary>
    Private Sub ShowGrabHandles(Optional ByVal bVisible As Boolean = True)
        SuspendLayout()
        For i As Integer = 0 To Me.Controls.Count - 1
            If CInt(Me.Controls(i).Tag) > 0 Then
                If _verticallySizable Then
                    Me.Controls(i).Visible = bVisible
                    Me.Controls(i).BringToFront()
                Else
                    If bVisible Then
                        'only show the vertical handles
                        If (CInt(Me.Controls(i).Tag) = 4) Or (CInt(Me.Controls(i).Tag) = 8) Then Me.Controls(i).Visible = True
                    Else
                        'always hide these
                        Me.Controls(i).Visible = False
                    End If
                End If
            End If
        Next
        ResumeLayout()
    End Sub
    ''' <summary>
    ''' Must run before any handle can appear. Each handle is 5x5 pixels, and the mid-edge handles
    ''' are offset by 2 so they centre on the midpoint. Width/2 is a floating division rounded to
    ''' Integer with banker's rounding, so a width of 41 gives 20.
    ''' </summary>
    Public Sub CreateGrabHandles()
        Dim w As Integer = Width / 2, h As Integer = Height / 2
        AddGrabHandle(SizableWindowObjects.TOPLEFT, New Rectangle(0, 0, 5, 5), Windows.Forms.Cursors.SizeNWSE)
        AddGrabHandle(SizableWindowObjects.TOP, New Rectangle(w - 2, 0, 5, 5), Windows.Forms.Cursors.SizeNS)
        AddGrabHandle(SizableWindowObjects.TOPRIGHT, New Rectangle(Width - 5, 0, 5, 5), Windows.Forms.Cursors.SizeNESW)
        AddGrabHandle(SizableWindowObjects.RIGHT, New Rectangle(Width - 5, h - 2, 5, 5), Windows.Forms.Cursors.SizeWE)
        AddGrabHandle(SizableWindowObjects.BOTTOMRIGHT, New Rectangle(Width - 5, Height - 5, 5, 5), Windows.Forms.Cursors.SizeNWSE)
        AddGrabHandle(SizableWindowObjects.BOTTOM, New Rectangle(w - 2, Height - 5, 5, 5), Windows.Forms.Cursors.SizeNS)
        AddGrabHandle(SizableWindowObjects.BOTTOMLEFT, New Rectangle(0, Height - 5, 5, 5), Windows.Forms.Cursors.SizeNESW)
        AddGrabHandle(SizableWindowObjects.LEFT, New Rectangle(0, h - 2, 5, 5), Windows.Forms.Cursors.SizeWE)
        MinimumSize = New Size(MIN_WIDTH, MIN_HEIGHT)
    End Sub
    ''' <summary>
    ''' Each handle starts hidden, and its Tag carries the index that the show, move and resize code
    ''' reads back.
    ''' </summary>
    Private Sub AddGrabHandle(ByVal index As Integer, ByVal r As Rectangle, ByVal c As Cursor)
        Dim gh As New PictureBox
        gh.Bounds = r
        gh.Tag = index
        Me.Controls.Add(gh)
        gh.BringToFront()
        gh.BackColor = Color.White
        gh.BorderStyle = BorderStyle.FixedSingle
        gh.Cursor = c
        gh.Visible = False
        AddHandler gh.MouseDown, New MouseEventHandler(AddressOf GrabHandle_MouseDown)
        AddHandler gh.MouseMove, New MouseEventHandler(AddressOf GrabHandle_MouseMove)
        AddHandler gh.MouseUp, New MouseEventHandler(AddressOf GrabHandle_MouseUp)
    End Sub
    Private Sub MoveGrabHandle(ByVal index As Integer, ByVal r As Rectangle)
        Dim ctl As Control = GetGrabHandle(index)
        If ctl Is Nothing Then Exit Sub
        ctl.Bounds = r
    End Sub

    ''' <summary>
    ''' Keeps the handles on the corners and mid-edges after any size change, using the same layout
    ''' as CreateGrabHandles.
    ''' </summary>
    Private Sub ValItem_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Dim w As Integer = Width / 2, h As Integer = Height / 2
        MoveGrabHandle(SizableWindowObjects.TOPLEFT, New Rectangle(0, 0, 5, 5))
        MoveGrabHandle(SizableWindowObjects.TOP, New Rectangle(w - 2, 0, 5, 5))
        MoveGrabHandle(SizableWindowObjects.TOPRIGHT, New Rectangle(Width - 5, 0, 5, 5))
        MoveGrabHandle(SizableWindowObjects.RIGHT, New Rectangle(Width - 5, h - 2, 5, 5))
        MoveGrabHandle(SizableWindowObjects.BOTTOMRIGHT, New Rectangle(Width - 5, Height - 5, 5, 5))
        MoveGrabHandle(SizableWindowObjects.BOTTOM, New Rectangle(w - 2, Height - 5, 5, 5))
        MoveGrabHandle(SizableWindowObjects.BOTTOMLEFT, New Rectangle(0, Height - 5, 5, 5))
        MoveGrabHandle(SizableWindowObjects.LEFT, New Rectangle(0, h - 2, 5, 5))
    End Sub

#End Region

    ''' <summary>
    ''' Moving the item raises both Move and LocationChanged, so listeners can receive Modified
    ''' twice for a single relocation.
    ''' </summary>
    Private Sub ValItem_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        RaiseEvent Modified()
    End Sub

    Private Sub ValItem_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LocationChanged
        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' A parameterless construction keeps the field's default grid size of 8.
    ''' </summary>
    Public Sub New()
        _guid = System.Guid.NewGuid.ToString
    End Sub

    Private Sub ValItem_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Only the Left arrow is handled: it shifts the item one grid step without snapping and
        ' reports the offset.
        If e.KeyCode = Keys.Left Then
            Left -= _gridSize
            DimsChanged(-_gridSize, 0, 0, 0)
            Exit Sub
        End If

    End Sub
End Class
