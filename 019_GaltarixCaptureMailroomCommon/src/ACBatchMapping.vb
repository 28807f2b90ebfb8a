' Keeps the mapping between a capture batch class and an extraction project, and stores that
' mapping as custom storage strings. The mapping is built either from the setup interface
' (IBatchClass) or from runtime data (ACSetup). Construction runs InitBatchMapping,
' InternalInitBatchProperties and InitBatchFieldMapping in that order, which loads the delimiter
' version, the key prefix, the folder levels, the boolean options and the batch field mappings.
' InitializeMapping must then be called with the project, because the lookups that check
' m_bInitialized throw until it sets the flag. Lists held in strings are split and joined with the
' shared CSSDelimiter211 to 214 characters, whose set follows the shared CSSDelimiterVersion. In
' setup mode the class raises events for each class it meets, Synchronize writes the state back to
' the batch class, and every option setter raises SyncNeeded when its value changes.
Imports Galtarix.Capture.AdminModule.InteropServices
Imports Galtarix.Cascade.Project
Imports Galtarix.Capture.BatchDef
Imports Galtarix.Capture.Backend
Imports Galtarix.Mailroom.Common
Imports Galtarix.Mailroom.Logger

''' <summary>
''' Implements IDisposable to release the project's global columns COM object, which is held after
''' InitializeMapping.
''' </summary>
Public Class ACBatchMapping
  Implements IDisposable

  ''' <summary>
  ''' Raised with True by each CSS_ option setter, and only when the new value differs from the
  ''' stored one; no code here raises it with False.
  ''' </summary>
  Public Event SyncNeeded(ByVal bFlag As Boolean)
  ''' <summary>
  ''' Raised by Synchronize with a Nothing reference. A handler must assign the project through the
  ''' ByRef argument, because Synchronize reads its FileName right afterwards without a check.
  ''' </summary>
  Public Event GetProjectForSync(ByRef oProject As CscProject)
  ''' <summary>
  ''' Raised in setup mode once per document class at the start of its loop in InitializeMapping,
  ''' whether bRecover is set or not.
  ''' </summary>
  Public Event ACDocumentClassForSetup(ByVal oDocumentClass As IDocumentClass)
  ''' <summary>
  ''' Raised in setup mode for each form type of a document class, in both the recover branch and
  ''' the cleanup branch.
  ''' </summary>
  Public Event ACFormTypeForSetup(ByVal sDocClassName As String, ByVal oFormType As IFormType)
  ''' <summary>
  ''' Raised in setup mode for each folder class with its position in the assigned folder list, or
  ''' with -1 when the class is assigned to no level.
  ''' </summary>
  Public Event ACFolderClassForSetup(ByVal oFolderClass As IFolderClass, ByVal nAssignedLevel As Integer)

  ''' <summary>
  ''' Value that defines the delimiter version
  ''' </summary>
  ''' <remarks></remarks>
  Private Shared m_CSSDelimiterVersion As Integer = 0

  ''' <summary>
  ''' The delimiter in the CSS for the folder, the assigned fields, tables, classification
  ''' results information
  ''' </summary>
  ''' <remarks></remarks>
  Public Shared Property CSSDelimiterVersion() As Integer
    Get
      Return m_CSSDelimiterVersion
    End Get
    Set(ByVal Value As Integer)
      ' The value is shared by every instance. Setting it here, or through InitBatchMapping when
      ' any new instance is constructed, changes the delimiters that all instances split and join
      ' with.
      m_CSSDelimiterVersion = Value
    End Set
  End Property

  ''' <summary>
  ''' Gets the delimiter for items which can be assigned to a specific level in the folder tree.
  ''' Used for FOLDERLEVEL, ASSIGNEDFOLDERS
  ''' </summary>
  Public Shared ReadOnly Property CSSDelimiter211() As Char
    Get
      ' Version 0 uses accented letters and any other version uses control characters. A string
      ' written under one version does not split correctly under the other, so the version must
      ' match the stored data.
      If m_CSSDelimiterVersion = 0 Then Return "Ó"c
      Return Chr(7)
    End Get
  End Property

  ''' <summary>
  ''' Gets the delimiter for single items like the folder class display fields.
  ''' Used for: BC_DISPLAYFIELDS, DC_DISPLAYFIELDS, FC_DISPLAYFIELDS, BATCHFIELDS
  ''' </summary>
  ''' <remarks></remarks>
  Public Shared ReadOnly Property CSSDelimiter212() As Char
    Get
      ' Also separates the two halves of a pair, such as the AC and X names inside a
      ' TM.BatchFields entry and the two names inside an extraction field entry.
      If m_CSSDelimiterVersion = 0 Then Return "Ô"c
      Return Chr(9)
    End Get
  End Property

  ''' <summary>
  ''' Gets the delimiter for items which can be defined for each form type or document class.
  ''' Used for: Tables in document classes, Mapping information in document tress
  ''' </summary>
  ''' <remarks></remarks>
  Public Shared ReadOnly Property CSSDelimiter213() As Char
    Get
      ' Only the table list of a document class is split on this delimiter; each table entry is
      ' then split on CSSDelimiter212.
      If m_CSSDelimiterVersion = 0 Then Return "Õ"c
      Return Chr(10)
    End Get
  End Property

  ''' <summary>
  ''' Gets the NULL delimiter
  ''' </summary>
  Public Shared ReadOnly Property CSSDelimiter214() As Char
    Get
      If m_CSSDelimiterVersion = 0 Then Return "Ö"c
      Return Chr(11)
    End Get
  End Property

  ''' <summary>
  ''' The order matters. InitBatchMapping sets the delimiter version that InitBatchFieldMapping
  ''' needs to split TM.BatchFields, and it sets the m_sCSSPrefix that InitializeMapping uses later.
  ''' InternalInitBatchProperties reads m_firstSynchronization, so the constructors set that field
  ''' before calling here.
  ''' </summary>
  Private Sub InternalNew()
    InitBatchMapping()
    InternalInitBatchProperties()
    InitBatchFieldMapping()

  End Sub

  ''' <summary>
  ''' Setup-mode constructor. The batch class is both read and written through its custom storage
  ''' strings.
  ''' </summary>
  Public Sub New(ByVal oBatchClassSetup As IBatchClass)

    MyBase.New()

    BatchLogger.LogDebug("ACBatchMapping", "CTOR", "Initialize KC batch mapping for batch class", 1)

    m_bRuntimeMode = False
    m_oBatchClassSetup = oBatchClassSetup

    Try
      ' An empty or unreadable sync timestamp marks a batch class that was never synchronized. For
      ' such a class, InternalSetCSSCreateFieldXvalues defaults field X values to off.
      m_firstSynchronization = (m_oBatchClassSetup.CustomStorageString("TM.SyncTimeStamp") = String.Empty)
    Catch ex As Exception
      m_firstSynchronization = True
    End Try

    ' Must run before InternalNew. A GUID is generated only when none is stored, and m_GUIDCreated
    ' records which case applied.
    InitGUID()

    InternalNew()

    BatchLogger.LogDebug("ACBatchMapping", "CTOR", "Initialize KC batch mapping for batch class", 2)

  End Sub

  ''' <summary>
  ''' Runtime constructor. Values come from ACSetup and nothing is written back.
  ''' m_firstSynchronization stays False, so the field X values option defaults to on.
  ''' </summary>
  Public Sub New(ByVal oBatchClassRuntime As ACSetup)

    MyBase.New()

    BatchLogger.LogDebug("ACBatchMapping", "CTOR", "Initialize KC batch mapping for runtime", 1)

    m_bRuntimeMode = True
    m_oBatchClassRuntime = oBatchClassRuntime

    InternalNew()

    BatchLogger.LogDebug("ACBatchMapping", "CTOR", "Initialize KC batch mapping for runtime", 2)

  End Sub

#Region " IDisposable Support "

#Region " IDisposable implementation "

  Private _disposed As Boolean = False

  ' Public implementation of Dispose pattern callable by consumers.
  Public Sub Dispose() Implements IDisposable.Dispose
    BatchLogger.LogDebug("ACBatchMapping", "Dispose", "Disposing KC batch mapping")
    Dispose(True)
    GC.SuppressFinalize(Me)
  End Sub

  ' Protected implementation of Dispose pattern.
  Private Sub Dispose(ByVal disposing As Boolean)

    ' Returns at once on a second call, so a repeated Dispose does not release the columns object
    ' twice.
    If Me._disposed Then Return

    ' Only the managed reference is dropped when disposing is True. The COM release below runs on
    ' both the Dispose path and the finalizer path.
    If disposing Then
      m_oBatchClassRuntime = Nothing
    End If

    ' Release unmanaged resources
    If Not m_oGlobalColumns Is Nothing Then
      ' ReleaseComObject decrements the runtime callable wrapper count of the columns object taken
      ' from the project in InitializeMapping.
      System.Runtime.InteropServices.Marshal.ReleaseComObject(m_oGlobalColumns)
      m_oGlobalColumns = Nothing
    End If

    ' Note that this is not thread safe.
    Me._disposed = True

  End Sub

  Protected Overrides Sub Finalize()
    ' Simply call Dispose(False).
    Dispose(False)
  End Sub

#End Region

