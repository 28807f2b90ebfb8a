' Wraps the document viewer pane settings of a validation form for a property grid, pairing each
' stored form value with its live effect. Setters write to the form first, then adjust the
' dockable pane, its hosting container's size, the viewer's zoom mode or the toolbar toggle.
' SetValidationForm must run before any getter. Caption also needs SetPane, Docking needs SetPane
' and SetViewer, and Visible needs SetToolbar. AllowUserDocking and ShowToolTip only update the
' form.
Option Explicit On
Option Strict On

Imports Galtarix.Memphis.Viewer
Imports Infragistics.Win.UltraWinDock
Imports Infragistics.Win.UltraWinToolbars
Imports Galtarix.Cascade.Project
Imports System.ComponentModel
Imports Galtarix.Shared
Imports System.Drawing

Public Class clsPanelViewerSettings
  Inherits GlobalizedObject

  Private _ultraDockableControlPane As DockableControlPane
  Private _cscValidationForm As CscValidationForm
  Private _ultraToolbarManager As UltraToolbarsManager
  Private _mpsViewer As AxMpsViewer
#Region "Var's"
  Public Sub SetValidationForm(ByVal oValForm As CscValidationForm)
    _cscValidationForm = oValForm
    SetResourceManager(My.Resources.clsPanelViewerSettings_lng.ResourceManager)
  End Sub
#End Region


  ''' <summary>
  ''' Friend, so it stays out of the property grid's public list while still giving code in this
  ''' assembly the caption's translations.
  ''' </summary>
  Friend ReadOnly Property CaptionLocalizations() As CscLocalizations
    Get
      Return _cscValidationForm.ViewerPaneCaptionLocalizations
    End Get
  End Property

#Region "Сallbacks"
  Public Sub SetPane(ByVal oPane As DockableControlPane)
    _ultraDockableControlPane = oPane
  End Sub

  Public Sub SetViewer(ByVal mpsViewer As AxMpsViewer)
    _mpsViewer = mpsViewer
  End Sub

  Public Sub SetToolbar(ByVal toolbarManager As UltraToolbarsManager)
    _ultraToolbarManager = toolbarManager
  End Sub
#End Region

