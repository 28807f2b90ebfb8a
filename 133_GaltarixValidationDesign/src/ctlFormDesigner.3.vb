' Sets up the form designer's toolbar menus, validation-form tabs, document viewer and docking
' panes from the current class (_cscClass), project and validation instance (_instanceId).
' InitToolbar builds per-field tools and then rebuilds the copy-from-instance and copy-from-class
' menus. InitValidationForm and the two copy methods change the class's validation form and then
' call DisplayTabs, which creates one tab page with a DesignerPanel per validation tab. Toolbar
' tools are always registered with UltraToolbarsManager1 before being placed in a popup, so every
' key lives in the manager's root collection. DisplayXDoc shows one page of the loaded document,
' and InitPanes applies the form's stored pane captions, docking and visibility.
Option Explicit On
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc

Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinTabs
Imports Infragistics.Win
Imports System.Windows.Forms
Imports System.Drawing
Imports Infragistics.Win.UltraWinToolbars


Partial Public Class ctlFormDesigner
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Adds one StateButtonTool per class field to the "Add Field" popup, and for every field
    ''' except radio-button groups also adds label, viewer and group tools to their popups. Keys are
    ''' the field name with a fixed prefix per kind, and each tool borrows its popup's small image
    ''' so all entries in a menu look alike.
    ''' </summary>
    Private Sub InitToolbar()
        ' add the fields to the Add Field Group
        Dim popTools As PopupMenuTool = DirectCast(UltraToolbarsManager1.Tools("Add Field"), PopupMenuTool)
        Dim popToolLabels As PopupMenuTool = DirectCast(UltraToolbarsManager1.Tools("AddFieldLabel"), PopupMenuTool)
        Dim popToolViewer As PopupMenuTool = DirectCast(UltraToolbarsManager1.Tools("Add Viewer"), PopupMenuTool)
        Dim popToolGroup As PopupMenuTool = DirectCast(UltraToolbarsManager1.Tools("AddFieldGroup"), PopupMenuTool)
        For n As Integer = 0 To _cscClass.Fields.Count - 1
            Dim ps As CscFieldDef = _cscClass.Fields.Item(n)
            Dim tool = New StateButtonTool("FieldTool_" & ps.Name)
            tool.SharedProps.Caption = _cscClass.Fields.Item(n).Name
            tool.SharedProps.AppearancesSmall.Appearance.Image = popTools.SharedProps.AppearancesSmall.Appearance.Image

            UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {tool})

            popTools.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {tool})

            ' Radio-button group fields get only the "Add Field" entry, never a label, viewer or
            ' group entry.
            If _cscClass.Fields.Item(n).FieldType <> CscExtractionFieldType.cscFieldButtonRadioGroup Then
                Dim toolLabel = New StateButtonTool("FieldLabelTool_" & ps.Name)
                toolLabel.SharedProps.Caption = _cscClass.Fields.Item(n).Name
                toolLabel.SharedProps.AppearancesSmall.Appearance.Image = popToolLabels.SharedProps.AppearancesSmall.Appearance.Image

                UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {toolLabel})

                popToolLabels.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {toolLabel})

                Dim toolViewer = New StateButtonTool("ViewerTool_" & _cscClass.Fields.Item(n).Name)
                toolViewer.SharedProps.Caption = _cscClass.Fields.Item(n).Name
                toolViewer.SharedProps.AppearancesSmall.Appearance.Image = popToolViewer.SharedProps.AppearancesSmall.Appearance.Image

                UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {toolViewer})

                popToolViewer.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {toolViewer})

                Dim toolG = New StateButtonTool("FieldGroup_" & ps.Name)
                toolG.SharedProps.Caption = _cscClass.Fields.Item(n).Name
                toolG.SharedProps.AppearancesSmall.Appearance.Image = popToolGroup.SharedProps.AppearancesSmall.Appearance.Image

                UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {toolG})

                popToolGroup.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {toolG})
            End If
        Next

        'add popFromInstance sub tools
        InitInstanceMenu()

        InitClassMenu()
    End Sub

    ''' <summary>
    ''' Rebuilds the copy-from-instance popup, listing every validation instance except the one
    ''' being edited. Captions count instances from 1 while keys count from 0: with 3 instances and
    ''' _instanceId 1, entries are caption 1 / key CopyFromInstance0 and caption 3 / key
    ''' CopyFromInstance2.
    ''' </summary>
    Private Sub InitInstanceMenu()
        Dim popFromInst As PopupMenuTool = DirectCast(UltraToolbarsManager1.Tools("popFromInstance"), PopupMenuTool)
        ' Clearing first lets this method run again without duplicating entries in the popup.
        popFromInst.Tools.Clear()

        ' With a single instance there is nothing to copy from, so the popup is hidden rather than
        ' left empty.
        If _cscProject.ValidationInstances <= 1 Then
            popFromInst.SharedProps.Visible = False
        Else
            For n As Integer = 1 To _cscProject.ValidationInstances
                If n - 1 <> _instanceId Then
                    Dim bInitialized As Boolean = _cscClass.LocalValidationForm(n - 1).Initialized
                    Dim sToolTitle As String = String.Format(My.Resources.ctlFormDesigner_lng.TOOL_CopyFromInstance, n)
                    Dim sKey As String = ("CopyFromInstance" & (n - 1))

                    Dim tool As ButtonTool = New ButtonTool(sKey)
                    ' The manager may already hold this key from an earlier call, so the tool is
                    ' registered only once; the popup entry is then addressed by key.
                    If Not UltraToolbarsManager1.Tools.Exists(sKey) Then
                        UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {tool})
                    End If
                    popFromInst.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {tool})
                    popFromInst.Tools(tool.Key).InstanceProps.AppearancesSmall.Appearance.Image = My.Resources.ValDesign1.ToBitmap()
                    ' An instance whose form is not initialized stays listed but disabled, with an
                    ' extra "not defined" note in its caption.
                    If Not bInitialized Then
                        tool.SharedProps.Enabled = False
                        sToolTitle &= " " & My.Resources.ctlFormDesigner_lng.TOOL_InstanceNotDefined
                    End If
                    popFromInst.Tools(tool.Key).SharedProps.Caption = sToolTitle
                    popFromInst.Tools(tool.Key).SharedProps.Enabled = bInitialized
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the copy-from-class popup from the class's ancestors; a class with no parent leaves
    ''' the popup empty and disabled.
    ''' </summary>
    Private Sub InitClassMenu()
        Dim popTool As PopupMenuTool = DirectCast(UltraToolbarsManager1.Tools("popFromClass"), PopupMenuTool)
        popTool.Tools.Clear()

        If _cscClass.ParentClass Is Nothing Then
            popTool.SharedProps.Enabled = False
        Else
            popTool.SharedProps.Enabled = True
            AddClassToMenuRecursive(popTool, _cscClass.ParentClass)
        End If
    End Sub

    ''' <summary>
    ''' Walks up the parent chain, adding one entry per ancestor until ParentClass is Nothing. Each
    ''' entry is inserted at position 0, so the farthest ancestor ends up first: for class C with
    ''' parent B and grandparent A, B is inserted, then A before it, giving A, B.
    ''' </summary>
    Private Sub AddClassToMenuRecursive(ByVal pop As PopupMenuTool, ByVal oClass As CscClass)
        If oClass Is Nothing Then Return

        Dim oc As CscClass = oClass
        Dim sName As String = oClass.Name, sToolKey As String = "CopyFromClass_" & oClass.Name
        Dim bInitialized As Boolean
        Dim tool As ButtonTool = New ButtonTool(sToolKey)
        ' Whether an ancestor can be copied from depends on its form for the same instance as the
        ' one being edited.
        bInitialized = oc.LocalValidationForm(_instanceId).Initialized
        tool.SharedProps.Enabled = bInitialized
        If Not bInitialized Then
            ' With one instance the caption says only that the class is not defined; with several
            ' it also names the 1-based instance number.
            If _cscProject.ValidationInstances = 1 Then
                sName &= " " & My.Resources.ctlFormDesigner_lng.TOOL_ClassNotDefined
            Else
                sName &= " " & String.Format(My.Resources.ctlFormDesigner_lng.TOOL_ClassInstanceNotDefined, _instanceId + 1)
            End If
        End If
        If Not UltraToolbarsManager1.Tools.Exists(sToolKey) Then
            UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {tool})
        End If

        pop.Tools.InsertTool(0, tool.Key)
        pop.Tools(tool.Key).SharedProps.Caption = sName
        pop.Tools(tool.Key).SharedProps.Enabled = bInitialized
        pop.Tools(tool.Key).InstanceProps.AppearancesSmall.Appearance.Image = My.Resources.ClassNode_Normal_16_256.ToBitmap()

        AddClassToMenuRecursive(pop, oClass.ParentClass)
    End Sub

    ''' <summary>
    ''' Shows page nPageIndex of the loaded document and reports the page index and total page count
    ''' through PageNavigation before the viewer changes. Does nothing when no document is loaded.
    ''' </summary>
    Private Sub DisplayXDoc(ByVal nPageIndex As Integer)
        If _cscXDoc Is Nothing Then Return

        Dim nSourceIdx As Integer
        Dim oImage As CscImage
        _pageIndex = nPageIndex

        RaiseEvent PageNavigation(nPageIndex, _cscXDoc.CDoc.Pages.Count)
        nSourceIdx = _cscXDoc.CDoc.Pages.ItemByIndex(nPageIndex).IndexOfSourceFile
        ' The page's source file decides the view: a PDF source loads its whole PDF document into
        ' the viewer and moves to the page, and any other type shows the page's own image.
        If _cscXDoc.CDoc.SourceFiles.ItemByIndex(nSourceIdx).FileType.ToLower = SOURCE_TYPE_PDF Then
            DocViewer.Document = _cscXDoc.CDoc.SourceFiles.ItemByIndex(nSourceIdx).PDFDocument
            DocViewer.DisplayPage = nPageIndex
        Else
            oImage = _cscXDoc.CDoc.Pages.ItemByIndex(nPageIndex).GetImage
            DocViewer.Document = oImage
        End If

    End Sub

    ''' <summary>
    ''' A positive defaultLayout first creates a new validation form for this instance; zero keeps
    ''' the existing one. A form that is not yet initialized then gets layout 2 when defaultLayout
    ''' is 2 and the standard default layout for every other value. For example, defaultLayout 0 on
    ''' an uninitialized form gives the standard layout.
    ''' </summary>
    Private Sub InitValidationForm(ByVal defaultLayout As Integer)
        If defaultLayout > 0 Then
            _cscClass.CreateValidationForm(_instanceId)
        End If
        If _cscClass.LocalValidationForm(_instanceId).Initialized = False Then
            If defaultLayout = 2 Then
                _cscClass.LocalValidationForm(_instanceId).CreateDefaultLayout2()
            Else
                _cscClass.LocalValidationForm(_instanceId).CreateDefaultLayout()
            End If
        End If
        DisplayTabs()
    End Sub

    ''' <summary>
    ''' Updates existing tab captions and redraws each designer panel without rebuilding the tabs.
    ''' Tab i of UltraTabControl1 is matched to validation tab i by position, and the first control
    ''' on each page is expected to be the DesignerPanel that AddTabToTabControl put there.
    ''' </summary>
    Private Sub RefreshValidationForm()
        Dim ValTab As UltraTab
        For i As Integer = 0 To _cscClass.ValidationForm(_instanceId).ValidationTabs.Count - 1
            ValTab = UltraTabControl1.Tabs(i)
            ValTab.Text = _cscClass.ValidationForm(_instanceId).ValidationTabs.ItemByIndex(i).Text
            Dim designerPanel As DesignerPanel = CType(ValTab.TabPage.Controls(0), DesignerPanel)
            designerPanel.RefreshDesign()
        Next
    End Sub

    Private Sub InitValidationFormFromClass(ByVal className As String)
        ' copies the LocalValidationTabs of a class into this one
        _cscClass.LocalValidationForm(_instanceId).CopyLayoutFromClass(className)
        DisplayTabs()
    End Sub

    Private Sub InitValidationFormFromInstance(ByVal instanceId As Integer)
        ' copies the LocalValidationTabs of an instance into this one
        _cscClass.LocalValidationForm(_instanceId).CopyLayoutFromInstance(instanceId)
        DisplayTabs()
    End Sub

    ''' <summary>
    ''' Appends a tab for each validation tab at the control's current end, which keeps the form's
    ''' order. After that it selects the first tab, applies the orientation and resets the form's
    ''' ActiveTabIndex to 0 to match.
    ''' </summary>
    Private Sub DisplayTabs()
        'adds tabs & tab-pages to UltraTabControl1
        For Index As Integer = 0 To _cscClass.ValidationForm(_instanceId).ValidationTabs.Count - 1
            AddTabToTabControl(_cscClass.ValidationForm(_instanceId).ValidationTabs.ItemByIndex(Index), UltraTabControl1.Tabs.Count)
        Next

        DisplayTabSettings()

        UltraTabControl1.SelectedTab = UltraTabControl1.Tabs(0)

        ' set the tabs on the validation form
        If _cscClass.ValidationForm(_instanceId).TabsHorizontal Then
            ' Horizontal tabs sit along the top; otherwise they run down the left side with
            ' vertical text.
            UltraTabControl1.TabOrientation = UltraWinTabs.TabOrientation.TopLeft
            UltraTabControl1.TextOrientation = UltraWinTabs.TextOrientation.Horizontal
        Else
            UltraTabControl1.TabOrientation = UltraWinTabs.TabOrientation.LeftTop
            UltraTabControl1.TextOrientation = UltraWinTabs.TextOrientation.VerticalRightFacing
        End If

        _cscClass.ValidationForm(_instanceId).ActiveTabIndex = 0
    End Sub

    ''' <summary>
    ''' Inserts a tab at index and fills its page with a new DesignerPanel bound to this class and
    ''' validation form, on a tiled grid-dot background.
    ''' </summary>
    Private Sub AddTabToTabControl(ByVal cscValidationTab As CscValidationTab, ByVal index As Integer)
        Dim tab As UltraTab

        tab = UltraTabControl1.Tabs.Insert(index)
        tab.Text = cscValidationTab.Text
        UltraTabControl1.SelectedTab = UltraTabControl1.Tabs(index)

        Dim designerPanel As DesignerPanel = New DesignerPanel(_gridSize)
        designerPanel.SetValidationForm(_cscClass.ValidationForm(_instanceId))
        designerPanel.SetClass(_cscClass)
        designerPanel.BackgroundImage = My.Resources.Griddot
        designerPanel.BackgroundImageLayout = ImageLayout.Tile
        designerPanel.AutoScroll = True
        ' A tab that has no saved size takes the size of the tab page and stores it back on the
        ' validation tab. Later loads then reuse that saved size.
        If cscValidationTab.TabSizeInitialized Then
            designerPanel.Size = New System.Drawing.Size(cscValidationTab.Width, cscValidationTab.Height)
        Else
            designerPanel.Size = New System.Drawing.Size(UltraTabControl1.Tabs(index).TabPage.Width, UltraTabControl1.Tabs(index).TabPage.Height)
            cscValidationTab.Width = UltraTabControl1.Tabs(index).TabPage.Width
            cscValidationTab.Height = UltraTabControl1.Tabs(index).TabPage.Height
            cscValidationTab.TabSizeInitialized = True
        End If

        ' Handlers are attached before Init, so any of these events that Init raises are already
        ' handled by this control.
        AddHandler designerPanel.AllowZone, AddressOf PanelFields_AllowZone
        AddHandler designerPanel.FieldAdded, AddressOf PanelFields_FieldAdded
        AddHandler designerPanel.FieldLabelAdded, AddressOf PanelFields_FieldLabelAdded
        AddHandler designerPanel.FieldDeleted, AddressOf PanelFields_FieldDeleted
        AddHandler designerPanel.FieldLabelDeleted, AddressOf PanelFields_FieldLabelDeleted
        AddHandler designerPanel.Modified, AddressOf PanelFields_Modified
        AddHandler designerPanel.ViewerAdded, AddressOf PanelFields_ViewerAdded
        AddHandler designerPanel.ViewerDeleted, AddressOf PanelFields_ViewerDeleted
        AddHandler designerPanel.MoveStuffFromGroupTo, AddressOf PanelFields_MoveStuffFromGroupTo
        AddHandler designerPanel.ValItemSelectedPropertyChanged, AddressOf PanelFields_ValItemSelectedPropertyChanged
        AddHandler designerPanel.ActiveLanguageChanged, AddressOf PanelFields_ActiveLanguageChanged
        ' The parent size is taken before Dock is set to Fill, which can change the panel's Size
        ' afterwards.
        designerPanel.SetParentSize(designerPanel.Size)
        designerPanel.Init(cscValidationTab, UltraToolbarsManager1, My.Resources.ctlFormDesigner_lng.ResourceManager)
        designerPanel.Dock = DockStyle.Fill
        UltraTabControl1.Tabs(index).TabPage.Controls.Add(designerPanel)
        ' if the table width is off exactly 17 (the width of the vertictical scroll bar and the is contained in the table ... add 17 to the table
        CheckTableWidth(designerPanel)
    End Sub

    ''' <summary>
    ''' Checks each table on the panel. When the gap between the table's right edge and the panel
    ''' edge differs from the table's RightGap by exactly 17 in either direction, the grid is
    ''' widened by 17. Example: RightGap 20, panel width 500 and grid width 463 give a gap of 37,
    ''' and |20 - 37| = 17, so the grid becomes 480 wide.
    ''' </summary>
    Private Sub CheckTableWidth(ByVal designerPanel As DesignerPanel)
        Dim c As Control
        For Each c In designerPanel.Controls
            If IsTable(c) Then
                Dim table As CscValidationTable = DirectCast(c, ValGrid).GetValidationTable()
                If System.Math.Abs(table.RightGap - (designerPanel.Width - c.Width)) = 17 Then
                    CType(c, ValGrid).Width = CType(c, ValGrid).Width + 17
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Applies the stored captions, docking sides and visibility of the viewer and selection panes,
    ''' then syncs the two toolbar toggle buttons to that visibility.
    ''' </summary>
    Private Sub InitPanes()
        UltraDockManager1.PaneFromControl(PanelViewer).Text = _cscClass.ValidationForm(_instanceId).ViewerPaneCaption
        UltraDockManager1.PaneFromControl(PanelSelection).Text = _cscClass.ValidationForm(_instanceId).SelectionPaneCaption
        ' Code 1 docks the selection pane left and 0 docks it at the bottom; any other value
        ' leaves its docking as it was.
        Select Case _cscClass.ValidationForm(_instanceId).SelectionPaneDocking
            Case 1 ' DockLeft
                UltraDockManager1.PaneFromControl(PanelSelection).Dock(Infragistics.Win.UltraWinDock.DockedSide.Left)
            Case 0
                UltraDockManager1.PaneFromControl(PanelSelection).Dock(Infragistics.Win.UltraWinDock.DockedSide.Bottom)
        End Select

        ' Code 1 docks the viewer pane at the top and 0 docks it on the right; any other value
        ' leaves its docking unchanged.
        Select Case (_cscClass.ValidationForm(_instanceId).ViewerPaneDocking)
            Case 1
                UltraDockManager1.PaneFromControl(PanelViewer).Dock(Infragistics.Win.UltraWinDock.DockedSide.Top)
            Case 0
                UltraDockManager1.PaneFromControl(PanelViewer).Dock(Infragistics.Win.UltraWinDock.DockedSide.Right)
        End Select

        UltraDockManager1.PaneFromControl(PanelViewer).Closed = Not _cscClass.ValidationForm(_instanceId).ViewerPaneVisible
        UltraDockManager1.PaneFromControl(PanelSelection).Closed = Not _cscClass.ValidationForm(_instanceId).SelectionPaneVisible
        Dim toolCmd As StateButtonTool = DirectCast(UltraToolbarsManager1.Tools("SelViewerVisible"), StateButtonTool)
        toolCmd.Checked = _cscClass.ValidationForm(_instanceId).SelectionPaneVisible

        toolCmd = DirectCast(UltraToolbarsManager1.Tools("DocViewerVisible"), StateButtonTool)
        toolCmd.Checked = _cscClass.ValidationForm(_instanceId).ViewerPaneVisible
    End Sub

End Class
