Imports Galtarix.Mailroom.Common
Imports Galtarix.Capture.BatchDef
Imports Galtarix.Cascade.Project
Imports Galtarix.Mailroom.Logger
Imports Galtarix.Mailroom.Logger.BatchLogger

''' <summary>
''' One instance holds all mappings of one document class. Plain fields and tables share a single
''' list keyed by the lowercased AC name.
''' </summary>
Public Class ACDocClassFieldMapping

    Private m_sDocClassName As String
    Private m_sClsResultField As String

    ''' <summary>
    ''' all field mappings for the given doc class including table mappings
    ''' </summary>
    Private m_oFieldMappings As DiagnosticSortedList(Of String, ACFieldMapping) = New DiagnosticSortedList(Of String, ACFieldMapping)

    ''' <summary>
    ''' constructor used for the setup interface
    ''' </summary>
    ''' <param name="sDocClassName">AC Doc class</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal sDocClassName As String)
        ' Only the name is set here. The mapping list starts empty and is filled by the caller or
        ' the CSS setters.
        LogDebug("ACDocClassFieldMapping", "CTOR", "Constructor used for the setup interface for not created document classes", MethodStartEnd.Start, False)

        m_sDocClassName = sDocClassName
        m_oFieldMappings = New DiagnosticSortedList(Of String, ACFieldMapping)
        LogDebug("ACDocClassFieldMapping", "CTOR", "Constructor used for the setup interface for not created document classes", MethodStartEnd.[End], False)
    End Sub

    ''' <summary>
    ''' constructor used for the runtime interface
    ''' </summary>
    ''' <param name="oACDocClass">AC documentclass object</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal oACDocClass As ACDocClass)
        LogDebug("ACDocClassFieldMapping", "CTOR", "Constructor used for the runtime interface", MethodStartEnd.Start, False)

        m_sDocClassName = oACDocClass.Name
        m_oFieldMappings = New DiagnosticSortedList(Of String, ACFieldMapping)

        ' In the runtime constructor neither ExistsInAC nor Verify is set, so both stay False.
        Dim oIndexFields As DiagnosticSortedList(Of String, ACIndexFieldDefinition) = oACDocClass.IndexFields
        For nFieldIndex As Integer = 0 To oIndexFields.Count - 1
            Dim oFieldDef As ACIndexFieldDefinition = oIndexFields.Values(nFieldIndex)
            'If the field is not in a table, create a mapping object for the field
            If Not oFieldDef.IsTableColumn() Then
                Dim oFieldMapping As ACFieldMapping = New ACFieldMapping
                oFieldMapping.ACFieldName = oFieldDef.Name
                ' Keys are lowercased names, so two fields whose names differ only by case fall on
                ' the same key.
                m_oFieldMappings.Add(oFieldMapping.ACFieldName.ToLower, oFieldMapping)
            Else
                'If the field is in a table, check if the mapping object for the table already exists
                'If the table mapping object was not yet created, create it
                If Not m_oFieldMappings.ContainsKey(oFieldDef.TableName.ToLower()) Then
                    Dim oFieldMapping As ACFieldMapping = New ACFieldMapping
                    oFieldMapping.ACFieldName = oFieldDef.TableName
                    oFieldMapping.IsTable = True
                    m_oFieldMappings.Add(oFieldMapping.ACFieldName.ToLower, oFieldMapping)
                End If
            End If
        Next

        LogDebug("ACDocClassFieldMapping", "CTOR", "Constructor used for the runtime interface", MethodStartEnd.[End], False)
    End Sub

    ''' <summary>
    ''' constructor used for the setup interface
    ''' </summary>
    ''' <param name="oDocumentClass">KC documentclass object</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal oDocumentClass As Galtarix.Capture.AdminModule.InteropServices.IDocumentClass)
        LogDebug("ACDocClassFieldMapping", "CTOR", "Constructor used for the setup interface", MethodStartEnd.Start, False)

        m_sDocClassName = oDocumentClass.Name
        m_oFieldMappings = New DiagnosticSortedList(Of String, ACFieldMapping)

        'First, add all table definitions to the field mappings as tables
        Dim oTableFieldDefs As Galtarix.Capture.AdminModule.InteropServices.ITableDefinitions = oDocumentClass.TableDefinitions
        Dim oTableFieldNames As DiagnosticSortedList(Of String, String) = New DiagnosticSortedList(Of String, String)
        Dim nTableCount As Integer = oTableFieldDefs.Count
        ' The admin module's collections are indexed from 1 to Count, unlike the 0-based lists
        ' used elsewhere here.
        For nTableDefIndex As Integer = 1 To nTableCount
            Dim oFieldMapping As ACFieldMapping = New ACFieldMapping
            oFieldMapping.ACFieldName = oTableFieldDefs(nTableDefIndex).Name
            oFieldMapping.IsTable = True
            oFieldMapping.ExistsInAC = True

            'we want to access the table field mapping object of the table field mapping object separately, therefore save the columns as well
            oFieldMapping.InitColumnsForSetup(oTableFieldDefs(nTableDefIndex).IndexFields)
            m_oFieldMappings.Add(oFieldMapping.ACFieldName.ToLower, oFieldMapping)

            'collect all table column names in the temporary sorted list
            Dim oTablecolumns As Galtarix.Capture.AdminModule.InteropServices.IIndexFields = oTableFieldDefs(nTableDefIndex).IndexFields
            Dim nColCount As Integer = oTablecolumns.Count
            For nFieldIndex As Integer = 1 To nColCount
                ' Column names are collected here so the loop below can skip index fields that
                ' belong to a table. The lookup is by exact name, not lowercased.
                oTableFieldNames.Add(oTablecolumns(nFieldIndex).Name, oTablecolumns(nFieldIndex).Name)
            Next
        Next

        'Now add the global fields
        Dim oFields As Galtarix.Capture.AdminModule.InteropServices.IIndexFields = oDocumentClass.IndexFields
        Dim nFieldCount As Integer = oFields.Count
        For nFieldIndex As Integer = 1 To nFieldCount
            Dim oField As Galtarix.Capture.AdminModule.InteropServices.IIndexField = oFields(nFieldIndex)

            'add only global fields, not table fields
            If Not oTableFieldNames.ContainsKey(oField.Name) Then
                Dim oFieldMapping As ACFieldMapping = New ACFieldMapping
                oFieldMapping.ACFieldName = oField.Name
                oFieldMapping.ExistsInAC = True
                oFieldMapping.Verify = oField.Verify
                m_oFieldMappings.Add(oFieldMapping.ACFieldName.ToLower, oFieldMapping)
            End If
        Next

        LogDebug("ACDocClassFieldMapping", "CTOR", "Constructor used for the setup interface", MethodStartEnd.[End], False)
    End Sub

    Public ReadOnly Property DocClassName() As String
        Get
            Return m_sDocClassName
        End Get
    End Property

    Function GetTableFieldCount() As Integer
        LogDebug("ACDocClassFieldMapping", "GetTableFieldCount", "Get the number of field mappings that are table on KC side", MethodStartEnd.Start, False)

        Dim nCount As Integer = 0
        For nField As Integer = 0 To m_oFieldMappings.Count - 1
            ' Each table counts once, however many columns it has, because columns are folded into
            ' one table entry.
            If m_oFieldMappings.Values(nField).IsTable Then nCount += 1
        Next

        LogDebug("ACDocClassFieldMapping", "GetTableFieldCount", String.Format("Get the number of field mappings that are table on KC side. Count: {0}", nCount), MethodStartEnd.[End], False)
        Return nCount
    End Function

    Function GetDisplayFields() As List(Of String)
        LogDebug("ACDocClassFieldMapping", "GetDisplayFields", "Get the string array containing the AC fields", MethodStartEnd.Start, False)

        Dim Result As List(Of String) = New List(Of String)
        ' Names come out in the list's key order, which can differ from the order of the fields in
        ' the document class.
        For n As Integer = 0 To m_oFieldMappings.Count - 1
            If m_oFieldMappings.Values(n).UseAsDisplayField Then
                Result.Add(m_oFieldMappings.Values(n).ACFieldName)
            End If
        Next

        LogDebug("ACDocClassFieldMapping", "GetDisplayFields", "Get the string array containing the AC fields", MethodStartEnd.[End], False)
        Return Result
    End Function

    Property ClsResultField() As String
        Get
            Return m_sClsResultField
        End Get
        Set(ByVal Value As String)
            m_sClsResultField = Value
        End Set
    End Property


    Property CSS_DC_DISPLAYFIELDS() As String
        Get
            Dim sResult As String = ""

            For n As Integer = 0 To m_oFieldMappings.Count - 1
                If m_oFieldMappings.Values(n).UseAsDisplayField Then
                    ' The delimiter is put before every display field but the first.
                    If sResult.Length > 0 Then
                        sResult &= ACBatchMapping.CSSDelimiter212 & m_oFieldMappings.Values(n).ACFieldName
                    Else
                        sResult &= m_oFieldMappings.Values(n).ACFieldName
                    End If
                End If
            Next
            Return sResult
        End Get
        Set(ByVal Value As String)
            ' The setter only sets flags to True and never clears flags set before. Names with no
            ' matching mapping are ignored, and matching is done on the lowercased name.
            If Len(Value) > 0 Then
                Dim aStringArray() As String
                Dim sField As String

                aStringArray = Value.Split(ACBatchMapping.CSSDelimiter212)
                For Each sField In aStringArray
                    If m_oFieldMappings.ContainsKey(sField.ToLower) Then
                        m_oFieldMappings.Item(sField.ToLower).UseAsDisplayField = True
                    End If
                Next
            End If
        End Set
    End Property

    ReadOnly Property CSS_Fields() As String
        Get
            Dim sResult As String = ""
            For n As Integer = 0 To m_oFieldMappings.Count - 1
                Dim oFieldMapping As ACFieldMapping = m_oFieldMappings.Values(n)
                If (Not oFieldMapping.IsTable AndAlso oFieldMapping.XDocFieldName.Length > 0) Then
                    ' Entries take the form ACName, CSSDelimiter212, XDocName, joined by
                    ' CSSDelimiter211. Table entries and fields with no XDoc field are left out.
                    ' Example: a mapped to x and b mapped to y gives "a" 212 "x" 211 "b" 212 "y".
                    sResult &= oFieldMapping.ACFieldName & ACBatchMapping.CSSDelimiter212 & oFieldMapping.XDocFieldName & ACBatchMapping.CSSDelimiter211
                End If
            Next
            ' Remove drops exactly one character, so this relies on CSSDelimiter211 being a single
            ' character.
            If sResult.Length > 0 Then sResult = sResult.Remove(sResult.Length - 1, 1) ' Remove the last delimiter

            Return sResult
        End Get
    End Property

    ReadOnly Property CSS_Tables() As String
        Get
            Dim sResult As String = ""
            ' TableFieldMappings builds a new list on each call, so it is read once here, not
            ' inside the loop.
            Dim oTableFieldMappings As DiagnosticSortedList(Of String, ACFieldMapping) = TableFieldMappings
            For n As Integer = 0 To oTableFieldMappings.Count - 1
                Dim oFieldMapping As ACFieldMapping = oTableFieldMappings.Values(n)
                If oFieldMapping.XDocFieldName.Length > 0 Then
                    Dim oTableMapping As ACTableMapping = oFieldMapping.GetTableMapping
                    Dim sTableColumns As String = ""
                    For nCol As Integer = 0 To oTableMapping.GetColumnCount - 1
                        Dim oColInfo As ColInfo = oTableMapping.GetColumn(nCol)
                        ' A column is written only when it has both a global column ID (not -1)
                        ' and an AC column name. Otherwise it is left out of the string.
                        If oColInfo.CscGlobalColumnID > -1 And Len(oColInfo.ACColName) > 0 Then
                            ' Columns are written as ACColName, CSSDelimiter214, ID, and joined by
                            ' CSSDelimiter211.
                            sTableColumns &= oColInfo.ACColName & ACBatchMapping.CSSDelimiter214 & oColInfo.CscGlobalColumnID.ToString & ACBatchMapping.CSSDelimiter211
                        End If
                    Next
                    ' A table whose XDoc field is set but which has no usable column is left out
                    ' entirely.
                    If Len(sTableColumns) > 0 Then
                        ' Tables take the form ACTable, 212, XDocTable, 212, then the column list,
                        ' and each table is closed by CSSDelimiter213. The final 213 is removed
                        ' below, again assuming a one-character delimiter.
                        sResult &= oFieldMapping.ACFieldName & ACBatchMapping.CSSDelimiter212 & oFieldMapping.XDocFieldName & ACBatchMapping.CSSDelimiter212
                        If sTableColumns.Length > 0 Then
                            sTableColumns = sTableColumns.Remove(sTableColumns.Length - 1, 1) ' Remove the last delimiter
                            sResult &= sTableColumns
                        End If
                        sResult &= ACBatchMapping.CSSDelimiter213
                    End If
                End If
            Next
            If sResult.Length > 0 Then sResult = sResult.Remove(sResult.Length - 1, 1) ' Remove the last delimiter

            Return sResult
        End Get
    End Property

    Public ReadOnly Property FieldMappings() As DiagnosticSortedList(Of String, ACFieldMapping)
        Get
            ' This returns the internal list itself, so callers who add or remove entries change
            ' this mapping.
            Return m_oFieldMappings
        End Get
    End Property

    Public ReadOnly Property TableFieldMappings() As DiagnosticSortedList(Of String, ACFieldMapping)
        Get
            ' This is a new list holding the same mapping objects. Changing a mapping through it
            ' changes this class, but adding or removing entries does not.
            Dim oTableMapping As DiagnosticSortedList(Of String, ACFieldMapping) = New DiagnosticSortedList(Of String, ACFieldMapping)
            For nField As Integer = 0 To m_oFieldMappings.Count - 1
                If m_oFieldMappings.Values(nField).IsTable Then
                    Dim oField As ACFieldMapping = m_oFieldMappings.Values(nField)
                    oTableMapping.Add(oField.ACFieldName.ToLower, oField)
                End If
            Next
            Return oTableMapping
        End Get
    End Property
End Class

''' <summary>
''' This is one mapping entry. It is either a plain field or, when IsTable is True, a whole table
''' whose columns live in the table mapping.
''' </summary>
Public Class ACFieldMapping

    ' both the setup and the run-time interface use these settings
    Private m_ACFieldName As String = ""
    ''' <summary>
    ''' These default to an empty string so the Length checks in CSS_Fields and CSS_Tables work on
    ''' fields that were never mapped.
    ''' </summary>
    Private m_XDocFieldName As String = ""
    Private m_bIsTable As Boolean = False
    Private m_oTableMapping As ACTableMapping

    'This interface is used in the setup only.
    'Verify for the corresponding field is taken from the project file
    Private m_bVerify As Boolean


    Public Property Verify() As Boolean
        Get
            Return m_bVerify
        End Get
        Set(ByVal Value As Boolean)
            m_bVerify = Value
        End Set
    End Property

    'Determines if the field should be used for the fields display text
    Private m_bUseAsDisplayField As Boolean
    Public Property UseAsDisplayField() As Boolean
        Get
            Return m_bUseAsDisplayField
        End Get
        Set(ByVal Value As Boolean)
            m_bUseAsDisplayField = Value
        End Set
    End Property

    Private m_bExistsInAC As Boolean
    Public Property ExistsInAC() As Boolean
        Get
            Return m_bExistsInAC
        End Get
        Set(ByVal Value As Boolean)
            m_bExistsInAC = Value
        End Set
    End Property

    Public Property ACFieldName() As String
        Get
            Return m_ACFieldName
        End Get
        Set(ByVal Value As String)
            m_ACFieldName = Value
        End Set
    End Property

    Public Property XDocFieldName() As String
        Get
            Return m_XDocFieldName
        End Get
        Set(ByVal Value As String)
            m_XDocFieldName = Value
        End Set
    End Property


    ''' <summary>
    ''' In setup mode there is no access to KFS project, therefore the column information
    ''' necessary for table mapping is not accessible. This function takes the KC index fields
    ''' of a table definition as parameter and gets the column information from KC.
    ''' </summary>
    ''' <param name="oIndexFields">Galtarix Capture IndexFields object</param>
    ''' <remarks></remarks>
    Sub InitColumnsForSetup(ByVal oIndexFields As Galtarix.Capture.AdminModule.InteropServices.IIndexFields)
        LogDebug("ACFieldMapping", "InitColumnsForSetup", "Initialize the columns with the index fields defined for a table definition", MethodStartEnd.Start, False)

        ' Initialize the table mapping object
        m_oTableMapping = New ACTableMapping

        ' Get all field mappings from the table definition
        Dim sColumns As New Generic.List(Of String)
        ' The index fields collection is 1-based, so the loop runs from 1 to Count inclusive.
        For n As Integer = 1 To oIndexFields.Count
            sColumns.Add(oIndexFields(n).Name)
        Next
        m_oTableMapping.InitColumnsForSetup(sColumns)

        LogDebug("ACFieldMapping", "InitColumnsForSetup", "Initialize the columns with the index fields defined for a table definition", MethodStartEnd.[End], False)
    End Sub

    Public Property IsTable() As Boolean
        Get
            Return m_bIsTable
        End Get
        Set(ByVal Value As Boolean)
            m_bIsTable = Value
        End Set
    End Property

    Sub ClearTableMapping()
        m_oTableMapping = Nothing
    End Sub

    Function GetTableMapping() As ACTableMapping
        Return m_oTableMapping
    End Function

    Sub InitTableMappingForRuntime(ByVal sCSSTableMapping As String, ByVal oGlobalColumns As CscGlobalColumns)
        LogDebug("ACFieldMapping", "InitTableMappingForRuntime", "Initialize the table mapping object from the given CSS string during runtime", MethodStartEnd.Start, False)

        ' Unlike the setup version, this always replaces any existing table mapping, including
        ' columns from InitColumnsForSetup.
        m_oTableMapping = New ACTableMapping()
        m_oTableMapping.InitTableMappingForRuntime(sCSSTableMapping, oGlobalColumns)

        LogDebug("ACFieldMapping", "InitTableMappingForRuntime", "Initialize the table mapping object from the given CSS string during runtime", MethodStartEnd.[End], False)
    End Sub

    Sub InitTableMappingForSetup(ByVal sCSSTableMapping As String, ByVal oGlobalColumns As CscGlobalColumns)
        LogDebug("ACFieldMapping", "InitTableMappingForSetup", "Initialize the table mapping object from the given CSS string during setup", MethodStartEnd.Start, False)

        ' If the tablemapping was previously initialized during setup (InitColumnsForSetup()) then use that 
        ' if the mapping was actually NOT initialized then create a new one
        If m_oTableMapping Is Nothing Then m_oTableMapping = New ACTableMapping
        m_oTableMapping.InitTableMappingForSetup(sCSSTableMapping, oGlobalColumns)

        LogDebug("ACFieldMapping", "InitTableMappingForSetup", "Initialize the table mapping object from the given CSS string during setup", MethodStartEnd.[End], False)
    End Sub

