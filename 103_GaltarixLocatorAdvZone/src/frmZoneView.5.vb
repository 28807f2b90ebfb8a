' Edits recognition zones on a document page shown in the viewer: it turns viewer mouse, keyboard
' and zone events and toolbar clicks into changes on the zone model and keeps the toolbar in step.
' A rubber-band drag runs in order: MouseDown stores the start point in document coordinates, each
' MouseMove reselects the zones against the current band, and MouseUp clears the per-zone original
' selection states and hit-tests the click. Adding a zone depends on m_bIsZone, which the last Add
' tool click set, and on _cursorMode. A deletion shares one _deleteController across its
' ZoneDeleted and ZoneDeleted2 events, so the user is asked only once; the controller is dropped
' when the event with zone index -1 arrives or when Delete is pressed.
#Region "Imports"

Imports System.ComponentModel
Imports System.Diagnostics.CodeAnalysis
Imports System.Windows.Forms
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Galtarix.Cascade.AdvZoneLoc
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Cascade.Forms
Imports Galtarix.Cascade.Project
Imports Galtarix.Locator.AdvZone.ButtonEditor
Imports Galtarix.Locator.AdvZone.Extensions
Imports Galtarix.Locator.AdvZone.Options
Imports Galtarix.Locator.ZoneWizard
Imports Galtarix.Memphis.Viewer
Imports Galtarix.Shared
Imports Galtarix.Shared.Options
Imports Galtarix.Shared.WPF
Imports Galtarix.Transformation.DocumentSet

#End Region

Partial Public Class frmZoneView
    Inherits Form
    Implements IViewerControl

