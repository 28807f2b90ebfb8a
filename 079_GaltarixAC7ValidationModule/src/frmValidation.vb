' Sets the visible labels of the validation form's menus, toolbars, Batch dock pane and keyboard
' status panels in the current language, reading each text from the resource manager m_oResMgr
' under a fixed key. Localize first calls the shared Culture helpers, then sets the Caption and
' Category of each Infragistics tool in utmVal, the Text of seven toolbars, the Batch pane title
' and the On and Off texts of three stbValidation panels. Tools, toolbars and panels are all found
' by string key, so each key used here has to exist on its control, and a renamed key must be
' renamed here as well. The last steps tag the EditBatch tool on the Batch toolbar and then pass
' utmVal to DefineAcceleratorKeys, so every caption above is already translated when that call
' runs.
Imports Infragistics.Win.UltraWinToolbars
Imports System.Windows.Forms
Imports Galtarix.WinWrapBasic
Imports Galtarix.WinWrapBasic.Color
Imports System.Drawing
Imports Infragistics.Win.UltraWinTabControl


Imports System.Text
Imports Microsoft.VisualBasic
Imports Galtarix.Cascade.ImageEnabledControls
Imports Galtarix.Cascade.XDoc2
Imports Galtarix.Cascade
Imports Galtarix.Cascade.Library
Imports Galtarix.Cascade.PDFDocument
Imports Galtarix.Cascade.RecSearch
Imports Viewer = Galtarix.Cascade.ImageEnabledControls
Imports System.Drawing.Imaging
Imports Galtarix.ProjectExtension

Partial Public Class frmValidation
    Inherits Form
    Implements IApplication

