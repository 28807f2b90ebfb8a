' Prepares a document for online training by first excluding every locator and subfield from
' training, then re-enabling only those that the class's fields lead to. For each document field
' whose class field has an assigned locator (looked up through parent classes when the field is
' derived), GetTrainableSrcLocators walks back through the locator's input locators until it finds
' ones whose extraction method supports training. Table fields copy their rows, cells and
' line-item template into the first such locator. Other fields shown in the training dialog copy
' their words, geometry, keywords and neighbor gaps into the matching locator subfields.
' UpdateLocTypeInfo stamps a type string from the extraction method on the field.
Imports Galtarix.Cascade
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Public Module modOnlineTraining

    'Locator Name (English Names are hard-coded in Locator module script):

    Public Const OLD_INVOICEDATE_LOC_NAME As String = "Dates"
    Public Const OLD_INVOICEORDER_LOC_NAME As String = "Order"
    Public Const OLD_INVOICEORDER_LOC_NAME1 As String = "Orders"
    Public Const OLD_INVOICEAMOUNT_LOC_NAME As String = "Amounts"

    ''' <summary>
    ''' Sets SuppressTraining property on locator and subfields
    ''' Selects locators for fields, which assigned fields should be trained
    ''' For tables copies TableModelName and column information to locators
    ''' </summary>
    ''' <param name="XDoc">xDoc instance</param>
    ''' <param name="oClass">current class</param>
    Public Sub SetupTrainingSubfields(ByVal XDoc As Cascade.XDoc.CscXDocument, ByVal oClass As Cascade.Project.CscClass)
        Dim subFieldCount As Integer
        Dim locName As String
        Dim locIdx As Integer
        Dim subFieldIdx As Integer
        Dim locatorCount As Integer

        With oClass
            ' The loops below read XDoc.Locators, so the document's locator collection is set up
            ' from the class before anything else.
            .InitializeXDocLocators(XDoc)
            locatorCount = .Locators.Count

            ' First mark all locators and subfields:

            For locIdx = 0 To locatorCount - 1
                With XDoc.Locators.ItemByIndex(locIdx)
                    .SuppressTraining = True
                    subFieldCount = .SubFields.Count
                    For subFieldIdx = 0 To subFieldCount - 1
                        .SubFields.ItemByIndex(subFieldIdx).SuppressTraining = True
                    Next
                End With
            Next

            ' Now activate all relevant ones:

            For locIdx = 0 To XDoc.Fields.Count - 1

                locName = XDoc.Fields.ItemByIndex(locIdx).Name
                ' A document field with no same-named class field contributes nothing, so the
                ' locators it might feed stay suppressed.
                If .Fields.ItemExists(locName) Then

                    Dim oFieldDef As CscFieldDef = .Fields.ItemByName(locName)

                    ' Table fields train through the locator's table rather than through
                    ' subfields, and they are handled without checking ShowInTrainingDialog.
                    If oFieldDef.FieldType = CscExtractionFieldType.Table Then
                        Dim FoundLocator As LocatorInfo = GetAssignedLocator(oClass, locIdx)

                        If Not FoundLocator Is Nothing AndAlso Len(FoundLocator.Name) > 0 Then

                            ' Get all training-active locators:
                            Dim SubFieldNames As New List(Of LocatorInfo)
                            ' Passing True for bRootLocatorIsTable keeps only locators whose
                            ' method has a TableModelName; if none qualify the list stays empty
                            ' and this field activates nothing.
                            GetTrainableSrcLocators(oClass, FoundLocator.Name, FoundLocator.SubFieldName, True, SubFieldNames, True)

                            If SubFieldNames.Count <> 0 Then

                                ' activate training for this locator and all its descendant locators/subfields (see previous call).

                                Dim Locator As CscXDocField
                                ' Only the first collected locator is used for a table; any
                                ' further trainable sources found by the walk are ignored here.
                                If XDoc.Locators.Exists(SubFieldNames(0).Name) Then ' this also works for a Table locator. Subfields will not be active in this case.
                                    Locator = XDoc.Locators.ItemByName(SubFieldNames(0).Name)
                                Else
                                    ' The whole setup stops here rather than skipping the field,
                                    ' so later fields are not processed either.
                                    Throw New Exception("Internal error 13 table")
                                End If
                                Dim LocatorType As LocatorInfo = SubFieldNames(0) ' Root will (A) at least exist or (B) not have subfields, if locator is of a subfield.
                                Dim LocatorDef As CscLocatorDef = .Locators(SubFieldNames(0).Name)
                                ' Stamps the document field's LocatorType from the locator's
                                ' extraction method; with no subfield name this is just the method
                                ' name.
                                UpdateLocTypeInfo(XDoc.Fields.ItemByIndex(locIdx), LocatorType, LocatorDef)


                                Dim OldTable As Galtarix.Cascade.XDoc.CscXDocTable
                                OldTable = Locator.Table
                                ' Rows and template cells are appended to whatever the locator
                                ' table already holds.
                                CopyFieldTableToLocatorTable(XDoc.Fields.ItemByIndex(locIdx).Table, OldTable, oFieldDef.TableModelName)
                                ' Only the locator's own flag is set, taken from the field, so a
                                ' field marked as not to be trained leaves its table locator
                                ' suppressed.
                                Locator.SuppressTraining = XDoc.Fields.ItemByIndex(locIdx).SuppressTraining '(F) Fields should not be exported by training, only locators.
                            End If
                        End If
                    Else
                        ' Non-table fields only take part when their class definition is shown in
                        ' the training dialog.
                        If oFieldDef.ShowInTrainingDialog Then
                            Dim FoundLocator As LocatorInfo = GetAssignedLocator(oClass, locIdx)
                            If Not FoundLocator Is Nothing AndAlso Len(FoundLocator.Name) > 0 Then
                                ' A field with a table model makes the walk below require a
                                ' TableModelName on each trainable locator, just as for table
                                ' fields.
                                Dim bFieldHasTable As Boolean = Len(.Fields.Item(locIdx).TableModelName) > 0

                                ' Get all training-active locators:
                                Dim SubFieldNames As New List(Of LocatorInfo)
                                GetTrainableSrcLocators(oClass, FoundLocator.Name, FoundLocator.SubFieldName, True, SubFieldNames, bFieldHasTable)

                                ' Unlike the table case, every trainable source receives the
                                ' field's data. UpdateLocTypeInfo writes the same document field
                                ' on each pass, so the field ends with the type written by the
                                ' last entry that writes one.
                                For i As Integer = 0 To SubFieldNames.Count - 1
                                    Dim CurLoc As LocatorInfo = SubFieldNames(i)

                                    ' activate training for this locator and all its descendant locators/subfields (see previous call).
                                    Dim Locator As CscXDocField
                                    If XDoc.Locators.Exists(CurLoc.Name) Then
                                        Locator = XDoc.Locators.ItemByName(CurLoc.Name)
                                    Else
                                        Throw New System.Exception("Internal error 13")
                                    End If
                                    Dim LocatorDef As CscLocatorDef = .Locators(CurLoc.Name)
                                    UpdateLocTypeInfo(XDoc.Fields.ItemByIndex(locIdx), CurLoc, LocatorDef)
                                    ' An entry for a whole locator (empty SubFieldName) only gets
                                    ' its type stamped; data is copied only when the named
                                    ' subfield exists in the locator definition. The document
                                    ' locator's own SuppressTraining stays True from phase one, so
                                    ' training is enabled at subfield level through the flag
                                    ' copied from the field.
                                    If Len(CurLoc.SubFieldName) > 0 AndAlso LocatorDef.SubFieldNameExists(CurLoc.SubFieldName) Then
                                        Dim SubField As Galtarix.Cascade.XDoc.CscXDocSubField
                                        SubField = Locator.SubFields.ItemByName(CurLoc.SubFieldName)
                                        CopyFieldToSubField(XDoc.Fields.ItemByIndex(locIdx), SubField, XDoc)
                                    End If
                                Next
                            End If
                        End If
                    End If
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Returns locator's index by LocatorTypeName and LocatorSubType values.
    ''' </summary>
    ''' <param name="oXDoc">Instance of xDoc</param>
    ''' <param name="LocatorTypeName">Locator name</param>
    ''' <param name="LocatorSubType">Sub type name</param>
    ''' <param name="DefLocName">Default locator name if locator is not found</param>
    ''' <returns>Locator index</returns>
    Public Function GetLocatorIndexByTypeAndName(ByVal oXDoc As Cascade.XDoc.CscXDocument, _
                                           ByVal LocatorTypeName As String, _
                                           ByVal LocatorSubType As String, _
                                           ByVal DefLocName As String) As Integer
        Dim bLocatorHasType As Boolean = False
        Dim LocatorIndex As Integer
        Dim strLocatorType As String

        ' With a subtype the key becomes "Type:Sub", e.g. type "Amount" and subtype "Net" give
        ' "Amount:Net"; the comparison below is an exact string match.
        If Len(LocatorSubType) > 0 Then
            strLocatorType = String.Format("{0}:{1}", LocatorTypeName, LocatorSubType)
        Else
            strLocatorType = LocatorTypeName
        End If
        ' The first locator whose LocatorType equals the key wins, so a later locator with the
        ' same type is never returned.
        For LocatorIndex = 0 To oXDoc.Locators.Count - 1
            If Len(oXDoc.Locators.ItemByIndex(LocatorIndex).LocatorType) > 0 Then
                bLocatorHasType = True
                If oXDoc.Locators.ItemByIndex(LocatorIndex).LocatorType = strLocatorType Then
                    Return LocatorIndex
                End If
            End If
        Next LocatorIndex
        ' The default name is consulted only when no locator has any LocatorType at all; if some
        ' are typed but none match, -1 is returned even when DefLocName exists.
        If Not bLocatorHasType Then
            If Len(DefLocName) > 0 AndAlso oXDoc.Locators.Exists(DefLocName) Then
                Return oXDoc.Locators.ItemByName(DefLocName).Index
            End If
        End If
        ' -1 means no type match and no usable default.
        Return -1
    End Function

    ''' <summary>
    ''' Returns old Invoce date locator name
    ''' </summary>
    Public Function GetOldInvoiceLocName() As String
        Return OLD_INVOICEDATE_LOC_NAME
    End Function

    ''' <summary>
    ''' Returns old PurchaseOrder date locator name
    ''' </summary>
    Public Function GetOldOrderDateLocName1() As String
        Return OLD_INVOICEORDER_LOC_NAME
    End Function

    ''' <summary>
    ''' Returns the old Purchase order date (plural form) locator name. this version changed with an "s" at the end 
    ''' </summary>
    Public Function GetOldOrderDateLocName2() As String
        Return OLD_INVOICEORDER_LOC_NAME1
    End Function

    ''' <summary>
    ''' Returns old Amount locator name
    ''' </summary>
    Public Function GetOldAmountLocName() As String
        Return OLD_INVOICEAMOUNT_LOC_NAME
    End Function

    ''' <summary>
    ''' Returns whether the extraction method of the locator supports character information.
    ''' </summary>
    ''' <param name="oClass">Current class</param>
    ''' <param name="sLocator">Locator name</param>
    ''' <param name="bRecursive">True if we are looking for scan over class hierarchy</param>
    ''' <returns>boolean</returns>
    Public Function InternalGetIfSupportCharacterInfo(ByVal oClass As CscClass, ByVal sLocator As String, ByVal bRecursive As Boolean) As Boolean
        Dim locatorDef As CscLocatorDef = Nothing
        Dim locatorMethod As ICscExtractionMethod
        ' An empty or missing name returns False without touching the class.
        If IsNothing(sLocator) Or sLocator = "" Then
            Return False
        End If
        ' The lookup may climb to parent classes when bRecursive is True; finding no method also
        ' gives False.
        locatorMethod = InternalGetLocMethod(oClass, sLocator, bRecursive, locatorDef)
        If IsNothing(locatorMethod) Then
            Return False
        End If
        Return locatorMethod.SupportCharacterInfo
    End Function

    ''' <summary>
    ''' Pairs a locator name with an optional subfield name; an empty SubFieldName means the locator
    ''' as a whole, which is how UpdateLocTypeInfo and SetupTrainingSubfields treat it.
    ''' </summary>
    Public Class LocatorInfo
        Public Name As String
        Public SubFieldName As String
    End Class

    ''' <summary>
    ''' Returns trainable source locators
    ''' Recursive scan through source locators is implemented, collects locators which have sub fields supported by training
    ''' (especially important if locator has functions supporting training on itself).
    ''' </summary>
    ''' <param name="oClass">Current class</param>
    ''' <param name="sLocatorName">Locator name</param>
    ''' <param name="sLocatorSubFieldName">Sub field name for locator</param>
    ''' <param name="bRecursive">True if we are looking for scan over class hierarchy</param>
    ''' <param name="oLocatorSubFieldNames">List of locators which supports training and belongs to sLocatorName</param>
    ''' <param name="bRootLocatorIsTable">True if the root locator (sLocatorName) is a table locator</param>
    Public Sub GetTrainableSrcLocators(ByVal oClass As Cascade.Project.CscClass, _
                                       ByVal sLocatorName As String, _
                                       ByVal sLocatorSubFieldName As String, _
                                       ByVal bRecursive As Boolean, _
                                       ByRef oLocatorSubFieldNames As List(Of LocatorInfo), _
                                       ByVal bRootLocatorIsTable As Boolean)
        Dim oLocatorInfo As LocatorInfo
        Dim oSourceLocatorDef As CscLocatorDef = Nothing
        Dim oLocatorMethod As ICscExtractionMethod
        Dim bSupportsTraining As Boolean
        Dim iSrcLoc As Integer
        Dim strSrcLoc As String
        Dim strSrcSubFieldName As String

        ' The list is appended to across the recursion, so a Nothing list is replaced once here
        ' and then shared by every nested call.
        If oLocatorSubFieldNames Is Nothing Then
            oLocatorSubFieldNames = New List(Of LocatorInfo)
        End If
        ' bSupportsTraining is cleared only when the method had to be borrowed from a parent
        ' class; such a locator is never listed itself, only searched for trainable inputs.
        bSupportsTraining = True
        oLocatorMethod = InternalGetLocMethod(oClass, sLocatorName, bRecursive, oSourceLocatorDef)
        If oLocatorMethod Is Nothing AndAlso Not bRecursive Then
            ' The only way to get here are derived locators with no own training method.
            oLocatorMethod = InternalGetLocMethod(oClass, sLocatorName, True, oSourceLocatorDef)
            bSupportsTraining = False
        End If
        If Not oLocatorMethod Is Nothing AndAlso Not oSourceLocatorDef Is Nothing Then
            ' Defaults to 0, so a missing or unknown subfield name asks the method about its first
            ' subfield.
            Dim iSubFieldInLocatorDefIndex As Integer = 0

            ' find for subfield name
            If Len(sLocatorSubFieldName) > 0 Then
                Dim i As Integer
                For i = 0 To oSourceLocatorDef.SubFieldCount - 1
                    If oSourceLocatorDef.SubFieldName(i) = sLocatorSubFieldName Then
                        iSubFieldInLocatorDefIndex = i
                        Exit For
                    End If
                Next i
            End If

            ' And binds tighter than Or, so the table test reads (root is table and method has a
            ' TableModelName) or root is not a table. E.g. for a table root whose method has no
            ' TableModelName, the locator is not listed and its inputs are searched instead.
            If bSupportsTraining _
                AndAlso oLocatorMethod.SupportTraining(iSubFieldInLocatorDefIndex) _
                    AndAlso (bRootLocatorIsTable And Len(oLocatorMethod.TableModelName) > 0 _
                             Or Not bRootLocatorIsTable) Then
                oLocatorInfo = New LocatorInfo()
                oLocatorInfo.Name = sLocatorName
                oLocatorInfo.SubFieldName = sLocatorSubFieldName
                oLocatorSubFieldNames.Add(oLocatorInfo)
            Else
                ' Descends depth-first into each input locator of the chosen subfield in input
                ' order, so the list follows that traversal; nothing removes duplicates, so a
                ' source reached by two paths is listed twice.
                For iSrcLoc = 0 To oLocatorMethod.GetInputLocatorCount(iSubFieldInLocatorDefIndex) - 1
                    strSrcSubFieldName = String.Empty
                    strSrcLoc = oLocatorMethod.GetInputLocator(iSubFieldInLocatorDefIndex, iSrcLoc, strSrcSubFieldName)
                    ' Empty input names are skipped; each source carries its own subfield name
                    ' into the recursion, while bRecursive and the table flag pass unchanged.
                    If Len(strSrcLoc) > 0 Then
                        ' Check source locator recursively:
                        GetTrainableSrcLocators(oClass, strSrcLoc, strSrcSubFieldName, bRecursive, oLocatorSubFieldNames, bRootLocatorIsTable)
                    End If
                Next iSrcLoc
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resolves a locator's extraction method, climbing ParentClass only while bRecursive is set
    ''' and the definition is marked Derived with no method of its own. oLocDef is overwritten at
    ''' each level, so on success it holds the definition that owns the returned method; it can also
    ''' be left set when Nothing is returned.
    ''' </summary>
    Private Function InternalGetLocMethod(ByVal oClass As CscClass, ByVal sLocator As String, ByVal bRecursive As Boolean, ByRef oLocDef As CscLocatorDef) As ICscExtractionMethod
        Dim oExtrMethod As ICscExtractionMethod

        ' Reaching the top of the class chain ends the search with Nothing.
        If oClass Is Nothing Then
            Return Nothing
        End If
        If oClass.Locators.ItemExists(sLocator) Then
            oLocDef = oClass.Locators.ItemByName(sLocator)
            oExtrMethod = oLocDef.LocatorMethod
            If Not oExtrMethod Is Nothing Then
                Return oExtrMethod
            ElseIf bRecursive AndAlso oLocDef.Derived Then
                Return InternalGetLocMethod(oClass.ParentClass, sLocator, bRecursive, oLocDef)
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Return complete assigned locator name if found or "" exists in field properties. May look for locator
    ''' in base class if its not set in the derived class.
    ''' </summary>
    ''' <param name="oClass">Current class</param>
    ''' <param name="FieldIndex">Field index in class</param>
    ''' <returns>LocatorInfo</returns>
    Public Function GetAssignedLocator(ByVal oClass As CscClass, ByVal FieldIndex As Integer) As LocatorInfo
        Dim FieldDef As CscFieldDef

        If oClass Is Nothing Then
            Return Nothing
        End If
        FieldDef = oClass.Fields(FieldIndex)
        ' While the field has no locator and is marked Derived, the same field index is looked up
        ' in the parent class; a non-derived field without a locator, or running out of parent
        ' classes, gives Nothing.
        If Len(FieldDef.Locator) > 0 Then
            Dim TmpLocatorInfo As New LocatorInfo()
            TmpLocatorInfo.SubFieldName = FieldDef.LocatorSubField
            TmpLocatorInfo.Name = FieldDef.Locator
            Return TmpLocatorInfo
        ElseIf FieldDef.Derived Then
            Return GetAssignedLocator(oClass.ParentClass, FieldIndex)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Set LocatorType property for locator
    ''' </summary>
    ''' <param name="oXDocField">Instance of xDoc field</param>
    ''' <param name="oLocatorInfo">Locator information</param>
    ''' <param name="oLocDef">Instance of definition of locator</param>
    Friend Sub UpdateLocTypeInfo(ByVal oXDocField As CscXDocField, ByVal oLocatorInfo As LocatorInfo, ByVal oLocDef As CscLocatorDef)
        Dim strSubTypeName As String
        Dim strTypeName As String
        Dim iSubFieldIdx As Integer
        Dim strSubField As String
        Dim oExtractionMethod As ICscExtractionMethod

        ' Without an extraction method the field's LocatorType is left as it was.
        oExtractionMethod = oLocDef.LocatorMethod
        If oExtractionMethod Is Nothing Then
            Return
        End If
        strTypeName = oExtractionMethod.Name
        strSubTypeName = oExtractionMethod.GetSubTypeName
        strSubField = oLocatorInfo.SubFieldName
        If Len(strSubField) = 0 Then
            ' This locator is not for a subfield - set the type name:
            oXDocField.LocatorType = strTypeName

        Else
            ' Get the index of the subfield:
            iSubFieldIdx = -1
            ' Finds the subfield's position in the definition; e.g. method name "Amount", subfield
            ' at index 2 and subtype "Net" give "Amount:2:Net", or "Amount:2" without a subtype.
            For i As Integer = 0 To oLocDef.SubFieldCount - 1
                If strSubField = oLocDef.SubFieldName(i) Then
                    iSubFieldIdx = i
                    Exit For
                End If
            Next
            ' An unknown subfield name leaves LocatorType unchanged.
            If iSubFieldIdx > -1 Then
                If Len(strSubTypeName) > 0 Then
                    oXDocField.LocatorType = String.Format("{0}:{1}:{2}", strTypeName, iSubFieldIdx.ToString, strSubTypeName)

                Else
                    oXDocField.LocatorType = String.Format("{0}:{1}", strTypeName, iSubFieldIdx.ToString)

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Makes the subfield mirror the field for training. Words are appended to any already there;
    ''' text, position and the suppression flag are copied; neighbor gaps are measured from the
    ''' page; keywords are rebuilt.
    ''' </summary>
    Private Sub CopyFieldToSubField(ByVal Field As Galtarix.Cascade.XDoc.CscXDocField, ByVal Subfield As Galtarix.Cascade.XDoc.CscXDocSubField, ByVal XDoc As CscXDocument)
        Dim i As Integer
        Dim keyword As Galtarix.Cascade.XDoc.CscXDocKeyword

        For i = 0 To Field.Words.Count - 1
            Subfield.Words.Append(Field.Words.ItemByIndex(i))
        Next

        ' The Field-properties
        Subfield.Text = Field.Text
        Subfield.Left = Field.Left
        Subfield.Top = Field.Top
        Subfield.Width = Field.Width
        Subfield.Height = Field.Height
        Subfield.PageIndex = Field.PageIndex
        Subfield.SuppressTraining = Field.SuppressTraining

        ' Reads the field's rectangle from the page and may set MaxGapLeft/MaxGapRight; when it
        ' returns early, the subfield's gaps are left untouched.
        GetMaxGapsToNeighborWords(Field, Subfield, XDoc)

        ' Confidence is all-or-nothing: 1 when the field has text, a positive width and a page,
        ' otherwise 0. And evaluates all three tests.
        If Len(Field.Text) > 0 And Field.Width > 0 And Field.PageIndex >= 0 Then
            Subfield.Confidence = 1.0#
        Else
            Subfield.Confidence = 0.0#
        End If
        Dim iKeyword As Integer
        ' Unlike Words, keywords are cleared first, and each copy carries only the WordId of the
        ' original.
        Subfield.Keywords.Clear()
        Subfield.KeywordState = Field.KeywordState
        Dim iLastKeyword As Integer = Field.Keywords.Count - 1
        For iKeyword = 0 To iLastKeyword
            keyword = New Galtarix.Cascade.XDoc.CscXDocKeywordClass
            keyword.WordId = Field.Keywords(iKeyword).WordId
            Subfield.Keywords.Add(keyword)
        Next iKeyword
    End Sub

    ''' <summary>
    ''' Copies a field table into a locator table in three parts: each row is appended with its
    ''' cells' values and geometry, then the line-item template's settings and per-line optional
    ''' flags are copied, then one new master cell template is added per column. Rows and master
    ''' cells are appended, so any already in the locator table stay ahead of the copies.
    ''' </summary>
    Private Sub CopyFieldTableToLocatorTable(ByVal oFieldTable As Galtarix.Cascade.XDoc.CscXDocTable, ByVal oLocatorTable As Galtarix.Cascade.XDoc.CscXDocTable, ByVal TableModelName As String)

        For iRow As Integer = 0 To oFieldTable.Rows.Count - 1
            Dim NewRow As Galtarix.Cascade.XDoc.CscXDocTableRow = oLocatorTable.Rows.Append

            For iCell As Integer = 0 To oFieldTable.Rows.ItemByIndex(iRow).Cells.Count - 1
                ' Relies on the newly appended row already holding a cell at each index the source
                ' row has.
                Dim Cell As Galtarix.Cascade.XDoc.CscXDocTableCell = NewRow.Cells.ItemByIndex(iCell)
                Cell.DateFormatted = oFieldTable.Rows.ItemByIndex(iRow).Cells.ItemByIndex(iCell).DateFormatted
                Cell.DateValue = oFieldTable.Rows.ItemByIndex(iRow).Cells.ItemByIndex(iCell).DateValue
                Cell.DoubleFormatted = oFieldTable.Rows.ItemByIndex(iRow).Cells.ItemByIndex(iCell).DoubleFormatted
                Cell.DoubleTag = oFieldTable.Rows.ItemByIndex(iRow).Cells.ItemByIndex(iCell).DoubleTag
                Cell.DoubleValue = oFieldTable.Rows.ItemByIndex(iRow).Cells.ItemByIndex(iCell).DoubleValue
                Cell.ErrorDescription = oFieldTable.Rows.ItemByIndex(iRow).Cells.ItemByIndex(iCell).ErrorDescription
                Cell.ExtractionConfident = oFieldTable.Rows.ItemByIndex(iRow).Cells.ItemByIndex(iCell).ExtractionConfident
                Cell.ForcedValid = oFieldTable.Rows.ItemByIndex(iRow).Cells.ItemByIndex(iCell).ForcedValid
                Cell.ForcedValidDescription = oFieldTable.Rows.ItemByIndex(iRow).Cells.ItemByIndex(iCell).ForcedValidDescription
                Cell.FormattingFailed = oFieldTable.Rows.ItemByIndex(iRow).Cells.ItemByIndex(iCell).FormattingFailed
                Cell.Height = oFieldTable.Rows.ItemByIndex(iRow).Cells.ItemByIndex(iCell).Height
                Cell.Left = oFieldTable.Rows.ItemByIndex(iRow).Cells.ItemByIndex(iCell).Left
                Cell.LongTag = oFieldTable.Rows.ItemByIndex(iRow).Cells.ItemByIndex(iCell).LongTag
                Cell.Modified = oFieldTable.Rows.ItemByIndex(iRow).Cells.ItemByIndex(iCell).Modified
                Cell.PageIndex = oFieldTable.Rows.ItemByIndex(iRow).Cells.ItemByIndex(iCell).PageIndex
                Cell.Text = oFieldTable.Rows.ItemByIndex(iRow).Cells.ItemByIndex(iCell).Text
                Cell.TextlineIndexEnd = oFieldTable.Rows.ItemByIndex(iRow).Cells.ItemByIndex(iCell).TextlineIndexEnd
                Cell.TextlineIndexStart = oFieldTable.Rows.ItemByIndex(iRow).Cells.ItemByIndex(iCell).TextlineIndexStart
                Cell.Top = oFieldTable.Rows.ItemByIndex(iRow).Cells.ItemByIndex(iCell).Top
                Cell.Valid = oFieldTable.Rows.ItemByIndex(iRow).Cells.ItemByIndex(iCell).Valid
                Cell.Width = oFieldTable.Rows.ItemByIndex(iRow).Cells.ItemByIndex(iCell).Width
                Cell.GCID = oFieldTable.Rows.ItemByIndex(iRow).Cells.ItemByIndex(iCell).GCID
            Next

            ' Row-level properties are copied after the cells.
            NewRow.CopyProps(oFieldTable.Rows.ItemByIndex(iRow))
        Next

        oLocatorTable.LineItemTemplate.FixedNumberOfLines = oFieldTable.LineItemTemplate.FixedNumberOfLines
        oLocatorTable.LineItemTemplate.Height = oFieldTable.LineItemTemplate.Height
        oLocatorTable.LineItemTemplate.Left = oFieldTable.LineItemTemplate.Left
        oLocatorTable.LineItemTemplate.ManyComments = oFieldTable.LineItemTemplate.ManyComments
        oLocatorTable.LineItemTemplate.Page = oFieldTable.LineItemTemplate.Page
        oLocatorTable.LineItemTemplate.Top = oFieldTable.LineItemTemplate.Top
        oLocatorTable.LineItemTemplate.Width = oFieldTable.LineItemTemplate.Width

        ' The line count is set before the loop below, so each index passed to SetLineOptional
        ' exists.
        oLocatorTable.LineItemTemplate.SetLineCount(oFieldTable.LineItemTemplate.GetLineCount)

        For iLine As Integer = 0 To oFieldTable.LineItemTemplate.GetLineCount - 1
            oLocatorTable.LineItemTemplate.SetLineOptional(iLine, oFieldTable.LineItemTemplate.IsLineOptional(iLine))
        Next

        For iColumn As Integer = 0 To oFieldTable.LineItemTemplate.MasterCells.Count - 1
            Dim oNewTemplate As Galtarix.Cascade.XDoc.CscXDocTableCellTemplate = New Galtarix.Cascade.XDoc.CscXDocTableCellTemplateClass()
            oNewTemplate.CellType = oFieldTable.LineItemTemplate.MasterCells.ItemByIndex(iColumn).CellType
            oNewTemplate.FixedNumberOfLines = oFieldTable.LineItemTemplate.MasterCells.ItemByIndex(iColumn).FixedNumberOfLines
            oNewTemplate.GCID = oFieldTable.LineItemTemplate.MasterCells.ItemByIndex(iColumn).GCID
            oNewTemplate.Height = oFieldTable.LineItemTemplate.MasterCells.ItemByIndex(iColumn).Height
            oNewTemplate.Left = oFieldTable.LineItemTemplate.MasterCells.ItemByIndex(iColumn).Left
            oNewTemplate.MaxNumberOfLines = oFieldTable.LineItemTemplate.MasterCells.ItemByIndex(iColumn).MaxNumberOfLines
            oNewTemplate.MinNumberOfLines = oFieldTable.LineItemTemplate.MasterCells.ItemByIndex(iColumn).MinNumberOfLines
            oNewTemplate.NumericRatio = oFieldTable.LineItemTemplate.MasterCells.ItemByIndex(iColumn).NumericRatio
            oNewTemplate.[Optional] = oFieldTable.LineItemTemplate.MasterCells.ItemByIndex(iColumn).[Optional]
            oNewTemplate.StartLine = oFieldTable.LineItemTemplate.MasterCells.ItemByIndex(iColumn).StartLine
            oNewTemplate.Top = oFieldTable.LineItemTemplate.MasterCells.ItemByIndex(iColumn).Top
            oNewTemplate.Type = oFieldTable.LineItemTemplate.MasterCells.ItemByIndex(iColumn).Type
            oNewTemplate.Width = oFieldTable.LineItemTemplate.MasterCells.ItemByIndex(iColumn).Width
            oLocatorTable.LineItemTemplate.MasterCells.Append(oNewTemplate)
        Next

        ' Initialized is copied last, after the template has been filled in.
        oLocatorTable.LineItemTemplate.Initialized = oFieldTable.LineItemTemplate.Initialized

    End Sub

    ''' <summary>
    ''' Measures the free space between the field's words and the nearest words outside it on the
    ''' same text line, minus 5, and stores it in MaxGapRight/MaxGapLeft. It sets nothing when the
    ''' page index is out of range, the rectangle holds no words, or the kept words are not in
    ''' left-to-right order.
    ''' </summary>
    Private Sub GetMaxGapsToNeighborWords(ByVal field As Cascade.XDoc.CscXDocField, ByVal subfield As Galtarix.Cascade.XDoc.CscXDocSubField, ByVal xDoc As Cascade.XDoc.CscXDocument)
        Dim WordL, WordR As Galtarix.Cascade.XDoc.CscXDocWord
        Dim i As Integer
        Dim Words As Galtarix.Cascade.XDoc.CscXDocWords
        Dim line As Integer
        Dim left As Integer

        If field.PageIndex < 0 OrElse field.PageIndex >= xDoc.Pages.Count Then
            Return
        End If

        Words = xDoc.GetWordsInRect(field.PageIndex, field.Left, field.Top, field.Width, field.Height)
        If Words.Count = 0 Then
            Return
        End If

        ' shuffle out out-of-line words
        line = Words.ItemByIndex(0).LineIndex
        For i = Words.Count - 1 To 1 Step -1
            If Words.ItemByIndex(i).LineIndex <> line Then
                Words.Remove(i)
            End If
        Next

        ' shuffle out out-of-order words
        left = Words.ItemByIndex(0).Left
        ' A word lying left of its predecessor means the first and last words would not be the
        ' outermost ones, so both gaps are left unset.
        For i = 1 To Words.Count - 1
            If Words.ItemByIndex(i).Left < left Then
                Return
            End If
            left = Words.ItemByIndex(i).Left
        Next

        ' determine gap to next word right of field
        WordR = Words.ItemByIndex(Words.Count - 1)
        ' line is the first word's LineIndex and is used directly as the TextLines index; a right
        ' gap exists only if the last kept word is not the line's last word.
        If WordR.IndexInTextLine < xDoc.TextLines.ItemByIndex(line).Words.Count - 1 Then
            Dim WordNext As Galtarix.Cascade.XDoc.CscXDocWord = xDoc.TextLines.ItemByIndex(line).Words.ItemByIndex(WordR.IndexInTextLine + 1)
            ' E.g. last word at Left 100 with Width 60 and the next word at Left 200 gives 200 -
            ' 160 - 5 = 35; words 3 units apart give -2, which is clamped to 0.
            subfield.MaxGapRight = Math.Max(0, WordNext.Left - (WordR.Left + WordR.Width) - 5)
        End If

        ' determine gap to next word left of field
        WordL = Words.ItemByIndex(0)
        ' The first word of a line has no left neighbor, so MaxGapLeft then keeps its previous
        ' value.
        If WordL.IndexInTextLine > 0 Then
            Dim WordPrev As Galtarix.Cascade.XDoc.CscXDocWord = xDoc.TextLines.ItemByIndex(line).Words.ItemByIndex(WordL.IndexInTextLine - 1)
            subfield.MaxGapLeft = Math.Max(0, WordL.Left - (WordPrev.Left + WordPrev.Width) - 5)
        End If

    End Sub
End Module
