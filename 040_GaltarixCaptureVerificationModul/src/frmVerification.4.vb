' Translates the verification form's visible text into the current resource language by assigning
' resource strings to the docking pane, the toolbar manager's tools and toolbars, and the status
' bar's key-state panels. Localize first calls two shared Culture helpers, then sets a caption and
' a customize-dialog category for each tool, then the toolbar titles, then the panel texts. It
' finally hands the toolbar manager to a shared routine that defines accelerator keys. It assumes
' the docking pane, every keyed tool, toolbar and panel already exist on the form when it runs.
Option Strict Off
Option Explicit On

Imports KCM = Galtarix.Capture.Verification.[Module]
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinDock
Imports Galtarix.Shared
Imports Galtarix.Shared.clsResizeControl
Imports Galtarix.Shared.UI

Partial Public Class frmVerification
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Makes no decisions of its own: every assignment reads a property of the generated resource
    ''' class, which resolves the string for the current UI culture. Calling it again after the
    ''' culture changes writes the new language onto the same controls, because each property is
    ''' simply assigned again.
    ''' </summary>
    Private Sub Localize()

        ' The two shared helpers run before any form-specific text is set. If either one also
        ' writes text on a tool or pane handled below, the value assigned later in this method is
        ' the one that remains.
        Culture.LocalizeToolbarCustomize()
        Culture.LocalizeDockingManager()

        ' Dock window translation
        dockVal.PaneFromKey("Batch").Text = My.Resources.frmVerification_lng.DockPanelBatchContent

        'Menu and Toolbar
        Toolbars.Tools("Batch").SharedProps.Caption = My.Resources.frmVerification_lng.MenuBatch
        ' Tools are set in pairs: Caption is what the menu item or button shows, and Category
        ' groups the tool in the toolbar manager's customize dialog. Both go through SharedProps,
        ' so one assignment updates every instance of the tool, such as the same command shown on
        ' a menu and on a toolbar. The key string must match the tool key exactly, so renaming a
        ' tool in the designer means renaming it here too.
        Toolbars.Tools("Batch").SharedProps.Category = My.Resources.frmVerification_lng.Category_Batch
        Toolbars.Tools("Document").SharedProps.Caption = My.Resources.frmVerification_lng.MenuDocument
        Toolbars.Tools("Document").SharedProps.Category = My.Resources.frmVerification_lng.Category_Document
        Toolbars.Tools("Page").SharedProps.Caption = My.Resources.frmVerification_lng.MenuPage
        Toolbars.Tools("Page").SharedProps.Category = My.Resources.frmVerification_lng.Category_Page
        Toolbars.Tools("Field").SharedProps.Caption = My.Resources.frmVerification_lng.MenuField
        Toolbars.Tools("Field").SharedProps.Category = My.Resources.frmVerification_lng.Category_Field
        Toolbars.Tools("View").SharedProps.Caption = My.Resources.frmVerification_lng.MenuView
        Toolbars.Tools("View").SharedProps.Category = My.Resources.frmVerification_lng.Category_View
        Toolbars.Tools("Help").SharedProps.Caption = My.Resources.frmVerification_lng.MenuHelp
        Toolbars.Tools("Help").SharedProps.Category = My.Resources.frmVerification_lng.Category_Help
        Toolbars.Tools("Options").SharedProps.Caption = My.Resources.frmVerification_lng.MenuOptions
        Toolbars.Tools("Options").SharedProps.Category = My.Resources.frmVerification_lng.Category_Options
        Toolbars.Tools("Folder").SharedProps.Caption = My.Resources.frmVerification_lng.MenuFolder
        Toolbars.Tools("Folder").SharedProps.Category = My.Resources.frmVerification_lng.Category_Folder
        Toolbars.Tools("Edit").SharedProps.Caption = My.Resources.frmVerification_lng.MenuEdit
        Toolbars.Tools("Edit").SharedProps.Category = My.Resources.frmVerification_lng.Category_Edit
        ' The open, close and suspend commands share the Batch category with the top-level Batch
        ' menu, so the customize dialog lists them together under one heading.
        Toolbars.Tools("OpenBatch").SharedProps.Caption = My.Resources.frmVerification_lng.MenuOpenBatch
        Toolbars.Tools("OpenBatch").SharedProps.Category = My.Resources.frmVerification_lng.Category_Batch
        Toolbars.Tools("CloseBatch").SharedProps.Caption = My.Resources.frmVerification_lng.MenuCloseBatch
        Toolbars.Tools("CloseBatch").SharedProps.Category = My.Resources.frmVerification_lng.Category_Batch
        Toolbars.Tools("SuspendBatch").SharedProps.Caption = My.Resources.frmVerification_lng.MenuSuspendBatch
        Toolbars.Tools("SuspendBatch").SharedProps.Category = My.Resources.frmVerification_lng.Category_Batch
        ' Exit is filed under Batch rather than a category of its own, so it appears among the
        ' batch commands when the toolbars are customized.
        Toolbars.Tools("Exit").SharedProps.Caption = My.Resources.frmVerification_lng.MenuExit
        Toolbars.Tools("Exit").SharedProps.Category = My.Resources.frmVerification_lng.Category_Batch
        ' Reject and Unreject are grouped as Edit, the same category given to the Edit menu
        ' itself.
        Toolbars.Tools("Reject").SharedProps.Caption = My.Resources.frmVerification_lng.MenuReject
        Toolbars.Tools("Reject").SharedProps.Category = My.Resources.frmVerification_lng.Category_Edit
        Toolbars.Tools("Unreject").SharedProps.Caption = My.Resources.frmVerification_lng.MenuUnreject
        Toolbars.Tools("Unreject").SharedProps.Category = My.Resources.frmVerification_lng.Category_Edit
        Toolbars.Tools("About").SharedProps.Caption = My.Resources.frmVerification_lng.MenuAbout
        Toolbars.Tools("About").SharedProps.Category = My.Resources.frmVerification_lng.Category_Help
        Toolbars.Tools("Contents").SharedProps.Caption = My.Resources.frmVerification_lng.MenuContents
        Toolbars.Tools("Contents").SharedProps.Category = My.Resources.frmVerification_lng.Category_Help
        ' Tool keys may contain spaces, as Show Script does here and Display Color Image and Reset
        ' Floating Windows do below. The literal must keep those spaces even though the matching
        ' resource names drop them.
        Toolbars.Tools("Show Script").SharedProps.Caption = My.Resources.frmVerification_lng.MenuShowScript
        Toolbars.Tools("Show Script").SharedProps.Category = My.Resources.frmVerification_lng.Category_Options
        Toolbars.Tools("Settings").SharedProps.Caption = My.Resources.frmVerification_lng.MenuSettings
        Toolbars.Tools("Settings").SharedProps.Category = My.Resources.frmVerification_lng.Category_Options
        Toolbars.Tools("SelectLanguage").SharedProps.Caption = My.Resources.frmVerification_lng.MenuSelectLanguage
        Toolbars.Tools("SelectLanguage").SharedProps.Category = My.Resources.frmVerification_lng.Category_Options
        ' The four page moves plus PageProperties all use the Page category.
        Toolbars.Tools("FirstPage").SharedProps.Caption = My.Resources.frmVerification_lng.MenuFirstPage
        Toolbars.Tools("FirstPage").SharedProps.Category = My.Resources.frmVerification_lng.Category_Page
        Toolbars.Tools("PreviousPage").SharedProps.Caption = My.Resources.frmVerification_lng.MenuPreviousPage
        Toolbars.Tools("PreviousPage").SharedProps.Category = My.Resources.frmVerification_lng.Category_Page
        Toolbars.Tools("NextPage").SharedProps.Caption = My.Resources.frmVerification_lng.MenuNextPage
        Toolbars.Tools("NextPage").SharedProps.Category = My.Resources.frmVerification_lng.Category_Page
        Toolbars.Tools("LastPage").SharedProps.Caption = My.Resources.frmVerification_lng.MenuLastPage
        Toolbars.Tools("LastPage").SharedProps.Category = My.Resources.frmVerification_lng.Category_Page
        Toolbars.Tools("PageProperties").SharedProps.Caption = My.Resources.frmVerification_lng.MenuPageProperties
        Toolbars.Tools("PageProperties").SharedProps.Category = My.Resources.frmVerification_lng.Category_Page
        ' In this field block each resource name is Menu plus the tool key, for example
        ' NextNotVerifiedField reads MenuNextNotVerifiedField. A new field tool can follow the
        ' same pattern, with a caption line and a Category_Field line.
        Toolbars.Tools("NextNotVerifiedField").SharedProps.Caption = My.Resources.frmVerification_lng.MenuNextNotVerifiedField
        Toolbars.Tools("NextNotVerifiedField").SharedProps.Category = My.Resources.frmVerification_lng.Category_Field
        Toolbars.Tools("SetFieldToNotVerified").SharedProps.Caption = My.Resources.frmVerification_lng.MenuSetFieldToNotVerified
        Toolbars.Tools("SetFieldToNotVerified").SharedProps.Category = My.Resources.frmVerification_lng.Category_Field
        Toolbars.Tools("NextField").SharedProps.Caption = My.Resources.frmVerification_lng.MenuNextField
        Toolbars.Tools("NextField").SharedProps.Category = My.Resources.frmVerification_lng.Category_Field
        Toolbars.Tools("PreviousField").SharedProps.Caption = My.Resources.frmVerification_lng.MenuPreviousField
        Toolbars.Tools("PreviousField").SharedProps.Category = My.Resources.frmVerification_lng.Category_Field
        ' From here through the annotation tools, every tool is placed in the View category,
        ' covering zoom, fit, colour image, viewer docking and page positioning.
        Toolbars.Tools("ZoomIn").SharedProps.Caption = My.Resources.frmVerification_lng.MenuZoomIn
        Toolbars.Tools("ZoomIn").SharedProps.Category = My.Resources.frmVerification_lng.Category_View
        Toolbars.Tools("ZoomOut").SharedProps.Caption = My.Resources.frmVerification_lng.MenuZoomOut
        Toolbars.Tools("ZoomOut").SharedProps.Category = My.Resources.frmVerification_lng.Category_View
        Toolbars.Tools("BestFit").SharedProps.Caption = My.Resources.frmVerification_lng.MenuBestFit
        Toolbars.Tools("BestFit").SharedProps.Category = My.Resources.frmVerification_lng.Category_View
        Toolbars.Tools("AutomaticZoom").SharedProps.Caption = My.Resources.frmVerification_lng.MenuAutomaticZoom
        Toolbars.Tools("AutomaticZoom").SharedProps.Category = My.Resources.frmVerification_lng.Category_View
        ' The key keeps its spaces while the resource property, being an identifier, cannot. The
        ' two names therefore differ in form even though they describe the same tool.
        Toolbars.Tools("Display Color Image").SharedProps.Caption = My.Resources.frmVerification_lng.MenuDisplayColorImage
        Toolbars.Tools("Display Color Image").SharedProps.Category = My.Resources.frmVerification_lng.Category_View
        Toolbars.Tools("BatchContent").SharedProps.Caption = My.Resources.frmVerification_lng.MenuBatchContent
        Toolbars.Tools("BatchContent").SharedProps.Category = My.Resources.frmVerification_lng.Category_View
        ' FloatViewer and DockViewer are separate tools, so each needs its own caption and
        ' category pair.
        Toolbars.Tools("FloatViewer").SharedProps.Caption = My.Resources.frmVerification_lng.MenuFloatViewer
        Toolbars.Tools("FloatViewer").SharedProps.Category = My.Resources.frmVerification_lng.Category_View
        Toolbars.Tools("DockViewer").SharedProps.Caption = My.Resources.frmVerification_lng.MenuDockViewer
        Toolbars.Tools("DockViewer").SharedProps.Category = My.Resources.frmVerification_lng.Category_View
        ' DockTypeViewer and its Left, Right, Top and Bottom variants are five distinct keys.
        ' Adding another side means adding a tool key, a matching resource string and both
        ' assignment lines.
        Toolbars.Tools("DockTypeViewer").SharedProps.Caption = My.Resources.frmVerification_lng.MenuDockTypeViewer
        Toolbars.Tools("DockTypeViewer").SharedProps.Category = My.Resources.frmVerification_lng.Category_View
        Toolbars.Tools("DockTypeViewerLeft").SharedProps.Caption = My.Resources.frmVerification_lng.MenuDockTypeViewerLeft
        Toolbars.Tools("DockTypeViewerLeft").SharedProps.Category = My.Resources.frmVerification_lng.Category_View
        Toolbars.Tools("DockTypeViewerRight").SharedProps.Caption = My.Resources.frmVerification_lng.MenuDockTypeViewerRight
        Toolbars.Tools("DockTypeViewerRight").SharedProps.Category = My.Resources.frmVerification_lng.Category_View
        Toolbars.Tools("DockTypeViewerTop").SharedProps.Caption = My.Resources.frmVerification_lng.MenuDockTypeViewerTop
        Toolbars.Tools("DockTypeViewerTop").SharedProps.Category = My.Resources.frmVerification_lng.Category_View
        Toolbars.Tools("DockTypeViewerBottom").SharedProps.Caption = My.Resources.frmVerification_lng.MenuDockTypeViewerBottom
        Toolbars.Tools("DockTypeViewerBottom").SharedProps.Category = My.Resources.frmVerification_lng.Category_View

        ' A second run of View tools begins here. The blank line above only separates the groups
        ' visually and has no effect on the assignments.
        Toolbars.Tools("Viewer").SharedProps.Caption = My.Resources.frmVerification_lng.MenuViewer
        Toolbars.Tools("Viewer").SharedProps.Category = My.Resources.frmVerification_lng.Category_View
        ' This pair breaks the Menu-plus-key naming: the Reset Floating Windows tool takes
        ' MenuResetWindowPos. Searching the resources by the tool's key will therefore not find
        ' its caption.
        Toolbars.Tools("Reset Floating Windows").SharedProps.Caption = My.Resources.frmVerification_lng.MenuResetWindowPos
        Toolbars.Tools("Reset Floating Windows").SharedProps.Category = My.Resources.frmVerification_lng.Category_View
        Toolbars.Tools("ZoomTo").SharedProps.Caption = My.Resources.frmVerification_lng.MenuZoomTo
        Toolbars.Tools("ZoomTo").SharedProps.Category = My.Resources.frmVerification_lng.Category_View
        ' Twelve position tools follow, formed by combining first, current and last page with the
        ' four corners. All twelve go into View, for example CurrentPageBottomRight takes
        ' MenuCurrentPageBottomRight.
        Toolbars.Tools("FirstPageTopLeft").SharedProps.Caption = My.Resources.frmVerification_lng.MenuFirstPageTopLeft
        Toolbars.Tools("FirstPageTopLeft").SharedProps.Category = My.Resources.frmVerification_lng.Category_View
        Toolbars.Tools("FirstPageTopRight").SharedProps.Caption = My.Resources.frmVerification_lng.MenuFirstPageTopRight
        Toolbars.Tools("FirstPageTopRight").SharedProps.Category = My.Resources.frmVerification_lng.Category_View
        Toolbars.Tools("FirstPageBottomLeft").SharedProps.Caption = My.Resources.frmVerification_lng.MenuFirstPageBottomLeft
        Toolbars.Tools("FirstPageBottomLeft").SharedProps.Category = My.Resources.frmVerification_lng.Category_View
        Toolbars.Tools("FirstPageBottomRight").SharedProps.Caption = My.Resources.frmVerification_lng.MenuFirstPageBottomRight
        Toolbars.Tools("FirstPageBottomRight").SharedProps.Category = My.Resources.frmVerification_lng.Category_View
        Toolbars.Tools("CurrentPageTopLeft").SharedProps.Caption = My.Resources.frmVerification_lng.MenuCurrentPageTopLeft
        Toolbars.Tools("CurrentPageTopLeft").SharedProps.Category = My.Resources.frmVerification_lng.Category_View
        Toolbars.Tools("CurrentPageTopRight").SharedProps.Caption = My.Resources.frmVerification_lng.MenuCurrentPageTopRight
        Toolbars.Tools("CurrentPageTopRight").SharedProps.Category = My.Resources.frmVerification_lng.Category_View
        Toolbars.Tools("CurrentPageBottomLeft").SharedProps.Caption = My.Resources.frmVerification_lng.MenuCurrentPageBottomLeft
        Toolbars.Tools("CurrentPageBottomLeft").SharedProps.Category = My.Resources.frmVerification_lng.Category_View
        Toolbars.Tools("CurrentPageBottomRight").SharedProps.Caption = My.Resources.frmVerification_lng.MenuCurrentPageBottomRight
        Toolbars.Tools("CurrentPageBottomRight").SharedProps.Category = My.Resources.frmVerification_lng.Category_View
        Toolbars.Tools("LastPageTopLeft").SharedProps.Caption = My.Resources.frmVerification_lng.MenuLastPageTopLeft
        Toolbars.Tools("LastPageTopLeft").SharedProps.Category = My.Resources.frmVerification_lng.Category_View
        Toolbars.Tools("LastPageTopRight").SharedProps.Caption = My.Resources.frmVerification_lng.MenuLastPageTopRight
        Toolbars.Tools("LastPageTopRight").SharedProps.Category = My.Resources.frmVerification_lng.Category_View
        Toolbars.Tools("LastPageBottomLeft").SharedProps.Caption = My.Resources.frmVerification_lng.MenuLastPageBottomLeft
        Toolbars.Tools("LastPageBottomLeft").SharedProps.Category = My.Resources.frmVerification_lng.Category_View
        Toolbars.Tools("LastPageBottomRight").SharedProps.Caption = My.Resources.frmVerification_lng.MenuLastPageBottomRight
        Toolbars.Tools("LastPageBottomRight").SharedProps.Category = My.Resources.frmVerification_lng.Category_View
        ' Both annotation tools, including InsertAnnotation, are categorized under View rather
        ' than Edit.
        Toolbars.Tools("ShowAnnotations").SharedProps.Caption = My.Resources.frmVerification_lng.MenuShowAnnotations
        Toolbars.Tools("ShowAnnotations").SharedProps.Category = My.Resources.frmVerification_lng.Category_View
        Toolbars.Tools("InsertAnnotation").SharedProps.Caption = My.Resources.frmVerification_lng.MenuInsertAnnotation
        Toolbars.Tools("InsertAnnotation").SharedProps.Category = My.Resources.frmVerification_lng.Category_View

        ' Folder navigation mirrors the page block with first, previous, next and last, all four
        ' in the Folder category.
        Toolbars.Tools("FirstFolder").SharedProps.Caption = My.Resources.frmVerification_lng.MenuFirstFolder
        Toolbars.Tools("FirstFolder").SharedProps.Category = My.Resources.frmVerification_lng.Category_Folder
        Toolbars.Tools("PreviousFolder").SharedProps.Caption = My.Resources.frmVerification_lng.MenuPreviousFolder
        Toolbars.Tools("PreviousFolder").SharedProps.Category = My.Resources.frmVerification_lng.Category_Folder
        Toolbars.Tools("NextFolder").SharedProps.Caption = My.Resources.frmVerification_lng.MenuNextFolder
        Toolbars.Tools("NextFolder").SharedProps.Category = My.Resources.frmVerification_lng.Category_Folder
        Toolbars.Tools("LastFolder").SharedProps.Caption = My.Resources.frmVerification_lng.MenuLastFolder
        Toolbars.Tools("LastFolder").SharedProps.Category = My.Resources.frmVerification_lng.Category_Folder

        ' Document navigation has the same four moves plus GoToDocument, giving five tools in the
        ' Document category.
        Toolbars.Tools("FirstDocument").SharedProps.Caption = My.Resources.frmVerification_lng.MenuFirstDocument
        Toolbars.Tools("FirstDocument").SharedProps.Category = My.Resources.frmVerification_lng.Category_Document
        Toolbars.Tools("PreviousDocument").SharedProps.Caption = My.Resources.frmVerification_lng.MenuPreviousDocument
        Toolbars.Tools("PreviousDocument").SharedProps.Category = My.Resources.frmVerification_lng.Category_Document
        Toolbars.Tools("NextDocument").SharedProps.Caption = My.Resources.frmVerification_lng.MenuNextDocument
        Toolbars.Tools("NextDocument").SharedProps.Category = My.Resources.frmVerification_lng.Category_Document
        Toolbars.Tools("LastDocument").SharedProps.Caption = My.Resources.frmVerification_lng.MenuLastDocument
        Toolbars.Tools("LastDocument").SharedProps.Category = My.Resources.frmVerification_lng.Category_Document
        Toolbars.Tools("GoToDocument").SharedProps.Caption = My.Resources.frmVerification_lng.MenuGoToDocument
        Toolbars.Tools("GoToDocument").SharedProps.Category = My.Resources.frmVerification_lng.Category_Document


        ' Toolbars(...) addresses toolbar objects, a collection separate from Tools. The Batch
        ' toolbar title and the Batch menu tool caption are therefore set independently even
        ' though both use the key Batch. Only six toolbars are titled here: Document, View, Batch,
        ' Page, Field and Folder.
        Toolbars.Toolbars("Document").Text = My.Resources.frmVerification_lng.Toolbar_Document
        Toolbars.Toolbars("View").Text = My.Resources.frmVerification_lng.Toolbar_View
        Toolbars.Toolbars("Batch").Text = My.Resources.frmVerification_lng.Toolbar_Batch
        Toolbars.Toolbars("Page").Text = My.Resources.frmVerification_lng.Toolbar_Page
        Toolbars.Toolbars("Field").Text = My.Resources.frmVerification_lng.Toolbar_Field
        Toolbars.Toolbars("Folder").Text = My.Resources.frmVerification_lng.Toolbar_Folder

        ' OnText and OffText receive the same string, so each key-state panel shows one fixed
        ' label whether its key is on or off. For example, the KeyboardCaps panel reads the
        ' Keyboard_CapsLock text in both states.
        stbValidation.Panels("Keyboard").KeyStateInfo.OffText = My.Resources.frmVerification_lng.Keyboard_Insert
        ' The panel keyed Keyboard, unlike the NumLock and Caps panels, is labelled with the
        ' Insert string for both of its states.
        stbValidation.Panels("Keyboard").KeyStateInfo.OnText = My.Resources.frmVerification_lng.Keyboard_Insert
        stbValidation.Panels("KeyboardNumLock").KeyStateInfo.OffText = My.Resources.frmVerification_lng.Keyboard_NumLock
        stbValidation.Panels("KeyboardNumLock").KeyStateInfo.OnText = My.Resources.frmVerification_lng.Keyboard_NumLock
        stbValidation.Panels("KeyboardCaps").KeyStateInfo.OffText = My.Resources.frmVerification_lng.Keyboard_CapsLock
        stbValidation.Panels("KeyboardCaps").KeyStateInfo.OnText = My.Resources.frmVerification_lng.Keyboard_CapsLock

        ' Accelerator keys are defined last, after every caption and toolbar title above has been
        ' assigned. The whole toolbar manager and a fixed key path string are passed to a shared
        ' routine, and the string is used exactly as written here.
        Galtarix.Shared.modToolbar.DefineAcceleratorKeys(Toolbars, "SOFTWARE\Galtarix\Transformation\4.0\Languages")
    End Sub
End Class
