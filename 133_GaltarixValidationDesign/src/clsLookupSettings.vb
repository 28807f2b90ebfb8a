' Exposes a validation button's database lookup configuration to a property grid. Most properties
' read and write straight through to the ICscValidationButton returned by GetValidationButton.
' Init caches the project, class, form and localization collections, then runs InitSettings with
' _loading set, so the button's existing mappings and headers survive. Later changes to
' ConnectionType, DataSource or AllowMultiselect rebuild the Mapping, ColumnHeaders and
' VisibleFields helpers. InitSettings also clears the button's old mapping data and shows only the
' PropertyCommands that fit the current connection type. FieldsMappingEditor opens a modal dialog
' on the Mappings object of the LookupSettings being edited.
Imports System.ComponentModel
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Shared

' This class provides access to the properties that configure a validation button.
<TypeConverter(GetType(AppVersionPropertySorter))> _
Public Class LookupSettings
   Inherits GlobalizedObject

#Region "Member variables"

   ''' <summary>
   ''' Wrapper whose GetValidationButton returns the underlying CscValidationButton; each property
   ''' fetches it again and casts it to ICscValidationButton rather than caching the interface.
   ''' </summary>
   Private _validationButton As ValButton
   Private _cscProject As CscProject
   Private _cscClass As CscClass
   Private _mapping As Mapping
   Private _columnHeaders As ColumnHeaders
   Private _visibleFields As VisibleFields
   ''' <summary>
   ''' Caption localization collections captured once in Init and handed out through the Friend
   ''' properties; they are not refreshed when the connection type changes.
   ''' </summary>
   Private _cscLocaliationsForListCaption As CscLocalizations
   Private _cscLocaliazationsForDialogCaption As CscLocalizations
   ''' <summary>
   ''' Starts as Nothing; GetClassFields and GetFormFields read its OwnerClassId and tabs, so they
   ''' need Init to have run first.
   ''' </summary>
   Private _cscValidationForm As CscValidationForm = Nothing

   ''' <summary>
   ''' The enum drives all visibility and helper logic, while the name is the localized string shown
   ''' in the grid; the ConnectionType setter and SetConnectionType keep the two in step.
   ''' </summary>
   Private _connectiontype As DbLookupSource
   Private _connectiontypename As String

   ''' <summary>
   ''' Same pairing for wildcards: the enum for code, the localized name for display, both set
   ''' through SetWildchards.
   ''' </summary>
   Private _wildcardType As WildcardType
   Private _wildcardTypeName As String
   Private _buttonSettings As clsButtonSettings
   ''' <summary>
   ''' True only during the InitSettings call inside Init, which stops InitSettings from clearing
   ''' mappings, invisible columns and headers already stored on the button.
   ''' </summary>
   Private _loading As Boolean = False

#End Region

   ' Description: Initializes this class.
   ' Parameters:   validationButton - current validation button
   '               buttonSettings - settings of the button
   '               cscValForm - validation form containing the processed validation button
   '               oProject - Cascade project
   '               oClass - class related to the validation form containing the processed validation button
   Public Sub Init(ByVal validationButton As ValButton, ByVal buttonSettings As clsButtonSettings, ByVal cscValForm As CscValidationForm, ByVal oProject As CscProject, ByVal oClass As CscClass)

      ' Fields are assigned before InitSettings because it, and the GetClassFields call inside it,
      ' read _cscProject, _cscValidationForm and _validationButton.
      _validationButton = validationButton
      _cscProject = oProject
      _cscClass = oClass
      _cscValidationForm = cscValForm
      _cscLocaliationsForListCaption = CType(validationButton.GetValidationButton(), ICscValidationButton).ListCaptionLocalizations
      _cscLocaliazationsForDialogCaption = CType(validationButton.GetValidationButton(), ICscValidationButton).DialogCaptionLocalizations
      _buttonSettings = buttonSettings
      ' Copies the button's text localizations into the shared button settings and marks them as
      ' belonging to a DB lookup button.
      _buttonSettings.TextLocalizations = CType(validationButton.GetValidationButton(), ICscValidationButton).TextLocalizations
      _buttonSettings.IsDBLookupButton = True
      ' Wraps the first InitSettings call so that loading a saved button only derives names,
      ' helpers and visibility without wiping its saved configuration.
      _loading = True
      InitSettings()
      _loading = False
      SetResourceManager(My.Resources.clsDBLookupSettings_lng.ResourceManager)
   End Sub

   ' Description: Passes a modification notice on to the button settings
   ' Parameters:   string that contains event information
   Public Sub Modified(ByVal info As String)
      ' Depends on Init having supplied _buttonSettings; before that this would dereference
      ' Nothing.
      _buttonSettings.Modified(info)
   End Sub

