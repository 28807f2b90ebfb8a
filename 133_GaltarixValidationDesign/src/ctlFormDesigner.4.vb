' Fills the property grid (Props) with settings objects that match the current designer selection,
' and keeps the document viewer's zones in step with that selection. DisplayProperties builds one
' settings wrapper per selected control through the Get…Settings functions, hands them all to the
' grid together, and titles the dock pane with GetPropertyGridText. With nothing selected, it
' shows the active tab's settings instead, and CheckViewer decides whether the viewer shows a
' field's default area, the redaction zones or no zones at all. Each zone rebuild is wrapped in
' DocViewer.BulkUpdate and _viewerUpdate, and toolbar check changes are wrapped in _updating. Grid
' edits refresh the grid and raise Modified.
Imports Galtarix.Cascade.Project
Imports System.Runtime.InteropServices
Imports Galtarix.Memphis.Viewer
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTabControl
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.ComponentModel.Design
Imports Microsoft.VisualBasic.ApplicationServices
Imports Infragistics.Win

Partial Public Class ctlFormDesigner
    Inherits System.Windows.Forms.UserControl

#Region "Declarations"

    'wird als true gesetzt, um Rekursionsschleifen zu vermeiden, falls die Anzeige des Comboboxdropdowns (UltrconToolBar!) das Selection Changed Event des Viewers auslöst.
#End Region

