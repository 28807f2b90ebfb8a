Partial Friend Class ctlFileLists
	Inherits System.Windows.Forms.UserControl

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlFileLists))
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim OptionSet1 As Infragistics.Win.UltraWinToolbars.OptionSet = New Infragistics.Win.UltraWinToolbars.OptionSet("ViewOpt")
        Dim OptionSet2 As Infragistics.Win.UltraWinToolbars.OptionSet = New Infragistics.Win.UltraWinToolbars.OptionSet("ViewOpt2")
        Dim OptionSet3 As Infragistics.Win.UltraWinToolbars.OptionSet = New Infragistics.Win.UltraWinToolbars.OptionSet("NewSamples")
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("MainToolbar")
        Dim ComboBoxTool5 As Infragistics.Win.UltraWinToolbars.ComboBoxTool = New Infragistics.Win.UltraWinToolbars.ComboBoxTool("cmbViews")
        Dim ComboBoxTool6 As Infragistics.Win.UltraWinToolbars.ComboBoxTool = New Infragistics.Win.UltraWinToolbars.ComboBoxTool("cmbFolders")
        Dim ButtonTool119 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddDocuments")
        Dim ButtonTool120 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenTestFolder")
        Dim StateButtonTool13 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Display Generic New Samples", "NewSamples")
        Dim StateButtonTool14 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Display Specific New Samples", "NewSamples")
        Dim StateButtonTool15 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Close New Samples", "NewSamples")
        Dim ButtonTool121 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Refresh")
        Dim ButtonTool122 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FilterOption")
        Dim ButtonTool123 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RecentTestFolder")
        Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVSaveSelectedItems")
        Dim ButtonTool124 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVSaveAll")
        Dim ButtonTool125 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddToTrainingSet")
        Dim ButtonTool126 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Train for Extraction")
        Dim ButtonTool127 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CreateTable")
        Dim ButtonTool128 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Import Documents from Specific Online Learning...")
        Dim ButtonTool129 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewTrainingFolder")
        Dim ButtonTool130 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SetAsDefault")
        Dim StateButtonTool16 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ExcludeFolderFromTraining")
        Dim ButtonTool131 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RenameFolder")
        Dim ButtonTool132 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteTrainingFolder")
        Dim ButtonTool133 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Select All")
        Dim ButtonTool134 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenFile")
        Dim ButtonTool135 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MoveDocument")
        Dim StateButtonTool17 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ChangeStateToCompleted")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ResolveConflicts")
        Dim ButtonTool136 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteDocuments")
        Dim ButtonTool137 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteAllDocuments")
        Dim PopupMenuTool2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("TestScriptRuntimeEvents")
        Dim StateButtonTool18 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("BVShowPages")
        Dim StateButtonTool1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ViewMode.Document")
        Dim StateButtonTool3 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ViewMode.Batch")
        Dim ButtonTool37 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FieldChooser")
        Dim UltraToolbar2 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("ContextMenus")
        Dim PopupMenuTool28 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("CMenuLSFiles")
        Dim PopupMenuTool29 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("CMenuBatchDoc2")
        Dim PopupMenuTool30 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("CMenuSelection")
        Dim ComboBoxTool7 As Infragistics.Win.UltraWinToolbars.ComboBoxTool = New Infragistics.Win.UltraWinToolbars.ComboBoxTool("cmbViews")
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueList1 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim PopupMenuTool31 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("CMenuLSFiles")
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool138 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenFile")
        Dim ButtonTool139 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MoveDocument")
        Dim ButtonTool140 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteDocuments")
        Dim ButtonTool141 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteAllDocuments")
        Dim ButtonTool142 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddDocuments")
        Dim ButtonTool143 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteDocuments")
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool144 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteAllDocuments")
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool145 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddDocuments")
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool146 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddToTrainingSet")
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool147 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenTestFolder")
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool148 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RecentTestFolder")
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool32 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("CMenuBatchDoc2")
        Dim ButtonTool149 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenFile")
        Dim ButtonTool33 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenContainingFolder")
        Dim ButtonTool34 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenWithXDocBrowser")
        Dim ButtonTool150 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenFile")
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool33 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("CMenuSelection")
        Dim ButtonTool151 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenFile")
        Dim ButtonTool152 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddToTrainingSet")
        Dim ButtonTool153 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MoveDocument")
        Dim ButtonTool154 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteDocuments")
        Dim ButtonTool155 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewTrainingFolder")
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool156 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SetAsDefault")
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool157 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RenameFolder")
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool158 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteTrainingFolder")
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool159 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MoveDocument")
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ComboBoxTool8 As Infragistics.Win.UltraWinToolbars.ComboBoxTool = New Infragistics.Win.UltraWinToolbars.ComboBoxTool("cmbFolders")
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueList2 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim StateButtonTool19 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ExcludeFolderFromTraining")
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool34 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool(TOOLNAME_PERFORMOCRWITH)
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool160 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FilterOption")
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool161 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Refresh")
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim StateButtonTool20 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ChangeStateToCompleted")
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool162 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CreateTable")
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool35 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("CMenuExtrTraining")
        Dim ButtonTool163 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MoveDocument")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ResolveConflicts")
        Dim ButtonTool164 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteDocuments")
        Dim ButtonTool165 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Train for Extraction")
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool36 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("CMenuBatchFolder")
        Dim ButtonTool166 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVRenameFolder")
        Dim PopupMenuTool37 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("CMenuBatchEditing")
        Dim PopupMenuTool38 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool(TOOLNAME_PERFORMOCRRECWITH)
        Dim ButtonTool167 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVClassifyRec")
        Dim ButtonTool168 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVProcessRec")
        Dim ButtonTool169 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVExtractFolder")
        Dim ButtonTool170 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVClearInfoFolder")
        Dim PopupMenuTool39 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("CMenuBatchDoc")
        Dim ButtonTool171 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenFile")
        Dim ButtonTool172 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddToTrainingSet")
        Dim PopupMenuTool40 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("CMenuBatchEditing")
        Dim PopupMenuTool41 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool(TOOLNAME_PERFORMOCRWITH)
        Dim PopupMenuTool42 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool(TOOLNAME_PERFORMOCRRECWITH)
        Dim ButtonTool173 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVClassify")
        Dim ButtonTool174 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVClassifyRec")
        Dim ButtonTool175 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVExtract")
        Dim ButtonTool176 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVExtractRec")
        Dim ButtonTool177 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVProcess")
        Dim ButtonTool178 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVProcessRec")
        Dim ButtonTool179 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVClearInfo")
        Dim ButtonTool28 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenContainingFolder")
        Dim ButtonTool31 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenWithXDocBrowser")
        Dim PopupMenuTool43 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("CMenuBatchPage")
        Dim ButtonTool180 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVShowPage")
        Dim PopupMenuTool44 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("CMenuBatchEditing")
        Dim PopupMenuTool45 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool(TOOLNAME_PERFORMOCRWITH)
        Dim PopupMenuTool46 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool(TOOLNAME_PERFORMOCRRECWITH)
        Dim ButtonTool181 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVClassify")
        Dim ButtonTool182 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVClassifyRec")
        Dim ButtonTool183 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVExtract")
        Dim ButtonTool184 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVExtractRec")
        Dim ButtonTool185 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVProcess")
        Dim ButtonTool186 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVProcessRec")
        Dim ButtonTool27 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenContainingFolder")
        Dim ButtonTool32 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenWithXDocBrowser")
        Dim ButtonTool187 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVRenameFolder")
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool188 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVSaveAll")
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool47 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("CMenuBatch")
        Dim PopupMenuTool48 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("CMenuBatchEditing")
        Dim PopupMenuTool49 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool(TOOLNAME_PERFORMOCRRECWITH)
        Dim ButtonTool189 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVClassifyRec")
        Dim ButtonTool190 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVProcessRec")
        Dim ButtonTool191 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PerformAutoFoldering")
        Dim ButtonTool192 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVExtractFolder")
        Dim ButtonTool193 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVExtractFoldersRecursive")
        Dim ButtonTool194 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ProcessBatch")
        Dim ButtonTool195 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVClearInfoFolder")
        Dim ButtonTool196 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVClearInfoRec")
        Dim ButtonTool35 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenContainingFolder")
        Dim ButtonTool30 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenWithXDocBrowser")
        Dim StateButtonTool21 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("BVShowPages")
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool197 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVSplit")
        Dim ButtonTool198 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVCut")
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool199 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVDelete")
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool200 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVMerge")
        Dim ButtonTool201 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVAddDoc")
        Dim ButtonTool202 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVAddPage")
        Dim ButtonTool203 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVCopy")
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool204 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVCreateDoc")
        Dim ButtonTool205 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVCreateFolder")
        Dim ButtonTool206 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVPaste")
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool207 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVShowPage")
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool50 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("CMenuBatchPage2")
        Dim ButtonTool208 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVShowPage")
        Dim ButtonTool36 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenContainingFolder")
        Dim ButtonTool39 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenWithXDocBrowser")
        Dim ButtonTool209 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVClearInfo")
        Dim PopupMenuTool51 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("CMenuBatchEditing")
        Dim ButtonTool210 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVCut")
        Dim ButtonTool211 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVPaste")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVCopy")
        Dim ButtonTool212 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVDelete")
        Dim ButtonTool213 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVCreateFolder")
        Dim ButtonTool214 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVCreateDoc")
        Dim ButtonTool215 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVAddDoc")
        Dim ButtonTool25 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVAddDocBefore")
        Dim ButtonTool216 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVAddPage")
        Dim ButtonTool24 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVAddPageBefore")
        Dim ButtonTool217 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVMerge")
        Dim ButtonTool26 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVNormalize")
        Dim ButtonTool218 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVSplit")
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVRotateLeft")
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVRotateRight")
        Dim PopupMenuTool52 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("CMenuWithSelectedDocs")
        Dim PopupMenuTool53 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool(TOOLNAME_PERFORMOCRWITH)
        Dim ButtonTool219 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVClassify")
        Dim ButtonTool220 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVExtract")
        Dim ButtonTool221 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVProcess")
        Dim ButtonTool223 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVClassify")
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool224 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVExtract")
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool225 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVProcess")
        Dim Appearance80 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool226 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVClassifyRec")
        Dim ButtonTool227 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVExtractRec")
        Dim ButtonTool228 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVProcessRec")
        Dim PopupMenuTool54 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool(TOOLNAME_PERFORMOCRRECWITH)
        Dim ButtonTool229 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PerformAutoFoldering")
        Dim ButtonTool230 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Select All")
        Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool231 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVClearInfoRec")
        Dim ButtonTool232 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVExtractFolder")
        Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool233 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ProcessBatch")
        Dim ButtonTool234 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVExtractFoldersRecursive")
        Dim ButtonTool235 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVClearInfoFolder")
        Dim StateButtonTool22 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Display Generic New Samples", "NewSamples")
        Dim Appearance83 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim StateButtonTool23 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Display Specific New Samples", "NewSamples")
        Dim Appearance84 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim StateButtonTool24 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Close New Samples", "NewSamples")
        Dim Appearance85 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool236 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Import Documents from Specific Online Learning...")
        Dim Appearance86 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("TestScriptRuntimeEvents")
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Configure")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Configure")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Execute")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ResolveConflicts")
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVRotateRight")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVRotateLeft")
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool22 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVAddPageBefore")
        Dim ButtonTool23 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVAddDocBefore")
        Dim ButtonTool18 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenContainingFolder")
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim StateButtonTool2 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ViewMode.Document")
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim StateButtonTool4 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ViewMode.Batch")
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVSaveSelectedItems")
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BVNormalize")
        Dim ButtonTool29 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenWithXDocBrowser")
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool38 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FieldChooser")
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.Tree_Trainset = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
        Me.Tree_Selection = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
        Me.lblHeader = New Infragistics.Win.Misc.UltraLabel
        Me.PanelMain = New System.Windows.Forms.Panel
        Me.picPdfFile = New System.Windows.Forms.PictureBox
        Me.picErrorAndInConflict = New System.Windows.Forms.PictureBox
        Me.picInConflict = New System.Windows.Forms.PictureBox
        Me.BatchView = New Galtarix.Validation.BatchView
        Me.picTrained = New System.Windows.Forms.PictureBox
        Me.Tree_NewSamples = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
        Me.picInvoiceError = New System.Windows.Forms.PictureBox
        Me.picInvoice = New System.Windows.Forms.PictureBox
        Me.Tree_Extraction = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
        Me.picClassified = New System.Windows.Forms.PictureBox
        Me.picFile = New System.Windows.Forms.PictureBox
        Me.picImageFile = New System.Windows.Forms.PictureBox
        Me.picClass = New System.Windows.Forms.PictureBox
        Me.picFileUnknown = New System.Windows.Forms.PictureBox
        Me.picTrain = New System.Windows.Forms.PictureBox
        Me._PanelMain_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.utmFileLists = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me._PanelMain_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._PanelMain_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._PanelMain_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.FolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog
        CType(Me.Tree_Trainset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Tree_Selection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMain.SuspendLayout()
        CType(Me.picPdfFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picErrorAndInConflict, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picInConflict, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTrained, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Tree_NewSamples, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picInvoiceError, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picInvoice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Tree_Extraction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picClassified, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picImageFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picClass, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picFileUnknown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTrain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utmFileLists, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Tree_Trainset
        '
        resources.ApplyResources(Me.Tree_Trainset, "Tree_Trainset")
        Me.Tree_Trainset.Name = "Tree_Trainset"
        Me.Tree_Trainset.OcxState = CType(resources.GetObject("Tree_Trainset.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'Tree_Selection
        '
        resources.ApplyResources(Me.Tree_Selection, "Tree_Selection")
        Me.Tree_Selection.Name = "Tree_Selection"
        Me.Tree_Selection.OcxState = CType(resources.GetObject("Tree_Selection.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'lblHeader
        '
        resources.ApplyResources(Me.lblHeader, "lblHeader")
        Appearance44.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        resources.ApplyResources(Appearance44, "Appearance44")
        resources.ApplyResources(Appearance44.FontData, "Appearance44.FontData")
        Appearance44.ForceApplyResources = "FontData|"
        Me.lblHeader.Appearance = Appearance44
        Me.lblHeader.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid
        Me.lblHeader.ForeColor = System.Drawing.Color.White
        Me.lblHeader.Name = "lblHeader"
        '
        'PanelMain
        '
        resources.ApplyResources(Me.PanelMain, "PanelMain")
        Me.PanelMain.Controls.Add(Me.picPdfFile)
        Me.PanelMain.Controls.Add(Me.picErrorAndInConflict)
        Me.PanelMain.Controls.Add(Me.picInConflict)
        Me.PanelMain.Controls.Add(Me.BatchView)
        Me.PanelMain.Controls.Add(Me.picTrained)
        Me.PanelMain.Controls.Add(Me.Tree_NewSamples)
        Me.PanelMain.Controls.Add(Me.picInvoiceError)
        Me.PanelMain.Controls.Add(Me.picInvoice)
        Me.PanelMain.Controls.Add(Me.Tree_Extraction)
        Me.PanelMain.Controls.Add(Me.picClassified)
        Me.PanelMain.Controls.Add(Me.picFile)
        Me.PanelMain.Controls.Add(Me.picImageFile)
        Me.PanelMain.Controls.Add(Me.picClass)
        Me.PanelMain.Controls.Add(Me.picFileUnknown)
        Me.PanelMain.Controls.Add(Me.Tree_Selection)
        Me.PanelMain.Controls.Add(Me.Tree_Trainset)
        Me.PanelMain.Controls.Add(Me.picTrain)
        Me.PanelMain.Controls.Add(Me._PanelMain_Toolbars_Dock_Area_Left)
        Me.PanelMain.Controls.Add(Me._PanelMain_Toolbars_Dock_Area_Right)
        Me.PanelMain.Controls.Add(Me._PanelMain_Toolbars_Dock_Area_Top)
        Me.PanelMain.Controls.Add(Me._PanelMain_Toolbars_Dock_Area_Bottom)
        Me.PanelMain.Name = "PanelMain"
        '
        'picPdfFile
        '
        Me.picPdfFile.BackColor = System.Drawing.SystemColors.Control
        Me.picPdfFile.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picPdfFile.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.picPdfFile, "picPdfFile")
        Me.picPdfFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picPdfFile.Name = "picPdfFile"
        Me.picPdfFile.TabStop = False
        '
        'picErrorAndInConflict
        '
        Me.picErrorAndInConflict.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.picErrorAndInConflict, "picErrorAndInConflict")
        Me.picErrorAndInConflict.Name = "picErrorAndInConflict"
        Me.picErrorAndInConflict.TabStop = False
        '
        'picInConflict
        '
        Me.picInConflict.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.picInConflict, "picInConflict")
        Me.picInConflict.Name = "picInConflict"
        Me.picInConflict.TabStop = False
        '
        'BatchView
        '
        Me.BatchView.AllowAdd = True
        Me.BatchView.AllowBatchEditing = True
        Me.BatchView.AllowCopyDocument = True
        Me.BatchView.AllowCopyPage = True
        Me.BatchView.AllowDelete = False
        Me.BatchView.AllowDrag = False
        Me.BatchView.AllowMoveDocument = True
        Me.BatchView.AllowMoveFolder = True
        Me.BatchView.AllowMovePage = True
        Me.BatchView.AllowMultiSelect = False
        Me.BatchView.AllowRenameFolder = True
        Me.BatchView.AllowSorting = True
        Me.BatchView.BatchIcon = CType(resources.GetObject("BatchView.BatchIcon"), System.Drawing.Icon)
        Me.BatchView.BatchInvalidIcon = CType(resources.GetObject("BatchView.BatchInvalidIcon"), System.Drawing.Icon)
        Me.BatchView.ColumnCount = 1
        Me.BatchView.DisplayBatchNode = False
        Me.BatchView.DisplayColumnHeaders = True
        Me.BatchView.DisplayPages = False
        Me.BatchView.DisplayRowNumbers = False
        Me.BatchView.DisplayScriptErrorMessages = True
        Me.BatchView.DocumentCutIcon = CType(resources.GetObject("BatchView.DocumentCutIcon"), System.Drawing.Icon)
        Me.BatchView.DocumentIcon = CType(resources.GetObject("BatchView.DocumentIcon"), System.Drawing.Icon)
        Me.BatchView.DocumentInvalidCutIcon = CType(resources.GetObject("BatchView.DocumentInvalidCutIcon"), System.Drawing.Icon)
        Me.BatchView.DocumentInvalidIcon = CType(resources.GetObject("BatchView.DocumentInvalidIcon"), System.Drawing.Icon)
        Me.BatchView.FolderCutIcon = CType(resources.GetObject("BatchView.FolderCutIcon"), System.Drawing.Icon)
        Me.BatchView.FolderIcon = CType(resources.GetObject("BatchView.FolderIcon"), System.Drawing.Icon)
        Me.BatchView.FolderInvalidCutIcon = CType(resources.GetObject("BatchView.FolderInvalidCutIcon"), System.Drawing.Icon)
        Me.BatchView.FolderInvalidIcon = CType(resources.GetObject("BatchView.FolderInvalidIcon"), System.Drawing.Icon)
        Me.BatchView.HeaderText = Nothing
        resources.ApplyResources(Me.BatchView, "BatchView")
        Me.BatchView.MaxRetrySeconds = 0
        Me.BatchView.MilliSecondsBetweenTries = 0
        Me.BatchView.Name = "BatchView"
        Me.BatchView.PageCutIcon = CType(resources.GetObject("BatchView.PageCutIcon"), System.Drawing.Icon)
        Me.BatchView.PageIcon = CType(resources.GetObject("BatchView.PageIcon"), System.Drawing.Icon)
        Me.BatchView.PagePDFIcon = CType(resources.GetObject("BatchView.PagePDFIcon"), System.Drawing.Icon)
        Me.BatchView.RotateImagesOnDisk = False
        Me.BatchView.ScriptEventsEnabled = True
        Me.BatchView.SelectFirstDocumentOnFolderChange = True
        Me.BatchView.SelectFirstPageOnDocumentChange = True
        Me.BatchView.StateMode = Galtarix.Validation.BatchView.Mode.Document
        Me.BatchView.SupportHighAvailability = False
        Me.BatchView.SupportMultiPageTif = True
        Me.BatchView.TrainedDocumentCutIcon = CType(resources.GetObject("BatchView.TrainedDocumentCutIcon"), System.Drawing.Icon)
        Me.BatchView.TrainedDocumentIcon = CType(resources.GetObject("BatchView.TrainedDocumentIcon"), System.Drawing.Icon)
        Me.BatchView.TrainedDocumentInvalidCutIcon = CType(resources.GetObject("BatchView.TrainedDocumentInvalidCutIcon"), System.Drawing.Icon)
        Me.BatchView.TrainedDocumentInvalidIcon = CType(resources.GetObject("BatchView.TrainedDocumentInvalidIcon"), System.Drawing.Icon)
        Me.BatchView.ViewMode = Galtarix.Validation.ViewMode.Document
        '
        'picTrained
        '
        Me.picTrained.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.picTrained, "picTrained")
        Me.picTrained.Name = "picTrained"
        Me.picTrained.TabStop = False
        '
        'Tree_NewSamples
        '
        resources.ApplyResources(Me.Tree_NewSamples, "Tree_NewSamples")
        Me.Tree_NewSamples.Name = "Tree_NewSamples"
        Me.Tree_NewSamples.OcxState = CType(resources.GetObject("Tree_NewSamples.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'picInvoiceError
        '
        Me.picInvoiceError.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.picInvoiceError, "picInvoiceError")
        Me.picInvoiceError.Name = "picInvoiceError"
        Me.picInvoiceError.TabStop = False
        '
        'picInvoice
        '
        Me.picInvoice.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.picInvoice, "picInvoice")
        Me.picInvoice.Name = "picInvoice"
        Me.picInvoice.TabStop = False
        '
        'Tree_Extraction
        '
        resources.ApplyResources(Me.Tree_Extraction, "Tree_Extraction")
        Me.Tree_Extraction.Name = "Tree_Extraction"
        Me.Tree_Extraction.OcxState = CType(resources.GetObject("Tree_Extraction.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'picClassified
        '
        Me.picClassified.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.picClassified, "picClassified")
        Me.picClassified.Name = "picClassified"
        Me.picClassified.TabStop = False
        '
        'picFile
        '
        Me.picFile.BackColor = System.Drawing.SystemColors.Control
        Me.picFile.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picFile.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.picFile, "picFile")
        Me.picFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picFile.Name = "picFile"
        Me.picFile.TabStop = False
        '
        'picImageFile
        '
        Me.picImageFile.BackColor = System.Drawing.SystemColors.Control
        Me.picImageFile.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picImageFile.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.picImageFile, "picImageFile")
        Me.picImageFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picImageFile.Name = "picImageFile"
        Me.picImageFile.TabStop = False
        '
        'picClass
        '
        Me.picClass.BackColor = System.Drawing.SystemColors.Control
        Me.picClass.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picClass.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.picClass, "picClass")
        Me.picClass.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picClass.Name = "picClass"
        Me.picClass.TabStop = False
        '
        'picFileUnknown
        '
        Me.picFileUnknown.BackColor = System.Drawing.SystemColors.Control
        Me.picFileUnknown.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picFileUnknown.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.picFileUnknown, "picFileUnknown")
        Me.picFileUnknown.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picFileUnknown.Name = "picFileUnknown"
        Me.picFileUnknown.TabStop = False
        '
        'picTrain
        '
        Me.picTrain.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.picTrain, "picTrain")
        Me.picTrain.Name = "picTrain"
        Me.picTrain.TabStop = False
        '
        '_PanelMain_Toolbars_Dock_Area_Left
        '
        Me._PanelMain_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._PanelMain_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._PanelMain_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._PanelMain_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._PanelMain_Toolbars_Dock_Area_Left, "_PanelMain_Toolbars_Dock_Area_Left")
        Me._PanelMain_Toolbars_Dock_Area_Left.Name = "_PanelMain_Toolbars_Dock_Area_Left"
        Me._PanelMain_Toolbars_Dock_Area_Left.ToolbarsManager = Me.utmFileLists
        '
        'utmFileLists
        '
        Me.utmFileLists.AlwaysShowMenusExpanded = Infragistics.Win.DefaultableBoolean.[True]
        Me.utmFileLists.DesignerFlags = 1
        Me.utmFileLists.DockWithinContainer = Me.PanelMain
        Me.utmFileLists.ImageListLarge = Me.ImageList1
        Me.utmFileLists.ImageListSmall = Me.ImageList1
        OptionSet2.AllowAllUp = False
        OptionSet3.AllowAllUp = False
        Me.utmFileLists.OptionSets.Add(OptionSet1)
        Me.utmFileLists.OptionSets.Add(OptionSet2)
        Me.utmFileLists.OptionSets.Add(OptionSet3)
        Me.utmFileLists.ShowFullMenusDelay = 500
        Me.utmFileLists.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2000
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        ComboBoxTool5.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ComboBoxTool5.SharedProps, "ComboBoxTool5.SharedProps")
        ComboBoxTool5.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ComboBoxTool6.SharedProps, "ComboBoxTool6.SharedProps")
        ComboBoxTool6.ForceApplyResources = "SharedProps"
        ButtonTool119.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool119.SharedProps, "ButtonTool119.SharedProps")
        ButtonTool119.ForceApplyResources = "SharedProps"
        ButtonTool120.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool120.SharedProps, "ButtonTool120.SharedProps")
        ButtonTool120.ForceApplyResources = "SharedProps"
        resources.ApplyResources(StateButtonTool13.SharedProps, "StateButtonTool13.SharedProps")
        StateButtonTool13.ForceApplyResources = "SharedProps"
        resources.ApplyResources(StateButtonTool14.SharedProps, "StateButtonTool14.SharedProps")
        StateButtonTool14.ForceApplyResources = "SharedProps"
        StateButtonTool15.Checked = True
        resources.ApplyResources(StateButtonTool15.SharedProps, "StateButtonTool15.SharedProps")
        StateButtonTool15.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool121.SharedProps, "ButtonTool121.SharedProps")
        ButtonTool121.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool122.SharedProps, "ButtonTool122.SharedProps")
        ButtonTool122.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool123.SharedProps, "ButtonTool123.SharedProps")
        ButtonTool123.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool16.SharedProps, "ButtonTool16.SharedProps")
        ButtonTool16.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool124.SharedProps, "ButtonTool124.SharedProps")
        ButtonTool124.ForceApplyResources = "SharedProps"
        ButtonTool125.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool125.SharedProps, "ButtonTool125.SharedProps")
        ButtonTool125.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool126.SharedProps, "ButtonTool126.SharedProps")
        ButtonTool126.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool127.SharedProps, "ButtonTool127.SharedProps")
        ButtonTool127.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool128.SharedProps, "ButtonTool128.SharedProps")
        ButtonTool128.ForceApplyResources = "SharedProps"
        ButtonTool129.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool129.SharedProps, "ButtonTool129.SharedProps")
        ButtonTool129.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool130.SharedProps, "ButtonTool130.SharedProps")
        ButtonTool130.ForceApplyResources = "SharedProps"
        resources.ApplyResources(StateButtonTool16.SharedProps, "StateButtonTool16.SharedProps")
        StateButtonTool16.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool131.SharedProps, "ButtonTool131.SharedProps")
        ButtonTool131.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool132.SharedProps, "ButtonTool132.SharedProps")
        ButtonTool132.ForceApplyResources = "SharedProps"
        ButtonTool133.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool133.SharedProps, "ButtonTool133.SharedProps")
        ButtonTool133.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool134.SharedProps, "ButtonTool134.SharedProps")
        ButtonTool134.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool135.SharedProps, "ButtonTool135.SharedProps")
        ButtonTool135.ForceApplyResources = "SharedProps"
        resources.ApplyResources(StateButtonTool17.SharedProps, "StateButtonTool17.SharedProps")
        StateButtonTool17.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool3.SharedProps, "ButtonTool3.SharedProps")
        ButtonTool3.ForceApplyResources = "SharedProps"
        ButtonTool136.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool136.SharedProps, "ButtonTool136.SharedProps")
        ButtonTool136.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool137.SharedProps, "ButtonTool137.SharedProps")
        ButtonTool137.ForceApplyResources = "SharedProps"
        PopupMenuTool2.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(PopupMenuTool2.SharedProps, "PopupMenuTool2.SharedProps")
        PopupMenuTool2.ForceApplyResources = "SharedProps"
        resources.ApplyResources(StateButtonTool18.SharedProps, "StateButtonTool18.SharedProps")
        StateButtonTool18.ForceApplyResources = "SharedProps"
        StateButtonTool1.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(StateButtonTool1.SharedProps, "StateButtonTool1.SharedProps")
        StateButtonTool1.ForceApplyResources = "SharedProps"
        resources.ApplyResources(StateButtonTool3.SharedProps, "StateButtonTool3.SharedProps")
        StateButtonTool3.ForceApplyResources = "SharedProps"
        ButtonTool37.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool37.SharedProps, "ButtonTool37.SharedProps")
        ButtonTool37.ForceApplyResources = "SharedProps"
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ComboBoxTool5, ComboBoxTool6, ButtonTool119, ButtonTool120, StateButtonTool13, StateButtonTool14, StateButtonTool15, ButtonTool121, ButtonTool122, ButtonTool123, ButtonTool16, ButtonTool124, ButtonTool125, ButtonTool126, ButtonTool127, ButtonTool128, ButtonTool129, ButtonTool130, StateButtonTool16, ButtonTool131, ButtonTool132, ButtonTool133, ButtonTool134, ButtonTool135, StateButtonTool17, ButtonTool3, ButtonTool136, ButtonTool137, PopupMenuTool2, StateButtonTool18, StateButtonTool1, StateButtonTool3, ButtonTool37})
        UltraToolbar1.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockTop = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.BorderStyleDocked = Infragistics.Win.UIElementBorderStyle.Etched
        UltraToolbar1.Settings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[True]
        UltraToolbar1.Settings.GrabHandleStyle = Infragistics.Win.UltraWinToolbars.GrabHandleStyle.NoGlyph
        UltraToolbar1.ShowInToolbarList = False
        UltraToolbar2.DockedColumn = 0
        UltraToolbar2.DockedRow = 1
        resources.ApplyResources(PopupMenuTool28.SharedProps, "PopupMenuTool28.SharedProps")
        PopupMenuTool28.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool29.SharedProps, "PopupMenuTool29.SharedProps")
        PopupMenuTool29.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool30.SharedProps, "PopupMenuTool30.SharedProps")
        PopupMenuTool30.ForceApplyResources = "SharedProps"
        UltraToolbar2.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool28, PopupMenuTool29, PopupMenuTool30})
        UltraToolbar2.ShowInToolbarList = False
        UltraToolbar2.Visible = False
        Me.utmFileLists.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1, UltraToolbar2})
        Appearance45.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        resources.ApplyResources(Appearance45.FontData, "Appearance45.FontData")
        resources.ApplyResources(Appearance45, "Appearance45")
        Appearance45.ForceApplyResources = "FontData|"
        ComboBoxTool7.EditAppearance = Appearance45
        resources.ApplyResources(ComboBoxTool7.SharedProps, "ComboBoxTool7.SharedProps")
        ComboBoxTool7.SharedProps.ShowInCustomizer = False
        ComboBoxTool7.SharedProps.Width = 210
        ComboBoxTool7.ValueList = ValueList1
        ComboBoxTool7.ForceApplyResources = "SharedProps"
        Appearance46.BackColor = System.Drawing.Color.WhiteSmoke
        resources.ApplyResources(Appearance46.FontData, "Appearance46.FontData")
        resources.ApplyResources(Appearance46, "Appearance46")
        Appearance46.ForceApplyResources = "FontData|"
        PopupMenuTool31.Settings.Appearance = Appearance46
        Appearance47.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        resources.ApplyResources(Appearance47.FontData, "Appearance47.FontData")
        resources.ApplyResources(Appearance47, "Appearance47")
        Appearance47.ForceApplyResources = "FontData|"
        PopupMenuTool31.Settings.HotTrackAppearance = Appearance47
        Appearance48.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Appearance48.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Appearance48.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        resources.ApplyResources(Appearance48.FontData, "Appearance48.FontData")
        resources.ApplyResources(Appearance48, "Appearance48")
        Appearance48.ForceApplyResources = "FontData|"
        PopupMenuTool31.Settings.IconAreaAppearance = Appearance48
        resources.ApplyResources(PopupMenuTool31.SharedProps, "PopupMenuTool31.SharedProps")
        PopupMenuTool31.SharedProps.ShowInCustomizer = False
        ButtonTool140.InstanceProps.IsFirstInGroup = True
        PopupMenuTool31.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool138, ButtonTool139, ButtonTool140, ButtonTool141, ButtonTool142})
        PopupMenuTool31.ForceApplyResources = "SharedProps"
        Appearance49.Image = CType(resources.GetObject("Appearance49.Image"), Object)
        resources.ApplyResources(Appearance49.FontData, "Appearance49.FontData")
        resources.ApplyResources(Appearance49, "Appearance49")
        Appearance49.ForceApplyResources = "FontData|"
        ButtonTool143.SharedProps.AppearancesSmall.Appearance = Appearance49
        resources.ApplyResources(ButtonTool143.SharedProps, "ButtonTool143.SharedProps")
        ButtonTool143.SharedProps.Shortcut = System.Windows.Forms.Shortcut.ShiftDel
        ButtonTool143.SharedProps.ShowInCustomizer = False
        ButtonTool143.ForceApplyResources = "SharedProps"
        Appearance50.Image = CType(resources.GetObject("Appearance50.Image"), Object)
        resources.ApplyResources(Appearance50.FontData, "Appearance50.FontData")
        resources.ApplyResources(Appearance50, "Appearance50")
        Appearance50.ForceApplyResources = "FontData|"
        ButtonTool144.SharedProps.AppearancesSmall.Appearance = Appearance50
        resources.ApplyResources(ButtonTool144.SharedProps, "ButtonTool144.SharedProps")
        ButtonTool144.SharedProps.ShowInCustomizer = False
        ButtonTool144.ForceApplyResources = "SharedProps"
        Appearance51.Image = CType(resources.GetObject("Appearance51.Image"), Object)
        resources.ApplyResources(Appearance51.FontData, "Appearance51.FontData")
        resources.ApplyResources(Appearance51, "Appearance51")
        Appearance51.ForceApplyResources = "FontData|"
        ButtonTool145.SharedProps.AppearancesSmall.Appearance = Appearance51
        resources.ApplyResources(ButtonTool145.SharedProps, "ButtonTool145.SharedProps")
        ButtonTool145.SharedProps.ShowInCustomizer = False
        ButtonTool145.ForceApplyResources = "SharedProps"
        Appearance52.Image = CType(resources.GetObject("Appearance52.Image"), Object)
        resources.ApplyResources(Appearance52.FontData, "Appearance52.FontData")
        resources.ApplyResources(Appearance52, "Appearance52")
        Appearance52.ForceApplyResources = "FontData|"
        ButtonTool146.SharedProps.AppearancesSmall.Appearance = Appearance52
        resources.ApplyResources(ButtonTool146.SharedProps, "ButtonTool146.SharedProps")
        ButtonTool146.ForceApplyResources = "SharedProps"
        Appearance53.Image = CType(resources.GetObject("Appearance53.Image"), Object)
        resources.ApplyResources(Appearance53.FontData, "Appearance53.FontData")
        resources.ApplyResources(Appearance53, "Appearance53")
        Appearance53.ForceApplyResources = "FontData|"
        ButtonTool147.SharedProps.AppearancesSmall.Appearance = Appearance53
        resources.ApplyResources(ButtonTool147.SharedProps, "ButtonTool147.SharedProps")
        ButtonTool147.ForceApplyResources = "SharedProps"
        Appearance54.Image = CType(resources.GetObject("Appearance54.Image"), Object)
        Appearance54.ImageHAlign = Infragistics.Win.HAlign.Right
        resources.ApplyResources(Appearance54, "Appearance54")
        resources.ApplyResources(Appearance54.FontData, "Appearance54.FontData")
        Appearance54.ForceApplyResources = "FontData|"
        ButtonTool148.SharedProps.AppearancesSmall.AppearanceOnToolbar = Appearance54
        resources.ApplyResources(ButtonTool148.SharedProps, "ButtonTool148.SharedProps")
        ButtonTool148.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        ButtonTool148.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool32.SharedProps, "PopupMenuTool32.SharedProps")
        resources.ApplyResources(ButtonTool33.SharedProps, "ButtonTool33.SharedProps")
        ButtonTool33.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool34.SharedProps, "ButtonTool34.SharedProps")
        ButtonTool34.ForceApplyResources = "SharedProps"
        PopupMenuTool32.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool149, ButtonTool33, ButtonTool34})
        PopupMenuTool32.ForceApplyResources = "SharedProps"
        Appearance55.Image = CType(resources.GetObject("Appearance55.Image"), Object)
        resources.ApplyResources(Appearance55.FontData, "Appearance55.FontData")
        resources.ApplyResources(Appearance55, "Appearance55")
        Appearance55.ForceApplyResources = "FontData|"
        ButtonTool150.SharedProps.AppearancesSmall.Appearance = Appearance55
        resources.ApplyResources(ButtonTool150.SharedProps, "ButtonTool150.SharedProps")
        ButtonTool150.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool33.SharedProps, "PopupMenuTool33.SharedProps")
        ButtonTool153.InstanceProps.IsFirstInGroup = True
        PopupMenuTool33.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool151, ButtonTool152, ButtonTool153, ButtonTool154})
        PopupMenuTool33.ForceApplyResources = "SharedProps"
        Appearance56.Image = CType(resources.GetObject("Appearance56.Image"), Object)
        resources.ApplyResources(Appearance56.FontData, "Appearance56.FontData")
        resources.ApplyResources(Appearance56, "Appearance56")
        Appearance56.ForceApplyResources = "FontData|"
        ButtonTool155.SharedProps.AppearancesSmall.Appearance = Appearance56
        resources.ApplyResources(ButtonTool155.SharedProps, "ButtonTool155.SharedProps")
        ButtonTool155.ForceApplyResources = "SharedProps"
        Appearance57.Image = CType(resources.GetObject("Appearance57.Image"), Object)
        resources.ApplyResources(Appearance57.FontData, "Appearance57.FontData")
        resources.ApplyResources(Appearance57, "Appearance57")
        Appearance57.ForceApplyResources = "FontData|"
        ButtonTool156.SharedProps.AppearancesSmall.Appearance = Appearance57
        resources.ApplyResources(ButtonTool156.SharedProps, "ButtonTool156.SharedProps")
        ButtonTool156.ForceApplyResources = "SharedProps"
        Appearance58.Image = CType(resources.GetObject("Appearance58.Image"), Object)
        resources.ApplyResources(Appearance58.FontData, "Appearance58.FontData")
        resources.ApplyResources(Appearance58, "Appearance58")
        Appearance58.ForceApplyResources = "FontData|"
        ButtonTool157.SharedProps.AppearancesSmall.Appearance = Appearance58
        resources.ApplyResources(ButtonTool157.SharedProps, "ButtonTool157.SharedProps")
        ButtonTool157.ForceApplyResources = "SharedProps"
        Appearance59.Image = CType(resources.GetObject("Appearance59.Image"), Object)
        resources.ApplyResources(Appearance59.FontData, "Appearance59.FontData")
        resources.ApplyResources(Appearance59, "Appearance59")
        Appearance59.ForceApplyResources = "FontData|"
        ButtonTool158.SharedProps.AppearancesSmall.Appearance = Appearance59
        resources.ApplyResources(ButtonTool158.SharedProps, "ButtonTool158.SharedProps")
        ButtonTool158.ForceApplyResources = "SharedProps"
        Appearance60.Image = CType(resources.GetObject("Appearance60.Image"), Object)
        resources.ApplyResources(Appearance60.FontData, "Appearance60.FontData")
        resources.ApplyResources(Appearance60, "Appearance60")
        Appearance60.ForceApplyResources = "FontData|"
        ButtonTool159.SharedProps.AppearancesSmall.Appearance = Appearance60
        resources.ApplyResources(ButtonTool159.SharedProps, "ButtonTool159.SharedProps")
        ButtonTool159.ForceApplyResources = "SharedProps"
        Appearance61.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        resources.ApplyResources(Appearance61.FontData, "Appearance61.FontData")
        resources.ApplyResources(Appearance61, "Appearance61")
        Appearance61.ForceApplyResources = "FontData|"
        ComboBoxTool8.EditAppearance = Appearance61
        resources.ApplyResources(ComboBoxTool8.SharedProps, "ComboBoxTool8.SharedProps")
        ComboBoxTool8.SharedProps.Width = 210
        Appearance62.Image = 0
        resources.ApplyResources(Appearance62.FontData, "Appearance62.FontData")
        resources.ApplyResources(Appearance62, "Appearance62")
        Appearance62.ForceApplyResources = "FontData|"
        ValueList2.Appearance = Appearance62
        ComboBoxTool8.ValueList = ValueList2
        ComboBoxTool8.ForceApplyResources = "SharedProps"
        Appearance63.Image = CType(resources.GetObject("Appearance63.Image"), Object)
        resources.ApplyResources(Appearance63.FontData, "Appearance63.FontData")
        resources.ApplyResources(Appearance63, "Appearance63")
        Appearance63.ForceApplyResources = "FontData|"
        StateButtonTool19.SharedProps.AppearancesSmall.Appearance = Appearance63
        resources.ApplyResources(StateButtonTool19.SharedProps, "StateButtonTool19.SharedProps")
        StateButtonTool19.ForceApplyResources = "SharedProps"
        Appearance64.Image = CType(resources.GetObject("Appearance64.Image"), Object)
        resources.ApplyResources(Appearance64.FontData, "Appearance64.FontData")
        resources.ApplyResources(Appearance64, "Appearance64")
        Appearance64.ForceApplyResources = "FontData|"
        PopupMenuTool34.SharedProps.AppearancesSmall.Appearance = Appearance64
        resources.ApplyResources(PopupMenuTool34.SharedProps, "PopupMenuTool34.SharedProps")
        PopupMenuTool34.ForceApplyResources = "SharedProps"
        Appearance65.Image = CType(resources.GetObject("Appearance65.Image"), Object)
        resources.ApplyResources(Appearance65.FontData, "Appearance65.FontData")
        resources.ApplyResources(Appearance65, "Appearance65")
        Appearance65.ForceApplyResources = "FontData|"
        ButtonTool160.SharedProps.AppearancesSmall.Appearance = Appearance65
        resources.ApplyResources(ButtonTool160.SharedProps, "ButtonTool160.SharedProps")
        ButtonTool160.ForceApplyResources = "SharedProps"
        Appearance66.Image = CType(resources.GetObject("Appearance66.Image"), Object)
        resources.ApplyResources(Appearance66.FontData, "Appearance66.FontData")
        resources.ApplyResources(Appearance66, "Appearance66")
        Appearance66.ForceApplyResources = "FontData|"
        ButtonTool161.SharedProps.AppearancesSmall.Appearance = Appearance66
        resources.ApplyResources(ButtonTool161.SharedProps, "ButtonTool161.SharedProps")
        ButtonTool161.ForceApplyResources = "SharedProps"
        Appearance67.Image = CType(resources.GetObject("Appearance67.Image"), Object)
        resources.ApplyResources(Appearance67.FontData, "Appearance67.FontData")
        resources.ApplyResources(Appearance67, "Appearance67")
        Appearance67.ForceApplyResources = "FontData|"
        StateButtonTool20.SharedProps.AppearancesSmall.Appearance = Appearance67
        resources.ApplyResources(StateButtonTool20.SharedProps, "StateButtonTool20.SharedProps")
        StateButtonTool20.ForceApplyResources = "SharedProps"
        Appearance68.Image = CType(resources.GetObject("Appearance68.Image"), Object)
        resources.ApplyResources(Appearance68.FontData, "Appearance68.FontData")
        resources.ApplyResources(Appearance68, "Appearance68")
        Appearance68.ForceApplyResources = "FontData|"
        ButtonTool162.SharedProps.AppearancesSmall.Appearance = Appearance68
        resources.ApplyResources(ButtonTool162.SharedProps, "ButtonTool162.SharedProps")
        ButtonTool162.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool35.SharedProps, "PopupMenuTool35.SharedProps")
        ButtonTool164.InstanceProps.IsFirstInGroup = True
        PopupMenuTool35.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool163, ButtonTool6, ButtonTool164})
        PopupMenuTool35.ForceApplyResources = "SharedProps"
        Appearance69.Image = CType(resources.GetObject("Appearance69.Image"), Object)
        resources.ApplyResources(Appearance69.FontData, "Appearance69.FontData")
        resources.ApplyResources(Appearance69, "Appearance69")
        Appearance69.ForceApplyResources = "FontData|"
        ButtonTool165.SharedProps.AppearancesSmall.Appearance = Appearance69
        resources.ApplyResources(ButtonTool165.SharedProps, "ButtonTool165.SharedProps")
        ButtonTool165.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F10
        ButtonTool165.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool36.SharedProps, "PopupMenuTool36.SharedProps")
        resources.ApplyResources(ButtonTool166.SharedProps, "ButtonTool166.SharedProps")
        ButtonTool166.ForceApplyResources = "SharedProps"
        PopupMenuTool37.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(PopupMenuTool37.SharedProps, "PopupMenuTool37.SharedProps")
        PopupMenuTool37.ForceApplyResources = "SharedProps"
        PopupMenuTool38.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(PopupMenuTool38.SharedProps, "PopupMenuTool38.SharedProps")
        PopupMenuTool38.ForceApplyResources = "SharedProps"
        ButtonTool167.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool167.SharedProps, "ButtonTool167.SharedProps")
        ButtonTool167.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool168.SharedProps, "ButtonTool168.SharedProps")
        ButtonTool168.ForceApplyResources = "SharedProps"
        ButtonTool169.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool169.SharedProps, "ButtonTool169.SharedProps")
        ButtonTool169.ForceApplyResources = "SharedProps"
        ButtonTool170.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool170.SharedProps, "ButtonTool170.SharedProps")
        ButtonTool170.ForceApplyResources = "SharedProps"
        PopupMenuTool36.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool166, PopupMenuTool37, PopupMenuTool38, ButtonTool167, ButtonTool168, ButtonTool169, ButtonTool170})
        PopupMenuTool36.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool39.SharedProps, "PopupMenuTool39.SharedProps")
        PopupMenuTool40.InstanceProps.IsFirstInGroup = True
        PopupMenuTool41.InstanceProps.IsFirstInGroup = True
        ButtonTool173.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool173.SharedProps, "ButtonTool173.SharedProps")
        ButtonTool173.ForceApplyResources = "SharedProps"
        ButtonTool175.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool175.SharedProps, "ButtonTool175.SharedProps")
        ButtonTool175.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool176.SharedProps, "ButtonTool176.SharedProps")
        ButtonTool176.ForceApplyResources = "SharedProps"
        ButtonTool177.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool177.SharedProps, "ButtonTool177.SharedProps")
        ButtonTool177.ForceApplyResources = "SharedProps"
        ButtonTool179.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool179.SharedProps, "ButtonTool179.SharedProps")
        ButtonTool179.ForceApplyResources = "SharedProps"
        ButtonTool28.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool28.SharedProps, "ButtonTool28.SharedProps")
        ButtonTool28.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool31.SharedProps, "ButtonTool31.SharedProps")
        ButtonTool31.ForceApplyResources = "SharedProps"
        PopupMenuTool39.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool171, ButtonTool172, PopupMenuTool40, PopupMenuTool41, PopupMenuTool42, ButtonTool173, ButtonTool174, ButtonTool175, ButtonTool176, ButtonTool177, ButtonTool178, ButtonTool179, ButtonTool28, ButtonTool31})
        PopupMenuTool39.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool43.SharedProps, "PopupMenuTool43.SharedProps")
        resources.ApplyResources(ButtonTool180.SharedProps, "ButtonTool180.SharedProps")
        ButtonTool180.ForceApplyResources = "SharedProps"
        PopupMenuTool44.InstanceProps.IsFirstInGroup = True
        PopupMenuTool45.InstanceProps.IsFirstInGroup = True
        ButtonTool181.InstanceProps.IsFirstInGroup = True
        ButtonTool183.InstanceProps.IsFirstInGroup = True
        ButtonTool185.InstanceProps.IsFirstInGroup = True
        ButtonTool27.InstanceProps.IsFirstInGroup = True
        PopupMenuTool43.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool180, PopupMenuTool44, PopupMenuTool45, PopupMenuTool46, ButtonTool181, ButtonTool182, ButtonTool183, ButtonTool184, ButtonTool185, ButtonTool186, ButtonTool27, ButtonTool32})
        PopupMenuTool43.ForceApplyResources = "SharedProps"
        Appearance70.Image = CType(resources.GetObject("Appearance70.Image"), Object)
        resources.ApplyResources(Appearance70.FontData, "Appearance70.FontData")
        resources.ApplyResources(Appearance70, "Appearance70")
        Appearance70.ForceApplyResources = "FontData|"
        ButtonTool187.SharedProps.AppearancesSmall.Appearance = Appearance70
        resources.ApplyResources(ButtonTool187.SharedProps, "ButtonTool187.SharedProps")
        ButtonTool187.ForceApplyResources = "SharedProps"
        Appearance71.Image = CType(resources.GetObject("Appearance71.Image"), Object)
        resources.ApplyResources(Appearance71.FontData, "Appearance71.FontData")
        resources.ApplyResources(Appearance71, "Appearance71")
        Appearance71.ForceApplyResources = "FontData|"
        ButtonTool188.SharedProps.AppearancesSmall.Appearance = Appearance71
        resources.ApplyResources(ButtonTool188.SharedProps, "ButtonTool188.SharedProps")
        ButtonTool188.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool47.SharedProps, "PopupMenuTool47.SharedProps")
        PopupMenuTool48.InstanceProps.IsFirstInGroup = True
        PopupMenuTool49.InstanceProps.IsFirstInGroup = True
        ButtonTool189.InstanceProps.IsFirstInGroup = True
        ButtonTool191.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool191.SharedProps, "ButtonTool191.SharedProps")
        ButtonTool191.ForceApplyResources = "SharedProps"
        ButtonTool192.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool193.SharedProps, "ButtonTool193.SharedProps")
        ButtonTool193.ForceApplyResources = "SharedProps"
        ButtonTool194.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool194.SharedProps, "ButtonTool194.SharedProps")
        ButtonTool194.ForceApplyResources = "SharedProps"
        ButtonTool195.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool196.SharedProps, "ButtonTool196.SharedProps")
        ButtonTool196.ForceApplyResources = "SharedProps"
        ButtonTool35.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool30.SharedProps, "ButtonTool30.SharedProps")
        ButtonTool30.ForceApplyResources = "SharedProps"
        PopupMenuTool47.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool48, PopupMenuTool49, ButtonTool189, ButtonTool190, ButtonTool191, ButtonTool192, ButtonTool193, ButtonTool194, ButtonTool195, ButtonTool196, ButtonTool35, ButtonTool30})
        PopupMenuTool47.ForceApplyResources = "SharedProps"
        Appearance72.Image = CType(resources.GetObject("Appearance72.Image"), Object)
        resources.ApplyResources(Appearance72.FontData, "Appearance72.FontData")
        resources.ApplyResources(Appearance72, "Appearance72")
        Appearance72.ForceApplyResources = "FontData|"
        StateButtonTool21.SharedProps.AppearancesSmall.Appearance = Appearance72
        resources.ApplyResources(StateButtonTool21.SharedProps, "StateButtonTool21.SharedProps")
        StateButtonTool21.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool197.SharedProps, "ButtonTool197.SharedProps")
        ButtonTool197.ForceApplyResources = "SharedProps"
        Appearance73.Image = My.Resources.Cut_16
        resources.ApplyResources(Appearance73.FontData, "Appearance73.FontData")
        resources.ApplyResources(Appearance73, "Appearance73")
        Appearance73.ForceApplyResources = "FontData|"
        ButtonTool198.SharedProps.AppearancesSmall.Appearance = Appearance73
        resources.ApplyResources(ButtonTool198.SharedProps, "ButtonTool198.SharedProps")
        ButtonTool198.ForceApplyResources = "SharedProps"
        Appearance74.Image = My.Resources.Delete_256_16
        resources.ApplyResources(Appearance74.FontData, "Appearance74.FontData")
        resources.ApplyResources(Appearance74, "Appearance74")
        Appearance74.ForceApplyResources = "FontData|"
        ButtonTool199.SharedProps.AppearancesSmall.Appearance = Appearance74
        resources.ApplyResources(ButtonTool199.SharedProps, "ButtonTool199.SharedProps")
        ButtonTool199.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool200.SharedProps, "ButtonTool200.SharedProps")
        ButtonTool200.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool201.SharedProps, "ButtonTool201.SharedProps")
        ButtonTool201.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool202.SharedProps, "ButtonTool202.SharedProps")
        ButtonTool202.ForceApplyResources = "SharedProps"
        Appearance75.Image = My.Resources.Copy_16
        resources.ApplyResources(Appearance75.FontData, "Appearance75.FontData")
        resources.ApplyResources(Appearance75, "Appearance75")
        Appearance75.ForceApplyResources = "FontData|"
        ButtonTool203.SharedProps.AppearancesSmall.Appearance = Appearance75
        resources.ApplyResources(ButtonTool203.SharedProps, "ButtonTool203.SharedProps")
        ButtonTool203.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool204.SharedProps, "ButtonTool204.SharedProps")
        ButtonTool204.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool205.SharedProps, "ButtonTool205.SharedProps")
        ButtonTool205.ForceApplyResources = "SharedProps"
        Appearance76.Image = My.Resources.Paste_16
        resources.ApplyResources(Appearance76.FontData, "Appearance76.FontData")
        resources.ApplyResources(Appearance76, "Appearance76")
        Appearance76.ForceApplyResources = "FontData|"
        ButtonTool206.SharedProps.AppearancesSmall.Appearance = Appearance76
        resources.ApplyResources(ButtonTool206.SharedProps, "ButtonTool206.SharedProps")
        ButtonTool206.ForceApplyResources = "SharedProps"
        Appearance77.Image = CType(resources.GetObject("Appearance77.Image"), Object)
        resources.ApplyResources(Appearance77.FontData, "Appearance77.FontData")
        resources.ApplyResources(Appearance77, "Appearance77")
        Appearance77.ForceApplyResources = "FontData|"
        ButtonTool207.SharedProps.AppearancesSmall.Appearance = Appearance77
        resources.ApplyResources(ButtonTool207.SharedProps, "ButtonTool207.SharedProps")
        ButtonTool207.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool50.SharedProps, "PopupMenuTool50.SharedProps")
        PopupMenuTool50.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool208, ButtonTool36, ButtonTool39})
        PopupMenuTool50.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool209.SharedProps, "ButtonTool209.SharedProps")
        ButtonTool209.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool51.SharedProps, "PopupMenuTool51.SharedProps")
        ButtonTool212.InstanceProps.IsFirstInGroup = True
        ButtonTool213.InstanceProps.IsFirstInGroup = True
        ButtonTool214.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool25.SharedProps, "ButtonTool25.SharedProps")
        ButtonTool25.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool24.SharedProps, "ButtonTool24.SharedProps")
        ButtonTool24.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool26.SharedProps, "ButtonTool26.SharedProps")
        ButtonTool26.ForceApplyResources = "SharedProps"
        ButtonTool10.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool10.SharedProps, "ButtonTool10.SharedProps")
        ButtonTool10.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool11.SharedProps, "ButtonTool11.SharedProps")
        ButtonTool11.ForceApplyResources = "SharedProps"
        PopupMenuTool51.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool210, ButtonTool211, ButtonTool7, ButtonTool212, ButtonTool213, ButtonTool214, ButtonTool215, ButtonTool25, ButtonTool216, ButtonTool24, ButtonTool217, ButtonTool26, ButtonTool218, ButtonTool10, ButtonTool11})
        PopupMenuTool51.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool52.SharedProps, "PopupMenuTool52.SharedProps")
        PopupMenuTool52.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool53, ButtonTool219, ButtonTool220, ButtonTool221})
        PopupMenuTool52.ForceApplyResources = "SharedProps"
        Appearance78.Image = CType(resources.GetObject("Appearance78.Image"), Object)
        resources.ApplyResources(Appearance78.FontData, "Appearance78.FontData")
        resources.ApplyResources(Appearance78, "Appearance78")
        Appearance78.ForceApplyResources = "FontData|"
        ButtonTool223.SharedProps.AppearancesSmall.Appearance = Appearance78
        resources.ApplyResources(ButtonTool223.SharedProps, "ButtonTool223.SharedProps")
        ButtonTool223.ForceApplyResources = "SharedProps"
        Appearance79.Image = CType(resources.GetObject("Appearance79.Image"), Object)
        resources.ApplyResources(Appearance79.FontData, "Appearance79.FontData")
        resources.ApplyResources(Appearance79, "Appearance79")
        Appearance79.ForceApplyResources = "FontData|"
        ButtonTool224.SharedProps.AppearancesSmall.Appearance = Appearance79
        resources.ApplyResources(ButtonTool224.SharedProps, "ButtonTool224.SharedProps")
        ButtonTool224.ForceApplyResources = "SharedProps"
        Appearance80.Image = CType(resources.GetObject("Appearance80.Image"), Object)
        resources.ApplyResources(Appearance80.FontData, "Appearance80.FontData")
        resources.ApplyResources(Appearance80, "Appearance80")
        Appearance80.ForceApplyResources = "FontData|"
        ButtonTool225.SharedProps.AppearancesSmall.Appearance = Appearance80
        resources.ApplyResources(ButtonTool225.SharedProps, "ButtonTool225.SharedProps")
        ButtonTool225.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool226.SharedProps, "ButtonTool226.SharedProps")
        ButtonTool226.SharedProps.Shortcut = System.Windows.Forms.Shortcut.ShiftF5
        ButtonTool226.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool227.SharedProps, "ButtonTool227.SharedProps")
        ButtonTool227.SharedProps.Shortcut = System.Windows.Forms.Shortcut.ShiftF6
        ButtonTool227.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool228.SharedProps, "ButtonTool228.SharedProps")
        ButtonTool228.SharedProps.Shortcut = System.Windows.Forms.Shortcut.ShiftF7
        ButtonTool228.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool54.SharedProps, "PopupMenuTool54.SharedProps")
        PopupMenuTool54.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool229.SharedProps, "ButtonTool229.SharedProps")
        ButtonTool229.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F3
        ButtonTool229.ForceApplyResources = "SharedProps"
        Appearance81.Image = My.Resources.AddMultiplePages
        resources.ApplyResources(Appearance81.FontData, "Appearance81.FontData")
        resources.ApplyResources(Appearance81, "Appearance81")
        Appearance81.ForceApplyResources = "FontData|"
        ButtonTool230.SharedProps.AppearancesSmall.Appearance = Appearance81
        resources.ApplyResources(ButtonTool230.SharedProps, "ButtonTool230.SharedProps")
        ButtonTool230.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool231.SharedProps, "ButtonTool231.SharedProps")
        ButtonTool231.ForceApplyResources = "SharedProps"
        Appearance82.Image = My.Resources.Folder_Extract
        resources.ApplyResources(Appearance82.FontData, "Appearance82.FontData")
        resources.ApplyResources(Appearance82, "Appearance82")
        Appearance82.ForceApplyResources = "FontData|"
        ButtonTool232.SharedProps.AppearancesSmall.Appearance = Appearance82
        resources.ApplyResources(ButtonTool232.SharedProps, "ButtonTool232.SharedProps")
        ButtonTool232.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool233.SharedProps, "ButtonTool233.SharedProps")
        ButtonTool233.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool234.SharedProps, "ButtonTool234.SharedProps")
        ButtonTool234.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlF6
        ButtonTool234.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool235.SharedProps, "ButtonTool235.SharedProps")
        ButtonTool235.ForceApplyResources = "SharedProps"
        StateButtonTool22.OptionSetKey = "NewSamples"
        Appearance83.Image = My.Resources.OpenNewSamplesGeneric_256_16
        resources.ApplyResources(Appearance83.FontData, "Appearance83.FontData")
        resources.ApplyResources(Appearance83, "Appearance83")
        Appearance83.ForceApplyResources = "FontData|"
        StateButtonTool22.SharedProps.AppearancesSmall.Appearance = Appearance83
        resources.ApplyResources(StateButtonTool22.SharedProps, "StateButtonTool22.SharedProps")
        StateButtonTool22.ForceApplyResources = "SharedProps"
        StateButtonTool23.OptionSetKey = "NewSamples"
        Appearance84.Image = My.Resources.OpenNewSamplesSpecific_256_16
        resources.ApplyResources(Appearance84.FontData, "Appearance84.FontData")
        resources.ApplyResources(Appearance84, "Appearance84")
        Appearance84.ForceApplyResources = "FontData|"
        StateButtonTool23.SharedProps.AppearancesSmall.Appearance = Appearance84
        resources.ApplyResources(StateButtonTool23.SharedProps, "StateButtonTool23.SharedProps")
        StateButtonTool23.ForceApplyResources = "SharedProps"
        StateButtonTool24.Checked = True
        StateButtonTool24.OptionSetKey = "NewSamples"
        Appearance85.Image = My.Resources.CloseNewSamples_16_256
        resources.ApplyResources(Appearance85.FontData, "Appearance85.FontData")
        resources.ApplyResources(Appearance85, "Appearance85")
        Appearance85.ForceApplyResources = "FontData|"
        StateButtonTool24.SharedProps.AppearancesSmall.Appearance = Appearance85
        resources.ApplyResources(StateButtonTool24.SharedProps, "StateButtonTool24.SharedProps")
        StateButtonTool24.ForceApplyResources = "SharedProps"
        Appearance86.Image = My.Resources.ImportSpecificNewSamples_16_256
        resources.ApplyResources(Appearance86.FontData, "Appearance86.FontData")
        resources.ApplyResources(Appearance86, "Appearance86")
        Appearance86.ForceApplyResources = "FontData|"
        ButtonTool236.SharedProps.AppearancesSmall.Appearance = Appearance86
        resources.ApplyResources(ButtonTool236.SharedProps, "ButtonTool236.SharedProps")
        ButtonTool236.ForceApplyResources = "SharedProps"
        PopupMenuTool1.DropDownArrowStyle = Infragistics.Win.UltraWinToolbars.DropDownArrowStyle.Segmented
        Appearance11.Image = My.Resources.Events
        resources.ApplyResources(Appearance11.FontData, "Appearance11.FontData")
        resources.ApplyResources(Appearance11, "Appearance11")
        Appearance11.ForceApplyResources = "FontData|"
        PopupMenuTool1.SharedProps.AppearancesSmall.Appearance = Appearance11
        resources.ApplyResources(PopupMenuTool1.SharedProps, "PopupMenuTool1.SharedProps")
        PopupMenuTool1.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        PopupMenuTool1.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlF11
        resources.ApplyResources(ButtonTool4.SharedProps, "ButtonTool4.SharedProps")
        ButtonTool4.ForceApplyResources = "SharedProps"
        PopupMenuTool1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool4})
        PopupMenuTool1.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool1.SharedProps, "ButtonTool1.SharedProps")
        ButtonTool1.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool2.SharedProps, "ButtonTool2.SharedProps")
        ButtonTool2.ForceApplyResources = "SharedProps"
        Appearance12.Image = My.Resources.ConflictIcon
        resources.ApplyResources(Appearance12.FontData, "Appearance12.FontData")
        resources.ApplyResources(Appearance12, "Appearance12")
        Appearance12.ForceApplyResources = "FontData|"
        ButtonTool5.SharedProps.AppearancesSmall.Appearance = Appearance12
        resources.ApplyResources(ButtonTool5.SharedProps, "ButtonTool5.SharedProps")
        ButtonTool5.SharedProps.Enabled = False
        ButtonTool5.ForceApplyResources = "SharedProps"
        Appearance13.Image = My.Resources.Rotate_Right
        resources.ApplyResources(Appearance13.FontData, "Appearance13.FontData")
        resources.ApplyResources(Appearance13, "Appearance13")
        Appearance13.ForceApplyResources = "FontData|"
        ButtonTool8.SharedProps.AppearancesSmall.Appearance = Appearance13
        resources.ApplyResources(ButtonTool8.SharedProps, "ButtonTool8.SharedProps")
        ButtonTool8.ForceApplyResources = "SharedProps"
        Appearance14.Image = My.Resources.Rotate_Left
        resources.ApplyResources(Appearance14.FontData, "Appearance14.FontData")
        resources.ApplyResources(Appearance14, "Appearance14")
        Appearance14.ForceApplyResources = "FontData|"
        ButtonTool9.SharedProps.AppearancesSmall.Appearance = Appearance14
        resources.ApplyResources(ButtonTool9.SharedProps, "ButtonTool9.SharedProps")
        ButtonTool9.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool22.SharedProps, "ButtonTool22.SharedProps")
        ButtonTool22.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool23.SharedProps, "ButtonTool23.SharedProps")
        ButtonTool23.ForceApplyResources = "SharedProps"
        Appearance19.Image = CType(resources.GetObject("Appearance19.Image"), Object)
        resources.ApplyResources(Appearance19.FontData, "Appearance19.FontData")
        resources.ApplyResources(Appearance19, "Appearance19")
        Appearance19.ForceApplyResources = "FontData|"
        ButtonTool18.SharedProps.AppearancesSmall.Appearance = Appearance19
        resources.ApplyResources(ButtonTool18.SharedProps, "ButtonTool18.SharedProps")
        ButtonTool18.ForceApplyResources = "SharedProps"
        Appearance15.Image = CType(resources.GetObject("Appearance15.Image"), Object)
        resources.ApplyResources(Appearance15.FontData, "Appearance15.FontData")
        resources.ApplyResources(Appearance15, "Appearance15")
        Appearance15.ForceApplyResources = "FontData|"
        StateButtonTool2.SharedProps.AppearancesSmall.Appearance = Appearance15
        resources.ApplyResources(StateButtonTool2.SharedProps, "StateButtonTool2.SharedProps")
        StateButtonTool2.ForceApplyResources = "SharedProps"
        Appearance18.Image = CType(resources.GetObject("Appearance18.Image"), Object)
        resources.ApplyResources(Appearance18.FontData, "Appearance18.FontData")
        resources.ApplyResources(Appearance18, "Appearance18")
        Appearance18.ForceApplyResources = "FontData|"
        StateButtonTool4.SharedProps.AppearancesSmall.Appearance = Appearance18
        resources.ApplyResources(StateButtonTool4.SharedProps, "StateButtonTool4.SharedProps")
        StateButtonTool4.ForceApplyResources = "SharedProps"
        Appearance16.Image = CType(resources.GetObject("Appearance16.Image"), Object)
        resources.ApplyResources(Appearance16.FontData, "Appearance16.FontData")
        resources.ApplyResources(Appearance16, "Appearance16")
        Appearance16.ForceApplyResources = "FontData|"
        ButtonTool15.SharedProps.AppearancesSmall.Appearance = Appearance16
        resources.ApplyResources(ButtonTool15.SharedProps, "ButtonTool15.SharedProps")
        ButtonTool15.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool17.SharedProps, "ButtonTool17.SharedProps")
        ButtonTool17.ForceApplyResources = "SharedProps"
        Appearance20.Image = CType(resources.GetObject("Appearance20.Image"), Object)
        resources.ApplyResources(Appearance20.FontData, "Appearance20.FontData")
        resources.ApplyResources(Appearance20, "Appearance20")
        Appearance20.ForceApplyResources = "FontData|"
        ButtonTool29.SharedProps.AppearancesSmall.Appearance = Appearance20
        resources.ApplyResources(ButtonTool29.SharedProps, "ButtonTool29.SharedProps")
        ButtonTool29.ForceApplyResources = "SharedProps"
        Appearance17.Image = CType(resources.GetObject("Appearance17.Image"), Object)
        resources.ApplyResources(Appearance17.FontData, "Appearance17.FontData")
        resources.ApplyResources(Appearance17, "Appearance17")
        Appearance17.ForceApplyResources = "FontData|"
        ButtonTool38.SharedProps.AppearancesSmall.Appearance = Appearance17
        resources.ApplyResources(ButtonTool38.SharedProps, "ButtonTool38.SharedProps")
        ButtonTool38.ForceApplyResources = "SharedProps"
        Me.utmFileLists.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ComboBoxTool7, PopupMenuTool31, ButtonTool143, ButtonTool144, ButtonTool145, ButtonTool146, ButtonTool147, ButtonTool148, PopupMenuTool32, ButtonTool150, PopupMenuTool33, ButtonTool155, ButtonTool156, ButtonTool157, ButtonTool158, ButtonTool159, ComboBoxTool8, StateButtonTool19, PopupMenuTool34, ButtonTool160, ButtonTool161, StateButtonTool20, ButtonTool162, PopupMenuTool35, ButtonTool165, PopupMenuTool36, PopupMenuTool39, PopupMenuTool43, ButtonTool187, ButtonTool188, PopupMenuTool47, StateButtonTool21, ButtonTool197, ButtonTool198, ButtonTool199, ButtonTool200, ButtonTool201, ButtonTool202, ButtonTool203, ButtonTool204, ButtonTool205, ButtonTool206, ButtonTool207, PopupMenuTool50, ButtonTool209, PopupMenuTool51, PopupMenuTool52, ButtonTool223, ButtonTool224, ButtonTool225, ButtonTool226, ButtonTool227, ButtonTool228, PopupMenuTool54, ButtonTool229, ButtonTool230, ButtonTool231, ButtonTool232, ButtonTool233, ButtonTool234, ButtonTool235, StateButtonTool22, StateButtonTool23, StateButtonTool24, ButtonTool236, PopupMenuTool1, ButtonTool1, ButtonTool2, ButtonTool5, ButtonTool8, ButtonTool9, ButtonTool22, ButtonTool23, ButtonTool18, StateButtonTool2, StateButtonTool4, ButtonTool15, ButtonTool17, ButtonTool29, ButtonTool38})
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        '
        '_PanelMain_Toolbars_Dock_Area_Right
        '
        Me._PanelMain_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._PanelMain_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._PanelMain_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._PanelMain_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._PanelMain_Toolbars_Dock_Area_Right, "_PanelMain_Toolbars_Dock_Area_Right")
        Me._PanelMain_Toolbars_Dock_Area_Right.Name = "_PanelMain_Toolbars_Dock_Area_Right"
        Me._PanelMain_Toolbars_Dock_Area_Right.ToolbarsManager = Me.utmFileLists
        '
        '_PanelMain_Toolbars_Dock_Area_Top
        '
        Me._PanelMain_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._PanelMain_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._PanelMain_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._PanelMain_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._PanelMain_Toolbars_Dock_Area_Top, "_PanelMain_Toolbars_Dock_Area_Top")
        Me._PanelMain_Toolbars_Dock_Area_Top.Name = "_PanelMain_Toolbars_Dock_Area_Top"
        Me._PanelMain_Toolbars_Dock_Area_Top.ToolbarsManager = Me.utmFileLists
        '
        '_PanelMain_Toolbars_Dock_Area_Bottom
        '
        Me._PanelMain_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._PanelMain_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._PanelMain_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._PanelMain_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._PanelMain_Toolbars_Dock_Area_Bottom, "_PanelMain_Toolbars_Dock_Area_Bottom")
        Me._PanelMain_Toolbars_Dock_Area_Bottom.Name = "_PanelMain_Toolbars_Dock_Area_Bottom"
        Me._PanelMain_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.utmFileLists
        '
        'ctlFileLists
        '
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.PanelMain)
        Me.Name = "ctlFileLists"
        resources.ApplyResources(Me, "$this")
        CType(Me.Tree_Trainset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Tree_Selection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMain.ResumeLayout(False)
        CType(Me.picPdfFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picErrorAndInConflict, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picInConflict, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTrained, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Tree_NewSamples, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picInvoiceError, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picInvoice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Tree_Extraction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picClassified, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picImageFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picClass, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picFileUnknown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTrain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utmFileLists, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
