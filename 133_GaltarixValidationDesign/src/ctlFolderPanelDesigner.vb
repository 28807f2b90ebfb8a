' Provides a designer control for laying out the validation panel of one folder definition.
' SetFolder must be called first: it stores the project and folder, builds per-field toolbar
' buttons from the folder's fields, then makes sure a validation panel exists and binds it to
' PanelFields. Toolbar clicks are sent to PanelFields to create, remove, group or move items.
' PanelFields raises events back that keep the toolbar check marks in step and record the current
' selection, and that selection decides which settings objects the property grid shows. The
' _updating flag stops ToolClick from acting while code changes a check mark itself, and every
' change is reported outward through the Modified event.
Imports Galtarix.Shared
Imports Galtarix.Cascade.Project
Imports Galtarix.Shared.modToolbar

Public Class ctlFolderPanelDesigner

#Region "Members variables"
    ''' <summary>
    ''' Folder being designed. InitToolbar reads its FolderFields and the rest of the control edits
    ''' its validation panel, so it must be set by SetFolder before any other member runs.
    ''' </summary>
    Private _cscFolderDef As CscFolderDef
    Private _cscProject As CscProject
    ''' <summary>
    ''' True only while code sets a StateButtonTool's Checked value. ToolClick exits at once while
    ''' it is set, so a check mark that follows the panel is not treated as a user click that would
    ''' create or remove the item again.
    ''' </summary>
    Private _updating As Boolean = False

    ''' <summary>
    ''' Holds the font dialog from the most recent FontSettings click; each click replaces it with a
    ''' new instance.
    ''' </summary>
    Private _frmFontSettings As frmFontSettings
    ''' <summary>
    ''' Tracks whether PanelFields has focus, through its Enter/GotFocus and Leave/LostFocus
    ''' handlers. BeforeShortcutKeyProcessed reads it to decide whether the Delete shortcut may
    ''' reach the designer.
    ''' </summary>
    Private _fieldPanelSelected As Boolean = True
    ''' <summary>
    ''' Mirrors the items selected in PanelFields, kept free of duplicates by GUID in
    ''' PanelFields_ValItemSelectedPropertyChanged. The reference is read-only but its contents
    ''' change with every selection event.
    ''' </summary>
    Private ReadOnly _selectedItems As New List(Of ValItem)

#End Region

#Region "Init"
    ''' <summary>
    ''' Order matters: InitToolbar needs _cscFolderDef already assigned, and InitValidationForm(1)
    ''' builds a default layout only when the folder has no panel yet.
    ''' </summary>
    Public Sub SetFolder(ByVal oProject As CscProject, ByVal oFolder As CscFolderDef)
        _cscFolderDef = oFolder
        _cscProject = oProject
        InitToolbar()
        InitValidationForm(1)
    End Sub

    ''' <summary>
    ''' Lets outside code raise Modified, the same event the control raises for its own edits.
    ''' </summary>
    Public Sub SetModified()

        RaiseEvent Modified()

    End Sub

#End Region

