' Wraps one validation table column so it can be edited in a property grid, and supplies a
' collection editor dialog that lists the columns of a validation table. TableColumn passes each
' read and write straight through to the wrapped CscValidationTableColumn, raising events when the
' width or style changes. It rebuilds its combo box settings whenever the style changes, so they
' exist only for combobox columns. TableColumnCollectionEditor calls Initialize on every column
' before the dialog opens, restyles the dialog, and uses property grid events to expand the combo
' settings, refresh the grid and mark the designer modified.
Imports Galtarix.Shared
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.Project.CscValidationTableColumnStyle
Imports System.Windows.Forms
Imports System.ComponentModel

Public Class TableColumn
   Inherits Galtarix.Shared.GlobalizedObject

   ''' <summary>
   ''' Holds the last style text. It starts as the enum name "Standard", not the localized text, and
   ''' only the Style getter replaces it with localized text.
   ''' </summary>
   Private _style As String
   Private ReadOnly _cscProject As CscProject
   Private ReadOnly _cscValidationTableColumn As CscValidationTableColumn
   Private _formDesigner As ctlFormDesigner
   ''' <summary>
   ''' Nothing for columns that are not comboboxes once InitializeComboSettings has run.
   ''' </summary>
   Private _comboSettings As New clsComboSettings
   Public Event ColumnWidthChanged()
   Public Event ColumnStyleChanged()

   <Browsable(False)>
   Public Property Designer() As ctlFormDesigner
      Get
         Return _formDesigner
      End Get

      Set(ByVal value As ctlFormDesigner)
         _formDesigner = value
      End Set
   End Property

   Public Sub New(ByVal oProject As CscProject, ByVal oValColumn As CscValidationTableColumn)
      _cscProject = oProject
      _cscValidationTableColumn = oValColumn
      _style = CscValidationTableColumnStyle.Standard.ToString()
      ' The GlobalizedProperty attributes below name resource keys that are looked up through this
      ' resource manager.
      SetResourceManager(My.Resources.clsTableSettings_lng.ResourceManager)
   End Sub

   ''' <summary>
   ''' Must run before the column is shown, so that the combo settings match the stored style and
   ''' the "ComboBoxSettings" grid entry is visible only for combobox columns.
   ''' </summary>
   Public Sub Initialize()
      InitializeComboSettings()
      PropertyCommands.ItemByName("ComboBoxSettings").Visible = (_cscValidationTableColumn.ColumnStyle = CscValidationTableColumnStyle.Combobox)
   End Sub

   ''' <summary>
   ''' The collection editor's list uses this text, and the list box handlers put it into the
   ''' properties label. For example, a column whose default display name is Amount reads as the
   ''' Column resource text followed by "Amount" in quotes.
   ''' </summary>
   Public Overrides Function ToString() As String
      Return My.Resources.clsTableSettings_lng.Column & " """ & _cscProject.GlobalColumns.ItemByID(_cscValidationTableColumn.ColumnID).DisplayNameLocalizations.[Default] & """"
   End Function

   <GlobalizedProperty("ColumnName", _
      Cat:="KatMisc", _
      Description:="ColumnNameDescription"), [ReadOnly](True)> _
   Public ReadOnly Property ColumnName() As String
      Get
         Return _cscProject.GlobalColumns.ItemByID(_cscValidationTableColumn.ColumnID).DisplayNameLocalizations.[Default]
      End Get
   End Property

   <GlobalizedProperty("ReadOnly", _
      Cat:="KatMisc", _
      Description:="ReadOnlyDescription")> _
   Public Property RO() As Boolean
      Get
         Return _cscValidationTableColumn.ReadOnly
      End Get
      Set(ByVal value As Boolean)
         _cscValidationTableColumn.ReadOnly = value
      End Set
   End Property

   <GlobalizedProperty("ColumnWidth", _
      Cat:="KatMisc", _
      Description:="ColumnWidthDescription")> _
   Public Property ColumnWidth() As Integer
      Get
         Return _cscValidationTableColumn.ColumnWidth
      End Get
      Set(ByVal value As Integer)
         ' Widths below 20 are ignored without raising an event: 15 leaves the old width in place,
         ' while 20 is stored.
         If value < 20 Then Return
         _cscValidationTableColumn.ColumnWidth = value
         RaiseEvent ColumnWidthChanged()
      End Set
   End Property

   <GlobalizedProperty("Style", _
      Cat:="KatMisc", _
      Description:="StyleDescription"), _
   TypeConverter(GetType(TableColumnStyles))> _
   Public Property Style() As String
      Get
         ' Turns the stored enum into localized text for the grid. An enum value outside these
         ' three returns whatever _style last held.
         Select Case _cscValidationTableColumn.ColumnStyle
            Case CscValidationTableColumnStyle.Standard
               _style = My.Resources.clsTableSettings_lng.CscValidationTableColumnStyleStandard
            Case CscValidationTableColumnStyle.Checkbox
               _style = My.Resources.clsTableSettings_lng.CscValidationTableColumnStyleCheckbox
            Case CscValidationTableColumnStyle.Combobox
               _style = My.Resources.clsTableSettings_lng.CscValidationTableColumnStyleCombobox
         End Select
         Return _style
      End Get
      Set(ByVal value As String)
         _style = value
         ' The grid sends back localized text, so the value is matched against the same resource
         ' strings. Text that matches none of them is still kept in _style, but ColumnStyle stays
         ' unchanged.
         Select Case value
            Case My.Resources.clsTableSettings_lng.CscValidationTableColumnStyleStandard
               _cscValidationTableColumn.ColumnStyle = CscValidationTableColumnStyle.Standard
            Case My.Resources.clsTableSettings_lng.CscValidationTableColumnStyleCheckbox
               _cscValidationTableColumn.ColumnStyle = CscValidationTableColumnStyle.Checkbox
            Case My.Resources.clsTableSettings_lng.CscValidationTableColumnStyleCombobox
               _cscValidationTableColumn.ColumnStyle = CscValidationTableColumnStyle.Combobox
         End Select
         ' Handlers run before the combo settings are rebuilt, so during the event they still see
         ' the old settings object.
         RaiseEvent ColumnStyleChanged()
         InitializeComboSettings()
         PropertyCommands.ItemByName("ComboBoxSettings").Visible = (_cscValidationTableColumn.ColumnStyle = CscValidationTableColumnStyle.Combobox)

      End Set
   End Property

   <GlobalizedProperty("Combo", _
      Cat:="KatMisc", _
      Description:="ComboDescription")> _
   Public Property ComboBoxSettings As clsComboSettings
      Set(ByVal value As clsComboSettings)
         _comboSettings = value
      End Set
      Get
         Return _comboSettings
      End Get
   End Property

   ''' <summary>
   ''' EndInit is called before Init with the project and the column's stored combo settings. Any
   ''' value set earlier through ComboBoxSettings is replaced here or cleared to Nothing.
   ''' </summary>
   Private Sub InitializeComboSettings()
      If _cscValidationTableColumn.ColumnStyle = CscValidationTableColumnStyle.Combobox Then
         _comboSettings = New clsComboSettings
         _comboSettings.EndInit()
         _comboSettings.Init(_cscProject, _cscValidationTableColumn.ComboSettings)
      Else
         _comboSettings = Nothing
      End If
   End Sub

End Class


''' <summary>
''' Shows the table's columns in a dialog whose edits go straight into the wrapped column objects.
''' The add, remove, move and OK buttons are hidden, and Cancel is relabeled "OK" to close the
''' dialog.
''' </summary>
Public Class TableColumnCollectionEditor
   Inherits System.ComponentModel.Design.CollectionEditor
   Public Sub New()
      MyBase.New(GetType(List(Of TableColumn)))
   End Sub

   Private _propertyGrid As PropertyGrid = Nothing
   ''' <summary>
   ''' The grid's active control, captured when the form is built and passed to
   ''' ctlFormDesigner.ExpandType.
   ''' </summary>
   Private _gridView As Object = Nothing
   ''' <summary>
   ''' Set when the grid gets a new selected object, and cleared after the next grid item change has
   ''' expanded the combo settings once.
   ''' </summary>
   Private _expandType As Boolean = False

   ''' <summary>
   ''' Customizes the columns collection editor
   ''' Collection form redesign: hides the add, remove, move and OK buttons
   ''' </summary>
   Protected Overrides Function CreateCollectionForm() As System.ComponentModel.Design.CollectionEditor.CollectionForm
      ' The named buttons are searched in three places: the second and seventh children of the
      ' form's top TableLayoutPanel, and the panel's direct children. These indices follow the
      ' layout of the base CollectionForm.
      Dim buttonsToRemove As New ArrayList(New String() {"removeButton", "addButton", "upButton", "downButton", "okButton"})
      Dim form As CollectionForm = MyBase.CreateCollectionForm()
      form.Text = My.Resources.clsTableSettings_lng.CollectionDialogCaption

      For Each controlLayer As Control In DirectCast(form.Controls(0), TableLayoutPanel).Controls(1).Controls
         If buttonsToRemove.Contains(controlLayer.Name) Then
            controlLayer.Visible = False
         End If
      Next

      For Each c As Control In DirectCast(form.Controls(0), TableLayoutPanel).Controls(6).Controls
         If buttonsToRemove.Contains(c.Name) Then
            c.Visible = False
         End If
         If c.[Name] = "cancelButton" Then
            c.Text = "OK"
         End If
      Next

      For Each controlLayer As Control In DirectCast(form.Controls(0), TableLayoutPanel).Controls
         If buttonsToRemove.Contains(controlLayer.Name) Then
            controlLayer.Visible = False
         End If
         If controlLayer.Name = "membersLabel" Then
            controlLayer.Text = My.Resources.clsTableSettings_lng.membersLabel
         End If
         If controlLayer.Name = "propertiesLabel" Then
            controlLayer.Text = My.Resources.clsTableSettings_lng.propertiesLabel
         End If
         If controlLayer.Name = "propertyBrowser" Then
            ' The grid and its event handlers are captured here, when the form is built, and
            ' EditValue detaches the handlers again after the dialog closes.
            _propertyGrid = controlLayer
            _gridView = _propertyGrid.ActiveControl
            _propertyGrid.ToolbarVisible = False
            _propertyGrid.HelpVisible = True
            AddHandler _propertyGrid.SelectedObjectsChanged, _
               AddressOf propGrid_SelectedObjectsChanged
            AddHandler _propertyGrid.SelectedGridItemChanged, _
               AddressOf propGrid_SelectedGridItemChanged
            AddHandler _propertyGrid.PropertyValueChanged, _
               AddressOf propGrid_PropertyValueChanged
         End If
         If controlLayer.Name = "listbox" Then
            Dim lb As ListBox = controlLayer
            AddHandler lb.SelectedIndexChanged, AddressOf Listbox_SelectedIndexChanged
            AddHandler lb.Invalidated, AddressOf Listbox_Invalidated
         End If
      Next

      Return form
   End Function
   Public Overrides Function EditValue(ByVal editContext As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
      ' Each column is initialized first so that its combo settings and the visibility of the
      ' ComboBoxSettings entry are correct before the base editor shows the grid.
      If value IsNot Nothing Then
         For Each tc As TableColumn In DirectCast(value, IEnumerable)
            tc.Initialize()
         Next
      End If
      Dim returnValue As Object = MyBase.EditValue(editContext, provider, value)
      RemoveHandler _propertyGrid.SelectedObjectsChanged, _
         AddressOf propGrid_SelectedObjectsChanged
      RemoveHandler _propertyGrid.SelectedGridItemChanged, _
         AddressOf propGrid_SelectedGridItemChanged
      RemoveHandler _propertyGrid.PropertyValueChanged, _
         AddressOf propGrid_PropertyValueChanged
      Return returnValue
   End Function

   Private Sub propGrid_SelectedObjectsChanged(ByVal sender As Object, _
                                               ByVal e As EventArgs)
      _expandType = True
   End Sub

   Private Sub propGrid_SelectedGridItemChanged(ByVal sender As Object, _
                                                ByVal e As SelectedGridItemChangedEventArgs)
      If _expandType Then
         ctlFormDesigner.ExpandType(GetType(clsComboSettings), _gridView)
         _expandType = False
      End If
   End Sub

   Private Sub propGrid_PropertyValueChanged(ByVal sender As Object, _
                                             ByVal e As PropertyValueChangedEventArgs)
      ' Only a real change refreshes the grid, which picks up the changed ComboBoxSettings
      ' visibility, and marks the form designer modified. The selected column must have its
      ' Designer set.
      If Not e.ChangedItem.Value.Equals(e.OldValue) Then
         _propertyGrid.Refresh()
         Dim tableColumn As TableColumn = DirectCast(DirectCast(sender, PropertyGrid).SelectedObject, TableColumn)
         tableColumn.Designer.SetModified()
      End If
      ' A style change replaces the combo settings object, so it is expanded again here.
      If e.ChangedItem.PropertyDescriptor.Name = "Style" Then
         ctlFormDesigner.ExpandType(GetType(clsComboSettings), _gridView)
      End If

   End Sub

   Private Sub Listbox_SelectedIndexChanged(sender As Object, e As EventArgs)
      Dim lbx As ListBox = sender
      ' Without a selection the properties label keeps its current text.
      If lbx.SelectedItem Is Nothing Then Return
      lbx.Parent.Controls("propertiesLabel").Text = String.Format(My.Resources.clsTableSettings_lng.properties, lbx.SelectedItem.ToString())
   End Sub

   Private Sub Listbox_Invalidated(sender As Object, e As InvalidateEventArgs)
      Dim lbx As ListBox = sender
      ' On redraw, the label is set from the first item, and an empty list leaves it unchanged.
      If lbx.Items.Count = 0 Then Return
      lbx.Parent.Controls("propertiesLabel").Text = String.Format(My.Resources.clsTableSettings_lng.properties, lbx.Items.Item(0).ToString())
   End Sub
End Class
