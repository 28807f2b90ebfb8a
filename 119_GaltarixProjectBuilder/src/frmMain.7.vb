' Applies localized captions to the main window's toolbar and menu tools, looking each tool up by
' its string key in three toolbar managers: the main one, the file-list one and the mode one. The
' caption text comes from resource constants in the imported language modules. A few main tools
' also get a marker tag. The script-runtime-events tool takes a suffix from form state, and its
' related tools are set up in the same step. Accelerator keys are defined last, once every caption
' is in place.
Imports System.Data.OleDb
Imports System.IO
Imports System.Xml.XPath
Imports Galtarix.Cascade.AFC
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.Project
Imports Galtarix.Getin.Analyzer

Imports Infragistics.Win
Imports Infragistics.Win.ValueList
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UIElement
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinStatusBar
Imports Infragistics.Win.UltraWinDock
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win.UltraWinListView
Imports Infragistics.Win.UltraWinDataBar
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars.Processors

Imports Galtarix.ProjectBuilder.FrmMainResources.frmMain_lng
Imports Galtarix.ProjectBuilder.FrmMainResources.frmOptimizeParameters_lng

Imports Galtarix.Cascade.Stat

Imports Galtarix.ProjectExtension
Imports Galtarix.Cascade.XDoc
Imports Galtarix.OEM
Imports Galtarix.Shared

Imports Galtarix.Locator
Imports Galtarix.TransConf.Repository.Interface
Imports Microsoft.Win32
Imports Galtarix.Recognizer


Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form
    Implements Galtarix.Locator.IApplicationWindow
    Implements Galtarix.ProjectExtension.IApplication
    Implements IDisable