#Region "Methods"

    '''<summary>
    ''' Проверяет на нахождение в одной зоне выделенных зон, но индексирует только зоны выделения
    ''' idp_server задача #2221 Поиск анкерных зон внутри выделенных - не работает для подзон
    ''' Действия с subset
    ''' При многозональном выделении окна свойств открывать не надо! (текста сообщения тоже)
    ''' </summary>
    Private Sub OnViewerMouseUp(ByVal x As Integer, ByVal y As Integer, ByVal showPopup As Boolean, ByVal selectZone As Boolean)
        Dim zones As MpsSelectionZones
        Dim i As Integer
        Dim tl As Point
        Dim br As Point
        Dim ptZone As MpsSelectionZone
        Dim z As MpsSelectionZone

        ' Finds the zone under the client point (x, y) and keeps it in m_PointZone, so the result
        ' must be cleared first. Selected zones are searched first, so a click on overlapping
        ' zones prefers the one already selected. Each zone's document rectangle is turned into
        ' two corners; for example Left 10, Top 20, Width 30, Height 40 gives corners (10,20) and
        ' (40,60). Doc2Client converts both corners so they can be compared with the client-space
        ' click, and all four edges count as inside.
        m_PointZone = Nothing
        zones = m_Viewer.Zones
        For i = 0 To zones.SelectedZonesCount - 1
            z = zones.Item(m_Viewer.Zones.SelectedZonesIndex(i))
            tl = New Point(z.Left, z.Top)
            br = New Point(tl.X + z.Width, tl.Y + z.Height)
            m_Viewer.Doc2Client(tl.X, tl.Y)
            m_Viewer.Doc2Client(br.X, br.Y)
            If (x >= tl.X) And (x <= br.X) And (y >= tl.Y) And (y <= br.Y) Then
                m_PointZone = z
                Exit For
            End If
        Next

        ' If no selected zone was hit, every zone is searched in index order, and the first one
        ' that contains the point wins.
        If m_PointZone Is Nothing Then
            ' ищем среди всех зон
            For i = 0 To zones.Count - 1
                ptZone = zones.Item(i)
                tl = New Point(ptZone.Left, ptZone.Top)
                br = New Point(tl.X + ptZone.Width, tl.Y + ptZone.Height)
                m_Viewer.Doc2Client(tl.X, tl.Y)
                m_Viewer.Doc2Client(br.X, br.Y)
                If (x >= tl.X) And (x <= br.X) And (y >= tl.Y) And (y <= br.Y) Then
                    m_PointZone = ptZone
                    Exit For
                End If
            Next

            ' The selection changes only in this fallback branch, so right-clicking a zone that is
            ' already selected keeps a multi-zone selection intact, while clicking an unselected
            ' zone makes it the only selected one.
            If (m_PointZone IsNot Nothing) And selectZone Then
                zones.DeselectAllZones()
                m_PointZone.Selected = True
            End If
        End If

        If showPopup Then
            Dim c As Point
            c = New Point(x, y)
            c = m_Viewer.PointToScreen(c)
            If m_PointZone IsNot Nothing Then
                Dim selectZonesNum As Integer
                selectZonesNum = zones.SelectedZonesCount

                Dim anchorZonesCount As Integer = 0
                Dim zoneCount As Integer = 0

                ' With more than one zone selected, each selected zone is sorted by whether its
                ' ForeignId exists in m_ZoneLoc.Zones; found ones go to anchorZonesCount and the
                ' rest to zoneCount.
                If selectZonesNum > 1 Then
                    For i = 0 To selectZonesNum - 1
                        Dim z2 As MpsSelectionZone
                        z2 = zones.Item(zones.SelectedZonesIndex(i))

                        If m_ZoneLoc.Zones.ItemExistsById(z2.ForeignId) Then
                            anchorZonesCount += 1
                        Else
                            zoneCount += 1
                        End If
                    Next

                    ' Settings is enabled only when every selected zone fell into the first count.
                    ' Delete is not changed in any multi-selection case, so it keeps the state an
                    ' earlier click left it in.
                    If anchorZonesCount > 0 And zoneCount = 0 Then
                        ' Если многозональное выделение только из якорных зон
                        ' то можно вызвать диалоговое окно: будут показываться их суммарные свойства
                        UltraToolbarsManager1.Tools.Item("Settings").SharedProps.Enabled = True
                    ElseIf zoneCount > 1 And anchorZonesCount = 0 Then
                        ' В выделении только зоны
                        ' Деактивируем Properties
                        UltraToolbarsManager1.Tools.Item("Settings").SharedProps.Enabled = False
                    Else
                        ' Если многозональное выделение состоит как из якорных зон, так и обычных зон,
                        ' то запрещаем вызов окон
                        UltraToolbarsManager1.Tools.Item("Settings").SharedProps.Enabled = False
                    End If
                Else
                    ' Одиночное выделения (как якорной зоны, так и обычной зоны)
                    UltraToolbarsManager1.Tools.Item("Settings").SharedProps.Enabled = True
                    UltraToolbarsManager1.Tools.Item("Delete").SharedProps.Enabled = True
                End If
            Else
                ' A click on empty page area clears the whole selection, and both zone actions are
                ' disabled before the popup opens.
                m_Viewer.Zones.DeselectAllZones()
                UltraToolbarsManager1.Tools.Item("Settings").SharedProps.Enabled = False
                UltraToolbarsManager1.Tools.Item("Delete").SharedProps.Enabled = False
            End If

            ' The popup opens at the click converted to screen coordinates, whether or not a zone
            ' was hit.
            UltraToolbarsManager1.ShowPopup("PopupZone", c)
        End If
    End Sub

    ''' <summary>
    ''' Stores the name in the slot for the current mode, which is sample reference, sample or test,
    ''' and then shows it as the current file. The argument is passed by reference but never
    ''' changed.
    ''' </summary>
    Private Sub DisplayFilename(ByRef Filename As String)
        If m_IsSample Then
            If m_IsReference Then
                m_SampleRefFilename = Filename
            Else
                m_SampleFilename = Filename
            End If
        Else
            m_TestFilename = Filename
        End If

        m_CurrentFilename = Filename
        DisplayCurrentFilename()
    End Sub

    Private Sub DisplayCurrentFilename()
        ' The first status bar panel always mirrors m_CurrentFilename.
        StatusBar1.Panels(0).Text = m_CurrentFilename
    End Sub

    Private Sub InternalShowHelp()
        RaiseEvent ShowHelp(HELP_CONTEXT_ID)
    End Sub

    ''' <summary>
    ''' Closing is cancelled and the form is only hidden, so the same instance and its state are
    ''' reused; listeners are told it became invisible before it hides.
    ''' </summary>
    Private Sub frmZoneView_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
        RaiseEvent ViewerVisible(False)
        Me.Visible = False
        e.Cancel = True
    End Sub

    Private Sub UltraToolbarsManager1_ToolClick(ByVal sender As Object, ByVal e As ToolClickEventArgs) _
        Handles UltraToolbarsManager1.ToolClick
        ' Dispatches toolbar commands by tool key; keys not listed here are ignored.
        Select Case e.Tool.Key
            Case "PrevDoc"
                OnPrevDoc()

            Case "NextDoc"
                OnNextDoc()

            Case "PrevPage"
                OnPrevPage()

            Case "NextPage"
                OnNextPage()

            Case "Selection Mode"
                OnSelectionMode()

            Case "Copy"
                OnCopyZones()

            Case "Paste"
                OnPasteZones()

            ' m_bIsZone records which kind of zone the next drawn rectangle becomes: false gives
            ' an anchor zone and true gives a normal zone. Viewer_ZoneAdded reads it.
            Case "AddAnchor"
                OnAddAnchor()
                m_bIsZone = False

            Case "AddTextZone"
                OnAddTextZone()
                m_bIsZone = True

            Case "AddOmrZone"
                OnAddOmrZone()
                m_bIsZone = True

            Case "AddOmrGroupZone"
                OnAddOmrGroupZone()
                m_bIsZone = True

            Case "Delete"
                OnDeleteZone()

            Case "Select All"
                OnSelectAll()

            Case "Settings"
                OnZoneSettings()

            Case "ZoomIn"
                OnZoomIn()

            Case "ZoomOut"
                OnZoomOut()

            Case "Best Fit"
                OnBestFit()

            Case "ShowFO"
                OnShowFormsOut()

            Case "ShowBW"
                OnShowBW()

            Case "DoRegistration"
                OnDoRegistration()

            Case "Help"
                InternalShowHelp()
        End Select

    End Sub

    Private Sub UltraToolbarsManager1_ToolValueChanged(ByVal sender As Object, ByVal e As ToolEventArgs) _
        Handles UltraToolbarsManager1.ToolValueChanged
        ' Any tool value change is treated as a source change, and afterwards the copy and paste
        ' tools are re-evaluated for the new state.
        OnSourceChange()
        UpdateCopyPasteTools()
    End Sub

    ''' <summary>
    ''' Adds to the selection only zones of the given type whose ForeignId is in the list; other
    ''' zones keep their current selection state. The type check matters because anchor and normal
    ''' zones can share a ForeignId value.
    ''' </summary>
    Private Sub SelectViewerZonesByForeignId(ByVal foreignIds As List(Of Integer), ByVal zoneType As MpsZoneType)
        Dim zones As MpsSelectionZones
        zones = m_Viewer.Zones
        For i As Integer = 0 To zones.Count - 1
            Dim zone As MpsSelectionZone
            zone = zones.Item(i)
            If zone.ZoneType = zoneType And foreignIds.Contains(zone.ForeignId) Then
                zone.Selected = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' Runs on every mouse move of a rubber-band drag, with the band in document coordinates.
    ''' Locked zones are skipped, and every other zone is set to selected or unselected, so the
    ''' selection always matches the current band rather than adding to it.
    ''' </summary>
    Private Sub SelectZonesFromRubberBand(ByVal RLeft As Integer, ByVal RTop As Integer, ByVal RWidth As Integer, ByVal RHeight As Integer)
        Dim rcRubber As New Rectangle(RLeft, RTop, RWidth, RHeight)
        Dim zNum As Integer
        Dim z As MpsSelectionZone

        For zNum = 0 To m_Viewer.Zones.Count - 1
            z = m_Viewer.Zones.Item(zNum)
            If Not z.Locked Then
                Dim rcZone As Rectangle
                rcZone = New Rectangle(z.Left, z.Top, z.Width, z.Height)
                ' Rectangle.Intersect returns Rectangle.Empty only when there is no overlap.
                ' Rectangles that only share an edge give a zero-width result at a non-zero
                ' position, which IsEmpty does not treat as empty, so touching counts as a hit.
                If Not Rectangle.Intersect(rcRubber, rcZone).IsEmpty Then
                    z.Selected = True
                Else
                    z.Selected = False
                End If
            End If
        Next
    End Sub ' SelectZonesFromRubberBand

    ''' <summary>
    ''' Toggles zones under the band against their selection state from before the drag began, so
    ''' shrinking the band gives back the original state. For example, a zone that was selected
    ''' becomes unselected while the band covers it and selected again once the band leaves it.
    ''' </summary>
    Private Sub InvertZoneSelectionFromRubberBand(ByVal rLeft As Integer, ByVal rTop As Integer, ByVal rWidth As Integer, ByVal rHeight As Integer)
        Dim rcRubber As New Rectangle(rLeft, rTop, rWidth, rHeight)
        Dim zNum As Integer
        Dim z As MpsSelectionZone

        For zNum = 0 To m_Viewer.Zones.Count - 1
            z = m_Viewer.Zones.Item(zNum)
            If Not z.Locked Then
                Dim rcZone As Rectangle
                rcZone = New Rectangle(z.Left, z.Top, z.Width, z.Height)

                ' инвертировать
                Dim rcIntersection As Rectangle
                rcIntersection = Rectangle.Intersect(rcRubber, rcZone)
                Dim originalZoneSelectionState As OriginalZoneSelectionState = z.GetOriginalSelectionState()
                ' The original state is captured only the first time a zone is seen during a drag,
                ' while it is still Unknown. Viewer_MouseUpEvent resets it to Unknown, so every
                ' drag starts from fresh states.
                If originalZoneSelectionState = OriginalZoneSelectionState.Unknown Then
                    If z.Selected Then
                        z.SetOriginalSelectionState(OriginalZoneSelectionState.HasBeenSelected)
                    Else
                        z.SetOriginalSelectionState(OriginalZoneSelectionState.HasBeenUnselected)
                    End If
                End If
                originalZoneSelectionState = z.GetOriginalSelectionState()

                If Not rcIntersection.IsEmpty() Then
                    If originalZoneSelectionState = OriginalZoneSelectionState.HasBeenSelected Then
                        z.Selected = False
                    Else
                        z.Selected = True
                    End If
                Else
                    If originalZoneSelectionState = OriginalZoneSelectionState.HasBeenSelected Then
                        z.Selected = True
                    Else
                        z.Selected = False
                    End If
                End If
            End If
        Next
    End Sub ' InvertZoneSelectionFromRubberBand

    Private Sub Viewer_MouseMoveEvent(ByVal sender As Object, ByVal e As _IMpsViewerEvents_MouseMoveEvent) _
        Handles m_Viewer.MouseMoveEvent

        ' Rubber-band selection runs only in selection cursor mode. The current point is converted
        ' to document coordinates so it matches m_SelectionStartX and m_SelectionStartY, which
        ' MouseDown stored in the same space.
        If _cursorMode = CursorMode.Selection Then
            ' Преобразуем координаты в координаты всей страницы
            Dim x As Integer = e.x
            Dim y As Integer = e.y
            m_Viewer.Client2Doc(x, y)

            ' Min and Abs make the band valid for a drag in any direction. For example, a start of
            ' (100,80) and a current point of (60,120) give Left 60, Top 80, Width 40 and Height
            ' 40.
            If e.toolType = MpsToolType.MpsSelectRubber Then
                ' Выделяем зоны, пересекающиеся с прямоугольником
                SelectZonesFromRubberBand(Math.Min(m_SelectionStartX, x), Math.Min(m_SelectionStartY, y),
                                          Math.Abs(m_SelectionStartX - x), Math.Abs(m_SelectionStartY - y))
            End If

            If e.toolType = MpsToolType.MpsSelectInvertRubber Then
                InvertZoneSelectionFromRubberBand(Math.Min(m_SelectionStartX, x), Math.Min(m_SelectionStartY, y),
                                                  Math.Abs(m_SelectionStartX - x), Math.Abs(m_SelectionStartY - y))
            End If
        End If

    End Sub

    Public Sub InitObserver()
        ' Инициализируем виды разрешенного взаимодействия с зонами
        m_Viewer.AllowInsert = True
        m_Viewer.AllowDeletion = True
        m_Viewer.AllowMove = True
        m_Viewer.AllowResize = True
        m_Viewer.AllowSelection = True

    End Sub

    Private Sub Viewer_ZoneAdded(ByVal sender As Object, ByVal e As _IMpsViewerEvents_ZoneAddedEvent) _
        Handles m_Viewer.ZoneAdded

        ' Additions raised while m_UpdateViewerZones is set come from the code filling the viewer,
        ' not from the user, so they are not sent to the model.
        If Not m_UpdateViewerZones Then
            If _cursorMode = CursorMode.Selection Then
                ' Если в режиме только выделения, зоны нельзя добавлять
                e.bCancel = True
                m_SelectionStartX = 0
                m_SelectionStartY = 0
                Return
            End If

            Dim foreignId As Integer
            Dim zoneType As MpsZoneType
            If m_bIsZone Then
                foreignId = AddZone(e.zoneIndex)
                zoneType = MpsZoneType.MpsZoneTypeZone
            Else
                foreignId = AddAnchorZone(e.zoneIndex)
                zoneType = MpsZoneType.MpsZoneTypeAnchorZone
            End If

            ' AddZone and AddAnchorZone return the new model id, and a negative value means the
            ' model refused it, so the viewer insert is cancelled. On success the new zone is
            ' selected by its id and type, and only then is the observer told about it.
            If foreignId > -1 Then
                ShowFONormal(True)
                m_dlgLocZone.UpdateZones(False, True)

                Dim foreignIds As New List(Of Integer)()
                foreignIds.Add(foreignId)
                SelectViewerZonesByForeignId(foreignIds, zoneType)

                If m_ViewerObserver IsNot Nothing Then
                    m_ViewerObserver.ViewerZoneAdded(e.zoneIndex)
                End If
            Else
                e.bCancel = True
            End If
        End If
    End Sub

    Private Sub Viewer_ZoneDeleted(ByVal sender As Object, ByVal e As _IMpsViewerEvents_ZoneDeletedEvent) _
        Handles m_Viewer.ZoneDeleted
        ' idp_server задача #2219
        ' При многозональном удалении:
        ' 1. Спросить про удаление всех сводных зон пользователя (кроме sub_zone).
        '    Сообщение: "Use Zone or Anchor Relationship will be lost. Continue?"

        ' Если ZoneIndex = -1, то это завершило транзакцию по удалению одной или нескольких зон. Это событие
        ' является лишь оповещением о необходимости обновления ICscAdvZoneLocZones.
        ' Поэтому очищаем _deleteController, здесь на всякий случай сбрасываемая для предотвращения 
        ' вопросов по процессу удаления при следующем нажатии клавиши Delete.
        If e.zoneIndex = -1 Then
            _deleteController = Nothing
            Return
        End If

        ' The controller is created only for the first zone event of a deletion, so the question
        ' is asked once and its answer applies to every zone that follows.
        If _deleteController Is Nothing Then
            _deleteController = New DeleteZoneController()

            ' Сюда может попасть единственный раз: CancelDeletion = True - не пытаться удалять и в последующих
            ' событиях ZoneDeleted
            ' Выполняем для самостоятельной обработки, чтобы не продолжать после нажатия на отмену.
            Dim anchorZones As List(Of CscAdvZoneLocAnchorZone) = Nothing
            Dim zones As List(Of CscAdvZoneLocZone) = Nothing
            GetZonesFromViewer(anchorZones, zones)
            ' A multi-zone deletion gets one summary message. When only anchor zones are involved
            ' there is no sub-field choice, so OK/Cancel is offered; otherwise Yes/No/Cancel is
            ' offered, and UpdateDeleteSubFields reads the answer. Only Cancel stops the deletion.
            If m_Viewer.Zones.SelectedZonesCount > 1 Then
                Dim message As String = _deleteController.GetDeletionMessage(anchorZones, zones)

                Dim buttons As MessageBoxButtons
                If zones.Count = 0 Then
                    buttons = MessageBoxButtons.OKCancel
                Else
                    buttons = MessageBoxButtons.YesNoCancel
                End If

                Dim result As DialogResult = MessageBox.Show(message, AppTitle, buttons, MessageBoxIcon.Question)
                _deleteController.UpdateDeleteSubFields(result)
                _deleteController.CancelDeletion = (result = DialogResult.Cancel)

            ElseIf zones.Count > 0 Then
                _deleteController.CancelDeletion = Not (m_dlgLocZone.AskForDeleteZone(zones(0), _deleteController))

            ElseIf anchorZones.Count > 0 Then
                _deleteController.CancelDeletion = Not (AskForDeleteAnchorZone(anchorZones(0)))
            End If
        End If

        ' This check runs for every zone event, so one Cancel vetoes each remaining zone of the
        ' same transaction.
        If _deleteController.CancelDeletion Then
            e.bCancel = True
            Return
        End If

        Dim zonesViewer As MpsSelectionZones

        zonesViewer = m_Viewer.Zones

        ' The viewer zone is mapped to its model object through ForeignId. Normal zones are looked
        ' up in m_ZoneLoc.Zones and anchor zones in m_AnchorZones, and each kind is removed
        ' through its own delete path.
        If zonesViewer.Item(e.zoneIndex).ZoneType = MpsZoneType.MpsZoneTypeZone Then
            Dim zCscAdv As CscAdvZoneLocZone
            zCscAdv = m_ZoneLoc.Zones.ItemById(zonesViewer.Item(e.zoneIndex).ForeignId)
            m_dlgLocZone.DeleteZone(zCscAdv, _deleteController)
        ElseIf m_Viewer.Zones.Item(e.zoneIndex).ZoneType = MpsZoneType.MpsZoneTypeAnchorZone Then
            Dim zCscAdvAnchor As CscAdvZoneLocAnchorZone
            zCscAdvAnchor = m_AnchorZones.ItemById(zonesViewer.Item(e.zoneIndex).ForeignId)
            DeleteAnchorZone(zCscAdvAnchor)
        End If
    End Sub

    Private Sub m_Viewer_ZoneDeleted2(ByVal sender As Object, ByVal e As _IMpsViewerEvents_ZoneDeleted2Event) _
        Handles m_Viewer.ZoneDeleted2
        ' Сначала ZoneDeleted, затем ZoneDeleted2. 
        ' Если показали вопросы, то после них сюда приходим уже с очищенным замком
        If e.zoneIndex = -1 Then
            _deleteController = Nothing
            Return
        End If

        ' The dialog is refreshed and marked modified only when no selected zones remain, and the
        ' observer is told about each deleted index.
        If m_Viewer.Zones.SelectedZonesCount = 0 Then
            m_dlgLocZone.UpdateZones(False, True)
            m_dlgLocZone.ModifiedFromViewer()
        End If
        If m_ViewerObserver IsNot Nothing Then
            m_ViewerObserver.ViewerZoneDeleted(e.zoneIndex)
        End If
    End Sub

    Private Sub m_Viewer_SelectedZonesMoved(ByVal sender As Object, ByVal e As EventArgs) _
        Handles m_Viewer.SelectedZonesMoved

        Dim zones As MpsSelectionZones
        zones = m_Viewer.Zones
        ' Every zone moved together is written back to the model. Group zones, anchors and the
        ' modified flag are then updated once for the whole move, not once per zone.
        For i As Integer = 0 To zones.SelectedZonesCount - 1
            RepositionZone(zones.SelectedZonesIndex(i))
        Next

        CheckGroupZones()

        ' обновляем anchors в случае перемещения их полигона в thumb

        m_dlgLocZone.CtlAnchors.UpdateAnchors()
        m_dlgLocZone.ModifiedFromViewer()

    End Sub ' SelectedZonesMoved EventHandler

    Private Sub m_Viewer_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) _
        Handles m_Viewer.SelectionChanged
        UpdateCopyPasteTools()
    End Sub

    Private Sub Viewer_ZoneResized(ByVal sender As Object, ByVal e As _IMpsViewerEvents_ZoneResizedEvent) _
        Handles m_Viewer.ZoneResized

        ' Writes the resized zone back to the model. Group zones and anchors are then refreshed,
        ' because the anchor thumbnails show the zone polygons.
        RepositionZone(e.zoneIndex)

        CheckGroupZones()

        ' обновляем anchors в случае перемещения их полигона в thumb
        m_dlgLocZone.CtlAnchors.UpdateAnchors()
        m_dlgLocZone.ModifiedFromViewer()

        If m_ViewerObserver IsNot Nothing Then
            m_ViewerObserver.ViewerZoneResized(e.zoneIndex)
        End If

    End Sub

    Private Sub Viewer_ZoneSelectionChanged(ByVal sender As Object, ByVal e As _IMpsViewerEvents_ZoneSelectionChangedEvent) Handles m_Viewer.ZoneSelectionChanged
        If m_ViewerObserver IsNot Nothing Then
            m_ViewerObserver.ViewerZoneSelected(e.zoneIndex, e.bSelected)
        End If

    End Sub

    Private Sub Viewer_MouseUpEvent(ByVal sender As Object, ByVal e As _IMpsViewerEvents_MouseUpEvent) _
        Handles m_Viewer.MouseUpEvent

        ' Ends any invert drag: clearing the original states makes the next drag capture them
        ' again.
        For i As Integer = 0 To m_Viewer.Zones.Count - 1
            m_Viewer.Zones.Item(i).SetOriginalSelectionState(OriginalZoneSelectionState.Unknown)
        Next

        ' У вьювера e.button: 1 = левая кнопка, 2 = правая кнопка, 4 = средняя кнопка. 
        If e.button = 1 Then
            OnViewerMouseUp(e.x, e.y, False, False)
        ElseIf e.button = 2 Then
            OnViewerMouseUp(e.x, e.y, True, True)
        End If
    End Sub

    Private Sub m_Viewer_MouseDoubleclick(ByVal sender As Object, ByVal e As _IMpsViewerEvents_MouseDoubleClickEvent) _
        Handles m_Viewer.MouseDoubleClickEvent
        OnZoneSettings()
    End Sub

    ' Обработка комбинаций клавиш перелистывания страниц и удаления зон
    Private Sub m_Viewer_KeyDownEvent(sender As Object, ByVal e As _IMpsViewerEvents_KeyDownEvent) _
        Handles m_Viewer.KeyDownEvent

        ' Ctrl+PageUp and Ctrl+PageDown turn pages; the same keys without Ctrl do nothing here.
        If Keyboard.CtrlKeyPressed() Then
            If e.keyCode = Keys.Prior Then ' PageUp
                OnPrevPage()
            ElseIf e.keyCode = Keys.Next Then ' PageDown
                OnNextPage()
            End If
        End If

        ' A fresh Delete press drops any leftover controller, so the deletion it starts asks its
        ' question again.
        If e.keyCode = Keys.Delete Then
            _deleteController = Nothing
        End If

    End Sub

    Private Sub m_Viewer_MouseDownEvent(ByVal sender As Object, ByVal e As _IMpsViewerEvents_MouseDownEvent) _
        Handles m_Viewer.MouseDownEvent

        ' Without Shift, a left press in selection mode converts the point to document coordinates
        ' in place and stores it as the rubber-band start.
        If e.button = 1 Then
            If _cursorMode = CursorMode.Selection Then
                If (Not e.vbShiftPressed) Then
                    m_Viewer.Client2Doc(e.x, e.y)
                    m_SelectionStartX = e.x
                    m_SelectionStartY = e.y
                End If
            End If

            ' Shift with a left press selects the zone under the cursor without a popup and then
            ' highlights the anchor zones it depends on. Any other press clears that highlighting
            ' if it is currently shown.
            If e.vbShiftPressed Then
                OnViewerMouseUp(e.x, e.y, False, True)
                HighlightDependentAnchorZones()
            Else
                If m_bDependentAnchorZonesMarked Then
                    ' idp_server. Если выделяется другая зона после искусственного выделения anchor-зон
                    ' то сбрасываем highlighting anchor-зон, использующихся как условия
                    UpdateAnchorZones()
                End If
            End If
        Else
            If m_bDependentAnchorZonesMarked Then
                ' idp_server. Если выделяется другая зона после искусственного выделения anchor-зон
                ' то сбрасываем highlighting anchor-зон, использующихся как условия
                UpdateAnchorZones()
            End If
        End If
    End Sub

    Private Sub m_Viewer_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) _
        Handles m_Viewer.PreviewKeyDown
        ' Для добавления перехвата клавиш в ctrlLocalizer.KeyDown - не срабатывало ни на Control+C, ни на F4
        e.IsInputKey = True
    End Sub

    Private Sub frmZoneView_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) _
        Handles Me.KeyDown
        If Keyboard.CtrlKeyPressed() Then
            If e.KeyCode = Keys.C Then
                ' Handled takes the result of the copy or paste, so when nothing was done the key
                ' stays unhandled for other handlers.
                e.Handled = OnCopyZones()
            ElseIf e.KeyCode = Keys.V Then
                e.Handled = OnPasteZones()
            End If
        End If

        ' Resets the deletion controller for the same reason as the viewer's own key handler.
        If e.KeyCode = Keys.Delete Then
            _deleteController = Nothing
        End If
    End Sub