#End Region

  ''' <summary>
  ''' Builds the document class, result and folder mappings. In setup mode, bRecover True reads the
  ''' stored values, while False erases them from the batch class so the mapping starts empty.
  ''' Runtime mode ignores bRecover and also builds the display text templates. The doc class field
  ''' list is reset only by ClearMapping, not here, so a second call adds to it.
  ''' </summary>
  Public Sub InitializeMapping(ByVal oProject As CscProject, Optional ByVal bRecover As Boolean = True)

    Dim sDocClassName As String
    Dim sACResultFieldName As String
    Dim sCSS_FT_TMCLASS As String
    Dim sCSS_DC_TABLEFIELDS As String
    Dim sFolderFields As String
    Dim sDisplayFields As String

    Dim oFolderMapping As ACFolderMapping
    Dim oResultMapping As ACResultMapping
    Dim oDocClassFieldMapping As ACDocClassFieldMapping

    BatchLogger.LogDebug("ACBatchMapping", "InitializeMapping", "Initialize the complete batch mapping", 1)

    ' Kept for the table mappings built below and released in Dispose.
    m_oGlobalColumns = oProject.GlobalColumns

    ' The result and folder lists are renewed on every call, which drops entries from an earlier
    ' run.
    m_ACResultMappings = New DiagnosticSortedList(Of String, ACResultMapping)
    m_ACFolderMappings = New DiagnosticSortedList(Of String, ACFolderMapping)

    If Not m_bRuntimeMode Then

      BatchLogger.LogDebug("ACBatchMapping", "InitializeMapping", "Runtime mode is set to False")

      BatchLogger.LogDebug("ACBatchMapping", "InitializeMapping", "Initialize batch class setup")
      BatchLogger.LogDebug("ACBatchMapping", "InitializeMapping", String.Format("Document class count: {0}", m_oBatchClassSetup.DocumentClasses.Count))

      ' Setup collections are 1-based, so the loop runs from 1 to Count.
      For i As Integer = 1 To m_oBatchClassSetup.DocumentClasses.Count

        Dim iOneDocumentClass = m_oBatchClassSetup.DocumentClasses.Item(i)
        RaiseEvent ACDocumentClassForSetup(iOneDocumentClass)

        oDocClassFieldMapping = New ACDocClassFieldMapping(iOneDocumentClass)
        ' Keyed by lowercase class name so that GetDocClassFieldMapping lookups ignore case.
        m_DocClassFieldMappings.Add(oDocClassFieldMapping.DocClassName.ToLower(), oDocClassFieldMapping)

        If bRecover Then
          Try
            ' Keys carry m_sCSSPrefix (the stored GUID plus a colon, when a GUID was stored), so
            ' values written under another GUID are not found. A missing or unreadable value falls
            ' back to an empty string, which the Init methods treat as no data.
            sACResultFieldName = modXML.DoUTF7Decoding(iOneDocumentClass.CustomStorageString(m_sCSSPrefix & "TM.ClassificationResultIndexField"))
          Catch ex As Exception
            sACResultFieldName = ""
          End Try

          Try
            sCSS_DC_TABLEFIELDS = modXML.DoUTF7Decoding(iOneDocumentClass.CustomStorageString(m_sCSSPrefix & "TM.ExtractionFields"))
          Catch ex As Exception
            sCSS_DC_TABLEFIELDS = ""
          End Try


          Try
            sCSS_FT_TMCLASS = modXML.DoUTF7Decoding(iOneDocumentClass.CustomStorageString(m_sCSSPrefix & "TM.Tables"))
          Catch ex As Exception
            sCSS_FT_TMCLASS = ""
          End Try

          Try
            sDisplayFields = modXML.DoUTF7Decoding(iOneDocumentClass.CustomStorageString(m_sCSSPrefix & "TM.DocumentClassDisplayFields"))
          Catch ex As Exception
            sDisplayFields = ""
          End Try

          ''initialize result mapping
          InternalInitFieldMapping(oDocClassFieldMapping, sCSS_DC_TABLEFIELDS, sACResultFieldName, sDisplayFields)
          ' Runs after InternalInitFieldMapping. Both methods update the same FieldMappings
          ' entries, so a field named in both lists keeps the XDocFieldName from its table entry.
          InternalInitTableMapping(oDocClassFieldMapping, sCSS_FT_TMCLASS)

          For j As Integer = 1 To iOneDocumentClass.FormTypes.Count

            Dim iOneFormType = iOneDocumentClass.FormTypes.Item(j)
            RaiseEvent ACFormTypeForSetup(iOneDocumentClass.Name, iOneFormType)

            Try
              ' The form type's TM.Class value is a list of extraction class names, separated by
              ' CSSDelimiter212, that are mapped to this form type.
              sDocClassName = modXML.DoUTF7Decoding(iOneFormType.CustomStorageString(m_sCSSPrefix & "TM.Class"))
            Catch ex As Exception
              sDocClassName = ""
            End Try

            ' Form types without a class list add no result mapping. The returned mapping is not
            ' used further here.
            If Not sDocClassName Is Nothing AndAlso sDocClassName.Length <> 0 Then
              oResultMapping = InternalInitResultMapping(sDocClassName, iOneFormType.Name, iOneDocumentClass.Name)
            End If
          Next j

        Else
          'clear old which are in system

          iOneDocumentClass.CustomStorageString(m_sCSSPrefix & "TM.ClassificationResultIndexField") = ""
          ' Cleanup branch: the four document class values and each form type's class list are set
          ' to empty strings under the current prefix. No field, table or result mapping is read
          ' in this branch.
          iOneDocumentClass.CustomStorageString(m_sCSSPrefix & "TM.ExtractionFields") = ""
          iOneDocumentClass.CustomStorageString(m_sCSSPrefix & "TM.Tables") = ""
          iOneDocumentClass.CustomStorageString(m_sCSSPrefix & "TM.DocumentClassDisplayFields") = ""

          For j As Integer = 1 To iOneDocumentClass.FormTypes.Count
            Dim iOneFormType = iOneDocumentClass.FormTypes.Item(j)
            RaiseEvent ACFormTypeForSetup(iOneDocumentClass.Name, iOneFormType)
            iOneFormType.CustomStorageString(m_sCSSPrefix & "TM.Class") = ""
          Next
        End If

      Next i

      ''init folder mappings
      BatchLogger.LogDebug("ACBatchMapping", "InitializeMapping", "Initialize all folder mappings")

      For i As Integer = 1 To m_oBatchClassSetup.FolderClasses.Count

        Dim iOneFolderClass As IFolderClass = m_oBatchClassSetup.FolderClasses.Item(i)
        ' -1 is passed to the event for folder classes that are not assigned to any level.
        Dim assignedLevel As Integer = -1
        If Me.m_AssignedACFolderClasses.Contains(iOneFolderClass.Name) Then
          ' IndexOf gives the first level that holds the name.
          assignedLevel = Me.m_AssignedACFolderClasses.IndexOf(iOneFolderClass.Name)
        End If

        RaiseEvent ACFolderClassForSetup(iOneFolderClass, assignedLevel)


        If bRecover Then

          sFolderFields = ""

          Try
            sFolderFields = modXML.DoUTF7Decoding(iOneFolderClass.CustomStorageString(m_sCSSPrefix & "TM.FolderFields"))
          Catch ex As Exception
            sFolderFields = ""
          End Try

          Try
            sDisplayFields = modXML.DoUTF7Decoding(iOneFolderClass.CustomStorageString(m_sCSSPrefix & "TM.FolderClassDisplayFields"))
          Catch ex As Exception
            sDisplayFields = ""
          End Try

          oFolderMapping = New ACFolderMapping(iOneFolderClass)

          ' This loop keeps the last matching index. A folder class listed at several levels
          ' therefore gets its highest level here, but its lowest level in the event above.
          For j As Integer = 0 To m_AssignedACFolderClasses.Count - 1
            If iOneFolderClass.Name = m_AssignedACFolderClasses(j) Then
              oFolderMapping.AssignedFolderLevel = j
            End If
          Next j

          oFolderMapping.CSS_FC_FOLDERFIELDS = sFolderFields
          oFolderMapping.CSS_FC_DISPLAYFIELDS = sDisplayFields

          ' Only the recover branch adds folder mappings. After a cleanup run the folder list
          ' stays empty, and lookups by folder class return Nothing.
          m_ACFolderMappings.Add(iOneFolderClass.Name.ToLower(), oFolderMapping)

        Else

          'cleanup folder clas
          iOneFolderClass.CustomStorageString(m_sCSSPrefix & "TM.FolderFields") = ""
          iOneFolderClass.CustomStorageString(m_sCSSPrefix & "TM.FolderClassDisplayFields") = ""

        End If

      Next i

      ' Setup mode marks the mapping ready without building display text templates, so both
      ' template getters return Nothing in this mode.
      m_bInitialized = True

    Else
      BatchLogger.LogDebug("ACBatchMapping", "InitializeMapping", "Runtime mode is set to True")

      Dim iOneDocClass As ACDocClass
      BatchLogger.LogDebug("ACBatchMapping", "InitializeMapping", String.Format("Document class count: {0}", m_oBatchClassRuntime.GetACDocClassCount()))

      For i As Integer = 1 To m_oBatchClassRuntime.GetACDocClassCount()

        iOneDocClass = m_oBatchClassRuntime.GetACDocClassByIndex(i)

        ' Runtime values come from each class's DataElement through modXML.GetCSSValue, using the
        ' same prefixed keys as the setup path. No events are raised in this branch.
        sACResultFieldName = modXML.GetCSSValue(iOneDocClass.DataElement, modXML.CSSType.cssDocumentClass, m_sCSSPrefix & "TM.ClassificationResultIndexField")
        sCSS_DC_TABLEFIELDS = modXML.GetCSSValue(iOneDocClass.DataElement, modXML.CSSType.cssDocumentClass, m_sCSSPrefix & "TM.ExtractionFields")
        sCSS_FT_TMCLASS = modXML.GetCSSValue(iOneDocClass.DataElement, modXML.CSSType.cssDocumentClass, m_sCSSPrefix & "TM.Tables")
        sDisplayFields = modXML.GetCSSValue(iOneDocClass.DataElement, modXML.CSSType.cssDocumentClass, m_sCSSPrefix & "TM.DocumentClassDisplayFields")

        oDocClassFieldMapping = New ACDocClassFieldMapping(iOneDocClass)
        m_DocClassFieldMappings.Add(iOneDocClass.Name.ToLower(), oDocClassFieldMapping)

        InternalInitFieldMapping(oDocClassFieldMapping, sCSS_DC_TABLEFIELDS, sACResultFieldName, sDisplayFields)
        InternalInitTableMapping(oDocClassFieldMapping, sCSS_FT_TMCLASS)

        ' Form types come as a 0-based list, unlike the 1-based setup collections.
        Dim formTypes As List(Of ACFormType) = iOneDocClass.GetACFormTypes()

        For j As Integer = 0 To formTypes.Count - 1

          Dim iOneFT As ACFormType = formTypes(j)
          ' The table string variable is reused for the form type's class list after
          ' InternalInitTableMapping has consumed it.
          sCSS_FT_TMCLASS = iOneFT.GetCSSValue(m_sCSSPrefix & "TM.Class")

          If Not sCSS_FT_TMCLASS Is Nothing AndAlso sCSS_FT_TMCLASS.Length <> 0 Then
            oResultMapping = InternalInitResultMapping(sCSS_FT_TMCLASS, iOneFT.Name, iOneDocClass.Name)

          End If

        Next j

      Next i


      'folder classes

      BatchLogger.LogDebug("ACBatchMapping", "InitializeMapping", "Initialize all folder mappings")
      Dim iOneFolder As ACFolderClass
      For i As Integer = 1 To m_oBatchClassRuntime.FolderClassesCount

        iOneFolder = m_oBatchClassRuntime.GetACFolderClassByIndex(i)

        sFolderFields = ""
        sFolderFields = modXML.GetCSSValue(iOneFolder.DataElement, modXML.CSSType.cssFolderClass, m_sCSSPrefix & "TM.FolderFields")

        oFolderMapping = New ACFolderMapping(iOneFolder)

        For j As Integer = 0 To m_AssignedACFolderClasses.Count - 1
          If iOneFolder.Name = m_AssignedACFolderClasses.Item(j) Then
            oFolderMapping.AssignedFolderLevel = j
          End If
        Next j

        ' Display fields are read from the folder class object itself rather than from its
        ' DataElement.
        oFolderMapping.CSS_FC_DISPLAYFIELDS = iOneFolder.GetCSSValue(m_sCSSPrefix & "TM.FolderClassDisplayFields")

        oFolderMapping.CSS_FC_FOLDERFIELDS = sFolderFields
        m_ACFolderMappings.Add(iOneFolder.Name.ToLower(), oFolderMapping)

      Next i

      ' Must be set before the template builders below run. They call
      ' GetResultMappingByExtractionClass and GetFolderMappingByFolderClassName, which throw while
      ' the flag is False.
      m_bInitialized = True

      BatchLogger.LogDebug("ACBatchMapping", "InitializeMapping", "Initialize display text templates for class and folder")
      ' Class templates are built first. The folder templates need AssignedACFolderClass to have
      ' an entry for every project level.
      InitializeDisplayTextTemplatesForClass(oProject)
      InitializeDisplayTextTemplatesForFolders(oProject)

    End If

    BatchLogger.LogDebug("ACBatchMapping", "InitializeMapping", "Initialize the complete batch mapping", 2)

  End Sub

  ''' <summary>
  ''' Builds the fallback folder template from the batch display fields. Each display field whose
  ''' mapped X folder field exists in oFolderDef adds its name in brackets followed by a comma and
  ''' space, and the trailing separator is removed. For example, display fields a and b mapped to
  ''' Date and Id, both present, give "[Date], [Id]". When none are present the result is empty, and
  ''' with no display fields at all it is "[BatchName]".
  ''' </summary>
  Private Function GetDisplayTextTemplate(ByVal oFolderDef As CscFolderDef) As String

    BatchLogger.LogDebug("ACBatchMapping", "GetDisplayTextTemplate", "Get the template for the display text of the current result mapping", 1)

    Dim result As String = String.Empty
    Dim displayFields As List(Of String) = GetDisplayFields()
    If displayFields.Count = 0 Then
      BatchLogger.LogDebug("ACBatchMapping", "GetDisplayTextTemplate", "Display field count is zero")
      result = result & String.Format("[{0}]", "BatchName")
    Else

      BatchLogger.LogDebug("ACBatchMapping", "GetDisplayTextTemplate", "Display field count is not zero")

      For Each uaInternalKCDisplayField In displayFields
        ' GetDisplayFields returns lowercase AC names, which match the lowercase keys of
        ' BatchFieldMappings.
        If BatchFieldMappings.ContainsKey(uaInternalKCDisplayField.ToLower()) Then
          Dim nodeName As String = BatchFieldMappings(uaInternalKCDisplayField.ToLower()).XFolderFieldName
          ' Fields mapped to names missing from this folder level are skipped, so each level can
          ' get a different template.
          If oFolderDef.FolderFields.ItemExists(nodeName) Then
            result = result & String.Format("[{0}], ", nodeName)
          End If
        End If
      Next

      ' Trims the comma and space after the last entry. It runs only when something was appended,
      ' so an empty result is left as it is.
      If Len(result) > 0 Then result = result.Remove(result.Length - 2, 2)
    End If

    BatchLogger.LogDebug("ACBatchMapping", "GetDisplayTextTemplate", "Get the template for the display text of the current result mapping", 2)

    Return result

  End Function

  ''' <summary>
  ''' Builds one template per project folder level, keyed by the level number as a string. A level
  ''' whose assigned folder class has a folder mapping uses that mapping's template; any other level
  ''' uses the template built from the batch display fields.
  ''' </summary>
  Private Sub InitializeDisplayTextTemplatesForFolders(ByVal oProject As CscProject)

    BatchLogger.LogDebug("ACBatchMapping", "InitializeDisplayTextTemplatesForFolders", "Initialize a mapping containing the templates for the display text per folder", 1)

    m_sDisplayTextTemplatesPerFolder = New SortedList(Of String, String)

    ' The loop includes maxLevel itself, so the assigned folder list needs maxLevel + 1 entries,
    ' which is the count ResetFolderInfo(maxLevel) creates.
    Dim maxLevel = oProject.GetMaxFolderLevel()

    For level As Integer = 0 To maxLevel
      Dim currentFolderDef As CscFolderDef = oProject.get_FolderByLevel(level)
      Dim folderClassName = Me.AssignedACFolderClass(level)
      ' A class name with no folder mapping gives Nothing, which selects the batch-field template
      ' below.
      Dim folderMapping = GetFolderMappingByFolderClassName(folderClassName)
      Dim displayText As String

      If Not folderMapping Is Nothing Then
        displayText = folderMapping.GetDisplayTextTemplate(currentFolderDef)
      Else
        displayText = GetDisplayTextTemplate(currentFolderDef)
      End If

      ' SortedList.Add throws on a duplicate key, so each folder definition must have a distinct
      ' Level.
      m_sDisplayTextTemplatesPerFolder.Add(currentFolderDef.Level.ToString(), displayText)
    Next

    BatchLogger.LogDebug("ACBatchMapping", "InitializeDisplayTextTemplatesForFolders", "Initialize a mapping containing the templates for the display text per folder", 2)

  End Sub

  ''' <summary>
  ''' Maps each project class name to a template taken from its result mapping. When no form type
  ''' maps that class, DEFAULT_DisplayTextTemplateForClassFormType is used instead.
  ''' </summary>
  Private Sub InitializeDisplayTextTemplatesForClass(ByVal oProject As CscProject)

    BatchLogger.LogDebug("ACBatchMapping", "InitializeDisplayTextTemplatesForClass", "Initialize a mapping containing the templates for the display text per class", 1)

    m_sDisplayTextTemplatesPerClass = New SortedList(Of String, String)

    ' Project classes are indexed from 0.
    For classIndex As Integer = 0 To oProject.ClassCount - 1

      Dim currentClass As CscClass = oProject.get_ClassByIndex(classIndex)
      Dim currentResultMapping As ACResultMapping = GetResultMappingByExtractionClass(currentClass.Name)
      Dim displayText As String

      If Not currentResultMapping Is Nothing Then
        displayText = currentResultMapping.GetDisplayTextTemplate(currentClass)
      Else
        displayText = DEFAULT_DisplayTextTemplateForClassFormType
      End If

      ' Keys keep the project's own case, while the result mapping lookup above ignores case.
      m_sDisplayTextTemplatesPerClass.Add(currentClass.Name, displayText)

    Next

    ''replace not mapped class
    m_sDisplayTextTemplatesPerClass.Add(String.Empty, DEFAULT_DisplayTextTemplateForClassFormType)

    BatchLogger.LogDebug("ACBatchMapping", "InitializeDisplayTextTemplatesForClass", "Initialize a mapping containing the templates for the display text per class", 2)

  End Sub

  ' These are the default display text template for class if Capture Class is mapped to Document Class but there is no form type mapping
  Public Const DEFAULT_DisplayTextTemplateForClass As String = "{0}: "

  ' These are the default display text template for class if Capture Class is mapped to Document Class and one of the form types
  Public Const DEFAULT_DisplayTextTemplateForClassFormType As String = "{0}: [TM.FormTypeName]"

  ''' <summary>
  ''' Case-insensitive lookup by document class name; an unknown name gives Nothing.
  ''' </summary>
  Public Function GetDocClassFieldMapping(ByVal sDocClassName As String) As ACDocClassFieldMapping
    If (m_DocClassFieldMappings.ContainsKey(sDocClassName.ToLower)) Then
      Return m_DocClassFieldMappings.Item(sDocClassName.ToLower)
    Else
      Return Nothing
    End If
  End Function

  Public Function GetDocClassFieldMappingCount() As Integer
    Return m_DocClassFieldMappings.Count()
  End Function

  ''' <summary>
  ''' The index follows the sorted order of the lowercase names, not the order in which the classes
  ''' were read.
  ''' </summary>
  Public Function GetDocClassFieldMapping(ByVal Index As Integer) As ACDocClassFieldMapping
    Return m_DocClassFieldMappings.Values.Item(Index)
  End Function

  ''' <summary>
  ''' Setup mode only. Writes every boolean option under the same keys that
  ''' InternalInitBatchProperties reads, so a later construction restores them. Some key names
  ''' differ from the property names: CSS_DRAllowCopyPaste is stored as TM.AllowCopyPaste,
  ''' CSS_DREnableDocSorting as TM.EnableDocSort, and CSS_AllowCopy as TM.AllowCopyDoc.
  ''' </summary>
  Public Sub SynchronizeProperties()
    BatchLogger.LogDebug("ACBatchMapping", "SynchronizeProperties", "Synchronize the properties that can be changed by the extended properties", 1)
    m_oBatchClassSetup.CustomStorageString("TM.COPYPROJECT") = BoolConverter.ConvertBack(Me.CSS_CopyProject)
    m_oBatchClassSetup.CustomStorageString("TM.SuppressReporting") = BoolConverter.ConvertBack(Me.CSS_SuppressReporting)
    m_oBatchClassSetup.CustomStorageString("TM.CreateFieldXValues") = BoolConverter.ConvertBack(Me.CSS_CreateFieldXvalues)
    m_oBatchClassSetup.CustomStorageString("TM.ExposeUniqueID") = BoolConverter.ConvertBack(Me.CSS_ExposeUniqueID)
    m_oBatchClassSetup.CustomStorageString("TM.AllowBatchEditing") = BoolConverter.ConvertBack(Me.CSS_AllowBatchEditing)
    m_oBatchClassSetup.CustomStorageString("TM.AllowDelete") = BoolConverter.ConvertBack(Me.CSS_AllowDelete)
    m_oBatchClassSetup.CustomStorageString("TM.DRAllowDelete") = BoolConverter.ConvertBack(Me.CSS_DRAllowDelete)
    ' Reads the field directly; CSS_AllowAdd returns the same value.
    m_oBatchClassSetup.CustomStorageString("TM.AllowAddDoc") = BoolConverter.ConvertBack(m_bAllowAdd)
    m_oBatchClassSetup.CustomStorageString("TM.AllowCopyDoc") = BoolConverter.ConvertBack(Me.CSS_AllowCopy)
    m_oBatchClassSetup.CustomStorageString("TM.AllowAutoFoldering") = BoolConverter.ConvertBack(Me.CSS_AllowAutoFoldering)
    m_oBatchClassSetup.CustomStorageString("TM.AllowOnlineLearning") = BoolConverter.ConvertBack(Me.CSS_AllowOnlineLearning)
    m_oBatchClassSetup.CustomStorageString("TM.AllowScripting") = BoolConverter.ConvertBack(Me.CSS_AllowScripting)
    m_oBatchClassSetup.CustomStorageString("TM.AllowAnnotations") = BoolConverter.ConvertBack(Me.CSS_AllowAnnotations)
    m_oBatchClassSetup.CustomStorageString("TM.DRAllowScripting") = BoolConverter.ConvertBack(Me.CSS_DRAllowScripting)
    m_oBatchClassSetup.CustomStorageString("TM.AllowCopyPaste") = BoolConverter.ConvertBack(Me.CSS_DRAllowCopyPaste)
    m_oBatchClassSetup.CustomStorageString("TM.EnableDocSort") = BoolConverter.ConvertBack(Me.CSS_DREnableDocSorting)
    m_oBatchClassSetup.CustomStorageString("TM.DRAllowAnnotations") = BoolConverter.ConvertBack(Me.CSS_DRAllowAnnotations)
    'Added on 13th April 2004 as part of add document to comply with read/write permissions
    m_oBatchClassSetup.CustomStorageString("TM.VERAllowScripting") = BoolConverter.ConvertBack(Me.CSS_VerAllowScripting)
    m_oBatchClassSetup.CustomStorageString("TM.VERAllowAnnotations") = BoolConverter.ConvertBack(Me.CSS_VerAllowAnnotations)
    m_oBatchClassSetup.CustomStorageString("TM.1stServer.DoExtraction") = BoolConverter.ConvertBack(Me.CSS_1stServerDoExtraction)
    m_oBatchClassSetup.CustomStorageString("TM.2ndServer.RepeatAutoFoldering") = BoolConverter.ConvertBack(Me.CSS_2ndServerRepeatAutoFoldering)
    m_oBatchClassSetup.CustomStorageString("TM.ImportPDF") = BoolConverter.ConvertBack(Me.CSS_ImportPDF)
    m_oBatchClassSetup.CustomStorageString("TM.DeleteEmptyBatchOnClose") = BoolConverter.ConvertBack(Me.CSS_DeleteEmptyBatchOnClose)
    m_oBatchClassSetup.CustomStorageString("TM.ImportBarcodesOnClose") = BoolConverter.ConvertBack(Me.CSS_ImportBarcodesOnClose)
    BatchLogger.LogDebug("ACBatchMapping", "SynchronizeProperties", "Synchronize the properties that can be changed by the extended properties", 2)
  End Sub

  ''' <summary>
  ''' Writes the project reference, the mapping state and the options to the batch class, and
  ''' requires a project from the GetProjectForSync handler. After this call, a new instance finds a
  ''' non-empty TM.SyncTimeStamp and TM.GUID, so m_firstSynchronization is False and the stored GUID
  ''' becomes the key prefix.
  ''' </summary>
  Public Sub Synchronize()

    BatchLogger.LogDebug("ACBatchMapping", "Synchronize", "Synchronize the properties", 1)

    Dim sAssignedFolderClasses As String
    Dim nFolderLevelLoop As Integer

    Dim oProject As CscProject = Nothing
    RaiseEvent GetProjectForSync(oProject)

    m_oBatchClassSetup.CustomStorageString("TM.ProjectTemp") = modXML.DoUTF7Encoding(oProject.FileName)
    m_oBatchClassSetup.CustomStorageString("TM.ProjectLastSaved") = GetTimeStampAsFileTime(oProject.FileName).ToString()
    ' Storing the GUID lets InitBatchMapping derive m_sCSSPrefix from it on the next load.
    m_oBatchClassSetup.CustomStorageString("TM.GUID") = GUID()
    m_oBatchClassSetup.CustomStorageString("TM.ProjectCheckSum") = oProject.ProjectCheckSum.ToString()

    'Sync the properties
    Me.SynchronizeProperties()

    ' Writing any timestamp marks the batch class as synchronized for
    ' InternalSetCSSCreateFieldXvalues on later loads.
    m_oBatchClassSetup.CustomStorageString("TM.SyncTimeStamp") = Now.ToFileTime().ToString()
    ' Any non-empty TM.DELVER makes the next InitBatchMapping select delimiter version 1.
    ' The stored version matches the delimiters that the lists below are joined with.
    m_oBatchClassSetup.CustomStorageString("TM.DELVER") = If(CSSDelimiterVersion = 0, "", "1")

    'save mapping information
    m_oBatchClassSetup.CustomStorageString("TM.MaxFolderLevel") = m_MaxFolderLevel

    sAssignedFolderClasses = ""

    ' Joins levels 0 to m_MaxFolderLevel - 1 with CSSDelimiter211, so the stored name count
    ' matches TM.MaxFolderLevel as InitBatchMapping requires. For example, classes A, B and C at
    ' three levels give A, B and C separated by that delimiter. With a level count of 0 the string
    ' stays empty. The list must hold at least m_MaxFolderLevel entries.
    For nFolderLevelLoop = 0 To m_MaxFolderLevel - 1
      If nFolderLevelLoop = 0 Then
        sAssignedFolderClasses = m_AssignedACFolderClasses.Item(nFolderLevelLoop)
      Else
        sAssignedFolderClasses = sAssignedFolderClasses & CSSDelimiter211 & m_AssignedACFolderClasses.Item(nFolderLevelLoop)
      End If
    Next nFolderLevelLoop

    ' Lists are UTF-7 encoded before storing, matching the DoUTF7Decoding that setup mode applies
    ' when reading them.
    m_oBatchClassSetup.CustomStorageString("TM.AssignedFolders") = modXML.DoUTF7Encoding(sAssignedFolderClasses)
    m_oBatchClassSetup.CustomStorageString("TM.BatchFields") = modXML.DoUTF7Encoding(CSS_BatchFields)
    m_oBatchClassSetup.CustomStorageString("TM.BatchDisplayFields") = modXML.DoUTF7Encoding(Me.CSS_BC_DISPLAYFIELDS)

    BatchLogger.LogDebug("ACBatchMapping", "Synchronize", "Synchronize the properties", 2)

  End Sub

  ''' <summary>
  ''' Only setup mode records the version of the running capture backend; in runtime mode the call
  ''' does nothing.
  ''' </summary>
  Public Sub SetCaptureVersion()

    If Not m_bRuntimeMode Then

      BatchLogger.LogDebug("ACBatchMapping", "SetCaptureVersion", "Save the Capture version to an internal CSS")

      m_oBatchClassSetup.CustomStorageString("TM.PublishCaptureVersion") = Backend.CaptureBackend.Default.CaptureInfo.ProductVersion.ToString()

    End If

  End Sub

  ''' <summary>
  ''' The capture version that the batch class was published with (as SetCaptureVersion wrote it): 7.0 to 7.4 give
  ''' AC70, 7.5 and later AC75, 8 KC8, 9 KC9, 10 and later KC10; None where it is not written.
  ''' </summary>
  Public Function GetPublishCaptureVersion() As AscentInfo.AvailableCaptureVersion
    ' Version.TryParse fails on a missing, empty or malformed value, which gives None, as does any
    ' major version below 7. Majors above 7 are turned into enum values by arithmetic: Major - 6,
    ' capped at the value of KC10. For example, 8 gives 2 and 12 gives KC10.
    Dim published As Version = Nothing
    If Not Version.TryParse(InternalGetCSS(CSS_BC_CAPTUREVERSION), published) OrElse published.Major < 7 Then Return AscentInfo.AvailableCaptureVersion.None
    If published.Major = 7 Then Return If(published.Minor < 5, AscentInfo.AvailableCaptureVersion.AC70, AscentInfo.AvailableCaptureVersion.AC75)
    Return CType(Math.Min(published.Major - 6, AscentInfo.AvailableCaptureVersion.KC10), AscentInfo.AvailableCaptureVersion)
  End Function

  ''' <summary>
  ''' Converts the batch display fields to and from one string of AC field names separated by
  ''' CSSDelimiter212, in sorted key order.
  ''' </summary>
  Public Property CSS_BC_DISPLAYFIELDS() As String
    Get

      Dim sDisplayFields As String = ""
      For i As Integer = 0 To m_ACBatchFieldMappings.Count - 1
        If m_ACBatchFieldMappings.Values.Item(i).UseAsDisplayField Then
          ' The delimiter is put before every display field but the first. Example: a shown, b
          ' not shown and c shown give "a<212>c". The setter only acts on pieces that match a
          ' mapping.
          If Len(sDisplayFields) > 0 Then
            sDisplayFields = sDisplayFields & CSSDelimiter212 & m_ACBatchFieldMappings.Values.Item(i).ACFolderFieldName
          Else
            sDisplayFields = sDisplayFields & m_ACBatchFieldMappings.Values.Item(i).ACFolderFieldName
          End If
        End If
      Next i

      Return sDisplayFields

    End Get
    Set(ByVal Value As String)
      Dim sKCField As String

      ' The setter only turns display flags on. Fields not named keep their current flag, so
      ' clearing a flag needs ClearBatchFieldMapping or UnAssignField first.
      If Len(Value) > 0 Then

        For Each sKCField In Value.Split(CSSDelimiter212)
          ' Names are matched case-insensitively, and unknown names are ignored.
          If m_ACBatchFieldMappings.ContainsKey(sKCField.ToLower) Then
            m_ACBatchFieldMappings.Item(sKCField.ToLower).UseAsDisplayField = True
          End If
        Next

      End If

    End Set

  End Property

  ''' <summary>
  ''' Returns the lowercase AC names of the flagged display fields in sorted key order, or an empty
  ''' list when none is flagged.
  ''' </summary>
  Public Function GetDisplayFields() As List(Of String)

    BatchLogger.LogDebug("ACBatchMapping", "GetDisplayFields", "Get the KC batch field names that are used as display fields as string array", 1)

    Dim result As New List(Of String)

    For i As Integer = 0 To m_ACBatchFieldMappings.Count - 1
      If m_ACBatchFieldMappings.Values.Item(i).UseAsDisplayField Then
        result.Add(m_ACBatchFieldMappings.Values.Item(i).ACFolderFieldName.ToLower())
      End If
    Next

    BatchLogger.LogDebug("ACBatchMapping", "GetDisplayFields", "Get the KC batch field names that are used as display fields as string array", 2)

    Return result

  End Function

  ''' <summary>
  ''' Creates one result mapping per extraction class in sCSS, split on CSSDelimiter212, all
  ''' pointing at the same form type and document class. The first form type that names a class
  ''' keeps it, and later ones are skipped. For example, Inv and Ord joined by the delimiter add the
  ''' keys "inv" and "ord". The return value is the mapping for the last name, even when that one
  ''' was skipped as a duplicate.
  ''' </summary>
  Private Function InternalInitResultMapping(ByVal sCSS As String, ByVal sFormTypeName As String, ByVal sDocClassName As String) As ACResultMapping

    BatchLogger.LogDebug("ACBatchMapping", "InternalInitResultMapping", "Internal initialize result mapping", 1)

    Dim oResultMapping As ACResultMapping = Nothing

    For Each sACResultFieldName In sCSS.Split(CSSDelimiter212)
      oResultMapping = New ACResultMapping(Me)
      oResultMapping.FormTypeName = sFormTypeName
      oResultMapping.DocumentClassName = sDocClassName
      oResultMapping.ExtractionClass = sACResultFieldName

      If Not m_ACResultMappings.ContainsKey(sACResultFieldName.ToLower()) Then
        m_ACResultMappings.Add(sACResultFieldName.ToLower(), oResultMapping)
      End If
    Next

    BatchLogger.LogDebug("ACBatchMapping", "InternalInitResultMapping", "Internal initialize result mapping", 2)

    Return oResultMapping

  End Function

  ''' <summary>
  ''' Stores the display field string and the classification result field on the doc class mapping,
  ''' then applies the extraction field pairs. sCSS_DC_EXTRACTIONFIELDS is a list of entries
  ''' separated by CSSDelimiter211; each entry is a doc class field name and an X document field
  ''' name joined by CSSDelimiter212.
  ''' </summary>
  Private Sub InternalInitFieldMapping(ByVal oDocClassFieldMapping As ACDocClassFieldMapping, ByVal sCSS_DC_EXTRACTIONFIELDS As String, ByVal sClassificationResultFieldCSS As String, ByVal sDisplayFieldsCSS As String)

    BatchLogger.LogDebug("ACBatchMapping", "InternalInitFieldMapping", "Internal initialize field mapping", 1)

    Dim asExtractionFields() As String = Nothing
    ' Len treats Nothing as 0, so a missing string leaves the array as Nothing and the loop below
    ' is skipped.
    If Len(sCSS_DC_EXTRACTIONFIELDS) > 0 Then
      asExtractionFields = sCSS_DC_EXTRACTIONFIELDS.Split(CSSDelimiter211)
    End If

    Dim asDisplayFields() As String = Nothing
    If Len(sDisplayFieldsCSS) > 0 Then
      asDisplayFields = sDisplayFieldsCSS.Split(CSSDelimiter212)
    End If

    BatchLogger.LogDebug("ACBatchMapping", "InternalInitFieldMapping", "Initialize display fields for document class")
    If Not sDisplayFieldsCSS Is Nothing Then
      oDocClassFieldMapping.CSS_DC_DISPLAYFIELDS = sDisplayFieldsCSS
    End If

    BatchLogger.LogDebug("ACBatchMapping", "InternalInitFieldMapping", "Initialize classification result field")

    If Not sClassificationResultFieldCSS Is Nothing Then
      oDocClassFieldMapping.ClsResultField = sClassificationResultFieldCSS
    End If

    BatchLogger.LogDebug("ACBatchMapping", "InternalInitFieldMapping", "Add the xdoc field name information to the field mapping")

    Dim item As String

    If Not asExtractionFields Is Nothing Then
      For Each item In asExtractionFields
        ' Example: Amount and InvoiceTotal joined by CSSDelimiter212 set XDocFieldName to
        ' InvoiceTotal on the field keyed "amount" and mark it as ExistsInAC. Each entry must
        ' contain CSSDelimiter212, because the second part is read unconditionally.
        Dim fieldNames() As String = item.Split(CSSDelimiter212)
        ' Entries naming a field that the document class no longer has are dropped without notice.
        If oDocClassFieldMapping.FieldMappings.ContainsKey(fieldNames(0).ToLower()) Then
          Dim oFieldMapping As ACFieldMapping = oDocClassFieldMapping.FieldMappings.Item(fieldNames(0).ToLower())
          oFieldMapping.XDocFieldName = fieldNames(1)
          oFieldMapping.ExistsInAC = True
        End If
      Next
    End If

    BatchLogger.LogDebug("ACBatchMapping", "InternalInitFieldMapping", "Internal initialize field mapping", 2)

  End Sub

  ''' <summary>
  ''' Applies the table list. Entries are split on CSSDelimiter213, and each one holds a field name,
  ''' an X document table name and an optional column name joined by CSSDelimiter212. A field that
  ''' matches becomes a table field.
  ''' </summary>
  Private Sub InternalInitTableMapping(ByVal oDocClassFieldMapping As ACDocClassFieldMapping, ByVal sCSS_DC_TABLES As String)

    BatchLogger.LogDebug("ACBatchMapping", "InternalInitTableMapping", "Internal initialize table mapping", 1)

    Dim asWholeTables() As String = Nothing
    If Len(sCSS_DC_TABLES) > 0 Then
      asWholeTables = sCSS_DC_TABLES.Split(CSSDelimiter213)
    End If

    BatchLogger.LogDebug("ACBatchMapping", "InternalInitTableMapping", "Initialize table mappings")

    Dim item As String
    Dim oAcDocClass As IDocumentClass = Nothing

    If Not asWholeTables Is Nothing Then

      BatchLogger.LogDebug("ACBatchMapping", "InternalInitTableMapping", "Find KC index filed for Table field")

      For Each item In asWholeTables

        Dim fieldNames() As String = item.Split(CSSDelimiter212)

        If oDocClassFieldMapping.FieldMappings.ContainsKey(fieldNames(0).ToLower) Then

          Dim oFieldMapping As ACFieldMapping = oDocClassFieldMapping.FieldMappings.Item(fieldNames(0).ToLower)
          oFieldMapping.XDocFieldName = fieldNames(1)
          oFieldMapping.IsTable = True

          Dim sCBColumnName As String = ""
          ' The column name is taken only from an entry with exactly three parts; two-part entries
          ' leave it empty.
          If fieldNames.GetUpperBound(0) = 2 Then 'MT 1337 Runtime error if does not match in runtime mode when the project is published with event template option
            sCBColumnName = fieldNames(2)
          End If

          ' Setup mode initializes the table mapping even with an empty column name, while runtime
          ' mode skips entries that have none.
          If Not m_bRuntimeMode Then

            oAcDocClass = m_oBatchClassSetup.DocumentClasses.Item(oDocClassFieldMapping.DocClassName)
            ' The global columns come from the project set in InitializeMapping.
            oFieldMapping.InitTableMappingForSetup(sCBColumnName, m_oGlobalColumns)

          Else

            If Len(sCBColumnName) > 0 Then
              oFieldMapping.InitTableMappingForRuntime(sCBColumnName, m_oGlobalColumns)
            End If

          End If

        End If

      Next
    End If

    BatchLogger.LogDebug("ACBatchMapping", "InternalInitTableMapping", "Internal initialize table mapping", 2)

  End Sub

  ''' <summary>
  ''' Loads every boolean option. The second InternalGetCSS argument is the default, written as "1"
  ''' or "0" and converted by BoolConverter.
  ''' </summary>
  Private Sub InternalInitBatchProperties()

    BatchLogger.LogDebug("ACBatchMapping", "InternalInitBatchProperties", "Internal initialize batch properties", 1)

    m_bCopyProject = BoolConverter.Convert(InternalGetCSS("TM.COPYPROJECT", "1"))
    ' The field X values default depends on m_firstSynchronization, so this option is loaded by
    ' its own method.
    InternalSetCSSCreateFieldXvalues()
    m_bExposeUniqueID = BoolConverter.Convert(InternalGetCSS("TM.ExposeUniqueID", "0"))
    m_bDeleteEmptyBatchOnClose = BoolConverter.Convert(InternalGetCSS("TM.DeleteEmptyBatchOnClose", "1"))
    m_bImportBarcodesOnClose = BoolConverter.Convert(InternalGetCSS("TM.ImportBarcodesOnClose", "1"))
    m_bSuppressReporting = BoolConverter.Convert(InternalGetCSS("TM.SuppressReporting", "0"))
    m_bAllowBatchEditing = BoolConverter.Convert(InternalGetCSS("TM.AllowBatchEditing", "0"))
    m_bAllowDelete = BoolConverter.Convert(InternalGetCSS("TM.AllowDelete", "0"))
    m_bDRAllowDelete = BoolConverter.Convert(InternalGetCSS("TM.DRAllowDelete", "0"))
    m_bDRAllowScripting = BoolConverter.Convert(InternalGetCSS("TM.DRAllowScripting", "0"))
    m_bDRAllowCopyPaste = BoolConverter.Convert(InternalGetCSS("TM.AllowCopyPaste", "0"))
    m_bDRAllowAnnotations = BoolConverter.Convert(InternalGetCSS("TM.DRAllowAnnotations", "1"))
    m_bDREnableDocSorting = BoolConverter.Convert(InternalGetCSS("TM.EnableDocSort", "0"))
    m_bVerAllowAnnotations = BoolConverter.Convert(InternalGetCSS("TM.VERAllowAnnotations", "1"))
    m_bAllowAnnotations = BoolConverter.Convert(InternalGetCSS("TM.AllowAnnotations", "1"))


    m_bAllowAdd = BoolConverter.Convert(InternalGetCSS("TM.AllowAddDoc", "0"))
    m_bAllowCopy = BoolConverter.Convert(InternalGetCSS("TM.AllowCopyDoc", "0"))
    m_bAllowAutoFoldering = BoolConverter.Convert(InternalGetCSS("TM.AllowAutoFoldering", "0"))
    m_bAllowOnlineLearning = BoolConverter.Convert(InternalGetCSS("TM.AllowOnlineLearning", "0"))
    m_bAllowScripting = BoolConverter.Convert(InternalGetCSS("TM.AllowScripting", "0"))
    'Added on 13th April 2004 as part of add document to comply with read/write permissions.
    m_bVerAllowScripting = BoolConverter.Convert(InternalGetCSS("TM.VERAllowScripting", "0"))
    m_b1stServerDoExtraction = BoolConverter.Convert(InternalGetCSS("TM.1stServer.DoExtraction", "1"))
    m_b2ndServerRepeatAutoFoldering = BoolConverter.Convert(InternalGetCSS("TM.2ndServer.RepeatAutoFoldering", "1"))
    m_ImportPDF = BoolConverter.Convert(InternalGetCSS("TM.ImportPDF", "1"))

    BatchLogger.LogDebug("ACBatchMapping", "InternalInitBatchProperties", "Internal initialize batch properties", 2)

  End Sub

  ''' <summary>
  ''' Reads a batch class value. Setup mode returns the decoded stored string and uses sDefault only
  ''' when reading or decoding throws, so a stored empty string stays empty. Runtime mode uses
  ''' sDefault whenever the value is empty.
  ''' </summary>
  Private Function InternalGetCSS(ByVal sCSS As String, Optional ByVal sDefault As String = "") As String

    Dim sReturn As String
    Dim sValue As String

    If Not m_bRuntimeMode Then
      BatchLogger.LogDebug("ACBatchMapping", "InternalGetCSS", "Internal get CSS. Runtime mode is False")
      Try
        sValue = modXML.DoUTF7Decoding(m_oBatchClassSetup.CustomStorageString(sCSS))
        sReturn = sValue
      Catch ex As Exception
        sReturn = sDefault
      End Try
    Else
      BatchLogger.LogDebug("ACBatchMapping", "InternalGetCSS", "Internal get CSS. Runtime mode is True")
      sValue = m_oBatchClassRuntime.GetBatchClassCSSValue(sCSS)
      If sValue <> String.Empty Then
        sReturn = sValue
      Else
        sReturn = sDefault
      End If
    End If

    Return sReturn

  End Function

  ''' <summary>
  ''' Reads the delimiter version, the key prefix and the assigned folder levels. Everything read
  ''' later depends on these, which is why this method runs first in InternalNew.
  ''' </summary>
  Private Sub InitBatchMapping()

    BatchLogger.LogDebug("ACBatchMapping", "InitBatchMapping", "Initialize batch mapping", 1)

    ''Version for the delimiter
    If Len(InternalGetCSS("TM.DELVER", "")) = 0 Then
      ' Any non-empty TM.DELVER selects version 1.
      CSSDelimiterVersion = 0
    Else
      CSSDelimiterVersion = 1
    End If

    Dim sGuid As String = InternalGetCSS("TM.GUID", "")

    'set as default, created by AC-Setup
    If Len(sGuid) > 0 Then
      ' With a stored GUID, the prefix is that GUID followed by a colon, and InitializeMapping
      ' reads keys such as that prefix plus TM.Tables. Without one, the prefix stays empty and
      ' plain keys are used.
      m_sCSSPrefix = sGuid & ":"
    End If

    m_MaxFolderLevel = 0

    Try
      ' CInt throws on an empty or non-numeric value, and the empty Catch keeps the level count at
      ' 0.
      m_MaxFolderLevel = CInt(InternalGetCSS("TM.MaxFolderLevel", ""))
    Catch ex As Exception
    End Try

    Try
      ''validate folder info
      Dim sFolders As String = InternalGetCSS("TM.AssignedFolders", "")
      If Len(sFolders) > 0 Then
        Dim foldersArray() As String = sFolders.Split(CSSDelimiter211)
        ' The stored level count and the number of names must agree. For example,
        ' TM.MaxFolderLevel "2" with A and B assigns A to level 0 and B to level 1. "2" with only
        ' A sets the count to 0 and leaves the list unchanged.
        If m_MaxFolderLevel = foldersArray.GetLength(0) Then
          m_AssignedACFolderClasses.Clear()
          For i As Integer = 0 To m_MaxFolderLevel - 1
            m_AssignedACFolderClasses.Add(foldersArray(i))
          Next
        Else
          m_MaxFolderLevel = 0
        End If
      Else
        ' With no stored folders, the list holds one empty name for level 0 and the level count is
        ' 0.
        m_AssignedACFolderClasses.Add(String.Empty)
        m_MaxFolderLevel = 0
      End If
    Catch ex As Exception
      BatchLogger.LogError("ACBatchMapping", "InitBatchMapping", String.Format("Error: {0}", ex.ToString))
      ' Any failure resets the mapping to no assigned folders.
      m_AssignedACFolderClasses.Clear()
      m_MaxFolderLevel = 0
    End Try

    ' InitializeMapping must still run before the lookups that check this flag.
    m_bInitialized = False

    BatchLogger.LogDebug("ACBatchMapping", "InitBatchMapping", "Initialize batch mapping", 2)

  End Sub

  ''' <summary>
  ''' Creates a mapping for each batch field of the class, then applies the stored TM.BatchFields
  ''' pairs and the display field flags.
  ''' </summary>
  Private Sub InitBatchFieldMapping()

    BatchLogger.LogDebug("ACBatchMapping", "InitBatchFieldMapping", "Initialize batch field mapping", 1)

    Dim i As Integer
    Dim sCSS_BatchFieldMapping As String = InternalGetCSS("TM.BatchFields", "")
    Dim sCSS_BC_DISPLAYFIELDS As String

    If Not m_bRuntimeMode Then

      BatchLogger.LogDebug("ACBatchMapping", "InitBatchFieldMapping", "Get the batch fields from the batch class setup interface")

      Dim oACBatchField As IBatchField
      Dim oBatchFieldMapping As ACFolderFieldMapping

      For i = 1 To m_oBatchClassSetup.BatchFields.Count
        oACBatchField = m_oBatchClassSetup.BatchFields.Item(i)
        oBatchFieldMapping = New ACFolderFieldMapping(oACBatchField.Name, True)
        ' Keyed by lowercase AC field name, the key that every other batch field lookup here uses.
        m_ACBatchFieldMappings.Add(oBatchFieldMapping.ACFolderFieldName.ToLower(), oBatchFieldMapping)
      Next

    Else

      BatchLogger.LogDebug("ACBatchMapping", "InitBatchFieldMapping", "Get the batch fields from the batch class runtime interface")

      ''sequence
      Try

        ' Any error while reading the runtime batch fields is swallowed, which leaves the batch
        ' field list empty or only partly filled.
        Dim fields As DiagnosticSortedList(Of String, ACBatchFieldDefinition) = m_oBatchClassRuntime.ACBatchClass.GetBatchFields()

        For i = 0 To fields.Count - 1
          Dim oBatchFieldMapping As New ACFolderFieldMapping(fields.Values(i).Name, True)
          m_ACBatchFieldMappings.Add(oBatchFieldMapping.ACFolderFieldName.ToLower(), oBatchFieldMapping)
        Next

      Catch ex As Exception
      End Try

    End If

    BatchLogger.LogDebug("ACBatchMapping", "InitBatchFieldMapping", "Assign the batch field mapping defined by CSS")

    ' TM.BatchFields is the string that CSS_BatchFields produces: entries split on
    ' CSSDelimiter211, each an AC field name and an X folder field name split on CSSDelimiter212.
    ' For example, Date and ScanDate as one pair map field "date" to ScanDate. Pairs for fields no
    ' longer in the class are skipped.
    If Len(sCSS_BatchFieldMapping) > 0 Then
      Dim asCSS(-1) As String
      asCSS = sCSS_BatchFieldMapping.Split(CSSDelimiter211)
      If Not asCSS Is Nothing Then
        For i = 0 To asCSS.Length - 1
          Dim fieldNames() As String = asCSS(i).Split(CSSDelimiter212)
          If m_ACBatchFieldMappings.ContainsKey(fieldNames(0).ToLower()) Then
            m_ACBatchFieldMappings.Item(fieldNames(0).ToLower()).XFolderFieldName = fieldNames(1)
          End If
        Next
      End If
    End If

    ''Initialize m_sCSS_BC_DISPLAYFIELDS     
    sCSS_BC_DISPLAYFIELDS = InternalGetCSS("TM.BatchDisplayFields", "")
    ' Goes through the property setter, which flags the named fields. It must follow the loop
    ' above that creates the mappings.
    Me.CSS_BC_DISPLAYFIELDS = sCSS_BC_DISPLAYFIELDS

    BatchLogger.LogDebug("ACBatchMapping", "InitBatchFieldMapping", "Initialize batch field mapping", 2)

  End Sub

  ''' <summary>
  ''' Reverse lookup by X folder field name: a linear scan in sorted key order that returns the
  ''' first match, or Nothing when there is none.
  ''' </summary>
  Default Public ReadOnly Property BatchFieldMapping(ByVal xFolderFieldName As String) As ACFolderFieldMapping
    Get
      Dim i As Integer
      For i = 0 To m_ACBatchFieldMappings.Count - 1
        If m_ACBatchFieldMappings.Values.Item(i).XFolderFieldName = xFolderFieldName Then
          Return m_ACBatchFieldMappings.Values.Item(i)
        End If
      Next i

      'No batchfieldmapping element with sGALNEREL... property
      Return Nothing
    End Get
  End Property

  ''' <summary>
  ''' The index follows the sorted order of the lowercase AC field names.
  ''' </summary>
  Default Public ReadOnly Property BatchFieldMapping(ByVal fieldIndex As Integer) As ACFolderFieldMapping
    Get
      Return m_ACBatchFieldMappings.Values.Item(fieldIndex)
    End Get
  End Property

  ''' <summary>
  ''' Returns the live list, so changes made by callers affect later CSS_BatchFields and
  ''' CSS_BC_DISPLAYFIELDS output.
  ''' </summary>
  Public ReadOnly Property BatchFieldMappings() As DiagnosticSortedList(Of String, ACFolderFieldMapping)
    Get
      Return m_ACBatchFieldMappings
    End Get
  End Property


  ''' <summary>
  ''' Level is a 0-based index into the assigned folder list. A level outside the list raises the
  ''' List index exception.
  ''' </summary>
  Public Property AssignedACFolderClass(ByVal level As Integer) As String
    Get
      Return m_AssignedACFolderClasses.Item(level)
    End Get
    Set(ByVal value As String)
      m_AssignedACFolderClasses.Item(level) = value
    End Set
  End Property

  ''' <summary>
  ''' Returns the live list. ResetFolderInfo later replaces it with a new list, so a reference taken
  ''' earlier stops reflecting changes.
  ''' </summary>
  Public ReadOnly Property GetAssignedFolderClasses() As List(Of String)
    Get
      Return m_AssignedACFolderClasses
    End Get
  End Property

  ''' <summary>
  ''' True after InitializeMapping; InitBatchMapping sets it to False during construction.
  ''' </summary>
  Public ReadOnly Property IsInitialized() As Boolean
    Get
      Return m_bInitialized
    End Get
  End Property

  ''' <summary>
  ''' Compares the FormTypeName of every result mapping with the given name, and throws when
  ''' InitializeMapping has not run.
  ''' </summary>
  Public Function IsFormTypeMapped(ByVal sFormTypeName As String) As Boolean

    BatchLogger.LogDebug("ACBatchMapping", "IsFormTypeMapped", "Check if the form type is mapped")

    If Me.m_bInitialized = False Then
      BatchLogger.LogError("ACBatchMapping", "IsFormTypeMapped", "Batch mapping is not initialized")
      Throw New Exception("BatchMapping not initialized")
    End If

    For i As Integer = 0 To m_ACResultMappings.Count - 1
      If m_ACResultMappings.Values.Item(i).FormTypeName = sFormTypeName Then
        BatchLogger.LogDebug("ACBatchMapping", "IsFormTypeMapped", "The form type is mapped")
        Return True
      End If
    Next

    BatchLogger.LogDebug("ACBatchMapping", "IsFormTypeMapped", "The form type is not mapped")

    Return False

  End Function

  ''' <summary>
  ''' Returns Nothing after a setup-mode InitializeMapping, because only the runtime branch builds
  ''' the templates.
  ''' </summary>
  Public Function GetDisplayTextTemplatesPerClass() As SortedList(Of String, String)

    If Me.m_bInitialized = False Then
      BatchLogger.LogError("ACBatchMapping", "GetDisplayTextTemplatesPerClass", "Batch mapping is not initialized")
      Throw New Exception("BatchMapping not initialized")
    End If

    Return m_sDisplayTextTemplatesPerClass

  End Function

  Public Function GetDisplayTextTemplatesPerFolder() As SortedList(Of String, String)

    If Me.m_bInitialized = False Then
      BatchLogger.LogError("ACBatchMapping", "GetDisplayTextTemplatesPerFolder", "Batch mapping is not initialized")
      Throw New Exception("BatchMapping not initialized")
    End If

    Return m_sDisplayTextTemplatesPerFolder

  End Function

  ''' <summary>
  ''' Case-insensitive lookup by extraction class name; an unknown name gives Nothing.
  ''' </summary>
  Public Function GetResultMappingByExtractionClass(ByVal sExtractionClassName As String) As ACResultMapping

    If Me.m_bInitialized = False Then
      BatchLogger.LogError("ACBatchMapping", "GetResultMappingByExtractionClass", "Batch mapping is not initialized")
      Throw New Exception("BatchMapping not initialized")
    End If

    If m_ACResultMappings.ContainsKey(sExtractionClassName.ToLower()) Then
      Return m_ACResultMappings(sExtractionClassName.ToLower())
    Else
      Return Nothing
    End If

  End Function

  Public Function GetFolderMappingCount() As Integer
    Return m_ACFolderMappings.Count
  End Function

  Public ReadOnly Property FolderMappings() As DiagnosticSortedList(Of String, ACFolderMapping)
    Get
      Return m_ACFolderMappings
    End Get
  End Property

  Public ReadOnly Property FieldMappings() As DiagnosticSortedList(Of String, ACDocClassFieldMapping)
    Get
      Return m_DocClassFieldMappings
    End Get
  End Property

  Public ReadOnly Property ResultMappings() As DiagnosticSortedList(Of String, ACResultMapping)
    Get
      Return m_ACResultMappings
    End Get
  End Property

  ''' <summary>
  ''' The index follows the sorted order of the lowercase folder class names.
  ''' </summary>
  Public Function GetFolderMapping(ByVal index As Integer) As ACFolderMapping
    Return m_ACFolderMappings.Values.Item(index)
  End Function

  ''' <summary>
  ''' Case-insensitive lookup by folder class name. It is called for every level while folder
  ''' templates are built, including levels whose assigned name is empty.
  ''' </summary>
  Public Function GetFolderMappingByFolderClassName(ByVal sFolderClassName As String) As ACFolderMapping

    If m_bInitialized = False Then
      BatchLogger.LogError("ACBatchMapping", "GetFolderMappingByFolderClassName", "Batch mapping is not initialized")
      Throw New Exception("BatchMapping not initialized")
    End If

    If m_ACFolderMappings.ContainsKey(sFolderClassName.ToLower()) Then
      Return m_ACFolderMappings(sFolderClassName.ToLower())
    Else
      Return Nothing
    End If

  End Function

  ''' <summary>
  ''' Starts a new assigned folder list with nMaxFolderLevel + 1 empty names, one for each level
  ''' from 0 to nMaxFolderLevel. For example, 2 gives three empty entries and a level count of 3.
  ''' </summary>
  Public Sub ResetFolderInfo(ByVal nMaxFolderLevel As Integer)

    BatchLogger.LogDebug("ACBatchMapping", "ResetFolderInfo", "Resets the folder mappings with the max folder level", 1)

    m_AssignedACFolderClasses = New List(Of String)
    m_MaxFolderLevel = nMaxFolderLevel + 1

    ''initialize empty list for folder mapping
    For nIterator As Integer = 0 To m_MaxFolderLevel - 1
      m_AssignedACFolderClasses.Add("")
    Next

    BatchLogger.LogDebug("ACBatchMapping", "ResetFolderInfo", "Resets the folder mappings with the max folder level", 2)

  End Sub

  Public ReadOnly Property GetBatchFieldCount() As Integer
    Get
      Return m_ACBatchFieldMappings.Count
    End Get
  End Property

  ''' <summary>
  ''' Sets the X folder field for an existing AC field; the lowercase name must already be a key in
  ''' the list.
  ''' </summary>
  Public Sub AssignField(ByVal xFolderFieldName As String, ByVal ACFieldName As String)
    m_ACBatchFieldMappings.Item(ACFieldName.ToLower()).XFolderFieldName = xFolderFieldName
  End Sub

  ''' <summary>
  ''' Clearing the mapping also clears the display flag, so the field drops out of both
  ''' TM.BatchFields and TM.BatchDisplayFields on the next Synchronize.
  ''' </summary>
  Public Sub UnAssignField(ByVal ACFieldName As String)
    Dim pos As ACFolderFieldMapping = m_ACBatchFieldMappings.Item(ACFieldName.ToLower())
    pos.XFolderFieldName = ""
    pos.UseAsDisplayField = False
  End Sub

  ''' <summary>
  ''' The key is the lowercase AC field name, matching every other lookup.
  ''' </summary>
  Public Sub AddBatchFieldMapping(ByVal oBatchFieldMapping As ACFolderFieldMapping)
    m_ACBatchFieldMappings.Add(oBatchFieldMapping.ACFolderFieldName.ToLower(), oBatchFieldMapping)
  End Sub

  ''' <summary>
  ''' Renews the three mapping lists. Batch field mappings, folder levels and m_bInitialized are
  ''' left unchanged.
  ''' </summary>
  Public Sub ClearMapping()
    m_DocClassFieldMappings = New DiagnosticSortedList(Of String, ACDocClassFieldMapping)
    m_ACResultMappings = New DiagnosticSortedList(Of String, ACResultMapping)
    m_ACFolderMappings = New DiagnosticSortedList(Of String, ACFolderMapping)
  End Sub

  ''' <summary>
  ''' Keeps the batch field entries but clears their X names and display flags, so CSS_BatchFields
  ''' becomes an empty string.
  ''' </summary>
  Public Sub ClearBatchFieldMapping()

    For i As Integer = 0 To m_ACBatchFieldMappings.Count - 1
      With m_ACBatchFieldMappings.Values.Item(i)
        .UseAsDisplayField = False
        .XFolderFieldName = ""
      End With
    Next
  End Sub

  ''' <summary>
  ''' Builds the TM.BatchFields string that InitBatchFieldMapping parses. Each mapped field is
  ''' written as its AC name, CSSDelimiter212 and its X name, with CSSDelimiter211 between entries
  ''' in sorted key order. For example, a mapped to X, b unmapped and c mapped to Z give two
  ''' entries, one for a and one for c.
  ''' </summary>
  Public ReadOnly Property CSS_BatchFields() As String
    Get
      Dim sFieldMapping As String = ""
      Dim i As Integer
      With m_ACBatchFieldMappings
        For i = 0 To .Count - 1
          With m_ACBatchFieldMappings.Values.Item(i)
            ' Fields with an empty X name are left out.
            If Not .XFolderFieldName.Length <= 0 Then
              If Len(sFieldMapping) > 0 Then
                sFieldMapping = sFieldMapping & CSSDelimiter211
              End If
              sFieldMapping = sFieldMapping & .ACFolderFieldName & CSSDelimiter212 & .XFolderFieldName
            End If
          End With
        Next i
      End With

      Return sFieldMapping
    End Get
  End Property

  ''' <summary>
  ''' Stays empty unless InitBatchMapping found a stored GUID. It is prepended to every per-class
  ''' key that InitializeMapping reads or clears.
  ''' </summary>
  Private m_sCSSPrefix As String = ""

  ''' <summary>
  ''' When the GUID was read from storage (m_GUIDCreated is False, which also holds after
  ''' ResetGuid), the key gets the GUID and a colon in front. When the GUID was freshly generated,
  ''' the plain key is returned. The extraction field, table, classification result and class list
  ''' keys below follow the same rule, while the display field, folder level and folder field keys
  ''' always carry the prefix.
  ''' </summary>
  Public ReadOnly Property GUID_CSS_FT_TMCLASS() As String
    Get
      If m_GUIDCreated = False Then
        Return Me.GUID & ":TM.Class"
      Else
        Return "TM.Class"
      End If
    End Get
  End Property

  Public ReadOnly Property GUID_CSS_DC_DISPLAYFIELDS() As String
    Get
      Return Me.GUID & ":TM.DocumentClassDisplayFields"
    End Get
  End Property

  Public ReadOnly Property GUID_CSS_FC_DISPLAYFIELDS() As String
    Get
      Return Me.GUID & ":TM.FolderClassDisplayFields"
    End Get
  End Property

  Public ReadOnly Property GUID_CSS_FC_FOLDERLEVEL() As String
    Get
      Return Me.GUID & ":TM.FolderLevel"
    End Get
  End Property

  Public ReadOnly Property GUID_CSS_FC_FOLDERFIELDS() As String
    Get
      Return Me.GUID & ":TM.FolderFields"
    End Get
  End Property

  Public ReadOnly Property GUID_CSS_DC_EXTRACTIONFIELDS() As String
    Get
      If m_GUIDCreated = False Then
        Return Me.GUID & ":TM.ExtractionFields"
      Else
        Return "TM.ExtractionFields"
      End If
    End Get
  End Property

  Public ReadOnly Property GUID_CSS_DC_TABLEFIELDS() As String
    Get
      If m_GUIDCreated = False Then
        Return Me.GUID & ":TM.Tables"
      Else
        Return "TM.Tables"
      End If
    End Get
  End Property

  Public ReadOnly Property GUID_CSS_DC_CLASSIFICATIONRESULT_INDEXFIELD() As String
    Get
      If m_GUIDCreated = False Then
        Return Me.GUID & ":TM.ClassificationResultIndexField"
      Else
        Return "TM.ClassificationResultIndexField"
      End If
    End Get
  End Property

  Public ReadOnly Property GUID_CSS_DC_CLASSES() As String
    Get
      If m_GUIDCreated = False Then
        Return Me.GUID & ":TM.DocClass_Classes"
      Else
        Return "TM.DocClass_Classes"
      End If
    End Get
  End Property

  ''' <summary>
  ''' Replaces the GUID with a new uppercase one in braces and clears m_GUIDCreated, which switches
  ''' the GUID_CSS keys to the prefixed form. m_sCSSPrefix keeps the value loaded at construction,
  ''' and Synchronize stores the new GUID.
  ''' </summary>
  Public Sub ResetGuid()
    Me.m_GUID = "{" & UCase(System.Guid.NewGuid().ToString) & "}"
    Me.m_GUIDCreated = False
  End Sub

  ''' <summary> 
  ''' Property that defines the number of assigned folder levels
  ''' </summary>
  ''' <remarks></remarks>
  Public Property MaxFolderLevel() As Integer
    Get
      Return m_MaxFolderLevel
    End Get
    Set(ByVal value As Integer)
      m_MaxFolderLevel = value
    End Set
  End Property


  Private m_oBatchClassRuntime As ACSetup = Nothing
  Private m_oBatchClassSetup As IBatchClass = Nothing
  ''' <summary>
  ''' Chooses between the two data sources in every read; only setup mode has a batch class to write
  ''' to.
  ''' </summary>
  Private m_bRuntimeMode As Boolean = False
  ''' <summary>
  ''' True when the batch class had no sync timestamp. It decides the field X values default.
  ''' </summary>
  Private m_firstSynchronization As Boolean = False

  Private m_oGlobalColumns As CscGlobalColumns
  Private m_ACResultMappings As New DiagnosticSortedList(Of String, ACResultMapping)
  Private m_ACFolderMappings As New DiagnosticSortedList(Of String, ACFolderMapping)
  ''' <summary>
  ''' Batch field mappings keyed by lowercase AC field name. They are also the source for
  ''' TM.BatchFields and for the display fields.
  ''' </summary>
  Private m_ACBatchFieldMappings As New DiagnosticSortedList(Of String, ACFolderFieldMapping)

  '16/4/2004 -B Add Document
  Private m_DocClassFieldMappings As New DiagnosticSortedList(Of String, ACDocClassFieldMapping)
  '16/4/2004 -E Add Document

  Private m_MaxFolderLevel As Integer = 0
  ''' <summary>
  ''' The folder class name for each folder level, with index 0 first. It may hold empty names for
  ''' levels that have no class assigned.
  ''' </summary>
  Private m_AssignedACFolderClasses As New List(Of String)
  ''' <summary>
  ''' Built only in runtime mode, by InitializeMapping.
  ''' </summary>
  Private m_sDisplayTextTemplatesPerClass As SortedList(Of String, String)
  Private m_sDisplayTextTemplatesPerFolder As SortedList(Of String, String)

  Private m_bInitialized As Boolean = False

  ''' <summary>
  ''' True when InitGUID generated the GUID because none was stored.
  ''' </summary>
  Private m_GUIDCreated As Boolean = False
  Private m_GUID As String

  ''' <summary>
  ''' Stays Nothing in runtime mode, where InitGUID does not run.
  ''' </summary>
  Public ReadOnly Property GUID() As String
    Get
      Return m_GUID
    End Get
  End Property

  ''' <summary>
  ''' Runs only in setup mode. A read failure counts as no stored GUID.
  ''' </summary>
  Private Sub InitGUID()

    Try
      m_GUID = m_oBatchClassSetup.CustomStorageString("TM.GUID")
    Catch ex As Exception
      m_GUID = ""
    End Try

    If Len(m_GUID) = 0 Then
      m_GUID = "{" & UCase(System.Guid.NewGuid().ToString) & "}"
      m_GUIDCreated = True
    End If

  End Sub