#Region "Properties"
    ''' <summary>
    ''' Each selected control gets a settings object from the first test it passes, so the order of
    ''' the tests matters. Plain buttons are tested with IsDBLookupButton = False, which leaves DB
    ''' lookup buttons to their own branch. A control that passes no test adds nothing, so the grid
    ''' can hold fewer objects than there are selected items. The multi-selection flag is True
    ''' whenever two or more controls are selected.
    ''' </summary>
    Private Sub DisplayProperties()
        ' With an empty selection the grid falls back to the selected tab, and CheckViewer then
        ' resets the viewer zones to suit it.
        If _selectedItems.Count = 0 Then
            DisplayTabSettings()
            CheckViewer()
            Exit Sub
        End If

        Dim l As System.Collections.Generic.List(Of Object) = New System.Collections.Generic.List(Of Object)
        For Each c As Windows.Forms.Control In _selectedItems
            If IsField(c) Then
                l.Add(GetTextboxProperties(c))
            ElseIf IsViewer(c) Then
                l.Add(GetMiniviewerSettings(c))
            ElseIf IsLabel(c) Then
                l.Add(GetLabelSettings(c, _selectedItems.Count > 1))
            ElseIf IsFieldLabel(c) Then
                l.Add(GetFieldLabelSettings(c))
            ElseIf (IsButton(c) And IsDBLookupButton(c) = False) Then
                l.Add(GetButtonSettings(c, _selectedItems.Count > 1))
            ElseIf IsDBLookupButton(c) Then
                l.Add(GetDBLookupButtonSettings(c, _selectedItems.Count > 1))
            ElseIf IsTable(c) Then
                l.Add(GetTableSettings(c))
            ElseIf IsGroup(c) Then
                l.Add(GetGroupSettings(c, _selectedItems.Count > 1))
            End If

        Next

        ' Assigning an array, rather than a single object, makes the PropertyGrid show only the
        ' properties that the selected objects share.
        Props.SelectedObjects = l.ToArray
        ExpandType(GetType(clsComboSettings), Props)
        UltraDockManager1.PaneFromControl(Props).Text = GetPropertyGridText()
    End Sub

    ''' <summary>
    ''' Uses the same test order as DisplayProperties, so the caption matches the settings type the
    ''' grid shows. With three items selected, the caption is PropsMultiple formatted with "3". An
    ''' empty selection, or a single item that passes no test, gets the generic Props caption.
    ''' </summary>
    Private Function GetPropertyGridText() As String
        If _selectedItems.Count = 1 Then
            If IsField(_selectedItems.Item(0)) Then
                Return My.Resources.ctlFormDesigner_lng.PropsField
            ElseIf IsViewer(_selectedItems.Item(0)) Then
                Return My.Resources.ctlFormDesigner_lng.PropsViewer
            ElseIf IsLabel(_selectedItems.Item(0)) Then
                Return My.Resources.ctlFormDesigner_lng.PropsLabel
            ElseIf IsFieldLabel(_selectedItems.Item(0)) Then
                Return My.Resources.ctlFormDesigner_lng.PropsFieldLabel
            ElseIf (IsButton(_selectedItems.Item(0)) And IsDBLookupButton(_selectedItems.Item(0)) = False) Then
                Return My.Resources.ctlFormDesigner_lng.PropsButton
            ElseIf IsDBLookupButton(_selectedItems.Item(0)) Then
                Return My.Resources.ctlFormDesigner_lng.PropsDBButton
            ElseIf IsTable(_selectedItems.Item(0)) Then
                Return My.Resources.ctlFormDesigner_lng.PropsTable
            ElseIf IsGroup(_selectedItems.Item(0)) Then
                Return My.Resources.ctlFormDesigner_lng.PropsGroup
            End If

        ElseIf _selectedItems.Count > 1 Then
            Return String.Format(My.Resources.ctlFormDesigner_lng.PropsMultiple, _selectedItems.Count.ToString)
        End If

        Return My.Resources.ctlFormDesigner_lng.Props
    End Function

    ''' <summary>
    ''' Clears the designer selection before showing the form-wide settings, so no control stays
    ''' selected while the form's own settings are in the grid.
    ''' </summary>
    Private Sub DisplayMainSettings()
        GetActiveDesignerPanel.ClearSelection()

        Dim oMainSettings As clsMainSettings = New clsMainSettings
        oMainSettings.Init(_cscClass.ValidationForm(_instanceId), UltraTabControl1)

        Props.SelectedObject = oMainSettings
        _viewerUpdate = True
        _viewerUpdate = False

        UltraDockManager1.PaneFromControl(Props).Text = My.Resources.ctlFormDesigner_lng.PropsMain
    End Sub

    ''' <summary>
    ''' Pairs the selected UI tab with the validation tab at the same index, so the tab control's
    ''' order must match the order of ValidationTabs. A tab must be selected.
    ''' </summary>
    Private Sub DisplayTabSettings()
        Dim oTabSettings As New clsTabSettings
        oTabSettings.Init(UltraTabControl1.SelectedTab, _cscClass.ValidationForm(_instanceId).ValidationTabs.ItemByIndex(UltraTabControl1.SelectedTab.Index))
        Props.SelectedObject = oTabSettings

        UltraDockManager1.PaneFromControl(Props).Text = My.Resources.ctlFormDesigner_lng.PropsTab
    End Sub

    ''' <summary>
    ''' Gives the settings object the validation form, the viewer's dock pane, the toolbars manager
    ''' and the viewer itself, so edits in the grid can act on all of them.
    ''' </summary>
    Private Sub DisplayViewerSettings()
        Dim oSettings As New clsPanelViewerSettings
        oSettings.SetValidationForm(_cscClass.ValidationForm(_instanceId))
        oSettings.SetPane(UltraDockManager1.PaneFromControl(PanelViewer))
        oSettings.SetToolbar(UltraToolbarsManager1)
        oSettings.SetViewer(DocViewer)
        Props.SelectedObject = oSettings
        UltraDockManager1.PaneFromControl(Props).Text = My.Resources.ctlFormDesigner_lng.PropsDocViewer
    End Sub

    ''' <summary>
    ''' Same pattern as DisplayViewerSettings, but for the selection panel's pane, and without a
    ''' viewer.
    ''' </summary>
    Private Sub DisplaySelectionSettings()
        Dim oSettings As New clsPanelSelectionSettings
        oSettings.SetValidationForm(_cscClass.ValidationForm(_instanceId))
        oSettings.SetPane(UltraDockManager1.PaneFromControl(PanelSelection))
        oSettings.SetToolbar(UltraToolbarsManager1)
        Props.SelectedObject = oSettings
        UltraDockManager1.PaneFromControl(Props).Text = My.Resources.ctlFormDesigner_lng.PropsInPlace
    End Sub


