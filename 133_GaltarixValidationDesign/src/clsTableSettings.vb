' Exposes one validation table on the form designer as property-grid settings. It keeps three
' things in step: the stored CscValidationTable, the on-screen ValGrid and a list of per-column
' settings objects. SetDesigner and then Init prepare it. Init copies the grid's place and size,
' anchoring, auto-fit flag and caption translations, then builds the columns from the table's
' model. Setters that affect layout call DisplayTable on the grid to redraw it, and the column
' width and style events do the same.
Option Explicit On
Option Strict On

Imports Galtarix.Cascade.Project
Imports System.Drawing
Imports System.ComponentModel
Imports Galtarix.Shared

Public Class clsTableSettings
  Inherits GlobalizedObject
#Region "1 - Members"
  Private _tableColumns As New List(Of TableColumn)
  Private _cscValidationTable As CscValidationTable
  Private _location As Point
  Private _size As Size
  Private _validationGrid As ValGrid
  Private _autoFit As Boolean
  Private _cscProject As CscProject
  Private _anchorStyle As System.Windows.Forms.AnchorStyles
  Private _formDesigner As ctlFormDesigner
  Private _cscLocalizationsForCaption As CscLocalizations

#End Region

  Friend ReadOnly Property CaptionLocalizations() As CscLocalizations
    Get
      Return _cscLocalizationsForCaption
    End Get
  End Property

  ''' <summary>
  ''' Takes the table's place, anchoring and caption translations and builds its column settings
  ''' from its table model. SetDesigner must run first, so the columns know the designer.
  ''' </summary>
  Public Sub Init(ByVal oGrid As ValGrid, ByVal cscProject As CscProject)
    _validationGrid = oGrid
    _cscValidationTable = oGrid.GetValidationTable()
    _cscProject = cscProject
    _location = oGrid.Location
    _size = oGrid.Size
    _anchorStyle = CType(_cscValidationTable.Anchoring, System.Windows.Forms.AnchorStyles)
    _autoFit = _cscValidationTable.AutoFittingColumns
    _cscLocalizationsForCaption = _cscValidationTable.CaptionLocalizations
    InitColumnCollection()
    SetResourceManager(My.Resources.clsTableSettings_lng.ResourceManager)
  End Sub

#Region "Properties"
  ''' <summary>
  ''' Read-only in the grid and a snapshot taken at Init, so setting it changes only this field and
  ''' neither the grid nor the table.
  ''' </summary>
  <GlobalizedProperty("Size", Cat:="KatMisc", Description:="SizeDescription")> _
    <[ReadOnly](True)> _
    Public Property Size() As Size
    Get
      Return _size
    End Get
    Set(ByVal Value As Size)
      _size = Value
    End Set
  End Property

  <GlobalizedProperty("Anchoring", Cat:="KatMisc", Description:="AnchoringDescription")> _
    Public Property Anchoring() As System.Windows.Forms.AnchorStyles
    Get
      Return _anchorStyle
    End Get
    Set(ByVal value As System.Windows.Forms.AnchorStyles)
      ' The value goes to the field, to the stored table as an integer, and to the live grid. For
      ' example, Top Or Left is 1 Or 4, which is stored as 5.
      _anchorStyle = value
      _cscValidationTable.Anchoring = CInt(value)
      _validationGrid.Anchor = value
    End Set
  End Property

  <GlobalizedProperty("Location", Cat:="KatMisc", Description:="LocationDescription")> _
      <[ReadOnly](True)> _
      Public Property Location() As Point
    Get
      Return _location
    End Get
    Set(ByVal Value As Point)
      _location = Value
    End Set
  End Property

  <GlobalizedProperty("AutoFit", Cat:="KatColumns", Description:="AutoFitDescription")> _
      Public Property AutoFittingColumns() As Boolean
    Get
      Return _autoFit
    End Get

    Set(ByVal Value As Boolean)
      _autoFit = Value
      _cscValidationTable.AutoFittingColumns = Value
      ' Locks or unlocks each column's ColumnWidth entry so manual widths cannot be edited while
      ' fitting is on. With three columns and Value True, all three become read-only.
      For i As Integer = 0 To _tableColumns.Count - 1
        _tableColumns(i).PropertyCommands.ItemByName("ColumnWidth").RReadOnly = Value
      Next
      _validationGrid.DisplayTable()
    End Set
  End Property

  <GlobalizedProperty("TbVis", Cat:="KatMisc", Description:="TbVisDescription")> _
      Public Property ToolbarVisible() As Boolean
    Get
      Return _cscValidationTable.ToolbarVisible
    End Get
    Set(ByVal Value As Boolean)
      _cscValidationTable.ToolbarVisible = Value
    End Set
  End Property

  <Editor(GetType(clsLocalizations), GetType(Drawing.Design.UITypeEditor))> _
  <GlobalizedProperty("Caption", Cat:="KatMisc", Description:="CaptionDescription")> _
      Public Property Caption() As String
    Get
      Return _cscValidationTable.Caption
    End Get
    Set(ByVal Value As String)
      _cscValidationTable.Caption = Value
    End Set
  End Property

  <Editor(GetType(TableColumnCollectionEditor), GetType(Drawing.Design.UITypeEditor))> _
   <GlobalizedProperty("Columns", Cat:="KatColumns", Description:="ColumnsProperties")> _
      Public Property Columns() As List(Of TableColumn)
    Get
      Return _tableColumns
    End Get
    Set(ByVal Value As List(Of TableColumn))
      _tableColumns = Value
    End Set
  End Property

