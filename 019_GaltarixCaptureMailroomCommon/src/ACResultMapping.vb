' Exposes one result's mapping data, which it never stores itself. Each call looks the data up
' again from the shared ACBatchMapping under the current DocumentClassName. DocumentClassName must
' therefore be set before display fields, ClsResultField or field mappings are read, and a later
' change to it moves every one of these lookups. GetDisplayTextTemplate turns the display-field
' list into a template of bracketed tokens. DisplayText.GetDisplayTextForDocument then fills "{0}"
' with the document's position in its folder plus one and replaces the bracketed tokens with field
' text.
Imports Galtarix.Capture.AdminModule
Imports Galtarix.Cascade.Project
Imports Galtarix.Capture.BatchDef
Imports Galtarix.Mailroom.Logger

''' <summary>
''' Class containing the mapping information for a result in the Ascent document class
''' </summary>
''' <remarks></remarks>
Public Class ACResultMapping
    Private m_oACBatchMapping As ACBatchMapping
    Private m_FormTypeName As String
    Private m_sDocumentClassName As String
    Private m_ExtractionClass As String

    Public Sub New(ByVal oACBatchMapping As ACBatchMapping)
        m_oACBatchMapping = oACBatchMapping
    End Sub

    ''' <summary>
    ''' Returns the template for the display text in validation
    ''' </summary>
    ''' <param name="oClass"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function GetDisplayTextTemplate(ByVal oClass As CscClass) As String
        Dim sTemplate As String
        BatchLogger.LogDebug("ACResultMapping", "GetDisplayTextTemplate", "Get the template for the display text of the current result mapping", MethodStartEnd.Start, False)
        ' "{0}" is kept for String.Format, which fills in the document number later.
        sTemplate = "{0}: "

        Dim aDisplayFields As List(Of String) = GetDisplayFields()
        ' With no display fields the result is, for example, "{0}: Invoice", which has no trailing
        ' ", " to trim.
        If aDisplayFields.Count = 0 Then
            'No display fields have been specified, so display the form type 
            sTemplate = sTemplate & m_FormTypeName
        Else
            For Each sACField As String In aDisplayFields
                ' The lookup uses the lowercased name, so a display field matches only a key
                ' stored in lowercase. Display fields without a mapping are skipped.
                If FieldMappings.ContainsKey(sACField.ToLower) Then
                    Dim sCscField As String = FieldMappings.Item(sACField.ToLower).XDocFieldName
                    ' The classification-result field becomes the [ClsResult] token, and
                    ' DisplayText replaces it with the document's extraction class.
                    If ClsResultField = sCscField Then
                        sTemplate = sTemplate & "[ClsResult], "
                    Else
                        ' Mapped fields that do not exist in the given class are left out of the
                        ' template.
                        If oClass.Fields.ItemExists(sCscField) Then
                            sTemplate = sTemplate & String.Format("[{0}], ", sCscField)
                        End If
                    End If
                End If
            Next

            'Remove the ", " from the end of the string
            If Len(sTemplate) > 0 Then
                ' Example: with fields Name and Date, "{0}: [Name], [Date], " becomes "{0}:
                ' [Name], [Date]". If no field matched, "{0}: " is trimmed to "{0}".
                sTemplate = sTemplate.Remove(sTemplate.Length - 2, 2)
            End If
        End If

        BatchLogger.LogDebug("ACResultMapping", "GetDisplayTextTemplate", "Get the template for the display text of the current result mapping", MethodStartEnd.End, False)
        Return sTemplate
    End Function

    ''' <summary>
    ''' Returns a list (collection) of field names that will be used for the display text
    ''' in validation
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDisplayFields() As List(Of String)
        BatchLogger.LogDebug("ACResultMapping", "GetDisplayFields", "Get the string array of AC fields used as display fields in validation", MethodStartEnd.None, False)
        ' Delegates on every call, so the list always follows the current DocumentClassName.
        Return m_oACBatchMapping.GetDocClassFieldMapping(m_sDocumentClassName).GetDisplayFields()
    End Function

    Public Property ExtractionClass() As String
        Get
            Return m_ExtractionClass
        End Get
        Set(ByVal Value As String)
            m_ExtractionClass = Value
        End Set
    End Property


    Public Property FormTypeName() As String
        Get
            FormTypeName = m_FormTypeName
        End Get
        Set(ByVal Value As String)
            m_FormTypeName = Value
        End Set
    End Property

    Public Property DocumentClassName() As String
        Get
            DocumentClassName = m_sDocumentClassName
        End Get
        Set(ByVal Value As String)
            m_sDocumentClassName = Value
        End Set
    End Property

    Public ReadOnly Property ClsResultField() As String
        Get
            Return m_oACBatchMapping.GetDocClassFieldMapping(m_sDocumentClassName).ClsResultField
        End Get
    End Property

    ''' <summary>
    ''' Every field-mapping accessor goes through here, so none of them caches a result.
    ''' </summary>
    Private Function InternalGetFieldMappings() As DiagnosticSortedList(Of String, ACFieldMapping)
        Return m_oACBatchMapping.GetDocClassFieldMapping(m_sDocumentClassName).FieldMappings
    End Function

    ''' <summary>
    ''' Does a linear scan by the XDoc field name rather than by the list's key, and returns the
    ''' first match or Nothing.
    ''' </summary>
    Public ReadOnly Property FieldMapping(ByVal XDocFieldName As String) As ACFieldMapping
        Get
            Dim oFieldMappings As DiagnosticSortedList(Of String, ACFieldMapping)
            Dim j As Integer
            oFieldMappings = InternalGetFieldMappings()
            For j = 0 To oFieldMappings.Count - 1
                If oFieldMappings.Values.Item(j).XDocFieldName = XDocFieldName Then
                    Return oFieldMappings.Values.Item(j)
                End If
            Next j
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The index follows the order of the list's values, not the order in which the mappings were
    ''' added.
    ''' </summary>
    Public ReadOnly Property FieldMapping(ByVal FieldIndex As Integer) As ACFieldMapping
        Get
            Dim oFieldMappings As DiagnosticSortedList(Of String, ACFieldMapping)
            oFieldMappings = InternalGetFieldMappings()
            Return oFieldMappings.Values.Item(FieldIndex)
        End Get
    End Property

    Public ReadOnly Property FieldMappings() As DiagnosticSortedList(Of String, ACFieldMapping)
        Get
            Return InternalGetFieldMappings()
        End Get
    End Property

    Public ReadOnly Property IsFieldMappingPresent() As Boolean
        Get
            Dim oFieldMappings As DiagnosticSortedList(Of String, ACFieldMapping)
            oFieldMappings = InternalGetFieldMappings()
            ' Both a missing list and an empty list count as no mapping.
            If Not oFieldMappings Is Nothing AndAlso oFieldMappings.Count > 0 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
End Class