#Region "Class Members"
    ''' <summary>
    ''' Localize the frmValidation form
    ''' </summary>
    Private Sub Localize()

        'localize dockingWindow Manager objects
        Galtarix.Shared.Culture.LocalizeToolbarCustomize()
        ' The shared Culture helpers run before any form-specific text is set, so the assignments
        ' that follow are the last ones this method makes to these controls.
        Galtarix.Shared.Culture.LocalizeDockingManager()
        ' The pane is found by its key, Batch; it is the only dock pane whose title is set in this
        ' method.
        dockVal.PaneFromKey("Batch").Text = m_oResMgr.GetString("DockPanelBatchContent")

        'Ultra Tool Bar
        utmVal.Tools("Batch").SharedProps.Caption = m_oResMgr.GetString("MenuBatch")
        ' Each tool gets two strings: Caption is the text shown on the menu or button, and
        ' Category is the group it falls under in the toolbar customize lists. These first tools
        ' are the top-level menus, and each menu's own items below reuse the same Category_ key as
        ' their menu.
        utmVal.Tools("Batch").SharedProps.Category = m_oResMgr.GetString("Category_Batch")
        ' The key Batch is used three ways in this method: as a tool here, as a toolbar further
        ' down and as a dock pane above; each lives in its own collection, so the shared key does
        ' not clash.
        utmVal.Tools("Edit").SharedProps.Caption = m_oResMgr.GetString("MenuEdit")
        utmVal.Tools("Edit").SharedProps.Category = m_oResMgr.GetString("Category_Edit")
        utmVal.Tools("Document").SharedProps.Caption = m_oResMgr.GetString("MenuDocument")
        utmVal.Tools("Document").SharedProps.Category = m_oResMgr.GetString("Category_Document")
        utmVal.Tools("Page").SharedProps.Caption = m_oResMgr.GetString("MenuPage")
        utmVal.Tools("Page").SharedProps.Category = m_oResMgr.GetString("Category_Page")
        utmVal.Tools("Field").SharedProps.Caption = m_oResMgr.GetString("MenuField")
        utmVal.Tools("Field").SharedProps.Category = m_oResMgr.GetString("Category_Field")
        utmVal.Tools("View").SharedProps.Caption = m_oResMgr.GetString("MenuView")
        utmVal.Tools("View").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmVal.Tools("Help").SharedProps.Caption = m_oResMgr.GetString("MenuHelp")
        utmVal.Tools("Help").SharedProps.Category = m_oResMgr.GetString("Category_Help")
        utmVal.Tools("Options").SharedProps.Caption = m_oResMgr.GetString("MenuOptions")
        utmVal.Tools("Options").SharedProps.Category = m_oResMgr.GetString("Category_Options")
        ' The Folder toolbar text is set separately further down, because a toolbar is a different
        ' object from the menu tool with the same key.
        utmVal.Tools("Folder").SharedProps.Caption = m_oResMgr.GetString("MenuFolder")
        utmVal.Tools("Folder").SharedProps.Category = m_oResMgr.GetString("Category_Folder")

        'batches menu...
        utmVal.Tools("EditBatch").SharedProps.Caption = m_oResMgr.GetString("MenuEditBatch")
        ' Most resource keys are Menu followed by the tool key, so MenuEditBatch goes with
        ' EditBatch; the exceptions further down, such as tool keys containing spaces, have to be
        ' matched by hand.
        utmVal.Tools("EditBatch").SharedProps.Category = m_oResMgr.GetString("Category_Batch")
        utmVal.Tools("OpenBatch").SharedProps.Caption = m_oResMgr.GetString("MenuOpenBatch")
        utmVal.Tools("OpenBatch").SharedProps.Category = m_oResMgr.GetString("Category_Batch")
        utmVal.Tools("CloseBatch").SharedProps.Caption = m_oResMgr.GetString("MenuCloseBatch")
        utmVal.Tools("CloseBatch").SharedProps.Category = m_oResMgr.GetString("Category_Batch")
        utmVal.Tools("SuspendBatch").SharedProps.Caption = m_oResMgr.GetString("MenuSuspendBatch")
        utmVal.Tools("SuspendBatch").SharedProps.Category = m_oResMgr.GetString("Category_Batch")
        utmVal.Tools("AutoFoldering").SharedProps.Caption = m_oResMgr.GetString("MenuAutoFoldering")
        utmVal.Tools("AutoFoldering").SharedProps.Category = m_oResMgr.GetString("Category_Batch")
        ' Exit shares Category_Batch with the other batch commands, so in the customize lists it
        ' appears in the batch group rather than a group of its own.
        utmVal.Tools("Exit").SharedProps.Caption = m_oResMgr.GetString("MenuExit")
        utmVal.Tools("Exit").SharedProps.Category = m_oResMgr.GetString("Category_Batch")

        'edit menu...
        utmVal.Tools("Undo").SharedProps.Caption = m_oResMgr.GetString("MenuUndo")
        utmVal.Tools("Undo").SharedProps.Category = m_oResMgr.GetString("Category_Edit")
        utmVal.Tools("Redo").SharedProps.Caption = m_oResMgr.GetString("MenuRedo")
        utmVal.Tools("Redo").SharedProps.Category = m_oResMgr.GetString("Category_Edit")
        utmVal.Tools("Cut").SharedProps.Caption = m_oResMgr.GetString("MenuCut")
        utmVal.Tools("Cut").SharedProps.Category = m_oResMgr.GetString("Category_Edit")
        utmVal.Tools("Paste").SharedProps.Caption = m_oResMgr.GetString("MenuPaste")
        utmVal.Tools("Paste").SharedProps.Category = m_oResMgr.GetString("Category_Edit")
        utmVal.Tools("Copy").SharedProps.Caption = m_oResMgr.GetString("MenuCopy")
        utmVal.Tools("Copy").SharedProps.Category = m_oResMgr.GetString("Category_Edit")
        utmVal.Tools("CreateFolder").SharedProps.Caption = m_oResMgr.GetString("MenuCreateFolder")
        utmVal.Tools("CreateFolder").SharedProps.Category = m_oResMgr.GetString("Category_Edit")
        utmVal.Tools("Merge").SharedProps.Caption = m_oResMgr.GetString("MenuMerge")
        utmVal.Tools("Merge").SharedProps.Category = m_oResMgr.GetString("Category_Edit")
        utmVal.Tools("Split").SharedProps.Caption = m_oResMgr.GetString("MenuSplit")
        utmVal.Tools("Split").SharedProps.Category = m_oResMgr.GetString("Category_Edit")
        utmVal.Tools("Delete").SharedProps.Caption = m_oResMgr.GetString("MenuDelete")
        utmVal.Tools("Delete").SharedProps.Category = m_oResMgr.GetString("Category_Edit")
        ' For ACFields the Category is set before the Caption, unlike most tools here; the two
        ' properties are independent, so the order makes no difference.
        utmVal.Tools("ACFields").SharedProps.Category = m_oResMgr.GetString("Category_Edit")
        ' String.Format puts Main.m_sCaptureAppTitle in place of the {0} item of the translated
        ' text. For a resource text of "{0} fields" and a title of "Capture", the caption becomes
        ' "Capture fields". A translation without {0} drops the title, and one using {1} or higher
        ' makes String.Format throw a FormatException, which stops Localize partway and leaves the
        ' remaining tools untranslated.
        utmVal.Tools("ACFields").SharedProps.Caption = String.Format(m_oResMgr.GetString("MenuACFields"), Main.m_sCaptureAppTitle)
        utmVal.Tools("AddPage").SharedProps.Category = m_oResMgr.GetString("Category_Edit")
        ' The ellipsis is appended in code rather than taken from the resource, so translations of
        ' MenuAddPage must not carry their own dots; "Add page..." in the resource would show as
        ' "Add page......".
        utmVal.Tools("AddPage").SharedProps.Caption = m_oResMgr.GetString("MenuAddPage") & "..."
        utmVal.Tools("AddPageBefore").SharedProps.Category = m_oResMgr.GetString("Category_Edit")
        ' Only the four AddPage and AddDocument captions get this appended ellipsis; every other
        ' caption is used exactly as the resource returns it, apart from the formatted ACFields
        ' caption.
        utmVal.Tools("AddPageBefore").SharedProps.Caption = m_oResMgr.GetString("MenuAddPageBefore") & "..."
        utmVal.Tools("Reject").SharedProps.Caption = m_oResMgr.GetString("MenuReject")
        utmVal.Tools("Reject").SharedProps.Category = m_oResMgr.GetString("Category_Edit")
        utmVal.Tools("Unreject").SharedProps.Caption = m_oResMgr.GetString("MenuUnreject")
        utmVal.Tools("Unreject").SharedProps.Category = m_oResMgr.GetString("Category_Edit")
        ' The same ellipsis rule applies to AddDocument and AddDocumentBefore, so their resource
        ' texts must also be stored without trailing dots.
        utmVal.Tools("AddDocument").SharedProps.Caption = m_oResMgr.GetString("MenuAddDocument") & "..."
        utmVal.Tools("AddDocument").SharedProps.Category = m_oResMgr.GetString("Category_Edit")
        utmVal.Tools("AddDocumentBefore").SharedProps.Caption = m_oResMgr.GetString("MenuAddDocumentBefore") & "..."
        utmVal.Tools("AddDocumentBefore").SharedProps.Category = m_oResMgr.GetString("Category_Edit")

        'help menu...
        utmVal.Tools("About").SharedProps.Caption = m_oResMgr.GetString("MenuAbout")
        ' About and Contents are the only two Help items localized here.
        utmVal.Tools("About").SharedProps.Category = m_oResMgr.GetString("Category_Help")
        utmVal.Tools("Contents").SharedProps.Caption = m_oResMgr.GetString("MenuContents")
        utmVal.Tools("Contents").SharedProps.Category = m_oResMgr.GetString("Category_Help")

        'options menu...
        utmVal.Tools("Show Script").SharedProps.Caption = m_oResMgr.GetString("MenuShowScript")
        ' The tool key "Show Script" contains a space but its resource key MenuShowScript does
        ' not, so looking up the resource by the tool key will not find it.
        utmVal.Tools("Show Script").SharedProps.Category = m_oResMgr.GetString("Category_Options")
        utmVal.Tools("Settings").SharedProps.Caption = m_oResMgr.GetString("MenuSettings")
        utmVal.Tools("Settings").SharedProps.Category = m_oResMgr.GetString("Category_Options")
        ' SelectLanguage is captioned through the same resource manager as everything else, so its
        ' caption follows whatever language m_oResMgr currently serves.
        utmVal.Tools("SelectLanguage").SharedProps.Caption = m_oResMgr.GetString("MenuSelectLanguage")
        utmVal.Tools("SelectLanguage").SharedProps.Category = m_oResMgr.GetString("Category_Options")

        'page menu...
        utmVal.Tools("RotateLeft").SharedProps.Caption = m_oResMgr.GetString("MenuRotateLeft")
        ' RotateLeft and RotateRight belong to Category_Page, grouped with the page navigation
        ' tools.
        utmVal.Tools("RotateLeft").SharedProps.Category = m_oResMgr.GetString("Category_Page")
        utmVal.Tools("RotateRight").SharedProps.Caption = m_oResMgr.GetString("MenuRotateRight")
        utmVal.Tools("RotateRight").SharedProps.Category = m_oResMgr.GetString("Category_Page")
        ' CreateDocument is put under Category_Page, not Category_Document, so in the customize
        ' lists it appears with the page commands.
        utmVal.Tools("CreateDocument").SharedProps.Caption = m_oResMgr.GetString("MenuCreateDocument")
        utmVal.Tools("CreateDocument").SharedProps.Category = m_oResMgr.GetString("Category_Page")
        utmVal.Tools("FirstPage").SharedProps.Caption = m_oResMgr.GetString("MenuFirstPage")
        utmVal.Tools("FirstPage").SharedProps.Category = m_oResMgr.GetString("Category_Page")
        utmVal.Tools("PreviousPage").SharedProps.Caption = m_oResMgr.GetString("MenuPreviousPage")
        utmVal.Tools("PreviousPage").SharedProps.Category = m_oResMgr.GetString("Category_Page")
        utmVal.Tools("NextPage").SharedProps.Caption = m_oResMgr.GetString("MenuNextPage")
        utmVal.Tools("NextPage").SharedProps.Category = m_oResMgr.GetString("Category_Page")
        utmVal.Tools("LastPage").SharedProps.Caption = m_oResMgr.GetString("MenuLastPage")
        utmVal.Tools("LastPage").SharedProps.Category = m_oResMgr.GetString("Category_Page")
        utmVal.Tools("PageProperties").SharedProps.Caption = m_oResMgr.GetString("MenuPageProperties")
        utmVal.Tools("PageProperties").SharedProps.Category = m_oResMgr.GetString("Category_Page")

        'field menu...
        utmVal.Tools("NextInvalidField").SharedProps.Caption = m_oResMgr.GetString("MenuNextInvalidField")
        ' Each field navigation and field clearing tool has its own resource key and shares
        ' Category_Field with the Field menu.
        utmVal.Tools("NextInvalidField").SharedProps.Category = m_oResMgr.GetString("Category_Field")
        utmVal.Tools("PreviousInvalidField").SharedProps.Caption = m_oResMgr.GetString("MenuPreviousInvalidField")
        utmVal.Tools("PreviousInvalidField").SharedProps.Category = m_oResMgr.GetString("Category_Field")
        utmVal.Tools("NextField").SharedProps.Caption = m_oResMgr.GetString("MenuNextField")
        utmVal.Tools("NextField").SharedProps.Category = m_oResMgr.GetString("Category_Field")
        utmVal.Tools("ClearCurrentField").SharedProps.Caption = m_oResMgr.GetString("MenuClearCurrentField")
        utmVal.Tools("ClearCurrentField").SharedProps.Category = m_oResMgr.GetString("Category_Field")
        utmVal.Tools("ClearAllFields").SharedProps.Caption = m_oResMgr.GetString("MenuClearAllFields")
        utmVal.Tools("ClearAllFields").SharedProps.Category = m_oResMgr.GetString("Category_Field")
        utmVal.Tools("ForceAllFieldsValid").SharedProps.Caption = m_oResMgr.GetString("MenuForceAllFieldsValid")
        utmVal.Tools("ForceAllFieldsValid").SharedProps.Category = m_oResMgr.GetString("Category_Field")
        ' PreviousField is captioned last in this group, although it pairs with NextField; this
        ' method only sets Caption and Category, so the order of the assignments does not change
        ' where tools appear on menus.
        utmVal.Tools("PreviousField").SharedProps.Caption = m_oResMgr.GetString("MenuPreviousField")
        utmVal.Tools("PreviousField").SharedProps.Category = m_oResMgr.GetString("Category_Field")

        'view menu...
        utmVal.Tools("Insert last value").SharedProps.Caption = m_oResMgr.GetString("MenuLastValue")
        ' The tool key "Insert last value" contains spaces and maps to MenuLastValue, a resource
        ' key that does not repeat the tool key.
        utmVal.Tools("Insert last value").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmVal.Tools("ZoomIn").SharedProps.Caption = m_oResMgr.GetString("MenuZoomIn")
        utmVal.Tools("ZoomIn").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmVal.Tools("ZoomOut").SharedProps.Caption = m_oResMgr.GetString("MenuZoomOut")
        utmVal.Tools("ZoomOut").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmVal.Tools("BestFit").SharedProps.Caption = m_oResMgr.GetString("MenuBestFit")
        utmVal.Tools("BestFit").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmVal.Tools("FitToWidth").SharedProps.Caption = m_oResMgr.GetString("MenuFitToWidth")
        utmVal.Tools("FitToWidth").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmVal.Tools("AutomaticZoom").SharedProps.Caption = m_oResMgr.GetString("MenuAutomaticZoom")
        utmVal.Tools("AutomaticZoom").SharedProps.Category = m_oResMgr.GetString("Category_View")
        ' Like the other keys with spaces, "Display Color Image" must match the key defined on
        ' utmVal, spaces included.
        utmVal.Tools("Display Color Image").SharedProps.Caption = m_oResMgr.GetString("MenuDisplayColorImage")
        utmVal.Tools("Display Color Image").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmVal.Tools("BatchContent").SharedProps.Caption = m_oResMgr.GetString("MenuBatchContent")
        utmVal.Tools("BatchContent").SharedProps.Category = m_oResMgr.GetString("Category_View")
        ' The tool key Re-classification maps to MenuReclassification, without the hyphen.
        utmVal.Tools("Re-classification").SharedProps.Caption = m_oResMgr.GetString("MenuReclassification")
        utmVal.Tools("Re-classification").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmVal.Tools("FloatViewer").SharedProps.Caption = m_oResMgr.GetString("MenuFloatViewer")
        utmVal.Tools("FloatViewer").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmVal.Tools("DockViewer").SharedProps.Caption = m_oResMgr.GetString("MenuDockViewer")
        utmVal.Tools("DockViewer").SharedProps.Category = m_oResMgr.GetString("Category_View")
        ' The float and dock items come in pairs for the viewer and the in-place editor. The
        ' DockType keys that follow carry a side in their names, Top and Bottom for the in-place
        ' editor and Left, Right, Top and Bottom for the viewer, and each has its own Menu
        ' resource key.
        utmVal.Tools("FloatInPlaceEditor").SharedProps.Caption = m_oResMgr.GetString("MenuFloatInPlaceEditor")
        utmVal.Tools("FloatInPlaceEditor").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmVal.Tools("DockInplaceEditor").SharedProps.Caption = m_oResMgr.GetString("MenuDockInplaceEditor")
        utmVal.Tools("DockInplaceEditor").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmVal.Tools("DockTypeInplaceEditor").SharedProps.Caption = m_oResMgr.GetString("MenuDockTypeInplaceEditor")
        utmVal.Tools("DockTypeInplaceEditor").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmVal.Tools("DockTypeViewer").SharedProps.Caption = m_oResMgr.GetString("MenuDockTypeViewer")
        utmVal.Tools("DockTypeViewer").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmVal.Tools("DockTypeInplaceEditorBottom").SharedProps.Caption = m_oResMgr.GetString("MenuDockTypeInplaceEditorBottom")
        utmVal.Tools("DockTypeInplaceEditorBottom").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmVal.Tools("DockTypeInplaceEditorTop").SharedProps.Caption = m_oResMgr.GetString("MenuDockTypeInplaceEditorTop")
        utmVal.Tools("DockTypeInplaceEditorTop").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmVal.Tools("DockTypeViewerLeft").SharedProps.Caption = m_oResMgr.GetString("MenuDockTypeViewerLeft")
        utmVal.Tools("DockTypeViewerLeft").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmVal.Tools("DockTypeViewerRight").SharedProps.Caption = m_oResMgr.GetString("MenuDockTypeViewerRight")
        utmVal.Tools("DockTypeViewerRight").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmVal.Tools("DockTypeViewerTop").SharedProps.Caption = m_oResMgr.GetString("MenuDockTypeViewerTop")
        utmVal.Tools("DockTypeViewerTop").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmVal.Tools("DockTypeViewerBottom").SharedProps.Caption = m_oResMgr.GetString("MenuDockTypeViewerBottom")
        utmVal.Tools("DockTypeViewerBottom").SharedProps.Category = m_oResMgr.GetString("Category_View")

        ' Viewer and InPlaceEditor are captioned separately from the DockType items above, each
        ' with its own resource key.
        utmVal.Tools("Viewer").SharedProps.Caption = m_oResMgr.GetString("MenuViewer")
        utmVal.Tools("Viewer").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmVal.Tools("InPlaceEditor").SharedProps.Caption = m_oResMgr.GetString("MenuInPlaceEditor")
        utmVal.Tools("InPlaceEditor").SharedProps.Category = m_oResMgr.GetString("Category_View")
        ' Reset Floating Windows uses MenuResetWindowPos, a resource key that differs from the
        ' tool key in wording, not just in spacing.
        utmVal.Tools("Reset Floating Windows").SharedProps.Caption = m_oResMgr.GetString("MenuResetWindowPos")
        utmVal.Tools("Reset Floating Windows").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmVal.Tools("ZoomTo").SharedProps.Caption = m_oResMgr.GetString("MenuZoomTo")
        utmVal.Tools("ZoomTo").SharedProps.Category = m_oResMgr.GetString("Category_View")

        ' Twelve tools combine First, Current or Last page with one of four corners. Their
        ' resource keys are Menu followed by the tool key, so FirstPageTopLeft uses
        ' MenuFirstPageTopLeft, and all twelve go into Category_View.
        utmVal.Tools("FirstPageTopLeft").SharedProps.Caption = m_oResMgr.GetString("MenuFirstPageTopLeft")
        utmVal.Tools("FirstPageTopLeft").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmVal.Tools("FirstPageTopRight").SharedProps.Caption = m_oResMgr.GetString("MenuFirstPageTopRight")
        utmVal.Tools("FirstPageTopRight").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmVal.Tools("FirstPageBottomLeft").SharedProps.Caption = m_oResMgr.GetString("MenuFirstPageBottomLeft")
        utmVal.Tools("FirstPageBottomLeft").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmVal.Tools("FirstPageBottomRight").SharedProps.Caption = m_oResMgr.GetString("MenuFirstPageBottomRight")
        utmVal.Tools("FirstPageBottomRight").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmVal.Tools("CurrentPageTopLeft").SharedProps.Caption = m_oResMgr.GetString("MenuCurrentPageTopLeft")
        utmVal.Tools("CurrentPageTopLeft").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmVal.Tools("CurrentPageTopRight").SharedProps.Caption = m_oResMgr.GetString("MenuCurrentPageTopRight")
        utmVal.Tools("CurrentPageTopRight").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmVal.Tools("CurrentPageBottomLeft").SharedProps.Caption = m_oResMgr.GetString("MenuCurrentPageBottomLeft")
        utmVal.Tools("CurrentPageBottomLeft").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmVal.Tools("CurrentPageBottomRight").SharedProps.Caption = m_oResMgr.GetString("MenuCurrentPageBottomRight")
        utmVal.Tools("CurrentPageBottomRight").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmVal.Tools("LastPageTopLeft").SharedProps.Caption = m_oResMgr.GetString("MenuLastPageTopLeft")
        utmVal.Tools("LastPageTopLeft").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmVal.Tools("LastPageTopRight").SharedProps.Caption = m_oResMgr.GetString("MenuLastPageTopRight")
        utmVal.Tools("LastPageTopRight").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmVal.Tools("LastPageBottomLeft").SharedProps.Caption = m_oResMgr.GetString("MenuLastPageBottomLeft")
        utmVal.Tools("LastPageBottomLeft").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmVal.Tools("LastPageBottomRight").SharedProps.Caption = m_oResMgr.GetString("MenuLastPageBottomRight")
        utmVal.Tools("LastPageBottomRight").SharedProps.Category = m_oResMgr.GetString("Category_View")

        ' ShowAnnotations and InsertAnnotation are placed under Category_View, with the viewing
        ' tools rather than the edit tools.
        utmVal.Tools("ShowAnnotations").SharedProps.Caption = m_oResMgr.GetString("MenuShowAnnotations")
        utmVal.Tools("ShowAnnotations").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmVal.Tools("InsertAnnotation").SharedProps.Caption = m_oResMgr.GetString("MenuInsertAnnotation")
        utmVal.Tools("InsertAnnotation").SharedProps.Category = m_oResMgr.GetString("Category_View")

        'folder menu...
        utmVal.Tools("FirstFolder").SharedProps.Caption = m_oResMgr.GetString("MenuFirstFolder")
        ' The four folder navigation tools use Category_Folder, the same category key as the
        ' top-level Folder menu set earlier.
        utmVal.Tools("FirstFolder").SharedProps.Category = m_oResMgr.GetString("Category_Folder")
        utmVal.Tools("PreviousFolder").SharedProps.Caption = m_oResMgr.GetString("MenuPreviousFolder")
        utmVal.Tools("PreviousFolder").SharedProps.Category = m_oResMgr.GetString("Category_Folder")
        utmVal.Tools("NextFolder").SharedProps.Caption = m_oResMgr.GetString("MenuNextFolder")
        utmVal.Tools("NextFolder").SharedProps.Category = m_oResMgr.GetString("Category_Folder")
        utmVal.Tools("LastFolder").SharedProps.Caption = m_oResMgr.GetString("MenuLastFolder")
        utmVal.Tools("LastFolder").SharedProps.Category = m_oResMgr.GetString("Category_Folder")

        'document menu...
        utmVal.Tools("FirstDocument").SharedProps.Caption = m_oResMgr.GetString("MenuFirstDocument")
        utmVal.Tools("FirstDocument").SharedProps.Category = m_oResMgr.GetString("Category_Document")
        utmVal.Tools("PreviousDocument").SharedProps.Caption = m_oResMgr.GetString("MenuPreviousDocument")
        utmVal.Tools("PreviousDocument").SharedProps.Category = m_oResMgr.GetString("Category_Document")
        utmVal.Tools("NextDocument").SharedProps.Caption = m_oResMgr.GetString("MenuNextDocument")
        utmVal.Tools("NextDocument").SharedProps.Category = m_oResMgr.GetString("Category_Document")
        utmVal.Tools("LastDocument").SharedProps.Caption = m_oResMgr.GetString("MenuLastDocument")
        utmVal.Tools("LastDocument").SharedProps.Category = m_oResMgr.GetString("Category_Document")
        utmVal.Tools("GoToDocument").SharedProps.Caption = m_oResMgr.GetString("MenuGoToDocument")
        utmVal.Tools("GoToDocument").SharedProps.Category = m_oResMgr.GetString("Category_Document")
        ' Confirm is the one document tool whose resource key, MenuConfirmDocument, adds a word to
        ' the tool key.
        utmVal.Tools("Confirm").SharedProps.Caption = m_oResMgr.GetString("MenuConfirmDocument")
        utmVal.Tools("Confirm").SharedProps.Category = m_oResMgr.GetString("Category_Document")
        utmVal.Tools("OnlineLearningGeneric").SharedProps.Caption = m_oResMgr.GetString("MenuOnlineLearningGeneric")
        ' The two online learning tools are the only ones here that also get ToolTipText, from
        ' ToolTip-prefixed keys; every other tool keeps whatever tooltip it already had, because
        ' this method does not touch it.
        utmVal.Tools("OnlineLearningGeneric").SharedProps.ToolTipText = m_oResMgr.GetString("ToolTipOnlineLearningGeneric")
        utmVal.Tools("OnlineLearningGeneric").SharedProps.Category = m_oResMgr.GetString("Category_Document")
        utmVal.Tools("OnlineLearningSpecific").SharedProps.Caption = m_oResMgr.GetString("MenuOnlineLearningSpecific")
        utmVal.Tools("OnlineLearningSpecific").SharedProps.ToolTipText = m_oResMgr.GetString("ToolTipOnlineLearningSpecific")
        utmVal.Tools("OnlineLearningSpecific").SharedProps.Category = m_oResMgr.GetString("Category_Document")

        'toolbars
        utmVal.Toolbars("Document").Text = m_oResMgr.GetString("Toolbar_Document")
        ' Toolbars are a collection separate from tools, so a toolbar keyed Document is set here
        ' even though a Document menu tool was captioned above, and these resource keys use the
        ' Toolbar_ prefix. Only seven toolbars are named here, so a new toolbar has to be added to
        ' this list to be translated.
        utmVal.Toolbars("View").Text = m_oResMgr.GetString("Toolbar_View")
        utmVal.Toolbars("Batch").Text = m_oResMgr.GetString("Toolbar_Batch")
        utmVal.Toolbars("Page").Text = m_oResMgr.GetString("Toolbar_Page")
        utmVal.Toolbars("Field").Text = m_oResMgr.GetString("Toolbar_Field")
        utmVal.Toolbars("Edit").Text = m_oResMgr.GetString("Toolbar_Edit")
        utmVal.Toolbars("Folder").Text = m_oResMgr.GetString("Toolbar_Folder")

        'status bar
        stbValidation.Panels("Keyboard").KeyStateInfo.OffText = m_oResMgr.GetString("Keyboard_Insert")
        ' The On and Off texts come from the same key, so this panel's label stays the same
        ' whichever state the Insert key is in.
        stbValidation.Panels("Keyboard").KeyStateInfo.OnText = m_oResMgr.GetString("Keyboard_Insert")
        ' NumLock follows the same pattern, with one key, Keyboard_NumLock, for both states.
        stbValidation.Panels("KeyboardNumLock").KeyStateInfo.OffText = m_oResMgr.GetString("Keyboard_NumLock")
        stbValidation.Panels("KeyboardNumLock").KeyStateInfo.OnText = m_oResMgr.GetString("Keyboard_NumLock")
        ' CapsLock also uses a single key for both states, so its label never changes with the
        ' key's state.
        stbValidation.Panels("KeyboardCaps").KeyStateInfo.OffText = m_oResMgr.GetString("Keyboard_CapsLock")
        stbValidation.Panels("KeyboardCaps").KeyStateInfo.OnText = m_oResMgr.GetString("Keyboard_CapsLock")

        'disable accelerator key for edit batch
        utmVal.Toolbars("Batch").Tools("EditBatch").Tag = "NoAccelerator"
        ' The NoAccelerator tag is placed on the EditBatch tool reached through the Batch toolbar,
        ' not through utmVal.Tools, and it is set before DefineAcceleratorKeys so that it is
        ' already in place when that call runs. DefineAcceleratorKeys comes last, after every
        ' caption has been translated, and receives utmVal together with a registry path string.
        Galtarix.Shared.modToolbar.DefineAcceleratorKeys(utmVal, "SOFTWARE\Galtarix\Transformation\4.0\Languages")
    End Sub

#End Region

End Class
