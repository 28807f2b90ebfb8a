' Handles the zone view form's viewer and toolbar actions: it writes moved viewer zones back into
' the locator model in millimetres, switches cursor modes, selects, deletes and edits zones, zooms
' and pages, toggles the ShowFO and ShowBW image renderings, and switches between the reference
' sample, sample and test documents. Viewer zones link to model objects through ForeignId, and
' ZoneType decides whether that id is looked up among the locator's zones or its anchor zones. The
' delete and settings handlers need m_PointZone to be set and clear it when they finish. Zone
' registration is cached by document GUID in _registeredZonesXDocument, and clearing that field
' forces registration to run again. m_bUpdating makes several handlers return at once while
' toolbar state is being changed from code.
Imports Galtarix.Cascade.AdvZoneLoc
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Image
Imports Infragistics.Win.UltraWinToolbars
Imports Galtarix.Shared
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Memphis.Viewer
Imports System.IO

Partial Public Class frmZoneView
    Inherits System.Windows.Forms.Form
    Implements IViewerControl

    ' Current definitions

    ' For Test source

    ' For Sample source

    ' Navigation

    ' Mode

    ' Registration

    ' Last registered Xdoc (to avoid multiple registrations)

    Private Sub RepositionZone(ByVal Index As Integer)
        ' Copies the position and size of viewer zone Index back into the model after the user
        ' moves or resizes it. Left and Width are converted with the document's X resolution, and
        ' Top and Height with its Y resolution.
        Dim SelectionZone As MpsSelectionZone
        Dim AdvZone As CscAdvZoneLocZone
        Dim AnchorZone As CscAdvZoneLocAnchorZone
        Dim L, T, W, H As Double

        SelectionZone = m_Viewer.Zones(Index)

        If SelectionZone.ZoneType = MpsZoneType.mpsZoneTypeSelection Then

            L = Locator.Viewer.UnitOfMeasurementConverter.ToMillimeter(SelectionZone.Left, m_Viewer.DocProps.XRes)
            T = Locator.Viewer.UnitOfMeasurementConverter.ToMillimeter(SelectionZone.Top, m_Viewer.DocProps.YRes)
            W = Locator.Viewer.UnitOfMeasurementConverter.ToMillimeter(SelectionZone.Width, m_Viewer.DocProps.XRes)
            H = Locator.Viewer.UnitOfMeasurementConverter.ToMillimeter(SelectionZone.Height, m_Viewer.DocProps.YRes)

            ' Selection zones are moved by id in a single call on the locator's Zones collection,
            ' while for anchor zones each of the four properties is set directly.
            m_ZoneLoc.Zones.MoveZoneById(SelectionZone.ForeignId, L, T, W, H)

        ElseIf SelectionZone.ZoneType = MpsZoneType.mpsZoneTypeAnchor Then

            AnchorZone = m_AnchorZones.ItemById(SelectionZone.ForeignId)

            AnchorZone.Left = Locator.Viewer.UnitOfMeasurementConverter.ToMillimeter(SelectionZone.Left, m_Viewer.DocProps.XRes)
            AnchorZone.Top = Locator.Viewer.UnitOfMeasurementConverter.ToMillimeter(SelectionZone.Top, m_Viewer.DocProps.YRes)
            AnchorZone.Width = Locator.Viewer.UnitOfMeasurementConverter.ToMillimeter(SelectionZone.Width, m_Viewer.DocProps.XRes)
            AnchorZone.Height = Locator.Viewer.UnitOfMeasurementConverter.ToMillimeter(SelectionZone.Height, m_Viewer.DocProps.YRes)

            ' UpdateAnchorRefs runs after the new geometry is written, so it works with the moved
            ' anchor.
            UpdateAnchorRefs(AnchorZone)

            ' Only a False result leads to further work: the anchor is marked invalid, and its
            ' viewer zone is recoloured and relabelled. On True nothing more happens here.
            If m_ZoneLoc.InvalidateAnchorZone(AnchorZone.Id) = True Then
            Else
                AnchorZone.SetInvalid()
                SetAnchorZoneColor(SelectionZone, True)
                SelectionZone.Text = GetZoneLabel(AnchorZone)
            End If
        End If
    End Sub
