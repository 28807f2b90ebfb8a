' Manages the tabs of the validation form designer and keeps the screen, the validation form model
' and the property grid in step. Tabs are added to and removed from the form's ValidationTabs and
' the tab control at the same index, so a model index always names the same tab page. Mouse enter
' and leave on tab headers record the hovered header in _header, which the click handler reads to
' tell a header click from a click on the empty strip. The form's ActiveTabIndex follows the
' selected tab, and _evalSelectedIndexChangedEvent turns that tracking off during tab switches
' made in code. Masked areas picked in the property grid select their zones in the viewer and back
' again, linked through each zone's LongTag.
Imports Galtarix.Cascade.Project
Imports System.ComponentModel
Imports Infragistics.Win
Imports System.Drawing.Imaging
Imports Infragistics.Win.UltraWinDock
Imports Infragistics.Win.UltraWinTabs
Imports Infragistics.Win.UltraWinToolbars

'/-------------------------------------------------------------------------------------------------
' Description: Pane 2 of the class instance editor. Displays a representation of the WYSIWYG result
'-------------------------------------------------------------------------------------------------

Partial Public Class ctlFormDesigner
    Inherits System.Windows.Forms.UserControl

#Region "Events, Enums and Delegates"
    ''' <summary>
    ''' GetViewerMode returns one of these values, and DocViewer_ZoneSelectionChanged acts only in
    ''' Redaction.
    ''' </summary>
    Public Enum ViewerMode
        Redaction
        DefaultArea
        None
    End Enum
    Public Delegate Sub ActiveLanguageChangedEventHandler(ByVal sNewActiveLanguageID As String)
    Public Delegate Sub ModifiedEventHandler()
    ''' <summary>
    ''' Carries a zero-based page index together with the total page count.
    ''' </summary>
    Public Delegate Sub PageNavigationEventHandler(ByVal nPageIndex As Integer, ByVal nPageCount As Integer)
#End Region

#Region "Declarations"

#End Region

#Region "AddTab"

    ''' <summary>
    ''' Makes a new tab Adds it to the set Repaints the screen
    ''' </summary>
    Private Sub AddTab()
        ' The tab goes into the model first and is then placed at position Tabs.Count, the end of
        ' the tab control, so it gets the same index in both lists.
        Dim oTab As New CscValidationTab
        _cscClass.ValidationForm(_instanceId).ValidationTabs.Add(oTab)
        AddTabToTabControl(oTab, UltraTabControl1.Tabs.Count)
    End Sub

    ''' <summary>
    ''' Removes the tab from the set and repaints the screen
    ''' </summary>
    Private Sub DeleteTab(ByVal index As Integer)
        ' The last remaining tab can never be deleted; the user is told so and nothing changes.
        If _cscClass.ValidationForm(_instanceId).ValidationTabs.Count = 1 Then
            MsgBox(My.Resources.ctlFormDesigner_lng.MESSAGE_CannotDeleteLastTab, MsgBoxStyle.OkOnly, m_sMsgBoxTitle)
            Exit Sub
        End If

        ' Starts as Yes so an empty tab is removed without a question; for a tab with items, only
        ' a Yes answer goes on, and both No and Cancel keep the tab.
        Dim answer As MsgBoxResult = MsgBoxResult.Yes

        Dim nFieldCount As Integer = CountControlsOnTab(_cscClass.ValidationForm(_instanceId).ValidationTabs.ItemByIndex(index))

        If nFieldCount > 0 Then
            answer = MsgBox(My.Resources.ctlFormDesigner_lng.MESSAGE_TabIsNotEmpty, MsgBoxStyle.YesNoCancel, m_sMsgBoxTitle)
        End If

        If answer = MsgBoxResult.Yes Then
            ' The panel's items, the model entry and the tab page are all removed at the same
            ' index, so the model and the tab control stay aligned.
            GetDesignerPanel(index).RemoveDesignItems(False)
            _cscClass.ValidationForm(_instanceId).ValidationTabs.Remove(index)
            UltraTabControl1.Tabs.RemoveAt(index)

            ' Because at least one tab remains, the tab control has an active tab, and its index
            ' is written back to the form.
            _cscClass.ValidationForm(_instanceId).ActiveTabIndex = UltraTabControl1.ActiveTab.Index
        End If


    End Sub

    ''' <summary>
    ''' Returns the number of controls on the tab
    ''' </summary>
    ''' <param name="oTab">the tab object</param>
    ''' <returns>the number of fields, tables, etc. on the tab</returns>
    Private Function CountControlsOnTab(ByVal oTab As CscValidationTab) As Integer
        ' Adds up only the six top-level collections of the tab, so a group counts as one item
        ' whatever it holds. For example, a tab with 2 fields and 1 group holding 4 fields gives
        ' 3.
        Dim iTabControls As Integer = 0

        iTabControls += oTab.ValidationButtons.Count
        iTabControls += oTab.ValidationFields.Count
        iTabControls += oTab.ValidationGroups.Count
        iTabControls += oTab.ValidationLabels.Count
        iTabControls += oTab.ValidationTables.Count
        iTabControls += oTab.ValidationViewers.Count

        Return iTabControls
    End Function

