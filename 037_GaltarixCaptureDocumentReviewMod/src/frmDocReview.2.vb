Option Strict Off
Option Explicit On

Partial Public Class frmDocReview
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDocReview))
        Dim OptionSet1 As Infragistics.Win.UltraWinToolbars.OptionSet = New Infragistics.Win.UltraWinToolbars.OptionSet("ValidationMode")
        Dim UltraToolbar4 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Document")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstDocument")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousDocument")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextDocument")
        Dim ButtonTool17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastDocument")
        Dim ButtonTool63 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reclassify")
        Dim ButtonTool65 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Confirm")
        Dim ButtonTool67 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteDocument")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reject")
        Dim ButtonTool18 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Unreject")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ExpandAll")
        Dim ButtonTool20 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CollapseAll")
        Dim ButtonTool71 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MoveToBeginDocument")
        Dim ButtonTool72 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MoveUpDocument")
        Dim ButtonTool73 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MoveDownDocument")
        Dim ButtonTool74 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MoveToEndDocument")
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Menu")
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Batch")
        Dim PopupMenuTool2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Edit")
        Dim PopupMenuTool3 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("View")
        Dim PopupMenuTool4 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Document")
        Dim PopupMenuTool13 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("MenuPage")
        Dim PopupMenuTool14 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Problem")
        Dim PopupMenuTool9 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Options")
        Dim PopupMenuTool6 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Help")
        Dim UltraToolbar2 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("View")
        Dim ButtonTool1000 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomIn")
        Dim ButtonTool1001 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomOut")
        Dim ButtonTool1002 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BestFit")
        Dim StateButtonTool1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("InsertAnnotation", "")
        Dim UltraToolbar3 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Batch")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenBatch")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SuspendBatch")
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CloseBatch")
        Dim UltraToolbar5 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Page")
        Dim ButtonTool55 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeletePage")
        Dim ButtonTool60 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RotateLeft")
        Dim ButtonTool61 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RotateRight")
        Dim ButtonTool62 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PageRotate180")
        Dim ButtonTool135 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Page Move to beginning")
        Dim ButtonTool136 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Page Move Up")
        Dim ButtonTool137 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Page Move Down")
        Dim ButtonTool138 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Page Move to end")
        Dim UltraToolbar6 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Problem")
        Dim ButtonTool85 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousProblem")
        Dim ButtonTool86 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextProblem")
        Dim ButtonTool87 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Force valid")
        Dim ButtonTool88 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Clear force valid")
        Dim PopupMenuTool10 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Batch")
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenBatch")
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CloseBatch")
        Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SortBatch")
        Dim ButtonTool19 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SuspendBatch")
        Dim ButtonTool33 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BatchRotateLeft")
        Dim ButtonTool36 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BatchRotateRight")
        Dim ButtonTool37 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BatchRotate180")
        Dim ButtonTool34 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Exit")
        Dim ButtonTool38 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Exit")
        Dim PopupMenuTool11 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Help")
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Contents")
        Dim ButtonTool35 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("About")
        Dim PopupMenuTool12 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Document")
        Dim ButtonTool40 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstDocument")
        Dim ButtonTool41 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousDocument")
        Dim ButtonTool42 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextDocument")
        Dim ButtonTool43 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastDocument")
        Dim ButtonTool44 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reclassify")
        Dim ButtonTool45 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Confirm")
        Dim ButtonTool46 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteDocument")
        Dim ButtonTool48 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MergeDocument")
        Dim ButtonTool49 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MergeSelectedDocuments")
        Dim ButtonTool50 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Split")
        Dim ButtonTool52 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ExpandAll")
        Dim ButtonTool53 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CollapseAll")
        Dim ButtonTool75 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MoveToBeginDocument")
        Dim ButtonTool76 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MoveUpDocument")
        Dim ButtonTool77 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MoveDownDocument")
        Dim ButtonTool78 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MoveToEndDocument")
        Dim ButtonTool39 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MarkDocument")
        Dim ButtonTool1003 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DocumentRotateLeft")
        Dim ButtonTool1004 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DocumentRotateRight")
        Dim ButtonTool1005 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DocumentRotate180")
        Dim ButtonTool42_2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("About")
        Dim ButtonTool43_2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Contents")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool44_2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstDocument")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool45_2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousDocument")
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool46_2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextDocument")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool47_2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastDocument")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool15 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("View")
        Dim ButtonTool1006 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomIn")
        Dim ButtonTool1007 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomOut")
        Dim ButtonTool1008 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BestFit")
        Dim StateButtonTool1_2 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("InsertAnnotation", "")
        Dim StateButtonTool2_2 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowAnnotations", "")
        Dim StateButtonTool3 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Display Color Image...", "")
        Dim StateButtonTool4 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("EnableMarkMode", "")
        Dim ButtonTool1009 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomIn")
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool1010 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomOut")
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool1011 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BestFit")
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool8_2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenBatch")
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool9_2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CloseBatch")
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool10_2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SuspendBatch")
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool20 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Options")
        Dim ButtonTool62_2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Show Script")
        Dim ButtonTool99 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SelectLanguage")
        Dim ButtonTool100 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Settings")
        Dim ButtonTool102 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Settings")
        Dim ButtonTool101 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SelectLanguage")
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool16 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Document_Edit")
        Dim ButtonTool1012 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstDocument")
        Dim ButtonTool1013 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousDocument")
        Dim ButtonTool1014 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextDocument")
        Dim ButtonTool1015 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastDocument")
        Dim PopupMenuTool17 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Batch_Edit")
        Dim ButtonTool1016 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenBatch")
        Dim ButtonTool1017 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CloseBatch")
        Dim ButtonTool1018 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SuspendBatch")
        Dim PopupMenuTool18 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Batch_Context")
        Dim ButtonTool1019 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenBatch")
        Dim ButtonTool1020 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CloseBatch")
        Dim ButtonTool1021 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SuspendBatch")
        Dim PopupMenuTool19 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Document_Context")
        Dim ButtonTool1022 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstDocument")
        Dim ButtonTool1023 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousDocument")
        Dim ButtonTool1024 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextDocument")
        Dim ButtonTool1025 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastDocument")
        Dim ButtonTool1026 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reclassify")
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool1027 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Confirm")
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool1028 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousProblem")
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool1029 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextProblem")
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool1030 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reject")
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool1031 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Unreject")
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool1032 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteDocument")
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool1033 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeletePage")
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool2_2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("MenuPage")
        Dim ButtonTool1034 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeletePage")
        Dim ButtonTool1035 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RotateLeft")
        Dim ButtonTool1036 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RotateRight")
        Dim ButtonTool1037 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PageRotate180")
        Dim ButtonTool1038 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Page Move to beginning")
        Dim ButtonTool1039 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Page Move Up")
        Dim ButtonTool1040 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Page Move Down")
        Dim ButtonTool1041 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Page Move to end")
        Dim ButtonTool1042 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RotateRight")
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool1043 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RotateLeft")
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool1044 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Split")
        Dim ButtonTool1045 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MergeDocument")
        Dim ButtonTool1046 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Show Script")
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool1047 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomIn2")
        Dim ButtonTool1048 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomOut2")
        Dim ButtonTool1049 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Force valid")
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool1050 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Clear force valid")
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool1051 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ExpandAll")
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool1052 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ExpandAll2")
        Dim ButtonTool1053 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CollapseAll")
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool1054 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CollapseAll2")
        Dim PopupMenuTool0 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("-")
        Dim ButtonTool1055 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomIn3")
        Dim ButtonTool1056 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomOut3")
        Dim ButtonTool1057 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ExpandAll3")
        Dim ButtonTool1058 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CollapseAll3")
        Dim PopupMenuTool10_2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Problem")
        Dim ButtonTool1059 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousProblem")
        Dim ButtonTool1060 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextProblem")
        Dim ButtonTool1061 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Force valid")
        Dim ButtonTool1062 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Clear force valid")
        Dim StateButtonTool5 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Display Color Image...", "")
        Dim ButtonTool1063 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MergeSelectedDocuments")
        Dim ButtonTool1064 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MoveToBeginDocument")
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool1065 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MoveUpDocument")
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool1066 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MoveDownDocument")
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool1067 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MoveToEndDocument")
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool1068 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CopyDocument")
        Dim ButtonTool1069 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Paste")
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool1070 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CopyPage")
        Dim ButtonTool1071 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Expand/Collapse")
        Dim ButtonTool1072 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ScrollToFirstDocument")
        Dim ButtonTool1073 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ScrollToLastDocument")
        Dim ButtonTool1074 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Page Move Up")
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool1075 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Page Move Down")
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool1076 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Page Move to beginning")
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool1077 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Page Move to end")
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim StateButtonTool6 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowAnnotations", "")
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim StateButtonTool7 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("InsertAnnotation", "")
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool21 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Edit")
        Dim ButtonTool1078 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CopyPage")
        Dim ButtonTool1079 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CopyPageToNewDocument")
        Dim ButtonTool1080 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CopyDocument")
        Dim ButtonTool1081 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Paste")
        Dim ButtonTool1082 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reject")
        Dim ButtonTool1083 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Unreject")
        Dim ButtonTool1084 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SortBatch")
        Dim ButtonTool1085 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MarkDocument")
        Dim StateButtonTool8 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("EnableMarkMode", "")
        Dim ButtonTool1086 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PageRotate180")
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool1087 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DocumentRotateLeft")
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool1088 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DocumentRotateRight")
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool1089 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DocumentRotate180")
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool1090 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BatchRotateLeft")
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool1091 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BatchRotateRight")
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool1092 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BatchRotate180")
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool1093 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CopyPageToNewDocument")
        Dim StatusBarPanel1 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim StatusBarPanel2 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim StatusBarPanel3 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim StatusBarPanel4 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim StatusBarPanel5 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim StatusBarPanel6 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim StatusBarPanel7 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim StatusBarPanel8 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim StatusBarPanel9 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim StatusBarPanel10 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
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
        Me.TimerStart = New System.Windows.Forms.Timer(Me.components)
        Me.Form1_Fill_Panel.SuspendLayout()
        Me.ctlDocReview_Panel.SuspendLayout()
        CType(Me.picBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utmVal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.stbDocReview, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.CtlDocumentReview1.ExpandProblemsOnLoad = CType(1, Galtarix.DocumentReview.BatchSettings.DocumentDisplayBehaviour)
        Me.CtlDocumentReview1.IgnoreClassChanges = False
        Me.CtlDocumentReview1.ImmediateControlInitialization = True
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
        Me._frmDocReview_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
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
        Me.utmVal.Style = CType(2, Infragistics.Win.UltraWinToolbars.ToolbarStyle)
        UltraToolbar4.DockedColumn = 2
        UltraToolbar4.DockedRow = 1
        UltraToolbar4.FloatingLocation = New System.Drawing.Point(15, 283)
        UltraToolbar4.FloatingSize = New System.Drawing.Size(102, 118)
        ButtonTool5.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool5.SharedProps, "ButtonTool1.SharedProps")
        ButtonTool5.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool6.SharedProps, "ButtonTool2.SharedProps")
        ButtonTool6.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool7.SharedProps, "ButtonTool3.SharedProps")
        ButtonTool7.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool17.SharedProps, "ButtonTool4.SharedProps")
        ButtonTool17.ForceApplyResources = "SharedProps"
        ButtonTool63.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool63.SharedProps, "ButtonTool17.SharedProps")
        ButtonTool63.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool65.SharedProps, "ButtonTool20.SharedProps")
        ButtonTool65.ForceApplyResources = "SharedProps"
        ButtonTool67.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool67.SharedProps, "ButtonTool54.SharedProps")
        ButtonTool67.ForceApplyResources = "SharedProps"
        ButtonTool1.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool1.SharedProps, "ButtonTool27.SharedProps")
        ButtonTool1.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool18.SharedProps, "ButtonTool28.SharedProps")
        ButtonTool18.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool2.SharedProps, "ButtonTool89.SharedProps")
        ButtonTool2.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool20.SharedProps, "ButtonTool91.SharedProps")
        ButtonTool20.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool71.SharedProps, "ButtonTool120.SharedProps")
        ButtonTool71.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool72.SharedProps, "ButtonTool121.SharedProps")
        ButtonTool72.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool73.SharedProps, "ButtonTool122.SharedProps")
        ButtonTool73.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool74.SharedProps, "ButtonTool123.SharedProps")
        ButtonTool74.ForceApplyResources = "SharedProps"
        UltraToolbar4.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool5, ButtonTool6, ButtonTool7, ButtonTool17, ButtonTool63, ButtonTool65, ButtonTool67, ButtonTool1, ButtonTool18, ButtonTool2, ButtonTool20, ButtonTool71, ButtonTool72, ButtonTool73, ButtonTool74})
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        UltraToolbar1.FloatingLocation = New System.Drawing.Point(31, 121)
        UltraToolbar1.FloatingSize = New System.Drawing.Size(229, 41)
        UltraToolbar1.IsMainMenuBar = True
        resources.ApplyResources(PopupMenuTool1.SharedProps, "PopupMenuTool1.SharedProps")
        PopupMenuTool1.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool3.SharedProps, "PopupMenuTool3.SharedProps")
        PopupMenuTool3.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool4.SharedProps, "PopupMenuTool5.SharedProps")
        PopupMenuTool4.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool13.SharedProps, "PopupMenuTool6.SharedProps")
        PopupMenuTool13.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool14.SharedProps, "PopupMenuTool4.SharedProps")
        PopupMenuTool14.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool9.SharedProps, "PopupMenuTool8.SharedProps")
        PopupMenuTool9.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool6.SharedProps, "PopupMenuTool9.SharedProps")
        PopupMenuTool6.ForceApplyResources = "SharedProps"
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool1, PopupMenuTool2, PopupMenuTool3, PopupMenuTool4, PopupMenuTool13, PopupMenuTool14, PopupMenuTool9, PopupMenuTool6})
        UltraToolbar1.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.ShowInToolbarList = False
        UltraToolbar2.DockedColumn = 1
        UltraToolbar2.DockedRow = 1
        UltraToolbar2.FloatingLocation = New System.Drawing.Point(332, 281)
        UltraToolbar2.FloatingSize = New System.Drawing.Size(102, 46)
        resources.ApplyResources(ButtonTool1000.SharedProps, "ButtonTool5.SharedProps")
        ButtonTool1000.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool1001.SharedProps, "ButtonTool6.SharedProps")
        ButtonTool1001.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool1002.SharedProps, "ButtonTool7.SharedProps")
        ButtonTool1002.ForceApplyResources = "SharedProps"
        resources.ApplyResources(StateButtonTool1.SharedProps, "StateButtonTool5.SharedProps")
        StateButtonTool1.ForceApplyResources = "SharedProps"
        UltraToolbar2.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1000, ButtonTool1001, ButtonTool1002, StateButtonTool1})
        UltraToolbar3.DockedColumn = 0
        UltraToolbar3.DockedRow = 1
        UltraToolbar3.FloatingLocation = New System.Drawing.Point(82, 189)
        UltraToolbar3.FloatingSize = New System.Drawing.Size(166, 24)
        resources.ApplyResources(ButtonTool8.SharedProps, "ButtonTool8.SharedProps")
        ButtonTool8.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool9.SharedProps, "ButtonTool9.SharedProps")
        ButtonTool9.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool10.SharedProps, "ButtonTool10.SharedProps")
        ButtonTool10.ForceApplyResources = "SharedProps"
        UltraToolbar3.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool8, ButtonTool9, ButtonTool10})
        UltraToolbar5.DockedColumn = 0
        UltraToolbar5.DockedRow = 2
        UltraToolbar5.FloatingSize = New System.Drawing.Size(102, 22)
        resources.ApplyResources(ButtonTool55.SharedProps, "ButtonTool55.SharedProps")
        ButtonTool55.ForceApplyResources = "SharedProps"
        ButtonTool60.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool60.SharedProps, "ButtonTool60.SharedProps")
        ButtonTool60.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool61.SharedProps, "ButtonTool61.SharedProps")
        ButtonTool61.ForceApplyResources = "SharedProps"
        ButtonTool135.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool135.SharedProps, "ButtonTool135.SharedProps")
        ButtonTool135.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool136.SharedProps, "ButtonTool136.SharedProps")
        ButtonTool136.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool137.SharedProps, "ButtonTool137.SharedProps")
        ButtonTool137.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool138.SharedProps, "ButtonTool138.SharedProps")
        ButtonTool138.ForceApplyResources = "SharedProps"
        UltraToolbar5.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool55, ButtonTool60, ButtonTool61, ButtonTool62, ButtonTool135, ButtonTool136, ButtonTool137, ButtonTool138})
        UltraToolbar6.DockedColumn = 1
        UltraToolbar6.DockedRow = 2
        resources.ApplyResources(ButtonTool85.SharedProps, "ButtonTool85.SharedProps")
        ButtonTool85.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool86.SharedProps, "ButtonTool86.SharedProps")
        ButtonTool86.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool87.SharedProps, "ButtonTool73.SharedProps")
        ButtonTool87.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool88.SharedProps, "ButtonTool74.SharedProps")
        ButtonTool88.ForceApplyResources = "SharedProps"
        UltraToolbar6.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool85, ButtonTool86, ButtonTool87, ButtonTool88})
        resources.ApplyResources(UltraToolbar6, "UltraToolbar6")
        Me.utmVal.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar4, UltraToolbar1, UltraToolbar2, UltraToolbar3, UltraToolbar5, UltraToolbar6})
        resources.ApplyResources(PopupMenuTool10.SharedPropsInternal, "PopupMenuTool10.SharedPropsInternal")
        ButtonTool19.InstanceProps.IsFirstInGroup = True
        ButtonTool33.InstanceProps.IsFirstInGroup = True
        ButtonTool34.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool34.SharedProps, "ButtonTool33.SharedProps")
        ButtonTool34.ForceApplyResources = "SharedProps"
        PopupMenuTool10.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool11, ButtonTool14, ButtonTool16, ButtonTool19, ButtonTool33, ButtonTool36, ButtonTool37, ButtonTool34})
        resources.ApplyResources(PopupMenuTool10.SharedProps, "PopupMenuTool10.SharedProps")
        PopupMenuTool10.ForceApplyResources = "SharedProps|SharedPropsInternal"
        resources.ApplyResources(ButtonTool38.SharedPropsInternal, "ButtonTool34.SharedPropsInternal")
        CType(ButtonTool38.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).DisplayStyle = CType(2, Infragistics.Win.UltraWinToolbars.ToolDisplayStyle)
        ButtonTool38.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(PopupMenuTool11.SharedPropsInternal, "PopupMenuTool11.SharedPropsInternal")
        resources.ApplyResources(ButtonTool12.SharedProps, "ButtonTool35.SharedProps")
        ButtonTool12.ForceApplyResources = "SharedProps"
        ButtonTool35.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool35.SharedProps, "ButtonTool36.SharedProps")
        ButtonTool35.ForceApplyResources = "SharedProps"
        PopupMenuTool11.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool12, ButtonTool35})
        resources.ApplyResources(PopupMenuTool11.SharedProps, "PopupMenuTool11.SharedProps")
        PopupMenuTool11.ForceApplyResources = "SharedProps|SharedPropsInternal"
        resources.ApplyResources(PopupMenuTool12.SharedPropsInternal, "PopupMenuTool12.SharedPropsInternal")
        ButtonTool40.InstanceProps.IsFirstInGroup = True
        ButtonTool44.InstanceProps.IsFirstInGroup = True
        ButtonTool46.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool46.SharedProps, "ButtonTool49.SharedProps")
        ButtonTool46.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool48.SharedProps, "ButtonTool51.SharedProps")
        ButtonTool48.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool49.SharedProps, "ButtonTool19.SharedProps")
        ButtonTool49.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool50.SharedProps, "ButtonTool53.SharedProps")
        ButtonTool50.ForceApplyResources = "SharedProps"
        ButtonTool52.InstanceProps.IsFirstInGroup = True
        ButtonTool75.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool75.SharedProps, "ButtonTool95.SharedProps")
        ButtonTool75.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool76.SharedProps, "ButtonTool113.SharedProps")
        ButtonTool76.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool77.SharedProps, "ButtonTool114.SharedProps")
        ButtonTool77.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool78.SharedProps, "ButtonTool115.SharedProps")
        ButtonTool78.ForceApplyResources = "SharedProps"
        ButtonTool39.InstanceProps.IsFirstInGroup = True
        ButtonTool1003.InstanceProps.IsFirstInGroup = True
        PopupMenuTool12.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool40, ButtonTool41, ButtonTool42, ButtonTool43, ButtonTool44, ButtonTool45, ButtonTool46, ButtonTool48, ButtonTool49, ButtonTool50, ButtonTool52, ButtonTool53, ButtonTool75, ButtonTool76, ButtonTool77, ButtonTool78, ButtonTool39, ButtonTool1003, ButtonTool1004, ButtonTool1005})
        resources.ApplyResources(PopupMenuTool12.SharedProps, "PopupMenuTool12.SharedProps")
        PopupMenuTool12.ForceApplyResources = "SharedProps|SharedPropsInternal"
        resources.ApplyResources(ButtonTool42_2.SharedPropsInternal, "ButtonTool42.SharedPropsInternal")
        CType(ButtonTool42_2.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).DisplayStyle = CType(2, Infragistics.Win.UltraWinToolbars.ToolDisplayStyle)
        ButtonTool42_2.ForceApplyResources = "SharedPropsInternal"
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        resources.ApplyResources(Appearance2.FontData, "Appearance2.FontData")
        resources.ApplyResources(Appearance2, "Appearance2")
        Appearance2.ForceApplyResources = "FontData|"
        CType(ButtonTool43_2.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance2
        resources.ApplyResources(ButtonTool43_2.SharedPropsInternal, "ButtonTool43.SharedPropsInternal")
        ButtonTool43_2.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.F1
        ButtonTool43_2.ForceApplyResources = "SharedPropsInternal"
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        resources.ApplyResources(Appearance3.FontData, "Appearance3.FontData")
        resources.ApplyResources(Appearance3, "Appearance3")
        Appearance3.ForceApplyResources = "FontData|"
        CType(ButtonTool44_2.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance3
        resources.ApplyResources(ButtonTool44_2.SharedPropsInternal, "ButtonTool44.SharedPropsInternal")
        ButtonTool44_2.SharedPropsInternal.Enabled = False
        ButtonTool44_2.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlF
        ButtonTool44_2.ForceApplyResources = "SharedPropsInternal"
        Appearance22.Image = CType(resources.GetObject("Appearance22.Image"), Object)
        resources.ApplyResources(Appearance22.FontData, "Appearance22.FontData")
        resources.ApplyResources(Appearance22, "Appearance22")
        Appearance22.ForceApplyResources = "FontData|"
        CType(ButtonTool45_2.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance22
        resources.ApplyResources(ButtonTool45_2.SharedPropsInternal, "ButtonTool45.SharedPropsInternal")
        ButtonTool45_2.SharedPropsInternal.Enabled = False
        ButtonTool45_2.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftP
        resources.ApplyResources(ButtonTool45_2.SharedProps, "ButtonTool45.SharedProps")
        ButtonTool45_2.ForceApplyResources = "SharedProps|SharedPropsInternal"
        Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        resources.ApplyResources(Appearance5.FontData, "Appearance5.FontData")
        resources.ApplyResources(Appearance5, "Appearance5")
        Appearance5.ForceApplyResources = "FontData|"
        CType(ButtonTool46_2.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance5
        resources.ApplyResources(ButtonTool46_2.SharedPropsInternal, "ButtonTool46.SharedPropsInternal")
        ButtonTool46_2.SharedPropsInternal.Enabled = False
        ButtonTool46_2.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlP
        ButtonTool46_2.ForceApplyResources = "SharedPropsInternal"
        Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        resources.ApplyResources(Appearance6.FontData, "Appearance6.FontData")
        resources.ApplyResources(Appearance6, "Appearance6")
        Appearance6.ForceApplyResources = "FontData|"
        CType(ButtonTool47_2.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance6
        resources.ApplyResources(ButtonTool47_2.SharedPropsInternal, "ButtonTool47.SharedPropsInternal")
        ButtonTool47_2.SharedPropsInternal.Enabled = False
        ButtonTool47_2.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftF
        ButtonTool47_2.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(PopupMenuTool15.SharedPropsInternal, "PopupMenuTool15.SharedPropsInternal")
        StateButtonTool1_2.InstanceProps.IsFirstInGroup = True
        StateButtonTool2_2.Checked = True
        StateButtonTool2_2.MenuDisplayStyle = CType(1, Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle)
        resources.ApplyResources(StateButtonTool2_2.SharedProps, "StateButtonTool1.SharedProps")
        StateButtonTool2_2.ForceApplyResources = "SharedProps"
        StateButtonTool3.Checked = True
        StateButtonTool3.MenuDisplayStyle = CType(1, Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle)
        resources.ApplyResources(StateButtonTool3.SharedProps, "StateButtonTool3.SharedProps")
        StateButtonTool3.ForceApplyResources = "SharedProps"
        StateButtonTool4.InstanceProps.IsFirstInGroup = True
        PopupMenuTool15.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1006, ButtonTool1007, ButtonTool1008, StateButtonTool1_2, StateButtonTool2_2, StateButtonTool3, StateButtonTool4})
        resources.ApplyResources(PopupMenuTool15.SharedProps, "PopupMenuTool15.SharedProps")
        PopupMenuTool15.ForceApplyResources = "SharedProps|SharedPropsInternal"
        Appearance15.Image = CType(resources.GetObject("Appearance15.Image"), Object)
        resources.ApplyResources(Appearance15.FontData, "Appearance15.FontData")
        resources.ApplyResources(Appearance15, "Appearance15")
        Appearance15.ForceApplyResources = "FontData|"
        CType(ButtonTool1009.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance15
        resources.ApplyResources(ButtonTool1009.SharedPropsInternal, "ButtonTool75.SharedPropsInternal")
        ButtonTool1009.SharedPropsInternal.Enabled = False
        ButtonTool1009.ForceApplyResources = "SharedPropsInternal"
        Appearance16.Image = CType(resources.GetObject("Appearance16.Image"), Object)
        resources.ApplyResources(Appearance16.FontData, "Appearance16.FontData")
        resources.ApplyResources(Appearance16, "Appearance16")
        Appearance16.ForceApplyResources = "FontData|"
        CType(ButtonTool1010.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance16
        resources.ApplyResources(ButtonTool1010.SharedPropsInternal, "ButtonTool76.SharedPropsInternal")
        ButtonTool1010.SharedPropsInternal.Enabled = False
        ButtonTool1010.ForceApplyResources = "SharedPropsInternal"
        Appearance17.Image = CType(resources.GetObject("Appearance17.Image"), Object)
        resources.ApplyResources(Appearance17.FontData, "Appearance17.FontData")
        resources.ApplyResources(Appearance17, "Appearance17")
        Appearance17.ForceApplyResources = "FontData|"
        CType(ButtonTool1011.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance17
        resources.ApplyResources(ButtonTool1011.SharedPropsInternal, "ButtonTool77.SharedPropsInternal")
        ButtonTool1011.SharedPropsInternal.Enabled = False
        ButtonTool1011.ForceApplyResources = "SharedPropsInternal"
        Appearance18.Image = CType(resources.GetObject("Appearance18.Image"), Object)
        resources.ApplyResources(Appearance18.FontData, "Appearance18.FontData")
        resources.ApplyResources(Appearance18, "Appearance18")
        Appearance18.ForceApplyResources = "FontData|"
        CType(ButtonTool8_2.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance18
        resources.ApplyResources(ButtonTool8_2.SharedPropsInternal, "ButtonTool78.SharedPropsInternal")
        ButtonTool8_2.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlO
        ButtonTool8_2.ForceApplyResources = "SharedPropsInternal"
        Appearance19.Image = CType(resources.GetObject("Appearance19.Image"), Object)
        resources.ApplyResources(Appearance19.FontData, "Appearance19.FontData")
        resources.ApplyResources(Appearance19, "Appearance19")
        Appearance19.ForceApplyResources = "FontData|"
        CType(ButtonTool9_2.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance19
        resources.ApplyResources(ButtonTool9_2.SharedPropsInternal, "ButtonTool79.SharedPropsInternal")
        ButtonTool9_2.SharedPropsInternal.Enabled = False
        ButtonTool9_2.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlL
        ButtonTool9_2.ForceApplyResources = "SharedPropsInternal"
        Appearance20.Image = CType(resources.GetObject("Appearance20.Image"), Object)
        resources.ApplyResources(Appearance20.FontData, "Appearance20.FontData")
        resources.ApplyResources(Appearance20, "Appearance20")
        Appearance20.ForceApplyResources = "FontData|"
        CType(ButtonTool10_2.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance20
        resources.ApplyResources(ButtonTool10_2.SharedPropsInternal, "ButtonTool80.SharedPropsInternal")
        ButtonTool10_2.SharedPropsInternal.Enabled = False
        ButtonTool10_2.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        ButtonTool10_2.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(PopupMenuTool20.SharedPropsInternal, "PopupMenuTool20.SharedPropsInternal")
        ButtonTool62_2.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool62_2.SharedProps, "ButtonTool62.SharedProps")
        ButtonTool62_2.ForceApplyResources = "SharedProps"
        ButtonTool99.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool99.SharedProps, "ButtonTool99.SharedProps")
        ButtonTool99.ForceApplyResources = "SharedProps"
        ButtonTool100.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool100.SharedProps, "ButtonTool100.SharedProps")
        ButtonTool100.ForceApplyResources = "SharedProps"
        PopupMenuTool20.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool62_2, ButtonTool99, ButtonTool100})
        resources.ApplyResources(PopupMenuTool20.SharedProps, "PopupMenuTool20.SharedProps")
        PopupMenuTool20.ForceApplyResources = "SharedProps|SharedPropsInternal"
        resources.ApplyResources(ButtonTool102.SharedPropsInternal, "ButtonTool101.SharedPropsInternal")
        CType(ButtonTool102.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).DisplayStyle = CType(2, Infragistics.Win.UltraWinToolbars.ToolDisplayStyle)
        ButtonTool102.ForceApplyResources = "SharedPropsInternal"
        Appearance23.Image = CType(resources.GetObject("Appearance23.Image"), Object)
        resources.ApplyResources(Appearance23.FontData, "Appearance23.FontData")
        resources.ApplyResources(Appearance23, "Appearance23")
        Appearance23.ForceApplyResources = "FontData|"
        CType(ButtonTool101.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance23
        resources.ApplyResources(ButtonTool101.SharedPropsInternal, "ButtonTool102.SharedPropsInternal")
        ButtonTool101.ForceApplyResources = "SharedPropsInternal"
        PopupMenuTool16.SharedPropsInternal.ShowInCustomizer = False
        ButtonTool1012.InstanceProps.IsFirstInGroup = True
        PopupMenuTool16.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1012, ButtonTool1013, ButtonTool1014, ButtonTool1015})
        PopupMenuTool17.SharedPropsInternal.ShowInCustomizer = False
        ButtonTool1016.InstanceProps.IsFirstInGroup = True
        ButtonTool1018.InstanceProps.IsFirstInGroup = True
        PopupMenuTool17.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1016, ButtonTool1017, ButtonTool1018})
        PopupMenuTool18.SharedPropsInternal.ShowInCustomizer = False
        ButtonTool1021.InstanceProps.IsFirstInGroup = True
        PopupMenuTool18.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1019, ButtonTool1020, ButtonTool1021})
        PopupMenuTool19.SharedPropsInternal.ShowInCustomizer = False
        ButtonTool1022.InstanceProps.IsFirstInGroup = True
        PopupMenuTool19.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1022, ButtonTool1023, ButtonTool1024, ButtonTool1025})
        Appearance24.Image = CType(resources.GetObject("Appearance24.Image"), Object)
        resources.ApplyResources(Appearance24.FontData, "Appearance24.FontData")
        resources.ApplyResources(Appearance24, "Appearance24")
        Appearance24.ForceApplyResources = "FontData|"
        CType(ButtonTool1026.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance24
        resources.ApplyResources(ButtonTool1026.SharedPropsInternal, "ButtonTool13.SharedPropsInternal")
        ButtonTool1026.SharedPropsInternal.Enabled = False
        ButtonTool1026.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlH
        resources.ApplyResources(ButtonTool1026.SharedProps, "ButtonTool13.SharedProps")
        ButtonTool1026.ForceApplyResources = "SharedProps|SharedPropsInternal"
        Appearance25.Image = CType(resources.GetObject("Appearance25.Image"), Object)
        resources.ApplyResources(Appearance25.FontData, "Appearance25.FontData")
        resources.ApplyResources(Appearance25, "Appearance25")
        Appearance25.ForceApplyResources = "FontData|"
        CType(ButtonTool1027.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance25
        resources.ApplyResources(ButtonTool1027.SharedPropsInternal, "ButtonTool14.SharedPropsInternal")
        ButtonTool1027.SharedPropsInternal.Enabled = False
        ButtonTool1027.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlD
        resources.ApplyResources(ButtonTool1027.SharedProps, "ButtonTool14.SharedProps")
        ButtonTool1027.ForceApplyResources = "SharedProps|SharedPropsInternal"
        Appearance26.Image = CType(resources.GetObject("Appearance26.Image"), Object)
        resources.ApplyResources(Appearance26.FontData, "Appearance26.FontData")
        resources.ApplyResources(Appearance26, "Appearance26")
        Appearance26.ForceApplyResources = "FontData|"
        CType(ButtonTool1028.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance26
        resources.ApplyResources(ButtonTool1028.SharedPropsInternal, "ButtonTool21.SharedPropsInternal")
        ButtonTool1028.SharedPropsInternal.Enabled = False
        ButtonTool1028.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftN
        resources.ApplyResources(ButtonTool1028.SharedProps, "ButtonTool21.SharedProps")
        ButtonTool1028.ForceApplyResources = "SharedProps|SharedPropsInternal"
        Appearance27.Image = CType(resources.GetObject("Appearance27.Image"), Object)
        resources.ApplyResources(Appearance27.FontData, "Appearance27.FontData")
        resources.ApplyResources(Appearance27, "Appearance27")
        Appearance27.ForceApplyResources = "FontData|"
        CType(ButtonTool1029.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance27
        resources.ApplyResources(ButtonTool1029.SharedPropsInternal, "ButtonTool11.SharedPropsInternal")
        ButtonTool1029.SharedPropsInternal.Enabled = False
        ButtonTool1029.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlN
        resources.ApplyResources(ButtonTool1029.SharedProps, "ButtonTool11.SharedProps")
        ButtonTool1029.ForceApplyResources = "SharedProps|SharedPropsInternal"
        Appearance29.Image = CType(resources.GetObject("Appearance29.Image"), Object)
        resources.ApplyResources(Appearance29.FontData, "Appearance29.FontData")
        resources.ApplyResources(Appearance29, "Appearance29")
        Appearance29.ForceApplyResources = "FontData|"
        CType(ButtonTool1030.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance29
        resources.ApplyResources(ButtonTool1030.SharedPropsInternal, "ButtonTool15.SharedPropsInternal")
        ButtonTool1030.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlJ
        resources.ApplyResources(ButtonTool1030.SharedProps, "ButtonTool15.SharedProps")
        ButtonTool1030.ForceApplyResources = "SharedProps|SharedPropsInternal"
        Appearance28.Image = CType(resources.GetObject("Appearance28.Image"), Object)
        resources.ApplyResources(Appearance28.FontData, "Appearance28.FontData")
        resources.ApplyResources(Appearance28, "Appearance28")
        Appearance28.ForceApplyResources = "FontData|"
        CType(ButtonTool1031.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance28
        resources.ApplyResources(ButtonTool1031.SharedPropsInternal, "ButtonTool16.SharedPropsInternal")
        ButtonTool1031.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftJ
        resources.ApplyResources(ButtonTool1031.SharedProps, "ButtonTool16.SharedProps")
        ButtonTool1031.ForceApplyResources = "SharedProps|SharedPropsInternal"
        Appearance33.Image = CType(resources.GetObject("Appearance33.Image"), Object)
        resources.ApplyResources(Appearance33.FontData, "Appearance33.FontData")
        resources.ApplyResources(Appearance33, "Appearance33")
        Appearance33.ForceApplyResources = "FontData|"
        CType(ButtonTool1032.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance33
        resources.ApplyResources(ButtonTool1032.SharedPropsInternal, "ButtonTool32.SharedPropsInternal")
        ButtonTool1032.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlDel
        resources.ApplyResources(ButtonTool1032.SharedProps, "ButtonTool32.SharedProps")
        ButtonTool1032.ForceApplyResources = "SharedProps|SharedPropsInternal"
        Appearance32.Image = CType(resources.GetObject("Appearance32.Image"), Object)
        resources.ApplyResources(Appearance32.FontData, "Appearance32.FontData")
        resources.ApplyResources(Appearance32, "Appearance32")
        Appearance32.ForceApplyResources = "FontData|"
        CType(ButtonTool1033.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance32
        resources.ApplyResources(ButtonTool1033.SharedPropsInternal, "ButtonTool41.SharedPropsInternal")
        ButtonTool1033.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.Del
        resources.ApplyResources(ButtonTool1033.SharedProps, "ButtonTool41.SharedProps")
        ButtonTool1033.ForceApplyResources = "SharedProps|SharedPropsInternal"
        resources.ApplyResources(PopupMenuTool2_2.SharedPropsInternal, "PopupMenuTool2.SharedPropsInternal")
        ButtonTool1035.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool1035.SharedProps, "ButtonTool58.SharedProps")
        ButtonTool1035.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool1036.SharedProps, "ButtonTool59.SharedProps")
        ButtonTool1036.ForceApplyResources = "SharedProps"
        ButtonTool1038.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool1038.SharedProps, "ButtonTool129.SharedProps")
        ButtonTool1038.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool1039.SharedProps, "ButtonTool124.SharedProps")
        ButtonTool1039.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool1040.SharedProps, "ButtonTool125.SharedProps")
        ButtonTool1040.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool1041.SharedProps, "ButtonTool130.SharedProps")
        ButtonTool1041.ForceApplyResources = "SharedProps"
        PopupMenuTool2_2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1034, ButtonTool1035, ButtonTool1036, ButtonTool1037, ButtonTool1038, ButtonTool1039, ButtonTool1040, ButtonTool1041})
        resources.ApplyResources(PopupMenuTool2_2.SharedProps, "PopupMenuTool2.SharedProps")
        PopupMenuTool2_2.ForceApplyResources = "SharedProps|SharedPropsInternal"
        Appearance31.Image = CType(resources.GetObject("Appearance31.Image"), Object)
        resources.ApplyResources(Appearance31.FontData, "Appearance31.FontData")
        resources.ApplyResources(Appearance31, "Appearance31")
        Appearance31.ForceApplyResources = "FontData|"
        CType(ButtonTool1042.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance31
        resources.ApplyResources(ButtonTool1042.SharedPropsInternal, "ButtonTool56.SharedPropsInternal")
        ButtonTool1042.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlR
        resources.ApplyResources(ButtonTool1042.SharedProps, "ButtonTool56.SharedProps")
        ButtonTool1042.ForceApplyResources = "SharedProps|SharedPropsInternal"
        Appearance30.Image = CType(resources.GetObject("Appearance30.Image"), Object)
        resources.ApplyResources(Appearance30.FontData, "Appearance30.FontData")
        resources.ApplyResources(Appearance30, "Appearance30")
        Appearance30.ForceApplyResources = "FontData|"
        CType(ButtonTool1043.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance30
        resources.ApplyResources(ButtonTool1043.SharedPropsInternal, "ButtonTool57.SharedPropsInternal")
        ButtonTool1043.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftR
        resources.ApplyResources(ButtonTool1043.SharedProps, "ButtonTool57.SharedProps")
        ButtonTool1043.ForceApplyResources = "SharedProps|SharedPropsInternal"
        resources.ApplyResources(ButtonTool1044.SharedPropsInternal, "ButtonTool48.SharedPropsInternal")
        ButtonTool1044.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlT
        resources.ApplyResources(ButtonTool1044.SharedProps, "ButtonTool48.SharedProps")
        ButtonTool1044.ForceApplyResources = "SharedProps|SharedPropsInternal"
        resources.ApplyResources(ButtonTool1045.SharedPropsInternal, "ButtonTool50.SharedPropsInternal")
        ButtonTool1045.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlM
        resources.ApplyResources(ButtonTool1045.SharedProps, "ButtonTool50.SharedProps")
        ButtonTool1045.ForceApplyResources = "SharedProps|SharedPropsInternal"
        Appearance34.Image = CType(resources.GetObject("Appearance34.Image"), Object)
        resources.ApplyResources(Appearance34.FontData, "Appearance34.FontData")
        resources.ApplyResources(Appearance34, "Appearance34")
        Appearance34.ForceApplyResources = "FontData|"
        CType(ButtonTool1046.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance34
        resources.ApplyResources(ButtonTool1046.SharedPropsInternal, "ButtonTool66.SharedPropsInternal")
        resources.ApplyResources(ButtonTool1046.SharedProps, "ButtonTool66.SharedProps")
        ButtonTool1046.ForceApplyResources = "SharedProps|SharedPropsInternal"
        resources.ApplyResources(ButtonTool1047.SharedPropsInternal, "ButtonTool67.SharedPropsInternal")
        ButtonTool1047.SharedPropsInternal.Visible = False
        resources.ApplyResources(ButtonTool1047.SharedProps, "ButtonTool67.SharedProps")
        ButtonTool1047.ForceApplyResources = "SharedProps|SharedPropsInternal"
        resources.ApplyResources(ButtonTool1048.SharedPropsInternal, "ButtonTool68.SharedPropsInternal")
        ButtonTool1048.SharedPropsInternal.Visible = False
        resources.ApplyResources(ButtonTool1048.SharedProps, "ButtonTool68.SharedProps")
        ButtonTool1048.ForceApplyResources = "SharedProps|SharedPropsInternal"
        Appearance35.Image = CType(resources.GetObject("Appearance35.Image"), Object)
        resources.ApplyResources(Appearance35.FontData, "Appearance35.FontData")
        resources.ApplyResources(Appearance35, "Appearance35")
        Appearance35.ForceApplyResources = "FontData|"
        CType(ButtonTool1049.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance35
        resources.ApplyResources(ButtonTool1049.SharedPropsInternal, "ButtonTool71.SharedPropsInternal")
        ButtonTool1049.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlV
        resources.ApplyResources(ButtonTool1049.SharedProps, "ButtonTool71.SharedProps")
        ButtonTool1049.ForceApplyResources = "SharedProps|SharedPropsInternal"
        Appearance36.Image = CType(resources.GetObject("Appearance36.Image"), Object)
        resources.ApplyResources(Appearance36.FontData, "Appearance36.FontData")
        resources.ApplyResources(Appearance36, "Appearance36")
        Appearance36.ForceApplyResources = "FontData|"
        CType(ButtonTool1050.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance36
        resources.ApplyResources(ButtonTool1050.SharedPropsInternal, "ButtonTool72.SharedPropsInternal")
        ButtonTool1050.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftV
        resources.ApplyResources(ButtonTool1050.SharedProps, "ButtonTool72.SharedProps")
        ButtonTool1050.ForceApplyResources = "SharedProps|SharedPropsInternal"
        Appearance37.Image = CType(resources.GetObject("Appearance37.Image"), Object)
        resources.ApplyResources(Appearance37.FontData, "Appearance37.FontData")
        resources.ApplyResources(Appearance37, "Appearance37")
        Appearance37.ForceApplyResources = "FontData|"
        CType(ButtonTool1051.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance37
        resources.ApplyResources(ButtonTool1051.SharedPropsInternal, "ButtonTool81.SharedPropsInternal")
        resources.ApplyResources(ButtonTool1051.SharedProps, "ButtonTool81.SharedProps")
        ButtonTool1051.ForceApplyResources = "SharedProps|SharedPropsInternal"
        resources.ApplyResources(ButtonTool1052.SharedPropsInternal, "ButtonTool82.SharedPropsInternal")
        ButtonTool1052.SharedPropsInternal.Visible = False
        resources.ApplyResources(ButtonTool1052.SharedProps, "ButtonTool82.SharedProps")
        ButtonTool1052.ForceApplyResources = "SharedProps|SharedPropsInternal"
        Appearance38.Image = CType(resources.GetObject("Appearance38.Image"), Object)
        resources.ApplyResources(Appearance38.FontData, "Appearance38.FontData")
        resources.ApplyResources(Appearance38, "Appearance38")
        Appearance38.ForceApplyResources = "FontData|"
        CType(ButtonTool1053.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance38
        resources.ApplyResources(ButtonTool1053.SharedPropsInternal, "ButtonTool83.SharedPropsInternal")
        resources.ApplyResources(ButtonTool1053.SharedProps, "ButtonTool83.SharedProps")
        ButtonTool1053.ForceApplyResources = "SharedProps|SharedPropsInternal"
        resources.ApplyResources(ButtonTool1054.SharedPropsInternal, "ButtonTool84.SharedPropsInternal")
        ButtonTool1054.SharedPropsInternal.Visible = False
        resources.ApplyResources(ButtonTool1054.SharedProps, "ButtonTool84.SharedProps")
        ButtonTool1054.ForceApplyResources = "SharedProps|SharedPropsInternal"
        resources.ApplyResources(PopupMenuTool0.SharedPropsInternal, "PopupMenuTool7.SharedPropsInternal")
        PopupMenuTool0.SharedPropsInternal.Visible = False
        resources.ApplyResources(PopupMenuTool0.SharedProps, "PopupMenuTool7.SharedProps")
        PopupMenuTool0.ForceApplyResources = "SharedProps|SharedPropsInternal"
        resources.ApplyResources(ButtonTool1055.SharedPropsInternal, "ButtonTool90.SharedPropsInternal")
        ButtonTool1055.SharedPropsInternal.Visible = False
        resources.ApplyResources(ButtonTool1055.SharedProps, "ButtonTool90.SharedProps")
        ButtonTool1055.ForceApplyResources = "SharedProps|SharedPropsInternal"
        resources.ApplyResources(ButtonTool1056.SharedPropsInternal, "ButtonTool94.SharedPropsInternal")
        ButtonTool1056.SharedPropsInternal.Visible = False
        resources.ApplyResources(ButtonTool1056.SharedProps, "ButtonTool94.SharedProps")
        ButtonTool1056.ForceApplyResources = "SharedProps|SharedPropsInternal"
        resources.ApplyResources(ButtonTool1057.SharedPropsInternal, "ButtonTool96.SharedPropsInternal")
        ButtonTool1057.SharedPropsInternal.Visible = False
        resources.ApplyResources(ButtonTool1057.SharedProps, "ButtonTool96.SharedProps")
        ButtonTool1057.ForceApplyResources = "SharedProps|SharedPropsInternal"
        resources.ApplyResources(ButtonTool1058.SharedPropsInternal, "ButtonTool97.SharedPropsInternal")
        ButtonTool1058.SharedPropsInternal.Visible = False
        resources.ApplyResources(ButtonTool1058.SharedProps, "ButtonTool97.SharedProps")
        ButtonTool1058.ForceApplyResources = "SharedProps|SharedPropsInternal"
        resources.ApplyResources(PopupMenuTool10_2.SharedPropsInternal, "PopupMenuTool13.SharedPropsInternal")
        ButtonTool1061.InstanceProps.IsFirstInGroup = True
        PopupMenuTool10_2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1059, ButtonTool1060, ButtonTool1061, ButtonTool1062})
        resources.ApplyResources(PopupMenuTool10_2.SharedProps, "PopupMenuTool13.SharedProps")
        PopupMenuTool10_2.ForceApplyResources = "SharedProps|SharedPropsInternal"
        StateButtonTool5.Checked = True
        StateButtonTool5.MenuDisplayStyle = CType(1, Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle)
        resources.ApplyResources(StateButtonTool5.SharedPropsInternal, "StateButtonTool2.SharedPropsInternal")
        StateButtonTool5.SharedPropsInternal.Visible = False
        resources.ApplyResources(StateButtonTool5.SharedProps, "StateButtonTool2.SharedProps")
        StateButtonTool5.ForceApplyResources = "SharedProps|SharedPropsInternal"
        resources.ApplyResources(ButtonTool1063.SharedPropsInternal, "ButtonTool22.SharedPropsInternal")
        resources.ApplyResources(ButtonTool1063.SharedProps, "ButtonTool22.SharedProps")
        ButtonTool1063.ForceApplyResources = "SharedProps|SharedPropsInternal"
        Appearance39.Image = CType(resources.GetObject("Appearance39.Image"), Object)
        resources.ApplyResources(Appearance39.FontData, "Appearance39.FontData")
        resources.ApplyResources(Appearance39, "Appearance39")
        Appearance39.ForceApplyResources = "FontData|"
        CType(ButtonTool1064.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance39
        resources.ApplyResources(ButtonTool1064.SharedPropsInternal, "ButtonTool116.SharedPropsInternal")
        CType(ButtonTool1064.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).DisplayStyle = CType(1, Infragistics.Win.UltraWinToolbars.ToolDisplayStyle)
        resources.ApplyResources(ButtonTool1064.SharedProps, "ButtonTool116.SharedProps")
        ButtonTool1064.ForceApplyResources = "SharedProps|SharedPropsInternal"
        Appearance40.Image = CType(resources.GetObject("Appearance40.Image"), Object)
        resources.ApplyResources(Appearance40.FontData, "Appearance40.FontData")
        resources.ApplyResources(Appearance40, "Appearance40")
        Appearance40.ForceApplyResources = "FontData|"
        CType(ButtonTool1065.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance40
        resources.ApplyResources(ButtonTool1065.SharedPropsInternal, "ButtonTool117.SharedPropsInternal")
        resources.ApplyResources(ButtonTool1065.SharedProps, "ButtonTool117.SharedProps")
        ButtonTool1065.ForceApplyResources = "SharedProps|SharedPropsInternal"
        Appearance41.Image = CType(resources.GetObject("Appearance41.Image"), Object)
        resources.ApplyResources(Appearance41.FontData, "Appearance41.FontData")
        resources.ApplyResources(Appearance41, "Appearance41")
        Appearance41.ForceApplyResources = "FontData|"
        CType(ButtonTool1066.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance41
        resources.ApplyResources(ButtonTool1066.SharedPropsInternal, "ButtonTool118.SharedPropsInternal")
        resources.ApplyResources(ButtonTool1066.SharedProps, "ButtonTool118.SharedProps")
        ButtonTool1066.ForceApplyResources = "SharedProps|SharedPropsInternal"
        Appearance42.Image = CType(resources.GetObject("Appearance42.Image"), Object)
        resources.ApplyResources(Appearance42.FontData, "Appearance42.FontData")
        resources.ApplyResources(Appearance42, "Appearance42")
        Appearance42.ForceApplyResources = "FontData|"
        CType(ButtonTool1067.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance42
        resources.ApplyResources(ButtonTool1067.SharedPropsInternal, "ButtonTool119.SharedPropsInternal")
        CType(ButtonTool1067.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).DisplayStyle = CType(1, Infragistics.Win.UltraWinToolbars.ToolDisplayStyle)
        resources.ApplyResources(ButtonTool1067.SharedProps, "ButtonTool119.SharedProps")
        ButtonTool1067.ForceApplyResources = "SharedProps|SharedPropsInternal"
        resources.ApplyResources(ButtonTool1068.SharedPropsInternal, "ButtonTool98.SharedPropsInternal")
        CType(ButtonTool1068.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).DisplayStyle = CType(2, Infragistics.Win.UltraWinToolbars.ToolDisplayStyle)
        ButtonTool1068.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlC
        resources.ApplyResources(ButtonTool1068.SharedProps, "ButtonTool98.SharedProps")
        ButtonTool1068.ForceApplyResources = "SharedProps|SharedPropsInternal"
        Appearance45.Image = CType(resources.GetObject("Appearance45.Image"), Object)
        resources.ApplyResources(Appearance45.FontData, "Appearance45.FontData")
        resources.ApplyResources(Appearance45, "Appearance45")
        Appearance45.ForceApplyResources = "FontData|"
        CType(ButtonTool1069.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance45
        resources.ApplyResources(ButtonTool1069.SharedPropsInternal, "ButtonTool105.SharedPropsInternal")
        ButtonTool1069.SharedPropsInternal.Enabled = False
        ButtonTool1069.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlV
        resources.ApplyResources(ButtonTool1069.SharedProps, "ButtonTool105.SharedProps")
        ButtonTool1069.ForceApplyResources = "SharedProps|SharedPropsInternal"
        resources.ApplyResources(ButtonTool1070.SharedPropsInternal, "ButtonTool111.SharedPropsInternal")
        CType(ButtonTool1070.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).DisplayStyle = CType(2, Infragistics.Win.UltraWinToolbars.ToolDisplayStyle)
        ButtonTool1070.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlC
        resources.ApplyResources(ButtonTool1070.SharedProps, "ButtonTool111.SharedProps")
        ButtonTool1070.ForceApplyResources = "SharedProps|SharedPropsInternal"
        resources.ApplyResources(ButtonTool1071.SharedPropsInternal, "ButtonTool126.SharedPropsInternal")
        resources.ApplyResources(ButtonTool1071.SharedProps, "ButtonTool126.SharedProps")
        ButtonTool1071.ForceApplyResources = "SharedProps|SharedPropsInternal"
        resources.ApplyResources(ButtonTool1072.SharedPropsInternal, "ButtonTool127.SharedPropsInternal")
        resources.ApplyResources(ButtonTool1072.SharedProps, "ButtonTool127.SharedProps")
        ButtonTool1072.ForceApplyResources = "SharedProps|SharedPropsInternal"
        resources.ApplyResources(ButtonTool1073.SharedPropsInternal, "ButtonTool128.SharedPropsInternal")
        resources.ApplyResources(ButtonTool1073.SharedProps, "ButtonTool128.SharedProps")
        ButtonTool1073.ForceApplyResources = "SharedProps|SharedPropsInternal"
        Appearance52.Image = CType(resources.GetObject("Appearance52.Image"), Object)
        resources.ApplyResources(Appearance52.FontData, "Appearance52.FontData")
        resources.ApplyResources(Appearance52, "Appearance52")
        Appearance52.ForceApplyResources = "FontData|"
        CType(ButtonTool1074.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance52
        Appearance47.Image = Global.Galtarix.Capture.DocumentReview.Module.My.Resources.Resources.PageMove_left
        resources.ApplyResources(Appearance47.FontData, "Appearance47.FontData")
        resources.ApplyResources(Appearance47, "Appearance47")
        Appearance47.ForceApplyResources = "FontData|"
        CType(ButtonTool1074.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance47
        resources.ApplyResources(ButtonTool1074.SharedPropsInternal, "ButtonTool131.SharedPropsInternal")
        resources.ApplyResources(ButtonTool1074.SharedProps, "ButtonTool131.SharedProps")
        ButtonTool1074.ForceApplyResources = "SharedProps|SharedPropsInternal"
        Appearance51.Image = CType(resources.GetObject("Appearance51.Image"), Object)
        resources.ApplyResources(Appearance51.FontData, "Appearance51.FontData")
        resources.ApplyResources(Appearance51, "Appearance51")
        Appearance51.ForceApplyResources = "FontData|"
        CType(ButtonTool1075.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance51
        Appearance48.Image = Global.Galtarix.Capture.DocumentReview.Module.My.Resources.Resources.PageMove_right
        resources.ApplyResources(Appearance48.FontData, "Appearance48.FontData")
        resources.ApplyResources(Appearance48, "Appearance48")
        Appearance48.ForceApplyResources = "FontData|"
        CType(ButtonTool1075.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance48
        resources.ApplyResources(ButtonTool1075.SharedPropsInternal, "ButtonTool132.SharedPropsInternal")
        resources.ApplyResources(ButtonTool1075.SharedProps, "ButtonTool132.SharedProps")
        ButtonTool1075.ForceApplyResources = "SharedProps|SharedPropsInternal"
        Appearance53.Image = CType(resources.GetObject("Appearance53.Image"), Object)
        resources.ApplyResources(Appearance53.FontData, "Appearance53.FontData")
        resources.ApplyResources(Appearance53, "Appearance53")
        Appearance53.ForceApplyResources = "FontData|"
        CType(ButtonTool1076.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance53
        Appearance49.Image = Global.Galtarix.Capture.DocumentReview.Module.My.Resources.Resources.PageMove_beginning
        resources.ApplyResources(Appearance49.FontData, "Appearance49.FontData")
        resources.ApplyResources(Appearance49, "Appearance49")
        Appearance49.ForceApplyResources = "FontData|"
        CType(ButtonTool1076.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance49
        resources.ApplyResources(ButtonTool1076.SharedPropsInternal, "ButtonTool133.SharedPropsInternal")
        resources.ApplyResources(ButtonTool1076.SharedProps, "ButtonTool133.SharedProps")
        ButtonTool1076.ForceApplyResources = "SharedProps|SharedPropsInternal"
        Appearance54.Image = CType(resources.GetObject("Appearance54.Image"), Object)
        resources.ApplyResources(Appearance54.FontData, "Appearance54.FontData")
        resources.ApplyResources(Appearance54, "Appearance54")
        Appearance54.ForceApplyResources = "FontData|"
        CType(ButtonTool1077.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance54
        Appearance50.Image = Global.Galtarix.Capture.DocumentReview.Module.My.Resources.Resources.PageMove_end
        resources.ApplyResources(Appearance50.FontData, "Appearance50.FontData")
        resources.ApplyResources(Appearance50, "Appearance50")
        Appearance50.ForceApplyResources = "FontData|"
        CType(ButtonTool1077.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance50
        resources.ApplyResources(ButtonTool1077.SharedPropsInternal, "ButtonTool134.SharedPropsInternal")
        resources.ApplyResources(ButtonTool1077.SharedProps, "ButtonTool134.SharedProps")
        ButtonTool1077.ForceApplyResources = "SharedProps|SharedPropsInternal"
        StateButtonTool6.Checked = True
        StateButtonTool6.MenuDisplayStyle = CType(1, Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle)
        Appearance55.Image = Global.Galtarix.Capture.DocumentReview.Module.My.Resources.Resources.Sticky_Note_Show
        resources.ApplyResources(Appearance55.FontData, "Appearance55.FontData")
        resources.ApplyResources(Appearance55, "Appearance55")
        Appearance55.ForceApplyResources = "FontData|"
        CType(StateButtonTool6.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance55
        resources.ApplyResources(StateButtonTool6.SharedPropsInternal, "StateButtonTool4.SharedPropsInternal")
        resources.ApplyResources(StateButtonTool6.SharedProps, "StateButtonTool4.SharedProps")
        StateButtonTool6.ForceApplyResources = "SharedProps|SharedPropsInternal"
        Appearance56.Image = Global.Galtarix.Capture.DocumentReview.Module.My.Resources.Resources.Sticky_Note_Add
        resources.ApplyResources(Appearance56.FontData, "Appearance56.FontData")
        resources.ApplyResources(Appearance56, "Appearance56")
        Appearance56.ForceApplyResources = "FontData|"
        CType(StateButtonTool7.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance56
        resources.ApplyResources(StateButtonTool7.SharedPropsInternal, "StateButtonTool7.SharedPropsInternal")
        resources.ApplyResources(StateButtonTool7.SharedProps, "StateButtonTool7.SharedProps")
        StateButtonTool7.ForceApplyResources = "SharedProps|SharedPropsInternal"
        resources.ApplyResources(PopupMenuTool21.SharedPropsInternal, "PopupMenuTool14.SharedPropsInternal")
        ButtonTool1082.InstanceProps.IsFirstInGroup = True
        PopupMenuTool21.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1078, ButtonTool1079, ButtonTool1080, ButtonTool1081, ButtonTool1082, ButtonTool1083})
        PopupMenuTool21.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool1084.SharedPropsInternal, "ButtonTool18.SharedPropsInternal")
        CType(ButtonTool1084.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).DisplayStyle = CType(2, Infragistics.Win.UltraWinToolbars.ToolDisplayStyle)
        ButtonTool1084.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool1085.SharedPropsInternal, "ButtonTool109.SharedPropsInternal")
        ButtonTool1085.SharedPropsInternal.Enabled = False
        ButtonTool1085.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftX
        ButtonTool1085.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(StateButtonTool8.SharedPropsInternal, "StateButtonTool8.SharedPropsInternal")
        StateButtonTool8.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftY
        StateButtonTool8.ForceApplyResources = "SharedPropsInternal"
        Appearance21.Image = CType(resources.GetObject("Appearance21.Image"), Object)
        resources.ApplyResources(Appearance21.FontData, "Appearance21.FontData")
        resources.ApplyResources(Appearance21, "Appearance21")
        Appearance21.ForceApplyResources = "FontData|"
        CType(ButtonTool1086.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance21
        resources.ApplyResources(ButtonTool1086.SharedPropsInternal, "ButtonTool25.SharedPropsInternal")
        ButtonTool1086.ForceApplyResources = "SharedPropsInternal"
        Appearance46.Image = CType(resources.GetObject("Appearance46.Image"), Object)
        resources.ApplyResources(Appearance46.FontData, "Appearance46.FontData")
        resources.ApplyResources(Appearance46, "Appearance46")
        Appearance46.ForceApplyResources = "FontData|"
        CType(ButtonTool1087.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance46
        resources.ApplyResources(ButtonTool1087.SharedPropsInternal, "ButtonTool139.SharedPropsInternal")
        ButtonTool1087.ForceApplyResources = "SharedPropsInternal"
        Appearance43.Image = CType(resources.GetObject("Appearance43.Image"), Object)
        resources.ApplyResources(Appearance43.FontData, "Appearance43.FontData")
        resources.ApplyResources(Appearance43, "Appearance43")
        Appearance43.ForceApplyResources = "FontData|"
        CType(ButtonTool1088.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance43
        resources.ApplyResources(ButtonTool1088.SharedPropsInternal, "ButtonTool140.SharedPropsInternal")
        ButtonTool1088.ForceApplyResources = "SharedPropsInternal"
        Appearance44.Image = CType(resources.GetObject("Appearance44.Image"), Object)
        resources.ApplyResources(Appearance44.FontData, "Appearance44.FontData")
        resources.ApplyResources(Appearance44, "Appearance44")
        Appearance44.ForceApplyResources = "FontData|"
        CType(ButtonTool1089.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance44
        resources.ApplyResources(ButtonTool1089.SharedPropsInternal, "ButtonTool141.SharedPropsInternal")
        ButtonTool1089.ForceApplyResources = "SharedPropsInternal"
        Appearance58.Image = CType(resources.GetObject("Appearance58.Image"), Object)
        resources.ApplyResources(Appearance58.FontData, "Appearance58.FontData")
        resources.ApplyResources(Appearance58, "Appearance58")
        Appearance58.ForceApplyResources = "FontData|"
        CType(ButtonTool1090.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance58
        resources.ApplyResources(ButtonTool1090.SharedPropsInternal, "ButtonTool145.SharedPropsInternal")
        ButtonTool1090.ForceApplyResources = "SharedPropsInternal"
        Appearance59.Image = CType(resources.GetObject("Appearance59.Image"), Object)
        resources.ApplyResources(Appearance59.FontData, "Appearance59.FontData")
        resources.ApplyResources(Appearance59, "Appearance59")
        Appearance59.ForceApplyResources = "FontData|"
        CType(ButtonTool1091.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance59
        resources.ApplyResources(ButtonTool1091.SharedPropsInternal, "ButtonTool146.SharedPropsInternal")
        ButtonTool1091.ForceApplyResources = "SharedPropsInternal"
        Appearance57.Image = CType(resources.GetObject("Appearance57.Image"), Object)
        resources.ApplyResources(Appearance57.FontData, "Appearance57.FontData")
        resources.ApplyResources(Appearance57, "Appearance57")
        Appearance57.ForceApplyResources = "FontData|"
        CType(ButtonTool1092.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance57
        resources.ApplyResources(ButtonTool1092.SharedPropsInternal, "ButtonTool147.SharedPropsInternal")
        ButtonTool1092.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool1093.SharedPropsInternal, "ButtonTool151.SharedPropsInternal")
        ButtonTool1093.ForceApplyResources = "SharedPropsInternal"
        Me.utmVal.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool10, ButtonTool38, PopupMenuTool11, PopupMenuTool12, ButtonTool42_2, ButtonTool43_2, ButtonTool44_2, ButtonTool45_2, ButtonTool46_2, ButtonTool47_2, PopupMenuTool15, ButtonTool1009, ButtonTool1010, ButtonTool1011, ButtonTool8_2, ButtonTool9_2, ButtonTool10_2, PopupMenuTool20, ButtonTool102, ButtonTool101, PopupMenuTool16, PopupMenuTool17, PopupMenuTool18, PopupMenuTool19, ButtonTool1026, ButtonTool1027, ButtonTool1028, ButtonTool1029, ButtonTool1030, ButtonTool1031, ButtonTool1032, ButtonTool1033, PopupMenuTool2_2, ButtonTool1042, ButtonTool1043, ButtonTool1044, ButtonTool1045, ButtonTool1046, ButtonTool1047, ButtonTool1048, ButtonTool1049, ButtonTool1050, ButtonTool1051, ButtonTool1052, ButtonTool1053, ButtonTool1054, PopupMenuTool0, ButtonTool1055, ButtonTool1056, ButtonTool1057, ButtonTool1058, PopupMenuTool10_2, StateButtonTool5, ButtonTool1063, ButtonTool1064, ButtonTool1065, ButtonTool1066, ButtonTool1067, ButtonTool1068, ButtonTool1069, ButtonTool1070, ButtonTool1071, ButtonTool1072, ButtonTool1073, ButtonTool1074, ButtonTool1075, ButtonTool1076, ButtonTool1077, StateButtonTool6, StateButtonTool7, PopupMenuTool21, ButtonTool1084, ButtonTool1085, StateButtonTool8, ButtonTool1086, ButtonTool1087, ButtonTool1088, ButtonTool1089, ButtonTool1090, ButtonTool1091, ButtonTool1092, ButtonTool1093})
        '
        '_frmDocReview_Toolbars_Dock_Area_Right
        '
        Me._frmDocReview_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmDocReview_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._frmDocReview_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmDocReview_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._frmDocReview_Toolbars_Dock_Area_Right, "_frmDocReview_Toolbars_Dock_Area_Right")
        Me._frmDocReview_Toolbars_Dock_Area_Right.Name = "_frmDocReview_Toolbars_Dock_Area_Right"
        Me._frmDocReview_Toolbars_Dock_Area_Right.ToolbarsManager = Me.utmVal
        '
        '_frmDocReview_Toolbars_Dock_Area_Top
        '
        Me._frmDocReview_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmDocReview_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._frmDocReview_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmDocReview_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._frmDocReview_Toolbars_Dock_Area_Top, "_frmDocReview_Toolbars_Dock_Area_Top")
        Me._frmDocReview_Toolbars_Dock_Area_Top.Name = "_frmDocReview_Toolbars_Dock_Area_Top"
        Me._frmDocReview_Toolbars_Dock_Area_Top.ToolbarsManager = Me.utmVal
        '
        '_frmDocReview_Toolbars_Dock_Area_Bottom
        '
        Me._frmDocReview_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmDocReview_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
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
        StatusBarPanel1.Key = "Info"
        StatusBarPanel1.SizingMode = CType(3, Infragistics.Win.UltraWinStatusBar.PanelSizingMode)
        StatusBarPanel1.Width = 300
        StatusBarPanel2.Key = "Clipboard"
        StatusBarPanel2.SizingMode = CType(1, Infragistics.Win.UltraWinStatusBar.PanelSizingMode)
        resources.ApplyResources(StatusBarPanel2, "UltraStatusPanel2")
        StatusBarPanel3.Enabled = False
        StatusBarPanel3.Key = "MarkMode"
        resources.ApplyResources(StatusBarPanel3, "UltraStatusPanel3")
        StatusBarPanel4.Key = "Keyboard"
        StatusBarPanel4.KeyStateInfo.DisplayStyle = CType(0, Infragistics.Win.UltraWinStatusBar.KeyStateDisplayStyle)
        StatusBarPanel4.KeyStateInfo.Key = Infragistics.Win.UltraWinStatusBar.KeyState.Insert
        StatusBarPanel4.Style = CType(6, Infragistics.Win.UltraWinStatusBar.PanelStyle)
        StatusBarPanel4.Width = 35
        StatusBarPanel5.Key = "KeyboardNumLock"
        StatusBarPanel5.KeyStateInfo.DisplayStyle = CType(0, Infragistics.Win.UltraWinStatusBar.KeyStateDisplayStyle)
        StatusBarPanel5.Style = CType(6, Infragistics.Win.UltraWinStatusBar.PanelStyle)
        StatusBarPanel5.Width = 35
        StatusBarPanel6.Key = "KeyboardCaps"
        StatusBarPanel6.KeyStateInfo.DisplayStyle = CType(0, Infragistics.Win.UltraWinStatusBar.KeyStateDisplayStyle)
        StatusBarPanel6.KeyStateInfo.Key = Infragistics.Win.UltraWinStatusBar.KeyState.CapsLock
        StatusBarPanel6.Style = CType(6, Infragistics.Win.UltraWinStatusBar.PanelStyle)
        StatusBarPanel6.Width = 40
        StatusBarPanel7.Key = "Folder"
        StatusBarPanel8.Key = "Document"
        StatusBarPanel9.Key = "Page"
        StatusBarPanel9.Width = 150
        StatusBarPanel10.Key = "Problems"
        StatusBarPanel10.Width = 120
        Me.stbDocReview.Panels.AddRange(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel() {StatusBarPanel1, StatusBarPanel2, StatusBarPanel3, StatusBarPanel4, StatusBarPanel5, StatusBarPanel6, StatusBarPanel7, StatusBarPanel8, StatusBarPanel9, StatusBarPanel10})
        '
        'frmDocReview
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.Form1_Fill_Panel)
        Me.Controls.Add(Me._frmDocReview_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmDocReview_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmDocReview_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me.stbDocReview)
        Me.Controls.Add(Me._frmDocReview_Toolbars_Dock_Area_Top)
        Me.KeyPreview = True
        Me.Name = "frmDocReview"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Form1_Fill_Panel.ResumeLayout(False)
        Me.ctlDocReview_Panel.ResumeLayout(False)
        CType(Me.picBackground, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utmVal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.stbDocReview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