#Region "Adding to property collection"
    ''' <summary>
    ''' EndInit runs before the settings object is filled from the field. The same order is used in
    ''' the other Get…Settings functions that call it.
    ''' </summary>
    Private Function GetTextboxProperties(ByVal c As Control) As Object
        Dim oSettings As clsTextboxSettings = New clsTextboxSettings
        oSettings.EndInit()
        Dim oField As ValField = CType(c, ValField)
        oSettings.InitFromValidationField(_cscProject, oField, DocViewer)
        Return oSettings
    End Function

    Private Function GetMiniviewerSettings(ByVal c As Control) As Object
        Dim oSettings As clsMiniViewerSettings = New clsMiniViewerSettings
        Dim oViewer As ValViewer = CType(c, ValViewer)
        oSettings.InitFromValidationViewer(oViewer.GetValidationViewer(), oViewer)
        Return oSettings
    End Function

    ''' <summary>
    ''' DB lookup buttons reuse clsButtonSettings, but they also pass the DB lookup type caption,
    ''' the project and the class to a wider Init overload.
    ''' </summary>
    Private Function GetDBLookupButtonSettings(ByVal c As Control, ByVal bMultiSelection As Boolean) As Object
        Dim oSettings As clsButtonSettings = New clsButtonSettings
        oSettings.EndInit()
        Dim oButton As ValButton = CType(c, ValButton)
        oSettings.Init(oButton, My.Resources.ctlFormDesigner_lng.CscValidationButtonTypeDBLookup, _cscClass.ValidationForm(_instanceId), Nothing, _cscProject, _cscClass, bMultiSelection)
        Return oSettings
    End Function

    Private Function GetButtonSettings(ByVal c As Control, ByVal bMultiSelection As Boolean) As Object
        Dim oSettings As clsButtonSettings = New clsButtonSettings
        oSettings.EndInit()

        Dim oButton As ValButton = CType(c, ValButton)
        oSettings.Init(oButton, _cscClass.ValidationForm(_instanceId), Nothing, bMultiSelection)
        Return oSettings

    End Function


    Private Function GetLabelSettings(ByVal c As Control, ByVal bMultiSelection As Boolean) As Object
        Dim oSettings As clsLabelSettings = New clsLabelSettings
        oSettings.EndInit()

        Dim oLabel As ValLabel = CType(c, ValLabel)
        oSettings.Init(oLabel, _cscClass.ValidationForm(_instanceId), Nothing, bMultiSelection)
        Return oSettings
    End Function

    Private Function GetFieldLabelSettings(ByVal c As Control) As Object
        Dim oSettings As clsFieldLabelSettings = New clsFieldLabelSettings
        oSettings.EndInit()

        Dim oLabel As ValFieldLabel = CType(c, ValFieldLabel)
        oSettings.InitFromValidationFieldLabel(_cscClass, oLabel, Me)
        Return oSettings
    End Function

    ''' <summary>
    ''' The designer is set before Init, so the table settings can reach it during initialisation.
    ''' </summary>
    Private Function GetTableSettings(ByVal c As Control) As Object
        Dim oSettings As clsTableSettings = New clsTableSettings
        oSettings.EndInit()
        oSettings.SetDesigner(Me)
        Dim oGrid As ValGrid = CType(c, ValGrid)
        oSettings.Init(oGrid, _cscProject)
        Return oSettings
    End Function

    Private Function GetGroupSettings(ByVal c As Control, ByVal bMultiSelection As Boolean) As Object
        Dim oSettings As clsGroupSettings = New clsGroupSettings
        oSettings.EndInit()

        Dim oGroup As ValGroup = CType(c, ValGroup)
        oSettings.Init(oGroup, _cscClass.ValidationForm(_instanceId), Nothing, bMultiSelection)
        Return oSettings
    End Function
#End Region

#End Region

#Region "Status Helper Functions"

    ''' <summary>
    ''' Shows one field's settings directly, bypassing the selection list that DisplayProperties
    ''' uses.
    ''' </summary>
    Private Sub DisplayTextboxSettings(ByVal c As Control)
        Props.SelectedObject = GetTextboxProperties(c)
        UltraDockManager1.PaneFromControl(Props).Text = My.Resources.ctlFormDesigner_lng.PropsField
    End Sub

    ''' <summary>
    ''' _updating is True only while the checked state is being set from code. This separates it
    ''' from a click by the user.
    ''' </summary>
    Private Sub CheckButton(ByVal buttonName As String, ByVal bCheck As Boolean)
        Dim oButton As StateButtonTool = UltraToolbarsManager1.Tools(buttonName)
        _updating = True
        oButton.Checked = bCheck
        _updating = False
    End Sub


#End Region

#Region "Viewer"
    ''' <summary>
    ''' Returns Nothing when no tab is selected, when the tab page is empty, or when the type name
    ''' of the page's first control does not contain "Panel". Only the first control on the page is
    ''' examined.
    ''' </summary>
    Private Function GetActiveDesignerPanel() As DesignerPanel
        If UltraTabControl1.SelectedTab Is Nothing Then
            Return Nothing
        End If

        If UltraTabControl1.SelectedTab.TabPage.Controls.Count = 0 Then
            Return Nothing
        End If

        If Not UltraTabControl1.SelectedTab.TabPage.Controls.Item(0).GetType.Name.Contains("Panel") Then
            Return Nothing
        End If

        Return CType(UltraTabControl1.SelectedTab.TabPage.Controls.Item(0), DesignerPanel)
    End Function

    ''' <summary>
    ''' Makes no checks: the tab at index must exist, and its first control must be a DesignerPanel,
    ''' or the cast fails.
    ''' </summary>
    Private Function GetDesignerPanel(ByVal index As Integer) As DesignerPanel
        Return CType(UltraTabControl1.Tabs(index).TabPage.Controls.Item(0), DesignerPanel)
    End Function


    ''' <summary>
    ''' Chooses one of three viewer states. If exactly one field is selected, its default area is
    ''' shown as an editable zone. Otherwise, in redaction mode, the masked areas are shown as
    ''' editable zones. In every other case the viewer is cleared and zone editing is switched off.
    ''' </summary>
    Private Sub CheckViewer()
        Dim panel As DesignerPanel = GetActiveDesignerPanel()
        If panel Is Nothing Then
            Exit Sub
        End If

        Dim oVF As ValField = panel.GetTheOneSelectedValField
        If Not oVF Is Nothing Then
            AllowZone(True)
            DisplayDefaultArea(oVF)
        ElseIf GetViewerMode() = ViewerMode.Redaction Then
            AllowZone(True)
            DisplayRedactionZones()
        Else
            DocViewer.BulkUpdate = True
            _viewerUpdate = True
            DocViewer.Zones.Clear()
            _viewerUpdate = False
            DocViewer.BulkUpdate = False
            AllowZone(False)
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the zones from the form's masked areas, but only for the areas whose page index
    ''' equals _pageIndex.
    ''' </summary>
    Private Sub DisplayRedactionZones()
        DocViewer.BulkUpdate = True
        _viewerUpdate = True
        DocViewer.Zones.Clear()

        For nIndex As Integer = 0 To _cscClass.ValidationForm(_instanceId).MaskingSettings.MaskedAreas.Count - 1
            Dim oMaskedArea As CscMaskedArea = _cscClass.ValidationForm(_instanceId).MaskingSettings.MaskedAreas.ItemByIndex(nIndex)

            If oMaskedArea.PageIndex() = _pageIndex Then
                ' LongTag holds the area's index within MaskedAreas, not the zone's position in
                ' the viewer. If areas 0 and 2 lie on the current page, their zones carry the tags
                ' 0 and 2, so each zone can be traced back to its masked area.
                Dim oSelZone As MpsSelectionZone = DocViewer.Zones.Append(oMaskedArea.Left, oMaskedArea.Top, oMaskedArea.Width, oMaskedArea.Height)
                InitRedactionZone(oSelZone, nIndex)
            End If
        Next

        _viewerUpdate = False
        DocViewer.BulkUpdate = False
    End Sub

    Private Sub InitRedactionZone(ByVal oZone As MpsSelectionZone, ByVal nRedactionZoneIndex As Integer)
        oZone.Text = My.Resources.ctlFormDesigner_lng.Masked_Area
        oZone.BorderVisible = False
        ' RGB gives an Integer colour value, and it is converted to UInt32 for BackgroundColor.
        oZone.BackgroundColor = Convert.ToUInt32(RGB(128, 128, 128))
        oZone.LongTag = nRedactionZoneIndex
    End Sub

    ''' <summary>
    ''' Shows at most one zone: the selected field's default area.
    ''' </summary>
    Private Sub DisplayDefaultArea(ByVal validationField As ValField)
        DocViewer.BulkUpdate = True
        _viewerUpdate = True

        DocViewer.Zones.Clear()

        Dim oCscValidationField As CscValidationField = validationField.GetValidationField()
        ' A default area with both width and height at 0 has a sum of 0, so no zone is added.
        If (oCscValidationField.DefaultAreaWidth + oCscValidationField.DefaultAreaHeight) > 0 Then
            ' The resolution always comes from the first page's image, whatever page is displayed.
            Dim oImage As CscImage = _cscXDoc.CDoc.Pages.ItemByIndex(0).GetImage()
            Dim xResolution As Integer = CInt(oImage.XResolution)
            Dim yResolution As Integer = CInt(oImage.YResolution)
            ' The stored coordinates go through PixToMm with 300, then through MmToPix with the
            ' image's own x or y resolution, so that the zone matches the displayed image.
            Dim areaLeft As Integer = MmToPix(PixToMm(oCscValidationField.DefaultAreaLeft, 300), xResolution)
            Dim areaTop As Integer = MmToPix(PixToMm(oCscValidationField.DefaultAreaTop, 300), yResolution)
            Dim areaWidth As Integer = MmToPix(PixToMm(oCscValidationField.DefaultAreaWidth, 300), xResolution)
            Dim areaHeight As Integer = MmToPix(PixToMm(oCscValidationField.DefaultAreaHeight, 300), yResolution)

            DocViewer.Zones.Append(areaLeft, areaTop, areaWidth, areaHeight, My.Resources.ctlFormDesigner_lng.Default_Area)
        End If

        _viewerUpdate = False
        DocViewer.BulkUpdate = False
    End Sub

    ''' <summary>
    ''' Turns all five zone-editing permissions on or off together, so the viewer never allows only
    ''' part of the editing.
    ''' </summary>
    Private Sub AllowZone(ByVal bAllow As Boolean)
        DocViewer.AllowDeletion = bAllow
        DocViewer.AllowInsert = bAllow
        DocViewer.AllowMove = bAllow
        DocViewer.AllowResize = bAllow
        DocViewer.AllowSelection = bAllow
    End Sub


