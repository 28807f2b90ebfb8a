' Declares the fields, events and lifetime code of a user control that combines a document viewer,
' a property grid, docked windows, toolbars and tabs. The WithEvents fields let Handles clauses in
' the rest of the partial class bind to these controls. The private fields hold the project,
' class, document and page being worked on, along with flags the class uses during updates and
' resizing. The constructor builds the control tree, and Dispose releases the component container
' before the base control cleans up.
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports System.Runtime.InteropServices.Marshal
Imports System.Globalization.CultureInfo
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinDock
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinToolbars
Imports System.ComponentModel

Partial Public Class ctlFormDesigner
    Inherits UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend access lets other code in the same assembly reach these controls directly. WithEvents
    ''' means that assigning a control to one of these fields also hooks up any handler declared
    ''' with Handles on it.
    ''' </summary>
    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents Props As System.Windows.Forms.PropertyGrid
    Friend WithEvents PanelSelection As System.Windows.Forms.Panel
    Friend WithEvents PanelViewer As System.Windows.Forms.Panel
    Friend WithEvents PanelField_Container As System.Windows.Forms.Panel
    Friend WithEvents _PanelField_Container_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _PanelField_Container_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _PanelField_Container_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _PanelField_Container_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents UltraDockManager1 As Infragistics.Win.UltraWinDock.UltraDockManager
    Friend WithEvents _ctlFormDesignerUnpinnedTabAreaLeft As Infragistics.Win.UltraWinDock.UnpinnedTabArea
    Friend WithEvents _ctlFormDesignerUnpinnedTabAreaRight As Infragistics.Win.UltraWinDock.UnpinnedTabArea
    Friend WithEvents _ctlFormDesignerUnpinnedTabAreaTop As Infragistics.Win.UltraWinDock.UnpinnedTabArea
    Friend WithEvents _ctlFormDesignerUnpinnedTabAreaBottom As Infragistics.Win.UltraWinDock.UnpinnedTabArea
    Friend WithEvents _ctlFormDesignerAutoHideControl As Infragistics.Win.UltraWinDock.AutoHideControl
    Friend WithEvents WindowDockingArea1 As Infragistics.Win.UltraWinDock.WindowDockingArea
    Friend WithEvents DockableWindow1 As Infragistics.Win.UltraWinDock.DockableWindow
    Friend WithEvents WindowDockingArea2 As Infragistics.Win.UltraWinDock.WindowDockingArea
    Friend WithEvents DockableWindow2 As Infragistics.Win.UltraWinDock.DockableWindow
    Friend WithEvents WindowDockingArea3 As Infragistics.Win.UltraWinDock.WindowDockingArea
    Friend WithEvents DockableWindow3 As Infragistics.Win.UltraWinDock.DockableWindow
    Friend WithEvents PanelSelectionViewer As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents PanelError2 As System.Windows.Forms.Panel
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblError2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents PanelInPlaceEdit As System.Windows.Forms.Panel
    Friend WithEvents lblFieldName As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblCurrentField As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtSelectedField As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents DocViewer As Galtarix.Memphis.Viewer.AxMpsViewer
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents UltraTabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage

    ''' <summary>
    ''' The project, class and document references start as Nothing, and the constructor does not
    ''' set them, so code that reads them must handle Nothing until they are assigned.
    ''' </summary>
    Private _cscProject As CscProject
    Private _cscClass As CscClass
    Private _cscXDoc As CscXDocument
    Private _pageIndex As Integer
    Private _header As Integer = -1
    Private _mustInit As Boolean = False
    Private _viewerUpdate As Boolean = False
    Private _updating As Boolean = False
    Private _frmFontSettings As frmFontSettings
    Private _fieldPanelSelected As Boolean = True
    Private _evalSelectedIndexChangedEvent As Boolean = True
    Private _indexOfLastTabClicked As Integer = 0
    Private _evalResize As Boolean = False
    Private _modifiedAllowed As Boolean = False
    Private _instanceId As Integer
    Private _gridSize As Integer = 8
    ''' <summary>
    ''' ReadOnly fixes only the reference, not the contents: items can still be added and removed.
    ''' The field always points to this one list, so it is never Nothing.
    ''' </summary>
    Private ReadOnly _selectedItems As List(Of ValItem) = New List(Of ValItem)
    Private Const SOURCE_TYPE_PDF As String = "pdf"

    ''' <summary>
    ''' If no handler is attached, RaiseEvent on these events does nothing, so raising them needs no
    ''' subscriber check.
    ''' </summary>
    Public Event Modified As ModifiedEventHandler
    Public Event PageNavigation As PageNavigationEventHandler
    Public Event ActiveLanguageChanged As ActiveLanguageChangedEventHandler

    Private _x As Integer = 0

    ''' <summary>
    ''' Once New returns, the controls above exist and their Handles bindings are active, because
    ''' InitializeComponent assigns the WithEvents fields.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The disposing flag keeps managed components from being touched when a finalizer calls
        ' this method. The Nothing check covers a container that was never created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This runs in every case, so the base UserControl still releases its handle and child
        ' controls when the container is skipped.
        MyBase.Dispose(disposing)
    End Sub

End Class
