' Routes toolbar clicks in the form designer to actions on the active designer panel, the tab
' control and the validation form held in _cscClass for the current _instanceId. Fixed tool keys
' are matched directly. Dynamic tools carry a field, label, viewer or group name, or tab and group
' indexes, after a prefix in the key, and the handler strips and parses that part. Actions that
' rebuild the whole form follow one order: clear the selection, delete the form model, clear the
' tabs with _evalSelectedIndexChangedEvent switched off, then reinitialise. Structural and layout
' changes raise Modified afterwards, and small helpers clear the selection, insert tabs and apply
' default fonts to every tab.
#Region " Imports "


Imports Galtarix.Cascade.Project
Imports System.Collections.Generic
Imports Galtarix.Validation.Designer.UndoRedoClasses
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinTabs
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinDock


#End Region

Partial Public Class ctlFormDesigner
    Inherits System.Windows.Forms.UserControl


#Region " Private Members "

#End Region

#Region " Events "

#End Region

#Region " Ultra Toolbar Handler "


#Region " Desinger Toolbar "

    Private Sub UltraToolbarsManager1_ToolClick(ByVal sender As Object, ByVal e As ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick
        ' Ignores clicks while _updating is set, so that programmatic changes made inside this
        ' handler, such as unchecking a field tool that could not be placed, do not run the
        ' dispatch again.
        If _updating Then
            Return
        End If

        Select Case e.Tool.Key
            Case "AddLabel"
                Me.GetActiveDesignerPanel.CreateLabel()
            Case "Add Tab"
                Me.AddTab()
                RaiseEvent Modified()
            Case "DeleteTab"
                ' The toolbar version deletes the model's active tab, while the popup versions
                ' below act on _indexOfLastTabClicked instead.
                Me.DeleteTab(_cscClass.ValidationForm(_instanceId).ActiveTabIndex)
                RaiseEvent Modified()
            Case "DeleteTabPopup"
                Me.DeleteTab(_indexOfLastTabClicked)
                RaiseEvent Modified()
            Case "InsertTabPopup"
                Me.InsertTab(_indexOfLastTabClicked)
                RaiseEvent Modified()
            Case "Insert Tab"
                Me.InsertTab(_cscClass.ValidationForm(_instanceId).ActiveTabIndex)
                RaiseEvent Modified()
            Case "Move Tab To Left"

            Case "Move Tab To Right"

            Case "AddButton"
                Me.GetActiveDesignerPanel.CreateButton()
            Case "AddDBLookupButton"
                Me.GetActiveDesignerPanel.CreateDBLookupButton()
            Case "Clear"
                ' Only Yes continues; No and Cancel both leave the form unchanged.
                Dim msg As MsgBoxResult = MsgBox(My.Resources.ctlFormDesigner_lng.Sure_you_want_to_clear_, MsgBoxStyle.YesNoCancel, m_sMsgBoxTitle)
                If msg = MsgBoxResult.Yes Then
                    ClearSelectedItems()
                    _cscClass.DeleteValidationForm(True, _instanceId)
                    ' Tab selection handling is switched off while the tabs are removed, so
                    ' emptying the tab control does not run per-tab logic against a form that has
                    ' just been deleted.
                    _evalSelectedIndexChangedEvent = False
                    UltraTabControl1.Tabs.Clear()
                    ' Unlike the layout resets, Clear also resets the toolbar state buttons before
                    ' the empty form is built.
                    ClearStateButtonTools()
                    _evalSelectedIndexChangedEvent = True
                    Me.InitValidationForm(0)
                    RaiseEvent Modified()
                End If
            Case "Delete"
                ' msg starts as Yes, so with nothing selected the delete runs without asking.
                Dim msg As MsgBoxResult = MsgBoxResult.Yes
                If _selectedItems.Count > 0 Then
                    msg = MsgBox(My.Resources.ctlFormDesigner_lng.DeleteAllSelectedItems, MsgBoxStyle.YesNoCancel, m_sMsgBoxTitle)
                End If
                If msg = MsgBoxResult.Yes Then
                    GetActiveDesignerPanel.DeleteSelectedItems()
                    ' The settings pane and viewer state are refreshed because the deleted items
                    ' may have been the ones being shown.
                    DisplayMainSettings()
                    CheckViewer()
                End If
            Case "Layout1"
                Dim msg As MsgBoxResult
                ' Skips the prompt when there is nothing to lose: for example, one tab with 0
                ' controls resets at once, but two tabs, or one tab with any control, asks first.
                If _cscClass.ValidationForm(_instanceId).ValidationTabs.Count = 1 AndAlso CountControlsOnTab(_cscClass.ValidationForm(_instanceId).ValidationTabs.ItemByIndex(0)) = 0 Then
                    msg = MsgBoxResult.Yes
                Else
                    msg = MsgBox(My.Resources.ctlFormDesigner_lng.Sure_you_want_reset_, MsgBoxStyle.YesNoCancel, m_sMsgBoxTitle)
                End If
                If msg = MsgBoxResult.Yes Then
                    ClearSelectedItems()
                    _cscClass.DeleteValidationForm(False, _instanceId)
                    _evalSelectedIndexChangedEvent = False
                    UltraTabControl1.Tabs.Clear()
                    _evalSelectedIndexChangedEvent = True
                    ' Rebuilds the form with layout 1 after the same delete-and-clear sequence
                    ' that Clear uses.
                    Me.InitValidationForm(1)
                    RaiseEvent Modified()
                End If
            Case "Layout2"
                Dim msg As MsgBoxResult
                If _cscClass.ValidationForm(_instanceId).ValidationTabs.Count = 1 AndAlso CountControlsOnTab(_cscClass.ValidationForm(_instanceId).ValidationTabs.ItemByIndex(0)) = 0 Then
                    msg = MsgBoxResult.Yes
                Else
                    msg = MsgBox(My.Resources.ctlFormDesigner_lng.Sure_you_want_reset_, MsgBoxStyle.YesNoCancel, m_sMsgBoxTitle)
                End If
                If msg = MsgBoxResult.Yes Then
                    ClearSelectedItems()
                    _cscClass.DeleteValidationForm(False, _instanceId)
                    _evalSelectedIndexChangedEvent = False
                    UltraTabControl1.Tabs.Clear()
                    _evalSelectedIndexChangedEvent = True
                    ' Same sequence as Layout1, but the form is rebuilt with layout 2.
                    Me.InitValidationForm(2)
                    RaiseEvent Modified()
                End If
            Case "Group"
                GetActiveDesignerPanel().CreateGroup(True)
            Case "GroupSelection"
                GetActiveDesignerPanel().GroupSelection()
            Case "Ungroup"
                GetActiveDesignerPanel.UngroupActiveGroup()
            Case "Tab Mode"
                ' Every tool except Tab Mode itself is disabled while the tab labels are shown on
                ' the active panel.
                Dim btn As ButtonTool = DirectCast(e.Tool, ButtonTool)
                For i As Int32 = 0 To UltraToolbarsManager1.Tools.Count - 1
                    If UltraToolbarsManager1.Tools.Item(i).Key <> btn.Key Then
                        UltraToolbarsManager1.Tools.Item(i).SharedProps.Enabled = False
                    End If
                Next
                Me.GetActiveDesignerPanel.ShowTabLabels()
            Case "DocViewerVisible"
                Dim state As StateButtonTool = DirectCast(e.Tool, StateButtonTool)
                ' The checked state is stored on the form model and mirrored onto the docked
                ' viewer pane, which is closed when the button is unchecked, so the saved form and
                ' the visible layout agree.
                _cscClass.ValidationForm(_instanceId).ViewerPaneVisible = state.Checked
                UltraDockManager1.PaneFromControl(PanelViewer).Closed = Not state.Checked
                DisplayViewerSettings()
                RaiseEvent Modified()
            Case "SelViewerVisible"
                Dim state As StateButtonTool = DirectCast(e.Tool, StateButtonTool)
                _cscClass.ValidationForm(_instanceId).SelectionPaneVisible = state.Checked
                UltraDockManager1.PaneFromControl(PanelSelection).Closed = Not state.Checked
                DisplaySelectionSettings()
                RaiseEvent Modified()
            Case "FontSettings"

                ' A new font dialog is created for each click. The current defaults are passed in,
                ' the values are read back after Start returns and written to the model, and the
                ' two flags choose whether existing fields and labels are reset to the new
                ' defaults.
                _frmFontSettings = New frmFontSettings
                Dim fontlabel As String = _cscClass.ValidationForm(_instanceId).DefaultLabelFontDesc
                Dim fontfield As String = _cscClass.ValidationForm(_instanceId).DefaultFieldFontDesc
                Dim setfieldfont As Boolean
                Dim setlabelfont As Boolean
                _frmFontSettings.Start(Me, fontlabel, fontfield, setfieldfont, setlabelfont)
                _cscClass.ValidationForm(_instanceId).DefaultLabelFontDesc = fontlabel
                _cscClass.ValidationForm(_instanceId).DefaultFieldFontDesc = fontfield
                If setfieldfont Then
                    SetAllFieldsToDefaultFont()
                End If
                If setlabelfont Then
                    SetAllLabelsToDefaultFont()
                End If
            Case "Properties"
                Me.GetActiveDesignerPanel.PrepareDisplayViewerSettings()
                DisplayViewerSettings()
                CheckViewer()
            Case "MainProps"
                DisplayMainSettings()
                CheckViewer()
            Case Else
                ' Field tools are toggles keyed as "FieldTool_" plus the field name; for example,
                ' "FieldTool_Amount" gives fieldname "Amount", which is also used to look up the
                ' field type.
                If e.Tool.Key.StartsWith("FieldTool_") Then
                    Dim fieldname As String = Replace(e.Tool.Key, "FieldTool_", "")
                    Dim state As StateButtonTool = DirectCast(e.Tool, StateButtonTool)
                    If state.Checked Then
                        Dim newfield As Boolean = Me.GetActiveDesignerPanel.CreateField(fieldname, _cscClass.Fields.ItemByName(fieldname).FieldType)
                        ' CreateField returns False when no field was placed, so the button is
                        ' unchecked again under _updating to keep the toolbar in step with the
                        ' panel.
                        If Not newfield Then
                            _updating = True
                            state.Checked = False
                            _updating = False
                        End If
                    Else
                        ' Unchecking removes the field from the form after clearing the panel's
                        ' selection, then refreshes the main settings.
                        Me.GetActiveDesignerPanel.ClearSelection(Nothing)
                        Me.RemoveField(fieldname)
                        DisplayMainSettings()
                    End If

                ElseIf e.Tool.Key.StartsWith("FieldLabelTool_") Then
                    Dim fieldlabelname As String = Replace(e.Tool.Key, "FieldLabelTool_", "")
                    Dim state As StateButtonTool = DirectCast(e.Tool, StateButtonTool)
                    If state.Checked Then
                        ' Field label tools toggle the same way as field tools, keyed by
                        ' "FieldLabelTool_" plus the name.
                        Me.GetActiveDesignerPanel.CreateFieldLabel(fieldlabelname)
                    Else
                        Me.GetActiveDesignerPanel.ClearSelection(Nothing)
                        Me.RemoveFieldLabel(fieldlabelname)
                        DisplayMainSettings()
                    End If
                ElseIf e.Tool.Key.StartsWith("ViewerTool_") Then
                    Dim viewername As String = Replace(e.Tool.Key, "ViewerTool_", "")
                    Dim state As StateButtonTool = DirectCast(e.Tool, StateButtonTool)
                    If state.Checked Then
                        Me.GetActiveDesignerPanel.CreateViewer(viewername)
                    Else
                        ' Unchecking a viewer tool deselects all groups on the active panel before
                        ' the viewer is removed.
                        GetActiveDesignerPanel().DeselectAllGroups()
                        Me.RemoveViewer(viewername)
                    End If

                ElseIf e.Tool.Key.StartsWith("FieldGroup_") Then
                    Dim groupname As String = Replace(e.Tool.Key, "FieldGroup_", "")
                    Dim state As StateButtonTool = DirectCast(e.Tool, StateButtonTool)
                    If state.Checked Then
                        ' If a field, label or viewer with this name is already placed, the user
                        ' must confirm; on OK all three are removed before the group is created,
                        ' and on Cancel nothing is added.
                        If FieldExists(groupname) Or FieldLabelExists(groupname) Or FieldViewerExists(groupname) Then
                            If MsgBox(My.Resources.ctlFormDesigner_lng.MSG_SureYouWantToAddFieldGroup, MsgBoxStyle.OkCancel, m_sMsgBoxTitle) = MsgBoxResult.Ok Then
                                Me.RemoveViewer(groupname)
                                Me.RemoveFieldLabel(groupname)
                                Me.RemoveField(groupname)
                                GetActiveDesignerPanel.CreateFieldGroup(groupname, False, False, False)
                            End If
                        Else
                            GetActiveDesignerPanel.CreateFieldGroup(groupname, False, False, False)
                        End If
                    End If
                    ' The group tool is unchecked on every path, so it works as a one-shot command
                    ' rather than a toggle.
                    state.Checked = False

                ElseIf e.Tool.Key.StartsWith("MoveToTabTool_") Then
                    Dim tabindex As Int32
                    Dim groupindex As Int32
                    Dim TargetGroupPanel As DesignerPanel
                    Dim TargetTabPanel As DesignerPanel
                    Dim tabname As String = Replace(e.Tool.Key, "MoveToTabTool_", "")

                    ' Key format for moving into a group: "MoveToTabTool_2MoveToGroupTool_1"
                    ' leaves "2MoveToGroupTool_1", which becomes "2;1", giving tab 2 and group 1.
                    If tabname.Contains("MoveToGroupTool_") Then
                        tabname = Replace(tabname, "MoveToGroupTool_", ";")
                        tabindex = CType(tabname.Split(";"c)(0), Int32)
                        groupindex = CType(tabname.Split(";"c)(1), Int32)
                        TargetTabPanel = GetDesignerPanel(tabindex)
                        TargetGroupPanel = TargetTabPanel.GetGroupDesignerPanel(groupindex)
                        Me.GetActiveDesignerPanel.MoveSelectedItemsTo(TargetGroupPanel, True)
                        ' The target group's container is resized to fit the items just moved into
                        ' it.
                        DirectCast(TargetGroupPanel.Parent, ValGroup).AdjustSize()
                        ' The tab is switched with selection handling off, so the model's
                        ' ActiveTabIndex is set here by hand.
                        _evalSelectedIndexChangedEvent = False
                        Me.UltraTabControl1.SelectedTab = UltraTabControl1.Tabs(tabindex)
                        _cscClass.ValidationForm(_instanceId).ActiveTabIndex = tabindex
                        _evalSelectedIndexChangedEvent = True
                        TargetTabPanel.ScrollControlIntoView(TargetGroupPanel)
                    Else
                        ' Plain tab target: "MoveToTabTool_3" parses to tab index 3, and
                        ' TargetGroupPanel here holds that tab's own panel.
                        tabindex = CType(Replace(e.Tool.Key, "MoveToTabTool_", ""), Int32)
                        TargetGroupPanel = GetDesignerPanel(tabindex)
                        Me.GetActiveDesignerPanel.MoveSelectedItemsTo(TargetGroupPanel, True)
                        ' After the move, the active panel deletes its selected items.
                        Me.GetActiveDesignerPanel.DeleteSelectedItems()
                        _evalSelectedIndexChangedEvent = False
                        Me.UltraTabControl1.SelectedTab = UltraTabControl1.Tabs(tabindex)
                        _cscClass.ValidationForm(_instanceId).ActiveTabIndex = tabindex
                        ' Scrolls the target tab so that its first control is visible.
                        TargetGroupPanel.ScrollControlIntoView(TargetGroupPanel.Controls(0))
                        _evalSelectedIndexChangedEvent = True
                    End If

                ElseIf e.Tool.Key.StartsWith("FromGroup") Then
                    ' FromGroup keys move a selection out of a group on the active tab. The key
                    ' starts with the source group index, followed by the target tab and,
                    ' optionally, the target group.
                    Dim tabname As String = Replace(e.Tool.Key, "FromGroup", "")
                    Dim tabindex As Int32
                    Dim groupindex As Int32
                    Dim targettabindex As Int32
                    Dim targetTabPanel As DesignerPanel
                    Dim sourcegroupindex As Int32
                    Dim TargetGroupPanel As DesignerPanel
                    Dim sourceGroupPanel As DesignerPanel
                    Dim sourceTabPanel As DesignerPanel

                    If tabname.Contains("MoveToGroupTool_") Then
                        ' Example: "FromGroup1MoveToTabTool_2MoveToGroupTool_0" leaves
                        ' "1MoveToTabTool_2MoveToGroupTool_0", then "1;2MoveToGroupTool_0" gives
                        ' source group 1, and "1;2;0" gives target tab 2 and group 0.
                        tabname = Replace(tabname, "MoveToTabTool_", ";")
                        sourcegroupindex = CType(tabname.Split(";"c)(0), Int32)
                        tabname = Replace(tabname, "MoveToGroupTool_", ";")
                        targettabindex = CType(tabname.Split(";"c)(1), Int32)
                        groupindex = CType(tabname.Split(";"c)(2), Int32)
                        ' sourceTabPanel holds the panel of the target tab, not of the source.
                        sourceTabPanel = GetDesignerPanel(targettabindex)
                        TargetGroupPanel = sourceTabPanel.GetGroupDesignerPanel(groupindex)
                        sourceGroupPanel = GetActiveDesignerPanel.GetGroupDesignerPanel(sourcegroupindex)
                        sourceGroupPanel.MoveSelectedItemsTo(TargetGroupPanel, True)
                        DirectCast(TargetGroupPanel.Parent, ValGroup).AdjustSize()
                        _evalSelectedIndexChangedEvent = False
                        Me.UltraTabControl1.SelectedTab = UltraTabControl1.Tabs(targettabindex)
                        _cscClass.ValidationForm(_instanceId).ActiveTabIndex = targettabindex
                        _evalSelectedIndexChangedEvent = True
                        sourceTabPanel.ScrollControlIntoView(TargetGroupPanel)
                    Else
                        ' Example: "FromGroup1MoveToTabTool_3" becomes "1;3", which moves the
                        ' selection in group 1 onto tab 3's panel.
                        tabname = Replace(tabname, "MoveToTabTool_", ";")
                        sourcegroupindex = CType(tabname.Split(";"c)(0), Int32)
                        targettabindex = CType(tabname.Split(";"c)(1), Int32)
                        TargetGroupPanel = GetDesignerPanel(targettabindex)
                        sourceGroupPanel = GetActiveDesignerPanel.GetGroupDesignerPanel(sourcegroupindex)
                        sourceGroupPanel.MoveSelectedItemsTo(TargetGroupPanel, True)
                        ' The source group deletes its selected items once they have been moved
                        ' onto the tab.
                        sourceGroupPanel.DeleteSelectedItems()
                        _evalSelectedIndexChangedEvent = False
                        Me.UltraTabControl1.SelectedTab = UltraTabControl1.Tabs(targettabindex)
                        _cscClass.ValidationForm(_instanceId).ActiveTabIndex = targettabindex
                        TargetGroupPanel.ScrollControlIntoView(TargetGroupPanel.Controls(0))
                        _evalSelectedIndexChangedEvent = True
                    End If
                ElseIf e.Tool.Key.StartsWith("CopyFromClass") Then

                    ' The source class name comes from the tool's caption, not its key.
                    Dim classname As String = e.Tool.SharedProps.Caption
                    Dim msg As MsgBoxResult
                    If _cscClass.ValidationForm(_instanceId).ValidationTabs.Count = 1 AndAlso CountControlsOnTab(_cscClass.ValidationForm(_instanceId).ValidationTabs.ItemByIndex(0)) = 0 Then
                        msg = MsgBoxResult.Yes
                    Else
                        msg = MsgBox(My.Resources.ctlFormDesigner_lng.MSG_SureYouWantToCopy, MsgBoxStyle.YesNoCancel, m_sMsgBoxTitle)
                    End If
                    If msg = MsgBoxResult.Yes Then
                        ClearSelectedItems()
                        _cscClass.DeleteValidationForm(False, _instanceId)
                        _evalSelectedIndexChangedEvent = False
                        UltraTabControl1.Tabs.Clear()
                        _evalSelectedIndexChangedEvent = True
                        ' Toolbar state buttons are reset before the layout copied from the other
                        ' class is built.
                        Me.ClearStateButtonTools()
                        InitValidationFormFromClass(classname)
                        RaiseEvent Modified()
                    End If

                ElseIf e.Tool.Key.StartsWith("CopyFromInstance") Then
                    ' "CopyFromInstance4" gives instance 4; a key suffix that is not numeric makes
                    ' CInt throw.
                    Dim instanceId As Integer = CInt(e.Tool.Key.Replace("CopyFromInstance", ""))
                    Dim msg As MsgBoxResult
                    If _cscClass.ValidationForm(_instanceId).ValidationTabs.Count = 1 AndAlso CountControlsOnTab(_cscClass.ValidationForm(_instanceId).ValidationTabs.ItemByIndex(0)) = 0 Then
                        msg = MsgBoxResult.Yes
                    Else
                        msg = MsgBox(My.Resources.ctlFormDesigner_lng.MSG_SureYouWantToCopyFromInstance, MsgBoxStyle.YesNoCancel, m_sMsgBoxTitle)
                    End If
                    If msg = MsgBoxResult.Yes Then
                        ClearSelectedItems()
                        _cscClass.DeleteValidationForm(False, _instanceId)
                        _evalSelectedIndexChangedEvent = False
                        UltraTabControl1.Tabs.Clear()
                        _evalSelectedIndexChangedEvent = True
                        Me.ClearStateButtonTools()
                        ' Uses the same confirm, delete and clear sequence as CopyFromClass, but
                        ' rebuilds from another instance of this class.
                        Me.InitValidationFormFromInstance(instanceId)
                        RaiseEvent Modified()
                    End If

                End If
        End Select

    End Sub

#End Region

#End Region

#Region " Remove selection in all items "

    ''' <summary>
    ''' The loop ends only when the list is empty, so each SetSelected call with TriState.False must
    ''' take that item out of _selectedItems. Index 0 is used because the list shrinks on each pass.
    ''' </summary>
    Private Sub ClearSelectedItems()
        While _selectedItems.Count > 0
            _selectedItems(0).SetSelected(TriState.False, True)
        End While
    End Sub

#End Region

#Region " Insert a new tab at a given index "

    Private Sub InsertTab(ByVal index As Int32)
        ' The tab is inserted into the model first and then into the tab control at the same
        ' index, which keeps model and control positions aligned. The new tab is then selected,
        ' with selection handling left on.
        Dim tab As CscValidationTab = New CscValidationTabClass
        _cscClass.ValidationForm(_instanceId).ValidationTabs.Insert(tab, index)
        Me.AddTabToTabControl(tab, index)
        Me.UltraTabControl1.SelectedTab = Me.UltraTabControl1.Tabs(index)
    End Sub

#End Region

#Region " Set all fields to the default font settings "
    Private Sub SetAllFieldsToDefaultFont()
        ' Loops over the model's tab count and expects a designer panel at each tab index.
        For i As Int32 = 0 To _cscClass.ValidationForm(_instanceId).ValidationTabs.Count - 1
            Me.GetDesignerPanel(i).SetAllFieldsToDefaultFont()
        Next
    End Sub

    Private Sub SetAllLabelsToDefaultFont()
        ' Same per-tab loop as for fields, applied to labels.
        For i As Int32 = 0 To _cscClass.ValidationForm(_instanceId).ValidationTabs.Count - 1
            Me.GetDesignerPanel(i).SetAllLabelsToDefaultFont()
        Next
    End Sub
#End Region

End Class
