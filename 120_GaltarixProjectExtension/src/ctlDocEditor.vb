' Declares the state, events and construction of a document viewer control that shows a document
' image and its fields and implements three viewer interfaces. After the constructor builds the
' child controls through InitializeComponent, it stores the left panel's width and calls Colorize.
' The private fields hold the current document, the current page, field, locator and alternative,
' the display mode and highlighting options, the mouse-drag coordinates and the colors used for
' drawing. Dispose releases the designer's component container before the base control is
' disposed.
Imports Galtarix.Shared
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTree
Imports Galtarix.Locator
Imports Galtarix.ProjectExtensions
Imports Galtarix.Memphis
Imports Galtarix.Cascade.InvoiceLoc
Imports Galtarix.Cascade.XDoc
Imports Galtarix.TransConf.Repository.Interface
Imports Galtarix.ProjectExtension.My.Resources
Imports Galtarix.Transformation.Shared
Imports Infragistics.Win.UltraWinStatusBar
Imports Galtarix.Transformation.Shared.Controls.ZoneEditor
Imports Galtarix.Cascade.DataValidatorModule.Shared

Partial Public Class ctlDocEditor
  Inherits UserControl
  Implements IDocViewer
  Implements IDocumentViewer
  Implements IDocumentViewerProperties

  Private components As System.ComponentModel.IContainer

  Friend WithEvents Panel_Left As System.Windows.Forms.Panel
  Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
  Friend WithEvents Panel_Right As System.Windows.Forms.Panel
  Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
  Friend WithEvents lblHeader As System.Windows.Forms.Label
  Friend WithEvents MpsViewer1 As Galtarix.Memphis.Viewer.AxMpsViewer
  Friend WithEvents CtlFieldGroups1 As Galtarix.ProjectExtension.ctlFieldGroups
  Friend WithEvents CtlFieldGroups1_Panel As System.Windows.Forms.Panel
  Friend WithEvents btnShowXDocFields As Infragistics.Win.UltraWinEditors.UltraCheckEditor

