' Wraps one capture-side document and keeps it in step with its recognition XDocument. It builds
' the XDoc from the document's page images, checks and repairs the XDoc when pages, file times or
' form type drift, and writes extracted field, table and classification results back into the
' capture index fields. Status flags live in the document's custom storage strings (CSS); LoadCSS
' reads them once and the property setters write them straight through. Most methods share the
' XDoc info object attached by InitXDocInfo and the parent MailroomBatch, which supplies mapping,
' logging and encoding settings, so both must be set before the save, display-text and consistency
' methods run. A full save runs SaveXDocToCapture, then writes the XDoc to file and raises
' XDocSaved.
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.Image
Imports Galtarix.AC7.BatchData
Imports System.IO
Imports System.Xml
Imports Galtarix.AC7.BatchDef
Imports Galtarix.AC7.Mailroom.Common
Imports Galtarix.Shared
Imports Galtarix.Mailroom.Common
Imports Galtarix.Memphis.FR
Imports Galtarix.Memphis.RecoStar

Imports KC10BulkUpdateDbLiteOpt


''' <summary>
''' Extends the base capture document with an XDoc link, a one-based internal index used to find
''' per-document result files, and a saved form type that ResetFormType and the consistency check
''' compare against.
''' </summary>
Public Class MailroomDocument
    Inherits Galtarix.AC7.BatchData.ACDocument

    ''' <summary>
    ''' Records the reason CheckXDocConsistency last found for an XDoc not matching the capture
    ''' document.
    ''' </summary>
    Public Enum eDocChangeState
        NotModified
        NoXDoc
        PagesAdded
        PagesDeleted
        PagesChanged
        PagesModificationDateChanged
        FormTypeChanged
    End Enum

    ''' <summary>
    ''' Guards Dispose so the XDoc info is released only once.
    ''' </summary>
    Private _disposed As Boolean = False

    ''' <summary>
    ''' One-based: the constructor and SetInternalIndex both add 1 to the zero-based index they
    ''' receive, and GetXMLFileName builds result-file names from it.
    ''' </summary>
    Private m_InternalIndex As Integer
    Private m_sFilename As String                               ' XDoc Filename
    Private m_oXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo       ' XDoc Object
    Private m_bIsClassified As Boolean                          ' Markers für den Document Status in der CSS (aktualisieren von Validierungsdaten)
    Private m_bIsExtracted As Boolean                           ' "
    Private m_bIsValid As Boolean                               ' "
    Private m_bIsCreated As Boolean                             ' Mit Hilfe von CreateXDoc erstellt?
    Private m_bdoValidation As Boolean                          ' True, wenn Validierung vorgesehen ist.
    Private m_eDocChangeState As eDocChangeState              ' Status des Dokuments
    Private m_bdoExtraction As Boolean
    Private m_bdoClassification As Boolean
    Private m_bToProcess As Boolean = True                      ' Wird auf False gesetzt, falls das Dokument bei der Erzeugung der XDoc-Batch im Recognition stehen bleibt. Dann nicht im Verify verwenden.
    Private m_bToSeparate As Boolean = False
    Private m_bExtractBy2ndServer As Boolean
    ''' <summary>
    ''' Set only by SetClassificationResult, together with the confidence and the changed flag
    ''' below.
    ''' </summary>
    Private m_FinalClassName As String
    ''' <summary>
    ''' Form type as last confirmed by SaveFormType or captured at construction; ResetFormType
    ''' reverts to it, and CheckXDocConsistency compares the extraction class's mapped form type
    ''' against it.
    ''' </summary>
    Private m_SavedFormTypeName As String
    Private m_FinalClsConfidence As Double
    Private m_bClassificationChanged As Boolean = False         ' Wird auf True gesetzt, wenn die SetClassificationResult Methode aufgerufen wurde
    ''' <summary>
    ''' Display text without its "n: " position prefix, captured by InitXDocInfo; ResetDisplayText
    ''' reuses it when the mapping has display fields.
    ''' </summary>
    Private m_sInitialDisplayText As String = ""
    ''' <summary>
    ''' Extraction class as it was when the XDoc was attached, loaded or last saved.
    ''' </summary>
    Private m_sInitialClsResult As String = ""
    ''' <summary>
    ''' Set by ExtractionClassChanged; SaveXDocToCapture writes the reclassified reporting CSS once
    ''' and clears it, while RevertValidationChanges clears it without writing.
    ''' </summary>
    Private m_bSetReclassificationCSSforReporting As Boolean = False
    Private m_oMailroomBatch As MailroomBatch

    ''' <summary>
    ''' Set by LoadCSS; the lazy status getters call LoadCSS only while this is False, so the CSS
    ''' strings are parsed once per instance.
    ''' </summary>
    Private bCSSLoaded As Boolean

    ''' <summary>
    ''' Count of valid XDoc fields from the last SaveXDocToCapture, including fields that have no
    ''' mapping.
    ''' </summary>
    Private m_NumberOfValidFields As Integer

    'The map is used to identify if a document page has already been counted to consume a license in our
    'KCActivation Module. OCRed pages which come from a higher level processing queue are marked as counted;
    'we set the counted status to 2. This way we distinguish between valid license counts (counted status = 1) and
    'invalid counts (counted status >= 2).
    Private m_mapLicenseCounted As New Dictionary(Of Integer, Integer)() 'Related to the licensing topic MID 3961

    Private m_bMustReloadPages As Boolean = False

    Private m_sGUID As String = "" 'The guid is read one time and held in this variable. Don't use directly, use GUID!

    ''' <summary>
    ''' Raised at the very end of SaveXDocument, after the XDoc is written to file and its images
    ''' are unloaded.
    ''' </summary>
    Public Event XDocSaved()


    ' Constructor --------------------------------------------------------------............

    Public Sub New(ByVal oDocument As DBLiteOpt.ACDataElement, _
                   ByVal nInternalIndex As Integer, _
                   ByVal oParentFolder As MailroomFolder, _
                   ByVal oMailroomBatch As MailroomBatch)
        ' Shifts the zero-based index to one-based (0 becomes 1) and snapshots the current form
        ' type as the saved one, so ResetFormType before any SaveFormType returns to the value
        ' loaded with the batch.
        MyBase.New(oDocument, oMailroomBatch, oParentFolder)
        m_oMailroomBatch = oMailroomBatch
        m_InternalIndex = nInternalIndex + 1

        m_SavedFormTypeName = FormTypeName
    End Sub

    ''' <summary>
    ''' Public entry point that runs the cleanup and then suppresses finalization.
    ''' </summary>
    Public Sub Dispose()
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Private Sub Dispose(ByVal disposing As Boolean)
        If Not _disposed Then
            ' ReleaseComObject drops the runtime wrapper's reference; the field is cleared so
            ' XDocInfo returns Nothing afterwards.
            If Not m_oXDocInfo Is Nothing Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_oXDocInfo)
                m_oXDocInfo = Nothing
            End If
            m_oMailroomBatch = Nothing
            _disposed = True
        End If
        MyBase.Dispose()
    End Sub

    Public Overrides Function GetMappedFieldList(ByRef useMappedFieldList As Boolean) As Collections.Generic.IList(Of String)
        ' The ByRef flag gets a definite value before any return, so callers can read it even when
        ' the result is Nothing.
        useMappedFieldList = False
        If (AscentInfo.KC10SP2OrGreater) Then
            ' A mapped list is used only when the version flag is on and the batch mapping is not
            ' set to create field XValues.
            useMappedFieldList = Not m_oMailroomBatch.BatchMapping.CSS_CreateFieldXValues
        End If
        ' Without an XDoc or an extraction class there is nothing to map, whatever the flag says.
        If XDocInfo Is Nothing OrElse String.IsNullOrEmpty(XDocInfo.ExtractionClass) Then
            Return Nothing
        End If
        ' Table mappings are skipped, so the list holds only the capture names of plain index
        ' fields; with the flag off, or with no mapping for the class, Nothing is returned.
        If (useMappedFieldList) Then
            Dim fieldList As New List(Of String)
            Dim mapping As ACResultMapping = m_oMailroomBatch.BatchMapping.GetResultMappingByExtractionClass(XDocInfo.ExtractionClass)
            If (Not mapping Is Nothing) Then
                For fieldIndex As Integer = 0 To mapping.FieldMappings.Count - 1
                    Dim fm As ACFieldMapping = mapping.FieldMappings.Values(fieldIndex)
                    If (Not fm.IsTable) Then
                        fieldList.Add(fm.ACFieldName)
                    End If
                Next
                Return fieldList
            End If
            Return Nothing
        End If
        Return Nothing
    End Function

    Public Overrides Sub LoadCSS()
        Dim colCSS As DBLiteOpt.ACDataElementCollection
        Dim colCSS_Strings As DBLiteOpt.ACDataElement
        Dim oCSS_String As DBLiteOpt.ACDataElement
        Dim n As Integer

        ' A status with no CSS entry keeps its current value, and any stored value other than "1"
        ' counts as False.
        colCSS_Strings = DataElement.FindChildElementByName("DocumentCustomStorageStrings")
        colCSS = colCSS_Strings.FindChildElementsByName("DocumentCustomStorageString")
        For n = 1 To colCSS.Count
            oCSS_String = colCSS.Item(n)
            If oCSS_String.AttributeValue("Name") = "TM.Classified" Then
                m_bIsClassified = (oCSS_String.AttributeValue("Value") = "1")
            ElseIf oCSS_String.AttributeValue("Name") = "TM.Extracted" Then
                m_bIsExtracted = (oCSS_String.AttributeValue("Value") = "1")
            ElseIf oCSS_String.AttributeValue("Name") = "TM.Valid" Then
                m_bIsValid = (oCSS_String.AttributeValue("Value") = "1")
            ElseIf oCSS_String.AttributeValue("Name") = "TM.MustBeSeparated" Then
                m_bToSeparate = (oCSS_String.AttributeValue("Value") = "1")
            End If
        Next

        ' Marks the cache filled so IsClassified, IsExtracted, IsValid and ToSeparate stop
        ' re-reading the CSS.
        bCSSLoaded = True
    End Sub

    Public Overrides Sub LoadPages(oACBatch As Galtarix.AC7.BatchData.ACBatch, oACDocument As Galtarix.AC7.BatchData.ACDocument)
        ' The base loads first; then each Page child of the Pages element becomes a MailroomPage,
        ' numbered from 1 in document order, and is added to the list returned by CreatePageArray.
        MyBase.LoadPages(oACBatch, oACDocument)

        Dim col As List(Of Galtarix.AC7.BatchData.ACPage) = CreatePageArray()
        Dim nPages As Integer
        Dim n As Integer
        Dim oPageDataElement As DBLiteOpt.ACDataElement
        Dim oPagesDataElementCollection As DBLiteOpt.ACDataElementCollection
        Dim oPagesDataElement As DBLiteOpt.ACDataElement
        Dim oPage As MailroomPage

        oPagesDataElement = DataElement.FindChildElementByName("Pages")
        oPagesDataElementCollection = oPagesDataElement.FindChildElementsByName("Page")
        nPages = oPagesDataElementCollection.Count
        For n = 1 To nPages
            oPageDataElement = oPagesDataElementCollection(n)
            oPage = New MailroomPage(oPageDataElement, n, oACBatch, Me)
            col.Add(oPage)
        Next

    End Sub

    Public Overrides Sub SetInternalIndex(ByVal nDocIndex As Integer)
        ' Same zero-to-one-based shift as the constructor, used when the document's position in
        ' the batch changes.
        m_InternalIndex = nDocIndex + 1
    End Sub

    ' Properties ---------------------------------------------------------------............
    Public Overrides ReadOnly Property InternalIndex() As Integer
        Get
            Return m_InternalIndex
        End Get
    End Property

    ''' <summary>
    ''' Prefix of the per-module completion CSS key; SetCompleted appends another underscore, so
    ''' module "Verify" gives "TM.Completed__Verify".
    ''' </summary>
    Private Const DOC_CSS_Completed As String = "TM.Completed_"

    Public Sub SetCompleted(ModuleID As String)
        ' The base completion runs only the first time for each module: once that module's CSS
        ' entry holds "Completed", later calls do nothing.
        If String.IsNullOrEmpty(GetCSSValue(DOC_CSS_Completed & "_" & ModuleID, m_oMailroomBatch.UseUTF7Encoding)) Then
            MyBase.SetCompleted()
            SetCSSValue(DOC_CSS_Completed & "_" & ModuleID, "Completed", m_oMailroomBatch.UseUTF7Encoding)
        End If
    End Sub

    Public Sub ResetFormType()
        ' Reverts an unsaved form type change and republishes it to the AC_FORMTYPE XValue; an
        ' XDoc must be attached.
        FormTypeName = m_SavedFormTypeName
        CopyFormTypeToXValue(XDocInfo)
    End Sub

    Public Sub ExtractionClassChanged()
        ' Only raises the flag; the reporting CSS is written on the next SaveXDocToCapture.
        m_bSetReclassificationCSSforReporting = True
    End Sub

    Public Sub SaveFormType()
        ' Order matters: the mapping-derived form type is applied first and only then recorded as
        ' the saved value used by ResetFormType and CheckXDocConsistency.
        UpdateFormType()
        m_SavedFormTypeName = FormTypeName
    End Sub

    Private Sub UpdateFormType()
        ' Three cases. A mapping for the extraction class that names a form type wins; a mapping
        ' with an empty form type leaves FormTypeName alone; with no class or no mapping, the form
        ' type is cleared only if the batch mapping knows it, so an unmapped manual form type
        ' survives. Example: a class without a mapping and a current form type "Letter" that
        ' another mapping uses gives an empty form type.
        If Len(XDocInfo.ExtractionClass) > 0 Then
            Dim ResultMap As ACResultMapping = GetResultMapping()
            If Not ResultMap Is Nothing Then
                If ResultMap.FormTypeName.Length > 0 Then
                    ' Compared first so the XValue is rewritten only when the name actually
                    ' changes.
                    If FormTypeName <> ResultMap.FormTypeName Then
                        FormTypeName = ResultMap.FormTypeName
                        CopyFormTypeToXValue(XDocInfo)
                    End If
                End If
            Else
                If Len(FormTypeName) > 0 Then
                    If m_oMailroomBatch.BatchMapping.IsFormTypeMapped(FormTypeName) Then
                        FormTypeName = ""
                        CopyFormTypeToXValue(XDocInfo)
                    End If
                End If
            End If
        Else
            If Len(FormTypeName) > 0 Then
                If m_oMailroomBatch.BatchMapping.IsFormTypeMapped(FormTypeName) Then
                    FormTypeName = ""
                    CopyFormTypeToXValue(XDocInfo)
                End If
            End If
        End If
    End Sub

    Public Sub CopyFormTypeToXValue(ByVal oXDocInfo As CscXDocInfo)
        ' Keeps the form type readable on the XDoc side; every form type change in this class goes
        ' through here.
        oXDocInfo.XValues.Set("AC_FORMTYPE", FormTypeName)
    End Sub

    ''' <summary>
    ''' Shadows rather than overrides, so only calls made through a MailroomDocument reference also
    ''' mark the XDoc.
    ''' </summary>
    Public Shadows Sub Reject(Optional ByVal sNote As String = "")
        MyBase.Reject(sNote)
        ' With no XDoc attached, only the capture-side rejection happens.
        If Not m_oXDocInfo Is Nothing Then
            With m_oXDocInfo
                Dim xVal As CscXValue
                .XValues.Set("AC_REJECTED_DOCUMENT", "1")
                xVal = .XValues.ItemByName("AC_REJECTED_DOCUMENT")
                .XValues.Set("AC_REJECTED_DOCUMENT_NOTE", sNote)
                xVal = .XValues.ItemByName("AC_REJECTED_DOCUMENT_NOTE")
            End With
        End If
    End Sub

    Public Shadows Sub Unreject()
        ' The XDoc info is dereferenced without a check, so an XDoc must be attached; each key is
        ' deleted only if it is present.
        MyBase.Unreject()
        With m_oXDocInfo
            If .XValues.ItemExists("AC_REJECTED_DOCUMENT") Then
                m_oXDocInfo.XValues.Delete("AC_REJECTED_DOCUMENT")
            End If
            If .XValues.ItemExists("AC_REJECTED_DOCUMENT_NOTE") Then
                m_oXDocInfo.XValues.Delete("AC_REJECTED_DOCUMENT_NOTE")
            End If
        End With
    End Sub


    Public ReadOnly Property DocChangeStateString() As String
        Get
            ' FormTypeChanged and any unlisted state fall to Case Else and yield an empty string.
            Select Case m_eDocChangeState
                Case eDocChangeState.NotModified
                    Return My.Resources.clsMailroomDocument_lng.DocState_NotModified
                Case eDocChangeState.NoXDoc
                    Return My.Resources.clsMailroomDocument_lng.DocState_NoXDoc
                Case eDocChangeState.PagesAdded
                    Return My.Resources.clsMailroomDocument_lng.DocState_PagesAdded
                Case eDocChangeState.PagesChanged
                    Return My.Resources.clsMailroomDocument_lng.DocState_PagesChanged
                Case eDocChangeState.PagesDeleted
                    Return My.Resources.clsMailroomDocument_lng.DocState_PagesDeleted
                Case eDocChangeState.PagesModificationDateChanged
                    Return My.Resources.clsMailroomDocument_lng.DocState_PagesModificationDateChanged
                Case Else
                    Return ""
            End Select
        End Get
    End Property


    Public ReadOnly Property DocChangeState() As eDocChangeState
        Get
            Return m_eDocChangeState
        End Get
    End Property

    'Create Initial Globally Unique Identifier
    'Attention: Only use this method when creating xdoc!!!
    Public Function InitGUID() As String
        ' Produces the braced upper-case form {XXXXXXXX-XXXX-XXXX-XXXX-XXXXXXXXXXXX}, caches it,
        ' and stores it in the TM.XGUID CSS through the GUID setter.
        m_sGUID = "{" & UCase(System.Guid.NewGuid().ToString()) & "}"
        'Save Guid to UDF
        Me.GUID = m_sGUID
        Return m_sGUID
    End Function

    Public Property GUID() As String
        Get
            ' Lazy: an empty cache triggers a CSS read, and if the CSS entry is empty too, the
            ' read repeats on every access.
            If Len(m_sGUID) = 0 Then
                m_sGUID = GetCSSValue("TM.XGUID", m_oMailroomBatch.UseUTF7Encoding)
            End If
            Return m_sGUID
        End Get
        Set(ByVal value As String)
            ' Writes through to CSS before updating the cache.
            SetCSSValue("TM.XGUID", value, m_oMailroomBatch.UseUTF7Encoding)
            m_sGUID = value
        End Set
    End Property


    Public Sub Delete()
        Try

            ' Any exception from the base deletion is caught and discarded, so callers get no
            ' signal when the delete fails.
            MyBase.Delete()
        Catch ex As Exception

        End Try
    End Sub

    Public ReadOnly Property XDocInfo() As CscXDocInfo
        Get
            Return m_oXDocInfo
        End Get
    End Property

    Public Sub InitXDocInfo(ByVal xDocInfo As CscXDocInfo, Optional ByRef guid As String = "")
        ' Stored before the null test, so passing Nothing detaches the current XDoc info without
        ' releasing it.
        m_oXDocInfo = xDocInfo
        If xDocInfo Is Nothing Then
            Return
        End If
        ' The initial class is read only when the document is already loaded; otherwise the
        ' earlier value stays.
        If m_oXDocInfo.IsDocumentLoaded Then
            m_sInitialClsResult = m_oXDocInfo.XDocument.ExtractionClass
        End If
        ' Strips the "n: " prefix. Example: "3: Invoice" has ':' at index 1 and a length of 10,
        ' which is more than 3, so the text becomes "Invoice"; a name such as "3:" or one without
        ' ':' goes to the else branch.
        Dim index As Integer = xDocInfo.Displayname.IndexOf(":")
        If (index >= 0) AndAlso (xDocInfo.Displayname.Length > (index + 2)) Then
            m_sInitialDisplayText = xDocInfo.Displayname.Substring(xDocInfo.Displayname.IndexOf(":") + 2)
        Else
            ' Regenerates the display name and takes it only if it changed; the prefix is then
            ' stripped the same way, falling back to an empty string.
            If (SetDisplayText(Nothing)) Then
                m_sInitialDisplayText = m_oXDocInfo.Displayname
            End If
            index = m_sInitialDisplayText.IndexOf(":")
            If (index >= 0) AndAlso (m_sInitialDisplayText.Length > (index + 2)) Then
                m_sInitialDisplayText = m_sInitialDisplayText.Substring(m_sInitialDisplayText.IndexOf(":") + 2)
            Else
                m_sInitialDisplayText = String.Empty
            End If
        End If

        ' guid is ByRef, so a caller that passes an empty value gets back the newly created one,
        ' which InitGUID also stores in TM.XGUID.
        If String.IsNullOrEmpty(guid) Then
            guid = InitGUID()
        End If
        ' Mirrors the GUID into the XDoc under __DOCGUID on every attach, overwriting any earlier
        ' value.
        xDocInfo.XValues.Set("__DOCGUID", guid)

        ' AC_UNIQUEID is written only when the batch reports that unique IDs are available.
        If (m_oMailroomBatch.UniqueIdAvailable) Then
            xDocInfo.XValues.Set("AC_UNIQUEID", UniqueID)
        End If
    End Sub


    Public ReadOnly Property Filename() As String
        Get
            ' Falls back to the derived default name while no XDoc is attached; that name is empty
            ' for a document without pages.
            If Not m_oXDocInfo Is Nothing Then
                Return m_oXDocInfo.Filename
            Else
                Return DefaultXDocFilename
            End If
        End Get
    End Property

    Public Property MustReloadPages() As Boolean
        Get
            Return m_bMustReloadPages
        End Get
        Set(ByVal value As Boolean)
            m_bMustReloadPages = value
        End Set
    End Property

    Public Function GetLicenseCounted(Key As Integer) As Integer

        ' Indexes the dictionary directly, so a key that was never set raises
        ' KeyNotFoundException.
        Return m_mapLicenseCounted(Key) 'Related to the licensing topic MID 3961
    End Function

    Public Sub SetLicenseCounted(Key As Integer, Value As Integer)

        ' The indexer adds a new key or overwrites an existing one.
        m_mapLicenseCounted(Key) = Value 'Related to the licensing topic MID 3961
    End Sub

    ' --------------------------------------------------------------------------------------------
    '   Determine the ResultMapping which matches this document, based on its extraction class
    ' --------------------------------------------------------------------------------------------
    Public Function GetResultMapping() As ACResultMapping
        ' Yields Nothing when no XDoc is attached or the batch mapping has no entry for the
        ' extraction class; callers such as SaveXDocToCapture and LogDocumentData treat Nothing as
        ' unmapped and skip their field work.
        Dim selectedResultMapping As ACResultMapping = Nothing
        If Not m_oXDocInfo Is Nothing Then
            selectedResultMapping = m_oMailroomBatch.BatchMapping.GetResultMappingByExtractionClass(m_oXDocInfo.ExtractionClass)
        End If
        Return selectedResultMapping
    End Function

    ''' <summary>
    ''' Returns True only when the computed text differs from the current name and was written,
    ''' which lets InitXDocInfo tell whether the name changed.
    ''' </summary>
    Public Function SetDisplayText(ByVal UpdatedFieldName As String) As Boolean
        Dim DisplayText As String = ""

        If m_oXDocInfo Is Nothing Then
            Return False
        End If

        DisplayText = InternalGetDisplayText(UpdatedFieldName)

        If DisplayText <> m_oXDocInfo.DisplayName Then
            m_oXDocInfo.DisplayName = DisplayText
            Return True
        End If
        Return False
    End Function


    Public Function ResetDisplayText() As Boolean
        ' Rebuilds "position: text" with a one-based folder position. Without a mapping or display
        ' fields the text is the form type; otherwise it is the suffix captured in InitXDocInfo.
        ' Example: IndexInFolder 0 and form type "Letter" give "1: Letter". An XDoc must be
        ' attached.
        Dim mapping As ACResultMapping = GetResultMapping()
        Dim DisplayText As String
        If mapping Is Nothing Then
            DisplayText = (m_oXDocInfo.IndexInFolder + 1).ToString() + ": " + FormTypeName
        ElseIf mapping.GetDisplayFields().Count = 0 Then
            DisplayText = (m_oXDocInfo.IndexInFolder + 1).ToString() + ": " + FormTypeName
        Else
            DisplayText = (m_oXDocInfo.IndexInFolder + 1).ToString() + ": " + m_sInitialDisplayText
        End If
        If DisplayText <> m_oXDocInfo.DisplayName Then
            m_oXDocInfo.DisplayName = DisplayText
            Return True
        End If
        Return False
    End Function

    Public Sub UpdateOrderNumberInDisplayText()
        ' Replaces the whole name with "OrderNumber: FormType" only when it already contains ": ",
        ' so any template-generated suffix is dropped; names without the separator are left as
        ' they are.
        If Not m_oXDocInfo Is Nothing Then
            If m_oXDocInfo.DisplayName.IndexOf(": ") > -1 Then
                m_oXDocInfo.DisplayName = OrderNumber & ": " & FormTypeName
            End If
        End If
    End Sub

    Public Property ToSeparate() As Boolean
        Get
            ' Lazy read; the setter writes "1" or "0" to TM.MustBeSeparated at once.
            If Not bCSSLoaded Then LoadCSS()
            Return m_bToSeparate
        End Get
        Set(ByVal value As Boolean)
            m_bToSeparate = value

            If m_bToSeparate Then
                SetCSSValue("TM.MustBeSeparated", "1", m_oMailroomBatch.UseUTF7Encoding)
            Else
                SetCSSValue("TM.MustBeSeparated", "0", m_oMailroomBatch.UseUTF7Encoding)
            End If
        End Set
    End Property

    Public Property ToProcess() As Boolean
        Get
            ' Held only in memory and never written to CSS, so every new instance starts as True.
            Return m_bToProcess
        End Get
        Set(ByVal value As Boolean)
            m_bToProcess = value
        End Set
    End Property

    Public Property IsClassified() As Boolean
        Get
            ' Same lazy-read and write-through pattern as ToSeparate, on TM.Classified.
            If Not bCSSLoaded Then LoadCSS()
            Return m_bIsClassified
        End Get
        Set(ByVal value As Boolean)
            m_bIsClassified = value
            If m_bIsClassified Then
                Me.SetCSSValue("TM.Classified", "1", m_oMailroomBatch.UseUTF7Encoding)
            Else
                Me.SetCSSValue("TM.Classified", "0", m_oMailroomBatch.UseUTF7Encoding)
            End If
        End Set
    End Property

    Public Property doClassification() As Boolean
        Get
            ' doClassification, doExtraction and doValidation are plain in-memory switches;
            ' CreateXDoc sets them when imported results make classification or extraction
            ' unnecessary.
            Return m_bdoClassification
        End Get
        Set(ByVal value As Boolean)
            m_bdoClassification = value
        End Set
    End Property

    Public Property doExtraction() As Boolean
        Get
            Return m_bdoExtraction
        End Get
        Set(ByVal value As Boolean)
            m_bdoExtraction = value
        End Set
    End Property

    Public Property IsExtracted() As Boolean
        Get
            ' Lazy read; the setter writes TM.Extracted at once.
            If Not bCSSLoaded Then LoadCSS()
            Return m_bIsExtracted
        End Get
        Set(ByVal value As Boolean)
            m_bIsExtracted = value
            If m_bIsExtracted Then
                Me.SetCSSValue("TM.Extracted", "1", m_oMailroomBatch.UseUTF7Encoding)
            Else
                Me.SetCSSValue("TM.Extracted", "0", m_oMailroomBatch.UseUTF7Encoding)
            End If
        End Set
    End Property


    Public Property IsCreated() As Boolean
        Get
            ' Set to True by CreateXDoc only after a build completes without an exception.
            Return m_bIsCreated
        End Get
        Set(ByVal value As Boolean)
            m_bIsCreated = value
        End Set
    End Property


    Public Property doValidation() As Boolean
        Get
            Return m_bdoValidation
        End Get
        Set(ByVal value As Boolean)
            m_bdoValidation = value
        End Set
    End Property


    Public Property IsValid() As Boolean
        Get
            ' Lazy read; the setter writes TM.Valid, and SaveXDocument sets it from the XDoc's own
            ' validity.
            If Not bCSSLoaded Then LoadCSS()
            Return m_bIsValid
        End Get
        Set(ByVal value As Boolean)
            m_bIsValid = value
            If m_bIsValid Then
                Me.SetCSSValue("TM.Valid", "1", m_oMailroomBatch.UseUTF7Encoding)
            Else
                Me.SetCSSValue("TM.Valid", "0", m_oMailroomBatch.UseUTF7Encoding)
            End If
        End Set
    End Property

    Public Property IsVerified() As Boolean
        Get
            ' Not cached: every read goes to TM.Verified, and LoadCSS does not touch it.
            Return Me.CSSValueIsTrue("TM.Verified", m_oMailroomBatch.UseUTF7Encoding)
        End Get
        Set(ByVal value As Boolean)
            If value Then
                Me.SetCSSValue("TM.Verified", "1", m_oMailroomBatch.UseUTF7Encoding)
            Else
                Me.SetCSSValue("TM.Verified", "0", m_oMailroomBatch.UseUTF7Encoding)
            End If
        End Set
    End Property

    ' Gibt den Namen der XDoc-Datei aus, wie dieser evtl. auch zu einem späteren Zeitpunkt lauten könnte.
    Public ReadOnly Property DefaultXDocFilename() As String
        Get
            ' Derived from the first page's original image name through GetXDocFilename, so it can
            ' be computed before any XDoc exists; with no pages the result is empty. Each step is
            ' written to the debug log.
            Dim ImageFilename As String = ""

            m_oMailroomBatch.InternalLogDebug(ErrorLevelDebug, "DefaultXDocFilename", "DefaultXDocFilename: DocumentPageCount: " & PageCount.ToString)

            If PageCount > 0 Then
                ImageFilename = Page(1).OriginalImageFilename
                m_oMailroomBatch.InternalLogDebug(ErrorLevelDebug, "DefaultXDocFilename", "DefaultXDocFilename: OriginalFilename: " & ImageFilename)
                ImageFilename = Galtarix.Shared.FileFunctions.GetXDocFilename(ImageFilename)
                m_oMailroomBatch.InternalLogDebug(ErrorLevelDebug, "DefaultXDocFilename", "DefaultXDocFilename: DefaultXDocFilename: " & ImageFilename)
            End If

            m_oMailroomBatch.InternalLogDebug(ErrorLevelDebug, "DefaultXDocFilename", "DefaultXDocFilename: ReturnValue: " & ImageFilename)

            Return ImageFilename

        End Get
    End Property


    Public ReadOnly Property NumberOfValidFields() As Integer
        Get
            Return m_NumberOfValidFields
        End Get
    End Property

    Public Property SavedFormTypeName As String
        Get
            ' Settable directly, bypassing the mapping logic in SaveFormType.
            Return m_SavedFormTypeName
        End Get
        Set(ByVal value As String)
            m_SavedFormTypeName = value
        End Set
    End Property

    ' Methoden -------------------------------------------------------------------
    '                                                                       

    Public Sub UnloadXDocument()
        ' Unloads the XDocument while keeping the info object attached.
        If Not m_oXDocInfo Is Nothing Then
            m_oXDocInfo.UnloadDocument()
        End If
    End Sub

    Public Sub SaveXDocument()
        Dim TestBegin As DateTime
        Dim TestEnd As DateTime
        Dim TestDiff As TimeSpan
        Dim oXDoc As CscXDocument

        ' Order matters: capture fields are written first (and timed when extended logging is on),
        ' then the display name is refreshed, the XDoc is written to file, the initial class and
        ' TM.Valid are updated from it, and page images are unloaded before XDocSaved fires. An
        ' XDoc must be attached.
        TestBegin = Now

        SaveXDocToCapture()

        TestEnd = Now
        TestDiff = TestEnd.Subtract(TestBegin)
        If m_oMailroomBatch.ExtendedLogging Then
            m_oMailroomBatch.InternalLogDebug(ErrorLevelDebug, "MailroomDocument.SaveXDocument", "MailroomDocument.SaveXDocument (Save to AC): " & TestDiff.TotalMilliseconds & " ms")
        End If

        SetDisplayText(Nothing)

        oXDoc = m_oXDocInfo.XDocument
        HAFileOperations.HA_SaveXDocToFile(oXDoc)

        m_sInitialClsResult = oXDoc.ExtractionClass
        ' Goes through the IsValid property, so the TM.Valid CSS is written as well.
        IsValid = oXDoc.Valid
        ' Image memory is released only after the file save.
        CType(oXDoc.CDoc, ICscCDocument).UnloadImages()
        RaiseEvent XDocSaved()
    End Sub

    Public Sub RevertValidationChanges()
        ' Clearing the flag first keeps a discarded reclassification out of the reporting CSS.
        m_bSetReclassificationCSSforReporting = False
        ' Restoring, clearing the modified mark and unloading together drop the in-memory edits
        ' instead of saving them.
        XDocInfo.RestoreInitialValidState()
        XDocInfo.SetModified(False)
        XDocInfo.UnloadDocument()

        'Reload the XDoc
        HAFileOperations.HA_LoadXDocFromXDocInfo(XDocInfo)
        ' The reloaded data is logged and then unloaded again.
        LogDocumentData("RevertValidationChanges")
        XDocInfo.UnloadDocument()
    End Sub

    Public Sub LogDocumentData(context As String)
        ' Nothing is logged unless extended logging is on; an unloaded document, or one without a
        ' mapping, logs at most one line.
        If Not m_oMailroomBatch.ExtendedLogging Then
            Return
        End If
        If XDocInfo.IsDocumentLoaded Then
            m_oMailroomBatch.InternalLogDebug(ErrorLevelDebug, context, context & ": Capture - XDocument")
            Dim mapping As ACResultMapping = Me.GetResultMapping
            If mapping Is Nothing Then
                Return
            End If
            ' Logs each mapped non-table field as "captureName: captureValue - xdocName: xdocText"
            ' so both sides can be compared; a table field gets only a placeholder line.
            For fieldIndex As Integer = 0 To XDocInfo.XDocument.Fields.Count - 1
                Dim field As CscXDocField = XDocInfo.XDocument.Fields.ItemByIndex(fieldIndex)
                Dim fieldMapping As ACFieldMapping = mapping.FieldMapping(field.Name)
                If (Not fieldMapping Is Nothing) AndAlso (Len(fieldMapping.ACFieldName) > 0) Then
                    If field.FieldType = CscExtractionFieldType.cscEFT_Table Then
                        m_oMailroomBatch.InternalLogDebug(ErrorLevelDebug, context, "No value logging for table fields.")
                    Else
                        Dim indexField As ACIndexField = Me.GetFieldByName(fieldMapping.ACFieldName)
                        If Not indexField Is Nothing Then
                            m_oMailroomBatch.InternalLogDebug(ErrorLevelDebug, context, indexField.Name & ": " & indexField.Value & " - " & field.Name & ": " & field.Text)
                        End If
                    End If
                End If
            Next
        Else
            m_oMailroomBatch.InternalLogDebug(ErrorLevelDebug, context, context & ": No value logging for unloaded documents.")
        End If
    End Sub


    Public Sub SaveXDocToCapture()
        Dim oXDoc As CscXDocument

        Dim bUseBulkUpdate As Boolean
        Dim nPageCount As Integer
        Dim n As Integer

        Dim XRes As Integer
        Dim YRes As Integer
        Dim FieldText As String
        Dim FieldName As String

        ' Copies XDoc results into capture index fields and tables. Without a mapping only the
        ' form type is reconciled. Otherwise the class field, plain fields and table cells are
        ' written, queued for one commit when a bulk update can be started, and the display name
        ' and CSS are then refreshed from the XDoc.
        bUseBulkUpdate = False

        Dim ResultMap As ACResultMapping
        ResultMap = GetResultMapping()

        ' No mapping means no field data is written, but the form type is still reconciled.
        If ResultMap Is Nothing Then
            SaveFormType()
            Return
        End If

        SaveFormType()

        ' Written once per reclassification, after which the flag is cleared.
        If m_bSetReclassificationCSSforReporting Then
            SetCSSValue("Galtarix.Transformation.Reports.ClassificationReviewOutcome", "Reclassified", m_oMailroomBatch.UseUTF7Encoding)
            m_bSetReclassificationCSSforReporting = False
        End If

        oXDoc = HAFileOperations.HA_LoadXDocFromXDocInfo(m_oXDocInfo)

        ' Class result field: the value is the class name and the confidence is the best score
        ' scaled to 0-100 and rounded by CType, so 0.876 gives 88. No classification result gives
        ' 100; an empty class gives 0 and leaves AutoIndexed unset. The named field must exist,
        ' because GetFieldByName's result is used unchecked.
        If Len(ResultMap.ClsResultField) > 0 Then
            Dim clsField As ACIndexField
            clsField = GetFieldByName(ResultMap.ClsResultField)
            clsField.Value = oXDoc.ExtractionClass
            If Len(oXDoc.ExtractionClass) > 0 Then
                If Not oXDoc.ClassificationResult Is Nothing Then
                    clsField.Confidence = CType(oXDoc.ClassificationResult.BestConfidence(0) * 100, Integer)
                Else
                    clsField.Confidence = 100
                End If
                clsField.AutoIndexed = True
            Else
                clsField.Confidence = 0
            End If
        End If

        nPageCount = PageCount
        For n = 1 To nPageCount
            Dim p As ACPage = Page(n)
        Next

        Dim fieldIndex As Integer

        ' Jetzt die Indexfelder durchstöbern!
        Dim nOK As Integer
        nOK = 0
        Dim pageIndex As Integer
        ' This local shadows the IsValid property for the rest of the method, so the per-field
        ' assignments below never touch the TM.Valid CSS.
        Dim IsValid As Boolean
        ' Reset on each save; valid fields are counted whether or not they are mapped.
        m_NumberOfValidFields = 0

        ' Decides once whether field writes are queued for a single commit or applied one by one.
        bUseBulkUpdate = InitializeBulkUpdate()
        For fieldIndex = 0 To oXDoc.Fields.Count - 1
            pageIndex = oXDoc.Fields.ItemByIndex(fieldIndex).PageIndex


            ' Uses the resolution of the field's own page when representations exist and the field
            ' has a page; otherwise the first CDoc page supplies it. The values are passed along
            ' with the zone coordinates.
            If oXDoc.Representations.Count > 0 And pageIndex >= 0 Then
                XRes = oXDoc.Pages.ItemByIndex(pageIndex).XRes
                YRes = oXDoc.Pages.ItemByIndex(pageIndex).YRes
            Else
                XRes = oXDoc.CDoc.Pages.ItemByIndex(0).XRes
                YRes = oXDoc.CDoc.Pages.ItemByIndex(0).YRes
            End If
            FieldText = oXDoc.Fields.ItemByIndex(fieldIndex).Text
            FieldName = oXDoc.Fields.ItemByIndex(fieldIndex).Name
            IsValid = oXDoc.Fields.ItemByIndex(fieldIndex).Valid

            If IsValid Then
                m_NumberOfValidFields = m_NumberOfValidFields + 1
            End If

            Dim fm As ACFieldMapping
            Dim indexField As ACIndexField
            fm = ResultMap.FieldMapping(oXDoc.Fields.ItemByIndex(fieldIndex).Name)
            ' Fields with no mapping, or mapped to an empty capture name, are skipped.
            If Not fm Is Nothing Then
                If (Len(fm.ACFieldName) > 0) Then
                    If oXDoc.Fields.ItemByIndex(fieldIndex).FieldType = CscExtractionFieldType.cscEFT_Table Then
                        Dim tm As ACTableMapping = fm.GetTableMapping
                        Dim tbl As ACTable
                        If Not tm Is Nothing Then
                            tbl = GetTableByName(fm.ACFieldName)
                            If Not tbl Is Nothing Then
                                Dim iOrigCount As Integer, iRow As Integer, m As Integer, col As Integer
                                Dim ocscRow As CscXDocTableRow
                                Dim ocscCell As CscXDocTableCell
                                Dim fldTbl As CscXDocTable
                                Dim ColName As String
                                Dim bIsTable As Boolean
                                fldTbl = oXDoc.Fields.ItemByIndex(fieldIndex).Table
                                ' Trims surplus capture rows from the end down to the XDoc row
                                ' count; capture rows are 1-based. Example: 5 capture rows against
                                ' 3 XDoc rows deletes row 5 and then row 4.
                                If tbl.RowCount > fldTbl.Rows.Count Then
                                    iOrigCount = tbl.RowCount
                                    iRow = iOrigCount
                                    While (iRow > fldTbl.Rows.Count)
                                        tbl.DeleteRow(iRow)
                                        iRow = iRow - 1
                                    End While
                                End If

                                For iRow = 0 To fldTbl.Rows.Count - 1
                                    ocscRow = fldTbl.Rows.ItemByIndex(iRow)
                                    For col = 0 To fldTbl.Columns.Count - 1
                                        ocscCell = ocscRow.Cells.ItemByIndex(col)
                                        ' Cell confidence is all or nothing: 100 for a valid cell,
                                        ' otherwise 0.
                                        m = 0
                                        If ocscCell.Valid Then
                                            m = 100
                                        End If
                                        ' XDoc columns with no capture column mapping are skipped.
                                        ColName = tm.GetAscentColName(fldTbl.Columns.ItemByIndex(col).Name)
                                        If Not ColName Is Nothing Then
                                            ' Reset before each call and checked after it; while
                                            ' it is still False, an error naming the column, the
                                            ' class and the cell text is logged.
                                            bIsTable = False
                                            ' Row and page are shifted to 1-based for capture.
                                            QueueFieldForBulkUpdate(tbl.SetCellValue(iRow + 1, ColName, ocscCell.Text, ocscCell.PageIndex + 1, m, True, _
                                                                                                    ocscCell.Left, ocscCell.Top, ocscCell.Width, ocscCell.Height, XRes, YRes, _
                                                                                                    ocscCell.Valid, bIsTable, bUseBulkUpdate))
                                            If Not bIsTable Then m_oMailroomBatch.InternalLog(ErrorLevel, "SaveXDocToCapture", String.Format(My.Resources.clsMailroomDocument_lng.Error_SaveTableCell, ColName, ResultMap.DocumentClassName, ocscCell.Text))
                                        End If
                                    Next
                                Next
                            End If
                        End If
                    Else
                        indexField = GetFieldByName(fm.ACFieldName)
                        If Not indexField Is Nothing Then
                            ' The bulk path queues one entry holding either text and validity
                            ' only, or also zone, page and confidence, depending on
                            ' SaveTextOfFieldsOnly.
                            If bUseBulkUpdate Then
                                If (m_oMailroomBatch.SaveTextOfFieldsOnly) Then
                                    QueueFieldForBulkUpdate(indexField.CreateFieldValueOnlyForBulkUpdate("", 1, fm.ACFieldName, oXDoc.Fields.ItemByIndex(fieldIndex).Text, IsValid))
                                Else
                                    QueueFieldForBulkUpdate(indexField.CreateFieldForBulkUpdate("", 1, fm.ACFieldName, _
                                                                                                oXDoc.Fields.ItemByIndex(fieldIndex).Text, _
                                                                                                CType(oXDoc.Fields.ItemByIndex(fieldIndex).PageIndex, Integer) + 1, _
                                                                                                CType(oXDoc.Fields.ItemByIndex(fieldIndex).Confidence * 100, Integer), True, _
                                                                                                oXDoc.Fields.ItemByIndex(fieldIndex).Left, oXDoc.Fields.ItemByIndex(fieldIndex).Top, oXDoc.Fields.ItemByIndex(fieldIndex).Width, _
                                                                                                oXDoc.Fields.ItemByIndex(fieldIndex).Height, XRes, YRes, IsValid))
                                End If
                            Else
                                ' The direct path always sets text and validity; zone, 1-based
                                ' page, confidence and AutoIndexed are set only when more than
                                ' text is saved.
                                indexField.Value = oXDoc.Fields.ItemByIndex(fieldIndex).Text
                                indexField.Valid = IsValid
                                If Not m_oMailroomBatch.SaveTextOfFieldsOnly Then
                                    indexField.SetZoneWidth(oXDoc.Fields.ItemByIndex(fieldIndex).Width, XRes)
                                    indexField.SetZoneHeight(oXDoc.Fields.ItemByIndex(fieldIndex).Height, YRes)
                                    indexField.SetZoneLeft(oXDoc.Fields.ItemByIndex(fieldIndex).Left, XRes)
                                    indexField.SetZoneTop(oXDoc.Fields.ItemByIndex(fieldIndex).Top, YRes)
                                    indexField.PageNumber = pageIndex + 1
                                    ' Confidence runs from 0.0 to 1.0 and is scaled to an integer
                                    ' percentage.
                                    indexField.Confidence = CType(oXDoc.Fields.ItemByIndex(fieldIndex).Confidence * 100, Integer)
                                    indexField.AutoIndexed = True
                                End If
                            End If

                            nOK = nOK + 1
                        End If
                    End If
                End If
            End If

        Next

        ' Queued entries are committed once, after all fields have been processed.
        If bUseBulkUpdate Then CommitBulkUpdate()


        ' Refreshed after the field values change, since a display text template can reference
        ' fields by name.
        SetDisplayText(Nothing)

        ' Runs last, so CSS carried in XValues is applied after the field writes.
        RestoreDocumentCSSFromXValues(m_oXDocInfo)
    End Sub

    Public Sub RestoreDocumentCSSFromXValues(ByVal oXDocInfo As CscXDocInfo)

        ' Copies into CSS the XValues that are flagged MustSynchronize and whose key starts with
        ' AC_CSS_. Page keys take the form AC_CSS_PAGE<n>_<name>, so "AC_CSS_PAGE2_Stamp" sets CSS
        ' "Stamp" on page 2. Other keys go to document CSS with the prefix removed, so
        ' "AC_CSS_Route" sets "Route".
        For n As Integer = 0 To oXDocInfo.XValues.Count - 1

            Dim PageNr As Integer
            Dim CSS_Name As String
            Dim CSS_Value As String = ""
            Dim xValue As CscXValue

            CSS_Name = ""
            xValue = oXDocInfo.XValues.ItemByIndex(n)
            If xValue.MustSynchronize Then
                If xValue.Key.StartsWith("AC_CSS_") Then
                    CSS_Value = xValue.Value

                    If xValue.Key.StartsWith("AC_CSS_PAGE") Then

                        Try

                            ' A key with no '_' after the number, or with a non-numeric number,
                            ' throws inside the Try and is skipped silently; page numbers above
                            ' PageCount are ignored.
                            Dim oTemp1 As String = xValue.Key.Substring("AC_CSS_PAGE".Length)
                            CSS_Name = oTemp1.Substring(oTemp1.IndexOf("_") + 1)
                            oTemp1 = oTemp1.Substring(0, oTemp1.IndexOf("_"))
                            PageNr = CInt(oTemp1)

                            If PageNr <= PageCount Then
                                Dim oPage As MailroomPage = Page(PageNr)
                                oPage.SetCSSValue(CSS_Name, CSS_Value, m_oMailroomBatch.UseUTF7Encoding)
                            End If
                        Catch ex As Exception
                        End Try

                    Else
                        CSS_Name = xValue.Key.Substring("AC_CSS_".Length)
                        SetCSSValue(CSS_Name, CSS_Value, m_oMailroomBatch.UseUTF7Encoding)
                    End If
                End If
            End If
        Next

    End Sub

    Public Sub SetClassificationResult(ByVal ClassName As String, ByVal ClsConfidence As Double)
        ' Only records the final class and confidence and marks the change; no capture field is
        ' written here.
        m_FinalClassName = ClassName
        m_FinalClsConfidence = ClsConfidence
        m_bClassificationChanged = True
    End Sub

    ' --------------------------------------------------------------------------------------------
    '   Lädt die XDoc-Datei in ein CscXDocument-Objekt
    ' --------------------------------------------------------------------------------------------
    Private Function InternalLoadXDoc(ByVal bHighAvailabilitySupport As Boolean, ByVal XDocFilename As String, ByRef ErrorMessage As String) As CscXDocument
        ' Returns Nothing with ErrorMessage set on failure. Existence is checked once before
        ' loading; with HA support the load is retried back to back until it succeeds or more than
        ' 180 seconds have passed since the first try, and the last exception's message is
        ' reported.
        Dim xDoc As CscXDocument
        Dim dStart As DateTime
        Dim bFinished As Boolean = False

        If File.Exists(XDocFilename) Then
            Try
                ' A failure to create the object is reported the same way as a load failure.
                xDoc = New CscXDocument
            Catch ex As Exception
                ErrorMessage = ex.Message
                Return Nothing
            End Try

            If bHighAvailabilitySupport Then
                dStart = Now
                'HA-Loop beim Laden
                Do Until bFinished
                    Try
                        xDoc.Load(XDocFilename)
                        bFinished = True
                    Catch ex As Exception
                        If Now.Subtract(dStart).TotalSeconds > 180 Then
                            ErrorMessage = ex.Message
                            Return Nothing
                        End If
                    End Try
                Loop
                Return xDoc
            Else
                Try
                    xDoc.Load(XDocFilename)
                Catch ex As Exception
                    ErrorMessage = ex.Message
                    Return Nothing
                End Try

                Return xDoc
            End If
        Else
            ErrorMessage = String.Format(My.Resources.clsMailroomDocument_lng.Error_FileDoesNotExist, XDocFilename)
            Return Nothing
        End If
    End Function

    Public Function LoadXDoc(ByVal bHighAvailabilitySupport As Boolean, ByRef ErrorMessage As String) As Boolean
        Dim oXDoc As CscXDocument
        Dim dStart As DateTime
        Dim bFinished As Boolean = False


        ' Loads through the attached info object's XDocument and records its extraction class as
        ' the initial one. The retry rule matches InternalLoadXDoc: back-to-back retries for up to
        ' 180 seconds with HA support, one try otherwise. An XDoc info must be attached.
        If File.Exists(m_oXDocInfo.Filename) Then
            If bHighAvailabilitySupport Then
                dStart = Now
                'HA-Loop beim Laden
                Do Until bFinished
                    Try
                        oXDoc = m_oXDocInfo.XDocument
                        m_sInitialClsResult = oXDoc.ExtractionClass
                        bFinished = True
                    Catch ex As Exception
                        If Now.Subtract(dStart).TotalSeconds > 180 Then
                            ErrorMessage = ex.Message
                            Return False
                        End If
                    End Try
                Loop
                Return True
            Else
                Try
                    oXDoc = m_oXDocInfo.XDocument
                    m_sInitialClsResult = oXDoc.ExtractionClass
                Catch ex As Exception
                    ErrorMessage = ex.Message
                    Return False
                End Try
                Return True
            End If
        Else
            ErrorMessage = String.Format(My.Resources.clsMailroomDocument_lng.Error_FileDoesNotExist, XDocInfo.Filename)
            Return False
        End If
    End Function

    ' --------------------------------------------------------------------------------------------
    '   Check XDoc and CDoc Inconsistencies
    ' --------------------------------------------------------------------------------------------
    Public Function CheckXDocConsistency(ByVal sXDocFilename As String, ByRef oXDoc As CscXDocument) As Boolean
        ' Returns True only when the XDoc matches the capture document; otherwise
        ' m_eDocChangeState records the first mismatch, tested in this order: page count, page
        ' file names, file times, form type. An empty file name checks the attached XDoc, any
        ' other name loads that file; either way oXDoc is handed back ByRef. A load failure sets
        ' NoXDoc.
        Dim bModified As Boolean = False
        Dim bLoadOK As Boolean
        Dim ErrorMessage As String = ""
        Dim n As Integer
        Dim nPageCount As Integer
        Dim oCurrentPage As ACPage
        Dim p As Integer

        Try
            If Len(sXDocFilename) = 0 Then
                bLoadOK = LoadXDoc(m_oMailroomBatch.SupportHighAvailability, ErrorMessage)
                If Not bLoadOK Then
                    m_eDocChangeState = eDocChangeState.NoXDoc
                    Return False
                End If
                oXDoc = m_oXDocInfo.XDocument
            Else
                oXDoc = InternalLoadXDoc(m_oMailroomBatch.SupportHighAvailability, sXDocFilename, ErrorMessage)
                If oXDoc Is Nothing Then
                    m_eDocChangeState = eDocChangeState.NoXDoc
                End If
            End If

            If oXDoc Is Nothing Then
                Return False
            End If

        Catch ex As Exception
            m_eDocChangeState = eDocChangeState.NoXDoc
            Return False
        End Try

        ' Prüfen, ob die Anzahl der Seiten stimmt
        bModified = False
        ' Read-only CDoc: only a document whose first page is an e-document is checked, and its
        ' page count comes from the PDF itself; otherwise the method returns False without
        ' changing the state.
        If oXDoc.CDoc.ReadOnly Then
            'E-Documents will only have one AC Page
            If Not Page(1).IsEDocument Then Return False

            Dim oEDoc As New Cascade.Image.PDFDocument.CscPDFDocument
            oEDoc.Load(Me.Page(1).ImageFilename)
            nPageCount = oEDoc.GetPageCount
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oEDoc)
        Else
            ' Any e-document page in a modifiable CDoc ends the check with False and leaves the
            ' state unchanged.
            For p = 1 To PageCount
                'For Multiple EDoc we only should do things when it's single
                If Page(p).IsEDocument Then Return False 'Related to the licensing topic MID 3961
            Next

            nPageCount = PageCount
        End If

        ' Example: 3 XDoc pages against 4 capture pages gives PagesAdded; 5 against 4 gives
        ' PagesDeleted.
        If oXDoc.CDoc.Pages.Count <> nPageCount Then
            ' Seite(n) hinzugefügt oder gelöscht
            If (oXDoc.CDoc.Pages.Count < nPageCount) Then
                m_eDocChangeState = eDocChangeState.PagesAdded
            Else
                m_eDocChangeState = eDocChangeState.PagesDeleted
            End If
            bModified = True
        End If

        If Not bModified Then
            ' Prüfen, ob die Dateinamen stimmen
            For n = 1 To PageCount

                oCurrentPage = Page(n)

                Dim acFileNamePath As String
                Dim sdFileNamePath As FileInfo
                Dim acFileNameInfo As FileInfo

                acFileNamePath = oCurrentPage.ImageFilename
                ' Only the file name and its immediate folder name are compared,
                ' case-insensitively, so "C:\a\Img\1.tif" and "D:\b\img\1.TIF" count as the same
                ' page.
                sdFileNamePath = New FileInfo(CType(oXDoc.CDoc.Pages.ItemByIndex(n - 1), ICscCDocPage).SourceFileName)
                acFileNameInfo = New FileInfo(acFileNamePath)

                ' Pfad UND Name müssen übereinstimmen 
                If (String.Compare(sdFileNamePath.Directory.Name, acFileNameInfo.Directory.Name, True) <> 0) OrElse (String.Compare(sdFileNamePath.Name, acFileNameInfo.Name, True) <> 0) Then
                    m_eDocChangeState = eDocChangeState.PagesChanged
                    bModified = True
                    Exit For
                End If
            Next
        End If

        ' Prüfen, ob die Zeitstempel übereinstimmen
        If Not bModified Then
            ' Uses the CDoc's own flag for changed source file times.
            If oXDoc.CDoc.FileTimeModified Then
                m_eDocChangeState = eDocChangeState.PagesModificationDateChanged
                bModified = True
            End If
        End If

        If Not bModified Then
            'Extraction class name should match the form name in capture
            Dim mapping As ACResultMapping = Nothing
            ' The form type mapped for the extraction class must equal the saved form type; a
            ' class with no mapping, or no class while a form type is saved, counts as
            ' FormTypeChanged.
            If Len(oXDoc.ExtractionClass) > 0 Then
                mapping = Me.m_oMailroomBatch.BatchMapping.GetResultMappingByExtractionClass(oXDoc.ExtractionClass)
                If mapping Is Nothing OrElse mapping.FormTypeName <> m_SavedFormTypeName Then
                    bModified = True
                    m_eDocChangeState = eDocChangeState.FormTypeChanged
                End If
            Else
                If Len(m_SavedFormTypeName) > 0 Then
                    bModified = True
                    m_eDocChangeState = eDocChangeState.FormTypeChanged
                End If
            End If
        End If

        If bModified Then Return False
        Return True
    End Function

    Public Sub RepairXDoc()
        Dim xDoc As CscXDocument
        Dim n As Integer
        Dim p As Integer
        Dim oAnnotation As CscXDocAnnotation

        ' Rebuilds the attached XDoc's pages to match the capture pages and saves it under the
        ' default XDoc file name. Folder permissions are opened fully for the work and restored in
        ' Finally, including when an exception is rethrown.
        xDoc = m_oXDocInfo.XDocument
        Dim access As UInteger = xDoc.GetFolderAccessPermissions()

        Try
            xDoc.SetFolderAccessPermissions(Integer.MaxValue)

            Dim bSaveAnnotations As Boolean = False
            Dim cleanAnnotations As New List(Of CscXDocAnnotation)

            ' Read-only page structure: annotations are stashed and removed, source files and
            ' representations are dropped, and the first capture page is added again as a PDF
            ' source.
            If m_oXDocInfo.IsPageStructureReadOnly Then
                ' Read Only XDoc
                If xDoc.Annotations.Count > 0 Then
                    For n = 0 To xDoc.Annotations.Count - 1
                        cleanAnnotations.Add(xDoc.Annotations.ItemByIndex(n))
                    Next
                    bSaveAnnotations = True
                    xDoc.Annotations.Clear()
                End If

                xDoc.CDoc.UnloadImages()

                Dim xms As String
                Dim nIndex As Integer

                xDoc.CDoc.SourceFiles.Clear()
                ' Removed from the last index down, so the remaining indexes stay valid.
                For n = xDoc.Representations.Count - 1 To 0 Step -1
                    xDoc.Representations.Remove(n)
                Next n

                xDoc.CDoc.SourceFiles.AppendFile(Me.Page(1).ImageFilename, "PDF")

                ' Text representations are rebuilt from the PDF only when a recognition profile
                ' exists and the default profile id is not negative.
                If m_oMailroomBatch.CascadeProject.RecogProfiles.Count > 0 Then
                    nIndex = m_oMailroomBatch.CascadeProject.RecogProfiles.DefaultProfileIdPr
                    If nIndex >= 0 Then
                        xms = CType(m_oMailroomBatch.CascadeProject.RecogProfiles.ItemByID(nIndex), Galtarix.Memphis.FR.IMpsPageRecogProfile).GetWordSeparators
                        xDoc.Representations.CreateFromPDF(xms)
                    End If
                End If

                m_oXDocInfo.ReplaceXDoc(xDoc)
                HAFileOperations.HA_SaveXDocToFile(XDocInfo, DefaultXDocFilename)
            Else
                ' XDoc can be modified
                If xDoc.CDoc.FileTimeModified Then
                    If xDoc.Annotations.Count > 0 Then
                        For n = 0 To xDoc.Annotations.Count - 1
                            cleanAnnotations.Add(xDoc.Annotations.ItemByIndex(n))
                        Next
                        bSaveAnnotations = True
                    End If
                    xDoc.DeletePages(0, xDoc.Pages.Count)
                End If

                ' Clean XDoc of unnecessary image files or delete pages
                ' Iterate backwards to allow inplace editing of collection
                For n = m_oXDocInfo.PageCount - 1 To 0 Step -1
                    Dim found As Boolean = False
                    For p = 1 To PageCount
                        If String.Compare(Me.Page(p).ImageFilename, m_oXDocInfo.ImageFilename(n), True) = 0 Then
                            found = True
                            Exit For
                        End If
                    Next
                    If Not found Then
                        xDoc.DeletePages(n, 1)
                    End If
                Next

                ' Then walks the capture pages in order: capture page p belongs at 0-based XDoc
                ' index p-1, so a missing image is inserted there as TIFF and a misplaced one is
                ' moved there.
                For p = 1 To PageCount
                    Dim found As Boolean = False
                    Dim foundAt As Integer = -1
                    For n = 0 To m_oXDocInfo.PageCount - 1
                        If String.Compare(Me.Page(p).ImageFilename, m_oXDocInfo.ImageFilename(n), True) = 0 Then
                            foundAt = n
                            Exit For
                        End If
                    Next
                    If foundAt = -1 Then
                        Dim oMailroomPage As MailroomPage = CType(Me.Page(p), MailroomPage)
                        xDoc.InsertPage(Me.Page(p).ImageFilename, "TIFF", p - 1, 0)
                    Else
                        If p - 1 <> foundAt Then
                            xDoc.MovePage(foundAt, p - 1)
                        End If
                    End If
                Next
            End If

            If bSaveAnnotations Then
                ' annotations could have been deleted when pages where deleted, try to add all annotations
                ' that are valid afterwards
                For Each oAnnotation In cleanAnnotations
                    If oAnnotation.PageIndex < xDoc.Pages.Count Then
                        xDoc.Annotations.Add(oAnnotation)
                    End If
                Next
            End If

            HAFileOperations.HA_SaveXDocToFile(XDocInfo, DefaultXDocFilename)
        Catch ex As Exception
            Throw
        Finally
            xDoc.SetFolderAccessPermissions(access)
        End Try

    End Sub

    Public Function CreateXDoc(ByVal sXDocFilename As String, ByVal bSaveToDisk As Boolean) As CscXDocument
        ' Builds a new XDoc from the capture pages and returns it, or Nothing when the document
        ' has no pages. Permissions are opened during the build and restored in Finally;
        ' exceptions are rethrown, so IsCreated is set only after a build without errors. The file
        ' is written only when bSaveToDisk is True.
        Dim oXDoc As CscXDocument = Nothing
        Dim n As Integer
        Dim oPage As ACPage
        Dim access As UInteger

        If Me.PageCount = 0 Then Return Nothing

        Try
            oXDoc = New CscXDocument
            access = oXDoc.GetFolderAccessPermissions()
            oXDoc.SetFolderAccessPermissions(Integer.MaxValue)

            oXDoc.Filename = sXDocFilename

            Dim bImportPDF As Boolean = False

            For n = 1 To Me.PageCount
                Try
                    oPage = Page(n)
                    ' A page counts as PDF when its data element's Extension attribute is "PDF" in
                    ' any letter case; every other page is added as TIFF.
                    Dim extension As String = CType(oPage.DataElement, DBLiteOpt._ACDataElement).AttributeValue("Extension")
                    If Len(extension) > 0 AndAlso extension.ToUpper = "PDF" Then
                        oXDoc.CDoc.SourceFiles.AppendFile(oPage.ImageFilename, "PDF")
                        bImportPDF = True
                    Else
                        oXDoc.CDoc.SourceFiles.AppendFile(oPage.ImageFilename, "TIFF")
                    End If
                    oXDoc.CDoc.UnloadImages()
                Catch ex As Exception
                    Throw
                End Try
            Next

            ' PDF text representations are created only when at least one page is a PDF and the
            ' batch enables PDF import, using the default profile's word separators.
            If bImportPDF AndAlso m_oMailroomBatch.ImportPDF Then
                Dim n1 As Integer = m_oMailroomBatch.CascadeProject.RecogProfiles.DefaultProfileIdPr
                Dim sSep As String = CType(m_oMailroomBatch.CascadeProject.RecogProfiles.ItemByID(n1), Galtarix.Memphis.FR.IMpsPageRecogProfile).GetWordSeparators
                oXDoc.Representations.CreateFromPDF(sSep)
            End If

            Dim oClass As Cascade.Project.CscClass = Nothing

            Dim usePredefinedClass As Boolean = False
            Dim usePredefinedExtraction As Boolean = False
            Dim bPredefinedFormIdentified As Boolean = False

            Dim sGlobalINDICIUS As String = m_oMailroomBatch.GetCSSValue("Neurascript.Global.BatchOpenedByINDICIUS")
            Dim sPrevQueue As String = m_oMailroomBatch.PreviousQueue

            ' Imported recognition results are read only when the previous queue has this name;
            ' each page then looks for its own result XML.
            If sPrevQueue = "Neurascript.IForm" Then

                Dim sSepChars As String = GetSepChars()
                Dim sFTypeName As String

                If sPrevQueue = "Neurascript.IForm" Then        'Beim Import des PDF beachten!
                    oXDoc.Representations.Create("INDICIUS IMPORT")
                Else
                    oXDoc.Representations.Create("KTM PRO")
                End If

                sFTypeName = String.Empty

                ' A document type stored in the document CSS takes priority; otherwise the form
                ' name from the first page that has a result file is used.
                Dim sClassName As String = GetCSSValue("Neurascript.Global.DocumentType", m_oMailroomBatch.UseUTF7Encoding)
                Dim XMLFileName As String
                For n = 0 To oXDoc.Pages.Count - 1
                    Dim oPage1 As CscXDocPage = oXDoc.Pages.ItemByIndex(n)
                    XMLFileName = GetXMLFileName(n + 1)

                    If XMLFileName <> "" Then
                        ' Errors for one page are swallowed, so a bad result file does not stop
                        ' the remaining pages.
                        Try
                            Dim bClassFound As Boolean = False
                            Dim bExtractionFound As Boolean = False
                            ' Class detection and XDoc field initialization run only for the first
                            ' page that has a result file.
                            If Not bPredefinedFormIdentified Then
                                sFTypeName = getClassNameFromINDICIUSXml(XMLFileName)
                                If sClassName = String.Empty Then
                                    sClassName = sFTypeName
                                End If
                                bPredefinedFormIdentified = True
                                oClass = m_oMailroomBatch.CascadeProject.ClassByName(sClassName)
                                If Not oClass Is Nothing Then
                                    oClass.InitializeXDocFields(DirectCast(oXDoc, Cascade.XDoc.CscXDocument))
                                End If
                            End If

                            ' bClassFound and bExtractionFound are read after this call to decide
                            ' which server steps to skip.
                            oPage1.ImportIndiciusXml(XMLFileName, sSepChars, bClassFound, bExtractionFound)

                            If bClassFound And Not oClass Is Nothing Then
                                usePredefinedClass = True
                            End If

                            If bExtractionFound Then
                                usePredefinedExtraction = True
                            End If

                        Catch ex As Exception
                        End Try
                    End If
                Next

                ' A found class that exists in the project lets the server skip classification,
                ' and found extraction data lets it skip extraction too. The extraction block runs
                ' second, so when both hold its flags win: classified and extracted, with only
                ' validation left.
                If usePredefinedClass Then
                    oXDoc.XValues.Add("KTM.Server.SkipClassification", sClassName, True)
                    Me.IsClassified = True
                    Me.IsExtracted = False
                    Me.doClassification = False
                    Me.doExtraction = True
                    Me.doValidation = True
                End If

                If usePredefinedExtraction Then
                    oXDoc.XValues.Add("KTM.Server.SkipExtraction", sClassName, True)
                    Me.IsClassified = True
                    Me.IsExtracted = True
                    Me.doClassification = False
                    Me.doExtraction = False
                    Me.doValidation = True
                End If
            End If

            ' XDoc MUSS später auf Platte gespeichert werden, um Probleme beim Erzeugen der KfA-Image-Files zu vermeiden.
            If bSaveToDisk Then
                HAFileOperations.HA_SaveXDocToFile(oXDoc)
            End If
        Catch ex As Exception
            Throw
        Finally
            If Not oXDoc Is Nothing Then
                oXDoc.SetFolderAccessPermissions(access)
            End If
        End Try

        m_bIsCreated = True
        Return oXDoc

    End Function

    Private Function getClassNameFromINDICIUSXml(INDICIUSFile As String) As String
        ' Returns the text of the first FORMNAME element anywhere in the file, or an empty string
        ' if there is none; the null XmlResolver keeps Load from fetching external resources such
        ' as DTDs.
        Dim ClassName As String = String.Empty
        Dim XmlDocument As New XmlDocument
        XmlDocument.XmlResolver = Nothing
        XmlDocument.Load(INDICIUSFile)
        Dim Node As System.Xml.XmlNode = XmlDocument.SelectSingleNode("//FORMNAME")
        If (Not Node Is Nothing) Then
            ClassName = Node.InnerText
        End If

        Return ClassName

    End Function


    Private Function GetXMLFileName(ByVal PageNr As Integer) As String
        ' Tries three names in the batch OCR folder and returns the first that exists, else an
        ' empty string. With internal index 2 and image "000001.tif" the order is "2.res", then
        ' "2_000001.res", then "_000001.res". The first name ignores PageNr, so when that file
        ' exists every page gets it. The extension swap is case-sensitive, so ".TIF" stays
        ' unchanged.
        Dim sDirName As String
        Dim bmpFilename As String
        Dim sSourceFileName As String
        Dim fInfo As FileInfo

        sDirName = CType(m_oMailroomBatch.ACDBBatch, ACDB._Batch).OCRDir
        fInfo = New FileInfo(Page(PageNr).ImageFilename)
        bmpFilename = fInfo.Name

        bmpFilename = bmpFilename.Replace(".tif", ".res")

        sSourceFileName = sDirName & "\" & m_InternalIndex.ToString & ".res"

        If File.Exists(sSourceFileName) Then
            Return sSourceFileName
        End If

        sSourceFileName = sDirName & "\" & m_InternalIndex.ToString & "_" & bmpFilename

        If File.Exists(sSourceFileName) Then
            Return sSourceFileName
        End If

        sSourceFileName = sDirName & "\_" & bmpFilename

        If File.Exists(sSourceFileName) Then
            Return sSourceFileName
        End If

        Return ""

    End Function

    Private Function GetSepChars() As String
        Dim pa As Cascade.Project.IMpsRecogProfile
        ' Reads word separators from the default recognition profile for the two profile class
        ' names handled here; any other profile class yields an empty string.
        Dim sSepChars As String = ""
        Dim n As Integer

        n = m_oMailroomBatch.CascadeProject.RecogProfiles.DefaultProfileIdPr
        pa = m_oMailroomBatch.CascadeProject.RecogProfiles.ItemByID(n)

        Dim frProfile As MpsPageRecogProfileFR
        Dim recoStarProfile As MpsZoneRecogProfileRecoStar

        Select Case pa.ClassName
            Case "FR"
                frProfile = CType(pa, MpsPageRecogProfileFR)
                sSepChars = frProfile.WordSeparators
            Case "RecoStar"
                recoStarProfile = CType(pa, MpsZoneRecogProfileRecoStar)
                sSepChars = recoStarProfile.WordSeparators
        End Select

        Return sSepChars
    End Function

    'The licence counted number in a XDoc file relates to the number of pages which were processed before Verify
    Public Function GetLicenseCounterFromXDoc(ByVal KCVolumeID As Integer, ByVal oXDoc As CscXDocument) As Integer
        'Evaluate to number of processing pages
        Dim processing_pages_nr As Integer = 0

        ' Counts the CDoc pages marked as license-paid for the given volume; an XDoc with no pages
        ' gives 0.
        For iPage As Integer = 0 To oXDoc.CDoc.Pages.Count - 1
            Dim cdocPage As CscCDocPage = oXDoc.CDoc.Pages.ItemByIndex(iPage)
            If cdocPage.IsLicensePayed(KCVolumeID) Then
                processing_pages_nr = processing_pages_nr + 1
            End If
        Next

        Return processing_pages_nr
    End Function

    Private Function InternalGetDisplayTextTemplate(ByVal ExtractionClass As String, ByRef TemplateIsDefined As Boolean) As String
        ' TemplateIsDefined is only ever set to True here, so the caller must start it as False.
        ' Without a class-specific template, the entry under the empty-string key is read, which
        ' raises KeyNotFoundException if the batch mapping has no such entry.
        Dim DisplayTextTemplatePerClass As SortedList(Of String, String) = m_oMailroomBatch.BatchMapping.GetDisplayTextTemplatesPerClass()
        Dim ok As Boolean
        Dim DisplayTextTemplate As String

        ok = True

        If DisplayTextTemplatePerClass.ContainsKey(ExtractionClass) Then
            DisplayTextTemplate = DisplayTextTemplatePerClass.Item(m_oXDocInfo.ExtractionClass)
            TemplateIsDefined = True
        Else
            ' Default-Eintrag ermitteln, "Standard DisplayText Template for Result Mappings"
            DisplayTextTemplate = DisplayTextTemplatePerClass.Item("")
        End If

        Return DisplayTextTemplate
    End Function

    Private Function InternalGetDisplayText(ByVal UpdatedFieldName As String) As String
        ' Regenerates the text from the template only when a class template exists, the document
        ' is loaded, and either no field name was given or the template references "[FieldName]".
        ' Otherwise the text after the existing "n: " prefix is kept and renumbered: "5: Invoice
        ' 123" with IndexInFolder 1 becomes "2: Invoice 123", and a name without that prefix
        ' becomes "2: " plus the form type.
        Dim SpacePos As Integer
        Dim DisplayText As String = ""
        Dim bTemplateDefined As Boolean
        Dim DisplayTextTemplate As String = InternalGetDisplayTextTemplate(m_oXDocInfo.ExtractionClass, bTemplateDefined)
        Dim bHasInvalidFields As Boolean = False

        If (bTemplateDefined) AndAlso (m_oXDocInfo.IsDocumentLoaded) Then
            If String.IsNullOrEmpty(UpdatedFieldName) Then
                bHasInvalidFields = True
            ElseIf DisplayTextTemplate.Contains(String.Format("[{0}]", UpdatedFieldName)) Then
                bHasInvalidFields = True
            End If
        End If

        If Not bHasInvalidFields Then
            Dim sDisplayText As String = m_oXDocInfo.DisplayName
            SpacePos = sDisplayText.IndexOf(":"c)
            If (SpacePos >= 0) AndAlso (sDisplayText.Length > (SpacePos + 2)) Then
                sDisplayText = m_oXDocInfo.DisplayName.Substring(SpacePos + 2)
            Else
                sDisplayText = FormTypeName
            End If
            DisplayText = (m_oXDocInfo.IndexInFolder + 1).ToString() + ": " + sDisplayText
        Else
            DisplayText = HelperFunctions.GetDisplayTextForDocument(DisplayTextTemplate, m_oXDocInfo, False)
        End If

        Return DisplayText
    End Function

    Private Sub SaveClassificationResult(ByVal ACIndexField As String, ByVal Classname As String, ByVal ClsConfidence As Double)
        ' Writes the class name, the confidence and AutoIndexed "1" straight onto the field's data
        ' element attributes; a missing field raises an exception that names the field.
        Dim oIndexField As Galtarix.AC7.BatchData.ACIndexField

        oIndexField = GetFieldByName(ACIndexField)
        If oIndexField Is Nothing Then
            Throw New Exception(String.Format(My.Resources.clsMailroomDocument_lng.Error_IndexFieldNotExisting, ACIndexField))
        End If

        oIndexField.ACDataElement.AttributeValue("Value") = Classname
        oIndexField.ACDataElement.AttributeValue("Confidence") = ClsConfidence
        oIndexField.ACDataElement.AttributeValue("AutoIndexed") = "1"

    End Sub

End Class