#Region "Extended Properties"
  ''' <summary>
  ''' These defaults hold only until InternalInitBatchProperties overwrites them from storage during
  ''' construction.
  ''' </summary>
  Private m_bCopyProject As Boolean = True
  Private m_bCreateFieldXvalues As Boolean = False
  Private m_bSuppressReporting As Boolean = False
  Private m_bAllowBatchEditing As Boolean = False
  Private m_bAllowDelete As Boolean = False
  Private m_bDRAllowDelete As Boolean = False
  Private m_bDRAllowScripting As Boolean = False
  Private m_bDRAllowCopyPaste As Boolean = False
  Private m_bDRAllowAnnotations As Boolean = True
  Private m_bAllowAdd As Boolean
  Private m_bAllowCopy As Boolean
  Private m_bAllowAutoFoldering As Boolean
  Private m_bAllowOnlineLearning As Boolean = False
  Private m_bAllowScripting As Boolean = False
  Private m_bAllowAnnotations As Boolean = True
  Private m_bVerAllowScripting As Boolean = False
  Private m_bVerAllowAnnotations As Boolean = True
  Private m_bDREnableDocSorting As Boolean = False
  Private m_b1stServerDoExtraction As Boolean = True
  Private m_b2ndServerRepeatAutoFoldering As Boolean = True
  Private m_ImportPDF As Boolean = True
  Private m_bExposeUniqueID As Boolean = False
  Private m_bDeleteEmptyBatchOnClose As Boolean = True
  Private m_bImportBarcodesOnClose As Boolean = True

  ''' <summary>
  ''' Every option setter stores the value and raises SyncNeeded(True) only on a real change, which
  ''' tells the host that the batch class needs synchronizing. SynchronizeProperties writes the
  ''' values.
  ''' </summary>
  Public Property CSS_AllowOnlineLearning() As Boolean
    Get
      Return m_bAllowOnlineLearning
    End Get
    Set(ByVal Value As Boolean)
      If m_bAllowOnlineLearning <> Value Then
        m_bAllowOnlineLearning = Value
        RaiseEvent SyncNeeded(True)
      End If
    End Set
  End Property

  Public Property CSS_AllowScripting() As Boolean
    Get
      Return m_bAllowScripting
    End Get
    Set(ByVal Value As Boolean)
      If m_bAllowScripting <> Value Then
        m_bAllowScripting = Value
        RaiseEvent SyncNeeded(True)
      End If
    End Set
  End Property

  Public Property CSS_AllowBatchEditing() As Boolean
    Get
      Return m_bAllowBatchEditing
    End Get
    Set(ByVal Value As Boolean)
      If m_bAllowBatchEditing <> Value Then
        m_bAllowBatchEditing = Value
        RaiseEvent SyncNeeded(True)
      End If
    End Set
  End Property

  Public Property CSS_AllowDelete() As Boolean
    Get
      Return m_bAllowDelete
    End Get
    Set(ByVal Value As Boolean)
      If m_bAllowDelete <> Value Then
        m_bAllowDelete = Value
        RaiseEvent SyncNeeded(True)
      End If
    End Set
  End Property

  Public Property CSS_DRAllowDelete() As Boolean
    Get
      Return m_bDRAllowDelete
    End Get
    Set(ByVal Value As Boolean)
      If m_bDRAllowDelete <> Value Then
        m_bDRAllowDelete = Value
        RaiseEvent SyncNeeded(True)
      End If
    End Set
  End Property

  Public Property CSS_DRAllowScripting() As Boolean
    Get
      Return m_bDRAllowScripting
    End Get
    Set(ByVal Value As Boolean)
      If m_bDRAllowScripting <> Value Then
        m_bDRAllowScripting = Value
        RaiseEvent SyncNeeded(True)
      End If
    End Set
  End Property

  ''' <summary>
  ''' Stored and read back under TM.AllowCopyPaste.
  ''' </summary>
  Public Property CSS_DRAllowCopyPaste() As Boolean
    Get
      Return m_bDRAllowCopyPaste
    End Get
    Set(ByVal Value As Boolean)
      If m_bDRAllowCopyPaste <> Value Then
        m_bDRAllowCopyPaste = Value
        RaiseEvent SyncNeeded(True)
      End If
    End Set
  End Property

  Public Property CSS_DRAllowAnnotations() As Boolean
    Get
      Return m_bDRAllowAnnotations
    End Get
    Set(ByVal Value As Boolean)
      If m_bDRAllowAnnotations <> Value Then
        m_bDRAllowAnnotations = Value
        RaiseEvent SyncNeeded(True)
      End If
    End Set
  End Property

  ''' <summary>
  ''' Stored and read back under TM.EnableDocSort.
  ''' </summary>
  Public Property CSS_DREnableDocSorting() As Boolean
    Get
      Return m_bDREnableDocSorting
    End Get
    Set(ByVal Value As Boolean)
      If m_bDREnableDocSorting <> Value Then
        m_bDREnableDocSorting = Value
        RaiseEvent SyncNeeded(True)
      End If
    End Set
  End Property

  Public Property CSS_AllowAnnotations() As Boolean
    Get
      Return m_bAllowAnnotations
    End Get
    Set(ByVal Value As Boolean)
      If m_bAllowAnnotations <> Value Then
        m_bAllowAnnotations = Value
        RaiseEvent SyncNeeded(True)
      End If
    End Set
  End Property

  Public Property CSS_VerAllowAnnotations() As Boolean
    Get
      Return m_bVerAllowAnnotations
    End Get
    Set(ByVal Value As Boolean)
      If m_bVerAllowAnnotations <> Value Then
        m_bVerAllowAnnotations = Value
        RaiseEvent SyncNeeded(True)
      End If
    End Set
  End Property

  ''' <summary>
  ''' Stored and read back under TM.AllowAddDoc.
  ''' </summary>
  Public Property CSS_AllowAdd() As Boolean
    Get
      Return m_bAllowAdd
    End Get
    Set(ByVal Value As Boolean)
      If m_bAllowAdd <> Value Then
        m_bAllowAdd = Value
        RaiseEvent SyncNeeded(True)
      End If
    End Set
  End Property

  ''' <summary>
  ''' Stored and read back under TM.AllowCopyDoc.
  ''' </summary>
  Public Property CSS_AllowCopy() As Boolean
    Get
      Return m_bAllowCopy
    End Get
    Set(ByVal Value As Boolean)
      If m_bAllowCopy <> Value Then
        m_bAllowCopy = Value
        RaiseEvent SyncNeeded(True)
      End If
    End Set
  End Property

  Public Property CSS_AllowAutoFoldering() As Boolean
    Get
      Return m_bAllowAutoFoldering
    End Get
    Set(ByVal Value As Boolean)
      If m_bAllowAutoFoldering <> Value Then
        m_bAllowAutoFoldering = Value
        RaiseEvent SyncNeeded(True)
      End If
    End Set
  End Property

  Public Property CSS_VerAllowScripting() As Boolean
    Get
      Return m_bVerAllowScripting
    End Get
    Set(ByVal Value As Boolean)
      If m_bVerAllowScripting <> Value Then
        m_bVerAllowScripting = Value
        RaiseEvent SyncNeeded(True)
      End If
    End Set
  End Property

  Public Property CSS_CopyProject() As Boolean
    Get
      Return m_bCopyProject
    End Get
    Set(ByVal Value As Boolean)
      If m_bCopyProject <> Value Then
        m_bCopyProject = Value
        RaiseEvent SyncNeeded(True)
      End If
    End Set
  End Property

  ''' <summary>
  ''' When no value is stored, the default is on for a batch class that has been synchronized and
  ''' off for one that never was. The value already held is overwritten without raising SyncNeeded.
  ''' </summary>
  Public Sub InternalSetCSSCreateFieldXvalues()
    Dim defaultValue As String = BoolConverter.ConvertBack(Not m_firstSynchronization)
    m_bCreateFieldXvalues = BoolConverter.Convert(InternalGetCSS("TM.CreateFieldXValues", defaultValue))
  End Sub

  Public Property CSS_CreateFieldXvalues() As Boolean
    Get
      Return m_bCreateFieldXvalues
    End Get
    Set(ByVal Value As Boolean)
      If m_bCreateFieldXvalues <> Value Then
        m_bCreateFieldXvalues = Value
        RaiseEvent SyncNeeded(True)
      End If
    End Set
  End Property

  Public Property CSS_SuppressReporting() As Boolean
    Get
      Return m_bSuppressReporting
    End Get
    Set(ByVal Value As Boolean)
      If m_bSuppressReporting <> Value Then
        m_bSuppressReporting = Value
        RaiseEvent SyncNeeded(True)
      End If
    End Set
  End Property

  Public Property CSS_ExposeUniqueID() As Boolean
    Get
      Return m_bExposeUniqueID
    End Get
    Set(ByVal Value As Boolean)
      If m_bExposeUniqueID <> Value Then
        m_bExposeUniqueID = Value
        RaiseEvent SyncNeeded(True)
      End If
    End Set
  End Property

  ''' <summary>
  ''' Defaults to on when the stored value is absent.
  ''' </summary>
  Public Property CSS_DeleteEmptyBatchOnClose() As Boolean
    Get
      Return m_bDeleteEmptyBatchOnClose
    End Get
    Set(ByVal Value As Boolean)
      If m_bDeleteEmptyBatchOnClose <> Value Then
        m_bDeleteEmptyBatchOnClose = Value
        RaiseEvent SyncNeeded(True)
      End If
    End Set
  End Property

  Public Property CSS_ImportBarcodesOnClose() As Boolean
    Get
      Return m_bImportBarcodesOnClose
    End Get
    Set(ByVal Value As Boolean)
      If m_bImportBarcodesOnClose <> Value Then
        m_bImportBarcodesOnClose = Value
        RaiseEvent SyncNeeded(True)
      End If
    End Set
  End Property

  ''' <summary>
  ''' Stored under TM.1stServer.DoExtraction and defaults to on.
  ''' </summary>
  Public Property CSS_1stServerDoExtraction() As Boolean
    Get
      Return m_b1stServerDoExtraction
    End Get
    Set(ByVal Value As Boolean)
      If m_b1stServerDoExtraction <> Value Then
        m_b1stServerDoExtraction = Value
        RaiseEvent SyncNeeded(True)
      End If
    End Set
  End Property

  ''' <summary>
  ''' Stored under TM.2ndServer.RepeatAutoFoldering and defaults to on.
  ''' </summary>
  Public Property CSS_2ndServerRepeatAutoFoldering() As Boolean
    Get
      Return m_b2ndServerRepeatAutoFoldering
    End Get
    Set(ByVal Value As Boolean)
      If m_b2ndServerRepeatAutoFoldering <> Value Then
        m_b2ndServerRepeatAutoFoldering = Value
        RaiseEvent SyncNeeded(True)
      End If
    End Set
  End Property

  ''' <summary>
  ''' Stored under TM.ImportPDF and defaults to on.
  ''' </summary>
  Public Property CSS_ImportPDF() As Boolean
    Get
      Return m_ImportPDF
    End Get
    Set(ByVal Value As Boolean)
      If m_ImportPDF <> Value Then
        m_ImportPDF = Value
        RaiseEvent SyncNeeded(True)
      End If
    End Set
  End Property

#End Region
End Class
