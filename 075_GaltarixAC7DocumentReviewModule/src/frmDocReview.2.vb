Option Strict Off
Option Explicit On

#Region " Imports Statements "

Imports Infragistics.Win.UltraWinToolbars
Imports Galtarix.AC7.BatchData.clsBatch
Imports Galtarix.DocumentReview
Imports Galtarix.ProjectExtension
Imports System.Windows.Forms
Imports System.Diagnostics
Imports Galtarix.Cascade.Project2
Imports Galtarix.AC7.BatchData
Imports System.io
Imports Galtarix.AC7.DocumentReview.[Module].BatchFunctions
Imports Galtarix.AC7.BatchDef
Imports Galtarix.Shared
Imports System.Reflection

#End Region

Partial Public Class frmDocReview
    Inherits System.Windows.Forms.Form
    Implements Galtarix.ProjectExtension.IApplication

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDocReview))
        Dim OptionSet1 As Infragistics.Win.UltraWinToolbars.OptionSet = New Infragistics.Win.UltraWinToolbars.OptionSet("ValidationMode")
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Document")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstDocument")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousDocument")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextDocument")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastDocument")
        Dim ButtonTool17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reclassify")
        Dim ButtonTool20 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Confirm")
        Dim ButtonTool54 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteDocument")
        Dim ButtonTool27 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reject")
        Dim ButtonTool28 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Unreject")
        Dim ButtonTool89 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ExpandAll")
        Dim ButtonTool91 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CollapseAll")
        Dim ButtonTool120 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MoveToBeginDocument")
        Dim ButtonTool121 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MoveUpDocument")
        Dim ButtonTool122 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MoveDownDocument")
        Dim ButtonTool123 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MoveToEndDocument")
        Dim UltraToolbar2 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Menu")
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Batch")
        Dim PopupMenuTool3 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("View")
        Dim PopupMenuTool5 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Document")
        Dim PopupMenuTool6 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("MenuPage")
        Dim PopupMenuTool4 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Problem")
        Dim PopupMenuTool8 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Options")
        Dim PopupMenuTool9 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Help")
        Dim UltraToolbar3 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("View")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomIn")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomOut")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BestFit")
        Dim StateButtonTool5 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("InsertAnnotation", "")
        Dim UltraToolbar4 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Batch")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenBatch")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SuspendBatch")
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CloseBatch")
        Dim UltraToolbar5 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Edit")
        Dim UltraToolbar6 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Page")
        Dim ButtonTool55 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeletePage")
        Dim ButtonTool60 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RotateLeft")
        Dim ButtonTool61 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RotateRight")
        Dim ButtonTool135 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Page Move to beginning")
        Dim ButtonTool136 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Page Move Up")
        Dim ButtonTool137 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Page Move Down")
        Dim ButtonTool138 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Page Move to end")
        Dim UltraToolbar7 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Problem")
        Dim ButtonTool85 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousProblem")
        Dim ButtonTool86 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextProblem")
        Dim ButtonTool73 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Force valid")
        Dim ButtonTool74 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Clear force valid")
        Dim PopupMenuTool10 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Batch")
        Dim ButtonTool23 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenBatch")
        Dim ButtonTool24 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CloseBatch")
        Dim ButtonTool29 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SuspendBatch")
        Dim ButtonTool33 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Exit")
        Dim ButtonTool30 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Exit")
        Dim PopupMenuTool11 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Help")
        Dim ButtonTool35 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Contents")
        Dim ButtonTool36 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("About")
        Dim PopupMenuTool12 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Document")
        Dim ButtonTool31 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstDocument")
        Dim ButtonTool34 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousDocument")
        Dim ButtonTool37 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextDocument")
        Dim ButtonTool38 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastDocument")
        Dim ButtonTool39 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reclassify")
        Dim ButtonTool40 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Confirm")
        Dim ButtonTool25 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reject")
        Dim ButtonTool26 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Unreject")
        Dim ButtonTool49 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteDocument")
        Dim ButtonTool51 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MergeDocument")
        Dim ButtonTool19 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MergeSelectedDocuments")
        Dim ButtonTool53 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Split")
        Dim ButtonTool42 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ExpandAll")
        Dim ButtonTool43 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CollapseAll")
        Dim ButtonTool95 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MoveToBeginDocument")
        Dim ButtonTool113 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MoveUpDocument")
        Dim ButtonTool114 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MoveDownDocument")
        Dim ButtonTool115 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MoveToEndDocument")
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CopyDocument")
        Dim ButtonTool18 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PasteDocument")
        Dim ButtonTool44 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("About")
        Dim ButtonTool46 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Contents")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool47 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstDocument")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool45 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousDocument")
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool52 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextDocument")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool63 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastDocument")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool15 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("View")
        Dim ButtonTool64 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomIn")
        Dim ButtonTool65 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomOut")
        Dim ButtonTool69 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BestFit")
        Dim StateButtonTool6 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("InsertAnnotation", "")
        Dim StateButtonTool1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowAnnotations", "")
        Dim StateButtonTool3 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Display Color Image...", "")
        Dim ButtonTool70 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomIn")
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool75 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomOut")
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool76 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BestFit")
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool77 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenBatch")
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool78 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CloseBatch")
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool79 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SuspendBatch")
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool20 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Options")
        Dim ButtonTool62 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Show Script")
        Dim ButtonTool99 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SelectLanguage")
        Dim ButtonTool100 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Settings")
        Dim ButtonTool80 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Settings")
        Dim ButtonTool87 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SelectLanguage")
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool14 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Document_Edit")
        Dim ButtonTool88 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstDocument")
        Dim ButtonTool92 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousDocument")
        Dim ButtonTool93 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextDocument")
        Dim ButtonTool101 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastDocument")
        Dim PopupMenuTool16 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Batch_Edit")
        Dim ButtonTool102 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenBatch")
        Dim ButtonTool103 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CloseBatch")
        Dim ButtonTool104 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SuspendBatch")
        Dim PopupMenuTool17 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Batch_Context")
        Dim ButtonTool106 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenBatch")
        Dim ButtonTool107 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CloseBatch")
        Dim ButtonTool108 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SuspendBatch")
        Dim PopupMenuTool18 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Document_Context")
        Dim ButtonTool139 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstDocument")
        Dim ButtonTool140 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousDocument")
        Dim ButtonTool141 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextDocument")
        Dim ButtonTool142 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastDocument")
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reclassify")
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Confirm")
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool21 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousProblem")
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextProblem")
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reject")
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Unreject")
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool32 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteDocument")
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool41 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeletePage")
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("MenuPage")
        Dim ButtonTool147 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeletePage")
        Dim ButtonTool58 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RotateLeft")
        Dim ButtonTool59 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RotateRight")
        Dim ButtonTool129 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Page Move to beginning")
        Dim ButtonTool124 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Page Move Up")
        Dim ButtonTool125 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Page Move Down")
        Dim ButtonTool130 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Page Move to end")
        Dim ButtonTool109 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CopyPage")
        Dim ButtonTool110 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PastePage")
        Dim ButtonTool56 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RotateRight")
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool57 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RotateLeft")
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool48 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Split")
        Dim ButtonTool50 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MergeDocument")
        Dim ButtonTool66 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Show Script")
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool67 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomIn2")
        Dim ButtonTool68 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomOut2")
        Dim ButtonTool71 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Force valid")
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool72 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Clear force valid")
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool81 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ExpandAll")
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool82 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ExpandAll2")
        Dim ButtonTool83 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CollapseAll")
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool84 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CollapseAll2")
        Dim PopupMenuTool7 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("-")
        Dim ButtonTool90 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomIn3")
        Dim ButtonTool94 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomOut3")
        Dim ButtonTool96 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ExpandAll3")
        Dim ButtonTool97 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CollapseAll3")
        Dim PopupMenuTool13 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Problem")
        Dim ButtonTool143 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousProblem")
        Dim ButtonTool144 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextProblem")
        Dim ButtonTool145 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Force valid")
        Dim ButtonTool146 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Clear force valid")
        Dim StateButtonTool2 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Display Color Image...", "")
        Dim ButtonTool22 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MergeSelectedDocuments")
        Dim ButtonTool116 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MoveToBeginDocument")
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool117 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MoveUpDocument")
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool118 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MoveDownDocument")
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool119 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MoveToEndDocument")
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool98 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CopyDocument")
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool105 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PasteDocument")
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool111 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CopyPage")
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool112 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PastePage")
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool126 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Expand/Collapse")
        Dim ButtonTool127 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ScrollToFirstDocument")
        Dim ButtonTool128 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ScrollToLastDocument")
        Dim ButtonTool131 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Page Move Up")
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool132 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Page Move Down")
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool133 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Page Move to beginning")
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool134 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Page Move to end")
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim StateButtonTool4 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowAnnotations", "")
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim StateButtonTool7 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("InsertAnnotation", "")
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraStatusPanel1 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Dim UltraStatusPanel2 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Dim UltraStatusPanel3 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Dim UltraStatusPanel4 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Dim UltraStatusPanel5 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Dim UltraStatusPanel6 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Dim UltraStatusPanel7 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Dim UltraStatusPanel8 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Dim UltraStatusPanel9 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.Form1_Fill_Panel = New System.Windows.Forms.Panel
        Me.ctlDocReview_Panel = New System.Windows.Forms.Panel
        Me.CtlDocumentReview1 = New Galtarix.DocumentReview.ctlDocumentReview
        Me.picBackground = New System.Windows.Forms.PictureBox
        Me._frmDocReview_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.utmVal = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmDocReview_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmDocReview_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmDocReview_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.stbDocReview = New Infragistics.Win.UltraWinStatusBar.UltraStatusBar
        Me.TimerBatchOpen = New System.Windows.Forms.Timer(Me.components)
        Me.TimerPolling = New System.Windows.Forms.Timer(Me.components)
        Me.dockVal = New Infragistics.Win.UltraWinDock.UltraDockManager(Me.components)
        Me._frmDocReviewUnpinnedTabAreaLeft = New Infragistics.Win.UltraWinDock.UnpinnedTabArea
        Me._frmDocReviewUnpinnedTabAreaRight = New Infragistics.Win.UltraWinDock.UnpinnedTabArea
        Me._frmDocReviewUnpinnedTabAreaTop = New Infragistics.Win.UltraWinDock.UnpinnedTabArea
        Me._frmDocReviewUnpinnedTabAreaBottom = New Infragistics.Win.UltraWinDock.UnpinnedTabArea
        Me._frmDocReviewAutoHideControl = New Infragistics.Win.UltraWinDock.AutoHideControl
        Me.TimerStart = New System.Windows.Forms.Timer(Me.components)
        Me.Form1_Fill_Panel.SuspendLayout()
        Me.ctlDocReview_Panel.SuspendLayout()
        CType(Me.picBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utmVal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dockVal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Form1_Fill_Panel
        '
        Me.Form1_Fill_Panel.Controls.Add(Me.ctlDocReview_Panel)
        Me.Form1_Fill_Panel.Controls.Add(Me.picBackground)
        Me.Form1_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Form1_Fill_Panel, "Form1_Fill_Panel")
        Me.Form1_Fill_Panel.Name = "Form1_Fill_Panel"
        '
        'ctlDocReview_Panel
        '
        Me.ctlDocReview_Panel.Controls.Add(Me.CtlDocumentReview1)
        resources.ApplyResources(Me.ctlDocReview_Panel, "ctlDocReview_Panel")
        Me.ctlDocReview_Panel.Name = "ctlDocReview_Panel"
        '
        'CtlDocumentReview1
        '
        resources.ApplyResources(Me.CtlDocumentReview1, "CtlDocumentReview1")
        Me.CtlDocumentReview1.IsCopyPasteable = False
        Me.CtlDocumentReview1.IsDeletable = False
        Me.CtlDocumentReview1.Name = "CtlDocumentReview1"
        Me.CtlDocumentReview1.ScriptMacroRunning = True
        Me.CtlDocumentReview1.ShowColorImage = True
        '
        'picBackground
        '
        resources.ApplyResources(Me.picBackground, "picBackground")
        Me.picBackground.Name = "picBackground"
        Me.picBackground.TabStop = False
        '
        '_frmDocReview_Toolbars_Dock_Area_Left
        '
        Me._frmDocReview_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmDocReview_Toolbars_Dock_Area_Left.BackColor = System.Drawing.SystemColors.Control
        Me._frmDocReview_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmDocReview_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._frmDocReview_Toolbars_Dock_Area_Left, "_frmDocReview_Toolbars_Dock_Area_Left")
        Me._frmDocReview_Toolbars_Dock_Area_Left.Name = "_frmDocReview_Toolbars_Dock_Area_Left"
        Me._frmDocReview_Toolbars_Dock_Area_Left.ToolbarsManager = Me.utmVal
        '
        'utmVal
        '
        Me.utmVal.DesignerFlags = 1
        Me.utmVal.DockWithinContainer = Me
        Me.utmVal.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        OptionSet1.AllowAllUp = False
        Me.utmVal.OptionSets.Add(OptionSet1)
        Me.utmVal.SettingsKey = "frmDocReview.utmVal"
        Me.utmVal.ShowFullMenusDelay = 500
        Me.utmVal.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2003
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 2
        UltraToolbar1.FloatingLocation = New System.Drawing.Point(15, 283)
        UltraToolbar1.FloatingSize = New System.Drawing.Size(102, 118)
        ButtonTool1.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool1.SharedProps, "ButtonTool1.SharedProps")
        ButtonTool1.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool2.SharedProps, "ButtonTool2.SharedProps")
        ButtonTool2.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool3.SharedProps, "ButtonTool3.SharedProps")
        ButtonTool3.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool4.SharedProps, "ButtonTool4.SharedProps")
        ButtonTool4.ForceApplyResources = "SharedProps"
        ButtonTool17.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool17.SharedProps, "ButtonTool17.SharedProps")
        ButtonTool17.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool20.SharedProps, "ButtonTool20.SharedProps")
        ButtonTool20.ForceApplyResources = "SharedProps"
        ButtonTool54.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool54.SharedProps, "ButtonTool54.SharedProps")
        ButtonTool54.ForceApplyResources = "SharedProps"
        ButtonTool27.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool27.SharedProps, "ButtonTool27.SharedProps")
        ButtonTool27.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool28.SharedProps, "ButtonTool28.SharedProps")
        ButtonTool28.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool89.SharedProps, "ButtonTool89.SharedProps")
        ButtonTool89.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool91.SharedProps, "ButtonTool91.SharedProps")
        ButtonTool91.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool120.SharedProps, "ButtonTool120.SharedProps")
        ButtonTool120.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool121.SharedProps, "ButtonTool121.SharedProps")
        ButtonTool121.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool122.SharedProps, "ButtonTool122.SharedProps")
        ButtonTool122.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool123.SharedProps, "ButtonTool123.SharedProps")
        ButtonTool123.ForceApplyResources = "SharedProps"
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2, ButtonTool3, ButtonTool4, ButtonTool17, ButtonTool20, ButtonTool54, ButtonTool27, ButtonTool28, ButtonTool89, ButtonTool91, ButtonTool120, ButtonTool121, ButtonTool122, ButtonTool123})
        UltraToolbar1.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar2.DockedColumn = 0
        UltraToolbar2.DockedRow = 0
        UltraToolbar2.FloatingLocation = New System.Drawing.Point(31, 121)
        UltraToolbar2.FloatingSize = New System.Drawing.Size(229, 41)
        UltraToolbar2.IsMainMenuBar = True
        resources.ApplyResources(PopupMenuTool1.SharedProps, "PopupMenuTool1.SharedProps")
        PopupMenuTool1.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool3.SharedProps, "PopupMenuTool3.SharedProps")
        PopupMenuTool3.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool5.SharedProps, "PopupMenuTool5.SharedProps")
        PopupMenuTool5.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool6.SharedProps, "PopupMenuTool6.SharedProps")
        PopupMenuTool6.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool4.SharedProps, "PopupMenuTool4.SharedProps")
        PopupMenuTool4.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool8.SharedProps, "PopupMenuTool8.SharedProps")
        PopupMenuTool8.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool9.SharedProps, "PopupMenuTool9.SharedProps")
        PopupMenuTool9.ForceApplyResources = "SharedProps"
        UltraToolbar2.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool1, PopupMenuTool3, PopupMenuTool5, PopupMenuTool6, PopupMenuTool4, PopupMenuTool8, PopupMenuTool9})
        UltraToolbar2.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar2.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar2.ShowInToolbarList = False
        UltraToolbar3.DockedColumn = 0
        UltraToolbar3.DockedRow = 3
        UltraToolbar3.FloatingLocation = New System.Drawing.Point(332, 281)
        UltraToolbar3.FloatingSize = New System.Drawing.Size(102, 46)
        resources.ApplyResources(ButtonTool5.SharedProps, "ButtonTool5.SharedProps")
        ButtonTool5.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool6.SharedProps, "ButtonTool6.SharedProps")
        ButtonTool6.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool7.SharedProps, "ButtonTool7.SharedProps")
        ButtonTool7.ForceApplyResources = "SharedProps"
        resources.ApplyResources(StateButtonTool5.SharedProps, "StateButtonTool5.SharedProps")
        StateButtonTool5.ForceApplyResources = "SharedProps"
        UltraToolbar3.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool5, ButtonTool6, ButtonTool7, StateButtonTool5})
        UltraToolbar3.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar3.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar4.DockedColumn = 0
        UltraToolbar4.DockedRow = 1
        UltraToolbar4.FloatingLocation = New System.Drawing.Point(82, 189)
        UltraToolbar4.FloatingSize = New System.Drawing.Size(166, 24)
        resources.ApplyResources(ButtonTool8.SharedProps, "ButtonTool8.SharedProps")
        ButtonTool8.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool9.SharedProps, "ButtonTool9.SharedProps")
        ButtonTool9.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool10.SharedProps, "ButtonTool10.SharedProps")
        ButtonTool10.ForceApplyResources = "SharedProps"
        UltraToolbar4.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool8, ButtonTool9, ButtonTool10})
        UltraToolbar4.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar4.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar5.DockedColumn = 0
        UltraToolbar5.DockedRow = 2
        UltraToolbar5.Visible = False
        UltraToolbar6.DockedColumn = 1
        UltraToolbar6.DockedRow = 3
        UltraToolbar6.FloatingSize = New System.Drawing.Size(102, 22)
        resources.ApplyResources(ButtonTool55.SharedProps, "ButtonTool55.SharedProps")
        ButtonTool55.ForceApplyResources = "SharedProps"
        ButtonTool60.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool60.SharedProps, "ButtonTool60.SharedProps")
        ButtonTool60.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool61.SharedProps, "ButtonTool61.SharedProps")
        ButtonTool61.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool135.SharedProps, "ButtonTool135.SharedProps")
        ButtonTool135.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool136.SharedProps, "ButtonTool136.SharedProps")
        ButtonTool136.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool137.SharedProps, "ButtonTool137.SharedProps")
        ButtonTool137.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool138.SharedProps, "ButtonTool138.SharedProps")
        ButtonTool138.ForceApplyResources = "SharedProps"
        UltraToolbar6.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool55, ButtonTool60, ButtonTool61, ButtonTool135, ButtonTool136, ButtonTool137, ButtonTool138})
        UltraToolbar6.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar6.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar7.DockedColumn = 0
        UltraToolbar7.DockedRow = 4
        resources.ApplyResources(ButtonTool85.SharedProps, "ButtonTool85.SharedProps")
        ButtonTool85.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool86.SharedProps, "ButtonTool86.SharedProps")
        ButtonTool86.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool73.SharedProps, "ButtonTool73.SharedProps")
        ButtonTool73.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool74.SharedProps, "ButtonTool74.SharedProps")
        ButtonTool74.ForceApplyResources = "SharedProps"
        UltraToolbar7.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool85, ButtonTool86, ButtonTool73, ButtonTool74})
        resources.ApplyResources(UltraToolbar7, "UltraToolbar7")
        Me.utmVal.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1, UltraToolbar2, UltraToolbar3, UltraToolbar4, UltraToolbar5, UltraToolbar6, UltraToolbar7})
        resources.ApplyResources(PopupMenuTool10.SharedProps, "PopupMenuTool10.SharedProps")
        ButtonTool29.InstanceProps.IsFirstInGroup = True
        ButtonTool33.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool33.SharedProps, "ButtonTool33.SharedProps")
        ButtonTool33.ForceApplyResources = "SharedProps"
        PopupMenuTool10.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool23, ButtonTool24, ButtonTool29, ButtonTool33})
        PopupMenuTool10.ForceApplyResources = "SharedProps"
        ButtonTool30.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        resources.ApplyResources(PopupMenuTool11.SharedProps, "PopupMenuTool11.SharedProps")
        resources.ApplyResources(ButtonTool35.SharedProps, "ButtonTool35.SharedProps")
        ButtonTool35.ForceApplyResources = "SharedProps"
        ButtonTool36.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool36.SharedProps, "ButtonTool36.SharedProps")
        ButtonTool36.ForceApplyResources = "SharedProps"
        PopupMenuTool11.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool35, ButtonTool36})
        PopupMenuTool11.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool12.SharedProps, "PopupMenuTool12.SharedProps")
        ButtonTool31.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool25.SharedProps, "ButtonTool25.SharedProps")
        ButtonTool25.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool26.SharedProps, "ButtonTool26.SharedProps")
        ButtonTool26.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool49.SharedProps, "ButtonTool49.SharedProps")
        ButtonTool49.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool51.SharedProps, "ButtonTool51.SharedProps")
        ButtonTool51.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool19.SharedProps, "ButtonTool19.SharedProps")
        ButtonTool19.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool53.SharedProps, "ButtonTool53.SharedProps")
        ButtonTool53.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool95.SharedProps, "ButtonTool95.SharedProps")
        ButtonTool95.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool113.SharedProps, "ButtonTool113.SharedProps")
        ButtonTool113.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool114.SharedProps, "ButtonTool114.SharedProps")
        ButtonTool114.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool115.SharedProps, "ButtonTool115.SharedProps")
        ButtonTool115.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool12.SharedProps, "ButtonTool12.SharedProps")
        ButtonTool12.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool18.SharedProps, "ButtonTool18.SharedProps")
        ButtonTool18.ForceApplyResources = "SharedProps"
        PopupMenuTool12.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool31, ButtonTool34, ButtonTool37, ButtonTool38, ButtonTool39, ButtonTool40, ButtonTool25, ButtonTool26, ButtonTool49, ButtonTool51, ButtonTool19, ButtonTool53, ButtonTool42, ButtonTool43, ButtonTool95, ButtonTool113, ButtonTool114, ButtonTool115, ButtonTool12, ButtonTool18})
        PopupMenuTool12.ForceApplyResources = "SharedProps"
        ButtonTool44.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        resources.ApplyResources(Appearance2.FontData, "Appearance2.FontData")
        resources.ApplyResources(Appearance2, "Appearance2")
        Appearance2.ForceApplyResources = "FontData|"
        ButtonTool46.SharedProps.AppearancesSmall.Appearance = Appearance2
        ButtonTool46.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F1
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        resources.ApplyResources(Appearance3.FontData, "Appearance3.FontData")
        resources.ApplyResources(Appearance3, "Appearance3")
        Appearance3.ForceApplyResources = "FontData|"
        ButtonTool47.SharedProps.AppearancesSmall.Appearance = Appearance3
        ButtonTool47.SharedProps.Enabled = False
        ButtonTool47.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlF
        Appearance22.Image = CType(resources.GetObject("Appearance22.Image"), Object)
        resources.ApplyResources(Appearance22.FontData, "Appearance22.FontData")
        resources.ApplyResources(Appearance22, "Appearance22")
        Appearance22.ForceApplyResources = "FontData|"
        ButtonTool45.SharedProps.AppearancesSmall.Appearance = Appearance22
        resources.ApplyResources(ButtonTool45.SharedProps, "ButtonTool45.SharedProps")
        ButtonTool45.SharedProps.Enabled = False
        ButtonTool45.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftP
        ButtonTool45.ForceApplyResources = "SharedProps"
        Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        resources.ApplyResources(Appearance5.FontData, "Appearance5.FontData")
        resources.ApplyResources(Appearance5, "Appearance5")
        Appearance5.ForceApplyResources = "FontData|"
        ButtonTool52.SharedProps.AppearancesSmall.Appearance = Appearance5
        ButtonTool52.SharedProps.Enabled = False
        ButtonTool52.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlP
        Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        resources.ApplyResources(Appearance6.FontData, "Appearance6.FontData")
        resources.ApplyResources(Appearance6, "Appearance6")
        Appearance6.ForceApplyResources = "FontData|"
        ButtonTool63.SharedProps.AppearancesSmall.Appearance = Appearance6
        ButtonTool63.SharedProps.Enabled = False
        ButtonTool63.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftF
        resources.ApplyResources(PopupMenuTool15.SharedProps, "PopupMenuTool15.SharedProps")
        StateButtonTool1.Checked = True
        StateButtonTool1.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
        resources.ApplyResources(StateButtonTool1.SharedProps, "StateButtonTool1.SharedProps")
        StateButtonTool1.ForceApplyResources = "SharedProps"
        StateButtonTool3.Checked = True
        StateButtonTool3.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
        resources.ApplyResources(StateButtonTool3.SharedProps, "StateButtonTool3.SharedProps")
        StateButtonTool3.ForceApplyResources = "SharedProps"
        PopupMenuTool15.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool64, ButtonTool65, ButtonTool69, StateButtonTool6, StateButtonTool1, StateButtonTool3})
        PopupMenuTool15.ForceApplyResources = "SharedProps"
        Appearance15.Image = CType(resources.GetObject("Appearance15.Image"), Object)
        resources.ApplyResources(Appearance15.FontData, "Appearance15.FontData")
        resources.ApplyResources(Appearance15, "Appearance15")
        Appearance15.ForceApplyResources = "FontData|"
        ButtonTool70.SharedProps.AppearancesSmall.Appearance = Appearance15
        ButtonTool70.SharedProps.Enabled = False
        Appearance16.Image = CType(resources.GetObject("Appearance16.Image"), Object)
        resources.ApplyResources(Appearance16.FontData, "Appearance16.FontData")
        resources.ApplyResources(Appearance16, "Appearance16")
        Appearance16.ForceApplyResources = "FontData|"
        ButtonTool75.SharedProps.AppearancesSmall.Appearance = Appearance16
        ButtonTool75.SharedProps.Enabled = False
        Appearance17.Image = CType(resources.GetObject("Appearance17.Image"), Object)
        resources.ApplyResources(Appearance17.FontData, "Appearance17.FontData")
        resources.ApplyResources(Appearance17, "Appearance17")
        Appearance17.ForceApplyResources = "FontData|"
        ButtonTool76.SharedProps.AppearancesSmall.Appearance = Appearance17
        ButtonTool76.SharedProps.Enabled = False
        Appearance18.Image = CType(resources.GetObject("Appearance18.Image"), Object)
        resources.ApplyResources(Appearance18.FontData, "Appearance18.FontData")
        resources.ApplyResources(Appearance18, "Appearance18")
        Appearance18.ForceApplyResources = "FontData|"
        ButtonTool77.SharedProps.AppearancesSmall.Appearance = Appearance18
        ButtonTool77.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlO
        Appearance19.Image = CType(resources.GetObject("Appearance19.Image"), Object)
        resources.ApplyResources(Appearance19.FontData, "Appearance19.FontData")
        resources.ApplyResources(Appearance19, "Appearance19")
        Appearance19.ForceApplyResources = "FontData|"
        ButtonTool78.SharedProps.AppearancesSmall.Appearance = Appearance19
        ButtonTool78.SharedProps.Enabled = False
        ButtonTool78.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlL
        Appearance20.Image = CType(resources.GetObject("Appearance20.Image"), Object)
        resources.ApplyResources(Appearance20.FontData, "Appearance20.FontData")
        resources.ApplyResources(Appearance20, "Appearance20")
        Appearance20.ForceApplyResources = "FontData|"
        ButtonTool79.SharedProps.AppearancesSmall.Appearance = Appearance20
        ButtonTool79.SharedProps.Enabled = False
        ButtonTool79.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        resources.ApplyResources(PopupMenuTool20.SharedProps, "PopupMenuTool20.SharedProps")
        ButtonTool62.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool62.SharedProps, "ButtonTool62.SharedProps")
        ButtonTool62.ForceApplyResources = "SharedProps"
        ButtonTool99.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool99.SharedProps, "ButtonTool99.SharedProps")
        ButtonTool99.ForceApplyResources = "SharedProps"
        ButtonTool100.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool100.SharedProps, "ButtonTool100.SharedProps")
        ButtonTool100.ForceApplyResources = "SharedProps"
        PopupMenuTool20.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool62, ButtonTool99, ButtonTool100})
        PopupMenuTool20.ForceApplyResources = "SharedProps"
        ButtonTool80.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        Appearance23.Image = CType(resources.GetObject("Appearance23.Image"), Object)
        resources.ApplyResources(Appearance23.FontData, "Appearance23.FontData")
        resources.ApplyResources(Appearance23, "Appearance23")
        Appearance23.ForceApplyResources = "FontData|"
        ButtonTool87.SharedProps.AppearancesSmall.Appearance = Appearance23
        PopupMenuTool14.SharedProps.ShowInCustomizer = False
        ButtonTool88.InstanceProps.IsFirstInGroup = True
        PopupMenuTool14.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool88, ButtonTool92, ButtonTool93, ButtonTool101})
        PopupMenuTool16.SharedProps.ShowInCustomizer = False
        ButtonTool102.InstanceProps.IsFirstInGroup = True
        ButtonTool104.InstanceProps.IsFirstInGroup = True
        PopupMenuTool16.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool102, ButtonTool103, ButtonTool104})
        PopupMenuTool17.SharedProps.ShowInCustomizer = False
        ButtonTool108.InstanceProps.IsFirstInGroup = True
        PopupMenuTool17.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool106, ButtonTool107, ButtonTool108})
        PopupMenuTool18.SharedProps.ShowInCustomizer = False
        ButtonTool139.InstanceProps.IsFirstInGroup = True
        PopupMenuTool18.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool139, ButtonTool140, ButtonTool141, ButtonTool142})
        Appearance24.Image = CType(resources.GetObject("Appearance24.Image"), Object)
        resources.ApplyResources(Appearance24.FontData, "Appearance24.FontData")
        resources.ApplyResources(Appearance24, "Appearance24")
        Appearance24.ForceApplyResources = "FontData|"
        ButtonTool13.SharedProps.AppearancesSmall.Appearance = Appearance24
        resources.ApplyResources(ButtonTool13.SharedProps, "ButtonTool13.SharedProps")
        ButtonTool13.SharedProps.Enabled = False
        ButtonTool13.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlH
        ButtonTool13.ForceApplyResources = "SharedProps"
        Appearance25.Image = CType(resources.GetObject("Appearance25.Image"), Object)
        resources.ApplyResources(Appearance25.FontData, "Appearance25.FontData")
        resources.ApplyResources(Appearance25, "Appearance25")
        Appearance25.ForceApplyResources = "FontData|"
        ButtonTool14.SharedProps.AppearancesSmall.Appearance = Appearance25
        resources.ApplyResources(ButtonTool14.SharedProps, "ButtonTool14.SharedProps")
        ButtonTool14.SharedProps.Enabled = False
        ButtonTool14.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlD
        ButtonTool14.ForceApplyResources = "SharedProps"
        Appearance26.Image = CType(resources.GetObject("Appearance26.Image"), Object)
        resources.ApplyResources(Appearance26.FontData, "Appearance26.FontData")
        resources.ApplyResources(Appearance26, "Appearance26")
        Appearance26.ForceApplyResources = "FontData|"
        ButtonTool21.SharedProps.AppearancesSmall.Appearance = Appearance26
        resources.ApplyResources(ButtonTool21.SharedProps, "ButtonTool21.SharedProps")
        ButtonTool21.SharedProps.Enabled = False
        ButtonTool21.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftN
        ButtonTool21.ForceApplyResources = "SharedProps"
        Appearance27.Image = CType(resources.GetObject("Appearance27.Image"), Object)
        resources.ApplyResources(Appearance27.FontData, "Appearance27.FontData")
        resources.ApplyResources(Appearance27, "Appearance27")
        Appearance27.ForceApplyResources = "FontData|"
        ButtonTool11.SharedProps.AppearancesSmall.Appearance = Appearance27
        resources.ApplyResources(ButtonTool11.SharedProps, "ButtonTool11.SharedProps")
        ButtonTool11.SharedProps.Enabled = False
        ButtonTool11.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlN
        ButtonTool11.ForceApplyResources = "SharedProps"
        Appearance29.Image = CType(resources.GetObject("Appearance29.Image"), Object)
        resources.ApplyResources(Appearance29.FontData, "Appearance29.FontData")
        resources.ApplyResources(Appearance29, "Appearance29")
        Appearance29.ForceApplyResources = "FontData|"
        ButtonTool15.SharedProps.AppearancesSmall.Appearance = Appearance29
        resources.ApplyResources(ButtonTool15.SharedProps, "ButtonTool15.SharedProps")
        ButtonTool15.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlJ
        ButtonTool15.ForceApplyResources = "SharedProps"
        Appearance28.Image = CType(resources.GetObject("Appearance28.Image"), Object)
        resources.ApplyResources(Appearance28.FontData, "Appearance28.FontData")
        resources.ApplyResources(Appearance28, "Appearance28")
        Appearance28.ForceApplyResources = "FontData|"
        ButtonTool16.SharedProps.AppearancesSmall.Appearance = Appearance28
        resources.ApplyResources(ButtonTool16.SharedProps, "ButtonTool16.SharedProps")
        ButtonTool16.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftJ
        ButtonTool16.ForceApplyResources = "SharedProps"
        Appearance33.Image = CType(resources.GetObject("Appearance33.Image"), Object)
        resources.ApplyResources(Appearance33.FontData, "Appearance33.FontData")
        resources.ApplyResources(Appearance33, "Appearance33")
        Appearance33.ForceApplyResources = "FontData|"
        ButtonTool32.SharedProps.AppearancesSmall.Appearance = Appearance33
        resources.ApplyResources(ButtonTool32.SharedProps, "ButtonTool32.SharedProps")
        ButtonTool32.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlDel
        ButtonTool32.ForceApplyResources = "SharedProps"
        Appearance32.Image = CType(resources.GetObject("Appearance32.Image"), Object)
        resources.ApplyResources(Appearance32.FontData, "Appearance32.FontData")
        resources.ApplyResources(Appearance32, "Appearance32")
        Appearance32.ForceApplyResources = "FontData|"
        ButtonTool41.SharedProps.AppearancesSmall.Appearance = Appearance32
        resources.ApplyResources(ButtonTool41.SharedProps, "ButtonTool41.SharedProps")
        ButtonTool41.SharedProps.Shortcut = System.Windows.Forms.Shortcut.Del
        ButtonTool41.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool2.SharedProps, "PopupMenuTool2.SharedProps")
        resources.ApplyResources(ButtonTool58.SharedProps, "ButtonTool58.SharedProps")
        ButtonTool58.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool59.SharedProps, "ButtonTool59.SharedProps")
        ButtonTool59.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool129.SharedProps, "ButtonTool129.SharedProps")
        ButtonTool129.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool124.SharedProps, "ButtonTool124.SharedProps")
        ButtonTool124.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool125.SharedProps, "ButtonTool125.SharedProps")
        ButtonTool125.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool130.SharedProps, "ButtonTool130.SharedProps")
        ButtonTool130.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool109.SharedProps, "ButtonTool109.SharedProps")
        ButtonTool109.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool110.SharedProps, "ButtonTool110.SharedProps")
        ButtonTool110.ForceApplyResources = "SharedProps"
        PopupMenuTool2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool147, ButtonTool58, ButtonTool59, ButtonTool129, ButtonTool124, ButtonTool125, ButtonTool130, ButtonTool109, ButtonTool110})
        PopupMenuTool2.ForceApplyResources = "SharedProps"
        Appearance31.Image = CType(resources.GetObject("Appearance31.Image"), Object)
        resources.ApplyResources(Appearance31.FontData, "Appearance31.FontData")
        resources.ApplyResources(Appearance31, "Appearance31")
        Appearance31.ForceApplyResources = "FontData|"
        ButtonTool56.SharedProps.AppearancesSmall.Appearance = Appearance31
        resources.ApplyResources(ButtonTool56.SharedProps, "ButtonTool56.SharedProps")
        ButtonTool56.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlR
        ButtonTool56.ForceApplyResources = "SharedProps"
        Appearance30.Image = CType(resources.GetObject("Appearance30.Image"), Object)
        resources.ApplyResources(Appearance30.FontData, "Appearance30.FontData")
        resources.ApplyResources(Appearance30, "Appearance30")
        Appearance30.ForceApplyResources = "FontData|"
        ButtonTool57.SharedProps.AppearancesSmall.Appearance = Appearance30
        resources.ApplyResources(ButtonTool57.SharedProps, "ButtonTool57.SharedProps")
        ButtonTool57.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftR
        ButtonTool57.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool48.SharedProps, "ButtonTool48.SharedProps")
        ButtonTool48.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlT
        ButtonTool48.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool50.SharedProps, "ButtonTool50.SharedProps")
        ButtonTool50.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlM
        ButtonTool50.ForceApplyResources = "SharedProps"
        Appearance34.Image = CType(resources.GetObject("Appearance34.Image"), Object)
        resources.ApplyResources(Appearance34.FontData, "Appearance34.FontData")
        resources.ApplyResources(Appearance34, "Appearance34")
        Appearance34.ForceApplyResources = "FontData|"
        ButtonTool66.SharedProps.AppearancesSmall.Appearance = Appearance34
        resources.ApplyResources(ButtonTool66.SharedProps, "ButtonTool66.SharedProps")
        ButtonTool66.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool67.SharedProps, "ButtonTool67.SharedProps")
        ButtonTool67.SharedProps.Visible = False
        ButtonTool67.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool68.SharedProps, "ButtonTool68.SharedProps")
        ButtonTool68.SharedProps.Visible = False
        ButtonTool68.ForceApplyResources = "SharedProps"
        Appearance35.Image = CType(resources.GetObject("Appearance35.Image"), Object)
        resources.ApplyResources(Appearance35.FontData, "Appearance35.FontData")
        resources.ApplyResources(Appearance35, "Appearance35")
        Appearance35.ForceApplyResources = "FontData|"
        ButtonTool71.SharedProps.AppearancesSmall.Appearance = Appearance35
        resources.ApplyResources(ButtonTool71.SharedProps, "ButtonTool71.SharedProps")
        ButtonTool71.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlV
        ButtonTool71.ForceApplyResources = "SharedProps"
        Appearance36.Image = CType(resources.GetObject("Appearance36.Image"), Object)
        resources.ApplyResources(Appearance36.FontData, "Appearance36.FontData")
        resources.ApplyResources(Appearance36, "Appearance36")
        Appearance36.ForceApplyResources = "FontData|"
        ButtonTool72.SharedProps.AppearancesSmall.Appearance = Appearance36
        resources.ApplyResources(ButtonTool72.SharedProps, "ButtonTool72.SharedProps")
        ButtonTool72.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftV
        ButtonTool72.ForceApplyResources = "SharedProps"
        Appearance37.Image = CType(resources.GetObject("Appearance37.Image"), Object)
        resources.ApplyResources(Appearance37.FontData, "Appearance37.FontData")
        resources.ApplyResources(Appearance37, "Appearance37")
        Appearance37.ForceApplyResources = "FontData|"
        ButtonTool81.SharedProps.AppearancesSmall.Appearance = Appearance37
        resources.ApplyResources(ButtonTool81.SharedProps, "ButtonTool81.SharedProps")
        ButtonTool81.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool82.SharedProps, "ButtonTool82.SharedProps")
        ButtonTool82.SharedProps.Visible = False
        ButtonTool82.ForceApplyResources = "SharedProps"
        Appearance38.Image = CType(resources.GetObject("Appearance38.Image"), Object)
        resources.ApplyResources(Appearance38.FontData, "Appearance38.FontData")
        resources.ApplyResources(Appearance38, "Appearance38")
        Appearance38.ForceApplyResources = "FontData|"
        ButtonTool83.SharedProps.AppearancesSmall.Appearance = Appearance38
        resources.ApplyResources(ButtonTool83.SharedProps, "ButtonTool83.SharedProps")
        ButtonTool83.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool84.SharedProps, "ButtonTool84.SharedProps")
        ButtonTool84.SharedProps.Visible = False
        ButtonTool84.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool7.SharedProps, "PopupMenuTool7.SharedProps")
        PopupMenuTool7.SharedProps.Visible = False
        PopupMenuTool7.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool90.SharedProps, "ButtonTool90.SharedProps")
        ButtonTool90.SharedProps.Visible = False
        ButtonTool90.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool94.SharedProps, "ButtonTool94.SharedProps")
        ButtonTool94.SharedProps.Visible = False
        ButtonTool94.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool96.SharedProps, "ButtonTool96.SharedProps")
        ButtonTool96.SharedProps.Visible = False
        ButtonTool96.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool97.SharedProps, "ButtonTool97.SharedProps")
        ButtonTool97.SharedProps.Visible = False
        ButtonTool97.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool13.SharedProps, "PopupMenuTool13.SharedProps")
        PopupMenuTool13.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool143, ButtonTool144, ButtonTool145, ButtonTool146})
        PopupMenuTool13.ForceApplyResources = "SharedProps"
        StateButtonTool2.Checked = True
        StateButtonTool2.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
        resources.ApplyResources(StateButtonTool2.SharedProps, "StateButtonTool2.SharedProps")
        StateButtonTool2.SharedProps.Visible = False
        StateButtonTool2.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool22.SharedProps, "ButtonTool22.SharedProps")
        ButtonTool22.ForceApplyResources = "SharedProps"
        Appearance39.Image = CType(resources.GetObject("Appearance39.Image"), Object)
        resources.ApplyResources(Appearance39.FontData, "Appearance39.FontData")
        resources.ApplyResources(Appearance39, "Appearance39")
        Appearance39.ForceApplyResources = "FontData|"
        ButtonTool116.SharedProps.AppearancesSmall.Appearance = Appearance39
        resources.ApplyResources(ButtonTool116.SharedProps, "ButtonTool116.SharedProps")
        ButtonTool116.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        ButtonTool116.ForceApplyResources = "SharedProps"
        Appearance40.Image = CType(resources.GetObject("Appearance40.Image"), Object)
        resources.ApplyResources(Appearance40.FontData, "Appearance40.FontData")
        resources.ApplyResources(Appearance40, "Appearance40")
        Appearance40.ForceApplyResources = "FontData|"
        ButtonTool117.SharedProps.AppearancesSmall.Appearance = Appearance40
        resources.ApplyResources(ButtonTool117.SharedProps, "ButtonTool117.SharedProps")
        ButtonTool117.ForceApplyResources = "SharedProps"
        Appearance41.Image = CType(resources.GetObject("Appearance41.Image"), Object)
        resources.ApplyResources(Appearance41.FontData, "Appearance41.FontData")
        resources.ApplyResources(Appearance41, "Appearance41")
        Appearance41.ForceApplyResources = "FontData|"
        ButtonTool118.SharedProps.AppearancesSmall.Appearance = Appearance41
        resources.ApplyResources(ButtonTool118.SharedProps, "ButtonTool118.SharedProps")
        ButtonTool118.ForceApplyResources = "SharedProps"
        Appearance42.Image = CType(resources.GetObject("Appearance42.Image"), Object)
        resources.ApplyResources(Appearance42.FontData, "Appearance42.FontData")
        resources.ApplyResources(Appearance42, "Appearance42")
        Appearance42.ForceApplyResources = "FontData|"
        ButtonTool119.SharedProps.AppearancesSmall.Appearance = Appearance42
        resources.ApplyResources(ButtonTool119.SharedProps, "ButtonTool119.SharedProps")
        ButtonTool119.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        ButtonTool119.ForceApplyResources = "SharedProps"
        Appearance43.Image = CType(resources.GetObject("Appearance43.Image"), Object)
        resources.ApplyResources(Appearance43.FontData, "Appearance43.FontData")
        resources.ApplyResources(Appearance43, "Appearance43")
        Appearance43.ForceApplyResources = "FontData|"
        ButtonTool98.SharedProps.AppearancesSmall.Appearance = Appearance43
        resources.ApplyResources(ButtonTool98.SharedProps, "ButtonTool98.SharedProps")
        ButtonTool98.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlC
        ButtonTool98.ForceApplyResources = "SharedProps"
        Appearance45.Image = CType(resources.GetObject("Appearance45.Image"), Object)
        resources.ApplyResources(Appearance45.FontData, "Appearance45.FontData")
        resources.ApplyResources(Appearance45, "Appearance45")
        Appearance45.ForceApplyResources = "FontData|"
        ButtonTool105.SharedProps.AppearancesSmall.Appearance = Appearance45
        resources.ApplyResources(ButtonTool105.SharedProps, "ButtonTool105.SharedProps")
        ButtonTool105.SharedProps.Enabled = False
        ButtonTool105.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlV
        ButtonTool105.ForceApplyResources = "SharedProps"
        Appearance44.Image = CType(resources.GetObject("Appearance44.Image"), Object)
        resources.ApplyResources(Appearance44.FontData, "Appearance44.FontData")
        resources.ApplyResources(Appearance44, "Appearance44")
        Appearance44.ForceApplyResources = "FontData|"
        ButtonTool111.SharedProps.AppearancesSmall.Appearance = Appearance44
        resources.ApplyResources(ButtonTool111.SharedProps, "ButtonTool111.SharedProps")
        ButtonTool111.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlC
        ButtonTool111.ForceApplyResources = "SharedProps"
        Appearance46.Image = CType(resources.GetObject("Appearance46.Image"), Object)
        resources.ApplyResources(Appearance46.FontData, "Appearance46.FontData")
        resources.ApplyResources(Appearance46, "Appearance46")
        Appearance46.ForceApplyResources = "FontData|"
        ButtonTool112.SharedProps.AppearancesSmall.Appearance = Appearance46
        resources.ApplyResources(ButtonTool112.SharedProps, "ButtonTool112.SharedProps")
        ButtonTool112.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlV
        ButtonTool112.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool126.SharedProps, "ButtonTool126.SharedProps")
        ButtonTool126.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool127.SharedProps, "ButtonTool127.SharedProps")
        ButtonTool127.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool128.SharedProps, "ButtonTool128.SharedProps")
        ButtonTool128.ForceApplyResources = "SharedProps"
        Appearance52.Image = CType(resources.GetObject("Appearance52.Image"), Object)
        resources.ApplyResources(Appearance52.FontData, "Appearance52.FontData")
        resources.ApplyResources(Appearance52, "Appearance52")
        Appearance52.ForceApplyResources = "FontData|"
        ButtonTool131.SharedProps.AppearancesLarge.Appearance = Appearance52
        Appearance47.Image = My.Resources.Resources.PageMove_left
        resources.ApplyResources(Appearance47.FontData, "Appearance47.FontData")
        resources.ApplyResources(Appearance47, "Appearance47")
        Appearance47.ForceApplyResources = "FontData|"
        ButtonTool131.SharedProps.AppearancesSmall.Appearance = Appearance47
        resources.ApplyResources(ButtonTool131.SharedProps, "ButtonTool131.SharedProps")
        ButtonTool131.ForceApplyResources = "SharedProps"
        Appearance51.Image = CType(resources.GetObject("Appearance51.Image"), Object)
        resources.ApplyResources(Appearance51.FontData, "Appearance51.FontData")
        resources.ApplyResources(Appearance51, "Appearance51")
        Appearance51.ForceApplyResources = "FontData|"
        ButtonTool132.SharedProps.AppearancesLarge.Appearance = Appearance51
        Appearance48.Image = My.Resources.Resources.PageMove_right
        resources.ApplyResources(Appearance48.FontData, "Appearance48.FontData")
        resources.ApplyResources(Appearance48, "Appearance48")
        Appearance48.ForceApplyResources = "FontData|"
        ButtonTool132.SharedProps.AppearancesSmall.Appearance = Appearance48
        resources.ApplyResources(ButtonTool132.SharedProps, "ButtonTool132.SharedProps")
        ButtonTool132.ForceApplyResources = "SharedProps"
        Appearance53.Image = CType(resources.GetObject("Appearance53.Image"), Object)
        resources.ApplyResources(Appearance53.FontData, "Appearance53.FontData")
        resources.ApplyResources(Appearance53, "Appearance53")
        Appearance53.ForceApplyResources = "FontData|"
        ButtonTool133.SharedProps.AppearancesLarge.Appearance = Appearance53
        Appearance49.Image = My.Resources.Resources.PageMove_beginning
        resources.ApplyResources(Appearance49.FontData, "Appearance49.FontData")
        resources.ApplyResources(Appearance49, "Appearance49")
        Appearance49.ForceApplyResources = "FontData|"
        ButtonTool133.SharedProps.AppearancesSmall.Appearance = Appearance49
        resources.ApplyResources(ButtonTool133.SharedProps, "ButtonTool133.SharedProps")
        ButtonTool133.ForceApplyResources = "SharedProps"
        Appearance54.Image = CType(resources.GetObject("Appearance54.Image"), Object)
        resources.ApplyResources(Appearance54.FontData, "Appearance54.FontData")
        resources.ApplyResources(Appearance54, "Appearance54")
        Appearance54.ForceApplyResources = "FontData|"
        ButtonTool134.SharedProps.AppearancesLarge.Appearance = Appearance54
        Appearance50.Image = My.Resources.Resources.PageMove_end
        resources.ApplyResources(Appearance50.FontData, "Appearance50.FontData")
        resources.ApplyResources(Appearance50, "Appearance50")
        Appearance50.ForceApplyResources = "FontData|"
        ButtonTool134.SharedProps.AppearancesSmall.Appearance = Appearance50
        resources.ApplyResources(ButtonTool134.SharedProps, "ButtonTool134.SharedProps")
        ButtonTool134.ForceApplyResources = "SharedProps"
        StateButtonTool4.Checked = True
        StateButtonTool4.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
        Appearance55.Image = My.Resources.Resources.Sticky_Note_Show
        resources.ApplyResources(Appearance55.FontData, "Appearance55.FontData")
        resources.ApplyResources(Appearance55, "Appearance55")
        Appearance55.ForceApplyResources = "FontData|"
        StateButtonTool4.SharedProps.AppearancesSmall.Appearance = Appearance55
        resources.ApplyResources(StateButtonTool4.SharedProps, "StateButtonTool4.SharedProps")
        StateButtonTool4.ForceApplyResources = "SharedProps"
        Appearance56.Image = My.Resources.Resources.Sticky_Note_Add
        resources.ApplyResources(Appearance56.FontData, "Appearance56.FontData")
        resources.ApplyResources(Appearance56, "Appearance56")
        Appearance56.ForceApplyResources = "FontData|"
        StateButtonTool7.SharedProps.AppearancesSmall.Appearance = Appearance56
        resources.ApplyResources(StateButtonTool7.SharedProps, "StateButtonTool7.SharedProps")
        StateButtonTool7.ForceApplyResources = "SharedProps"
        Me.utmVal.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool10, ButtonTool30, PopupMenuTool11, PopupMenuTool12, ButtonTool44, ButtonTool46, ButtonTool47, ButtonTool45, ButtonTool52, ButtonTool63, PopupMenuTool15, ButtonTool70, ButtonTool75, ButtonTool76, ButtonTool77, ButtonTool78, ButtonTool79, PopupMenuTool20, ButtonTool80, ButtonTool87, PopupMenuTool14, PopupMenuTool16, PopupMenuTool17, PopupMenuTool18, ButtonTool13, ButtonTool14, ButtonTool21, ButtonTool11, ButtonTool15, ButtonTool16, ButtonTool32, ButtonTool41, PopupMenuTool2, ButtonTool56, ButtonTool57, ButtonTool48, ButtonTool50, ButtonTool66, ButtonTool67, ButtonTool68, ButtonTool71, ButtonTool72, ButtonTool81, ButtonTool82, ButtonTool83, ButtonTool84, PopupMenuTool7, ButtonTool90, ButtonTool94, ButtonTool96, ButtonTool97, PopupMenuTool13, StateButtonTool2, ButtonTool22, ButtonTool116, ButtonTool117, ButtonTool118, ButtonTool119, ButtonTool98, ButtonTool105, ButtonTool111, ButtonTool112, ButtonTool126, ButtonTool127, ButtonTool128, ButtonTool131, ButtonTool132, ButtonTool133, ButtonTool134, StateButtonTool4, StateButtonTool7})
        '
        '_frmDocReview_Toolbars_Dock_Area_Right
        '
        Me._frmDocReview_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmDocReview_Toolbars_Dock_Area_Right.BackColor = System.Drawing.SystemColors.Control
        Me._frmDocReview_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmDocReview_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._frmDocReview_Toolbars_Dock_Area_Right, "_frmDocReview_Toolbars_Dock_Area_Right")
        Me._frmDocReview_Toolbars_Dock_Area_Right.Name = "_frmDocReview_Toolbars_Dock_Area_Right"
        Me._frmDocReview_Toolbars_Dock_Area_Right.ToolbarsManager = Me.utmVal
        '
        '_frmDocReview_Toolbars_Dock_Area_Top
        '
        Me._frmDocReview_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmDocReview_Toolbars_Dock_Area_Top.BackColor = System.Drawing.SystemColors.Control
        Me._frmDocReview_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmDocReview_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._frmDocReview_Toolbars_Dock_Area_Top, "_frmDocReview_Toolbars_Dock_Area_Top")
        Me._frmDocReview_Toolbars_Dock_Area_Top.Name = "_frmDocReview_Toolbars_Dock_Area_Top"
        Me._frmDocReview_Toolbars_Dock_Area_Top.ToolbarsManager = Me.utmVal
        '
        '_frmDocReview_Toolbars_Dock_Area_Bottom
        '
        Me._frmDocReview_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmDocReview_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.SystemColors.Control
        Me._frmDocReview_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmDocReview_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._frmDocReview_Toolbars_Dock_Area_Bottom, "_frmDocReview_Toolbars_Dock_Area_Bottom")
        Me._frmDocReview_Toolbars_Dock_Area_Bottom.Name = "_frmDocReview_Toolbars_Dock_Area_Bottom"
        Me._frmDocReview_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.utmVal
        '
        'stbDocReview
        '
        resources.ApplyResources(Me.stbDocReview, "stbDocReview")
        Me.stbDocReview.Name = "stbDocReview"
        UltraStatusPanel1.Key = "Info"
        UltraStatusPanel1.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Spring
        UltraStatusPanel1.Width = 300
        UltraStatusPanel2.Key = "Clipboard"
        UltraStatusPanel2.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Automatic
        resources.ApplyResources(UltraStatusPanel2, "UltraStatusPanel2")
        UltraStatusPanel3.Key = "Keyboard"
        UltraStatusPanel3.KeyStateInfo.DisplayStyle = Infragistics.Win.UltraWinStatusBar.KeyStateDisplayStyle.TextAndImage
        UltraStatusPanel3.KeyStateInfo.Key = Infragistics.Win.UltraWinStatusBar.KeyState.Ins
        UltraStatusPanel3.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.KeyState
        UltraStatusPanel3.Width = 35
        UltraStatusPanel4.Key = "KeyboardNumLock"
        UltraStatusPanel4.KeyStateInfo.DisplayStyle = Infragistics.Win.UltraWinStatusBar.KeyStateDisplayStyle.TextAndImage
        UltraStatusPanel4.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.KeyState
        UltraStatusPanel4.Width = 35
        UltraStatusPanel5.Key = "KeyboardCaps"
        UltraStatusPanel5.KeyStateInfo.DisplayStyle = Infragistics.Win.UltraWinStatusBar.KeyStateDisplayStyle.TextAndImage
        UltraStatusPanel5.KeyStateInfo.Key = Infragistics.Win.UltraWinStatusBar.KeyState.CapsLock
        UltraStatusPanel5.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.KeyState
        UltraStatusPanel5.Width = 40
        UltraStatusPanel6.Key = "Folder"
        UltraStatusPanel7.Key = "Document"
        UltraStatusPanel8.Key = "Page"
        UltraStatusPanel8.Width = 150
        UltraStatusPanel9.Key = "Problems"
        UltraStatusPanel9.Width = 120
        Me.stbDocReview.Panels.AddRange(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel() {UltraStatusPanel1, UltraStatusPanel2, UltraStatusPanel3, UltraStatusPanel4, UltraStatusPanel5, UltraStatusPanel6, UltraStatusPanel7, UltraStatusPanel8, UltraStatusPanel9})
        '
        'dockVal
        '
        Me.dockVal.HostControl = Me
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Appearance1.BorderColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance1.FontData, "Appearance1.FontData")
        resources.ApplyResources(Appearance1, "Appearance1")
        Appearance1.ForceApplyResources = "FontData|"
        Me.dockVal.SplitterBarAppearance = Appearance1
        '
        '_frmDocReviewUnpinnedTabAreaLeft
        '
        resources.ApplyResources(Me._frmDocReviewUnpinnedTabAreaLeft, "_frmDocReviewUnpinnedTabAreaLeft")
        Me._frmDocReviewUnpinnedTabAreaLeft.Name = "_frmDocReviewUnpinnedTabAreaLeft"
        Me._frmDocReviewUnpinnedTabAreaLeft.Owner = Me.dockVal
        '
        '_frmDocReviewUnpinnedTabAreaRight
        '
        resources.ApplyResources(Me._frmDocReviewUnpinnedTabAreaRight, "_frmDocReviewUnpinnedTabAreaRight")
        Me._frmDocReviewUnpinnedTabAreaRight.Name = "_frmDocReviewUnpinnedTabAreaRight"
        Me._frmDocReviewUnpinnedTabAreaRight.Owner = Me.dockVal
        '
        '_frmDocReviewUnpinnedTabAreaTop
        '
        resources.ApplyResources(Me._frmDocReviewUnpinnedTabAreaTop, "_frmDocReviewUnpinnedTabAreaTop")
        Me._frmDocReviewUnpinnedTabAreaTop.Name = "_frmDocReviewUnpinnedTabAreaTop"
        Me._frmDocReviewUnpinnedTabAreaTop.Owner = Me.dockVal
        '
        '_frmDocReviewUnpinnedTabAreaBottom
        '
        resources.ApplyResources(Me._frmDocReviewUnpinnedTabAreaBottom, "_frmDocReviewUnpinnedTabAreaBottom")
        Me._frmDocReviewUnpinnedTabAreaBottom.Name = "_frmDocReviewUnpinnedTabAreaBottom"
        Me._frmDocReviewUnpinnedTabAreaBottom.Owner = Me.dockVal
        '
        '_frmDocReviewAutoHideControl
        '
        resources.ApplyResources(Me._frmDocReviewAutoHideControl, "_frmDocReviewAutoHideControl")
        Me._frmDocReviewAutoHideControl.Name = "_frmDocReviewAutoHideControl"
        Me._frmDocReviewAutoHideControl.Owner = Me.dockVal
        '
        'frmDocReview
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me._frmDocReviewAutoHideControl)
        Me.Controls.Add(Me.Form1_Fill_Panel)
        Me.Controls.Add(Me._frmDocReviewUnpinnedTabAreaTop)
        Me.Controls.Add(Me._frmDocReviewUnpinnedTabAreaBottom)
        Me.Controls.Add(Me._frmDocReviewUnpinnedTabAreaLeft)
        Me.Controls.Add(Me._frmDocReviewUnpinnedTabAreaRight)
        Me.Controls.Add(Me._frmDocReview_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmDocReview_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmDocReview_Toolbars_Dock_Area_Top)
        Me.Controls.Add(Me._frmDocReview_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me.stbDocReview)
        Me.KeyPreview = True
        Me.Name = "frmDocReview"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Form1_Fill_Panel.ResumeLayout(False)
        Me.ctlDocReview_Panel.ResumeLayout(False)
        CType(Me.picBackground, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utmVal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dockVal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
