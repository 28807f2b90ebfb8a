' Part of the document review form: it turns the toolbar manager's menus, tools and toolbars and
' the status bar panels into the language of the loaded resource manager. Localize reads each
' display string from m_oResMgr by resource name and writes it onto a tool or toolbar fetched by
' its string key from utmVal. It then puts every toolbar back in a fixed docked layout, labels the
' clipboard and keyboard panels, and finally hands the toolbar manager to DefineAcceleratorKeys.
' Because positions are reset on every call, any toolbar layout the user dragged into place is
' replaced by the fixed order whenever Localize runs.
#Region "Imports"

Imports System
Imports System.Security.Principal
Imports System.Resources

Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinStatusBar
Imports Infragistics.Win

Imports Galtarix.AC7.BatchDef
Imports Galtarix.DocumentReview
Imports Galtarix.Cascade.Image2
Imports Galtarix.AC7.BatchData
Imports Galtarix.AC7.Mailroom.BatchData
Imports Galtarix.AC7.Mailroom.Common
Imports Galtarix.KC8.DBLite
Imports Galtarix.Shared
Imports Galtarix.ProjectExtension

#End Region

Partial Public Class frmDocReview
    Inherits System.Windows.Forms.Form

    Implements IApplication

#Region "Private constructors and methods"