#End Region

#Region "Tab Controls and Display"
    Private Sub UltraTabControl1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles UltraTabControl1.MouseClick
        Dim t As PopupMenuTool
        ' _header is -1 unless the pointer is over a tab header, so this branch handles clicks on
        ' the empty part of the tab strip.
        If _header < 0 Then
            If e.Button = MouseButtons.Left Then
                'This is to refresh the entire area so its easier to see if it is a standard or DBLookup design
                DisplayMainSettings()
                CheckViewer()
            End If
        Else
            _indexOfLastTabClicked = _header

            ' A left click on the header of the tab that is already active clears its selection
            ' and shows its settings; a click on another tab goes through SelectedTabChanged
            ' instead.
            If e.Button = MouseButtons.Left And _cscClass.ValidationForm(_instanceId).ActiveTabIndex = _indexOfLastTabClicked Then
                Dim activeTabzero As Integer = _cscClass.ValidationForm(_instanceId).ActiveTabIndex
                ' The bounds check guards against a stored ActiveTabIndex that no longer matches a
                ' tab page; the first control of each tab page is taken to be its DesignerPanel.
                If activeTabzero >= 0 And activeTabzero < UltraTabControl1.Tabs.Count Then
                    'Clear selection from last active tab
                    Dim pDesigner As DesignerPanel = CType(UltraTabControl1.Tabs.Item(_cscClass.ValidationForm(_instanceId).ActiveTabIndex).TabPage.Controls.Item(0), DesignerPanel)
                    pDesigner.ClearSelectionRecursive()

                End If
                DisplayTabSettings()

            ElseIf e.Button = MouseButtons.Right Then
                ' popTab is one shared popup that is rebuilt before each showing: a header gets
                ' delete and insert entries, while the empty container gets only Add Tab.
                t = CType(UltraToolbarsManager1.Tools("popTab"), PopupMenuTool)
                t.Tools.Clear()
                t.Tools.AddTool("DeleteTabPopup")
                t.Tools.AddTool("InsertTabPopup")
                UltraToolbarsManager1.ShowPopup("popTab")
            End If

        End If
    End Sub

    Private Sub UltraTabControl1_MouseEnterElement(ByVal sender As Object, ByVal e As Infragistics.Win.UIElementEventArgs) Handles UltraTabControl1.MouseEnterElement
        ' The element's type name is compared as a string, and the hovered tab's index is stored
        ' for the next mouse click.
        If e.Element.GetType.Name = "TabItemUIElement" Then
            _header = DirectCast(e.Element, TabItemUIElement).TabItem.Index
        End If
    End Sub

    Private Sub UltraTabControl1_MouseLeaveElement(ByVal sender As Object, ByVal e As Infragistics.Win.UIElementEventArgs) Handles UltraTabControl1.MouseLeaveElement
        If e.Element.GetType.Name = "TabItemUIElement" Then
            ' Leaving any tab header resets _header to -1, which the click handler reads as "not
            ' on a header".
            _header = -1
        End If
    End Sub


    Private Sub UltraTabControl1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UltraTabControl1.SizeChanged
        ' Resizing is skipped before a class is set, while _evalResize is False, or when there are
        ' no tabs.
        If _cscClass Is Nothing Then Exit Sub
        If Not _evalResize Then
            Exit Sub
        End If
        If UltraTabControl1.Tabs.Count = 0 Then Exit Sub
        ' All tab pages share one size, so each model tab and designer panel is sized from the
        ' first tab page. The loop runs over the model tabs but reads the designer panels by the
        ' same index.
        For i As Integer = 0 To _cscClass.ValidationForm(_instanceId).ValidationTabs.Count - 1
            _cscClass.ValidationForm(_instanceId).ValidationTabs.ItemByIndex(i).Width = UltraTabControl1.Tabs.Item(0).TabPage.Width
            _cscClass.ValidationForm(_instanceId).ValidationTabs.ItemByIndex(i).Height = UltraTabControl1.Tabs.Item(0).TabPage.Height
            GetDesignerPanel(i).SetParentSize(UltraTabControl1.Tabs.Item(0).TabPage.Size)
        Next
    End Sub

    Private Sub UltraTabControl1_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles UltraTabControl1.SelectedTabChanged
        Dim panel As DesignerPanel
        ' When this runs, ActiveTabIndex still names the tab that was active before the change, so
        ' that tab's selection is cleared before the index is updated below.
        If _evalSelectedIndexChangedEvent And _cscClass.ValidationForm(_instanceId).ActiveTabIndex > -1 Then
            Dim activeTabzero As Integer = _cscClass.ValidationForm(_instanceId).ActiveTabIndex
            If activeTabzero >= 0 And activeTabzero < UltraTabControl1.Tabs.Count Then
                ' Unlike the click handler, this checks that the page has a control before casting
                ' it.
                If UltraTabControl1.Tabs.Item(_cscClass.ValidationForm(_instanceId).ActiveTabIndex).TabPage.Controls.Count > 0 Then
                    'Clear selection from last active tab
                    panel = CType(UltraTabControl1.Tabs.Item(_cscClass.ValidationForm(_instanceId).ActiveTabIndex).TabPage.Controls.Item(0), DesignerPanel)
                    panel.ClearSelectionRecursive()
                End If
            End If
            ' When no tab ends up selected, ActiveTabIndex is left unchanged.
            If Not e.Tab Is Nothing Then
                DisplayTabSettings()
                _cscClass.ValidationForm(_instanceId).ActiveTabIndex = UltraTabControl1.SelectedTab.Index
            End If
        End If
    End Sub

    Private Sub PanelField_Container_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PanelField_Container.MouseClick
        Dim t As PopupMenuTool
        If e.Button = MouseButtons.Right Then
            t = CType(UltraToolbarsManager1.Tools("popTab"), PopupMenuTool)
            t.Tools.Clear()
            t.Tools.AddTool("Add Tab")
            UltraToolbarsManager1.ShowPopup("popTab")
        ElseIf e.Button = MouseButtons.Left Then
            DisplayMainSettings()
            CheckViewer()
        End If
    End Sub


    Private Sub ClearStateButtonTools()
        Dim pFieldMenu, pLabelMenu As PopupMenuTool
        Dim tool As ToolBase
        pFieldMenu = CType(UltraToolbarsManager1.Tools("Add Field"), PopupMenuTool)
        pLabelMenu = CType(UltraToolbarsManager1.Tools("AddFieldLabel"), PopupMenuTool)

        Dim pViewerMenu As PopupMenuTool = CType(UltraToolbarsManager1.Tools("Add Viewer"), PopupMenuTool)

        ' _updating is True only while the Checked states below are being reset.
        _updating = True

        For Each tool In pFieldMenu.Tools
            ' Only StateButtonTool entries are unchecked; other tools in the three menus are left
            ' as they are.
            If tool.GetType.Name = "StateButtonTool" Then
                DirectCast(tool, StateButtonTool).Checked = False
            End If
        Next

        For Each tool In pLabelMenu.Tools
            If tool.GetType.Name = "StateButtonTool" Then
                DirectCast(tool, StateButtonTool).Checked = False
            End If
        Next

        For Each tool In pViewerMenu.Tools
            If tool.GetType.Name = "StateButtonTool" Then
                DirectCast(tool, StateButtonTool).Checked = False
            End If
        Next
        _updating = False

    End Sub