#Region "Properties"
  <GlobalizedProperty("CaptionViewer", Cat:="KatMisc", Description:="CaptionViewerDescription")> _
  <Editor(GetType(clsLocalizations), GetType(Drawing.Design.UITypeEditor))> _
  Public Property Caption() As String
    Get
      Return _cscValidationForm.ViewerPaneCaption
    End Get
    Set(ByVal Value As String)
      _cscValidationForm.ViewerPaneCaption = Value
      _ultraDockableControlPane.Text = Value
    End Set
  End Property

  <GlobalizedProperty("DockingViewer", Cat:="KatMisc", Description:="DockingViewerDescription")> _
  <TypeConverter(GetType(DockingStylesViewer))> _
  Public Property Docking() As String
    Get
      ' These codes differ from the selection pane's: 3 is Bottom, 2 is Top, 1 is Left, 0 is Right
      ' and -1 is Default. Anything else shows as an empty label.
      Select Case (_cscValidationForm.ViewerPaneDocking)
        Case 3
          Return My.Resources.clsPanelViewerSettings_lng.Bottom
        Case 2
          Return My.Resources.clsPanelViewerSettings_lng.Top
        Case 1
          Return My.Resources.clsPanelViewerSettings_lng.Left
        Case 0
          Return My.Resources.clsPanelViewerSettings_lng.Right
        Case -1
          Return My.Resources.clsPanelViewerSettings_lng._Default
        Case Else
          Return ""
      End Select
    End Get
    Set(ByVal Value As String)
      ' Each branch stores its code, docks the pane, then sizes the control's grandparent
      ' container to 200 pixels across the docked edge and picks a matching zoom. Side docking
      ' sets the width and fits the page width, while top or bottom docking sets the height and
      ' uses full height. A label that matches nothing does nothing.
      Select Case Value
        Case My.Resources.clsPanelViewerSettings_lng.Left
          _cscValidationForm.ViewerPaneDocking = 1
          _ultraDockableControlPane.DockAreaPane.Dock(DockedSide.Left)
          _ultraDockableControlPane.Control.Parent.Parent.Width = 200
          _mpsViewer.ZoomMode = MpsZoomMode.MpsWidth 'mpsFitToWidth 
        Case My.Resources.clsPanelViewerSettings_lng.Right
          _cscValidationForm.ViewerPaneDocking = 0
          _ultraDockableControlPane.DockAreaPane.Dock(DockedSide.Right)
          _ultraDockableControlPane.Control.Parent.Parent.Width = 200
          _mpsViewer.ZoomMode = MpsZoomMode.MpsWidth 'mpsFitToWidth 
        Case My.Resources.clsPanelViewerSettings_lng.Top
          _cscValidationForm.ViewerPaneDocking = 2
          _ultraDockableControlPane.DockAreaPane.Dock(DockedSide.Top)
          _ultraDockableControlPane.Control.Parent.Parent.Height = 200
          _mpsViewer.ZoomMode = MpsZoomMode.MpsFullHeight 'mpsFullHeight 
        Case My.Resources.clsPanelViewerSettings_lng.Bottom
          _cscValidationForm.ViewerPaneDocking = 3
          _ultraDockableControlPane.DockAreaPane.Dock(DockedSide.Bottom)
          _ultraDockableControlPane.Control.Parent.Parent.Height = 200
          _mpsViewer.ZoomMode = MpsZoomMode.MpsFullHeight 'mpsFullHeight 
        ' Default stores -1 but behaves exactly like Right, so choosing it after Left moves the
        ' pane to the right side.
        Case My.Resources.clsPanelViewerSettings_lng._Default
          _cscValidationForm.ViewerPaneDocking = -1
          _ultraDockableControlPane.DockAreaPane.Dock(DockedSide.Right)
          _ultraDockableControlPane.Control.Parent.Parent.Width = 200
          _mpsViewer.ZoomMode = MpsZoomMode.MpsWidth 'mpsFitToWidth 
      End Select
    End Set
  End Property

  <GlobalizedProperty("AllowUserDocking", Cat:="KatMisc", Description:="AllowUserDockingDescription")> _
  Public Property AllowUserDocking() As Boolean
    Get
      Return _cscValidationForm.ViewerPaneAllowUserDocking
    End Get
    Set(ByVal value As Boolean)
      ' Only the form is updated here; the current pane's docking behaviour is not changed.
      _cscValidationForm.ViewerPaneAllowUserDocking = value
    End Set
  End Property

  <GlobalizedProperty("ViewerVisible", Cat:="KatMisc", Description:="ViewerVisibleDescription")> _
  Public Property Visible() As Boolean
    Get
      Return _cscValidationForm.ViewerPaneVisible
    End Get
    Set(ByVal Value As Boolean)
      _cscValidationForm.ViewerPaneVisible = Value
      ' Keeps the DocViewerVisible toolbar toggle in step with the stored flag.
      Dim oStateButtonTool As StateButtonTool = CType(_ultraToolbarManager.Tools("DocViewerVisible"), StateButtonTool)
      oStateButtonTool.Checked = Value
    End Set
  End Property

  <GlobalizedProperty("TooltipVisible", Cat:="KatMisc", Description:="TooltipVisibleDescription")> _
  Public Property ShowToolTip() As Boolean
    Get
      Return _cscValidationForm.ShowToolTip
    End Get
    Set(ByVal Value As Boolean)
      ' Stored on the form only, with no change to the viewer or the pane.
      _cscValidationForm.ShowToolTip = Value
    End Set
  End Property
#End Region
End Class