#End Region

  Private Sub InitColumnCollection()
    ' An empty model name means there are no columns. The auto-fit and column entries are hidden
    ' and the list is cleared to Nothing, so Columns returns Nothing for such a table.
    If _cscValidationTable.TableModelName = "" Then
      ' EndInit runs before PropertyCommands is touched, the same order used for each column
      ' below.
      EndInit()
      PropertyCommands.ItemByName("AutoFittingColumns").Visible = False
      PropertyCommands.ItemByName("Columns").Visible = False
      _tableColumns = Nothing
    Else
      ' Columns follow the model's order, and each is paired with the table's own column settings
      ' by GlobalColumnID.
      Dim oTableColumns As CscModelColumns = _cscProject.TableModels.ItemByName(_cscValidationTable.TableModelName).ModelColumns
      Dim oTableColumn As TableColumn
      For i As Integer = 0 To oTableColumns.Count - 1
        oTableColumn = New TableColumn(_cscProject, _cscValidationTable.ValidationTableColumns.ItemByID(oTableColumns.ItemByIndex(i).GlobalColumnID))
        ' The designer is copied at creation, so a designer set by SetDesigner later does not
        ' reach columns already built.
        oTableColumn.Designer = _formDesigner
        AddHandler oTableColumn.ColumnWidthChanged, AddressOf ColumnWidthChanged
        AddHandler oTableColumn.ColumnStyleChanged, AddressOf ColumnStyleChanged
        oTableColumn.EndInit()

        ' The column whose GlobalColumnID is 16000 always has its RO entry locked.
        If oTableColumns.ItemByIndex(i).GlobalColumnID = 16000 Then
          oTableColumn.PropertyCommands.ItemByName("RO").RReadOnly = True
        End If

        ' Width editing starts locked or open according to the stored auto-fit flag, the same rule
        ' the AutoFittingColumns setter reapplies.
        oTableColumn.PropertyCommands.ItemByName("ColumnWidth").RReadOnly = _cscValidationTable.AutoFittingColumns
        _tableColumns.Add(oTableColumn)
      Next
    End If
  End Sub

  Private Sub ColumnWidthChanged()
    _validationGrid.DisplayTable()
  End Sub

  Private Sub ColumnStyleChanged()
    _validationGrid.DisplayTable()
  End Sub

  Public Sub SetDesigner(ByVal oDesigner As ctlFormDesigner)
    _formDesigner = oDesigner
  End Sub

End Class
