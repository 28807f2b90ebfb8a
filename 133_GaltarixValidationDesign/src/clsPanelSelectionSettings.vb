' Wraps the selection pane settings of a validation form so they can be edited in a property grid.
' Each getter reads the stored value from the form. Each setter writes the value back and then
' mirrors it to the live UI: the dockable pane's text or dock side, or the toolbar's state button.
' SetValidationForm must run before any property is read, and SetPane and SetToolbar must run
' before Caption, Docking or Visible are set. Labels come from the viewer settings resources,
' which this class shares with the viewer pane settings.
Option Strict On
Option Explicit On

Imports Infragistics.Win.UltraWinDock
Imports Galtarix.Cascade.Project
Imports Infragistics.Win.UltraWinToolbars
Imports Galtarix.Shared
Imports System.ComponentModel

Public Class clsPanelSelectionSettings
  Inherits GlobalizedObject
  Private _ultraDockableControlPane As DockableControlPane
  Private _cscValidationForm As CscValidationForm
  Private _ultraToolbarManager As UltraToolbarsManager
#Region "Var's"
  Public Sub SetValidationForm(ByVal oValForm As CscValidationForm)
    _cscValidationForm = oValForm
    SetResourceManager(My.Resources.clsPanelViewerSettings_lng.ResourceManager)
  End Sub

#End Region

#Region "Сallbacks"
  Public Sub SetToolbar(ByVal toolbarManager As UltraToolbarsManager)
    _ultraToolbarManager = toolbarManager
  End Sub

  Public Sub SetPane(ByVal oPane As DockableControlPane)
    _ultraDockableControlPane = oPane
  End Sub
#End Region

#Region "Properties"
  ''' <summary>
  ''' This property is Friend, so a property grid, which lists public properties, does not show it.
  ''' </summary>
  Friend ReadOnly Property CaptionLocalizations() As CscLocalizations
    Get
      Return _cscValidationForm.SelectionPaneCaptionLocalizations
    End Get
  End Property
  <Editor(GetType(clsLocalizations), GetType(Drawing.Design.UITypeEditor))> _
  <GlobalizedProperty("CaptionInPlace", Cat:="KatMisc", Description:="CaptionInPlaceDescription")> _
  Public Property Caption() As String
    Get
      Return _cscValidationForm.SelectionPaneCaption
    End Get
    Set(ByVal Value As String)
      _cscValidationForm.SelectionPaneCaption = Value
      _ultraDockableControlPane.Text = Value
    End Set
  End Property

  <GlobalizedProperty("DockingInPlace", Cat:="KatMisc", Description:="DockingInPlaceDescription")> _
  <TypeConverter(GetType(DockingStylesInPlace))> _
  Public Property Docking() As String
    Get
      ' Stored codes map 1 to Top, 0 to Bottom and -1 to Default, and any other code shows as an
      ' empty label.
      Select Case (_cscValidationForm.SelectionPaneDocking)
        Case 1
          Return My.Resources.clsPanelViewerSettings_lng.Top
        Case 0
          Return My.Resources.clsPanelViewerSettings_lng.Bottom
        Case -1
          Return My.Resources.clsPanelViewerSettings_lng._Default
        Case Else
          Return ""
      End Select
    End Get
    Set(ByVal Value As String)
      ' The value is matched against the localized labels. Default stores -1 but docks at the
      ' bottom like Bottom, so the getter can still tell the two apart. A label that matches
      ' nothing changes nothing.
      Select Case Value
        Case My.Resources.clsPanelViewerSettings_lng.Top
          _cscValidationForm.SelectionPaneDocking = 1
          _ultraDockableControlPane.DockAreaPane.Dock(DockedSide.Top)
        Case My.Resources.clsPanelViewerSettings_lng.Bottom
          _cscValidationForm.SelectionPaneDocking = 0
          _ultraDockableControlPane.DockAreaPane.Dock(DockedSide.Bottom)
        Case My.Resources.clsPanelViewerSettings_lng._Default
          _cscValidationForm.SelectionPaneDocking = -1
          _ultraDockableControlPane.DockAreaPane.Dock(DockedSide.Bottom)
      End Select
    End Set
  End Property

  <GlobalizedProperty("InPlaceVisible", Cat:="KatMisc", Description:="InPlaceVisibleDescription")> _
  Public Property Visible() As Boolean
    Get
      Return _cscValidationForm.SelectionPaneVisible
    End Get
    Set(ByVal Value As Boolean)
      _cscValidationForm.SelectionPaneVisible = Value
      ' Keeps the SelViewerVisible toolbar toggle in step with the stored flag.
      Dim oStateButtonTool As StateButtonTool = CType(_ultraToolbarManager.Tools("SelViewerVisible"), StateButtonTool)
      oStateButtonTool.Checked = Value
    End Set
  End Property
#End Region
End Class
