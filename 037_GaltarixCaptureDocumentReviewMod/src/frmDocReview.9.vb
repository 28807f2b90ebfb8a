' Localize pushes localized text from the frmDocReview_lng resource class onto the form's toolbar
' manager utmVal and its status bar stbDocReview. For each menu and command tool it sets a
' Caption, the text shown on the tool, and a Category, which groups the tool in the toolbar
' Customize dialog. It then names the five toolbars and pins them into one docked row in a fixed
' order. It sets the status bar panel labels and ends by passing utmVal and a registry path to
' modToolbar.DefineAcceleratorKeys. Tools, toolbars and panels are all found by string key, so a
' key renamed in the designer must be renamed here as well.
Imports System.ComponentModel
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinStatusBar
Imports Galtarix.Capture.SDK.Data
Imports Galtarix.Capture.Modules
Imports Galtarix.Shared
Imports Galtarix.Capture.DocumentReview.Module.My.Resources
Imports Galtarix.Capture.Modules.WinForm.Extensions

Partial Public Class frmDocReview
    Inherits System.Windows.Forms.Form

#Region "Form Handling Methods"
#Region "UI Handling"
    ''' <summary>
    ''' Localizes the form and all toolbar components
    ''' </summary>
    Private Sub Localize()
        ' LocalizeToolbarCustomize runs before any caption or category below is assigned, so
        ' anything in the rest of this method sees its effects.
        LocalizeToolbarCustomize()

        ' Localizing menus
        utmVal.Tools("Batch").SharedProps.Caption = frmDocReview_lng.MenuBatch
        ' The top-level menus come first, each as a Caption/Category pair. The string key must
        ' match the tool key in utmVal exactly, including case, spaces and punctuation.
        utmVal.Tools("Batch").SharedProps.Category = frmDocReview_lng.Category_Batch
        utmVal.Tools("Document").SharedProps.Caption = frmDocReview_lng.MenuDocument
        utmVal.Tools("Document").SharedProps.Category = frmDocReview_lng.Category_Document
        utmVal.Tools("View").SharedProps.Caption = frmDocReview_lng.MenuView
        utmVal.Tools("View").SharedProps.Category = frmDocReview_lng.Category_View
        utmVal.Tools("Help").SharedProps.Caption = frmDocReview_lng.MenuHelp
        utmVal.Tools("Help").SharedProps.Category = frmDocReview_lng.Category_Help
        utmVal.Tools("MenuPage").SharedProps.Caption = frmDocReview_lng.MenuPage
        utmVal.Tools("MenuPage").SharedProps.Category = frmDocReview_lng.Category_Page
        utmVal.Tools("Problem").SharedProps.Caption = frmDocReview_lng.MenuProblem
        utmVal.Tools("Problem").SharedProps.Category = frmDocReview_lng.Category_Problem
        ' Localizing Menus
        utmVal.Tools("Options").SharedProps.Caption = frmDocReview_lng.MenuOptions
        ' Options and Edit each get a category of their own, matching the Category_Options and
        ' Category_Edit groups used by their commands further down.
        utmVal.Tools("Options").SharedProps.Category = frmDocReview_lng.Category_Options
        utmVal.Tools("Edit").SharedProps.Caption = frmDocReview_lng.MenuEdit
        utmVal.Tools("Edit").SharedProps.Category = frmDocReview_lng.Category_Edit

        ' Localizing Commands in Batch menu & toolbar
        utmVal.Tools("OpenBatch").SharedProps.Caption = frmDocReview_lng.MenuOpenBatch
        ' Every Batch command gets Category_Batch, including the three whole-batch rotations and
        ' Exit. In the Customize dialog, Exit therefore appears in the Batch group.
        utmVal.Tools("OpenBatch").SharedProps.Category = frmDocReview_lng.Category_Batch
        utmVal.Tools("CloseBatch").SharedProps.Caption = frmDocReview_lng.MenuCloseBatch
        utmVal.Tools("CloseBatch").SharedProps.Category = frmDocReview_lng.Category_Batch
        utmVal.Tools("SortBatch").SharedProps.Caption = frmDocReview_lng.MenuSortBatch
        utmVal.Tools("SortBatch").SharedProps.Category = frmDocReview_lng.Category_Batch
        utmVal.Tools("SuspendBatch").SharedProps.Caption = frmDocReview_lng.MenuSuspendBatch
        utmVal.Tools("SuspendBatch").SharedProps.Category = frmDocReview_lng.Category_Batch
        utmVal.Tools("BatchRotateRight").SharedProps.Caption = frmDocReview_lng.MenuBatchRotateRight
        utmVal.Tools("BatchRotateRight").SharedProps.Category = frmDocReview_lng.Category_Batch
        utmVal.Tools("BatchRotateLeft").SharedProps.Caption = frmDocReview_lng.MenuBatchRotateLeft
        utmVal.Tools("BatchRotateLeft").SharedProps.Category = frmDocReview_lng.Category_Batch
        utmVal.Tools("BatchRotate180").SharedProps.Caption = frmDocReview_lng.MenuBatchRotate180
        utmVal.Tools("BatchRotate180").SharedProps.Category = frmDocReview_lng.Category_Batch
        utmVal.Tools("Exit").SharedProps.Caption = frmDocReview_lng.MenuExit
        utmVal.Tools("Exit").SharedProps.Category = frmDocReview_lng.Category_Batch
        ' Localizing Commands in Edit menu & toolbar
        utmVal.Tools("CopyDocument").SharedProps.Caption = frmDocReview_lng.MenuCopyDocument
        ' The copy, paste and reject commands are grouped under Category_Edit.
        utmVal.Tools("CopyDocument").SharedProps.Category = frmDocReview_lng.Category_Edit
        utmVal.Tools("CopyPage").SharedProps.Caption = frmDocReview_lng.MenuCopyPage
        utmVal.Tools("CopyPage").SharedProps.Category = frmDocReview_lng.Category_Edit
        utmVal.Tools("Paste").SharedProps.Caption = frmDocReview_lng.MenuPaste
        utmVal.Tools("Paste").SharedProps.Category = frmDocReview_lng.Category_Edit
        utmVal.Tools("Reject").SharedProps.Caption = frmDocReview_lng.MenuReject
        utmVal.Tools("Reject").SharedProps.Category = frmDocReview_lng.Category_Edit
        utmVal.Tools("Unreject").SharedProps.Caption = frmDocReview_lng.MenuUnreject
        utmVal.Tools("Unreject").SharedProps.Category = frmDocReview_lng.Category_Edit
        ' CopyPageToNewDocument sits with the Edit commands here, but its category is
        ' Category_Page. In the Customize dialog it is listed with the page commands, not the Edit
        ' ones.
        utmVal.Tools("CopyPageToNewDocument").SharedProps.Caption = frmDocReview_lng.MenuCopyPageToNewDocument
        utmVal.Tools("CopyPageToNewDocument").SharedProps.Category = frmDocReview_lng.Category_Page

        ' Localizing Commands in Help menu
        utmVal.Tools("About").SharedProps.Caption = frmDocReview_lng.MenuAbout
        ' Help commands use Category_Help, the same category given to the Help menu tool above.
        utmVal.Tools("About").SharedProps.Category = frmDocReview_lng.Category_Help
        utmVal.Tools("Contents").SharedProps.Caption = frmDocReview_lng.MenuContents
        utmVal.Tools("Contents").SharedProps.Category = frmDocReview_lng.Category_Help

        ' Localizing Commands in Options menu
        utmVal.Tools("Show Script").SharedProps.Caption = frmDocReview_lng.MenuShowScript
        ' The key "Show Script" contains a space. Both lines that use it must keep the key spelled
        ' exactly as the tool is defined.
        utmVal.Tools("Show Script").SharedProps.Category = frmDocReview_lng.Category_Options
        utmVal.Tools("Settings").SharedProps.Caption = frmDocReview_lng.MenuSettings
        utmVal.Tools("Settings").SharedProps.Category = frmDocReview_lng.Category_Options
        utmVal.Tools("SelectLanguage").SharedProps.Caption = frmDocReview_lng.MenuSelectLanguage
        ' SelectLanguage belongs to Options, next to Settings.
        utmVal.Tools("SelectLanguage").SharedProps.Category = frmDocReview_lng.Category_Options

        ' Localizing Commands in View menu & toolbar
        utmVal.Tools("ZoomIn").SharedProps.Caption = frmDocReview_lng.MenuZoomIn
        ' View commands cover zoom, tree expansion, color image display, annotations and mark
        ' mode, all under Category_View.
        utmVal.Tools("ZoomIn").SharedProps.Category = frmDocReview_lng.Category_View
        utmVal.Tools("ZoomOut").SharedProps.Caption = frmDocReview_lng.MenuZoomOut
        utmVal.Tools("ZoomOut").SharedProps.Category = frmDocReview_lng.Category_View
        utmVal.Tools("BestFit").SharedProps.Caption = frmDocReview_lng.MenuBestFit
        utmVal.Tools("BestFit").SharedProps.Category = frmDocReview_lng.Category_View
        utmVal.Tools("ExpandAll").SharedProps.Caption = frmDocReview_lng.MenuExpandAll
        utmVal.Tools("ExpandAll").SharedProps.Category = frmDocReview_lng.Category_View
        utmVal.Tools("CollapseAll").SharedProps.Caption = frmDocReview_lng.MenuCollapseAll
        utmVal.Tools("CollapseAll").SharedProps.Category = frmDocReview_lng.Category_View
        utmVal.Tools("Display Color Image...").SharedProps.Caption = frmDocReview_lng.MenuDisplayColorImage
        ' The key "Display Color Image..." includes the trailing three dots as part of the lookup
        ' string. Dropping them would stop the lookup from finding the tool.
        utmVal.Tools("Display Color Image...").SharedProps.Category = frmDocReview_lng.Category_View
        utmVal.Tools("ShowAnnotations").SharedProps.Caption = frmDocReview_lng.MenuShowAnnotations
        utmVal.Tools("ShowAnnotations").SharedProps.Category = frmDocReview_lng.Category_View
        utmVal.Tools("InsertAnnotation").SharedProps.Caption = frmDocReview_lng.MenuInsertAnnotation
        utmVal.Tools("InsertAnnotation").SharedProps.Category = frmDocReview_lng.Category_View
        utmVal.Tools("EnableMarkMode").SharedProps.Caption = frmDocReview_lng.MenuEnableMarkMode
        ' EnableMarkMode is grouped with the View commands. The status bar panel "MarkMode"
        ' further down gets its own, separate label.
        utmVal.Tools("EnableMarkMode").SharedProps.Category = frmDocReview_lng.Category_View

        ' Localizing Commands in Document menu & toolbar
        utmVal.Tools("FirstDocument").SharedProps.Caption = frmDocReview_lng.MenuFirstDocument
        ' Document navigation comes first: first/previous/next/last document, then previous/next
        ' problem. All use Category_Document.
        utmVal.Tools("FirstDocument").SharedProps.Category = frmDocReview_lng.Category_Document
        utmVal.Tools("PreviousDocument").SharedProps.Caption = frmDocReview_lng.MenuPreviousDocument
        utmVal.Tools("PreviousDocument").SharedProps.Category = frmDocReview_lng.Category_Document
        utmVal.Tools("NextDocument").SharedProps.Caption = frmDocReview_lng.MenuNextDocument
        utmVal.Tools("NextDocument").SharedProps.Category = frmDocReview_lng.Category_Document
        utmVal.Tools("LastDocument").SharedProps.Caption = frmDocReview_lng.MenuLastDocument
        utmVal.Tools("LastDocument").SharedProps.Category = frmDocReview_lng.Category_Document
        utmVal.Tools("PreviousProblem").SharedProps.Caption = frmDocReview_lng.MenuPreviousProblem
        utmVal.Tools("PreviousProblem").SharedProps.Category = frmDocReview_lng.Category_Document
        utmVal.Tools("NextProblem").SharedProps.Caption = frmDocReview_lng.MenuNextProblem
        utmVal.Tools("NextProblem").SharedProps.Category = frmDocReview_lng.Category_Document
        utmVal.Tools("Reclassify").SharedProps.Caption = frmDocReview_lng.MenuReclassify
        ' Reclassify, Confirm and DeleteDocument share Category_Document with the navigation
        ' tools.
        utmVal.Tools("Reclassify").SharedProps.Category = frmDocReview_lng.Category_Document
        utmVal.Tools("Confirm").SharedProps.Caption = frmDocReview_lng.MenuConfirm
        utmVal.Tools("Confirm").SharedProps.Category = frmDocReview_lng.Category_Document
        utmVal.Tools("DeleteDocument").SharedProps.Caption = frmDocReview_lng.MenuDeleteDocument
        utmVal.Tools("DeleteDocument").SharedProps.Category = frmDocReview_lng.Category_Document
        utmVal.Tools("Split").SharedProps.Caption = frmDocReview_lng.MenuSplitFromCurrent
        ' Some captions do not share the key's name. "Split" takes MenuSplitFromCurrent,
        ' "MergeDocument" takes MenuMergeToPrevious and "MergeSelectedDocuments" takes MenuMerge.
        ' When changing the displayed text, look up the resource name used here rather than the
        ' key.
        utmVal.Tools("Split").SharedProps.Category = frmDocReview_lng.Category_Document
        utmVal.Tools("MergeDocument").SharedProps.Caption = frmDocReview_lng.MenuMergeToPrevious
        utmVal.Tools("MergeDocument").SharedProps.Category = frmDocReview_lng.Category_Document
        utmVal.Tools("MergeSelectedDocuments").SharedProps.Caption = frmDocReview_lng.MenuMerge
        utmVal.Tools("MergeSelectedDocuments").SharedProps.Category = frmDocReview_lng.Category_Document
        utmVal.Tools("Force valid").SharedProps.Caption = frmDocReview_lng.MenuForceValid
        ' The keys "Force valid" and "Clear force valid" contain spaces and lower-case words,
        ' unlike most keys in this method.
        utmVal.Tools("Force valid").SharedProps.Category = frmDocReview_lng.Category_Document
        utmVal.Tools("Clear force valid").SharedProps.Caption = frmDocReview_lng.MenuClearForceValid
        utmVal.Tools("Clear force valid").SharedProps.Category = frmDocReview_lng.Category_Document
        utmVal.Tools("MoveToBeginDocument").SharedProps.Caption = frmDocReview_lng.MenuMoveToBeginDocument
        utmVal.Tools("MoveToBeginDocument").SharedProps.Category = frmDocReview_lng.Category_Document
        utmVal.Tools("MoveUpDocument").SharedProps.Caption = frmDocReview_lng.MenuMoveUpDocument
        utmVal.Tools("MoveUpDocument").SharedProps.Category = frmDocReview_lng.Category_Document
        utmVal.Tools("MoveDownDocument").SharedProps.Caption = frmDocReview_lng.MenuMoveDownDocument
        utmVal.Tools("MoveDownDocument").SharedProps.Category = frmDocReview_lng.Category_Document
        utmVal.Tools("MoveToEndDocument").SharedProps.Caption = frmDocReview_lng.MenuMoveToEndDocument
        ' The four document move commands use Menu-prefixed resources named after the key.
        utmVal.Tools("MoveToEndDocument").SharedProps.Category = frmDocReview_lng.Category_Document
        utmVal.Tools("Expand/Collapse").SharedProps.Caption = frmDocReview_lng.ExpandCollapse
        ' Expand/Collapse and the two scroll commands use resources without the Menu prefix:
        ' ExpandCollapse, ScrollToFirst and ScrollToLast.
        utmVal.Tools("Expand/Collapse").SharedProps.Category = frmDocReview_lng.Category_Document
        utmVal.Tools("ScrollToFirstDocument").SharedProps.Caption = frmDocReview_lng.ScrollToFirst
        utmVal.Tools("ScrollToFirstDocument").SharedProps.Category = frmDocReview_lng.Category_Document
        utmVal.Tools("ScrollToLastDocument").SharedProps.Caption = frmDocReview_lng.ScrollToLast
        utmVal.Tools("ScrollToLastDocument").SharedProps.Category = frmDocReview_lng.Category_Document
        utmVal.Tools("DocumentRotateLeft").SharedProps.Caption = frmDocReview_lng.MenuDocumentRotateLeft
        utmVal.Tools("DocumentRotateLeft").SharedProps.Category = frmDocReview_lng.Category_Document
        utmVal.Tools("DocumentRotateRight").SharedProps.Caption = frmDocReview_lng.MenuDocumentRotateRight
        utmVal.Tools("DocumentRotateRight").SharedProps.Category = frmDocReview_lng.Category_Document
        utmVal.Tools("DocumentRotate180").SharedProps.Caption = frmDocReview_lng.MenuDocumentRotate180
        utmVal.Tools("DocumentRotate180").SharedProps.Category = frmDocReview_lng.Category_Document
        utmVal.Tools("MarkDocument").SharedProps.Caption = frmDocReview_lng.MenuMarkDocument
        ' MarkDocument closes the Document category. The page commands after it switch to
        ' Category_Page.
        utmVal.Tools("MarkDocument").SharedProps.Category = frmDocReview_lng.Category_Document

        utmVal.Tools("DeletePage").SharedProps.Caption = frmDocReview_lng.MenuDeletePage
        ' Page commands use Category_Page, as CopyPageToNewDocument does above.
        utmVal.Tools("DeletePage").SharedProps.Category = frmDocReview_lng.Category_Page
        utmVal.Tools("Page Move to end").SharedProps.Caption = frmDocReview_lng.MenuMovePageToEnd
        utmVal.Tools("Page Move to end").SharedProps.Category = frmDocReview_lng.Category_Page
        utmVal.Tools("Page Move to beginning").SharedProps.Caption = frmDocReview_lng.MenuMovePageToBegin
        utmVal.Tools("Page Move to beginning").SharedProps.Category = frmDocReview_lng.Category_Page
        utmVal.Tools("Page Move Up").SharedProps.Caption = frmDocReview_lng.MenuMovePageLeft
        ' The "Page Move Up" and "Page Move Down" tools take their captions from MenuMovePageLeft
        ' and MenuMovePageRight. Up corresponds to Left and Down to Right.
        utmVal.Tools("Page Move Up").SharedProps.Category = frmDocReview_lng.Category_Page
        utmVal.Tools("Page Move Down").SharedProps.Caption = frmDocReview_lng.MenuMovePageRight
        utmVal.Tools("Page Move Down").SharedProps.Category = frmDocReview_lng.Category_Page
        utmVal.Tools("RotateLeft").SharedProps.Caption = frmDocReview_lng.MenuRotateLeft
        utmVal.Tools("RotateLeft").SharedProps.Category = frmDocReview_lng.Category_Page
        utmVal.Tools("RotateRight").SharedProps.Caption = frmDocReview_lng.MenuRotateRight
        utmVal.Tools("RotateRight").SharedProps.Category = frmDocReview_lng.Category_Page
        utmVal.Tools("PageRotate180").SharedProps.Caption = frmDocReview_lng.MenuRotatePage180
        ' Page rotation uses the keys RotateLeft, RotateRight and PageRotate180, separate from the
        ' Batch... and Document... rotation keys above.
        utmVal.Tools("PageRotate180").SharedProps.Category = frmDocReview_lng.Category_Page

        ' Localizing toolbars
        utmVal.Toolbars("Document").Text = frmDocReview_lng.Toolbar_Document
        ' utmVal.Toolbars is a different collection from utmVal.Tools. The toolbar keyed
        ' "Document" is not the menu tool keyed "Document", so each gets its own text: the
        ' toolbar's Text here and the tool's Caption above.
        utmVal.Toolbars("View").Text = frmDocReview_lng.Toolbar_View
        utmVal.Toolbars("Batch").Text = frmDocReview_lng.Toolbar_Batch
        utmVal.Toolbars("Page").Text = frmDocReview_lng.Toolbar_Page
        utmVal.Toolbars("Problem").Text = frmDocReview_lng.Toolbar_Problem

        ' Set toolbar order when resetting through toolbar Customize dialog.
        utmVal.Toolbars("Document").DockedRow = 1
        ' All five toolbars get DockedRow 1, so they share one docked row.
        utmVal.Toolbars("View").DockedRow = 1
        utmVal.Toolbars("Batch").DockedRow = 1
        utmVal.Toolbars("Page").DockedRow = 1
        utmVal.Toolbars("Problem").DockedRow = 1

        ' Within that row, DockedColumn sets the left-to-right order. Batch at 0 is leftmost, then
        ' View at 1, Document at 2, Page at 3 and Problem at 4 rightmost. To move a toolbar,
        ' change these column numbers.
        utmVal.Toolbars("Batch").DockedColumn = 0
        utmVal.Toolbars("View").DockedColumn = 1
        utmVal.Toolbars("Document").DockedColumn = 2
        utmVal.Toolbars("Page").DockedColumn = 3
        utmVal.Toolbars("Problem").DockedColumn = 4
        ' Localizing Status Bar
        stbDocReview.Panels("Clipboard").Text = String.Format(frmDocReview_lng.STB_Clipboard, "-")
        ' OnText and OffText get the same string, so the panel's label is the same whether the key
        ' is on or off.
        stbDocReview.Panels("Keyboard").KeyStateInfo.OffText = frmDocReview_lng.Keyboard_Insert
        stbDocReview.Panels("Keyboard").KeyStateInfo.OnText = frmDocReview_lng.Keyboard_Insert
        stbDocReview.Panels("KeyboardNumLock").KeyStateInfo.OffText = frmDocReview_lng.Keyboard_NumLock
        ' The Num Lock and Caps Lock panels follow the same pattern, with one text for both key
        ' states.
        stbDocReview.Panels("KeyboardNumLock").KeyStateInfo.OnText = frmDocReview_lng.Keyboard_NumLock
        stbDocReview.Panels("KeyboardCaps").KeyStateInfo.OffText = frmDocReview_lng.Keyboard_CapsLock
        stbDocReview.Panels("KeyboardCaps").KeyStateInfo.OnText = frmDocReview_lng.Keyboard_CapsLock
        ' MarkMode is set through the panel's plain Text property, like Clipboard, instead of
        ' KeyStateInfo.
        stbDocReview.Panels("MarkMode").Text = frmDocReview_lng.MarkMode

        ' Localizing accelerator keys
        modToolbar.DefineAcceleratorKeys(utmVal, "SOFTWARE\Galtarix\Transformation\4.0\Languages")

    End Sub

#End Region
#End Region
End Class