#Region "Overridable properties for UI Designer"

   ' Description: The type of database connection for this button.
   <GlobalizedPropertyAttribute("ConnectionType_Name", Description:="ConnectionType_Desc"), TypeConverter(GetType(ConnectionTypes))> _
   <PropertyOrder(0)> _
   <Category("Misc")> _
   Public Property ConnectionType() As String
      Get
         ' Returns the cached localized name rather than reading the button; InitSettings
         ' refreshes it from the button's ConnType on every run.
         Return _connectiontypename
      End Get
      Set(ByVal Value As String)
            _connectiontypename = Value

            ' The value is matched against localized resource strings. A string that matches none
            ' leaves ConnType and _connectiontype unchanged, and the InitSettings call below then
            ' replaces the stored name with the name of the button's actual type.
            If (Value = My.Resources.clsDBLookupSettings_lng.None) Then
               CType(_validationButton.GetValidationButton(), ICscValidationButton).ConnType = CscDBLookupConnectionType.CscDBLookupConnectionUndefined
                _connectiontype = DbLookupSource.None
            ElseIf (Value = My.Resources.clsDBLookupSettings_lng.FuzzyDB) Then
              CType(_validationButton.GetValidationButton(), ICscValidationButton).ConnType = CscDBLookupConnectionType.CscDBLookupConnectionFuzzydb
                _connectiontype = DbLookupSource.FuzzyDb
            ElseIf (Value = My.Resources.clsDBLookupSettings_lng.SQLDatabase) Then
              CType(_validationButton.GetValidationButton(), ICscValidationButton).ConnType = CscDBLookupConnectionType.CscDBLookupConnectionSqlDatabase
                _connectiontype = DbLookupSource.SqlDatabase
            ElseIf (Value = My.Resources.clsDBLookupSettings_lng.Alternatives) Then
              CType(_validationButton.GetValidationButton(), ICscValidationButton).ConnType = CscDBLookupConnectionType.CscDBLookupConnectionAlternatives
                _connectiontype = DbLookupSource.Alternatives
            ElseIf (Value = My.Resources.clsDBLookupSettings_lng.AssociativeSearchDatabase) Then
              CType(_validationButton.GetValidationButton(), ICscValidationButton).ConnType = CscDBLookupConnectionType.CscDBLookupConnectionAssociateSearch
                _connectiontype = DbLookupSource.AssociateSearch
            End If

         ' Assigning DataSource goes through its setter, which already runs InitSettings outside
         ' loading and clears mappings, invisible columns and headers; the explicit call below
         ' then runs InitSettings a second time with the same state.
         Me.DataSource = ""
         InitSettings()

      End Set
   End Property

   ' Description: The name of the selected DataSource for this button.
   <GlobalizedPropertyAttribute("DataSource_Name", Description:="DataSource_Desc")> _
   <Category("Misc")> _
   <PropertyOrder(1)> _
   <TypeConverter(GetType(DataSources))> _
   Public Property DataSource() As String
      Get
         ' Read directly from the button, so it always reflects the stored value rather than a
         ' cached copy.
         Return CType(_validationButton.GetValidationButton(), ICscValidationButton).DataSource
      End Get
      Set(ByVal value As String)
         ' Every assignment, even of the unchanged name, triggers InitSettings. Outside loading,
         ' that discards the button's mappings, invisible columns and column headers and rebuilds
         ' the helpers for the new source.
         CType(_validationButton.GetValidationButton(), ICscValidationButton).DataSource = value
         InitSettings()

      End Set
        End Property

   ' Description: The caption of dialog window for this button.
   <PropertyOrder(2)> _
   <Category("Misc")> _
   <GlobalizedPropertyAttribute("DialogCaption_Name", Description:="DialogCaption_Desc")> _
   <Editor(GetType(clsLocalizations), GetType(System.Drawing.Design.UITypeEditor))> _
   Public Property DialogCaption() As String
      Get
         ' Read straight from the button; the localized variants are edited through the
         ' clsLocalizations editor, not through this string.
         Return CType(_validationButton.GetValidationButton(), ICscValidationButton).DialogCaption
      End Get
      Set(ByVal Value As String)
            ' Empty or whitespace-only captions are rejected before the write, so the button keeps
            ' its previous caption; the check happens before anything is stored.
            If (Value.Trim = String.Empty) Then
                Throw New ArgumentOutOfRangeException(My.Resources.clsDBLookupSettings_lng.DialogCaption_Name, My.Resources.clsDBLookupSettings_lng.Caption_ArgumentOutOfRangeException)
            End If
            CType(_validationButton.GetValidationButton(), ICscValidationButton).DialogCaption = Value
      End Set
    End Property

   ' Description: The caption of the list for this button.
   <PropertyOrder(3)> _
   <Category("Misc")> _
   <GlobalizedPropertyAttribute("ListCaption_Name", Description:="ListCaption_Desc")> _
   <Editor(GetType(clsLocalizations), GetType(System.Drawing.Design.UITypeEditor))> _
   Public Property ListCaption() As String
      Get
        ' Read straight from the button, like DialogCaption.
        Return CType(_validationButton.GetValidationButton(), ICscValidationButton).ListCaption
      End Get
      Set(ByVal Value As String)
            ' Same rule as DialogCaption: a caption that is blank after trimming throws, and the
            ' existing list caption stays.
            If (Value.Trim = String.Empty) Then
                Throw New ArgumentOutOfRangeException(My.Resources.clsDBLookupSettings_lng.ListCaption_Name, My.Resources.clsDBLookupSettings_lng.Caption_ArgumentOutOfRangeException)
            End If
            CType(_validationButton.GetValidationButton(), ICscValidationButton).ListCaption = Value
      End Set
    End Property

   ' Description: The maximum number of records to retrieve for this button. 
   <PropertyOrder(4)> _
   <GlobalizedPropertyAttribute("MaxResult_Name", Description:="MaxResult_Desc")> _
   <Category("Misc")> _
   Public Property MaxResult() As Integer
      Get
        Return CType(_validationButton.GetValidationButton(), ICscValidationButton).MaxResults
      End Get
      Set(ByVal Value As Integer)
            ' For values below 1, the button is forced to 1 and then the exception is raised.
            ' Entering 0 or -5 therefore leaves MaxResults at 1, not at its earlier value.
            If (Value < 1) Then
                CType(_validationButton.GetValidationButton(), ICscValidationButton).MaxResults = 1
                Throw New ArgumentOutOfRangeException("MaxResult", My.Resources.clsDBLookupSettings_lng.MaxResult_ArgumentOutOfRangeException)
            End If

            CType(_validationButton.GetValidationButton(), ICscValidationButton).MaxResults = Value
      End Set
   End Property

   ' Description: The maximum number of records to display for this button
   <GlobalizedPropertyAttribute("MaxDisplayResult_Name", Description:="MaxDisplayResult_Desc")> _
   <PropertyOrder(5)> _
   <Category("Misc")> _
   Public Property MaxDisplayResult() As Integer
      Get
        Return CType(_validationButton.GetValidationButton(), ICscValidationButton).MaxDisplayResults
      End Get
      Set(ByVal Value As Integer)
            ' Same clamp-then-throw as MaxResult: entering 0 stores 1 before the grid sees the
            ' error. The message resource is shared with MaxResult.
            If (Value < 1) Then
                CType(_validationButton.GetValidationButton(), ICscValidationButton).MaxDisplayResults = 1
                Throw New ArgumentOutOfRangeException("MaxDisplayResult", My.Resources.clsDBLookupSettings_lng.MaxResult_ArgumentOutOfRangeException)
            End If

            CType(_validationButton.GetValidationButton(), ICscValidationButton).MaxDisplayResults = Value
      End Set
   End Property

   ' Description: Whether the search is performed incrementally for FuzzyDB data source
   <GlobalizedPropertyAttribute("ShowResultsByStep_Name", Description:="ShowResultsByStep_Desc")> _
   <Category("Misc")> _
   <PropertyOrder(6)> _
   Public Property ShowResultsByStep() As Boolean
      Get
        ' Shown only for FuzzyDb by InitSettings, but read and written regardless of connection
        ' type.
        Return CType(_validationButton.GetValidationButton(), ICscValidationButton).ShowResultsByStep
      End Get
      Set(ByVal Value As Boolean)
            CType(_validationButton.GetValidationButton(), ICscValidationButton).ShowResultsByStep = Value
      End Set
   End Property

   ' Description: Specifies whether the searching query is optimized for precision (numbers of false positives) or for recall (numbers of false negatives)
   <PropertyOrder(7)> _
   <Category("Misc")> _
   <GlobalizedPropertyAttribute("OptimizeForPrecision_Name", Description:="OptimizeForPrecision_Desc")> _
   Public Property OptimizeForPrecision() As Boolean
      Get
        ' Visible only for FuzzyDb connections; the value is stored on the button whatever the
        ' current type.
        Return CType(_validationButton.GetValidationButton(), ICscValidationButton).OptimizeForPrecision
      End Get

      Set(ByVal Value As Boolean)
            CType(_validationButton.GetValidationButton(), ICscValidationButton).OptimizeForPrecision = Value
      End Set
   End Property

   ' Description: The wildcard restriction of this button (None, First, Last, Both)
   <PropertyOrder(8)> _
   <Category("Misc")> _
   <TypeConverter(GetType(Wildcards))> _
   <GlobalizedPropertyAttribute("WildCarts_name", Description:="WildCarts_desc")> _
   Public Property ConfigurableWildcharts() As String
      Get
         ' Returns the cached localized wildcard name that SetWildchards keeps aligned with the
         ' button.
         Return _wildcardTypeName
      End Get
      Set(ByVal Value As String)
            _wildcardTypeName = Value

            ' As with ConnectionType, an unmatched string leaves the button's WildcardType and
            ' _wildcardType unchanged.
            If (Value = My.Resources.clsDBLookupSettings_lng.None) Then
                CType(_validationButton.GetValidationButton(), ICscValidationButton).WildcardType = CscValidationButtonWildcard.CscWildcardUndefined
                _wildcardType = WildcardType.None
            ElseIf (Value = My.Resources.clsDBLookupSettings_lng.First) Then
                CType(_validationButton.GetValidationButton(), ICscValidationButton).WildcardType = CscValidationButtonWildcard.CscWildcardAtFirst
                _wildcardType = WildcardType.First
            ElseIf (Value = My.Resources.clsDBLookupSettings_lng.Last) Then
                CType(_validationButton.GetValidationButton(), ICscValidationButton).WildcardType = CscValidationButtonWildcard.CscWildcardAtLast
                _wildcardType = WildcardType.Last
            ElseIf (Value = My.Resources.clsDBLookupSettings_lng.Both) Then
                CType(_validationButton.GetValidationButton(), ICscValidationButton).WildcardType = CscValidationButtonWildcard.CscWildcardAtBothEnds
                _wildcardType = WildcardType.Both
            End If

            ' Derives the name and enum again from what the button now holds, so an unrecognized
            ' string that was stored above is overwritten by the name of the button's current
            ' wildcard.
            SetWildchards(CType(_validationButton.GetValidationButton(), ICscValidationButton).WildcardType)
      End Set
   End Property

   ' Description: Manages the auto search behavior of the button
   <Category("Misc")> _
   <PropertyOrder(9)> _
   <GlobalizedPropertyAttribute("SearchAsYouType_name", Description:="SearchAsYouType_desc")> _
   Public Property SearchAsYouType() As Boolean
      Get
        ' Visible only for FuzzyDb and AssociateSearch connections (see InitSettings).
        Return CType(_validationButton.GetValidationButton(), ICscValidationButton).SearchAsYouType
      End Get
      Set(ByVal Value As Boolean)
            CType(_validationButton.GetValidationButton(), ICscValidationButton).SearchAsYouType = Value
      End Set
   End Property

   ' Description: The mininum number of characters to enter before searching for matches occurs
   <PropertyOrder(10)> _
   <GlobalizedPropertyAttribute("MinQueryToAllowSearching_name", Description:="MinQueryToAllowSearching_desc")> _
   <Category("Misc")> _
   Public Property MinQueryToAllowSearching() As Integer
      Get
        Return CType(_validationButton.GetValidationButton(), ICscValidationButton).MinQuerySizeToAllowSearch
      End Get
      Set(ByVal Value As Integer)
            ' Values below 1 are clamped to 1 on the button before the exception, so a rejected
            ' entry still changes the stored minimum to 1.
            If (Value < 1) Then
                CType(_validationButton.GetValidationButton(), ICscValidationButton).MinQuerySizeToAllowSearch = 1
                Throw New ArgumentOutOfRangeException("Minimum Search Characters", My.Resources.clsDBLookupSettings_lng.MinQueryToAllowSearching_ArgumentOutOfRangeException)
            End If
            CType(_validationButton.GetValidationButton(), ICscValidationButton).MinQuerySizeToAllowSearch = Value
      End Set
   End Property

   ' Description: Specifies whether user can select multiple results and put them in array field
   <GlobalizedPropertyAttribute("AllowMultiselect_name", Description:="AllowMultiselect_desc")> _
   <Category("Misc")> _
   <PropertyOrder(11)> _
   Public Property AllowMultiselect() As Boolean
      Get
        ' Only SQL connections show this property; InitSettings forces it to False for every other
        ' type when settings are reset.
        Return CType(_validationButton.GetValidationButton(), ICscValidationButton).AllowMultiselect
      End Get
      Set(ByVal Value As Boolean)

            ' Mappings are cleared first because the mapping keys change with this flag: plain
            ' field names when off, "TableField:Column" entries when on. Old keys would no longer
            ' match.
            CType(_validationButton.GetValidationButton(), ICscValidationButton).ClearMappings()
            CType(_validationButton.GetValidationButton(), ICscValidationButton).AllowMultiselect = Value
            ' Must come after the flag is set, because GetClassFields reads AllowMultiselect to
            ' decide which fields to list.
            _mapping = New Mapping(Me, _validationButton, _connectiontype, DataSource, _cscProject, _cscClass, GetClassFields())
      End Set
    End Property

   ' Description: The mapping between class fields and the database
   <PropertyOrder(12)> _
   <Category("Misc")> _
   <GlobalizedPropertyAttribute("Mappings_Name", Description:="Mappings_Desc")> _
   <Editor(GetType(FieldsMappingEditor), GetType(System.Drawing.Design.UITypeEditor))> _
   Public Property Mappings() As Mapping

      Get
         ' Returns the helper that InitSettings or AllowMultiselect last built;
         ' FieldsMappingEditor edits this object.
         Return _mapping
      End Get
      Set(ByVal Value As Mapping)
         ' Replaces only the cached helper; nothing is written to the button here.
         _mapping = Value
      End Set
    End Property

   ' Description: The headers for each column in the database table.
   <Editor(GetType(ColumnHeadersEditor), GetType(System.Drawing.Design.UITypeEditor))> _
   <GlobalizedPropertyAttribute("ColumnHeaders_Name", Description:="ColumnHeaders_Desc")> _
   <PropertyOrder(13)> _
   <Category("Misc")> _
   Public Property ColumnHeaders() As ColumnHeaders
      Get
         ' Rebuilt by InitSettings for the current data source; the setter only swaps the cached
         ' object.
         Return _columnHeaders
      End Get
      Set(ByVal value As ColumnHeaders)
         _columnHeaders = value
        End Set
    End Property

   ' Description: Which columns from a table of the database are visible
   <GlobalizedPropertyAttribute("VisibleFields_name", Description:="VisibleFields_desc")> _
   <Editor(GetType(VisibleFieldsEditor), GetType(System.Drawing.Design.UITypeEditor))> _
   <PropertyOrder(14)> _
   <Category("Misc")> _
   Public Property VisibleFields() As VisibleFields

      Get
         ' Rebuilt by InitSettings with the current connection type and data source.
         Return _visibleFields
      End Get
      Set(ByVal Value As VisibleFields)
         _visibleFields = Value
      End Set
   End Property