#Region "Toolbar+Menu Handlers"
    Private Sub OnSelectionMode()
        SetStateButtons(CursorMode.Selection)
    End Sub

    Private Sub OnAddAnchor()
        SetStateButtons(CursorMode.AddAnchor)
    End Sub

    Private Sub OnAddTextZone()
        SetStateButtons(CursorMode.AddText)
    End Sub

    Private Sub OnAddOmrZone()
        SetStateButtons(CursorMode.AddOmr)
    End Sub

    Private Sub OnAddOmrGroupZone()
        SetStateButtons(CursorMode.AddOmrGroup)
    End Sub

    ''' <summary>
    ''' Does nothing when the mode is unchanged. Insertion stays allowed in every mode, and
    ''' rubberband drawing is on only in Selection mode.
    ''' </summary>
    Private Sub SetStateButtons(newCursorMode As CursorMode)
        If _cursorMode = newCursorMode Then
            Return
        End If

        _cursorMode = newCursorMode

        m_Viewer.AllowInsert = True
        m_Viewer.RubberbandMode = _cursorMode = CursorMode.Selection
    End Sub

    Private Sub OnSelectAll()
        Dim i As Integer

        m_Viewer.BulkUpdate = True

        ' Locked zones are skipped, so select-all leaves them unselected.
        For i = 0 To m_Viewer.Zones.Count - 1
            If m_Viewer.Zones(i).Locked = False Then
                m_Viewer.Zones(i).Selected = True
            End If
        Next

        m_Viewer.BulkUpdate = False
    End Sub

    Public Function AskForDeleteAnchorZone(cscAnchorZone As CscAdvZoneLocAnchorZone) As Boolean
        ' Returns False on Cancel and True on OK; the anchor's name is filled into the localized
        ' prompt.
        If MessageBox.Show(String.Format(My.Resources.frmZoneView_lng.DeleteAnchorSingle, cscAnchorZone.Name),
                           Galtarix.Shared.modMain.AppTitle, MessageBoxButtons.OKCancel) = DialogResult.Cancel Then
            Return False
        Else
            Return True
        End If
    End Function

    Public Sub DeleteAnchorZone(cscAnchorZone As CscAdvZoneLocAnchorZone)
        ' m_PointZone is cleared so later handlers see no pointed zone.
        m_ZoneLoc.AnchorZones.RemoveById(cscAnchorZone.Id)
        m_PointZone = Nothing
    End Sub

    Private Sub GetZonesFromViewer(ByRef anchorZones As List(Of CscAdvZoneLocAnchorZone), _
                                   ByRef advZones As List(Of CscAdvZoneLocZone))
        Dim i As Integer
        Dim SelectionZone As MpsSelectionZone

        ' Both lists are created anew on each call, so callers get empty lists when nothing is
        ' selected. Only selected viewer zones are collected, split by ZoneType, and each
        ' ForeignId is resolved in the collection that matches its type.
        anchorZones = New List(Of CscAdvZoneLocAnchorZone)
        advZones = New List(Of CscAdvZoneLocZone)

        With Me.m_Viewer.Zones
            For i = 0 To .SelectedZonesCount - 1
                SelectionZone = CType(.Item(.SelectedZonesIndex(i)), MpsSelectionZone)

                If SelectionZone.ZoneType = MpsZoneType.mpsZoneTypeSelection Then
                    advZones.Add(Me.m_ZoneLoc.Zones.ItemById(SelectionZone.ForeignId))
                ElseIf SelectionZone.ZoneType = MpsZoneType.mpsZoneTypeAnchor Then
                    anchorZones.Add(Me.m_AnchorZones.ItemById(SelectionZone.ForeignId))
                End If
            Next
        End With
    End Sub

    Private Sub OnDeleteZone()
        Dim result As DialogResult
        ' Needs a pointed zone and no update in progress; otherwise nothing is deleted.
        If m_PointZone Is Nothing Then
            Return
        End If

        If m_bUpdating Then
            Return
        End If

        Dim anchorZones As List(Of CscAdvZoneLocAnchorZone) = Nothing
        Dim advZones As List(Of CscAdvZoneLocZone) = Nothing

        GetZonesFromViewer(anchorZones, advZones)

        Dim controller As New DeleteZoneController

        ' With several zones selected, the controller builds a single Yes/No/Cancel prompt, and
        ' the answer is handed to UpdateDeleteSubFields before Cancel is tested. With one zone, a
        ' selection zone is confirmed through m_dlgLocZone and an anchor through
        ' AskForDeleteAnchorZone.
        If m_Viewer.Zones.SelectedZonesCount > 1 Then
            result = MessageBox.Show(controller.GetDeletionMessage(anchorZones, advZones),
                                     Galtarix.Shared.modMain.AppTitle, MessageBoxButtons.YesNoCancel,
                                     MessageBoxIcon.Question)


            controller.UpdateDeleteSubFields(result)

            If result = DialogResult.Cancel Then Return
        Else
            If advZones.Count > 0 Then
                If m_dlgLocZone.AskForDeleteZone(advZones(0), controller) = False Then Return
            ElseIf anchorZones.Count > 0 AndAlso AskForDeleteAnchorZone(anchorZones(0)) = False Then
                Return
            End If
        End If

        ' Delete
        For Each advZone As CscAdvZoneLocZone In advZones
            ' The same controller, holding the user's answer, is passed to every DeleteZone call.
            m_dlgLocZone.DeleteZone(advZone, controller)
        Next

        For Each anchorZone As CscAdvZoneLocAnchorZone In anchorZones
            DeleteAnchorZone(anchorZone)
        Next

        ' After all deletions the zone dialog is refreshed once and told that the change came from
        ' the viewer.
        m_dlgLocZone.UpdateZones(False, True)

        m_dlgLocZone.ModifiedFromViewer()

        m_PointZone = Nothing
    End Sub

    Private Sub OnZoneSettings()
        Dim AnchorZone As CscAdvZoneLocAnchorZone
        Dim AdvZone As CscAdvZoneLocZone
        Dim index As Integer
        Dim selectionIds As New List(Of Integer)
        Dim subfields As New List(Of CscAdvZoneLocZone)
        Dim field As String = ""

        If Me.m_PointZone Is Nothing Then
            Exit Sub
        End If

        ' With several zones selected, only selection-type zones are gathered, anchors in the
        ' selection are skipped, and field stays empty. With a single zone, its name is kept so
        ' AdjustSubfieldName can compare it against the name after editing.
        If m_PointZone.ZoneType = MpsZoneType.mpsZoneTypeSelection Then

            If m_Viewer.Zones.SelectedZonesCount > 1 Then

                For i As Integer = 0 To m_Viewer.Zones.SelectedZonesCount - 1
                    Dim foreignId As Integer
                    Dim zone As CscAdvZoneLocZone

                    index = m_Viewer.Zones.SelectedZonesIndex(i)
                    If CType(m_Viewer.Zones(index), MpsSelectionZone).ZoneType <> MpsZoneType.mpsZoneTypeSelection Then Continue For
                    foreignId = CType(m_Viewer.Zones(index), MpsSelectionZone).ForeignId
                    zone = m_ZoneLoc.Zones.ItemById(foreignId)
                    subfields.Add(zone)
                    selectionIds.Add(zone.Id)
                Next
            Else
                Dim zone As CscAdvZoneLocZone
                zone = m_ZoneLoc.Zones.ItemById(m_PointZone.ForeignId)
                subfields.Add(zone)
                selectionIds.Add(zone.Id)

                field = subfields(0).Name
            End If

            ' The first zone's page is recorded before the settings dialog opens. If editing moved
            ' that zone to another page, both pages are passed on. For example, a zone moved from
            ' page 0 to page 2 gives {0, 2}, and an unmoved zone gives {0}.
            Dim pagenumbers As List(Of Integer) = New List(Of Integer) From {subfields(0).PageNr}
            If ShowZoneSettings(subfields) Then
                If pagenumbers(0) <> subfields(0).PageNr Then pagenumbers.Add(subfields(0).PageNr)

                If subfields.Count = 1 Then
                    m_dlgLocZone.AdjustSubfieldName(subfields(0), field)
                End If

                m_dlgLocZone.UpdateGroupZoneMembersForPages(pagenumbers)
                m_dlgLocZone.UpdateZones(False, True)
                ' After UpdateZones, the edited zones are selected again in the viewer by their
                ' model ids.
                SelectViewerZonesByForeignId(selectionIds, MpsZoneType.mpsZoneTypeSelection)
                m_dlgLocZone.ModifiedFromViewer()
            End If

        ElseIf m_PointZone.ZoneType = MpsZoneType.mpsZoneTypeAnchor Then
            AnchorZone = m_AnchorZones.ItemById(m_PointZone.ForeignId)

            Dim dlg As New dlgAnchorProperties
            ' If the anchor properties dialog reports a change, the page is refreshed, which also
            ' runs registration again, and the anchor is selected again. The anchor list is
            ' updated whether or not anything changed.
            dlg.Init(AnchorZone, m_SampleRefXDoc, m_Project, AnchorZone.AnchorType, Me.m_ZoneLoc, Me)
            dlg.ShowDialog(Me)
            dlg.Close()
            If dlg.Modified Then
                RefreshCurrentPage()
                Dim selection As New List(Of Integer)
                selection.Add(AnchorZone.Id)
                SelectViewerZonesByForeignId(selection, MpsZoneType.mpsZoneTypeAnchor)
                m_dlgLocZone.ModifiedFromViewer()
            End If

            dlg.Dispose()

            m_dlgLocZone.CtlAnchors.UpdateAnchors()
        End If

        ' Cleared on every path that gets past the null check.
        m_PointZone = Nothing
    End Sub

    Private Sub OnZoomIn()
        Me.m_Viewer.ZoomIn()
    End Sub

    Private Sub OnZoomOut()
        Me.m_Viewer.ZoomOut()
    End Sub

    Private Sub OnBestFit()
        Dim Tool As StateButtonTool

        Tool = CType(Me.UltraToolbarsManager1.Tools("Best Fit"), StateButtonTool)

        ' Switches to page-width zoom only when the viewer is visible and Best Fit is checked;
        ' unchecking the tool changes nothing here.
        If Me.m_Viewer.Visible Then
            If Tool.Checked Then
                Me.m_Viewer.ZoomMode = MpsZoomMode.mpsZoomPageWidth
            End If
        End If
    End Sub

    Private Sub OnPrevDoc()
        ' In sample mode, navigation is handled by the zone dialog; in test mode it is raised as
        ' events for the form's owner to handle.
        If m_IsSample Then
            m_dlgLocZone.PrevDocPressed()
        Else
            RaiseEvent PrevDocPressed()
        End If
    End Sub

    Private Sub OnNextDoc()
        If m_IsSample Then
            m_dlgLocZone.NextDocPressed()
        Else
            RaiseEvent NextDocPressed()
        End If
    End Sub

    Private Sub OnPrevPage()
        ' The page number is passed on with no range check here.
        DisplayXDocPage(m_CurrentDisplayPage - 1, False)
    End Sub

    Private Sub OnNextPage()
        DisplayXDocPage(m_CurrentDisplayPage + 1, False)
    End Sub

    Private Sub OnShowFormsOut()
        Dim Img As CscImage
        Dim Tool As StateButtonTool
        Dim x, y As Integer

        If Me.m_bUpdating = True Then Exit Sub

        ' Returns without action while the displayed image is in colour. ShowBW clears that flag
        ' when it shows the bitonal image.
        If Me.m_bCurrentImageIsColor Then Exit Sub

        Tool = CType(Me.UltraToolbarsManager1.Tools("ShowFO"), StateButtonTool)

        If Tool.Checked = True Then
            Me.Cursor = Cursors.WaitCursor

            ' m_BR is saved before it processes the current document page.
            Me.m_BR.Save()

            Img = Me.m_BR.Process(Me.m_CurrentXDoc, Me.m_CurrentDisplayPage)

            If Not Img Is Nothing Then
                ' The scroll offsets are read before the document is swapped and applied again
                ' afterwards, so the visible area stays where it was.
                x = Me.m_Viewer.ScrollOffsetX()
                y = Me.m_Viewer.ScrollOffsetY()
                Me.m_Viewer.Document = Img
                Me.m_Viewer.ScrollTo(x, y)

            Else
                MessageBox.Show(My.Resources.frmZoneView_lng.NoBackgroundRemoval)

            End If

            Me.Cursor = Cursors.Default
        Else
            Dim PageNrBackup As Integer

            ' The page number is saved and m_CurrentDisplayPage is set to -1 before that page is
            ' displayed again, so the page is reloaded from the document instead of keeping the
            ' processed image. ShowBW and ShowFONormal use the same sequence.
            PageNrBackup = Me.m_CurrentDisplayPage
            Me.m_CurrentDisplayPage = -1

            DisplayXDocPage(PageNrBackup, False)

        End If
    End Sub

    Private Sub OnShowBW()
        Dim Tool As StateButtonTool
        Dim x, y As Integer

        If Me.m_bUpdating = True Then Exit Sub

        Tool = CType(Me.UltraToolbarsManager1.Tools("ShowBW"), StateButtonTool)

        If Tool.Checked = True Then
            Me.Cursor = Cursors.WaitCursor
            x = Me.m_Viewer.ScrollOffsetX()
            y = Me.m_Viewer.ScrollOffsetY()
            ' The bitonal image is made with the project's colour conversion setting. Marking the
            ' image as not colour lets ShowFO act on it afterwards.
            Me.m_Viewer.Document = CType(m_CurrentXDoc.CDoc.Pages.ItemByIndex(Me.m_CurrentDisplayPage).GetBitonalImage(Me.m_Project.ColorConversion), CscImage)
            Me.m_Viewer.ScrollTo(x, y)
            Me.Cursor = Cursors.Default
            Me.m_bCurrentImageIsColor = False
            UpdateControls()
        Else
            Dim PageNrBackup As Integer

            PageNrBackup = Me.m_CurrentDisplayPage
            Me.m_CurrentDisplayPage = -1

            DisplayXDocPage(PageNrBackup, False)
        End If
    End Sub

    ''' <summary>
    ''' handler for a change in the value of the DoRegistration toolbar button (if available)
    ''' </summary>
    Private Sub OnDoRegistration()
        Dim Tool As StateButtonTool

        Tool = DirectCast(Me.UltraToolbarsManager1.Tools("DoRegistration"), StateButtonTool)

        ' Any change of this button clears the cached registration, so registration is tried again
        ' for the current document. Viewer zones are updated only when RegisterZones returns True.
        m_bDoRegistration = Tool.Checked

        _registeredZonesXDocument = Nothing

        If RegisterZones(m_CurrentXDoc) Then
            UpdateViewerZones()
        End If
    End Sub

    Private Function RegisterZones(XDoc As CscXDocument) As Boolean
        ' Returns False when there is no document, when this document's GUID is already
        ' registered, when an unprotected document's first source file has a .txt extension
        ' (compared in lower case), or when TestRegistration throws, after showing its message.
        ' Returns True otherwise, including when registration is off or its conditions fail and
        ' the cache is simply cleared.
        If XDoc Is Nothing Then Return False

        'skip registration if it's already been done
        If _registeredZonesXDocument IsNot Nothing AndAlso
            XDoc.GUID = _registeredZonesXDocument.GUID Then Return False

        'cannot do registration for unprotected txt-document
        If Not XDoc.IsProtected AndAlso Path.GetExtension(XDoc.CDoc.SourceFiles.ItemByIndex(0).FileName).ToLower() = ".txt" Then
            Return False
        End If

        ' Registration runs only when it is switched on, the current source is not the reference,
        ' a reference sample exists and is not protected, and the project has samples for the
        ' current class.
        If m_bDoRegistration AndAlso
            Not m_IsReference AndAlso
            Not m_SampleRefXDoc Is Nothing AndAlso
            m_Project.GetSampleDocCount(m_Class.Name) > 0 AndAlso
            Not m_SampleRefXDoc.IsProtected Then

            Try
                m_ZoneLoc.TestRegistration(XDoc, False)
                ' The document is cached only after TestRegistration succeeds, so a failed attempt
                ' is tried again next time.
                _registeredZonesXDocument = XDoc
            Catch e As Exception
                MessageBox.Show(e.Message, Galtarix.Shared.modMain.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End Try
        Else
            _registeredZonesXDocument = Nothing
        End If
        Return True
    End Function

    Public Sub RefreshCurrentPage(Optional SkipRegistration As Boolean = False)
        ' Unless SkipRegistration is set, registration runs first; ShowFONormal(True) then
        ' displays the page again if ShowFO is checked.
        If Not SkipRegistration Then
            OnDoRegistration()
        End If
        ShowFONormal(True)
    End Sub

    Private Sub ShowFONormal(ResetImage As Boolean)
        Dim Tool As StateButtonTool

        If Me.m_bUpdating = True Then Exit Sub

        Tool = CType(Me.UltraToolbarsManager1.Tools("ShowFO"), StateButtonTool)

        If Tool.Checked Then
            If ResetImage Then
                Dim PageNrBackup As Integer

                PageNrBackup = Me.m_CurrentDisplayPage
                Me.m_CurrentDisplayPage = -1

                DisplayXDocPage(PageNrBackup, False)
            Else
                ' With ResetImage False, ShowFO is unchecked while m_bUpdating is set, so
                ' OnShowFormsOut returns at once instead of displaying the page again.
                m_bUpdating = True
                Tool.Checked = False
                m_bUpdating = False
            End If
        End If
    End Sub

    Private Sub OnSourceChange()
        Dim Tool As ComboBoxTool

        ' Ignored until the form is initialized and while an update is in progress.
        If Me.m_bInitialized = False Then Exit Sub
        If Me.m_bUpdating = True Then Exit Sub

        Tool = CType(Me.UltraToolbarsManager1.Tools.Item("Source"), ComboBoxTool)

        If Tool IsNot Nothing Then
            ' Prev/Next enabled states are saved only while the test source is active, and they
            ' are restored when index 2 (Test) is selected again.
            If m_IsSample = False And m_IsReference = False Then
                'Save state of Next/Prev Buttons
                m_TestEnablePrevDoc = UltraToolbarsManager1.Tools("PrevDoc").SharedProps.Enabled
                m_TestEnableNextDoc = UltraToolbarsManager1.Tools("NextDoc").SharedProps.Enabled
            End If

            ' Index 0 shows the reference sample at sample position 0, index 1 shows the sample at
            ' m_SamplePosition, and index 2 shows the test document.
            Select Case Tool.SelectedIndex

                Case 0 '### Ref. Sample
                    m_IsSample = True
                    m_IsReference = True
                    m_CurrentXDoc = m_SampleRefXDoc
                    m_CurrentFilename = m_SampleRefFilename
                    m_dlgLocZone.DisplaySample(True, 0)

                Case 1 '### Sample
                    m_IsSample = True
                    m_IsReference = False
                    m_CurrentXDoc = m_SampleXDoc
                    m_CurrentFilename = m_SampleFilename
                    m_dlgLocZone.DisplaySample(True, m_SamplePosition) 'Select sample file

                Case 2 '### Test
                    m_IsSample = False
                    m_IsReference = False
                    m_CurrentXDoc = m_TestXDoc
                    m_CurrentFilename = m_TestFilename

                    'Restore state of Next/Prev Buttons
                    UltraToolbarsManager1.Tools("PrevDoc").SharedProps.Enabled = m_TestEnablePrevDoc
                    UltraToolbarsManager1.Tools("NextDoc").SharedProps.Enabled = m_TestEnableNextDoc

                    ' The reference sample's images are unloaded when switching to the test
                    ' source.
                    If Not m_SampleRefXDoc Is Nothing Then m_SampleRefXDoc.CDoc.UnloadImages()
                    DisplayCurrentXDoc(m_CurrentDisplayPage)
                    DisplayCurrentFilename()

                    If m_CurrentXDoc IsNot Nothing Then
                        ' The test document is wrapped in a new doc node with a single XDoc
                        ' representation before being handed to the zone dialog; when there is no
                        ' test document, Nothing is passed instead.
                        Dim xDocNode As CscDocNode = New CscDocNodeClass()
                        Dim xRepresentation As CscXDocNode = New CscXDocNodeClass()
                        xDocNode.Representations.Append(xRepresentation)

                        xRepresentation.XDoc = m_CurrentXDoc
                        m_dlgLocZone.SetDocNode(xDocNode, False)
                    Else
                        m_dlgLocZone.SetDocNode(Nothing, False)
                    End If
            End Select

            ' Every source choice ends with a full page refresh, including registration.
            ' CheckEditable runs even when the Source tool is not found.
            RefreshCurrentPage()
        End If

        CheckEditable(m_CurrentXDoc)
    End Sub

#End Region
End Class
