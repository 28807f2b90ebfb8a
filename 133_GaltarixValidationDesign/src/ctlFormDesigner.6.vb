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
    Public Enum ViewerMode
        Redaction
        DefaultArea
        None
    End Enum
    Public Delegate Sub ActiveLanguageChangedEventHandler(ByVal sNewActiveLanguageID As String)
    Public Delegate Sub ModifiedEventHandler()
    Public Delegate Sub PageNavigationEventHandler(ByVal nPageIndex As Integer, ByVal nPageCount As Integer)
#End Region

#Region "Declarations"

#End Region

#Region "AddTab"

    ''' <summary>
    ''' Makes a new tab Adds it to the set Repaints the screen
    ''' </summary>
    Private Sub AddTab()
        Dim oTab As New CscValidationTab
        _cscClass.ValidationForm(_instanceId).ValidationTabs.Add(oTab)
        ' The new tab goes last, so its position equals the tab count before it is added.
        AddTabToTabControl(oTab, UltraTabControl1.Tabs.Count)
    End Sub

    ''' <summary>
    ''' Removes the tab from the set and repaints the screen
    ''' </summary>
    Private Sub DeleteTab(ByVal index As Integer)
        ' A form always keeps at least one tab.
        If _cscClass.ValidationForm(_instanceId).ValidationTabs.Count = 1 Then
            MsgBox(My.Resources.ctlFormDesigner_lng.MESSAGE_CannotDeleteLastTab, MsgBoxStyle.OkOnly, m_sMsgBoxTitle)
            Exit Sub
        End If

        ' Defaults to Yes so an empty tab is deleted without asking.
        Dim answer As MsgBoxResult = MsgBoxResult.Yes

        Dim nFieldCount As Integer = CountControlsOnTab(_cscClass.ValidationForm(_instanceId).ValidationTabs.ItemByIndex(index))

        If nFieldCount > 0 Then
            answer = MsgBox(My.Resources.ctlFormDesigner_lng.MESSAGE_TabIsNotEmpty, MsgBoxStyle.YesNoCancel, m_sMsgBoxTitle)
        End If

        ' No and Cancel both leave the tab in place.
        If answer = MsgBoxResult.Yes Then
            GetDesignerPanel(index).RemoveDesignItems(False)
            ' The model list and the tab control are indexed alike, so both removals use the
            ' same index.
            _cscClass.ValidationForm(_instanceId).ValidationTabs.Remove(index)
            UltraTabControl1.Tabs.RemoveAt(index)

            ' After RemoveAt the control picks a new active tab, and the model is synced to
            ' it.
            _cscClass.ValidationForm(_instanceId).ActiveTabIndex = UltraTabControl1.ActiveTab.Index
        End If


    End Sub

    ''' <summary>
    ''' Returns the number of controls on the tab
    ''' </summary>
    ''' <param name="oTab">the tab object</param>
    ''' <returns>the number of fields, tables, etc. on the tab</returns>
    Private Function CountControlsOnTab(ByVal oTab As CscValidationTab) As Integer
        Dim iTabControls As Integer = 0

        ' Every kind of item counts. For example, 2 fields and 1 label give 3, which triggers
        ' the confirmation.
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
        ' _header is -1 unless the pointer is over a tab header, so a click elsewhere on the
        ' control shows the main settings instead.
        If _header < 0 Then
            If e.Button = MouseButtons.Left Then
                'This is to refresh the entire area so its easier to see if it is a standard or DBLookup design
                DisplayMainSettings()
                CheckViewer()
            End If
        Else
            _indexOfLastTabClicked = _header

            ' A left click on the tab that is already active raises no tab change, so its
            ' selection is cleared and its settings shown here.
            If e.Button = MouseButtons.Left And _cscClass.ValidationForm(_instanceId).ActiveTabIndex = _indexOfLastTabClicked Then
                Dim activeTabzero As Integer = _cscClass.ValidationForm(_instanceId).ActiveTabIndex
                ' ActiveTabIndex comes from the form model and is checked against the current
                ' tab count before it is used to index the control.
                If activeTabzero >= 0 And activeTabzero < UltraTabControl1.Tabs.Count Then
                    'Clear selection from last active tab
                    Dim pDesigner As DesignerPanel = CType(UltraTabControl1.Tabs.Item(_cscClass.ValidationForm(_instanceId).ActiveTabIndex).TabPage.Controls.Item(0), DesignerPanel)
                    pDesigner.ClearSelectionRecursive()

                End If
                DisplayTabSettings()

            ElseIf e.Button = MouseButtons.Right Then
                ' popTab is shared and rebuilt on every open. Headers get Delete and Insert;
                ' the empty container gets Add Tab.
                t = CType(UltraToolbarsManager1.Tools("popTab"), PopupMenuTool)
                t.Tools.Clear()
                t.Tools.AddTool("DeleteTabPopup")
                t.Tools.AddTool("InsertTabPopup")
                UltraToolbarsManager1.ShowPopup("popTab")
            End If

        End If
    End Sub

    Private Sub UltraTabControl1_MouseEnterElement(ByVal sender As Object, ByVal e As Infragistics.Win.UIElementEventArgs) Handles UltraTabControl1.MouseEnterElement
        ' Only tab header elements update _header. Other elements under the pointer leave it
        ' unchanged.
        If e.Element.GetType.Name = "TabItemUIElement" Then
            _header = DirectCast(e.Element, TabItemUIElement).TabItem.Index
        End If
    End Sub

    Private Sub UltraTabControl1_MouseLeaveElement(ByVal sender As Object, ByVal e As Infragistics.Win.UIElementEventArgs) Handles UltraTabControl1.MouseLeaveElement
        If e.Element.GetType.Name = "TabItemUIElement" Then
            _header = -1
        End If
    End Sub


    Private Sub UltraTabControl1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UltraTabControl1.SizeChanged
        If _cscClass Is Nothing Then Exit Sub
        ' Resizes are ignored until _evalResize is set, so sizes are not written into the
        ' model while it is False.
        If Not _evalResize Then
            Exit Sub
        End If
        If UltraTabControl1.Tabs.Count = 0 Then Exit Sub
        For i As Integer = 0 To _cscClass.ValidationForm(_instanceId).ValidationTabs.Count - 1
            ' Every tab in the model takes the size of the first tab page, since all pages
            ' share one size.
            _cscClass.ValidationForm(_instanceId).ValidationTabs.ItemByIndex(i).Width = UltraTabControl1.Tabs.Item(0).TabPage.Width
            _cscClass.ValidationForm(_instanceId).ValidationTabs.ItemByIndex(i).Height = UltraTabControl1.Tabs.Item(0).TabPage.Height
            GetDesignerPanel(i).SetParentSize(UltraTabControl1.Tabs.Item(0).TabPage.Size)
        Next
    End Sub

    Private Sub UltraTabControl1_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles UltraTabControl1.SelectedTabChanged
        Dim panel As DesignerPanel
        ' At this point ActiveTabIndex still names the tab being left, so its selection is
        ' cleared before the index is moved to the new tab.
        If _evalSelectedIndexChangedEvent And _cscClass.ValidationForm(_instanceId).ActiveTabIndex > -1 Then
            Dim activeTabzero As Integer = _cscClass.ValidationForm(_instanceId).ActiveTabIndex
            If activeTabzero >= 0 And activeTabzero < UltraTabControl1.Tabs.Count Then
                ' A page without a designer panel is skipped, since Controls.Item(0) is cast
                ' to DesignerPanel.
                If UltraTabControl1.Tabs.Item(_cscClass.ValidationForm(_instanceId).ActiveTabIndex).TabPage.Controls.Count > 0 Then
                    'Clear selection from last active tab
                    panel = CType(UltraTabControl1.Tabs.Item(_cscClass.ValidationForm(_instanceId).ActiveTabIndex).TabPage.Controls.Item(0), DesignerPanel)
                    panel.ClearSelectionRecursive()
                End If
            End If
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

        ' The Checked changes below are made while _updating is True and it is reset after all
        ' three menus are done.
        _updating = True

        For Each tool In pFieldMenu.Tools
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

        If e.NewSelection.Value.GetType.Name = "MaskedArea" Then
            ' Grid items under the masked-area list carry labels like "[3]"; stripping the
            ' brackets gives index 3. A label that is not a bracketed number makes CInt throw.
            Dim maskIndex As Integer = CInt(Replace(Replace(e.NewSelection.Label, "[", ""), "]", ""))
            DocViewer.Zones.DeselectAllZones()
            ' maskIndex is used directly as the position in MaskedAreas, so grid order and
            ' collection order must match.
            Dim maskObj As CscMaskedArea = _cscClass.ValidationForm(_instanceId).MaskingSettings.MaskedAreas.ItemByIndex(maskIndex)
            ' Navigation happens only when the mask lies on another page and that page exists
            ' in the document. Otherwise the zones of the current page are searched as they
            ' are.
            If maskObj.PageIndex <> _pageIndex Then
                If _cscXDoc.CDoc.Pages.Count > maskObj.PageIndex Then
                    GotoPage(maskObj.PageIndex)
                End If
            End If
            ' Each zone's LongTag holds the index of the masked area it draws, so matching on
            ' it finds the zone for the selected grid item.
            For x As Integer = 0 To DocViewer.Zones.Count - 1
                If DocViewer.Zones(x).LongTag = maskIndex Then
                    DocViewer.Zones(x).Selected = True
                End If
            Next
        End If
    End Sub
#End Region

#Region "Unselect Current Field For Non-Current Tab Selection"
    Private Sub DocViewer_ZoneSelectionChanged(ByVal sender As Object, ByVal e As Galtarix.Memphis.Viewer._IMpsViewerEvents_ZoneSelectionChangedEvent) Handles DocViewer.ZoneSelectionChanged
        ' Both guards stop zone changes made by code, flagged by _viewerUpdate or by a True
        ' viewer Tag, from being echoed back into the grid.
        If _viewerUpdate Then Exit Sub
        If CBool(DocViewer.Tag) Then Exit Sub
        If GetViewerMode() = Galtarix.Validation.Design.ctlFormDesigner.ViewerMode.Redaction Then
            Dim oZone As Galtarix.Memphis.Viewer.MpsSelectionZone = DocViewer.Zones(e.zoneIndex)
            Dim iLongTag As Integer = oZone.LongTag
            If Props.SelectedGridItem IsNot Nothing AndAlso Props.SelectedGridItem.Value IsNot Nothing AndAlso Props.SelectedGridItem.Value.GetType.Name = "MaskedArea" Then
                ' The zone's LongTag is used as the position among the masked-area grid items,
                ' the same mapping Props_SelectedGridItemChanged relies on in the other
                ' direction.
                Props.SelectedGridItem.Parent.GridItems.Item(iLongTag).Select()
            End If
        End If
    End Sub
#End Region

End Class