#End Region
   Friend ReadOnly Property Name() As String
      Get
         ' Passed through from the wrapper so helper classes built with Me can identify the
         ' button.
         Return _validationButton.Name
      End Get
   End Property

   Friend ReadOnly Property DialogCaptionLocalizations() As CscLocalizations

      Get
         ' The collection captured in Init, not read again from the button.
         Return _cscLocaliazationsForDialogCaption
      End Get

   End Property

   Friend ReadOnly Property ListCaptionLocalizations() As CscLocalizations

      Get
         Return _cscLocaliationsForListCaption
      End Get

   End Property

#Region "Private helper methods"

   ' Description: Initializes the database settings.
   Private Sub InitSettings()
      ' Runs from Init with _loading set, and from the ConnectionType and DataSource setters
      ' without it. The order is: reset stored data, sync cached names, rebuild helpers, update
      ' visibility.
      Dim objValButton As CscValidationButton
      objValButton = _validationButton.GetValidationButton()

      ' A new connection type or data source invalidates the column-based configuration, so it is
      ' wiped. Multiselect is turned off for non-SQL types because only SQL exposes it (see
      ' AllowMultiselect visibility below).
      If Not (_loading) Then
         CType(objValButton, ICscValidationButton).ClearMappings()
         CType(objValButton, ICscValidationButton).InvisibleColumns = String.Empty
         CType(objValButton, ICscValidationButton).ClearColumnHeaders()
         ' By this point the ConnectionType setter has already updated _connectiontype, so the
         ' test uses the newly chosen type.
         If (_connectiontype <> DbLookupSource.SqlDatabase) Then
            CType(objValButton, ICscValidationButton).AllowMultiselect = False
        End If
      End If

      ' SetConnectionType assigns both cached fields from the button and returns the name, so
      ' _connectiontype is current before the helpers below are built.
      _connectiontypename = SetConnectionType(CType(objValButton, ICscValidationButton).ConnType)
        _wildcardTypeName = SetWildchards(CType(objValButton, ICscValidationButton).WildcardType)

        ' GetClassFields depends on the AllowMultiselect value possibly reset above, so the
        ' Mapping is built only after that reset.
        _mapping = New Mapping(Me, _validationButton, _connectiontype, DataSource, _cscProject, _cscClass, GetClassFields())
        _columnHeaders = New ColumnHeaders(Me, _cscProject, DataSource, objValButton)
        _visibleFields = New VisibleFields(Me, _validationButton, _connectiontype, DataSource, _cscProject)

      ' Visibility is adjusted only when the command collection has entries; with none, only the
      ' data and helpers are refreshed.
      If PropertyCommands.Count > 0 Then

            PropertyCommands.ItemByName("AllowMultiselect").Visible = _connectiontype = DbLookupSource.SqlDatabase

            PropertyCommands.ItemByName("DialogCaption").Visible = Not (_connectiontype = DbLookupSource.None)
            PropertyCommands.ItemByName("ListCaption").Visible = Not (_connectiontype = DbLookupSource.None)
            PropertyCommands.ItemByName("DataSource").Visible = Not (_connectiontype = DbLookupSource.None)
            ' Mappings need both a connection and a chosen data source; with ConnectionType None
            ' or an empty DataSource the editor is hidden.
            PropertyCommands.ItemByName("Mappings").Visible = Not (_connectiontype = DbLookupSource.None) And Not (CType(objValButton, ICscValidationButton).DataSource = String.Empty)

            PropertyCommands.ItemByName("ColumnHeaders").Visible = Not (_connectiontype = DbLookupSource.FuzzyDb) And _
                                                                   Not (CType(objValButton, ICscValidationButton).DataSource = String.Empty)


        ' Compares the localized name, which SetConnectionType has just aligned with the enum, so
        ' this is equivalent to testing for DbLookupSource.Alternatives.
        If _connectiontypename = My.Resources.clsDBLookupSettings_lng.Alternatives Then
            PropertyCommands.ItemByName("MaxResult").Visible = False
            PropertyCommands.ItemByName("MaxDisplayResult").Visible = False
            PropertyCommands.ItemByName("ShowResultsByStep").Visible = False
            PropertyCommands.ItemByName("OptimizeForPrecision").Visible = False
            PropertyCommands.ItemByName("ColumnHeaders").Visible = False
        Else
                ' Example: FuzzyDb with data source "X" shows MaxResult, MaxDisplayResult,
                ' ShowResultsByStep, OptimizeForPrecision and ColumnHeaders; SqlDatabase shows
                ' MaxResult and ColumnHeaders but hides the three FuzzyDb-only options.
                PropertyCommands.ItemByName("MaxResult").Visible = Not (_connectiontype = DbLookupSource.None)
                PropertyCommands.ItemByName("MaxDisplayResult").Visible = _connectiontype = DbLookupSource.FuzzyDb
                PropertyCommands.ItemByName("ShowResultsByStep").Visible = _connectiontype = DbLookupSource.FuzzyDb
                PropertyCommands.ItemByName("OptimizeForPrecision").Visible = _connectiontype = DbLookupSource.FuzzyDb
            PropertyCommands.ItemByName("ColumnHeaders").Visible = Not (_connectiontype = DbLookupSource.None) And _
                                                                   Not (CType(objValButton, ICscValidationButton).DataSource = String.Empty)
        End If

            ' Wildcards apply only to SQL sources. VisibleFields additionally needs a data source,
            ' since its column list comes from it.
            If (_connectiontype = DbLookupSource.SqlDatabase) Then
                PropertyCommands.ItemByName("ConfigurableWildcharts").Visible = True
                If (CType(_validationButton.GetValidationButton(), ICscValidationButton).DataSource <> String.Empty) Then
                    PropertyCommands.ItemByName("VisibleFields").Visible = True
                Else
                    PropertyCommands.ItemByName("VisibleFields").Visible = False
            End If
            Else
                PropertyCommands.ItemByName("ConfigurableWildcharts").Visible = False
                PropertyCommands.ItemByName("VisibleFields").Visible = False
            End If

            ' Incremental search settings are shown for FuzzyDb and AssociateSearch only; SQL,
            ' Alternatives and None hide them.
            If (_connectiontype = DbLookupSource.FuzzyDb Or _connectiontype = DbLookupSource.AssociateSearch) Then
                PropertyCommands.ItemByName("SearchAsYouType").Visible = True
                PropertyCommands.ItemByName("MinQueryToAllowSearching").Visible = True
            Else
                PropertyCommands.ItemByName("SearchAsYouType").Visible = False
                PropertyCommands.ItemByName("MinQueryToAllowSearching").Visible = False
            End If

      End If

   End Sub


   ''' <summary>
   ''' Builds the field list for Mapping. With multiselect off, it holds only non-table fields keyed
   ''' by name; with it on, only table columns keyed "Field:ColumnDisplayName". Each value is True
   ''' when the field appears on the validation form.
   ''' </summary>
   Private Function GetClassFields() As Dictionary(Of String, Boolean)

      ' Copied into a list so the membership checks below can use Contains; duplicate names from
      ' the form do no harm here.
      Dim res As List(Of String) = New List(Of String)(GetFormFields())
      ' The class comes from the form's OwnerClassId, not from the _cscClass passed to Init.
      Dim oClass As CscClass = CType(_cscProject, ICscProject).ClassByID(CType(_cscValidationForm, ICscValidationForm).OwnerClassId)
      Dim ar As Dictionary(Of String, Boolean) = New Dictionary(Of String, Boolean)
      Dim tmpTable As CscTableModel
      Dim tmpCol As CscModelColumn
      Dim tmplocalisation As String

      For i As Integer = 0 To CType(oClass.Fields, ICscFieldDefs).Count - 1

         Dim field As CscFieldDef = CType(oClass.Fields, ICscFieldDefs).ItemByIndex(i)
         Dim fieldName As String = CType(field, ICscFieldDef).Name

         If CType(field, ICscFieldDef).FieldType = CscExtractionFieldType.CscFieldTypeTable Then

               ' Example with multiselect on: table field "Items" whose model has columns
               ' displayed as "Qty" and "Price", placed on the form, gives {"Items:Qty": True,
               ' "Items:Price": True}.
               If (AllowMultiselect) Then
                  If Not String.IsNullOrEmpty(CType(field, ICscFieldDef).TableModelName) Then
                     tmpTable = CType(_cscProject, ICscProject).TableModels.ItemByName(CType(field, ICscFieldDef).TableModelName)

                     ' A table field with a model name that does not resolve to a table model adds
                     ' no entries.
                     If Not tmpTable Is Nothing Then
                        For j As Integer = 0 To CType(tmpTable.ModelColumns, ICscModelColumns).Count - 1
                           tmpCol = CType(tmpTable.ModelColumns, ICscModelColumns).ItemByIndex(j)

                           ' Uses the default display-name localization of the global column
                           ' behind each model column, so two columns sharing that name under one
                           ' field would produce the same key.
                           tmplocalisation = CType(CType(_cscProject, ICscProject).GlobalColumns.ItemByID(CType(tmpCol, ICscModelColumn).GlobalColumnID), ICscGlobalColumn).DisplayNameLocalizations.Default
                           ' Dictionary.Add throws ArgumentException on a repeated key, so such
                           ' duplicate column names make the whole call fail.
                           ar.Add(CType(field, ICscFieldDef).Name & ":" & tmplocalisation, res.Contains(CType(field, ICscFieldDef).Name))

                        Next

                     End If

                  End If
               End If

            Else

               ' Example with multiselect off: fields "Invoice" (on the form) and "Date" (not on
               ' it) give {"Invoice": True, "Date": False}; table fields are skipped.
               If Not (AllowMultiselect) Then
                  ar.Add(fieldName, res.Contains(fieldName))
               End If

            End If

         Next

         Return ar

    End Function

   ''' <summary>
   ''' Collects the field names bound on each validation tab in this order: fields inside groups,
   ''' loose fields, then tables. A name placed twice appears twice, which only matters for the
   ''' Contains test in GetClassFields.
   ''' </summary>
   Private Function GetFormFields() As IEnumerable(Of String)

      Dim ar As List(Of String) = New List(Of String)
      Dim valTab As CscValidationTab

      For i As Integer = 0 To CType(_cscValidationForm, ICscValidationForm).ValidationTabs.Count - 1
         valTab = CType(_cscValidationForm, ICscValidationForm).ValidationTabs.ItemByIndex(i)

         For j As Integer = 0 To CType(valTab.ValidationGroups, ICscValidationGroups).Count - 1
            For k As Integer = 0 To CType(CType(valTab.ValidationGroups, ICscValidationGroups).ItemByIndex(j).ValidationFields, ICscValidationFields).Count - 1
               ar.Add(CType(CType(valTab.ValidationGroups, ICscValidationGroups).ItemByIndex(j).ValidationFields, ICscValidationFields).ItemByIndex(k).FieldName)
            Next
         Next

         For j As Integer = 0 To CType(valTab.ValidationFields, ICscValidationFields).Count - 1
            ar.Add(CType(valTab.ValidationFields, ICscValidationFields).ItemByIndex(j).FieldName)
         Next

         For j As Integer = 0 To CType(valTab.ValidationTables, ICscValidationTables).Count - 1
            ar.Add(CType(valTab.ValidationTables, ICscValidationTables).ItemByIndex(j).FieldName)
         Next
      Next

      ' Returned as an array; callers only enumerate it.
      Return ar.ToArray

    End Function

   ''' <summary>
   ''' Maps the button's enum to both cached fields and returns the name. A value outside the five
   ''' handled cases leaves the previous name and enum in place and returns the old name.
   ''' </summary>
   Private Function SetConnectionType(ByVal connectiontype As CscDBLookupConnectionType) As String

        If (connectiontype = CscDBLookupConnectionType.CscDBLookupConnectionUndefined) Then

            _connectiontypename = My.Resources.clsDBLookupSettings_lng.None
            _connectiontype = DbLookupSource.None
        ElseIf (connectiontype = CscDBLookupConnectionType.CscDBLookupConnectionFuzzydb) Then

            _connectiontypename = My.Resources.clsDBLookupSettings_lng.FuzzyDB
            _connectiontype = DbLookupSource.FuzzyDb
        ElseIf (connectiontype = CscDBLookupConnectionType.CscDBLookupConnectionSqlDatabase) Then

            _connectiontypename = My.Resources.clsDBLookupSettings_lng.SQLDatabase
            _connectiontype = DbLookupSource.SqlDatabase
        ElseIf (connectiontype = CscDBLookupConnectionType.CscDBLookupConnectionAlternatives) Then

            _connectiontypename = My.Resources.clsDBLookupSettings_lng.Alternatives
            _connectiontype = DbLookupSource.Alternatives
        ElseIf (connectiontype = CscDBLookupConnectionType.CscDBLookupConnectionAssociateSearch) Then

            _connectiontypename = My.Resources.clsDBLookupSettings_lng.AssociativeSearchDatabase
            _connectiontype = DbLookupSource.AssociateSearch
      End If

        Return _connectiontypename
    End Function

    ''' <summary>
    ''' Same mapping for wildcards. It is used both to initialize and to undo unmatched strings in
    ''' ConfigurableWildcharts, and it returns the previous name for an unhandled enum value.
    ''' </summary>
    Private Function SetWildchards(ByVal wildcardType As CscValidationButtonWildcard) As String

       If (wildcardType = CscValidationButtonWildcard.CscWildcardUndefined) Then

            _wildcardTypeName = My.Resources.clsDBLookupSettings_lng.None
            _wildcardType = WildcardType.None
        ElseIf (wildcardType = CscValidationButtonWildcard.CscWildcardAtFirst) Then

            _wildcardTypeName = My.Resources.clsDBLookupSettings_lng.First
            _wildcardType = WildcardType.First
        ElseIf (wildcardType = CscValidationButtonWildcard.CscWildcardAtLast) Then

            _wildcardTypeName = My.Resources.clsDBLookupSettings_lng.Last
            _wildcardType = WildcardType.Last
        ElseIf (wildcardType = CscValidationButtonWildcard.CscWildcardAtBothEnds) Then

            _wildcardTypeName = My.Resources.clsDBLookupSettings_lng.Both
            _wildcardType = WildcardType.Both
      End If

      Return _wildcardTypeName
   End Function