#Region "localization"
    ''' <summary>
    ''' Sets the display strings and the fixed toolbar layout for the form. It starts with
    ''' LocalizeToolbarCustomize and ends with DefineAcceleratorKeys, so both run around the caption
    ''' assignments. ResourceManager.GetString returns Nothing when a name is found neither in the
    ''' current UI culture's resources nor in its fallbacks, so a misspelled resource name gives a
    ''' tool a Nothing caption or category rather than raising an error here.
    ''' </summary>
    Private Sub Localize()

        ' now that we are here, localize the menus

        LocalizeToolbarCustomize()


        ' Top-level menus first: each gets a Caption and a Category, and the category is the group
        ' the tool is filed under in the toolbar manager's customize list.
        utmVal.Tools("Batch").SharedProps.Caption = m_oResMgr.GetString("MenuBatch")
        utmVal.Tools("Batch").SharedProps.Category = m_oResMgr.GetString("Category_Batch")
        utmVal.Tools("Document").SharedProps.Caption = m_oResMgr.GetString("MenuDocument")
        utmVal.Tools("Document").SharedProps.Category = m_oResMgr.GetString("Category_Document")
        utmVal.Tools("View").SharedProps.Caption = m_oResMgr.GetString("MenuView")
        utmVal.Tools("View").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmVal.Tools("Help").SharedProps.Caption = m_oResMgr.GetString("MenuHelp")
        utmVal.Tools("Help").SharedProps.Category = m_oResMgr.GetString("Category_Help")
        utmVal.Tools("MenuPage").SharedProps.Caption = m_oResMgr.GetString("MenuPage")
        utmVal.Tools("MenuPage").SharedProps.Category = m_oResMgr.GetString("Category_Page")
        utmVal.Tools("Problem").SharedProps.Caption = m_oResMgr.GetString("MenuProblem")
        utmVal.Tools("Problem").SharedProps.Category = m_oResMgr.GetString("Category_Problem")
        utmVal.Tools("Options").SharedProps.Caption = m_oResMgr.GetString("MenuOptions")
        utmVal.Tools("Options").SharedProps.Category = m_oResMgr.GetString("Category_Options")

        ' Batch menu entries all share the Category_Batch group, Exit included.
        utmVal.Tools("OpenBatch").SharedProps.Caption = m_oResMgr.GetString("MenuOpenBatch")
        utmVal.Tools("OpenBatch").SharedProps.Category = m_oResMgr.GetString("Category_Batch")
        utmVal.Tools("CloseBatch").SharedProps.Caption = m_oResMgr.GetString("MenuCloseBatch")
        utmVal.Tools("CloseBatch").SharedProps.Category = m_oResMgr.GetString("Category_Batch")
        utmVal.Tools("SuspendBatch").SharedProps.Caption = m_oResMgr.GetString("MenuSuspendBatch")
        utmVal.Tools("SuspendBatch").SharedProps.Category = m_oResMgr.GetString("Category_Batch")
        utmVal.Tools("Exit").SharedProps.Caption = m_oResMgr.GetString("MenuExit")
        utmVal.Tools("Exit").SharedProps.Category = m_oResMgr.GetString("Category_Batch")

        ' Help entries are filed under Category_Help, the same group as the Help menu itself.
        utmVal.Tools("About").SharedProps.Caption = m_oResMgr.GetString("MenuAbout")
        utmVal.Tools("About").SharedProps.Category = m_oResMgr.GetString("Category_Help")
        utmVal.Tools("Contents").SharedProps.Caption = m_oResMgr.GetString("MenuContents")
        utmVal.Tools("Contents").SharedProps.Category = m_oResMgr.GetString("Category_Help")

        ' The tool key "Show Script" contains a space and must match the key defined on the
        ' toolbar manager exactly, while its resource name, MenuShowScript, has none.
        utmVal.Tools("Show Script").SharedProps.Caption = m_oResMgr.GetString("MenuShowScript")
        utmVal.Tools("Show Script").SharedProps.Category = m_oResMgr.GetString("Category_Options")
        utmVal.Tools("Settings").SharedProps.Caption = m_oResMgr.GetString("MenuSettings")
        utmVal.Tools("Settings").SharedProps.Category = m_oResMgr.GetString("Category_Options")
        utmVal.Tools("SelectLanguage").SharedProps.Caption = m_oResMgr.GetString("MenuSelectLanguage")
        utmVal.Tools("SelectLanguage").SharedProps.Category = m_oResMgr.GetString("Category_Options")

        ' The rotate tools get Category_Page here even though they sit between other tool groups
        ' in this list; their captions are assigned again further down.
        utmVal.Tools("RotateLeft").SharedProps.Caption = m_oResMgr.GetString("MenuRotateLeft")
        utmVal.Tools("RotateLeft").SharedProps.Category = m_oResMgr.GetString("Category_Page")
        utmVal.Tools("RotateRight").SharedProps.Caption = m_oResMgr.GetString("MenuRotateRight")
        utmVal.Tools("RotateRight").SharedProps.Category = m_oResMgr.GetString("Category_Page")

        ' Zoom, fit, expand/collapse, colour image and annotation tools are all grouped under
        ' Category_View.
        utmVal.Tools("ZoomIn").SharedProps.Caption = m_oResMgr.GetString("MenuZoomIn")
        utmVal.Tools("ZoomIn").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmVal.Tools("ZoomOut").SharedProps.Caption = m_oResMgr.GetString("MenuZoomOut")
        utmVal.Tools("ZoomOut").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmVal.Tools("BestFit").SharedProps.Caption = m_oResMgr.GetString("MenuBestFit")
        utmVal.Tools("BestFit").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmVal.Tools("ExpandAll").SharedProps.Caption = m_oResMgr.GetString("MenuExpandAll")
        utmVal.Tools("ExpandAll").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmVal.Tools("CollapseAll").SharedProps.Caption = m_oResMgr.GetString("MenuCollapseAll")
        utmVal.Tools("CollapseAll").SharedProps.Category = m_oResMgr.GetString("Category_View")
        ' The key "Display Color Image..." keeps its trailing dots, so the lookup works only if
        ' the designer-defined key ends the same way.
        utmVal.Tools("Display Color Image...").SharedProps.Caption = m_oResMgr.GetString("MenuDisplayColorImage")
        utmVal.Tools("Display Color Image...").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmVal.Tools("ShowAnnotations").SharedProps.Caption = m_oResMgr.GetString("MenuShowAnnotations")
        utmVal.Tools("ShowAnnotations").SharedProps.Category = m_oResMgr.GetString("Category_View")
        utmVal.Tools("InsertAnnotation").SharedProps.Caption = m_oResMgr.GetString("MenuInsertAnnotation")
        utmVal.Tools("InsertAnnotation").SharedProps.Category = m_oResMgr.GetString("Category_View")

        ' Document navigation tools; the four resource names follow the Menu plus tool key
        ' pattern.
        utmVal.Tools("FirstDocument").SharedProps.Caption = m_oResMgr.GetString("MenuFirstDocument")
        utmVal.Tools("FirstDocument").SharedProps.Category = m_oResMgr.GetString("Category_Document")
        utmVal.Tools("PreviousDocument").SharedProps.Caption = m_oResMgr.GetString("MenuPreviousDocument")
        utmVal.Tools("PreviousDocument").SharedProps.Category = m_oResMgr.GetString("Category_Document")
        utmVal.Tools("NextDocument").SharedProps.Caption = m_oResMgr.GetString("MenuNextDocument")
        utmVal.Tools("NextDocument").SharedProps.Category = m_oResMgr.GetString("Category_Document")
        utmVal.Tools("LastDocument").SharedProps.Caption = m_oResMgr.GetString("MenuLastDocument")
        utmVal.Tools("LastDocument").SharedProps.Category = m_oResMgr.GetString("Category_Document")

        ' Only captions are set for the problem navigation tools, so they keep whatever category
        ' they were given when the toolbar manager was built.
        utmVal.Tools("PreviousProblem").SharedProps.Caption = m_oResMgr.GetString("MenuPreviousProblem")
        utmVal.Tools("NextProblem").SharedProps.Caption = m_oResMgr.GetString("MenuNextProblem")

        ' Several resource names here do not follow the tool key: Split reads
        ' MenuSplitFromCurrent, MergeDocument reads MenuMergeToPrevious and MergeSelectedDocuments
        ' reads MenuMerge. A renamed tool or resource therefore has to be matched by hand.
        ' Confirm, Reject and Unreject get captions only.
        utmVal.Tools("Reclassify").SharedProps.Caption = m_oResMgr.GetString("MenuReclassify")
        utmVal.Tools("Reclassify").SharedProps.Category = m_oResMgr.GetString("Category_Document")
        utmVal.Tools("Confirm").SharedProps.Caption = m_oResMgr.GetString("MenuConfirm")
        utmVal.Tools("Reject").SharedProps.Caption = m_oResMgr.GetString("MenuReject")
        utmVal.Tools("Unreject").SharedProps.Caption = m_oResMgr.GetString("MenuUnreject")
        utmVal.Tools("DeleteDocument").SharedProps.Caption = m_oResMgr.GetString("MenuDeleteDocument")
        utmVal.Tools("DeleteDocument").SharedProps.Category = m_oResMgr.GetString("Category_Document")
        ' Only captions are set in this pass, so the Category_Page value assigned to these two
        ' tools earlier remains in effect.
        utmVal.Tools("RotateLeft").SharedProps.Caption = m_oResMgr.GetString("MenuRotateLeft")
        utmVal.Tools("RotateRight").SharedProps.Caption = m_oResMgr.GetString("MenuRotateRight")
        utmVal.Tools("Split").SharedProps.Caption = m_oResMgr.GetString("MenuSplitFromCurrent")
        utmVal.Tools("Split").SharedProps.Category = m_oResMgr.GetString("Category_Document")
        utmVal.Tools("MergeDocument").SharedProps.Caption = m_oResMgr.GetString("MenuMergeToPrevious")
        utmVal.Tools("MergeDocument").SharedProps.Category = m_oResMgr.GetString("Category_Document")
        utmVal.Tools("MergeSelectedDocuments").SharedProps.Caption = m_oResMgr.GetString("MenuMerge")
        utmVal.Tools("MergeSelectedDocuments").SharedProps.Category = m_oResMgr.GetString("Category_Document")
        ' Force valid and Clear force valid get captions only; their keys contain spaces and
        ' lower-case words, unlike most tool keys here.
        utmVal.Tools("Force valid").SharedProps.Caption = m_oResMgr.GetString("MenuForceValid")
        utmVal.Tools("Clear force valid").SharedProps.Caption = m_oResMgr.GetString("MenuClearForceValid")
        utmVal.Tools("MoveToBeginDocument").SharedProps.Caption = m_oResMgr.GetString("MenuMoveToBeginDocument")
        utmVal.Tools("MoveToBeginDocument").SharedProps.Category = m_oResMgr.GetString("Category_Document")
        utmVal.Tools("MoveUpDocument").SharedProps.Caption = m_oResMgr.GetString("MenuMoveUpDocument")
        utmVal.Tools("MoveUpDocument").SharedProps.Category = m_oResMgr.GetString("Category_Document")
        utmVal.Tools("MoveDownDocument").SharedProps.Caption = m_oResMgr.GetString("MenuMoveDownDocument")
        utmVal.Tools("MoveDownDocument").SharedProps.Category = m_oResMgr.GetString("Category_Document")
        utmVal.Tools("MoveToEndDocument").SharedProps.Caption = m_oResMgr.GetString("MenuMoveToEndDocument")
        utmVal.Tools("MoveToEndDocument").SharedProps.Category = m_oResMgr.GetString("Category_Document")
        utmVal.Tools("CopyDocument").SharedProps.Caption = m_oResMgr.GetString("MenuCopyDocument")
        utmVal.Tools("CopyDocument").SharedProps.Category = m_oResMgr.GetString("Category_Document")
        utmVal.Tools("PasteDocument").SharedProps.Caption = m_oResMgr.GetString("MenuPasteDocument")
        utmVal.Tools("PasteDocument").SharedProps.Category = m_oResMgr.GetString("Category_Document")

        ' These three tools read resource names without the Menu prefix, and none of them gets a
        ' category.
        utmVal.Tools("Expand/Collapse").SharedProps.Caption = m_oResMgr.GetString("ExpandCollapse")
        utmVal.Tools("ScrollToFirstDocument").SharedProps.Caption = m_oResMgr.GetString("ScrollToFirst")
        utmVal.Tools("ScrollToLastDocument").SharedProps.Caption = m_oResMgr.GetString("ScrollToLast")

        ' Page-level tools, all in Category_Page. For example, DeletePage reads MenuDeletePage for
        ' its caption and Category_Page for its group.
        utmVal.Tools("DeletePage").SharedProps.Caption = m_oResMgr.GetString("MenuDeletePage")
        utmVal.Tools("DeletePage").SharedProps.Category = m_oResMgr.GetString("Category_Page")
        utmVal.Tools("CopyPage").SharedProps.Caption = m_oResMgr.GetString("MenuCopyPage")
        utmVal.Tools("CopyPage").SharedProps.Category = m_oResMgr.GetString("Category_Page")
        utmVal.Tools("PastePage").SharedProps.Caption = m_oResMgr.GetString("MenuPastePage")
        utmVal.Tools("PastePage").SharedProps.Category = m_oResMgr.GetString("Category_Page")
        utmVal.Tools("Page Move to end").SharedProps.Caption = m_oResMgr.GetString("MenuMovePageToEnd")
        utmVal.Tools("Page Move to end").SharedProps.Category = m_oResMgr.GetString("Category_Page")
        utmVal.Tools("Page Move to beginning").SharedProps.Caption = m_oResMgr.GetString("MenuMovePageToBegin")
        utmVal.Tools("Page Move to beginning").SharedProps.Category = m_oResMgr.GetString("Category_Page")
        ' Up and Down in the tool keys map to Left and Right in the resource names: "Page Move Up"
        ' reads MenuMovePageLeft and "Page Move Down" reads MenuMovePageRight.
        utmVal.Tools("Page Move Up").SharedProps.Caption = m_oResMgr.GetString("MenuMovePageLeft")
        utmVal.Tools("Page Move Up").SharedProps.Category = m_oResMgr.GetString("Category_Page")
        utmVal.Tools("Page Move Down").SharedProps.Caption = m_oResMgr.GetString("MenuMovePageRight")
        utmVal.Tools("Page Move Down").SharedProps.Category = m_oResMgr.GetString("Category_Page")


        ' for every toolbar do
        ' 1. set the Text property
        ' 2. reset DockedRow
        ' 3. reset DockedColumn

        utmVal.Toolbars("Document").Text = m_oResMgr.GetString("Toolbar_Document")
        ' Each toolbar's title comes from a Toolbar_ resource name. These are separate from the
        ' Menu_ captions above, so a toolbar and the menu of the same name can show different
        ' text.
        utmVal.Toolbars("View").Text = m_oResMgr.GetString("Toolbar_View")
        utmVal.Toolbars("Batch").Text = m_oResMgr.GetString("Toolbar_Batch")
        utmVal.Toolbars("Page").Text = m_oResMgr.GetString("Toolbar_Page")
        utmVal.Toolbars("Problem").Text = m_oResMgr.GetString("Toolbar_Problem")


        ' All five toolbars are placed on the same docked row. Together with the columns below,
        ' this rebuilds one fixed strip no matter where the toolbars were before.
        utmVal.Toolbars("Document").DockedRow = 1
        utmVal.Toolbars("View").DockedRow = 1
        utmVal.Toolbars("Batch").DockedRow = 1
        utmVal.Toolbars("Page").DockedRow = 1
        utmVal.Toolbars("Problem").DockedRow = 1


        ' Columns 0 to 4 fix the left-to-right order as Batch, View, Document, Page, Problem. A
        ' new toolbar would need its own row and column here, or it keeps its previous position.
        utmVal.Toolbars("Batch").DockedColumn = 0
        utmVal.Toolbars("View").DockedColumn = 1
        utmVal.Toolbars("Document").DockedColumn = 2
        utmVal.Toolbars("Page").DockedColumn = 3
        utmVal.Toolbars("Problem").DockedColumn = 4

        ' no more localizations needed for toolbars

        stbDocReview.Panels("Clipboard").Text = String.Format(m_oResMgr.GetString("STB_Clipboard"), "-")

        ' definition of key state info's

        stbDocReview.Panels("Keyboard").KeyStateInfo.OffText = m_oResMgr.GetString("Keyboard_Insert")
        ' OnText and OffText read the same resource, so the panel's wording does not change when
        ' the key is toggled.
        stbDocReview.Panels("Keyboard").KeyStateInfo.OnText = m_oResMgr.GetString("Keyboard_Insert")

        ' Num Lock and Caps Lock panels follow the same pattern: a single label is used for both
        ' the on and off states.
        stbDocReview.Panels("KeyboardNumLock").KeyStateInfo.OffText = m_oResMgr.GetString("Keyboard_NumLock")
        stbDocReview.Panels("KeyboardNumLock").KeyStateInfo.OnText = m_oResMgr.GetString("Keyboard_NumLock")

        stbDocReview.Panels("KeyboardCaps").KeyStateInfo.OffText = m_oResMgr.GetString("Keyboard_CapsLock")
        stbDocReview.Panels("KeyboardCaps").KeyStateInfo.OnText = m_oResMgr.GetString("Keyboard_CapsLock")

        ' Runs last, after every caption and category has been assigned, so nothing it sets on
        ' utmVal is overwritten by the assignments above. It receives the toolbar manager together
        ' with a registry key path.
        DefineAcceleratorKeys(utmVal, "SOFTWARE\Galtarix\Transformation\4.0\Languages")

    End Sub

#End Region

#End Region

End Class
