' Defines a window for viewing and editing zones on a document image, using an embedded viewer
' control, toolbars and a status bar. It also raises the viewer control's events for document and
' page navigation. The shared ZoneViewer field points to the most recently constructed instance,
' so other code can reach the form without holding a reference. Colour fields hold the fill and
' border colours used for anchor, text and OMR zones. Separate fields track the test document and
' the sample and reference documents. The constructor sets the starting page, zone-update flag and
' cursor mode before calling InitObserver and UpdatePage.
Imports Galtarix.Cascade.AdvZoneLoc
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Locator.AdvZone.Zones
Imports Infragistics.Win.UltraWinToolbars

Partial Public Class frmZoneView
    Inherits System.Windows.Forms.Form
    Implements IViewerControl

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only for an explicit Dispose call, so the designer's component
        ' container is released then and not during finalization.
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents frmZoneView_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents m_Viewer As Galtarix.Memphis.Viewer.AxMpsViewer
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel2 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _frmZoneView_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmZoneView_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmZoneView_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmZoneView_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents StatusBarPanel3 As System.Windows.Forms.StatusBarPanel

    ''' <summary>
    ''' Each constructor call overwrites this field, so with more than one form open it refers to
    ''' the last one created, not necessarily the visible one.
    ''' </summary>
    Public Shared ZoneViewer As frmZoneView = Nothing

    ''' <summary>
    ''' VB's RGB packs red into the low byte, so RGB(255, 255, 0) is &amp;H0000FFFF, which is 65535
    ''' as a UInt32.
    ''' </summary>
    Public Shared AnchorZoneBackColor As UInt32 = Convert.ToUInt32(RGB(255, 255, 0))
    Public Shared AnchorZoneBackColorInvalid As UInt32 = Convert.ToUInt32(RGB(224, 64, 64))
    Public Shared AnchorZoneBorderColor As UInt32 = Convert.ToUInt32(RGB(128, 128, 128))

    Private ZoneBackColorText As UInt32 = Convert.ToUInt32(RGB(255, 255, 192))
    Private ZoneBorderColorText As UInt32 = Convert.ToUInt32(RGB(128, 128, 128))
    Private ZoneBackColorOmr As UInt32 = Convert.ToUInt32(RGB(224, 224, 255))
    ''' <summary>
    ''' Field initializers run in declaration order, so ZoneBorderColorText is already set when this
    ''' copy is taken, and the OMR border starts with the same value as the text border.
    ''' </summary>
    Private ZoneBorderColorOmr As UInt32 = ZoneBorderColorText
    Private ZoneBackColorOmrGroup As UInt32 = Convert.ToUInt32(RGB(245, 245, 245))
    ''' <summary>
    ''' This copies the text border value only once, when the form is created, so changing
    ''' ZoneBorderColorText later does not change this field.
    ''' </summary>
    Private ZoneBorderColorOmrGroup As UInt32 = ZoneBorderColorText

    Private m_bUpdating As Boolean = False
    Private m_bInitialized As Boolean = False
    Private m_bEditable As Boolean
    Private m_bCurrentImageIsColor As Boolean = True

    Private m_ZoneLoc As CscAdvZoneLocator = Nothing
    Private m_AnchorZones As CscAdvZoneLocAnchorZones
    Private m_Project As CscProject
    Private m_Class As CscClass
    Private m_BR As BackgroundRemoval
    Private m_dlgLocZone As dlgLocZone
    Private _deleteController As DeleteZoneController = Nothing
    Private m_PointZone As Galtarix.Memphis.Viewer.MpsSelectionZone
    Private m_AnchorDrawer As AnchorDrawer = Nothing
    Private m_CurrentDisplayPage As Integer
    Private m_CurrentXDoc As CscXDocument
    Private m_CurrentFilename As String

    Private m_TestXDoc As CscXDocument
    Private m_TestFilename As String
    Private m_SampleXDoc As CscXDocument
    Private m_SampleRefXDoc As CscXDocument
    Private m_SampleFilename As String
    Private m_SampleRefFilename As String
    Private m_TestEnablePrevDoc As Boolean
    Private m_SampleEnablePrevDoc As Boolean
    Private m_TestEnableNextDoc As Boolean
    Private m_SampleEnableNextDoc As Boolean
    Private m_SamplePosition As Integer

    Private m_ViewerObserver As IViewerObserver
    Private m_UpdateViewerZones As Boolean

    Private m_IsSample As Boolean
    Private m_IsReference As Boolean
    Private m_bIsZone As Boolean = True
    Private m_bDoRegistration As Boolean = True

    Private _registeredZonesXDocument As CscXDocument

    Private m_SelectionStartX As Integer = 0
    Private m_SelectionStartY As Integer = 0

    Dim m_bDependentAnchorZonesMarked As Boolean = False

    Private Const HELP_CONTEXT_ID As Integer = 1254

    Private _zoneClipboard As ZoneClipboard

    Private Const ENABLE As Boolean = True
    Private Const DISABLE As Boolean = False
    Private _cursorMode As CursorMode

    Public Shadows Event OnProcessCurrentDocument As OnProcessCurrentDocumentEventHandler
    Public Shadows Event OnSaveCurrentDocument As OnSaveCurrentDocumentEventHandler
    Public Event ViewerVisible As ViewerVisibleEventHandler
    Public Event ShowHelp As ShowHelpEventHandler

    Public Event NextDocPressed As IViewerControl.NextDocPressedEventHandler Implements IViewerControl.NextDocPressed
    Public Event PrevDocPressed As IViewerControl.PrevDocPressedEventHandler Implements IViewerControl.PrevDocPressed
    Public Event NextPagePressed As IViewerControl.NextPagePressedEventHandler Implements IViewerControl.NextPagePressed
    Public Event PrevPagePressed As IViewerControl.PrevPagePressedEventHandler Implements IViewerControl.PrevPagePressed
    Public Event ShowOrHideCalled As IViewerControl.ShowOrHideCalledEventHandler Implements IViewerControl.ShowOrHideCalled

    Public Sub New()
        MyBase.New()
        ' The shared reference is assigned before InitializeComponent, so it already points to
        ' this instance while the controls are still being created.
        ZoneViewer = Me
        InitializeComponent()
        m_CurrentDisplayPage = 0
        m_UpdateViewerZones = False
        m_PointZone = Nothing
        ' The toolbar's Selection Mode button is checked just below so that it matches this
        ' starting cursor mode.
        _cursorMode = CursorMode.Selection
        Dim selectionTool As StateButtonTool = CType(UltraToolbarsManager1.Tools("Selection Mode"), StateButtonTool)
        ' The Checked state is set only when the lookup returns a tool, so a toolbar without this
        ' button leaves the state unchanged.
        If selectionTool IsNot Nothing Then
            selectionTool.Checked = True
        End If
        ' Observer setup and the first page update come last, after the controls exist and the
        ' page index, zone-update flag and cursor mode have their starting values.
        InitObserver()
        UpdatePage()
    End Sub

End Class