End Class
''' <summary>
''' This holds the folder field mappings of one folder class, keyed by the lowercased AC folder
''' field name.
''' </summary>
Public Class ACFolderMapping

    ''' <summary>
    ''' field mapping for the given folder class
    ''' </summary>
    Private m_vFolderFieldMappings As DiagnosticSortedList(Of String, ACFolderFieldMapping)

    ''' <summary>
    ''' name of folder class
    ''' </summary>
    Private m_sFolderClassName As String

    ''' <summary>
    ''' determines if the object is used in the runtime UI or the setup GUI
    ''' </summary>
    Private m_bRuntimeMode As Boolean = False

    ''' <summary>
    ''' This stays -1 until a folder level is assigned through AssignedFolderLevel.
    ''' </summary>
    Private m_AssignedFolderLevel As Integer = -1

    ''' <summary>
    ''' only folder class name can be set for the setup GUI
    ''' </summary>
    ''' <param name="sFolderClassName">folder class name</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal sFolderClassName As String)
        LogDebug("ACFolderMapping", "CTOR", "Initialize KC folder mapping using folder class name", MethodStartEnd.Start, False)

        m_bRuntimeMode = False
        m_sFolderClassName = sFolderClassName
        m_vFolderFieldMappings = New DiagnosticSortedList(Of String, ACFolderFieldMapping)

        LogDebug("ACFolderMapping", "CTOR", "Initialize KC folder mapping using folder class name", MethodStartEnd.[End], False)
    End Sub

    ''' <summary>
    ''' runtime UI folder class is given. Used for the Result mapping user control.
    ''' </summary>
    ''' <param name="oACFolderClassRuntime">KC runtime folder class object</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal oACFolderClassRuntime As ACFolderClass)
        LogDebug("ACFolderMapping", "CTOR", "Initialize KC folder mapping using folder class runtime", MethodStartEnd.Start, False)

        m_bRuntimeMode = True
        m_sFolderClassName = oACFolderClassRuntime.Name
        m_vFolderFieldMappings = New DiagnosticSortedList(Of String, ACFolderFieldMapping)

        Dim oAllFields As DiagnosticSortedList(Of String, ACIndexFieldDefinition) = oACFolderClassRuntime.GetFields()
        Dim oFieldMapping As ACFolderFieldMapping
        ' This holds the last index, not the count, because the runtime list is 0-based. The setup
        ' constructor below loops from 1 to Count.
        Dim nFieldCount As Integer = oAllFields.Count - 1

        For fieldIndex As Integer = 0 To nFieldCount
            oFieldMapping = New ACFolderFieldMapping(oAllFields.Values(fieldIndex).Name, True)
            m_vFolderFieldMappings.Add(oAllFields.Values(fieldIndex).Name.ToLower, oFieldMapping)
        Next

        LogDebug("ACFolderMapping", "CTOR", "Initialize KC folder mapping using folder class runtime", MethodStartEnd.[End], False)
    End Sub

    ''' <summary>
    ''' setup UI folder class is given. Used for the setup UI
    ''' </summary>
    ''' <param name="oACFolderClassSetup">KC setup folder class object</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal oACFolderClassSetup As Galtarix.Capture.AdminModule.InteropServices.IFolderClass)
        LogDebug("ACFolderMapping", "CTOR", "Initialize KC folder mapping using folder class setup", MethodStartEnd.Start, False)

        m_bRuntimeMode = False
        m_sFolderClassName = oACFolderClassSetup.Name
        m_vFolderFieldMappings = New DiagnosticSortedList(Of String, ACFolderFieldMapping)

        Dim oAllFields As Galtarix.Capture.AdminModule.InteropServices.IIndexFields = oACFolderClassSetup.IndexFields
        Dim nFieldCount As Integer = oAllFields.Count
        For nFieldIndex As Integer = 1 To nFieldCount
            Dim oFieldMapping As ACFolderFieldMapping
            oFieldMapping = New ACFolderFieldMapping(oAllFields(nFieldIndex).Name, True)
            m_vFolderFieldMappings.Add(oAllFields(nFieldIndex).Name.ToLower, oFieldMapping)
        Next

        LogDebug("ACFolderMapping", "CTOR", "Initialize KC folder mapping using folder class setup", MethodStartEnd.[End], False)
    End Sub

    ''' <summary>
    ''' Gets the template for the display text of the current result mapping.
    ''' It returns a KC Formatspec that contains the xfolderfields to be used
    ''' within the result mapping display text
    ''' </summary>
    ''' <returns>KC FormatSpec for the display text</returns>
    ''' <remarks></remarks>
    Friend Function GetDisplayTextTemplate(ByVal oFolderDef As CscFolderDef) As String
        LogDebug("ACFolderMapping", "GetDisplayTextTemplate", "Get the template for the display text of the current result mapping", MethodStartEnd.Start, False)

        Dim sSpec As String = String.Empty

        Dim sFields As List(Of String) = GetDisplayFields()
        ' With no display fields the template is just the folder class name. Otherwise it lists
        ' the XFolder fields in brackets.
        If sFields.Count = 0 Then
            sSpec &= m_sFolderClassName
        Else
            For Each sField As String In sFields
                If FieldMappings.ContainsKey(sField.ToLower) Then
                    Dim sXF As String = FieldMappings.Item(sField.ToLower).XFolderFieldName
                    ' A display field whose XFolder field is not in oFolderDef is skipped. If all
                    ' of them are skipped, the result is empty rather than the class name.
                    If oFolderDef.FolderFields.ItemExists(sXF) = True Then
                        sSpec &= String.Format("[{0}], ", sXF)
                    End If

                End If
            Next
            ' This removes the trailing ", " (two characters). Example: XFolder fields A and B
            ' give "[A], [B]".
            If Len(sSpec) > 0 Then sSpec = sSpec.Remove(sSpec.Length - 2, 2) ' Remove the last delimiter
        End If

        LogDebug("ACFolderMapping", "GetDisplayTextTemplate", "Get the template for the display text of the current result mapping", MethodStartEnd.[End], False)
        Return sSpec
    End Function


    ''' <summary>
    ''' folder class name
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property FolderClassName() As String
        Get
            Return m_sFolderClassName
        End Get
    End Property

    ''' <summary>
    ''' There can be multiple folder levels with the same folder class. 1 doc class 1 folder class and 1..n folder levels (virtual folders).
    ''' This is just an integer containing the folder level
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    Public Property AssignedFolderLevel As Integer
        Get
            Return m_AssignedFolderLevel
        End Get
        Set(value As Integer)
            m_AssignedFolderLevel = value
        End Set
    End Property


    ''' <summary>
    ''' CSS that will be added while sending the result to AC. Contains the folder field names that will be used
    ''' to compose the display text
    ''' </summary>
    ''' <value></value>
    Property CSS_FC_DISPLAYFIELDS() As String
        Get
            Dim sResult As String = ""

            For n As Integer = 0 To m_vFolderFieldMappings.Count - 1
                If m_vFolderFieldMappings.Values(n).UseAsDisplayField Then
                    ' As in the doc class version, the delimiter is put before every display
                    ' field but the first.
                    If sResult.Length > 0 Then
                        sResult &= ACBatchMapping.CSSDelimiter212 & m_vFolderFieldMappings.Values(n).ACFolderFieldName
                    Else
                        sResult &= m_vFolderFieldMappings.Values(n).ACFolderFieldName
                    End If
                End If
            Next
            Return sResult
        End Get
        Set(ByVal Value As String)
            If Len(Value) > 0 Then
                Dim asSplitted() As String
                Dim sField As String

                asSplitted = Value.Split(ACBatchMapping.CSSDelimiter212)
                For Each sField In asSplitted
                    If m_vFolderFieldMappings.ContainsKey(sField.ToLower) Then
                        m_vFolderFieldMappings.Item(sField.ToLower).UseAsDisplayField = True
                    End If
                Next
            End If
        End Set
    End Property

    ''' <summary>
    ''' CSS that will be added while sending the result to AC. Contains the field mappings
    ''' </summary>
    ''' <value></value>
    Property CSS_FC_FOLDERFIELDS() As String
        Get
            Dim sFields As String = ""
            For nFld As Integer = 0 To m_vFolderFieldMappings.Count - 1
                Dim oFieldMapping As ACFolderFieldMapping = m_vFolderFieldMappings.Values(nFld)
                If Len(oFieldMapping.XFolderFieldName) > 0 Then
                    Dim sSingleField As String = oFieldMapping.ACFolderFieldName & ACBatchMapping.CSSDelimiter212 & oFieldMapping.XFolderFieldName
                    ' Entries are ACFolderField, 212, XFolderField, joined by 211. Unmapped fields
                    ' are skipped, and 211 is put before every entry but the first.
                    If sFields.Length > 0 Then
                        sFields &= ACBatchMapping.CSSDelimiter211 & sSingleField
                    Else
                        sFields &= sSingleField
                    End If
                End If
            Next
            Return sFields
        End Get
        Set(ByVal Value As String)
            If Len(Value) > 0 Then
                Dim aFields() As String
                ' The setter only assigns XFolder names to known fields. Mappings not named in
                ' Value keep their current XFolder field.
                aFields = Value.Split(ACBatchMapping.CSSDelimiter211)

                If aFields IsNot Nothing Then
                    For Each sField As String In aFields
                        ' Each entry must contain CSSDelimiter212, otherwise aSingleField(1) is
                        ' out of range. This happens only for entries whose first part matches a
                        ' known field.
                        Dim aSingleField() As String = sField.Split(ACBatchMapping.CSSDelimiter212)
                        If m_vFolderFieldMappings.ContainsKey(aSingleField(0).ToLower) Then
                            m_vFolderFieldMappings.Item(aSingleField(0).ToLower).XFolderFieldName = aSingleField(1)
                        End If
                    Next
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns a list of the AC folder field names that should be used by KFS to compose the displaytext
    ''' </summary>
    ''' <returns>List of AC field names that are used to build the display text</returns>
    ''' <remarks></remarks>
    Function GetDisplayFields() As List(Of String)
        LogDebug("ACFolderMapping", "GetDisplayFields", "Get the AC folder field names", MethodStartEnd.Start, False)

        Dim Result As List(Of String) = New List(Of String)
        ' The order is the list's key order. GetDisplayTextTemplate builds the display text in
        ' this order.
        For nField As Integer = 0 To m_vFolderFieldMappings.Count - 1
            If m_vFolderFieldMappings.Values(nField).UseAsDisplayField Then
                Result.Add(m_vFolderFieldMappings.Values(nField).ACFolderFieldName)
            End If
        Next

        LogDebug("ACFolderMapping", "GetDisplayFields", "Get the AC folder field names", MethodStartEnd.[End], False)
        Return Result
    End Function

    ''' <summary>
    ''' returns the field mapping object for the given XFolder field
    ''' </summary>
    ''' <value></value>
    ''' <returns>field mapping object of the given XFolder field</returns>
    ''' <remarks></remarks>
    Default Public ReadOnly Property [FieldMapping](ByVal XFolderFieldName As String) As ACFolderFieldMapping
        Get
            Dim nFldIndex As Integer
            For nFldIndex = 0 To Me.m_vFolderFieldMappings.Count - 1
                ' This returns the first mapping with this XFolder field, or Nothing if there is
                ' none. The search is linear over all mappings.
                If m_vFolderFieldMappings.Values(nFldIndex).XFolderFieldName = XFolderFieldName Then
                    Return DirectCast(m_vFolderFieldMappings.Values(nFldIndex), ACFolderFieldMapping)
                End If
            Next

            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' returns the field mapping object using the index of the element
    ''' </summary>
    ''' <value></value>
    ''' <returns>field mapping object of the element referred by the index</returns>
    ''' <remarks></remarks>
    Default Public ReadOnly Property [FieldMapping](ByVal FieldIndex As Integer) As ACFolderFieldMapping
        Get
            ' FieldIndex is a position in the list's key order (lowercased AC name), not the order
            ' of the fields in the folder class.
            Return DirectCast(m_vFolderFieldMappings.Values(FieldIndex), ACFolderFieldMapping)
        End Get
    End Property

    ''' <summary>
    ''' list of field mapping objects
    ''' </summary>
    ''' <value></value>
    ''' <returns> sorted list of ACFolderFieldMapping objects that contain the mappings</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property FieldMappings() As DiagnosticSortedList(Of String, ACFolderFieldMapping)
        Get
            Return m_vFolderFieldMappings
        End Get
    End Property

    ''' <summary>
    ''' Search the field mapping collection for the given XFolder field
    ''' </summary>
    ''' <param name="sXFolderField">XFolder field name</param>
    ''' <returns>folder field mapping object</returns>
    Function GetFieldMappingByXFolderField(ByVal sXFolderField As String) As ACFolderFieldMapping
        LogDebug("ACFolderMapping", "GetFieldMappingByXFolderField", "Get the folder field mapping object for the given XFolder Field", MethodStartEnd.Start, False)

        Dim folderFieldIndex As Integer
        For folderFieldIndex = 0 To Me.m_vFolderFieldMappings.Count - 1
            ' This works like the XFolder-name indexer but also logs. It returns the first match,
            ' or Nothing.
            If m_vFolderFieldMappings.Values(folderFieldIndex).XFolderFieldName = sXFolderField Then
                LogDebug("ACFolderMapping", "GetFieldMappingByXFolderField", "Get the folder field mapping object for the given XFolder Field", MethodStartEnd.[End], False)
                Return DirectCast(m_vFolderFieldMappings.Values(folderFieldIndex), ACFolderFieldMapping)
            End If
        Next
        LogDebug("ACFolderMapping", "GetFieldMappingByXFolderField", "Get the folder field mapping object for the given XFolder Field. Mapping not found", MethodStartEnd.[End], False)
        Return Nothing
    End Function
End Class