#End Region

#Region "Accessors"

   ' Description: The source of the database connection.
   <Browsable(False)> _
   Public ReadOnly Property DataSourceType() As DbLookupSource
      Get
         ' Hidden from the grid; exposes the cached enum that helper classes and visibility logic
         ' key on.
         Return _connectiontype
      End Get
   End Property

   ' Description: The Cascade project.
   <Browsable(False)> _
   Public ReadOnly Property CscProject() As CscProject
      Get
         ' Hidden accessor for the project passed to Init.
         Return _cscProject
      End Get
   End Property

   ' Description: The Cascade class.
   <Browsable(False)> _
   Public ReadOnly Property CscClass() As CscClass
      Get
         ' Returns the class given to Init, which may differ from the form's owner class that
         ' GetClassFields uses.
         Return _cscClass
      End Get
   End Property

#End Region


   ''' <summary>
   ''' Enum counterpart of the string property ConfigurableWildcharts, kept out of the grid; the two
   ''' names differ by one letter and are separate members.
   ''' </summary>
   <Browsable(False)> _
   Public ReadOnly Property ConfigurableWildchards() As WildcardType


      Get
         Return _wildcardType
      End Get
   End Property

End Class
' This class provides a custom editor for the Mappings property of the LookupSettings class.
Public Class FieldsMappingEditor
   Inherits System.Drawing.Design.UITypeEditor

   ' Description: Calls the dialog used to edit the Mappings property.
   ' Parameters: context - the formatting context.
   '             provider - the service provider.
   '             value - the Mappings property from the LookupSettings class.
   ' Return Value: The passed value.
    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object

       ' Runs the dialog only with a context, an instance and a provider. The instance is cast to
       ' LookupSettings, so any other instance type raises InvalidCastException. The dialog
       ' receives the instance's current Mappings rather than the passed value.
       If Not context Is Nothing AndAlso Not (context.Instance Is Nothing) AndAlso Not (provider Is Nothing) Then
           Dim fld As Mapping = CType(context.Instance, LookupSettings).Mappings
           dlgFieldsEditor.Execute(fld)
        End If

       ' The incoming value is returned as is, so the grid gets no replacement object from this
       ' editor.
       Return value
   End Function

   ' Description: Overrides the UITypeEditor.GetEditStyle method.
   ' Parameters: Formatting context.
   ' Return Value: The editing style for the Mappings property.
    Public Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
      ' The modal ellipsis button is offered only when an instance exists; otherwise the base
      ' UITypeEditor style is used, which is None.
      If Not context Is Nothing AndAlso Not (context.Instance Is Nothing) Then
         Return System.Drawing.Design.UITypeEditorEditStyle.Modal
      End If

      Return MyBase.GetEditStyle(context)
    End Function

End Class