#End Region

#Region "Property Changed"
    Private Sub Props_SelectedGridItemChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.SelectedGridItemChangedEventArgs) Handles Props.SelectedGridItemChanged
        If e.NewSelection.Value Is Nothing Then
            Exit Sub
        End If

        ' Masked areas appear in the grid with labels such as "[2]"; stripping the brackets gives
        ' 2, the index in MaskedAreas and the LongTag of that area's zone.
        If e.NewSelection.Value.GetType.Name = "MaskedArea" Then
            Dim maskIndex As Integer = CInt(Replace(Replace(e.NewSelection.Label, "[", ""), "]", ""))
            DocViewer.Zones.DeselectAllZones()
            Dim maskObj As CscMaskedArea = _cscClass.ValidationForm(_instanceId).MaskingSettings.MaskedAreas.ItemByIndex(maskIndex)
            If maskObj.PageIndex <> _pageIndex Then
                ' The viewer changes page only if the document has that page, for example page
                ' index 3 needs at least 4 pages.
                If _cscXDoc.CDoc.Pages.Count > maskObj.PageIndex Then
                    GotoPage(maskObj.PageIndex)
                End If
            End If
            For x As Integer = 0 To DocViewer.Zones.Count - 1
                ' Every zone whose LongTag equals the mask index is selected, after all zones were
                ' deselected above.
                If DocViewer.Zones(x).LongTag = maskIndex Then
                    DocViewer.Zones(x).Selected = True
                End If
            Next
        End If
    End Sub
