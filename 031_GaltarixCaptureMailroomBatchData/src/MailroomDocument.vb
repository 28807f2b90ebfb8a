Imports Galtarix.Capture.BatchData
Imports Galtarix.Capture.BatchDef
Imports Galtarix.Capture.Mailroom.Common
Imports Galtarix.Capture.SDK.Data
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Cascade.XDoc

Namespace Galtarix.Capture.Mailroom.BatchData

    ''' <summary>
    ''' One Capture document of a mailroom batch, paired with its XDoc (through the "__DOCGUID" XValue and the
    ''' document's TM.XGUID custom storage string). Its status flags are kept in the document's custom storage
    ''' strings; the XDoc's class and field values are written into the Capture index fields.
    ''' </summary>
    Public Class MailroomDocument
        Inherits ACDocument

        Private m_InternalIndex As Integer
        Private m_oXDocInfo As CscXDocInfo
        Private m_oMailroomBatch As MailroomBatch
        Private m_sGUID As String = ""
        Private m_SavedFormTypeName As String

        Public Sub New(ByVal oDocument As IACDataElement, ByVal nInternalIndex As Integer, ByVal oParentFolder As MailroomFolder, ByVal oMailroomBatch As MailroomBatch)
            MyBase.New(oDocument, oMailroomBatch, oParentFolder)
            m_oMailroomBatch = oMailroomBatch
            ' The index is stored one-based.
            m_InternalIndex = nInternalIndex + 1
            m_SavedFormTypeName = FormTypeName
        End Sub

#Region "Overrides"

        ''' <summary>
        ''' The flags are read from the custom storage strings on every access.
        ''' </summary>
        Public Overrides Sub LoadCSS()
        End Sub

        ''' <summary>
        ''' Runs from the base constructor, before this class's fields are set: the batch comes as the argument.
        ''' </summary>
        Public Overrides Sub LoadPages(ByVal oACBatch As ACBatch, ByVal oACDocument As ACDocument)
            Dim col As List(Of ACPage) = CreatePageArray()
            Dim oPages As IACDataElementCollection = DataElement.FindChildElementByName("Pages").FindChildElementsByName("Page")
            For n As Integer = 1 To oPages.Count
                col.Add(New MailroomPage(oPages(n), n, CType(oACBatch, MailroomBatch), Me))
            Next
        End Sub

        Public Overrides Sub SetInternalIndex(ByVal nDocIndex As Integer)
            m_InternalIndex = nDocIndex + 1
        End Sub

        Public Overrides ReadOnly Property InternalIndex() As Integer
            Get
                Return m_InternalIndex
            End Get
        End Property

        ''' <summary>
        ''' The mapped index fields (no tables) of the XDoc's extraction class, when the batch creates no field
        ''' XValues; Nothing without an XDoc, a class or a mapping.
        ''' </summary>
        Public Overrides Function GetMappedFieldList(ByRef useMappedFieldList As Boolean) As IList(Of String)
            useMappedFieldList = Not m_oMailroomBatch.BatchMapping.CSS_CreateFieldXvalues
            If Not useMappedFieldList OrElse XDocInfo Is Nothing OrElse String.IsNullOrEmpty(XDocInfo.ExtractionClass) Then
                Return Nothing
            End If
            Dim mapping As ACResultMapping = GetResultMapping()
            If mapping Is Nothing Then
                Return Nothing
            End If
            Return (From fm In mapping.FieldMappings.Values Where Not fm.IsTable Select fm.ACFieldName).ToList()
        End Function

        ''' <summary>
        ''' Before the statistics are written: the keystrokes of the XDoc's session count as manual ones, and a
        ''' document that is done is marked completed.
        ''' </summary>
        Public Overrides Sub UpdateStatistics(ByVal setCompletedAttribute As Boolean)
            If setCompletedAttribute Then
                SetCompleted()
            End If
            If m_oXDocInfo IsNot Nothing Then
                IncrementManualKeyStrokes(m_oXDocInfo.ActiveSessionStatistics.Keystrokes)
            End If
        End Sub

#End Region

#Region "Status flags"

        Private Function GetFlag(ByVal sName As String) As Boolean
            Return GetCssValue(sName, modXML.GetUseUTF7Encoding()) = "1"
        End Function

        Private Sub SetFlag(ByVal sName As String, ByVal value As Boolean)
            SetCssValue(sName, If(value, "1", "0"), modXML.GetUseUTF7Encoding())
        End Sub

        Public Property IsClassified() As Boolean
            Get
                Return GetFlag("TM.Classified")
            End Get
            Set(ByVal value As Boolean)
                SetFlag("TM.Classified", value)
            End Set
        End Property

        Public Property IsExtracted() As Boolean
            Get
                Return GetFlag("TM.Extracted")
            End Get
            Set(ByVal value As Boolean)
                SetFlag("TM.Extracted", value)
            End Set
        End Property

        Public Property ToSeparate() As Boolean
            Get
                Return GetFlag("TM.MustBeSeparated")
            End Get
            Set(ByVal value As Boolean)
                SetFlag("TM.MustBeSeparated", value)
            End Set
        End Property

        Public Property IsValid() As Boolean
            Get
                Return GetFlag("TM.Valid")
            End Get
            Set(ByVal value As Boolean)
                SetFlag("TM.Valid", value)
            End Set
        End Property

        Public Property IsVerified() As Boolean
            Get
                Return GetFlag("TM.Verified")
            End Get
            Set(ByVal value As Boolean)
                SetFlag("TM.Verified", value)
            End Set
        End Property

        ''' <summary>
        ''' Creates the document's identifier, upper case in braces, and stores it (TM.XGUID).
        ''' </summary>
        Public Function InitGUID() As String
            Me.GUID = "{" & UCase(System.Guid.NewGuid().ToString()) & "}"
            Return m_sGUID
        End Function

        Public Property GUID() As String
            Get
                If Len(m_sGUID) = 0 Then
                    m_sGUID = GetCssValue("TM.XGUID", modXML.GetUseUTF7Encoding())
                End If
                Return m_sGUID
            End Get
            Set(ByVal value As String)
                SetCssValue("TM.XGUID", value, modXML.GetUseUTF7Encoding())
                m_sGUID = value
            End Set
        End Property

#End Region

#Region "XDoc"

        Public ReadOnly Property XDocInfo() As CscXDocInfo
            Get
                Return m_oXDocInfo
            End Get
        End Property

        ''' <summary>
        ''' Pairs the document with its XDoc: Nothing detaches it. An empty guid is replaced by a new one; the
        ''' XDoc gets it as "__DOCGUID" (and the document's unique ID, where the batch makes them available).
        ''' </summary>
        Public Sub InitXDocInfo(ByVal xDocInfo As CscXDocInfo, Optional ByRef guid As String = "")
            m_oXDocInfo = xDocInfo
            If xDocInfo Is Nothing Then
                Return
            End If
            If String.IsNullOrEmpty(guid) Then
                guid = InitGUID()
            End If
            xDocInfo.XValues.Set("__DOCGUID", guid)
            If m_oMailroomBatch.UniqueIdAvailable Then
                xDocInfo.XValues.Set("AC_UNIQUEID", UniqueID)
            End If
        End Sub

        Public Sub UnloadXDocument()
            If Not m_oXDocInfo Is Nothing Then
                m_oXDocInfo.UnloadDocument()
            End If
        End Sub

        ''' <summary>
        ''' Any exception of the base delete is swallowed.
        ''' </summary>
        Public Overloads Sub Delete()
            Try
                MyBase.Delete()
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Rejects the document in Capture and flags it in the XDoc's XValues.
        ''' </summary>
        Public Overloads Sub Reject(Optional ByVal sNote As String = "")
            MyBase.Reject(sNote)
            If Not m_oXDocInfo Is Nothing Then
                m_oXDocInfo.XValues.Set("AC_REJECTED_DOCUMENT", "1")
                m_oXDocInfo.XValues.Set("AC_REJECTED_DOCUMENT_NOTE", sNote)
            End If
        End Sub

        Public Overloads Sub Unreject()
            MyBase.Unreject()
            If Not m_oXDocInfo Is Nothing Then
                If m_oXDocInfo.XValues.ItemExists("AC_REJECTED_DOCUMENT") Then m_oXDocInfo.XValues.Delete("AC_REJECTED_DOCUMENT")
                If m_oXDocInfo.XValues.ItemExists("AC_REJECTED_DOCUMENT_NOTE") Then m_oXDocInfo.XValues.Delete("AC_REJECTED_DOCUMENT_NOTE")
            End If
        End Sub

        ''' <summary>
        ''' The result mapping of the XDoc's extraction class; Nothing without an XDoc or a mapping.
        ''' </summary>
        Public Function GetResultMapping() As ACResultMapping
            If m_oXDocInfo Is Nothing Then
                Return Nothing
            End If
            Return m_oMailroomBatch.BatchMapping.GetResultMappingByExtractionClass(m_oXDocInfo.ExtractionClass)
        End Function

        ''' <summary>
        ''' The form type follows the mapping of the XDoc's class; without class or mapping, a mapped form type
        ''' is cleared (an unmapped one set elsewhere stays). The form type is then kept as the saved one.
        ''' </summary>
        Public Sub SaveFormType()
            If m_oXDocInfo IsNot Nothing Then
                Dim ResultMap As ACResultMapping = GetResultMapping()
                If ResultMap IsNot Nothing AndAlso Len(m_oXDocInfo.ExtractionClass) > 0 Then
                    If ResultMap.FormTypeName.Length > 0 AndAlso FormTypeName <> ResultMap.FormTypeName Then
                        FormTypeName = ResultMap.FormTypeName
                    End If
                ElseIf Len(FormTypeName) > 0 AndAlso m_oMailroomBatch.BatchMapping.IsFormTypeMapped(FormTypeName) Then
                    FormTypeName = ""
                End If
                CopyFormTypeToXValue(m_oXDocInfo.XValues)
            End If
            m_SavedFormTypeName = FormTypeName
        End Sub

        Public Sub CopyFormTypeToXValue(ByVal oXValues As ICscXValues)
            oXValues.Set("AC_FORMTYPE", FormTypeName)
        End Sub

        ''' <summary>
        ''' The Capture index fields (and tables, row by row tab-separated) as XValues "AC_FIELD_name" and
        ''' "AC_TABLE_name_ROW_n", unless the batch class creates no field XValues.
        ''' </summary>
        Public Sub CopyDocumentFieldsToXValues(ByVal oXValues As ICscXValues)
            DeleteXValuesWithPrefix(oXValues, "AC_FIELD_")
            DeleteXValuesWithPrefix(oXValues, "AC_TABLE_")
            If Not m_oMailroomBatch.BatchMapping.CSS_CreateFieldXvalues Then
                Return
            End If
            For nIndex As Integer = 1 To GetFieldCount()
                Dim oField As ACIndexField = GetFieldByIndex(nIndex)
                oXValues.Set("AC_FIELD_" & oField.Name, oField.Value)
            Next
            For nIndex As Integer = 1 To GetTableCount()
                Dim oTable As ACTable = GetTableByIndex(nIndex)
                For nRow As Integer = 0 To oTable.RowCount - 1
                    Dim oRow As ACTableRow = oTable.GetRow(nRow)
                    Dim cells As New List(Of String)
                    For nField As Integer = 0 To oRow.IndexFieldCount - 1
                        cells.Add(oRow.GetFieldByIndex(nField).Value)
                    Next
                    oXValues.Set("AC_TABLE_" & oTable.Name & "_ROW_" & nRow, String.Join(vbTab, cells))
                Next
            Next
        End Sub

        Private Shared Sub DeleteXValuesWithPrefix(ByVal oXValues As ICscXValues, ByVal sPrefix As String)
            For i As Integer = oXValues.Count - 1 To 0 Step -1
                Dim sKey As String = CType(oXValues.ItemByIndex(i), ICscXValue).Key
                If sKey.StartsWith(sPrefix) Then oXValues.Delete(sKey)
            Next
        End Sub

        ''' <summary>
        ''' XValues "AC_CSS_name" (document) and "AC_CSS_PAGEn_name" (page n) that must be synchronized go back to
        ''' the custom storage strings; a malformed page key or a page beyond the count is skipped.
        ''' </summary>
        Public Sub RestoreDocumentCSSFromXValues(ByVal oXValues As ICscXValues)
            For n As Integer = 0 To oXValues.Count - 1
                Dim xValue As ICscXValue = CType(oXValues.ItemByIndex(n), ICscXValue)
                If Not xValue.MustSynchronize OrElse Not xValue.Key.StartsWith("AC_CSS_") Then Continue For
                If xValue.Key.StartsWith("AC_CSS_PAGE") Then
                    Try
                        Dim sRest As String = xValue.Key.Substring("AC_CSS_PAGE".Length)
                        Dim nPage As Integer = CInt(sRest.Substring(0, sRest.IndexOf("_")))
                        If nPage <= PageCount Then
                            Page(nPage).SetCssValue(sRest.Substring(sRest.IndexOf("_") + 1), xValue.Value, modXML.GetUseUTF7Encoding())
                        End If
                    Catch ex As Exception
                    End Try
                Else
                    SetCssValue(xValue.Key.Substring("AC_CSS_".Length), xValue.Value, modXML.GetUseUTF7Encoding())
                End If
            Next
        End Sub

        ''' <summary>Saves the document's XDocument and writes its index data to the capture batch.</summary>
        Public Sub SaveXDocument()
            Dim oXDoc As CscXDocument = m_oXDocInfo.XDocument
            HighAvailability.TryFileOperation(AddressOf oXDoc.Save)
            SaveXDocToCapture(False)
        End Sub

        ''' <summary>
        ''' Writes the XDoc's class and field values into the Capture index fields and tables (text and validity;
        ''' zone, page and confidence too unless the batch saves text only). Without a result mapping only the
        ''' form type is updated.
        ''' </summary>
        Public Sub SaveXDocToCapture(ByVal bUseBulkUpdate As Boolean)
            Dim ResultMap As ACResultMapping = GetResultMapping()
            SaveFormType()
            If ResultMap Is Nothing Then
                Return
            End If

            Dim oXDoc As CscXDocument = HighAvailability.TryFileOperation(Function() m_oXDocInfo.XDocument)
            If Len(ResultMap.ClsResultField) > 0 Then
                Dim clsField As ACIndexField = GetFieldByName(ResultMap.ClsResultField)
                clsField.Value = oXDoc.ExtractionClass
                clsField.Confidence = If(Len(oXDoc.ExtractionClass) > 0, 100, 0)
                clsField.AutoIndexed = Len(oXDoc.ExtractionClass) > 0
            End If

            ' Table cells always go through the bulk update; index fields only when asked.
            InitializeBulkUpdate()
            For fieldIndex As Integer = 0 To oXDoc.Fields.Count - 1
                Dim xField As CscXDocField = oXDoc.Fields.ItemByIndex(fieldIndex)
                Dim fm As ACFieldMapping = ResultMap.FieldMapping(xField.Name)
                If fm Is Nothing OrElse Len(fm.ACFieldName) = 0 Then Continue For
                ' Zones are kept in the resolution of the field's page.
                Dim nPage As Integer = Math.Max(xField.PageIndex, 0)
                Dim XRes As Integer = oXDoc.CDoc.Pages.ItemByIndex(Math.Min(nPage, oXDoc.CDoc.Pages.Count - 1)).XRes
                Dim YRes As Integer = oXDoc.CDoc.Pages.ItemByIndex(Math.Min(nPage, oXDoc.CDoc.Pages.Count - 1)).YRes
                If xField.FieldType = CscExtractionFieldType.cscEFT_Table Then
                    Dim tm As ACTableMapping = fm.GetTableMapping
                    Dim tbl As ACTable = GetTableByName(fm.ACFieldName)
                    If tm Is Nothing OrElse tbl Is Nothing Then Continue For
                    Dim fldTbl As CscXDocTable = xField.Table
                    For iRow As Integer = tbl.RowCount To fldTbl.Rows.Count + 1 Step -1
                        tbl.DeleteRow(iRow)
                    Next
                    For iRow As Integer = 0 To fldTbl.Rows.Count - 1
                        For col As Integer = 0 To fldTbl.Columns.Count - 1
                            Dim ColName As String = tm.GetAscentColName(fldTbl.Columns.ItemByIndex(col).Name)
                            If ColName Is Nothing Then Continue For
                            Dim cell As CscXDocTableCell = fldTbl.Rows.ItemByIndex(iRow).Cells.ItemByIndex(col)
                            Dim bCellFound As Boolean = False
                            Dim oBulkField = tbl.SetCellValue(iRow + 1, ColName, cell.Text, cell.PageIndex + 1, If(cell.Valid, 100, 0), True,
                                                              cell.Left, cell.Top, cell.Width, cell.Height, XRes, YRes, cell.Valid, bCellFound, False)
                            QueueFieldForBulkUpdate(oBulkField)
                        Next
                    Next
                Else
                    Dim indexField As ACIndexField = GetFieldByName(fm.ACFieldName)
                    If indexField Is Nothing Then Continue For
                    If bUseBulkUpdate Then
                        If m_oMailroomBatch.SaveTextOfFieldsOnly Then
                            QueueFieldForBulkUpdate(indexField.CreateFieldValueOnlyForBulkUpdate("", 1, fm.ACFieldName, xField.Text, xField.Valid, False))
                        Else
                            QueueFieldForBulkUpdate(indexField.CreateFieldForBulkUpdate("", 1, fm.ACFieldName, xField.Text, xField.PageIndex + 1, CInt(xField.Confidence * 100), True,
                                                                                        xField.Left, xField.Top, xField.Width, xField.Height, XRes, YRes, xField.Valid, False))
                        End If
                    Else
                        indexField.Value = xField.Text
                        indexField.Valid = xField.Valid
                        If Not m_oMailroomBatch.SaveTextOfFieldsOnly Then
                            indexField.SetZoneWidth(xField.Width, XRes)
                            indexField.SetZoneHeight(xField.Height, YRes)
                            indexField.SetZoneLeft(xField.Left, XRes)
                            indexField.SetZoneTop(xField.Top, YRes)
                            indexField.PageNumber = xField.PageIndex + 1
                            indexField.Confidence = CInt(xField.Confidence * 100)
                            indexField.AutoIndexed = True
                        End If
                    End If
                End If
            Next
            CommitBulkUpdate()

            SetDisplayText(Nothing)
            RestoreDocumentCSSFromXValues(m_oXDocInfo.XValues)
        End Sub

        ''' <summary>
        ''' The XDoc's display name: with a template of its class (and the XDoc loaded, the named field in the
        ''' template or none named) the template's text, else "n: text" renumbered to the position in the
        ''' folder (the text is the earlier one, or the form type). True when the name changed.
        ''' </summary>
        Public Function SetDisplayText(ByVal UpdatedFieldName As String) As Boolean
            If m_oXDocInfo Is Nothing Then
                Return False
            End If
            Dim templates As SortedList(Of String, String) = m_oMailroomBatch.BatchMapping.GetDisplayTextTemplatesPerClass()
            Dim sText As String
            If templates.ContainsKey(m_oXDocInfo.ExtractionClass) AndAlso m_oXDocInfo.IsDocumentLoaded AndAlso
               (String.IsNullOrEmpty(UpdatedFieldName) OrElse templates(m_oXDocInfo.ExtractionClass).Contains("[" & UpdatedFieldName & "]")) Then
                sText = DisplayText.GetDisplayTextForDocument(templates(m_oXDocInfo.ExtractionClass), m_oXDocInfo, False)
            Else
                sText = m_oXDocInfo.Displayname
                Dim nColon As Integer = sText.IndexOf(":"c)
                sText = If(nColon >= 0 AndAlso sText.Length > nColon + 2, sText.Substring(nColon + 2), FormTypeName)
                sText = (m_oXDocInfo.IndexInFolder + 1).ToString() & ": " & sText
            End If
            If sText <> m_oXDocInfo.Displayname Then
                m_oXDocInfo.Displayname = sText
                Return True
            End If
            Return False
        End Function

#End Region

    End Class

End Namespace