#Region "Toolbar"

    ''' <summary>
    ''' Called from Load. Each key looked up here must already exist in the toolbar manager. The
    ''' per-field buttons from InitToolbar are not touched, because their captions are field names.
    ''' </summary>
    Private Sub LocalizeMenu()

        UltraToolbarsManager1.Tools("Add Button").SharedProps.Caption = My.Resources.ctlFolderPanelDesigner_lng.MenuAddButton
        UltraToolbarsManager1.Tools("Add Label").SharedProps.Caption = My.Resources.ctlFolderPanelDesigner_lng.MenuAddLabel
        UltraToolbarsManager1.Tools("Add Field").SharedProps.Caption = My.Resources.ctlFolderPanelDesigner_lng.MenuAddField
        UltraToolbarsManager1.Tools("AddFieldLabel").SharedProps.Caption = My.Resources.ctlFolderPanelDesigner_lng.MenuAddFieldLabel
        UltraToolbarsManager1.Tools("Add Group").SharedProps.Caption = My.Resources.ctlFolderPanelDesigner_lng.MenuGroup
        UltraToolbarsManager1.Tools("Clear").SharedProps.Caption = My.Resources.ctlFolderPanelDesigner_lng.MenuClear
        UltraToolbarsManager1.Tools("Delete").SharedProps.Caption = My.Resources.ctlFolderPanelDesigner_lng.MenuDelete
        UltraToolbarsManager1.Tools("DefaultLayout").SharedProps.Caption = My.Resources.ctlFolderPanelDesigner_lng.MenuDefaultLayout
        UltraToolbarsManager1.Tools("Fields").SharedProps.Caption = My.Resources.ctlFolderPanelDesigner_lng.MenuFields
        UltraToolbarsManager1.Tools("FieldLabels").SharedProps.Caption = My.Resources.ctlFolderPanelDesigner_lng.MenuFieldLabels
        UltraToolbarsManager1.Tools("GroupSelection").SharedProps.Caption = My.Resources.ctlFolderPanelDesigner_lng.MenuGroupSelection
        UltraToolbarsManager1.Tools("Tab Mode").SharedProps.Caption = My.Resources.ctlFolderPanelDesigner_lng.MenuTabMode
        UltraToolbarsManager1.Tools("FontSettings").SharedProps.Caption = My.Resources.ctlFolderPanelDesigner_lng.MenuFontSettings
        UltraToolbarsManager1.Tools("Properties").SharedProps.Caption = My.Resources.ctlFolderPanelDesigner_lng.PropsDocViewer
        UltraToolbarsManager1.Tools("Ungroup").SharedProps.Caption = My.Resources.ctlFolderPanelDesigner_lng.MenuUngroup
        UltraToolbarsManager1.Tools("popMoveToTab").SharedProps.Caption = My.Resources.ctlFolderPanelDesigner_lng.MenuMoveTo
        UltraToolbarsManager1.Tools("MainProps").SharedProps.Caption = My.Resources.ctlFolderPanelDesigner_lng.MenuMainProps
        UltraToolbarsManager1.Tools("AddFieldGroup").SharedProps.Caption = My.Resources.ctlFolderPanelDesigner_lng.MenuAddFieldGroup
        UltraToolbarsManager1.Tools("FieldGroup").SharedProps.Caption = My.Resources.ctlFolderPanelDesigner_lng.MenuFieldGroup
        DefineAcceleratorKeys(UltraToolbarsManager1, "SOFTWARE\Galtarix\Transformation\4.0\Languages")

    End Sub

    ''' <summary>
    ''' For each folder field, creates three state buttons keyed "FieldTool_", "FieldLabelTool_" and
    ''' "FieldGroup_" followed by the field name. For a field named Amount the keys are
    ''' "FieldTool_Amount", "FieldLabelTool_Amount" and "FieldGroup_Amount". ToolClick strips these
    ''' prefixes to get the field name back. Each button is first registered in the manager's Tools
    ''' collection, then placed on its popup, and it copies the popup's small icon.
    ''' </summary>
    Private Sub InitToolbar()

        Dim pmFields As Infragistics.Win.UltraWinToolbars.PopupMenuTool
        Dim pmFieldLabels As Infragistics.Win.UltraWinToolbars.PopupMenuTool
        Dim pmFieldGroups As Infragistics.Win.UltraWinToolbars.PopupMenuTool

        pmFields = CType(UltraToolbarsManager1.Tools("Add Field"), Infragistics.Win.UltraWinToolbars.PopupMenuTool)
        pmFieldLabels = CType(UltraToolbarsManager1.Tools("AddFieldLabel"), Infragistics.Win.UltraWinToolbars.PopupMenuTool)
        pmFieldGroups = CType(UltraToolbarsManager1.Tools("AddFieldGroup"), Infragistics.Win.UltraWinToolbars.PopupMenuTool)

        For i As Integer = 0 To _cscFolderDef.FolderFields.Count - 1
            Dim bFieldDummy As New Infragistics.Win.UltraWinToolbars.StateButtonTool("FieldTool_" & _cscFolderDef.FolderFields(i).Name)
            bFieldDummy.SharedProps.Caption = _cscFolderDef.FolderFields(i).Name
            bFieldDummy.SharedProps.AppearancesSmall.Appearance.Image = pmFields.SharedProps.AppearancesSmall.Appearance.Image
            UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {bFieldDummy})
            pmFields.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {bFieldDummy})

            Dim bFieldLabelDummy As New Infragistics.Win.UltraWinToolbars.StateButtonTool("FieldLabelTool_" & _cscFolderDef.FolderFields(i).Name)
            bFieldLabelDummy.SharedProps.Caption = _cscFolderDef.FolderFields(i).Name
            bFieldLabelDummy.SharedProps.AppearancesSmall.Appearance.Image = pmFieldLabels.SharedProps.AppearancesSmall.Appearance.Image
            UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {bFieldLabelDummy})
            pmFieldLabels.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {bFieldLabelDummy})

            Dim bFieldGroupDummy As New Infragistics.Win.UltraWinToolbars.StateButtonTool("FieldGroup_" & _cscFolderDef.FolderFields(i).Name)
            bFieldGroupDummy.SharedProps.Caption = _cscFolderDef.FolderFields(i).Name
            bFieldGroupDummy.SharedProps.AppearancesSmall.Appearance.Image = pmFieldGroups.SharedProps.AppearancesSmall.Appearance.Image
            UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {bFieldGroupDummy})
            pmFieldGroups.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {bFieldGroupDummy})
        Next

    End Sub
#End Region

#Region "XCV Form"

    ''' <summary>
    ''' defaultLayout 1 fills a newly created panel with the default layout and raises Modified. Any
    ''' other value, such as the 0 passed by InternalClear, leaves the new panel empty. If a local
    ''' panel already exists, neither happens. In every case PanelFields is then bound to the folder
    ''' and the property grid is reset to the main settings.
    ''' </summary>
    Private Sub InitValidationForm(ByVal defaultLayout As Integer)

        If _cscFolderDef.LocalFolderValidationPanel Is Nothing Then
            _cscFolderDef.CreateFolderValidationPanel()
            If defaultLayout = 1 Then
                _cscFolderDef.FolderValidationPanel.CreateDefaultLayout()
                RaiseEvent Modified()
            End If
        End If

        PanelFields.Init(_cscFolderDef, UltraToolbarsManager1, My.Resources.ctlFolderPanelDesigner_lng.ResourceManager)

        DisplayMainSettings()
    End Sub

    ''' <summary>
    ''' Builds one settings object per selected item. The type tests run in order and the first
    ''' match wins. DB lookup buttons and items that match no test add nothing, so the grid can
    ''' receive fewer objects than there are selected items. An empty selection gives an empty
    ''' array.
    ''' </summary>
    Private Sub DisplayProperties()

        Dim lst As New List(Of Object)
        Dim objValItem As Object
        Dim val As Control


        For Each val In _selectedItems
            If IsField(val) Then

                'Get values for the field

                objValItem = GetTextboxProperties(val)
                lst.Add(objValItem)
            ElseIf IsViewer(val) Then

                objValItem = GetMiniviewerSettings(val)
                lst.Add(objValItem)
            ElseIf IsLabel(val) Then

                objValItem = GetLabelSettings(val, _selectedItems.Count > 1)
                lst.Add(objValItem)
            ElseIf IsFieldLabel(val) Then

                objValItem = GetFieldLabelSettings(val)
                lst.Add(objValItem)
            ElseIf IsButton(val) And Not IsDBLookupButton(val) Then

                objValItem = GetButtonSettings(val)
                lst.Add(objValItem)
            ElseIf IsGroup(val) Then

                objValItem = GetGroupSettings(val, _selectedItems.Count > 1)
                lst.Add(objValItem)
            End If


        Next

        ' With several objects assigned, the PropertyGrid shows only the properties they share,
        ' and an edit applies to all of them.
        Props.SelectedObjects = lst.ToArray()

        UltraDockManager1.PaneFromControl(Props).Text = GetPropertyGridText()
    End Sub

    ''' <summary>
    ''' Uses the same type tests as DisplayProperties. For example, three selected items give
    ''' PropsMultiple formatted with "3". No selection, or a single item that matches no test (such
    ''' as a DB lookup button), falls through to the generic Props caption.
    ''' </summary>
    Private Function GetPropertyGridText() As String
        If _selectedItems.Count = 1 Then
            If IsField(_selectedItems(0)) Then
                Return My.Resources.ctlFolderPanelDesigner_lng.PropsField
            ElseIf IsViewer(_selectedItems(0)) Then
                Return My.Resources.ctlFolderPanelDesigner_lng.PropsViewer
            ElseIf IsLabel(_selectedItems(0)) Then
                Return My.Resources.ctlFolderPanelDesigner_lng.PropsLabel
            ElseIf IsFieldLabel(_selectedItems(0)) Then
                Return My.Resources.ctlFolderPanelDesigner_lng.PropsFieldLabel
            ElseIf IsButton(_selectedItems(0)) And Not IsDBLookupButton(_selectedItems(0)) Then
                Return My.Resources.ctlFolderPanelDesigner_lng.PropsButton
            ElseIf IsGroup(_selectedItems(0)) Then
                Return My.Resources.ctlFolderPanelDesigner_lng.PropsGroup
            End If
        ElseIf _selectedItems.Count > 1 Then
            Return String.Format(My.Resources.ctlFolderPanelDesigner_lng.PropsMultiple, _selectedItems.Count.ToString())
        End If
        Return My.Resources.ctlFolderPanelDesigner_lng.Props
    End Function

    ''' <summary>
    ''' Wraps the folder's validation panel in a main-settings object and shows it alone, replacing
    ''' any per-item display.
    ''' </summary>
    Private Sub DisplayMainSettings()

        Dim s As New clsMainSettingsFolder()
        s.Init(_cscFolderDef.FolderValidationPanel)
        Props.SelectedObject = s
        UltraDockManager1.PaneFromControl(Props).Text = My.Resources.ctlFolderPanelDesigner_lng.PropsMain

    End Sub

    ''' <summary>
    ''' Each settings builder calls EndInit before hiding the Anchoring command, then fills the
    ''' object from the control. The cast from Control relies on DisplayProperties having already
    ''' checked the item's type.
    ''' </summary>
    Private Function GetTextboxProperties(c As Control) As Object

        Dim newsettings As New clsTextboxSettings
        newsettings.EndInit()
        newsettings.PropertyCommands.ItemByName("Anchoring").Visible = False

        Dim oVField As ValField = c
        newsettings.InitFromValidationField(_cscProject, oVField, Nothing)
        Return newsettings

    End Function

    ''' <summary>
    ''' The viewer settings are filled from both the validation viewer the control returns and the
    ''' control itself.
    ''' </summary>
    Private Function GetMiniviewerSettings(c As Control) As Object

        Dim newsettings As New clsMiniViewerSettings
        newsettings.EndInit()
        newsettings.PropertyCommands.ItemByName("Anchoring").Visible = False
        Dim v As ValViewer = c
        newsettings.InitFromValidationViewer(v.GetValidationViewer(), v)
        Return newsettings

    End Function

    ''' <summary>
    ''' Unlike the label and group builders, this one computes the multi-selection flag itself. The
    ''' result matches, because their callers pass the same expression.
    ''' </summary>
    Private Function GetButtonSettings(c As Control) As Object


        Dim newsettings As New clsButtonSettings
        newsettings.EndInit()
        newsettings.PropertyCommands.ItemByName("Anchoring").Visible = False
        Dim b As ValButton = c
        ' The multi-selection flag here is based on the current selection in _selectedItems.
        newsettings.Init(b, Nothing, _cscFolderDef.FolderValidationPanel, _selectedItems.Count > 1)
        Return newsettings

    End Function

    ''' <summary>
    ''' bMultiSelection comes from the caller and is True whenever more than one item is selected,
    ''' even if the others are not labels.
    ''' </summary>
    Private Function GetLabelSettings(c As Control, bMultiSelection As Boolean) As Object
        Dim newsettings As New clsLabelSettings
        newsettings.EndInit()
        newsettings.PropertyCommands.ItemByName("Anchoring").Visible = False
        Dim l As ValLabel = c
        newsettings.Init(l, Nothing, _cscFolderDef.FolderValidationPanel, bMultiSelection)
        Return newsettings
    End Function

    ''' <summary>
    ''' Passes the folder definition and this control to the settings object along with the field
    ''' label.
    ''' </summary>
    Private Function GetFieldLabelSettings(c As Control) As Object


        Dim newsettings As New clsFieldLabelSettings
        newsettings.EndInit()
        newsettings.PropertyCommands.ItemByName("Anchoring").Visible = False
        Dim l As ValFieldLabel = c
        newsettings.InitFromValidationFieldLabel(_cscFolderDef, l, Me)
        Return newsettings

    End Function

    Private Function GetGroupSettings(c As Control, bMultiSelection As Boolean) As Object
        Dim newsettings As New clsGroupSettings
        newsettings.EndInit()
        newsettings.PropertyCommands.ItemByName("Anchoring").Visible = False
        Dim g As ValGroup = c
        newsettings.Init(g, Nothing, _cscFolderDef.FolderValidationPanel, bMultiSelection)
        Return newsettings
    End Function

    ''' <summary>
    ''' Sets a toolbar state button's check mark with _updating raised, so the ToolClick that may
    ''' follow is ignored. The PanelFields add/delete events use it to follow changes the panel has
    ''' already made, without creating or removing the item a second time.
    ''' </summary>
    Private Sub CheckButton(ByVal buttonName As String, ByVal check As Boolean)

        Dim b As Infragistics.Win.UltraWinToolbars.StateButtonTool = UltraToolbarsManager1.Tools(buttonName)
        _updating = True
        b.Checked = check
        _updating = False

    End Sub
#End Region

#Region "Properties"

    ''' <summary>
    ''' A change to ActiveLanguage only redraws the design and does not raise Modified. For other
    ''' properties, a value equal to the old one is ignored. Otherwise the grid is refreshed so
    ''' dependent values are redisplayed, and Modified is raised.
    ''' </summary>
    Private Sub Props_PropertyValueChanged(ByVal s As Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles Props.PropertyValueChanged

        If e.ChangedItem.PropertyDescriptor.Name = "ActiveLanguage" Then
            PanelFields.RefreshDesign()
            Exit Sub
        End If

        If e.ChangedItem.Value.Equals(e.OldValue) Then
            Exit Sub
        End If

        Props.Refresh()

        RaiseEvent Modified()

    End Sub

#End Region

#Region "Toolbar events"

    ''' <summary>
    ''' Cancelled so the user cannot open the toolbar customization dialog and rearrange the
    ''' designer's tools.
    ''' </summary>
    Private Sub UltraToolbarsManager1_BeforeDisplayCustomizeDialog(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.BeforeDisplayCustomizeDialogEventArgs) Handles UltraToolbarsManager1.BeforeDisplayCustomizeDialog
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Cancelled for the same reason: the toolbar list dropdown is never shown.
    ''' </summary>
    Private Sub UltraToolbarsManager1_BeforeToolbarListDropdown(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.BeforeToolbarListDropdownEventArgs) Handles UltraToolbarsManager1.BeforeToolbarListDropdown
        e.Cancel = True
    End Sub

    Private Sub UltraToolbarsManager1_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick

        ' Ignores clicks caused by code setting Checked while _updating is True.
        If _updating Then Exit Sub

        Select Case e.Tool.Key
            Case "MainProps"
                DisplayMainSettings()
            Case "Add Label"
                PanelFields.CreateLabel()
            Case "Add Button"
                PanelFields.CreateButton()
            Case "AddDBLookupButton"
                PanelFields.CreateDBLookupButton()
            Case "Clear"
                InternalClear()
            Case "Delete"
                PanelFields.DeleteSelectedItems()
            ' An empty panel is reset without asking. Otherwise only Yes continues, and No and
            ' Cancel both leave the layout as it is. Deleting the panel first makes
            ' InitValidationForm(1) see no local panel, so it creates a fresh one with the default
            ' layout.
            Case "DefaultLayout"
                Dim dr As DialogResult
                If PanelFields.Controls.Count = 0 Then
                    dr = Windows.Forms.DialogResult.Yes
                Else
                    dr = MsgBox(My.Resources.ctlFolderPanelDesigner_lng.Sure_you_want_reset_, MsgBoxStyle.YesNoCancel, m_sMsgBoxTitle)
                End If
                If dr = DialogResult.Yes Then
                    PanelFields.RemoveDesignItems(False)
                    _cscFolderDef.DeleteFolderValidationPanel()
                    InitValidationForm(1)
                    RaiseEvent Modified()
                End If
            Case "Add Group"
                PanelFields.CreateGroup(True)
            Case "GroupSelection"
                PanelFields.GroupSelection()
            Case "Ungroup"
                PanelFields.UngroupActiveGroup()
            ' Disables every tool except Tab Mode itself before tab labels are shown. Nothing in
            ' this control enables them again.
            Case "Tab Mode"

                Dim tb As Infragistics.Win.UltraWinToolbars.ButtonTool = e.Tool
                For i As Integer = 0 To UltraToolbarsManager1.Tools.Count - 1
                    If UltraToolbarsManager1.Tools(i).Key <> tb.Key Then
                        UltraToolbarsManager1.Tools(i).SharedProps.Enabled = False
                    End If
                Next

                PanelFields.ShowTabLabels()
            ' label and field start with the panel's current default fonts, and whatever they hold
            ' after Start is written back. The fields and labels flags start False, and existing
            ' fields or labels are reset to the default font only if Start leaves the matching
            ' flag True.
            Case "FontSettings"
                _frmFontSettings = New frmFontSettings
                Dim label As String
                Dim field As String
                Dim fields As Boolean
                Dim labels As Boolean
                label = _cscFolderDef.FolderValidationPanel.DefaultLabelFontDesc
                field = _cscFolderDef.FolderValidationPanel.DefaultFieldFontDesc
                _frmFontSettings.Start(Me, label, field, fields, labels)
                _cscFolderDef.FolderValidationPanel.DefaultLabelFontDesc = label
                _cscFolderDef.FolderValidationPanel.DefaultFieldFontDesc = field
                If fields Then
                    PanelFields.SetAllFieldsToDefaultFont()
                End If
                If labels Then
                    PanelFields.SetAllLabelsToDefaultFont()
                End If
            Case Else

                ' When ToolClick fires, Checked already holds the new state: checked means add and
                ' unchecked means remove. If CreateField fails, the check mark is cleared under
                ' _updating so the button does not claim a field the panel lacks. Groups are
                ' deselected before a removal.
                If e.Tool.Key.StartsWith("FieldTool_") Then
                    Dim fieldName As String = Replace(e.Tool.Key, "FieldTool_", "")
                    Dim b As Infragistics.Win.UltraWinToolbars.StateButtonTool = e.Tool
                    If b.Checked Then
                        Dim ok As Boolean = PanelFields.CreateField(fieldName, CscExtractionFieldType.CscExtractionFieldTypeAll)
                        If Not ok Then
                            _updating = True
                            b.Checked = False
                            _updating = False
                        End If
                    Else
                        PanelFields.DeselectAllGroups()
                        PanelFields.RemoveField(fieldName)
                    End If

                ElseIf e.Tool.Key.StartsWith("FieldLabelTool_") Then

                    ' Same pattern as the field buttons, except that a failed label creation does
                    ' not clear the check mark.
                    Dim fieldName As String = Replace(e.Tool.Key, "FieldLabelTool_", "")
                    Dim b As Infragistics.Win.UltraWinToolbars.StateButtonTool = e.Tool
                    If b.Checked Then
                        PanelFields.CreateFieldLabel(fieldName)
                    Else
                        PanelFields.DeselectAllGroups()
                        PanelFields.RemoveFieldLabel(fieldName)
                    End If
                ElseIf e.Tool.Key.StartsWith("FieldGroup_") Then
                    ' Used as a one-shot command. If the field or its label is already on the
                    ' panel, the user must confirm with OK; both are then removed and replaced by
                    ' a field group, while Cancel adds nothing. The final uncheck is not wrapped
                    ' in _updating, but any ToolClick it triggers finds Checked False and does
                    ' nothing.
                    Dim fieldName As String = Replace(e.Tool.Key, "FieldGroup_", "")
                    Dim b As Infragistics.Win.UltraWinToolbars.StateButtonTool = e.Tool
                    If b.Checked Then
                        If FieldExists(fieldName) Or FieldLabelExists(fieldName) Then
                            If MsgBox(My.Resources.ctlFolderPanelDesigner_lng.MSG_SureYouWantToAddFieldGroup, MsgBoxStyle.OkCancel, m_sMsgBoxTitle) = MsgBoxResult.Ok Then
                                PanelFields.RemoveField(fieldName)
                                PanelFields.RemoveFieldLabel(fieldName)
                                PanelFields.CreateFieldGroup(fieldName, False, False, True)
                            End If
                        Else
                            PanelFields.CreateFieldGroup(fieldName, False, False, True)
                        End If
                    End If
                    b.Checked = False
                ElseIf e.Tool.Key.StartsWith("FromGroup") Then

                    ' Keys look like "FromGroup2MoveToTabTool_" or "FromGroup2MoveToGroupTool_5".
                    ' Replacing the marker with ";" gives "2;" or "2;5". The number before ";" is
                    ' the source group and the number after it is the target group.
                    Dim fromGroup As String = Replace(e.Tool.Key, "FromGroup", "")
                    If fromGroup.Contains("MoveToTabTool_") Then

                        fromGroup = Replace(fromGroup, "MoveToTabTool_", ";")
                        ' The string part is converted to Integer implicitly, so it must hold only
                        ' the group number.
                        Dim iFromGroup As Integer = fromGroup.Split(";"c)(0)
                        Dim dpFromGroup As DesignerPanel = PanelFields.GetGroupDesignerPanel(iFromGroup)

                        ' Items are copied to the target before they are deleted from the source
                        ' group, so they exist in the target before leaving the source.
                        dpFromGroup.MoveSelectedItemsTo(PanelFields, True)

                        dpFromGroup.DeleteSelectedItems()

                        ' Scrolls to the first control of the top-level panel, which assumes
                        ' PanelFields holds at least one control after the move.
                        PanelFields.ScrollControlIntoView(PanelFields.Controls(0))
                    ElseIf fromGroup.Contains("MoveToGroupTool_") Then
                        fromGroup = Replace(fromGroup, "MoveToGroupTool_", ";")
                        Dim iFromGroup As Integer = fromGroup.Split(";"c)(0), iToGroup As Integer = fromGroup.Split(";"c)(1)
                        Dim dpFromGroup As DesignerPanel = PanelFields.GetGroupDesignerPanel(iFromGroup), dpToGroup As DesignerPanel = PanelFields.GetGroupDesignerPanel(iToGroup)

                        dpFromGroup.MoveSelectedItemsTo(dpToGroup, True)
                        ' The target group is resized after it receives the items, so they fit
                        ' inside it.
                        CType(dpToGroup.Parent, ValGroup).AdjustSize()
                        dpFromGroup.DeleteSelectedItems()
                        PanelFields.ScrollControlIntoView(dpToGroup)
                    End If
                ElseIf e.Tool.Key.StartsWith("MoveToGroupTool_") Then
                    ' For example, "MoveToGroupTool_5" moves the top-level selection into group 5.
                    ' Keys that start with "FromGroup" were already handled by the branch above.
                    Dim sTo As String = Replace(e.Tool.Key, "MoveToGroupTool_", "")
                    Dim iTo As Integer = sTo
                    Dim dpToGroup As DesignerPanel = PanelFields.GetGroupDesignerPanel(iTo)
                    PanelFields.MoveSelectedItemsTo(dpToGroup, True)
                    CType(dpToGroup.Parent, ValGroup).AdjustSize()
                    PanelFields.ScrollControlIntoView(dpToGroup)
                End If
        End Select

    End Sub

    Private Sub UltraToolbarsManager1_BeforeShortcutKeyProcessed(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.BeforeShortcutKeyProcessedEventArgs) Handles UltraToolbarsManager1.BeforeShortcutKeyProcessed
        ' Keeps the Delete shortcut from deleting designer items while focus is elsewhere, such as
        ' in the property grid.
        If e.Tool.Key = "Delete" AndAlso _fieldPanelSelected = False Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Runs only if the user answers Yes. The panel items and the stored panel are deleted, and the
    ''' field and field label check marks are cleared under _updating so no ToolClick acts on them.
    ''' Field group buttons are left alone, because ToolClick always unchecks them.
    ''' InitValidationForm(0) then creates an empty panel without a default layout.
    ''' </summary>
    Private Sub InternalClear()
        Dim dr As DialogResult
        dr = MsgBox(My.Resources.ctlFolderPanelDesigner_lng.Sure_you_want_to_clear_, MsgBoxStyle.YesNoCancel, m_sMsgBoxTitle)
        If dr = DialogResult.Yes Then
            PanelFields.RemoveDesignItems(False)
            _cscFolderDef.DeleteFolderValidationPanel()

            'set toolbar to default
            _updating = True
            Dim pmFields As Infragistics.Win.UltraWinToolbars.PopupMenuTool = UltraToolbarsManager1.Tools("Add Field")
            For Each tb As Infragistics.Win.UltraWinToolbars.ToolBase In pmFields.Tools
                ' Tests the runtime type name, so only StateButtonTool items on the popup are
                ' unchecked.
                If tb.GetType().Name = "StateButtonTool" Then
                    DirectCast(tb, Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = False
                End If
            Next

            Dim pmFieldLabels As Infragistics.Win.UltraWinToolbars.PopupMenuTool = UltraToolbarsManager1.Tools("AddFieldLabel")
            For Each tb As Infragistics.Win.UltraWinToolbars.ToolBase In pmFieldLabels.Tools
                If tb.GetType().Name = "StateButtonTool" Then
                    DirectCast(tb, Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = False
                End If
            Next

            _updating = False

            InitValidationForm(0)

            RaiseEvent Modified()
        End If

    End Sub

#End Region

#Region "System messages"

    ''' <summary>
    ''' The menu is localized on Load, separately from SetFolder.
    ''' </summary>
    Private Sub ctlFolderPanelDesigner_Load(sender As Object, e As EventArgs) Handles Me.Load
        RefreshLabelColors()
        UltraDockManager1.SplitterBarAppearance.BackColor = SPLITTER_BACK_COLOR

        LocalizeMenu()
    End Sub

    ''' <summary>
    ''' Applies the splitter color again when system colors change, so it follows the new colors.
    ''' </summary>
    Private Sub ctlFolderPanelDesigner_SystemColorsChanged(sender As Object, e As EventArgs) Handles Me.SystemColorsChanged
        UltraDockManager1.SplitterBarAppearance.BackColor = SPLITTER_BACK_COLOR
    End Sub

#End Region

#Region "Panel Fields Events"

    ''' <summary>
    ''' Forwards the panel's language change to this control's listeners.
    ''' </summary>
    Private Sub PanelFields_ActiveLanguageChanged(sNewActiveLanguageID As String) Handles PanelFields.ActiveLanguageChanged
        RaiseEvent ActiveLanguageChanged(sNewActiveLanguageID)
    End Sub

    ''' <summary>
    ''' buttonName is used directly as a toolbar key, so it must match a key built in InitToolbar.
    ''' These handlers only move the check marks; PanelFields has already made the change.
    ''' </summary>
    Private Sub PanelFields_FieldDeleted(buttonName As String) Handles PanelFields.FieldDeleted
        CheckButton(buttonName, False)
    End Sub

    Private Sub PanelFields_FieldAdded(buttonName As String) Handles PanelFields.FieldAdded
        CheckButton(buttonName, True)
    End Sub

    Private Sub PanelFields_FieldLabelDeleted(buttonName As String) Handles PanelFields.FieldLabelDeleted
        CheckButton(buttonName, False)
    End Sub

    Private Sub PanelFields_FieldLabelAdded(buttonName As String) Handles PanelFields.FieldLabelAdded
        CheckButton(buttonName, True)
    End Sub

    Private Sub PanelFields_ViewerDeleted(buttonName As String) Handles PanelFields.ViewerDeleted
        CheckButton(buttonName, False)
    End Sub

    Private Sub PanelFields_ViewerAdded(buttonName As String) Handles PanelFields.ViewerAdded
        CheckButton(buttonName, True)
    End Sub

    ''' <summary>
    ''' Focus and Enter/Leave both update the flag, so it follows focus whichever pair of events
    ''' fires.
    ''' </summary>
    Private Sub PanelFields_GotFocus(sender As Object, e As EventArgs) Handles PanelFields.GotFocus
        _fieldPanelSelected = True
    End Sub

    Private Sub PanelFields_LostFocus(sender As Object, e As EventArgs) Handles PanelFields.LostFocus
        _fieldPanelSelected = False
    End Sub

    Private Sub PanelFields_Leave(sender As Object, e As EventArgs) Handles PanelFields.Leave
        _fieldPanelSelected = False
    End Sub

    Private Sub PanelFields_Enter(sender As Object, e As EventArgs) Handles PanelFields.Enter
        _fieldPanelSelected = True
    End Sub

    Private Sub PanelFields_Modified() Handles PanelFields.Modified
        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' The check inside the loop does not use i, so the result is
    ''' ValidationFields.Exists(fieldName) when the folder has at least one field, and False when it
    ''' has none.
    ''' </summary>
    Private Function FieldExists(fieldName As String) As Boolean
        For i As Integer = 0 To _cscFolderDef.FolderFields.Count - 1
            If _cscFolderDef.FolderValidationPanel.ValidationFields.Exists(fieldName) Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Same pattern as FieldExists, applied to the panel's field labels.
    ''' </summary>
    Private Function FieldLabelExists(fieldName As String) As Boolean
        For i As Integer = 0 To _cscFolderDef.FolderFields.Count - 1
            If _cscFolderDef.FolderValidationPanel.ValidationFieldLabels.Exists(fieldName) Then
                Return True
            End If
        Next
        Return False
    End Function

#End Region

#Region "Constructor"
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Keeps _selectedItems in step with one item's selected state, matching items by GUID so an
    ''' item is never listed twice. Exit For right after Remove ends the loop before the changed
    ''' list is enumerated again. The property grid is rebuilt after every single change, so
    ''' selecting several items rebuilds it once per item.
    ''' </summary>
    Private Sub PanelFields_ValItemSelectedPropertyChanged(ByVal oValItem As ValItem) Handles PanelFields.ValItemSelectedPropertyChanged

        If oValItem Is Nothing Then Exit Sub

        If oValItem.GetSelected() Then
            'Lets try to add oValItem to _selectedItems.
            Dim bAlreadyInList As Boolean = False
            For Each val As ValItem In _selectedItems
                If val.GUID = oValItem.GUID Then
                    bAlreadyInList = True
                    Exit For
                End If
            Next
            If Not bAlreadyInList Then
                'Lets add it to list of selected items.
                _selectedItems.Add(oValItem)
            End If
        Else
            'Maybe we could find oValItem in list of selected items and if so, remove it.
            For Each val As ValItem In _selectedItems
                If val.GUID = oValItem.GUID Then
                    'Got it, remove it.
                    _selectedItems.Remove(val)
                    Exit For
                End If
            Next
        End If

        DisplayProperties()

    End Sub

    ''' <summary>
    ''' Raised for every edit made here or reported by PanelFields, and also by SetModified.
    ''' </summary>
    Public Event Modified()
    ''' <summary>
    ''' Raised only when PanelFields reports a language change.
    ''' </summary>
    Public Event ActiveLanguageChanged(ByVal sNewActiveLanguageID As String)
#End Region
End Class