#End Region


#Region "Events"
    ''' <summary>
    ''' A change to ActiveLanguage reloads the validation form and returns early, without raising
    ''' Modified.
    ''' </summary>
    Private Sub Props_PropertyValueChanged(ByVal s As Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles Props.PropertyValueChanged
        If e.ChangedItem.PropertyDescriptor.Name = "ActiveLanguage" Then
            RefreshValidationForm()
            Exit Sub
        End If

        ' Refresh and Modified happen only when the new value differs from the old one, so
        ' re-entering the same value does not mark the form as modified.
        If Not e.ChangedItem.Value.Equals(e.OldValue) Then
            Props.Refresh()
            RaiseEvent Modified()
        End If

        ' A change to Style can alter which settings apply, so ExpandType is called again for
        ' clsComboSettings.
        If e.ChangedItem.PropertyDescriptor.Name = "Style" Then
            ExpandType(GetType(clsComboSettings), Props)
        End If

    End Sub

    ''' <summary>
    ''' Cancelling this event stops the toolbar customize dialog from opening.
    ''' </summary>
    Private Sub UltraToolbarsManager1_BeforeDisplayCustomizeDialog(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.BeforeDisplayCustomizeDialogEventArgs) Handles UltraToolbarsManager1.BeforeDisplayCustomizeDialog
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Cancelling this event also suppresses the toolbar list dropdown, so users cannot rearrange
    ''' or hide toolbars.
    ''' </summary>
    Private Sub UltraToolbarsManager1_BeforeToolbarListDropdown(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.BeforeToolbarListDropdownEventArgs) Handles UltraToolbarsManager1.BeforeToolbarListDropdown
        e.Cancel = True
    End Sub
#End Region
End Class