#End Region

#Region "System messages"

    ''' <summary>
    ''' SetClass only stores the class; the designer builds its menus, tabs and panes for it when it
    ''' is first shown, and counts changes as modifications from then on.
    ''' </summary>
    Private Sub ctlFormDesigner_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Colors and localization are applied on each Load, but the block below runs only once
        ' because _mustInit is cleared first.
        RefreshLabelColors()
        UltraDockManager1.SplitterBarAppearance.BackColor = SPLITTER_BACK_COLOR
        Localize()
        If _mustInit Then
            _mustInit = False
            InitToolbar()
            InitValidationForm(1)
            InitPanes()
            DisplayMainSettings()
            _modifiedAllowed = True
        End If
    End Sub

    Private Sub ctlFormDesigner_SystemColorsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SystemColorsChanged
        ' Applies again the splitter color set in Load.
        UltraDockManager1.SplitterBarAppearance.BackColor = SPLITTER_BACK_COLOR
    End Sub

    ''' <summary>
    ''' _fieldPanelSelected is False while the focus is in the property grid or the viewer, so Del
    ''' there does not delete the selected items.
    ''' </summary>
    Private Sub Props_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Props.Enter, Props.GotFocus, DocViewer.Enter, DocViewer.GotFocus
        _fieldPanelSelected = False
    End Sub

    Private Sub Props_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Props.Leave, Props.LostFocus, DocViewer.Leave, DocViewer.LostFocus
        _fieldPanelSelected = True
    End Sub

    Private Sub UltraToolbarsManager1_BeforeShortcutKeyProcessed(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.BeforeShortcutKeyProcessedEventArgs) Handles UltraToolbarsManager1.BeforeShortcutKeyProcessed
        ' Del is the shortcut of Delete; it is cancelled unless the design panel has the focus.
        If e.Tool.Key = "Delete" AndAlso _fieldPanelSelected = False Then
            e.Cancel = True
        End If
    End Sub

#End Region