#Region "Type Definitions"
  Private Const DISABLE_KEY As Short = &H0S
  Private Const CTRL_PRESSED As Short = &H1S
  Private m_bContrastedHighlighting As Boolean = True
  Private m_bDisplayModeChanged As Boolean = False

  ' Holds the X Document that consists of one or multiple pages of the current image.
  Private m_oXDoc As CscXDocument
  Private m_oXDocFields As XDocFields
  Private m_oExtrFields As XDocFields
  ''' <summary>
  ''' Created empty with the control, so the zone list is never Nothing right after construction.
  ''' </summary>
  Private m_oZoneInfos As New List(Of ZoneInfo)
  Private m_eFieldSource As eFieldSource

  Private m_oTable As CscXDocTable

  Private m_CurrentPage As Integer '0-based
  Private m_CurrentFieldName As String

  Private m_InternalField As CscXDocField
  ''' <summary>
  ''' A field is taken from extraction results until another source is chosen.
  ''' </summary>
  Private m_CurrentFieldSource As eFieldSource = eFieldSource.Extraction

  Private m_CurrentTooltipField, m_CurrentTooltipWord As String

  Private m_AddMode As Boolean = False
  Private m_IsZoneInFieldLine As Boolean
  Private m_CurrentLocatorIndex As Integer
  Private m_CurrentAlternativeIndex As Integer
  Private m_CurrentAlternativeSubFieldIndex As Integer
  Private m_bShowAllAlternatives As Boolean
  Private m_ViewerObserver As IViewerObserver
  Private m_ContrastedHighlighting As Boolean
  Private m_HighlightMode As eHighlightMode
  Private m_CurrentDisplayPage As Integer
  Private m_bFieldGroupsInitialized As Boolean = False
  Private m_bAllowFieldEditing As Boolean = False
  Private m_FieldsVisible As Boolean = True
  Private m_FieldsWidth As Integer
  ''' <summary>
  ''' Start point and first top and bottom values for mouse actions; all begin at zero.
  ''' </summary>
  Private m_nStartX As Integer = 0
  Private m_nStartY As Integer = 0
  Private m_nFirstTop As Integer = 0
  Private m_nFirstBottom As Integer = 0
  Private m_bMouseAction As Boolean = False
  Private m_bMouseMove As Boolean = False
  Private m_bIgnoreViewerEvents As Boolean = False
  ''' <summary>
  ''' The current and previous display modes both start at FitPage, so they are equal until the mode
  ''' changes.
  ''' </summary>
  Private m_DisplayMode As eDisplayMode = eDisplayMode.FitPage
  Private m_PrevDisplayMode As eDisplayMode = eDisplayMode.FitPage
  ''' <summary>
  ''' RGB puts red in the low byte, so RGB(250, 125, 25) = 250 + 125*256 + 25*65536 = 1670650.
  ''' Convert.ToUInt32 never fails here, because RGB of bytes is at most &amp;HFFFFFF and never
  ''' negative.
  ''' </summary>
  Private m_ColSelectedByRubberband As UInteger = Convert.ToUInt32(RGB(250, 125, 25))
  Private m_ColDefault As UInteger = Convert.ToUInt32(RGB(255, 255, 255))
  Private m_ColValid As UInteger = Convert.ToUInt32(RGB(190, 255, 190))
  Private m_ColInvalid As UInteger = Convert.ToUInt32(RGB(255, 190, 190))
  Private m_ColFieldSelection As UInteger = Convert.ToUInt32(RGB(0, 0, 255))
  Private m_ColWhite As UInteger = Convert.ToUInt32(RGB(255, 255, 255))
  Private m_ColKeyWord As UInteger = Convert.ToUInt32(RGB(153, 153, 255))
  ''' <summary>
  ''' Unlike the colors above, these three are kept as signed Integer values straight from RGB.
  ''' </summary>
  Private m_ColBorderColor As Integer = RGB(0, 0, 0)
  Private m_ColDark As Integer = RGB(249, 246, 211)
  Private m_ColLight As Integer = RGB(253, 233, 146)
  ''' <summary>
  ''' Border thickness used when marking the selected field.
  ''' </summary>
  Private Const FieldSelectionBorderWidth As Integer = 1
  Private m_MsgBoxTitle As String
  Private m_ViewerSelectField As Boolean = True
  Private m_ViewerPanToField As Boolean = True
  Private m_bHighlightKeyWords As Boolean = True
  ''' <summary>
  ''' By default XDoc fields are shown and extraction fields are not.
  ''' </summary>
  Private m_ShowExtractionFields As Boolean = False
  Private m_ShowXDocFields As Boolean = True

  Public Event FieldChanged As FieldChangedEventHandler
  Public Event DisplayFieldProperties As DisplayFieldPropertiesEventHandler
  Public Event DisplayLocatorProperties As DisplayLocatorPropertiesEventHandler
  Event OnSetWindowVisible As OnSetWindowVisibleEventHandler
  Event OnGetWindowVisible As OnGetWindowVisibleEventHandler
  Event OnSetWindowWidth As OnSetWindowWidthEventHandler
  Event OnGetWindowWidth As OnGetWindowWidthEventHandler
  Event OnSetWindowHeight As OnSetWindowHeightEventHandler
  Event OnGetWindowHeight As OnGetWindowHeightEventHandler
  Event OnSetWindowLeft As OnSetWindowLeftEventHandler
  Event OnGetWindowLeft As OnGetWindowLeftEventHandler
  Event OnSetWindowTop As OnSetWindowTopEventHandler
  Event OnGetWindowTop As OnGetWindowTopEventHandler
  Event OnSetXDocField As OnSetXDocFieldEventHandler
  Event DpiChanged As DpiChangedEventHandler
  Event HighlightModeChanged As HighlightModeChangedEventHandler
  ''' <summary>
  ''' These three events are exposed under the IDocViewer contract, so callers holding the interface
  ''' can subscribe to them.
  ''' </summary>
  Event PageNrChanged As IDocViewer.PageNrChangedEventHandler Implements IDocViewer.PageNrChanged
  Event ZoomChanged As IDocViewer.ZoomChangedEventHandler Implements IDocViewer.ZoomChanged
  Event DisplayModeChanged As IDocViewer.DisplayModeChangedEventHandler Implements IDocViewer.DisplayModeChanged
#End Region

#Region "IDocViewer Methods and Events"
  Event ZoneResized As IDocViewer.ZoneResizedEventHandler Implements IDocViewer.ZoneResized
  Event ZoneMoved As IDocViewer.ZoneMovedEventHandler Implements IDocViewer.ZoneMoved
  Event ZoneDeleted As IDocViewer.ZoneDeletedEventHandler Implements IDocViewer.ZoneDeleted
  Event ZoneAdded As IDocViewer.ZoneAddedEventHandler Implements IDocViewer.ZoneAdded
#End Region

#Region "IDocumentViewerProperties Methods and Events"
  ''' <summary>
  ''' Backing field for the current table row index.
  ''' </summary>
  Private _CurrentTableRowIndex As Integer

  Private _HighlightKeywords As Boolean
#End Region

#Region "IDocumentViewer Methods and Events"
  Event WordsSelected As IDocumentViewer.WordsSelectedEventHandler Implements IDocumentViewer.WordsSelected
#End Region

  Public Sub New()
    InitializeComponent()
    ' Read after InitializeComponent, which the constructor relies on to create Panel_Left, and
    ' kept as the width of the fields panel.
    m_FieldsWidth = Panel_Left.Width
    Colorize()
  End Sub

  'UserControl overrides dispose to clean up the component list.
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    ' The container can be Nothing when the designer added no components. The check skips it then,
    ' and it is released only for an explicit dispose, not during finalization.
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    ' Runs in every case, whether or not disposing is set and whether or not the container exists,
    ' so the base control always cleans up.
    MyBase.Dispose(disposing)
  End Sub

End Class
