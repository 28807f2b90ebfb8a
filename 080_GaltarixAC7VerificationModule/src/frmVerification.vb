' Applies the current UI language to the verification form's menus, toolbars, dock pane and status
' bar. Two shared helpers first localize the toolbar customize dialog and the docking manager. The
' form then looks up its own tools, toolbars, pane and panels by string key and assigns texts from
' the frmVerification_lng resource class. Last, a shared helper defines accelerator keys on the
' same toolbars manager, given a registry-style path under SOFTWARE. Every lookup is by exact key,
' so a designer key that changes, including its spaces, must change here too. Resource properties
' are read at call time, so the labels follow whatever UI culture is current when Localize runs.
Option Strict On
Option Explicit On 
Imports System.Reflection
Imports System.Resources
Imports System.Windows.Forms
Imports System.IO

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinDock

Imports Galtarix.ProjectExtension
Imports Galtarix.Validation
Imports Galtarix.Verification
Imports Galtarix.Shared

Imports Galtarix.Cascade.XDoc2
Imports Galtarix.Cascade.Project2

Imports Galtarix.AC7.BatchData
Imports Galtarix.AC7.Mailroom.BatchData
Imports Galtarix.Mailroom.Common
Imports Galtarix.AC7.Mailroom.Common
Imports Galtarix.OEM

Partial Public Class frmVerification
    Inherits System.Windows.Forms.Form
    Implements Galtarix.ProjectExtension.IApplication