#Region " Methods "
#Region " toolbar "

    ''' <summary>
    ''' Builds no tools; it only relabels tools that already exist on utmMain, utmFileList and
    ''' utmMode. Each lookup uses the tool's string key, so renaming a key in the designer means
    ''' changing the matching string here too.
    ''' </summary>
    Private Sub InitToolbar()
        ' Setting the caption through SharedProps changes it for every instance of a tool, so one
        ' line relabels that command in every menu and toolbar where it appears.
        With utmMain
            .Tools("ValidationFormLayout").SharedProps.Caption = TOOL_ValidationFormLayout
            .Tools("File").SharedProps.Caption = TOOL_File
            .Tools("NewProject").SharedProps.Caption = TOOL_NewProject
            .Tools("New Invoice Project...").SharedProps.Caption = TOOL_NewInvoiceProject
            .Tools("OpenProject").SharedProps.Caption = TOOL_OpenProject
            .Tools("SaveProject").SharedProps.Caption = TOOL_SaveProject
            .Tools("Save Project As...").SharedProps.Caption = TOOL_SaveProjectAs
            .Tools("SaveasMailroomProject").SharedProps.Caption = TOOL_SaveasMailroomProject
            .Tools("RecentProjects").SharedProps.Caption = TOOL_RecentProjects
            ' The "NoAccelerator" tag is only a string on the tool. It is set here, before
            ' DefineAcceleratorKeys runs at the end of this method, so the tag is already present
            ' during that call.
            .Tools("RecentProjects").Tag = "NoAccelerator"
            .Tools("Exit").SharedProps.Caption = TOOL_Exit
            .Tools("Project").SharedProps.Caption = TOOL_Project

            .Tools("ClassName").SharedProps.Caption = TOOL_ClassName
            .Tools("DerivedClassName").SharedProps.Caption = TOOL_DerivedClassName

            .Tools("View").SharedProps.Caption = TOOL_View
            .Tools("HelpContent").SharedProps.Caption = TOOL_HelpContent
            .Tools("Image").SharedProps.Caption = TOOL_Image
            .Tools("ClassifySelection").SharedProps.Caption = TOOL_ClassifySelection
            .Tools("ClassifyLines").SharedProps.Caption = TOOL_ClassifyLines
            .Tools("ClassifyParagraphs").SharedProps.Caption = TOOL_ClassifyParagraphs
            .Tools("Classification").SharedProps.Caption = TOOL_Classification
            .Tools("TrainProject").SharedProps.Caption = TOOL_TrainProject
            .Tools("Train Classification").SharedProps.Caption = TOOL_TrainClassification
            .Tools("Train Extraction").SharedProps.Caption = TOOL_TrainExtraction
            .Tools("ClassifySelectedDocuments").SharedProps.Caption = TOOL_ClassifySelectedDocuments
            .Tools("OptimizeParameters").SharedProps.Caption = TOOL_OptimizeParameters
            .Tools("ViewName").SharedProps.Caption = TOOL_ViewName
            .Tools("ProjProperties").SharedProps.Caption = TOOL_ProjProperties
            .Tools("ShowScript").SharedProps.Caption = TOOL_ShowScript
            .Tools("Tools").SharedProps.Caption = TOOL_Tools
            .Tools("TrainingResultMatrix").SharedProps.Caption = TOOL_TrainingResultMatrix
            .Tools("ReferenceResultMatrixHierarchical").SharedProps.Caption = TOOL_ReferenceResultMatrixHierarchical
            .Tools("ImportSKB").SharedProps.Caption = TOOL_ImportSKB
            .Tools("AutoSpecificLearning").SharedProps.Caption = TOOL_AutoSpecificLearning
            .Tools("ProjectSettings").SharedProps.Caption = TOOL_ProjectSettings
            .Tools("ScriptVariables").SharedProps.Caption = TOOL_ScriptVariables
            .Tools("ScriptResources").SharedProps.Caption = TOOL_ScriptResources
            .Tools("RenameClass").SharedProps.Caption = TOOL_RenameClass
            .Tools("DeleteClass").SharedProps.Caption = TOOL_DeleteClass
            .Tools("ShowDocumentViewer").SharedProps.Caption = TOOL_ShowDocumentViewer
            .Tools("Use for layout classification").SharedProps.Caption = TOOL_Useforlayoutclassification
            .Tools("Use for context classification").SharedProps.Caption = TOOL_Useforcontextclassification
            .Tools("Use for both classification types").SharedProps.Caption = TOOL_Useforbothclassificationtypes
            .Tools("Use for Extraction").SharedProps.Caption = TOOL_UseforExtraction
            .Tools("ClassDropCancel").SharedProps.Caption = TOOL_ClassDropCancel
            .Tools("Result Matrix").SharedProps.Caption = TOOL_ResultMatrix
            .Tools("Text Filtering").SharedProps.Caption = TOOL_TextFiltering
            .Tools("Image Clustering").SharedProps.Caption = TOOL_ImageClustering
            .Tools("Calculator").SharedProps.Caption = TOOL_Calculator
            .Tools("Validate Project").SharedProps.Caption = TOOL_ValidateProject
            .Tools("Validate License ...").SharedProps.Caption = TOOL_ValidateLicense
            .Tools("Info").SharedProps.Caption = TOOL_Info
            .Tools("Help").SharedProps.Caption = TOOL_Help

            .Tools("Configure Classifier ...").SharedProps.Caption = TOOL_ConfigureClassifier
            .Tools("ClassProperties").SharedProps.Caption = TOOL_ClassProperties
            .Tools("ClassLevelThresholds").SharedProps.Caption = TOOL_ClassLevelThresholds
            .Tools("Open Test Folder").SharedProps.Caption = TOOL_OpenTestFolder
            .Tools("Recent Test Folder").SharedProps.Caption = TOOL_RecentTestFolder
            ' Like RecentProjects, this recent-items tool gets the same "NoAccelerator" tag before
            ' the accelerator keys are defined.
            .Tools("Recent Test Folder").Tag = "NoAccelerator"

            .Tools("ChooseDetails").SharedProps.Caption = TOOL_ChooseDetails
            ' The six Col_ tools each get their own resource constant, so their order and text
            ' come from the resources and not from the key names.
            .Tools("Col_1").SharedProps.Caption = TOOL_Col_1
            .Tools("Col_2").SharedProps.Caption = TOOL_Col_2
            .Tools("Col_3").SharedProps.Caption = TOOL_Col_3
            .Tools("Col_4").SharedProps.Caption = TOOL_Col_4
            .Tools("Col_5").SharedProps.Caption = TOOL_Col_5
            .Tools("Col_6").SharedProps.Caption = TOOL_Col_6

            .Tools("CutClass").SharedProps.Caption = TOOL_CutClass
            .Tools("PasteClass").SharedProps.Caption = TOOL_PasteClass
            .Tools("AddClassNode").SharedProps.Caption = TOOL_AddClassNode
            .Tools("ExtractSelectedDocuments").SharedProps.Caption = TOOL_ExtractSelectedDocuments

            .Tools("TestFolder").SharedProps.Caption = TOOL_TestFolder
            .Tools("TrainingSet").SharedProps.Caption = TOOL_TrainingSet_Classification
            .Tools("SelectionList").SharedProps.Caption = TOOL_SelectionList

            .Tools("OCRSelectedDocuments").SharedProps.Caption = TOOL_OCRSelectedDocuments
            .Tools("ProcessSelectedDocuments").SharedProps.Caption = TOOL_ProcessSelectedDocuments
            .Tools("Perform Auto-Foldering").SharedProps.Caption = TOOL_PerformAutoFoldering
            .Tools("ReferenceResultMatrixNonHierarchical").SharedProps.Caption = TOOL_ReferenceResultMatrixNonHierarchical
            .Tools("Customize...").SharedProps.Caption = TOOL_Customize
            ' Mode tools are looked up through MENUKEY_ constants rather than literals. The same
            ' constants are reused for utmMode below, so both managers stay keyed alike.
            .Tools(MENUKEY_MODE_RESULT_MATRIX).SharedProps.Caption = TOOL_ShowMatrix
            .Tools(MENUKEY_MODE_CLASSIFICATION_RESULT).SharedProps.Caption = TOOL_ShowClassificationResults
            .Tools(MENUKEY_MODE_EXTRACTION_RESULT).SharedProps.Caption = TOOL_ShowExtractionResults
            .Tools(MENUKEY_MODE_CLASSIFICATION_DESIGN).SharedProps.Caption = TOOL_ShowClassificationDesign
            .Tools(MENUKEY_MODE_EXTRACTION_DESIGN).SharedProps.Caption = TOOL_ShowExtractionDesign
            .Tools("Test Document Separation").SharedProps.Caption = TOOL_TestDocumentSeparation

            .Tools("Validation Form...").SharedProps.Caption = TOOL_ValidationForm
            .Tools("Delete Validation Form").SharedProps.Caption = TOOL_DeleteValidationForm


            .Tools("Design Folder Validation Panel...").SharedProps.Caption = TOOL_ValidationPanel
            .Tools("Delete Folder Validation Panel...").SharedProps.Caption = TOOL_DeleteValidationPanel

            ' The validation-rules and document-review-rules modes follow the same constant-key
            ' pattern as the other mode entries.
            .Tools(MENUKEY_MODE_VALIDATION_RULES).SharedProps.Caption = TOOL_ShowValidationRules
            .Tools(MENUKEY_MODE_DOCUMENTREVIEW_RULES).SharedProps.Caption = TOOL_DocReviewRules
            .Tools("UpgradeZoneLocs").SharedProps.Caption = TOOL_UpgradeZoneLocs
            .Tools("My New Samples").SharedProps.Caption = TOOL_NewSamples
            .Tools("Training Set (Extraction)").SharedProps.Caption = TOOL_TrainingSet_Extraction

            .Tools("Add Template").SharedProps.Caption = TOOL_AddTemplate
            .Tools("Rename Template").SharedProps.Caption = TOOL_RenameTemplate
            .Tools("Delete Template").SharedProps.Caption = TOOL_DeleteTemplate
            .Tools("Template Properties").SharedProps.Caption = TOOL_TemplateProperties
            .Tools("ExtractionBenchmark").SharedProps.Caption = TOOL_ExtractionBenchmark
            .Tools("ExtractSelectedClass").SharedProps.Caption = TOOL_ExtractSelectedClass
            .Tools("ExtractClassAndSublasses").SharedProps.Caption = TOOL_ExtractClassAndSublasses
            .Tools("ExtractAllClasses").SharedProps.Caption = TOOL_ExtractAllClasses
            .Tools("Display in Document Viewer").SharedProps.Caption = TOOL_DisplayinDocumentViewer
            .Tools("Display in Selection List").SharedProps.Caption = TOOL_DisplayinSelectionList
            .Tools("Add benchmark exception (valid)").SharedProps.Caption = TOOL_AddBenchmarkExceptionValid
            .Tools("Add benchmark exception (unconfident)").SharedProps.Caption = TOOL_AddBenchmarkExceptionUnconfident

            .Tools("Remove benchmark exception").SharedProps.Caption = TOOL_RemoveBenchmarkException
            .Tools("ChangeLicense").SharedProps.Caption = TOOL_ChangeLicense
            .Tools("AddFolder").SharedProps.Caption = TOOL_AddFolder
            .Tools("DeleteFolder").SharedProps.Caption = TOOL_DeleteFolder
            .Tools("RenameFolder").SharedProps.Caption = TOOL_RenameFolder
            .Tools("FolderProperties").SharedProps.Caption = TOOL_FolderProperties


            .Tools("TestValidation").SharedProps.Caption = TOOL_TestValidation
            ' popTestValidation reuses the caption of TestValidation, so the two tools always show
            ' the same text. Unlike TestValidation, only the pop-up variant is tagged
            ' "NoAccelerator".
            .Tools("popTestValidation").SharedProps.Caption = TOOL_TestValidation
            .Tools("popTestValidation").Tag = "NoAccelerator"
            .Tools("TestVerification").SharedProps.Caption = TOOL_TestVerification
            .Tools("OCRSelectedDocumentsRecursive").SharedProps.Caption = TOOL_OCRSelectedDocumentsRecursive
            .Tools("ClassifySelectedDocumentsRecursive").SharedProps.Caption = TOOL_ClassifySelectedDocumentsRecursive
            .Tools("ProcessSelectedDocumentsRecursive").SharedProps.Caption = TOOL_ProcessSelectedDocumentsRecursive
            .Tools("ExtractSelectedFolders").SharedProps.Caption = TOOL_ExtractSelectedFolders
            .Tools("ExtractBatchFoldersRecursive").SharedProps.Caption = TOOL_ExtractBatchFoldersRecursive

            ' 2.1 Components
            .Tools("ClearInfoAll").SharedProps.Caption = TOOL_ClearInfoAll
            ' ClearInfoAll and ProcessBatch sit under the existing "2.1 Components" grouping
            ' comment, but they are relabelled exactly like the tools above.
            .Tools("ProcessBatch").SharedProps.Caption = TOOL_ProcessBatch

            ' TB/TS
            .Tools("TestScriptRuntimeEvents").SharedProps.Caption = TOOL_TestScriptRuntimeEvents
            ' The TestScriptRuntimeEvents caption set just above is overwritten in both branches
            ' below, so its final text always comes from the If block.
            .Tools("Configure").SharedProps.Caption = TOOL_Configure
            ' In VB, Len returns 0 for Nothing as well as for an empty string, so an unset
            ' m_sScriptPropEvent takes the Else branch rather than failing.
            If (Len(m_sScriptPropEvent) > 0) Then
                ' The current event name goes in parentheses after the base caption. For example,
                ' with a base caption "T" and m_sScriptPropEvent = "E", the tool reads "T (E)".
                ' InitTestScriptRuntimeEventsTools then runs after the caption is set.
                .Tools("TestScriptRuntimeEvents").SharedProps.Caption = TOOL_TestScriptRuntimeEvents & " (" & m_sScriptPropEvent & ")"
                InitTestScriptRuntimeEventsTools()
            Else
                ' With no event name, the plain caption is used. InitTestScriptRuntimeEventsTools
                ' is still called, so those tools are set up whether or not an event is chosen.
                .Tools("TestScriptRuntimeEvents").SharedProps.Caption = TOOL_TestScriptRuntimeEvents
                InitTestScriptRuntimeEventsTools()
            End If

        End With

        ' utmFileList has its own tool collection, so captions already set on utmMain do not carry
        ' over. Keys such as "My New Samples" and "Training Set (Extraction)" must be set again
        ' here.
        With utmFileList
            ' The key differs from utmMain's "TrainingSet", but the caption constant is the same,
            ' so both managers show the same text for the classification training set.
            .Tools("Training Set (Classification)").SharedProps.Caption = TOOL_TrainingSet_Classification
            .Tools("Training Set (Extraction)").SharedProps.Caption = TOOL_TrainingSet_Extraction
            .Tools("Selection").SharedProps.Caption = TOOL_Selection
            .Tools("My New Samples").SharedProps.Caption = TOOL_NewSamples
            ' "TestXFolder" on this manager and "TestFolder" on utmMain share TOOL_TestFolder, so
            ' the two labels match even though the keys do not.
            .Tools("TestXFolder").SharedProps.Caption = TOOL_TestFolder
        End With

        ' utmMode repeats six of the main manager's mode captions under the same MENUKEY_ keys. A
        ' mode added there needs its caption set in both places.
        With utmMode
            .Tools(MENUKEY_MODE_CLASSIFICATION_RESULT).SharedProps.Caption = TOOL_ShowClassificationResults
            .Tools(MENUKEY_MODE_EXTRACTION_RESULT).SharedProps.Caption = TOOL_ShowExtractionResults
            .Tools(MENUKEY_MODE_CLASSIFICATION_DESIGN).SharedProps.Caption = TOOL_ShowClassificationDesign
            .Tools(MENUKEY_MODE_EXTRACTION_DESIGN).SharedProps.Caption = TOOL_ShowExtractionDesign
            .Tools(MENUKEY_MODE_VALIDATION_RULES).SharedProps.Caption = TOOL_ShowValidationRules
            .Tools(MENUKEY_MODE_DOCUMENTREVIEW_RULES).SharedProps.Caption = TOOL_DocReviewRules
        End With
        ' This runs only after all three managers have their localized captions and tags. utmMain
        ' is passed with a registry key path string, and neither utmFileList nor utmMode is passed
        ' to this call.
        DefineAcceleratorKeys(utmMain, "SOFTWARE\Galtarix\Transformation\4.0\Languages")
    End Sub

#End Region

#End Region

End Class
