''' <summary>
''' The layout of the designer's main window: the explorer bar with the project and invoice bars, the class and
''' folder trees on the left; the field definitions, results, rules and result matrix over the file lists on the
''' right; the tool managers with the tools that the window switches by key, and the status bar.
''' </summary>
Partial Class frmMain


    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.StatusBar = New System.Windows.Forms.StatusBar()
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.FolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel()
        Me.StatusBarPanel2 = New System.Windows.Forms.StatusBarPanel()
        Me.StatusBarPanel3 = New System.Windows.Forms.StatusBarPanel()
        Me.lblHeaderClasses = New Infragistics.Win.Misc.UltraLabel()
        Me.Panel_frmMain_Fill = New System.Windows.Forms.Panel()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.PanelMainNonMatrix = New System.Windows.Forms.Panel()
        Me.PanelMainMatrix = New System.Windows.Forms.Panel()
        Me.CtlFileLists = New ctlFileLists()
        Me.CtlClassificationResults = New ctlClassificationResults()
        Me.CtlFieldDef = New ctlFieldDef()
        Me.CtlFolderFieldDef = New ctlFolderFieldDef()
        Me.CtlInstructions = New ctlInstructions()
        Me.PanelNonMatrixUpperHalf = New System.Windows.Forms.Panel()
        Me.CtlResultMatrix = New ctlResultMatrix()
        Me.labelSystemColor = New System.Windows.Forms.Label()
        Me.lblHeaderResultMatrix = New Infragistics.Win.Misc.UltraLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel_Left = New System.Windows.Forms.Panel()
        Me.Panel_ClassTree = New System.Windows.Forms.Panel()
        Me.Panel_Filelist = New System.Windows.Forms.Panel()
        Me.Panel_Filelist_Fill_Panel = New System.Windows.Forms.Panel()
        Me.Panel_LblProject = New System.Windows.Forms.Panel()
        Me.Splitter3 = New System.Windows.Forms.Splitter()
        Me.CtlValidationRules = New Galtarix.ProjectExtension.ctlValidationRules()
        Me.PanelNonMatrixLowerHalf = New System.Windows.Forms.Panel()
        Me.Panel_ExplorerBar = New System.Windows.Forms.Panel()
        Me.UltraExplorerBar1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar()
        Me.UltraExplorerBarContainerControl1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.UltraExplorerBarContainerControl2 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.CtlProjectExBar = New ctlProjectExBar()
        Me.CtlInvoiceExBar = New ctlInvoiceExBar()
        Me.SplitContainerClasses = New System.Windows.Forms.SplitContainer()
        Me.ClassTree = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid()
        Me.CtlFieldView = New ctlFieldView()
        Me.FolderTree = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid()
        Me.CtlFolderValidationRules = New Galtarix.ProjectExtension.ctlFolderValidationRules()
        Me.CtlDocumentReviewRules = New Galtarix.ProjectExtension.ctlDocumentReviewRules()
        Me.CtlDocReviewFolderRules = New Galtarix.ProjectExtension.ctlDocReviewFolderRules()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.imgListExBar = New System.Windows.Forms.ImageList(Me.components)
        Me.utmMain = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.utmMode = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.utmFileList = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmMain_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmMain_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmMain_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmMain_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._Panel_Filelist_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._Panel_Filelist_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._Panel_Filelist_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._Panel_Filelist_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._PanelNonMatrixLowerHalf_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._PanelNonMatrixLowerHalf_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._PanelNonMatrixLowerHalf_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._PanelNonMatrixLowerHalf_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.SuspendLayout()

        ' The tools that the window finds by key: menus and commands of the main manager, the view modes of the
        ' mode manager and the file lists of the file list manager.
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("AutoSpecificLearning"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("Calculator"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("ClassDropCancel"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("ClassName"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("ClassifyLines"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("ClassifyParagraphs"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("ClassifySelection"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("Configure"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("Configure Classifier ..."))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("Customize..."))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteFolder"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("DerivedClassName"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("Design Folder Validation Panel..."))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("Display in Document Viewer"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("Display in Selection List"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("Exit"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("ExtractAllClasses"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("ExtractClassAndSublasses"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("ExtractSelectedClass"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.PopupMenuTool("File"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("FolderProperties"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Help"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("HelpContent"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("Image"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("ImportSKB"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("Info"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("NewProject"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("Open Test Folder"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenProject"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("ReferenceResultMatrixHierarchical"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("ReferenceResultMatrixNonHierarchical"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("RenameFolder"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("Text Filtering"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Tools"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("TrainingResultMatrix"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.PopupMenuTool("View"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("ViewName"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("Validation Form..."))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("Add Template"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("Add benchmark exception (unconfident)"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("Add benchmark exception (valid)"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("AddClassNode"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("AddFolder"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.PopupMenuTool("CMenuClasses"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.PopupMenuTool("CMenuProject"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.PopupMenuTool("CMenuNoProject"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.PopupMenuTool("CMenuProjectFolder"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.PopupMenuTool("CMenuFolders"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.PopupMenuTool("CMenuClassDrop"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.PopupMenuTool("ctxNewTemplate"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.PopupMenuTool("ctxResultMenu"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("ChangeLicense"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.PopupMenuTool("ChooseDetails"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("ClassLevelThresholds"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("ClassProperties"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("Classification"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("ClassifySelectedDocuments"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("ClassifySelectedDocumentsRecursive"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("ClearInfoAll"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("CutClass"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete Folder Validation Panel..."))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete Template"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete Validation Form"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteClass"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("ExtractBatchFoldersRecursive"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("ExtractSelectedDocuments"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("ExtractSelectedFolders"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("ExtractionBenchmark"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("Image Clustering"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.StateButtonTool("My New Samples"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("New Invoice Project..."))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("OCRSelectedDocuments"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("OCRSelectedDocumentsRecursive"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("OptimizeParameters"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("PasteClass"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("Perform Auto-Foldering"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("ProcessBatch"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("ProcessSelectedDocuments"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("ProcessSelectedDocumentsRecursive"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("ProjProperties"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Project"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("ProjectSettings"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Recent Test Folder"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.PopupMenuTool("RecentProjects"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("RecentProj0"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("RecentProj1"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("RecentProj2"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("RecentProj3"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("RecentProj4"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("RecentProj5"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("RecentProj6"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("RecentProj7"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("RecentProj8"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("RecentProj9"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("RecentFolder0"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("RecentFolder1"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("RecentFolder2"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("RecentFolder3"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("RecentFolder4"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("RecentFolder5"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("RecentFolder6"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("RecentFolder7"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("RecentFolder8"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("RecentFolder9"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("Remove benchmark exception"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("Rename Template"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("RenameClass"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("Result Matrix"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("Save Project As..."))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("SaveProject"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("SaveasMailroomProject"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("ScriptResources"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("ScriptVariables"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.StateButtonTool("SelectionList"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowDocumentViewer"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowScript"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("Template Properties"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Templates"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("Test Document Separation"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.StateButtonTool("TestFolder"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("TestScriptRuntimeEvents"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("TestValidation"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("TestVerification"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("Train Classification"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("Train Extraction"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("TrainProject"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.StateButtonTool("Training Set (Extraction)"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.StateButtonTool("TrainingSet"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("UpgradeZoneLocs"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("Use for Extraction"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("Use for both classification types"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("Use for context classification"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("Use for layout classification"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("Validate License ..."))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("Validate Project"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.PopupMenuTool("ValidationFormLayout"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.PopupMenuTool("popTestValidation"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowClassificationDesign"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowExtractionDesign"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowClassificationResults"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowExtractionResults"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowMatrix"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowValidationRules"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowDocumentReviewRules"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.StateButtonTool("Col_1"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.StateButtonTool("Col_2"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.StateButtonTool("Col_3"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.StateButtonTool("Col_4"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.StateButtonTool("Col_5"))
        Me.utmMain.Tools.Add(New Infragistics.Win.UltraWinToolbars.StateButtonTool("Col_6"))
        CType(Me.utmMain.Tools("RecentProjects"), Infragistics.Win.UltraWinToolbars.PopupMenuTool).Tools.Add(Me.utmMain.Tools("RecentProj0"))
        CType(Me.utmMain.Tools("RecentProjects"), Infragistics.Win.UltraWinToolbars.PopupMenuTool).Tools.Add(Me.utmMain.Tools("RecentProj1"))
        CType(Me.utmMain.Tools("RecentProjects"), Infragistics.Win.UltraWinToolbars.PopupMenuTool).Tools.Add(Me.utmMain.Tools("RecentProj2"))
        CType(Me.utmMain.Tools("RecentProjects"), Infragistics.Win.UltraWinToolbars.PopupMenuTool).Tools.Add(Me.utmMain.Tools("RecentProj3"))
        CType(Me.utmMain.Tools("RecentProjects"), Infragistics.Win.UltraWinToolbars.PopupMenuTool).Tools.Add(Me.utmMain.Tools("RecentProj4"))
        CType(Me.utmMain.Tools("RecentProjects"), Infragistics.Win.UltraWinToolbars.PopupMenuTool).Tools.Add(Me.utmMain.Tools("RecentProj5"))
        CType(Me.utmMain.Tools("RecentProjects"), Infragistics.Win.UltraWinToolbars.PopupMenuTool).Tools.Add(Me.utmMain.Tools("RecentProj6"))
        CType(Me.utmMain.Tools("RecentProjects"), Infragistics.Win.UltraWinToolbars.PopupMenuTool).Tools.Add(Me.utmMain.Tools("RecentProj7"))
        CType(Me.utmMain.Tools("RecentProjects"), Infragistics.Win.UltraWinToolbars.PopupMenuTool).Tools.Add(Me.utmMain.Tools("RecentProj8"))
        CType(Me.utmMain.Tools("RecentProjects"), Infragistics.Win.UltraWinToolbars.PopupMenuTool).Tools.Add(Me.utmMain.Tools("RecentProj9"))
        CType(Me.utmMain.Tools("Templates"), Infragistics.Win.UltraWinToolbars.PopupMenuTool).Tools.Add(Me.utmMain.Tools("Validation Form..."))
        CType(Me.utmMain.Tools("Templates"), Infragistics.Win.UltraWinToolbars.PopupMenuTool).Tools.Add(Me.utmMain.Tools("Delete Validation Form"))
        CType(Me.utmMain.Tools("Templates"), Infragistics.Win.UltraWinToolbars.PopupMenuTool).Tools.Add(Me.utmMain.Tools("ValidationFormLayout"))
        ' The menus, each holding the manager's own tools (what a handler sets on a menu's tool shows wherever it stands):
        ' the menu bar's File, Project, View, Tools and Help, the context menus of the class tree (project row, class row,
        ' files dropped on a class, no project), of the folder tree (project row, folder row), of the templates and of the
        ' result matrix, and the lists they open. A key marked "|" begins a group (in each menu that holds the tool).
        Dim Menus As New Dictionary(Of String, String()) From {
            {"File", {"NewProject", "New Invoice Project...", "OpenProject", "|SaveProject", "Save Project As...", "RecentProjects", "|Open Test Folder", "Recent Test Folder", "|Exit"}},
            {"Project", {"ProjProperties", "ProjectSettings", "ScriptVariables", "ScriptResources", "ClassLevelThresholds", "|Validate Project", "|TrainProject", "Train Classification", "Train Extraction"}},
            {"View", {"TestFolder", "TrainingSet", "Training Set (Extraction)", "SelectionList", "My New Samples", "|ShowDocumentViewer", "Image", "ShowScript", "|ChooseDetails"}},
            {"Tools", {"OptimizeParameters", "Image Clustering", "|TrainingResultMatrix", "ReferenceResultMatrixHierarchical", "ReferenceResultMatrixNonHierarchical", "|ExtractSelectedClass", "ExtractClassAndSublasses", "ExtractAllClasses", "|Test Document Separation", "TestValidation", "popTestValidation", "TestVerification", "|Configure", "TestScriptRuntimeEvents", "|UpgradeZoneLocs", "Calculator", "Customize..."}},
            {"Help", {"HelpContent", "|Validate License ...", "ChangeLicense", "|Info"}},
            {"CMenuClasses", {"AddClassNode", "RenameClass", "DeleteClass", "|CutClass", "PasteClass", "|ClassProperties", "|Validation Form...", "Delete Validation Form", "ValidationFormLayout"}},
            {"CMenuProject", {"AddClassNode", "PasteClass", "|ProjProperties", "ProjectSettings", "ClassLevelThresholds"}},
            {"CMenuNoProject", {"NewProject", "New Invoice Project...", "OpenProject", "RecentProjects"}},
            {"CMenuClassDrop", {"Use for context classification", "Use for layout classification", "Use for both classification types", "Use for Extraction", "|ClassDropCancel"}},
            {"CMenuProjectFolder", {"AddFolder", "|FolderProperties", "|Design Folder Validation Panel...", "Delete Folder Validation Panel..."}},
            {"CMenuFolders", {"AddFolder", "RenameFolder", "DeleteFolder", "|FolderProperties", "|Design Folder Validation Panel...", "Delete Folder Validation Panel..."}},
            {"ctxNewTemplate", {"Add Template"}},
            {"Templates", {"|Rename Template", "Delete Template", "Template Properties"}},
            {"ctxResultMenu", {"Display in Document Viewer", "Display in Selection List", "|Add benchmark exception (valid)", "Add benchmark exception (unconfident)", "Remove benchmark exception"}},
            {"Recent Test Folder", {"RecentFolder0", "RecentFolder1", "RecentFolder2", "RecentFolder3", "RecentFolder4", "RecentFolder5", "RecentFolder6", "RecentFolder7", "RecentFolder8", "RecentFolder9"}},
            {"ChooseDetails", {"Col_1", "Col_2", "Col_3", "Col_4", "Col_5", "Col_6"}}}
        For Each Menu As KeyValuePair(Of String, String()) In Menus
            For Each Key As String In Menu.Value
                Dim Tool As Infragistics.Win.UltraWinToolbars.ToolBase = Me.utmMain.Tools(Key.TrimStart("|"c))
                CType(Me.utmMain.Tools(Menu.Key), Infragistics.Win.UltraWinToolbars.PopupMenuTool).Tools.Add(Tool)
                If Key.StartsWith("|") Then Tool.InstanceProps.IsFirstInGroup = True
            Next
        Next
        ' The modes are one option set: checking a mode unchecks the others.
        Me.utmMode.OptionSets.Add(New Infragistics.Win.UltraWinToolbars.OptionSet("Mode") With {.AllowAllUp = False})
        Me.utmMode.Tools.Add(New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowClassificationDesign", "Mode"))
        Me.utmMode.Tools.Add(New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowExtractionDesign", "Mode"))
        Me.utmMode.Tools.Add(New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowClassificationResults", "Mode"))
        Me.utmMode.Tools.Add(New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowExtractionResults", "Mode"))
        Me.utmMode.Tools.Add(New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowMatrix", "Mode"))
        Me.utmMode.Tools.Add(New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowValidationRules", "Mode"))
        Me.utmMode.Tools.Add(New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowDocumentReviewRules", "Mode"))
        Me.utmFileList.Tools.Add(New Infragistics.Win.UltraWinToolbars.StateButtonTool("TestXFolder"))
        Me.utmFileList.Tools.Add(New Infragistics.Win.UltraWinToolbars.StateButtonTool("Training Set (Classification)"))
        Me.utmFileList.Tools.Add(New Infragistics.Win.UltraWinToolbars.StateButtonTool("Selection"))
        Me.utmFileList.Tools.Add(New Infragistics.Win.UltraWinToolbars.StateButtonTool("Training Set (Extraction)"))
        Me.utmFileList.Tools.Add(New Infragistics.Win.UltraWinToolbars.StateButtonTool("My New Samples"))
        Dim ModeToolbar As New Infragistics.Win.UltraWinToolbars.UltraToolbar("Mode")
        Me.utmMode.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {ModeToolbar})
        ModeToolbar.Tools.Add(Me.utmMode.Tools("ShowClassificationDesign"))
        ModeToolbar.Tools.Add(Me.utmMode.Tools("ShowExtractionDesign"))
        ModeToolbar.Tools.Add(Me.utmMode.Tools("ShowClassificationResults"))
        ModeToolbar.Tools.Add(Me.utmMode.Tools("ShowExtractionResults"))
        ModeToolbar.Tools.Add(Me.utmMode.Tools("ShowMatrix"))
        ModeToolbar.Tools.Add(Me.utmMode.Tools("ShowValidationRules"))
        ModeToolbar.Tools.Add(Me.utmMode.Tools("ShowDocumentReviewRules"))
        Dim MenuBar As New Infragistics.Win.UltraWinToolbars.UltraToolbar("MenuBar") With {.IsMainMenuBar = True}
        For Each Key As String In New String() {"File", "Project", "View", "Tools", "Help"}
            MenuBar.Tools.Add(Me.utmMain.Tools(Key))
        Next
        Dim MainToolbar As New Infragistics.Win.UltraWinToolbars.UltraToolbar("Main")
        Me.utmMain.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {MenuBar, MainToolbar})
        MainToolbar.Tools.Add(Me.utmMain.Tools("SaveProject"))
        MainToolbar.Tools.Add(Me.utmMain.Tools("ProjectSettings"))
        MainToolbar.Tools.Add(Me.utmMain.Tools("TrainProject"))
        MainToolbar.Tools.Add(Me.utmMain.Tools("ClassifySelectedDocuments"))
        MainToolbar.Tools.Add(Me.utmMain.Tools("ShowScript"))
        Me.utmMain.DockWithinContainer = Me
        Me.utmMode.DockWithinContainer = Me.PanelNonMatrixLowerHalf
        Me.utmFileList.DockWithinContainer = Me.Panel_Filelist

        ' Status bar: status, class and file name.
        Me.StatusBar.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanel1, Me.StatusBarPanel2, Me.StatusBarPanel3})
        Me.StatusBar.ShowPanels = True
        Me.StatusBarPanel1.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.StatusBarPanel2.Width = 200
        Me.StatusBarPanel3.Width = 300

        ' Left: the explorer bar (project and invoice groups, invoice mode) and the class and folder trees (mailroom
        ' mode) take the pane in turn.
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.CtlProjectExBar)
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.CtlInvoiceExBar)
        Me.CtlProjectExBar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlInvoiceExBar.Dock = System.Windows.Forms.DockStyle.Fill
        Dim ProjectGroup As New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup With {.Key = "Project", .Text = "Project", .Container = Me.UltraExplorerBarContainerControl1}
        Dim InvoiceGroup As New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup With {.Key = "Invoice", .Text = "Invoice", .Container = Me.UltraExplorerBarContainerControl2}
        Dim TemplatesGroup As New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup With {.Key = "Templates", .Text = "Templates"}
        ' A template is chosen by its check, one at a time (ItemCheckStateChanged selects its class).
        TemplatesGroup.ItemSettings.Style = Infragistics.Win.UltraWinExplorerBar.ItemStyle.StateButton
        Me.UltraExplorerBar1.Groups.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup() {ProjectGroup, InvoiceGroup, TemplatesGroup})
        Me.UltraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl1)
        Me.UltraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl2)
        Me.UltraExplorerBar1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_ExplorerBar.Controls.Add(Me.UltraExplorerBar1)
        Me.Panel_ExplorerBar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblHeaderClasses.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblHeaderClasses.Height = 20
        Me.ClassTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FolderTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerClasses.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerClasses.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.SplitContainerClasses.Panel1.Controls.Add(Me.FolderTree)
        Me.SplitContainerClasses.Panel2.Controls.Add(Me.ClassTree)
        Me.Panel_ClassTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_ClassTree.Controls.Add(Me.SplitContainerClasses)
        Me.Panel_ClassTree.Controls.Add(Me.lblHeaderClasses)
        Me.Panel_LblProject.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel_LblProject.Height = 4
        Me.Panel_Left.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel_Left.Width = 260
        Me.Panel_Left.Controls.Add(Me.Panel_ClassTree)
        Me.Panel_Left.Controls.Add(Me.Panel_ExplorerBar)
        Me.Panel_Left.Controls.Add(Me.Panel_LblProject)
        Me.Splitter3.Dock = System.Windows.Forms.DockStyle.Left

        ' Right: the views of the selected mode over the file lists; the result matrix replaces them in its mode.
        Me.CtlFieldDef.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNonMatrixUpperHalf.Controls.Add(Me.CtlFieldDef)
        Me.CtlFolderFieldDef.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNonMatrixUpperHalf.Controls.Add(Me.CtlFolderFieldDef)
        Me.CtlClassificationResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNonMatrixUpperHalf.Controls.Add(Me.CtlClassificationResults)
        Me.CtlInstructions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNonMatrixUpperHalf.Controls.Add(Me.CtlInstructions)
        Me.CtlValidationRules.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNonMatrixUpperHalf.Controls.Add(Me.CtlValidationRules)
        Me.CtlFolderValidationRules.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNonMatrixUpperHalf.Controls.Add(Me.CtlFolderValidationRules)
        Me.CtlDocumentReviewRules.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNonMatrixUpperHalf.Controls.Add(Me.CtlDocumentReviewRules)
        Me.CtlDocReviewFolderRules.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNonMatrixUpperHalf.Controls.Add(Me.CtlDocReviewFolderRules)
        Me.CtlFieldView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNonMatrixUpperHalf.Controls.Add(Me.CtlFieldView)
        Me.PanelNonMatrixUpperHalf.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelNonMatrixUpperHalf.Height = 380
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.CtlFileLists.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Filelist_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Filelist_Fill_Panel.Controls.Add(Me.CtlFileLists)
        Me.Panel_Filelist.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Filelist.Controls.Add(Me.Panel_Filelist_Fill_Panel)
        Me._Panel_Filelist_Toolbars_Dock_Area_Left.ToolbarsManager = Me.utmFileList
        Me._Panel_Filelist_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me.Panel_Filelist.Controls.Add(Me._Panel_Filelist_Toolbars_Dock_Area_Left)
        Me._Panel_Filelist_Toolbars_Dock_Area_Right.ToolbarsManager = Me.utmFileList
        Me._Panel_Filelist_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me.Panel_Filelist.Controls.Add(Me._Panel_Filelist_Toolbars_Dock_Area_Right)
        Me._Panel_Filelist_Toolbars_Dock_Area_Top.ToolbarsManager = Me.utmFileList
        Me._Panel_Filelist_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me.Panel_Filelist.Controls.Add(Me._Panel_Filelist_Toolbars_Dock_Area_Top)
        Me._Panel_Filelist_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.utmFileList
        Me._Panel_Filelist_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me.Panel_Filelist.Controls.Add(Me._Panel_Filelist_Toolbars_Dock_Area_Bottom)
        Me.PanelNonMatrixLowerHalf.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNonMatrixLowerHalf.Controls.Add(Me.Panel_Filelist)
        Me.PanelMainNonMatrix.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMainNonMatrix.Controls.Add(Me.PanelNonMatrixLowerHalf)
        Me.PanelMainNonMatrix.Controls.Add(Me.Splitter1)
        Me.PanelMainNonMatrix.Controls.Add(Me.PanelNonMatrixUpperHalf)
        Me.lblHeaderResultMatrix.Dock = System.Windows.Forms.DockStyle.Top
        Me.CtlResultMatrix.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMainMatrix.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMainMatrix.Visible = False
        Me.PanelMainMatrix.Controls.Add(Me.CtlResultMatrix)
        Me.PanelMainMatrix.Controls.Add(Me.lblHeaderResultMatrix)
        Me.labelSystemColor.Visible = False
        Me.Label1.Visible = False
        Me.Panel_frmMain_Fill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_frmMain_Fill.Controls.Add(Me.PanelMainNonMatrix)
        Me.Panel_frmMain_Fill.Controls.Add(Me.PanelMainMatrix)
        Me.Panel_frmMain_Fill.Controls.Add(Me.labelSystemColor)
        Me.Panel_frmMain_Fill.Controls.Add(Me.Label1)

        Me.ClientSize = New System.Drawing.Size(1200, 860)
        Me.Text = "Project Builder"
        Me.AllowDrop = True
        Me.Controls.Add(Me.Panel_frmMain_Fill)
        Me.Controls.Add(Me.Splitter3)
        Me.Controls.Add(Me.Panel_Left)
        Me.Controls.Add(Me.StatusBar)
        Me._frmMain_Toolbars_Dock_Area_Left.ToolbarsManager = Me.utmMain
        Me._frmMain_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me.Controls.Add(Me._frmMain_Toolbars_Dock_Area_Left)
        Me._PanelNonMatrixLowerHalf_Toolbars_Dock_Area_Left.ToolbarsManager = Me.utmMode
        Me._PanelNonMatrixLowerHalf_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me.PanelNonMatrixLowerHalf.Controls.Add(Me._PanelNonMatrixLowerHalf_Toolbars_Dock_Area_Left)
        Me._frmMain_Toolbars_Dock_Area_Right.ToolbarsManager = Me.utmMain
        Me._frmMain_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me.Controls.Add(Me._frmMain_Toolbars_Dock_Area_Right)
        Me._PanelNonMatrixLowerHalf_Toolbars_Dock_Area_Right.ToolbarsManager = Me.utmMode
        Me._PanelNonMatrixLowerHalf_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me.PanelNonMatrixLowerHalf.Controls.Add(Me._PanelNonMatrixLowerHalf_Toolbars_Dock_Area_Right)
        Me._frmMain_Toolbars_Dock_Area_Top.ToolbarsManager = Me.utmMain
        Me._frmMain_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me.Controls.Add(Me._frmMain_Toolbars_Dock_Area_Top)
        Me._PanelNonMatrixLowerHalf_Toolbars_Dock_Area_Top.ToolbarsManager = Me.utmMode
        Me._PanelNonMatrixLowerHalf_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me.PanelNonMatrixLowerHalf.Controls.Add(Me._PanelNonMatrixLowerHalf_Toolbars_Dock_Area_Top)
        Me._frmMain_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.utmMain
        Me._frmMain_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me.Controls.Add(Me._frmMain_Toolbars_Dock_Area_Bottom)
        Me._PanelNonMatrixLowerHalf_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.utmMode
        Me._PanelNonMatrixLowerHalf_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me.PanelNonMatrixLowerHalf.Controls.Add(Me._PanelNonMatrixLowerHalf_Toolbars_Dock_Area_Bottom)
        Me.ResumeLayout(False)
    End Sub

End Class