#Region "Panel Fields Events"

    Private Sub PanelFields_AllowZone(ByVal bAllow As Boolean)
        AllowZone(bAllow)
    End Sub

    ''' <summary>
    ''' Each add or delete event from a panel checks or unchecks the toolbar button named
    ''' buttonName, so the menus show what is already on the form.
    ''' </summary>
    Private Sub PanelFields_FieldAdded(ByVal buttonName As String)
        CheckButton(buttonName, True)
    End Sub

    Private Sub PanelFields_FieldDeleted(ByVal buttonName As String)
        CheckButton(buttonName, False)
    End Sub

    Private Sub PanelFields_FieldLabelAdded(ByVal buttonName As String)
        CheckButton(buttonName, True)
    End Sub

    Private Sub PanelFields_FieldLabelDeleted(ByVal buttonName As String)
        CheckButton(buttonName, False)
    End Sub

    Private Sub PanelFields_ViewerAdded(ByVal buttonName As String)
        CheckButton(buttonName, True)
    End Sub

    Private Sub PanelFields_ViewerDeleted(ByVal buttonName As String)
        CheckButton(buttonName, False)
    End Sub

    ''' <summary>
    ''' Modified and ActiveLanguageChanged from the panels are raised again, unchanged, to this
    ''' control's listeners.
    ''' </summary>
    Private Sub PanelFields_Modified()
        RaiseEvent Modified()
    End Sub

    Private Sub PanelFields_ActiveLanguageChanged(ByVal sNewActiveLanguageID As String)
        RaiseEvent ActiveLanguageChanged(sNewActiveLanguageID)
    End Sub

    ''' <summary>
    ''' The selected items of a group are moved onto the tab at destIndex and shown there.
    ''' </summary>
    Private Sub PanelFields_MoveStuffFromGroupTo(ByVal oSourceDesignerPanel As DesignerPanel, ByVal destIndex As Integer)
        Dim targetPanel As DesignerPanel = GetDesignerPanel(destIndex)
        ' Items are moved into the target panel before the selected items are deleted from the
        ' source; in the other order they would be lost.
        oSourceDesignerPanel.MoveSelectedItemsTo(targetPanel, True)
        oSourceDesignerPanel.DeleteSelectedItems()
        ' The selection handler is turned off so the switch skips its clearing and
        ' DisplayTabSettings; ActiveTabIndex is set here directly instead.
        _evalSelectedIndexChangedEvent = False
        UltraTabControl1.SelectedTab = UltraTabControl1.Tabs(destIndex)
        _cscClass.ValidationForm(_instanceId).ActiveTabIndex = destIndex
        _evalSelectedIndexChangedEvent = True
    End Sub

    ''' <summary>
    ''' Keeps _selectedItems in step with the items' selection (matched by GUID) and shows their
    ''' properties.
    ''' </summary>
    Private Sub PanelFields_ValItemSelectedPropertyChanged(ByVal oValItem As ValItem)
        If oValItem Is Nothing Then Exit Sub
        ' Matching by GUID instead of by reference finds the entry even when another object stands
        ' for the same item, and adding only when none is listed keeps duplicates out.
        Dim listed As ValItem = _selectedItems.Find(Function(item) item.GUID = oValItem.GUID)
        If oValItem.GetSelected() Then
            If listed Is Nothing Then _selectedItems.Add(oValItem)
        ElseIf listed IsNot Nothing Then
            _selectedItems.Remove(listed)
        End If
        ' The property grid is refreshed on every change, both select and deselect.
        DisplayProperties()
    End Sub

    ''' <summary>
    ''' Removes the field (or table) of that name from every tab of the form.
    ''' </summary>
    Private Sub RemoveField(ByVal fieldName As String)
        For i As Integer = 0 To UltraTabControl1.Tabs.Count - 1
            GetDesignerPanel(i).RemoveField(fieldName)
        Next
    End Sub

    ''' <summary>
    ''' Works like RemoveField, but for field labels on every tab's panel.
    ''' </summary>
    Private Sub RemoveFieldLabel(ByVal fieldName As String)
        For i As Integer = 0 To UltraTabControl1.Tabs.Count - 1
            GetDesignerPanel(i).RemoveFieldLabel(fieldName)
        Next
    End Sub

    ''' <summary>
    ''' Works like RemoveField, but for viewers on every tab's panel.
    ''' </summary>
    Private Sub RemoveViewer(ByVal fieldName As String)
        For i As Integer = 0 To UltraTabControl1.Tabs.Count - 1
            GetDesignerPanel(i).RemoveViewer(fieldName)
        Next
    End Sub

    ''' <summary>
    ''' Whether a tab of the form, or a group on it, holds a field of that name.
    ''' </summary>
    Private Function FieldExists(ByVal fieldName As String) As Boolean
        ' Each Exists function passes FormHolds one test for tabs and one for groups, in the same
        ' order as the other two.
        Return FormHolds(fieldName, Function(tab) tab.ValidationFields.Exists(fieldName), Function(group) group.ValidationFields.Exists(fieldName))
    End Function

    Private Function FieldLabelExists(ByVal fieldName As String) As Boolean
        Return FormHolds(fieldName, Function(tab) tab.ValidationFieldLabels.Exists(fieldName), Function(group) group.ValidationFieldLabels.Exists(fieldName))
    End Function

    Private Function FieldViewerExists(ByVal fieldName As String) As Boolean
        Return FormHolds(fieldName, Function(tab) tab.ValidationViewers.Exists(fieldName), Function(group) group.ValidationViewers.Exists(fieldName))
    End Function

    ''' <summary>
    ''' Checks each tab and then the groups that sit directly on it, and stops at the first match;
    ''' it returns False when the form has no tabs.
    ''' </summary>
    Private Function FormHolds(ByVal fieldName As String, ByVal onTab As Func(Of CscValidationTab, Boolean), ByVal inGroup As Func(Of CscValidationGroup, Boolean)) As Boolean
        Dim tabs As CscValidationTabs = _cscClass.ValidationForm(_instanceId).ValidationTabs
        For i As Integer = 0 To tabs.Count - 1
            Dim tab As CscValidationTab = tabs.ItemByIndex(i)
            If onTab(tab) Then Return True
            For g As Integer = 0 To tab.ValidationGroups.Count - 1
                If inGroup(tab.ValidationGroups.ItemByIndex(g)) Then Return True
            Next
        Next
        Return False
    End Function

    ''' <summary>
    ''' The viewer shows a selected field's default area, the masked areas while the form's main
    ''' settings (with its masking) are in the property grid, else nothing.
    ''' </summary>
    Private Function GetViewerMode() As ViewerMode
        Dim panel As DesignerPanel = GetActiveDesignerPanel()
        ' A single selected field is checked first, so DefaultArea takes precedence over
        ' Redaction.
        If panel IsNot Nothing AndAlso panel.GetTheOneSelectedValField() IsNot Nothing Then
            Return ViewerMode.DefaultArea
        ElseIf TypeOf Props.SelectedObject Is clsMainSettings Then
            Return ViewerMode.Redaction
        End If
        Return ViewerMode.None
    End Function

#End Region

#Region "Unselect Current Field For Non-Current Tab Selection"
    Private Sub DocViewer_ZoneSelectionChanged(ByVal sender As Object, ByVal e As Galtarix.Memphis.Viewer._IMpsViewerEvents_ZoneSelectionChangedEvent) Handles DocViewer.ZoneSelectionChanged
        ' Zone changes are ignored while _viewerUpdate is set or while DocViewer.Tag converts to
        ' True; a Nothing Tag converts to False.
        If _viewerUpdate Then Exit Sub
        If CBool(DocViewer.Tag) Then Exit Sub
        If GetViewerMode() = Galtarix.Validation.Design.ctlFormDesigner.ViewerMode.Redaction Then
            Dim oZone As Galtarix.Memphis.Viewer.MpsSelectionZone = DocViewer.Zones(e.zoneIndex)
            Dim iLongTag As Integer = oZone.LongTag
            ' This mirrors Props_SelectedGridItemChanged. Only when a masked area is already
            ' selected in the grid does the sibling item at position LongTag get selected, so a
            ' zone's LongTag must equal its item's position.
            If Props.SelectedGridItem IsNot Nothing AndAlso Props.SelectedGridItem.Value IsNot Nothing AndAlso Props.SelectedGridItem.Value.GetType.Name = "MaskedArea" Then
                Props.SelectedGridItem.Parent.GridItems.Item(iLongTag).Select()
            End If
        End If
    End Sub
#End Region

End Class
