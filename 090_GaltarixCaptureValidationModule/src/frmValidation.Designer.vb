Imports Infragistics.Win.UltraWinDock
Imports Infragistics.Win.UltraWinStatusBar
Imports Infragistics.Win.UltraWinToolbars

''' <summary>
''' The validation window's layout: the menus and toolbars (utmVal) with the tools that Localize names, the batch tree
''' (BatchView1: folders, documents and their pages) in the docked pane "Batch" (dockVal), 132's validation of the
''' document shown, and the status bar with the message and keyboard panels (stbValidation).
''' </summary>
Partial Public Class frmValidation

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents utmVal As UltraToolbarsManager
    Friend WithEvents dockVal As UltraDockManager
    Friend WithEvents stbValidation As UltraStatusBar
    Friend WithEvents CtlValidation1 As Galtarix.Validation.ctlValidation
    Friend WithEvents BatchView1 As Galtarix.Validation.BatchView
    Friend WithEvents WindowDockingArea1 As WindowDockingArea
    Friend WithEvents DockableWindow1 As DockableWindow
    Friend WithEvents _frmValidation_Toolbars_Dock_Area_Top As UltraToolbarsDockArea

    ''' <summary>The menus of the menu bar and of their sub-menus, each with its tools, as "Menu:Tool|Tool|...".</summary>
    Private Shared ReadOnly Menus As String() = {
        "Batch:OpenBatch|CloseBatch|SuspendBatch|EditBatch|AutoFoldering|Exit",
        "Edit:Undo|Redo|Cut|Copy|Paste|Delete|CreateFolder|CreateDocument|AddPage|AddPageBefore|AddDocument|AddDocumentBefore|Split|Merge|Reject|Unreject|ACFields",
        "View:ZoomIn|ZoomOut|BestFit|FitToWidth|ZoomTo|AutomaticZoom|InsertAnnotation|ShowAnnotations|Display Color Image|BatchContent|Re-classification|Viewer|InPlaceEditor|Reset Floating Windows",
        "Folder:FirstFolder|PreviousFolder|NextFolder|LastFolder",
        "Document:OnlineLearningGeneric|OnlineLearningSpecific|FirstDocument|PreviousDocument|NextDocument|LastDocument|GoToDocument|Confirm",
        "Page:RotateLeft|RotateRight|PageProperties|FirstPage|PreviousPage|NextPage|LastPage",
        "Field:Insert last value|PreviousField|NextField|NextInvalidField|ClearCurrentField|ClearAllFields",
        "Options:Show Script|SelectLanguage|Settings",
        "Help:Contents|About",
        "ZoomTo:FirstPageTopLeft|FirstPageTopRight|FirstPageBottomLeft|FirstPageBottomRight|CurrentPageTopLeft|CurrentPageTopRight|CurrentPageBottomLeft|CurrentPageBottomRight|LastPageTopLeft|LastPageTopRight|LastPageBottomLeft|LastPageBottomRight",
        "Viewer:FloatViewer|DockViewer|DockTypeViewer",
        "InPlaceEditor:FloatInPlaceEditor|DockInplaceEditor|DockTypeInplaceEditor",
        "DockTypeViewer:DockTypeViewerLeft|DockTypeViewerRight|DockTypeViewerTop|DockTypeViewerBottom",
        "DockTypeInplaceEditor:DockTypeInplaceEditorBottom|DockTypeInplaceEditorTop"}

    ''' <summary>The menu bar and the toolbars, each with its tools, as "Toolbar:Tool|Tool|...".</summary>
    Private Shared ReadOnly ToolbarLayout As String() = {
        "Menu:Batch|Edit|View|Folder|Document|Page|Field|Options|Help",
        "Batch:OpenBatch|SuspendBatch|CloseBatch|EditBatch",
        "Edit:Undo|Redo|Cut|Copy|Paste",
        "Folder:FirstFolder|PreviousFolder|NextFolder|LastFolder",
        "Document:FirstDocument|PreviousDocument|NextDocument|LastDocument|Confirm|OnlineLearningGeneric|OnlineLearningSpecific",
        "Page:FirstPage|PreviousPage|NextPage|LastPage|RotateLeft|RotateRight|PreviousInvalidField",
        "Field:NextInvalidField|ClearAllFields|ForceAllFieldsValid",
        "View:ZoomIn|ZoomOut|BestFit|AutomaticZoom|InsertAnnotation"}

    ''' <summary>The tools that keep a pressed state.</summary>
    Private Shared ReadOnly StateTools As String() = {"Display Color Image", "BatchContent", "OnlineLearningGeneric", "OnlineLearningSpecific",
        "EditBatch", "Re-classification", "AutomaticZoom", "ShowAnnotations", "InsertAnnotation"}

    ''' <summary>
    ''' The tools this window carries out (utmVal_ToolClick); the others are shown disabled. Reject and Unreject are
    ''' carried out too: they follow the selection in the batch tree.
    ''' </summary>
    Private Shared ReadOnly EnabledTools As String() = {"OpenBatch", "CloseBatch", "SuspendBatch", "AutoFoldering", "Exit", "FirstFolder", "PreviousFolder",
        "NextFolder", "LastFolder", "FirstDocument", "PreviousDocument", "NextDocument", "LastDocument", "GoToDocument", "Confirm",
        "FirstPage", "PreviousPage", "NextPage", "LastPage", "PageProperties", "PreviousField", "NextField", "NextInvalidField",
        "ClearCurrentField", "ClearAllFields", "ForceAllFieldsValid", "Insert last value", "ZoomIn", "ZoomOut", "BestFit", "FitToWidth",
        "AutomaticZoom", "FirstPageTopLeft", "FirstPageTopRight", "FirstPageBottomLeft", "FirstPageBottomRight", "CurrentPageTopLeft",
        "CurrentPageTopRight", "CurrentPageBottomLeft", "CurrentPageBottomRight", "LastPageTopLeft", "LastPageTopRight",
        "LastPageBottomLeft", "LastPageBottomRight", "BatchContent", "Show Script", "SelectLanguage", "Settings", "Contents", "About"}

    ''' <summary>The tools that the window hides, as the older window (079) has them.</summary>
    Private Shared ReadOnly HiddenTools As String() = {"PreviousInvalidField", "Display Color Image"}

    ''' <summary>The shortcut keys of the tools, as the older window (079) gives them.</summary>
    Private Shared ReadOnly Shortcuts As New Dictionary(Of String, Shortcut) From {
        {"OpenBatch", Shortcut.CtrlO}, {"CloseBatch", Shortcut.CtrlL}, {"SuspendBatch", Shortcut.CtrlS}, {"Undo", Shortcut.CtrlZ},
        {"Redo", Shortcut.CtrlY}, {"Cut", Shortcut.CtrlX}, {"Copy", Shortcut.CtrlC}, {"Paste", Shortcut.CtrlV}, {"Delete", Shortcut.Del},
        {"Reject", Shortcut.CtrlR}, {"Unreject", Shortcut.CtrlU}, {"FirstDocument", Shortcut.CtrlF}, {"PreviousDocument", Shortcut.CtrlShiftP},
        {"NextDocument", Shortcut.CtrlP}, {"LastDocument", Shortcut.CtrlShiftF}, {"GoToDocument", Shortcut.CtrlG}, {"Confirm", Shortcut.CtrlShiftC},
        {"PreviousPage", Shortcut.CtrlShiftB}, {"NextPage", Shortcut.CtrlB}, {"PageProperties", Shortcut.ShiftF4},
        {"Insert last value", Shortcut.F4}, {"Contents", Shortcut.F1}}

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.utmVal = New UltraToolbarsManager(Me.components)
        Me.dockVal = New UltraDockManager(Me.components)
        Me.stbValidation = New UltraStatusBar()
        Me.CtlValidation1 = New Galtarix.Validation.ctlValidation()
        Me.BatchView1 = New Galtarix.Validation.BatchView()
        Me.WindowDockingArea1 = New WindowDockingArea()
        Me.DockableWindow1 = New DockableWindow()
        Me._frmValidation_Toolbars_Dock_Area_Top = New UltraToolbarsDockArea()
        CType(Me.utmVal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()

        ' menus and toolbars
        Dim menuKeys As New List(Of String)
        For Each menu As String In Menus
            menuKeys.Add(menu.Split(":"c)(0))
        Next
        Dim added As New HashSet(Of String)
        For Each layout As String In Menus.Concat(ToolbarLayout)
            For Each key As String In layout.Split(":"c)(1).Split("|"c)
                If Not added.Add(key) Then Continue For
                Dim tool As ToolBase
                If menuKeys.Contains(key) Then
                    tool = New PopupMenuTool(key)
                ElseIf StateTools.Contains(key) Then
                    tool = New StateButtonTool(key)
                Else
                    tool = New ButtonTool(key)
                End If
                tool.SharedProps.Caption = key
                tool.SharedProps.Enabled = menuKeys.Contains(key) OrElse EnabledTools.Contains(key)
                tool.SharedProps.Visible = Not HiddenTools.Contains(key)
                If Shortcuts.ContainsKey(key) Then tool.SharedProps.Shortcut = Shortcuts(key)
                Me.utmVal.Tools.Add(tool)
            Next
        Next
        For Each menu As String In Menus
            Dim parts As String() = menu.Split(":"c)
            CType(Me.utmVal.Tools(parts(0)), PopupMenuTool).Tools.AddToolRange(parts(1).Split("|"c))
        Next
        For Each layout As String In ToolbarLayout
            Dim parts As String() = layout.Split(":"c)
            Dim toolbar As New UltraToolbar(parts(0)) With {.IsMainMenuBar = (parts(0) = "Menu"), .Text = parts(0)}
            toolbar.Tools.AddToolRange(parts(1).Split("|"c))
            Me.utmVal.Toolbars.AddRange({toolbar})
        Next
        Me.utmVal.DockWithinContainer = Me
        Me._frmValidation_Toolbars_Dock_Area_Top.Name = "_frmValidation_Toolbars_Dock_Area_Top"
        Me._frmValidation_Toolbars_Dock_Area_Top.ToolbarsManager = Me.utmVal
        Me._frmValidation_Toolbars_Dock_Area_Top.DockedPosition = DockedPosition.Top
        Me._frmValidation_Toolbars_Dock_Area_Top.Height = 50

        ' the batch tree, docked on the left: a document selects its first page
        Me.BatchView1.Name = "BatchView1"
        Me.BatchView1.Dock = DockStyle.Fill
        Me.BatchView1.AllowBatchEditing = False
        Me.BatchView1.ColumnCount = 1
        Me.BatchView1.DisplayBatchNode = True
        Me.BatchView1.DisplayPages = True
        Me.BatchView1.SelectFirstDocumentOnFolderChange = True
        Me.BatchView1.SelectFirstPageOnDocumentChange = True
        Me.BatchView1.StateMode = Galtarix.Validation.BatchView.Mode.Selection
        Me.DockableWindow1.Controls.Add(Me.BatchView1)
        Me.DockableWindow1.Dock = DockStyle.Fill
        Me.DockableWindow1.Owner = Me.dockVal
        Me.WindowDockingArea1.Controls.Add(Me.DockableWindow1)
        Me.WindowDockingArea1.Dock = DockStyle.Left
        Me.WindowDockingArea1.Width = 200
        Me.WindowDockingArea1.Owner = Me.dockVal
        Dim batchArea As New DockAreaPane(DockedLocation.DockedLeft, Guid.NewGuid())
        batchArea.Panes.Add(New DockableControlPane(Guid.NewGuid(), Guid.Empty, Me.BatchView1) With {.Key = "Batch", .Text = "Batch"})
        batchArea.DockingArea = Me.WindowDockingArea1
        Me.dockVal.DockAreas.Add(batchArea)
        Me.dockVal.HostControl = Me

        ' the message panel and the keyboard panels of the status bar
        Me.stbValidation.Name = "stbValidation"
        Me.stbValidation.Panels.AddRange({
            New UltraStatusPanel With {.Key = "Info", .SizingMode = PanelSizingMode.Spring},
            New UltraStatusPanel With {.Key = "Keyboard", .Style = PanelStyle.KeyState},
            New UltraStatusPanel With {.Key = "KeyboardNumLock", .Style = PanelStyle.KeyState},
            New UltraStatusPanel With {.Key = "KeyboardCaps", .Style = PanelStyle.KeyState}})
        Me.stbValidation.Panels("KeyboardNumLock").KeyStateInfo.Key = KeyState.NumLock
        Me.stbValidation.Panels("KeyboardCaps").KeyStateInfo.Key = KeyState.CapsLock

        Me.CtlValidation1.Name = "CtlValidation1"
        Me.CtlValidation1.Dock = DockStyle.Fill
        Me.CtlValidation1.AutomaticFocus = True

        Me.Controls.Add(Me.CtlValidation1)
        Me.Controls.Add(Me.WindowDockingArea1)
        Me.Controls.Add(Me.stbValidation)
        Me.Controls.Add(Me._frmValidation_Toolbars_Dock_Area_Top)
        Me.ClientSize = New System.Drawing.Size(1024, 720)
        Me.KeyPreview = True
        Me.Name = "frmValidation"
        CType(Me.utmVal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

End Class