#Region "Public methods"

    Public Sub Clear() Implements IViewerControl.Clear
        ' Empties the viewer and stores an empty name in the slot for the current mode, then
        ' disables document and page navigation.
        m_Viewer.Clear()
        Dim empty As String = ""
        DisplayFilename(empty)

        UltraToolbarsManager1.Tools.Item("PrevDoc").SharedProps.Enabled = False
        UltraToolbarsManager1.Tools.Item("NextDoc").SharedProps.Enabled = False
        UltraToolbarsManager1.Tools.Item("PrevPage").SharedProps.Enabled = False
        UltraToolbarsManager1.Tools.Item("NextPage").SharedProps.Enabled = False

        ' чтобы несохраненный интерактивно назначенный X-документ не попадал в новую пустую сессию
        m_CurrentXDoc = Nothing

        ' Editability is checked again with no document, after the X-document has been dropped.
        CheckEditable(Nothing)
    End Sub

    Public Sub EnablePrevDoc(ByVal Enable As Boolean) Implements IViewerControl.EnablePrevDoc
        ' The enable state is kept separately for sample and test mode as well as applied to the
        ' tool.
        If m_IsSample Then
            m_SampleEnablePrevDoc = Enable
        Else
            m_TestEnablePrevDoc = Enable
        End If
        UltraToolbarsManager1.Tools.Item("PrevDoc").SharedProps.Enabled = Enable
    End Sub

    Public Sub EnableNextDoc(ByVal Enable As Boolean) Implements IViewerControl.EnableNextDoc
        If m_IsSample Then
            m_SampleEnableNextDoc = Enable
        Else
            m_TestEnableNextDoc = Enable
        End If
        UltraToolbarsManager1.Tools.Item("NextDoc").SharedProps.Enabled = Enable
    End Sub

    Public Sub SetDocProps(ByVal EnablePrev As Boolean, ByVal EnableNext As Boolean, ByVal Position As Integer)
        EnablePrevDoc(EnablePrev)
        EnableNextDoc(EnableNext)
        ' The position is stored only in sample mode and only when it is positive; zero or a
        ' negative value keeps the previous m_SamplePosition.
        If m_IsSample Then
            If Position > 0 Then
                m_SamplePosition = Position
            End If
        End If

    End Sub

    ''' <summary>
    ''' Handles Ctrl+C and Ctrl+V like the form's own KeyDown handler, but unlike that handler it
    ''' does not reset _deleteController on Delete.
    ''' </summary>
    Public Sub ForwardKeyDown(sender As Object, e As KeyEventArgs) Implements IViewerControl.ForwardKeyDown
        If Keyboard.CtrlKeyPressed() Then
            If e.KeyCode = Keys.C Then
                e.Handled = OnCopyZones()
            Else
                If e.KeyCode = Keys.V Then
                    e.Handled = OnPasteZones()
                End If
            End If
        End If
    End Sub

    Public Function GetCurrentFilename() As String Implements IViewerControl.GetCurrentFilename
        ' Returns the name last set through DisplayFilename, which is empty after Clear.
        Return m_CurrentFilename
    End Function

#End Region

#End Region

End Class