#Region "locating"
    ''' <summary>
    ''' Localize takes no input and returns nothing; its only effect is to set properties on
    ''' controls the designer has already created, so it must run after utmVer, dockVal and
    ''' stbValidation exist with their keys. Each value is read from
    ''' My.Resources.frmVerification_lng, whose generated accessors resolve against the current UI
    ''' culture unless that class's Culture property has been set.
    ''' </summary>
    Private Sub Localize()
        'localize separatly to have only one resource file for different executables
        Galtarix.Shared.Culture.LocalizeToolbarCustomize()
        ' Both calls go through Galtarix.Shared.Culture and take nothing from this form. They
        ' localize the toolbar customize dialog and the docking manager apart from
        ' frmVerification_lng.
        Galtarix.Shared.Culture.LocalizeDockingManager()

        ' The dock manager keeps its own key space, so the pane keyed "Batch" in dockVal is a
        ' different object from the "Batch" menu tool in utmVer. Its title comes from
        ' DockPanelBatchContent, while the View-menu tool keyed "BatchContent" gets its caption
        ' from MenuBatchContent further down.
        Me.dockVal.PaneFromKey("Batch").Text = My.Resources.frmVerification_lng.DockPanelBatchContent

        '---------------------------------------------------------------------------------------------------------------------------------
        'MenuBar: Top-level menues
        'Batch
        CType(Me.utmVer.Tools("Batch").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuBatch
        ' Category is set on the same SharedProps object, without the cast used for Caption.
        ' Categories group tools in the customize dialog, so here the Batch menu and its commands
        ' OpenBatch, CloseBatch, SuspendBatch and Exit all share Category_Batch.
        Me.utmVer.Tools("Batch").SharedProps.Category = My.Resources.frmVerification_lng.Category_Batch

        'Document
        CType(Me.utmVer.Tools("Document").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuDocument
        ' Changes made through SharedProps apply to every instance of a tool, so one assignment
        ' relabels it wherever it is placed, whether in the main menu bar or on a toolbar.
        Me.utmVer.Tools("Document").SharedProps.Category = My.Resources.frmVerification_lng.Category_Document

        'Page
        CType(Me.utmVer.Tools("Page").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuPage
        Me.utmVer.Tools("Page").SharedProps.Category = My.Resources.frmVerification_lng.Category_Page

        'Field
        CType(Me.utmVer.Tools("Field").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuField
        Me.utmVer.Tools("Field").SharedProps.Category = My.Resources.frmVerification_lng.Category_Field

        'View
        CType(Me.utmVer.Tools("View").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuView
        Me.utmVer.Tools("View").SharedProps.Category = My.Resources.frmVerification_lng.Category_View

        'Help
        CType(Me.utmVer.Tools("Help").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuHelp
        Me.utmVer.Tools("Help").SharedProps.Category = My.Resources.frmVerification_lng.Category_Help

        '--------------------------------------------------------------------
        'Top-level: Popupmenue and corresponding toolbar
        'Options
        CType(Me.utmVer.Tools("Options").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuOptions
        ' Options, Folder and Edit are popup menus rather than plain commands. Folder's matching
        ' toolbar title is set with the other toolbar titles further down.
        Me.utmVer.Tools("Options").SharedProps.Category = My.Resources.frmVerification_lng.Category_Options

        'Folder
        CType(Me.utmVer.Tools("Folder").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuFolder
        Me.utmVer.Tools("Folder").SharedProps.Category = My.Resources.frmVerification_lng.Category_Folder

        'Edit
        CType(Me.utmVer.Tools("Edit").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuEdit
        Me.utmVer.Tools("Edit").SharedProps.Category = My.Resources.frmVerification_lng.Category_Edit


        '--------------------------------------------------------------------------------------------------------------------------------------
        'Commands

        'Batch
        CType(Me.utmVer.Tools("OpenBatch").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuOpenBatch
        ' From here on the keys name individual commands rather than menus. A command's Category
        ' is assigned on its own and doesn't follow the menu it sits under, so the section
        ' headings in these comments and the categories don't always agree.
        Me.utmVer.Tools("OpenBatch").SharedProps.Category = My.Resources.frmVerification_lng.Category_Batch

        CType(Me.utmVer.Tools("CloseBatch").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuCloseBatch
        Me.utmVer.Tools("CloseBatch").SharedProps.Category = My.Resources.frmVerification_lng.Category_Batch

        CType(Me.utmVer.Tools("SuspendBatch").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuSuspendBatch
        Me.utmVer.Tools("SuspendBatch").SharedProps.Category = My.Resources.frmVerification_lng.Category_Batch

        CType(Me.utmVer.Tools("Exit").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuExit
        ' Exit gets Category_Batch, so the customize dialog lists it together with the batch
        ' commands.
        Me.utmVer.Tools("Exit").SharedProps.Category = My.Resources.frmVerification_lng.Category_Batch

        'Edit
        CType(Me.utmVer.Tools("Reject").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuReject
        ' Reject and Unreject share Category_Edit, the same category given to the Edit popup menu
        ' above.
        Me.utmVer.Tools("Reject").SharedProps.Category = My.Resources.frmVerification_lng.Category_Edit

        CType(Me.utmVer.Tools("Unreject").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuUnreject
        Me.utmVer.Tools("Unreject").SharedProps.Category = My.Resources.frmVerification_lng.Category_Edit

        'Help
        CType(Me.utmVer.Tools("About").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuAbout
        ' About and Contents use Category_Help, matching the Help top-level menu.
        Me.utmVer.Tools("About").SharedProps.Category = My.Resources.frmVerification_lng.Category_Help

        CType(Me.utmVer.Tools("Contents").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuContents
        Me.utmVer.Tools("Contents").SharedProps.Category = My.Resources.frmVerification_lng.Category_Help

        'Options
        CType(Me.utmVer.Tools("Show Script").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuShowScript
        ' The key "Show Script" contains a space, as do "Display Color Image" and "Reset Floating
        ' Windows". Keys are matched as exact strings, so they must stay spelled exactly as they
        ' are in the designer.
        Me.utmVer.Tools("Show Script").SharedProps.Category = My.Resources.frmVerification_lng.Category_Options

        CType(Me.utmVer.Tools("Settings").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuSettings
        Me.utmVer.Tools("Settings").SharedProps.Category = My.Resources.frmVerification_lng.Category_Options

        CType(Me.utmVer.Tools("SelectLanguage").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuSelectLanguage
        ' SelectLanguage is filed under Category_Options together with Show Script and Settings.
        Me.utmVer.Tools("SelectLanguage").SharedProps.Category = My.Resources.frmVerification_lng.Category_Options

        'Page
        CType(Me.utmVer.Tools("FirstPage").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuFirstPage
        ' FirstPage, PreviousPage, NextPage, LastPage and PageProperties form the Category_Page
        ' group.
        Me.utmVer.Tools("FirstPage").SharedProps.Category = My.Resources.frmVerification_lng.Category_Page

        CType(Me.utmVer.Tools("PreviousPage").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuPreviousPage
        Me.utmVer.Tools("PreviousPage").SharedProps.Category = My.Resources.frmVerification_lng.Category_Page

        CType(Me.utmVer.Tools("NextPage").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuNextPage
        Me.utmVer.Tools("NextPage").SharedProps.Category = My.Resources.frmVerification_lng.Category_Page

        CType(Me.utmVer.Tools("LastPage").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuLastPage
        Me.utmVer.Tools("LastPage").SharedProps.Category = My.Resources.frmVerification_lng.Category_Page

        CType(Me.utmVer.Tools("PageProperties").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuPageProperties
        Me.utmVer.Tools("PageProperties").SharedProps.Category = My.Resources.frmVerification_lng.Category_Page

        ' Although these two tools sit under the Page heading, NextNotVerifiedField and
        ' SetFieldToNotVerified get Category_Field. The customize dialog therefore shows them with
        ' NextField and PreviousField rather than with the page commands.
        CType(Me.utmVer.Tools("NextNotVerifiedField").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuNextNotVerifiedField
        Me.utmVer.Tools("NextNotVerifiedField").SharedProps.Category = My.Resources.frmVerification_lng.Category_Field

        CType(Me.utmVer.Tools("SetFieldToNotVerified").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuSetFieldToNotVerified
        Me.utmVer.Tools("SetFieldToNotVerified").SharedProps.Category = My.Resources.frmVerification_lng.Category_Field

        'Field
        CType(Me.utmVer.Tools("NextField").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuNextField
        ' NextField and PreviousField complete the Category_Field group, which holds four commands
        ' in all.
        Me.utmVer.Tools("NextField").SharedProps.Category = My.Resources.frmVerification_lng.Category_Field

        CType(Me.utmVer.Tools("PreviousField").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuPreviousField
        Me.utmVer.Tools("PreviousField").SharedProps.Category = My.Resources.frmVerification_lng.Category_Field

        'View
        CType(Me.utmVer.Tools("ZoomIn").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuZoomIn
        ' Category_View collects the zoom, viewer-docking, page-corner and annotation commands,
        ' the largest group in this method.
        Me.utmVer.Tools("ZoomIn").SharedProps.Category = My.Resources.frmVerification_lng.Category_View

        CType(Me.utmVer.Tools("ZoomOut").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuZoomOut
        Me.utmVer.Tools("ZoomOut").SharedProps.Category = My.Resources.frmVerification_lng.Category_View

        CType(Me.utmVer.Tools("BestFit").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuBestFit
        Me.utmVer.Tools("BestFit").SharedProps.Category = My.Resources.frmVerification_lng.Category_View

        ' AutomaticZoom and ZoomTo get separate caption resources from ZoomIn, ZoomOut and
        ' BestFit, even though all five share the View category.
        CType(Me.utmVer.Tools("AutomaticZoom").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuAutomaticZoom
        Me.utmVer.Tools("AutomaticZoom").SharedProps.Category = My.Resources.frmVerification_lng.Category_View

        CType(Me.utmVer.Tools("Display Color Image").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuDisplayColorImage
        Me.utmVer.Tools("Display Color Image").SharedProps.Category = My.Resources.frmVerification_lng.Category_View

        CType(Me.utmVer.Tools("BatchContent").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuBatchContent
        Me.utmVer.Tools("BatchContent").SharedProps.Category = My.Resources.frmVerification_lng.Category_View

        ' FloatViewer, DockViewer and DockTypeViewer are followed by four side variants keyed
        ' DockTypeViewerLeft, Right, Top and Bottom. Each of these has its own Menu resource named
        ' after its key.
        CType(Me.utmVer.Tools("FloatViewer").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuFloatViewer
        Me.utmVer.Tools("FloatViewer").SharedProps.Category = My.Resources.frmVerification_lng.Category_View

        CType(Me.utmVer.Tools("DockViewer").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuDockViewer
        Me.utmVer.Tools("DockViewer").SharedProps.Category = My.Resources.frmVerification_lng.Category_View

        CType(Me.utmVer.Tools("DockTypeViewer").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuDockTypeViewer
        Me.utmVer.Tools("DockTypeViewer").SharedProps.Category = My.Resources.frmVerification_lng.Category_View

        CType(Me.utmVer.Tools("DockTypeViewerLeft").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuDockTypeViewerLeft
        Me.utmVer.Tools("DockTypeViewerLeft").SharedProps.Category = My.Resources.frmVerification_lng.Category_View

        CType(Me.utmVer.Tools("DockTypeViewerRight").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuDockTypeViewerRight
        Me.utmVer.Tools("DockTypeViewerRight").SharedProps.Category = My.Resources.frmVerification_lng.Category_View

        CType(Me.utmVer.Tools("DockTypeViewerTop").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuDockTypeViewerTop
        Me.utmVer.Tools("DockTypeViewerTop").SharedProps.Category = My.Resources.frmVerification_lng.Category_View

        CType(Me.utmVer.Tools("DockTypeViewerBottom").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuDockTypeViewerBottom
        Me.utmVer.Tools("DockTypeViewerBottom").SharedProps.Category = My.Resources.frmVerification_lng.Category_View

        ' The tool keyed "Viewer" gets MenuViewer and the View category like the docking commands
        ' around it.
        CType(Me.utmVer.Tools("Viewer").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuViewer
        Me.utmVer.Tools("Viewer").SharedProps.Category = My.Resources.frmVerification_lng.Category_View

        ' Here the key and the resource name differ: the tool "Reset Floating Windows" takes
        ' MenuResetWindowPos. When tracing a caption from the UI back to its resource, this pair
        ' can't be found by matching names.
        CType(Me.utmVer.Tools("Reset Floating Windows").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuResetWindowPos
        Me.utmVer.Tools("Reset Floating Windows").SharedProps.Category = My.Resources.frmVerification_lng.Category_View

        CType(Me.utmVer.Tools("ZoomTo").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuZoomTo
        Me.utmVer.Tools("ZoomTo").SharedProps.Category = My.Resources.frmVerification_lng.Category_View

        ' The next twelve tools come from three page positions times four corners. For example,
        ' FirstPage plus TopLeft gives the key FirstPageTopLeft and the resource
        ' MenuFirstPageTopLeft, and CurrentPage and LastPage follow the same pattern. All twelve
        ' get Category_View.
        CType(Me.utmVer.Tools("FirstPageTopLeft").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuFirstPageTopLeft
        Me.utmVer.Tools("FirstPageTopLeft").SharedProps.Category = My.Resources.frmVerification_lng.Category_View

        CType(Me.utmVer.Tools("FirstPageTopRight").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuFirstPageTopRight
        Me.utmVer.Tools("FirstPageTopRight").SharedProps.Category = My.Resources.frmVerification_lng.Category_View

        CType(Me.utmVer.Tools("FirstPageBottomLeft").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuFirstPageBottomLeft
        Me.utmVer.Tools("FirstPageBottomLeft").SharedProps.Category = My.Resources.frmVerification_lng.Category_View

        CType(Me.utmVer.Tools("FirstPageBottomRight").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuFirstPageBottomRight
        Me.utmVer.Tools("FirstPageBottomRight").SharedProps.Category = My.Resources.frmVerification_lng.Category_View

        CType(Me.utmVer.Tools("CurrentPageTopLeft").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuCurrentPageTopLeft
        Me.utmVer.Tools("CurrentPageTopLeft").SharedProps.Category = My.Resources.frmVerification_lng.Category_View

        CType(Me.utmVer.Tools("CurrentPageTopRight").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuCurrentPageTopRight
        Me.utmVer.Tools("CurrentPageTopRight").SharedProps.Category = My.Resources.frmVerification_lng.Category_View

        CType(Me.utmVer.Tools("CurrentPageBottomLeft").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuCurrentPageBottomLeft
        Me.utmVer.Tools("CurrentPageBottomLeft").SharedProps.Category = My.Resources.frmVerification_lng.Category_View

        CType(Me.utmVer.Tools("CurrentPageBottomRight").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuCurrentPageBottomRight
        Me.utmVer.Tools("CurrentPageBottomRight").SharedProps.Category = My.Resources.frmVerification_lng.Category_View

        CType(Me.utmVer.Tools("LastPageTopLeft").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuLastPageTopLeft
        Me.utmVer.Tools("LastPageTopLeft").SharedProps.Category = My.Resources.frmVerification_lng.Category_View

        CType(Me.utmVer.Tools("LastPageTopRight").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuLastPageTopRight
        Me.utmVer.Tools("LastPageTopRight").SharedProps.Category = My.Resources.frmVerification_lng.Category_View

        CType(Me.utmVer.Tools("LastPageBottomLeft").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuLastPageBottomLeft
        Me.utmVer.Tools("LastPageBottomLeft").SharedProps.Category = My.Resources.frmVerification_lng.Category_View

        CType(Me.utmVer.Tools("LastPageBottomRight").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuLastPageBottomRight
        Me.utmVer.Tools("LastPageBottomRight").SharedProps.Category = My.Resources.frmVerification_lng.Category_View

        ' ShowAnnotations and InsertAnnotation are placed in Category_View, not in a category of
        ' their own.
        CType(Me.utmVer.Tools("ShowAnnotations").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuShowAnnotations
        Me.utmVer.Tools("ShowAnnotations").SharedProps.Category = My.Resources.frmVerification_lng.Category_View

        CType(Me.utmVer.Tools("InsertAnnotation").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuInsertAnnotation
        Me.utmVer.Tools("InsertAnnotation").SharedProps.Category = My.Resources.frmVerification_lng.Category_View

        'Folder
        CType(Me.utmVer.Tools("FirstFolder").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuFirstFolder
        ' The four folder navigation commands, First, Previous, Next and Last, take
        ' Category_Folder.
        Me.utmVer.Tools("FirstFolder").SharedProps.Category = My.Resources.frmVerification_lng.Category_Folder

        CType(Me.utmVer.Tools("PreviousFolder").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuPreviousFolder
        Me.utmVer.Tools("PreviousFolder").SharedProps.Category = My.Resources.frmVerification_lng.Category_Folder

        CType(Me.utmVer.Tools("NextFolder").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuNextFolder
        Me.utmVer.Tools("NextFolder").SharedProps.Category = My.Resources.frmVerification_lng.Category_Folder

        CType(Me.utmVer.Tools("LastFolder").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuLastFolder
        Me.utmVer.Tools("LastFolder").SharedProps.Category = My.Resources.frmVerification_lng.Category_Folder

        'Documents
        CType(Me.utmVer.Tools("FirstDocument").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuFirstDocument
        ' The document navigation commands take Category_Document: the same four directions as
        ' folders, plus GoToDocument.
        Me.utmVer.Tools("FirstDocument").SharedProps.Category = My.Resources.frmVerification_lng.Category_Document

        CType(Me.utmVer.Tools("PreviousDocument").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuPreviousDocument
        Me.utmVer.Tools("PreviousDocument").SharedProps.Category = My.Resources.frmVerification_lng.Category_Document

        CType(Me.utmVer.Tools("NextDocument").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuNextDocument
        Me.utmVer.Tools("NextDocument").SharedProps.Category = My.Resources.frmVerification_lng.Category_Document

        CType(Me.utmVer.Tools("LastDocument").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuLastDocument
        Me.utmVer.Tools("LastDocument").SharedProps.Category = My.Resources.frmVerification_lng.Category_Document

        CType(Me.utmVer.Tools("GoToDocument").SharedProps, ToolPropsBase).Caption = My.Resources.frmVerification_lng.MenuGoToDocument
        Me.utmVer.Tools("GoToDocument").SharedProps.Category = My.Resources.frmVerification_lng.Category_Document

        '---------------------------------------------------------------------------------------------------------------------------------
        'Toolbars

        Me.utmVer.Toolbars("Document").Text = My.Resources.frmVerification_lng.Toolbar_Document
        ' Toolbars is a separate collection from Tools. Toolbars("View") is the toolbar, while
        ' Tools("View") is the top-level menu, and its title comes from a Toolbar_ resource rather
        ' than a Menu_ one. This block titles six toolbars: Document, View, Batch, Page, Field and
        ' Folder.
        Me.utmVer.Toolbars("View").Text = My.Resources.frmVerification_lng.Toolbar_View
        Me.utmVer.Toolbars("Batch").Text = My.Resources.frmVerification_lng.Toolbar_Batch
        Me.utmVer.Toolbars("Page").Text = My.Resources.frmVerification_lng.Toolbar_Page
        Me.utmVer.Toolbars("Field").Text = My.Resources.frmVerification_lng.Toolbar_Field
        Me.utmVer.Toolbars("Folder").Text = My.Resources.frmVerification_lng.Toolbar_Folder


        '----------------------------------------------------------------------------------------------------------------------------------
        'Status bar
        stbValidation.Panels("Keyboard").KeyStateInfo.OffText = My.Resources.frmVerification_lng.Keyboard_Insert
        ' OffText and OnText receive the same string, so the text in this panel stays the same
        ' whichever state the key is in. The panel keyed "Keyboard" is labelled from
        ' Keyboard_Insert.
        stbValidation.Panels("Keyboard").KeyStateInfo.OnText = My.Resources.frmVerification_lng.Keyboard_Insert

        stbValidation.Panels("KeyboardNumLock").KeyStateInfo.OffText = My.Resources.frmVerification_lng.Keyboard_NumLock
        ' The NumLock panel follows the same pattern, with one resource string used for both of
        ' its key states.
        stbValidation.Panels("KeyboardNumLock").KeyStateInfo.OnText = My.Resources.frmVerification_lng.Keyboard_NumLock

        stbValidation.Panels("KeyboardCaps").KeyStateInfo.OffText = My.Resources.frmVerification_lng.Keyboard_CapsLock
        ' The CapsLock panel also reuses a single string for both states. It is the last
        ' status-bar text set before the accelerator keys are defined on utmVer.
        stbValidation.Panels("KeyboardCaps").KeyStateInfo.OnText = My.Resources.frmVerification_lng.Keyboard_CapsLock

        '-----------------------------------------------------------------------------------------------------------------------------------
        'Shortcuts
        Galtarix.Shared.modToolbar.DefineAcceleratorKeys(Me.utmVer, "SOFTWARE\Galtarix\Transformation\4.0\Languages")

    End Sub
#End Region

End Class
