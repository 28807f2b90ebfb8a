Imports Galtarix.Locator
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.InvoiceLoc

Public Module modInvoiceTraining

#Region "Declarations"

    Private m_oResMgr As New System.Resources.ResourceManager("Galtarix.ProjectExtension.modInvoiceTraining_lng", GetType(modInvoiceTraining).Module.Assembly)

#End Region

#Region "Helper"

    ' The names that a new invoice project gives its base class and its standard locators.
    Private Const INVOICE_BASE_CLASS_NAME As String = "Invoice"

    Private Function GetInvoiceBaseClassName() As String
        Return INVOICE_BASE_CLASS_NAME
    End Function

    Private Function GetStdInvoiceLocName() As String
        Return "InvoiceLocator"
    End Function

    Private Function GetStdOrderDateLocName() As String
        Return "OrderLocator"
    End Function

    Private Function GetStdAmountLocName() As String
        Return "AmountLocator"
    End Function

    ''' <summary>
    ''' Inserts a new dictionary to the project.
    ''' </summary>
    ''' <param name="oProject">project object.</param>
    ''' <param name="DictName">name of dictionary to import.</param>
    ''' <param name="DictPath">path to dictionary to import.</param>
    ''' <returns>true on success / false otherwise.</returns>
    ''' <remarks></remarks>
    Private Function InsertDictionary(ByVal oProject As CscProject, _
                                      ByVal DictName As String, _
                                      ByVal DictPath As String, _
                                      ByVal bHaveReplaceValues As Boolean) As Boolean
        Dim oNewDict As CscDictionary = Nothing
        Dim bFileExists As Boolean = IO.File.Exists(DictPath)

        If bFileExists Then
            oNewDict = New CscDictionaryClass
            oNewDict.Name = DictName
            oNewDict.ImportFilename = DictPath
            oNewDict.HaveReplaceValues = bHaveReplaceValues
            oProject.Dictionaries.Add(oNewDict)
            oNewDict.ImportDictionary()
            Return True
        End If
        Return False
    End Function

#End Region

#Region "Project Setup-Methods"

    ''' <summary>
    ''' Sets up the formatter and validators.
    ''' </summary>
    ''' <param name="oProject">the project object.</param>
    ''' <param name="oInvoiceSettings">wizard settings.</param>
    ''' <remarks>
    ''' Given strings could be localized.
    ''' </remarks>
    Public Sub SetupFormatterAndValidation(ByVal oProject As CscProject, _
                                           ByVal oInvoiceSettings As clsInvoiceOptions)

        Dim MonthDictAvailable As Boolean
        Dim MonthDictName As String = "Months"
        Dim assemblyDirectory As String = System.Reflection.Assembly.GetEntryAssembly().Location
        assemblyDirectory = IO.Path.GetDirectoryName(assemblyDirectory)
        Dim fullpath = assemblyDirectory + "\Dict\Months.txt"

        'insert Month Dictionary
        MonthDictAvailable = modInvoiceTraining.InsertDictionary(oProject, MonthDictName, fullpath, True)

        'Get formatter
        oInvoiceSettings.m_AmountFormatter = DirectCast(oProject.FieldFormatters.ItemByName(oProject.DefaultAmountFormatter), CscAmountFormatter)
        oInvoiceSettings.m_DateFormatter = DirectCast(oProject.FieldFormatters.ItemByName(oProject.DefaultDateFormatter), CscDateFormatter)
        'assign month dictionary
        If MonthDictAvailable Then
            oInvoiceSettings.m_DateFormatter.MonthDictionaryName = MonthDictName
        End If

        oInvoiceSettings.m_InvoiceDateVali = New CscDateValidation
        oInvoiceSettings.m_InvoiceDateVali.Name = m_oResMgr.GetString("InvoiceDate")
        oInvoiceSettings.m_InvoiceDateVali.MaxDaysPast = 365
        oInvoiceSettings.m_InvoiceDateVali.CheckPast = True
        oProject.ValidationMethods.Add(oInvoiceSettings.m_InvoiceDateVali)
        oInvoiceSettings.m_InvoiceDateVali.DateFormatterName = oProject.DefaultDateFormatter
        oInvoiceSettings.m_InvoiceDateVali.SetReferenceDate(Now.Day, Now.Month, Now.Year)

        oInvoiceSettings.m_OrderDateVali = New CscDateValidation
        oInvoiceSettings.m_OrderDateVali.Name = m_oResMgr.GetString("OrderDate")
        oInvoiceSettings.m_OrderDateVali.MaxDaysPast = 365
        oInvoiceSettings.m_OrderDateVali.CheckPast = True
        oProject.ValidationMethods.Add(oInvoiceSettings.m_OrderDateVali)
        oInvoiceSettings.m_OrderDateVali.DateFormatterName = oProject.DefaultDateFormatter
        oInvoiceSettings.m_OrderDateVali.SetReferenceDate(Now.Day, Now.Month, Now.Year)

        oInvoiceSettings.m_CustomerNumberVali = New CscRegExpValidation
        oInvoiceSettings.m_CustomerNumberVali.Name = m_oResMgr.GetString("CustomerNumber")
        oInvoiceSettings.m_CustomerNumberVali.RegularExpressions.Add("\d{3,12}")
        oInvoiceSettings.m_CustomerNumberVali.RegularExpressions.ItemByIndex(0).IgnoreChars = ".-/abcdefghijklmnopqrstuvwxyz"
        oInvoiceSettings.m_CustomerNumberVali.RegularExpressions.ItemByIndex(0).IgnoreCase = True
        oInvoiceSettings.m_CustomerNumberVali.RegularExpressions.ItemByIndex(0).IgnoreBlanks = True
        oProject.ValidationMethods.Add(oInvoiceSettings.m_CustomerNumberVali)

        oInvoiceSettings.m_InvoiceNumberVali = New CscRegExpValidation
        oInvoiceSettings.m_InvoiceNumberVali.Name = m_oResMgr.GetString("InvoiceNumber")
        oInvoiceSettings.m_InvoiceNumberVali.RegularExpressions.Add("\d{3,12}")
        oInvoiceSettings.m_InvoiceNumberVali.RegularExpressions.ItemByIndex(0).IgnoreChars = ".-/abcdefghijklmnopqrstuvwxyz"
        oInvoiceSettings.m_InvoiceNumberVali.RegularExpressions.ItemByIndex(0).IgnoreCase = True
        oInvoiceSettings.m_InvoiceNumberVali.RegularExpressions.ItemByIndex(0).IgnoreBlanks = True
        oProject.ValidationMethods.Add(oInvoiceSettings.m_InvoiceNumberVali)

        oInvoiceSettings.m_OrderNumberVali = New CscRegExpValidation
        oInvoiceSettings.m_OrderNumberVali.Name = m_oResMgr.GetString("OrderNumber")
        oInvoiceSettings.m_OrderNumberVali.RegularExpressions.Add("\d{3,12}")
        oInvoiceSettings.m_OrderNumberVali.RegularExpressions.ItemByIndex(0).IgnoreChars = ".-/abcdefghijklmnopqrstuvwxyz"
        oInvoiceSettings.m_OrderNumberVali.RegularExpressions.ItemByIndex(0).IgnoreCase = True
        oInvoiceSettings.m_OrderNumberVali.RegularExpressions.ItemByIndex(0).IgnoreBlanks = True
        oProject.ValidationMethods.Add(oInvoiceSettings.m_OrderNumberVali)

        oInvoiceSettings.m_VATIdVali = New CscRegExpValidation
        oInvoiceSettings.m_VATIdVali.Name = m_oResMgr.GetString("VATID")
        oInvoiceSettings.m_VATIdVali.RegularExpressions.Add("\d{9,13}")
        oProject.ValidationMethods.Add(oInvoiceSettings.m_VATIdVali)

    End Sub

    ''' <summary>
    ''' Sets up the base class for invoices 
    ''' and all fields with locators.
    ''' </summary>
    ''' <param name="oProject"></param>
    ''' <param name="oInvoiceSettings"></param>
    ''' <remarks>
    ''' <document group="InputDocumentProject_Create">
    '''   <uses>CscProject_ClassByName_Create</uses>
    '''   <uses>CscProject_AddClass</uses>
    ''' </document>
    ''' </remarks>
    Public Sub SetupBaseClassAndFields(ByVal oProject As CscProject, ByVal oInvoiceSettings As clsInvoiceOptions)
        Dim AmountLocName As String
        Dim DatesLocName As String
        Dim OrderLocName As String

        Dim IGLWeakKeywordDictName = "IGL_WeakKeywords"
        Dim IGLWeakKeywordDictImported As Boolean
        Dim OGLWeakKeywordDictName = "OGL_WeakKeywords"
        Dim OGLWeakKeywordDictImported As Boolean
        Dim AGLWeakKeywordDictName = "AGL_WeakKeywords"
        Dim AGLWeakKeywordDictImported As Boolean
        Dim assemblyDirectory As String = System.Reflection.Assembly.GetEntryAssembly().Location
        assemblyDirectory = IO.Path.GetDirectoryName(assemblyDirectory)
        Dim fullpath As String

        Dim j As Integer
        Dim i As Integer
        Dim TempLocDef As CscLocatorDef
        Dim TempFieldDef As CscFieldDef
        Dim TempName As String

        Dim oBaseClass As CscClass
        Dim oDatesLocator As CscLocatorDef
        Dim oOrderLocator As CscLocatorDef
        Dim oAmountLocator As CscLocatorDef
        Dim oInvoiceVali As CscInvoiceValidation
        Dim oDatesExtr As CscGerDatesExtraction
        Dim oOrderExtr As CscGerOrderExtraction
        Dim oAmountExtr As CscGerAmountExtraction


        'insert weak keyword dictionaries
        fullpath = assemblyDirectory + "\Dict\IGL_WeakKeywords.txt"
        IGLWeakKeywordDictImported = modInvoiceTraining.InsertDictionary(oProject, IGLWeakKeywordDictName, fullpath, False)

        fullpath = assemblyDirectory + "\Dict\OGL_WeakKeywords.txt"
        OGLWeakKeywordDictImported = modInvoiceTraining.InsertDictionary(oProject, OGLWeakKeywordDictName, fullpath, False)

        fullpath = assemblyDirectory + "\Dict\AGL_WeakKeywords.txt"
        AGLWeakKeywordDictImported = modInvoiceTraining.InsertDictionary(oProject, AGLWeakKeywordDictName, fullpath, False)

        oInvoiceVali = New CscInvoiceValidation
        oInvoiceVali.Name = m_oResMgr.GetString("InvoiceValidation")
        oProject.ValidationMethods.Add(oInvoiceVali)
        oInvoiceSettings.m_InvoiceVali = oInvoiceVali

        ''''''''''''' setup Invoice Base Class '''''''''''''''''''''
        oProject.AddClass(GetInvoiceBaseClassName(), "")
        oBaseClass = oProject.get_ClassByName(GetInvoiceBaseClassName())

        oProject.DefaultClassId = oBaseClass.ClassID
        oProject.ContentClassificationType = CscContentClassificationType.csContentClassificationTypeOCRKeywordsAndImage
        oProject.LayoutClassificationType = CscLayoutClassificatonType.csLayoutClassificationTypeAllRegions

        ''''''''''''' setup Dates Locator '''''''''''''''''''''
        oDatesLocator = New CscLocatorDef
        DatesLocName = GetStdInvoiceLocName()
        oDatesLocator.Name = DatesLocName
        oBaseClass.Locators.Add(oDatesLocator)
        'setup locator method
        oDatesExtr = New CscGerDatesExtraction
        oDatesLocator.AssignLocatorMethod(oDatesExtr)

        oDatesExtr.ValidationMethodInvNumber = oInvoiceSettings.m_InvoiceNumberVali.Name
        oDatesExtr.ValidationMethodInvDate = oInvoiceSettings.m_InvoiceDateVali.Name
        oDatesExtr.ValidationMethodCustID = oInvoiceSettings.m_CustomerNumberVali.Name
        oDatesExtr.ValidationMethodVATID = oInvoiceSettings.m_VATIdVali.Name
        oDatesExtr.TrainingType = CscIGLTrainingType.csIGLStandardTraining

        If IGLWeakKeywordDictImported = True Then
            oDatesExtr.WeakKeywordDictionary = IGLWeakKeywordDictName
        End If

        ''''''''''''' setup Order Locator '''''''''''''''''''''
        Dim oTaxModel As CscTaxModel
        If oInvoiceSettings.GetGeoIDCount = 0 Then
            oTaxModel = CscTaxModel.csTaxModelSimple
        Else
            oTaxModel = oProject.CountrySettings.ItemByGeoID(oInvoiceSettings.GetGeoID(0)).TaxModel
        End If
        oOrderLocator = New CscLocatorDef
        OrderLocName = GetStdOrderDateLocName()
        oOrderLocator.Name = OrderLocName
        oBaseClass.Locators.Add(oOrderLocator)
        'setup locator method
        oOrderExtr = New CscGerOrderExtraction
        oOrderLocator.AssignLocatorMethod(oOrderExtr)

        oOrderLocator = Nothing

        oOrderExtr.ValidationMethodOrderDate = oInvoiceSettings.m_OrderDateVali.Name
        oOrderExtr.ValidationMethodOrderNumber = oInvoiceSettings.m_OrderNumberVali.Name
        oOrderExtr.TrainingType = CscIGLTrainingType.csIGLStandardTraining
        If OGLWeakKeywordDictImported = True Then
            oOrderExtr.WeakKeywordDictionary = OGLWeakKeywordDictName
        End If


        ''''''''''''''''''''''''''''''''''''''
        '''' Set DefaultValues for locator '''
        ''''''''''''''''''''''''''''''''''''''
        ' Amount Locator
        oAmountLocator = New CscLocatorDef
        AmountLocName = GetStdAmountLocName()
        oAmountLocator.Name = AmountLocName
        oBaseClass.Locators.Add(oAmountLocator)
        'setup locator method
        oAmountExtr = New CscGerAmountExtraction
        oAmountLocator.AssignLocatorMethod(oAmountExtr)
        If AGLWeakKeywordDictImported = True Then
            oAmountExtr.WeakKeywordDictionary = AGLWeakKeywordDictName
        End If

        ''' Set value for InvLine amountExtraciton
        oAmountExtr.ValidationMethod = oInvoiceVali.Name

        For i = 0 To oInvoiceVali.FieldCount - 1 Step 1
            oAmountExtr.ValidationField(i) = oInvoiceVali.FieldName(i)
        Next
        oAmountExtr.TrainingType = CscIGLTrainingType.csIGLStandardTraining

        For i = 0 To oInvoiceSettings.GetGeoIDCount - 1 Step 1

            oAmountExtr.AddGeoID(oInvoiceSettings.GetGeoID(i))
            oInvoiceSettings.m_InvoiceVali.AddGeoID(oInvoiceSettings.GetGeoID(i))
        Next

        Dim LocCount As Integer
        LocCount = oBaseClass.Locators.Count

        For j = 0 To LocCount - 1
            TempLocDef = oBaseClass.Locators.Item(j)
            Dim SFCount As Integer

            SFCount = TempLocDef.SubFieldCount

            'case where a tax-free transaction is supported 
            'hack to create detail fields for tax-free invoice line item 
            If (oTaxModel = CscTaxModel.csTaxModelSimple And j = 2) Then

                For i = 0 To SFCount - 1 Step 1
                    Select Case i
                        Case 0, 1, 3, 6, 9, 12, 14, 15, 16, 17, 18, 19
                            TempName = TempLocDef.SubFieldName(i)
                            TempFieldDef = New CscFieldDef
                            TempFieldDef.Name = TempName
                            oBaseClass.Fields.Add(TempFieldDef)
                            TempFieldDef.Locator = TempLocDef.Name
                            TempFieldDef.LocatorSubField = TempName
                        Case Else
                    End Select
                Next
            Else
                For i = 0 To SFCount - 1 Step 1
                    TempName = TempLocDef.SubFieldName(i)
                    TempFieldDef = New CscFieldDef
                    TempFieldDef.Name = TempName
                    oBaseClass.Fields.Add(TempFieldDef)
                    TempFieldDef.Locator = TempLocDef.Name
                    TempFieldDef.LocatorSubField = TempName
                Next
            End If
        Next
        SetupDefaultInvoiceGroups(oBaseClass, oAmountLocator, DatesLocName, OrderLocName)
    End Sub


    ''' <summary>
    ''' Sets the group name in all invoice fields
    ''' </summary>
    ''' <param name="oBaseClass">Base class for locators</param>
    ''' <param name="oAmountLoc">Lineitem locator</param>
    ''' <param name="DatesLocName">Dates locator name</param>
    ''' <param name="OrderLocName">OrderDate locator name</param>
    ''' <remarks> </remarks>
    Private Sub SetupDefaultInvoiceGroups(ByVal oBaseClass As CscClass, _
                                          ByVal oAmountLoc As CscLocatorDef, _
                                          ByVal DatesLocName As String, _
                                          ByVal OrderLocName As String)
        Dim oField As CscFieldDef
        Dim FieldCount As Integer
        Dim LocatorName As String
        Dim i As Integer

        Try
            'process all invoice fields
            FieldCount = oBaseClass.Fields.Count
            For i = 0 To FieldCount - 1
                oField = oBaseClass.Fields.Item(i)
                'if field has no group yet, set a default value.
                If oField.Description.Length = 0 Then
                    LocatorName = oField.Locator
                    Select Case LocatorName
                        Case DatesLocName
                            oField.GroupName = m_oResMgr.GetString("InvoiceFields")
                        Case OrderLocName
                            oField.GroupName = m_oResMgr.GetString("OrderFields")
                        Case oAmountLoc.Name
                            'Select proper group to assign 
                            Select Case oField.Name
                                Case oAmountLoc.SubFieldName(0), _
                                     oAmountLoc.SubFieldName(1), _
                                     oAmountLoc.SubFieldName(2), _
                                     oAmountLoc.SubFieldName(3), _
                                     oAmountLoc.SubFieldName(4), _
                                     oAmountLoc.SubFieldName(14)
                                    oField.GroupName = m_oResMgr.GetString("AmountFields")
                                Case oAmountLoc.SubFieldName(5), _
                                     oAmountLoc.SubFieldName(6), _
                                     oAmountLoc.SubFieldName(7)
                                    oField.GroupName = m_oResMgr.GetString("Tax Group 2")
                                Case oAmountLoc.SubFieldName(8), _
                                     oAmountLoc.SubFieldName(9), _
                                     oAmountLoc.SubFieldName(10)
                                    oField.GroupName = m_oResMgr.GetString("Tax Group 3")
                                Case oAmountLoc.SubFieldName(11), _
                                     oAmountLoc.SubFieldName(12), _
                                     oAmountLoc.SubFieldName(13)
                                    oField.GroupName = m_oResMgr.GetString("Tax Group 4")
                                Case oAmountLoc.SubFieldName(15), _
                                     oAmountLoc.SubFieldName(16), _
                                     oAmountLoc.SubFieldName(17), _
                                     oAmountLoc.SubFieldName(18), _
                                     oAmountLoc.SubFieldName(19)
                                    oField.GroupName = m_oResMgr.GetString("Additional Fields")
                            End Select
                        Case Else
                            oField.GroupName = m_oResMgr.GetString("Custom")
                    End Select
                End If
            Next
        Catch ex As Exception
        End Try

    End Sub
#End Region

#Region "Batch & OnlineTraining"
    Public Class CurrentMax
        Public Current As Integer
        Public Max As Integer
        Public CollectDocuments As Boolean
    End Class

    Public Function CheckFieldsOfClass(ByVal XDoc As Galtarix.Cascade.XDoc.CscXDocument, ByVal oClass As CscClass) As Boolean
        Dim FieldCount As Integer
        Dim i As Integer
        Dim FieldName As String
        ' Check whether fields exist
        FieldCount = oClass.Fields.Count
        For i = 0 To FieldCount - 1
            FieldName = oClass.Fields.Item(i).Name
            If (XDoc.Fields.Exists(FieldName) = False) Then
                Return False
            End If
        Next
        Return True
    End Function

    Public Function CopyToTrainingSet(ByVal XDoc As Galtarix.Cascade.XDoc.CscXDocument, ByVal oTargetClass As CscClass, ByVal oProject As CscProject) As String
        Dim path As String = Galtarix.ProjectExtension.modInvoiceTraining.GetDefaultTrainingPath(oProject, oTargetClass)

        If Not System.IO.Directory.Exists(path) Then
            Galtarix.ProjectExtension.modFiles.CreatePathRecursive(path)
        End If

        Return modExtrTrainSet.CopyXDocToFolder(XDoc, path)
    End Function

    Private Function GetDefaultTrainingPath(ByVal oProject As CscProject, ByVal oTargetClass As CscClass) As String
        Dim path As String
        Dim projFileInfo As New IO.FileInfo(oProject.FileName)
        Dim ProjDirectory As String = projFileInfo.DirectoryName

        path = ProjDirectory & "\Training\" & modExtrTrainSet.GetValidFolderName(oTargetClass.Name)

        GetDefaultTrainingPath = path
        'Add folder from ExtractionTraining if defined
        If Len(oTargetClass.DefaultTrainingFolder) > 0 Then
            GetDefaultTrainingPath = GetDefaultTrainingPath & "\" & oTargetClass.DefaultTrainingFolder
        End If
    End Function

    Public Function IsTrainFolderExcluded(ByVal oProject As CscProject, ByVal oClass As CscClass, ByVal FolderName As String) As Boolean
        Dim ExtrTrainingPath As String = GetExtractionTrainingPath(oProject, oClass, FolderName)

        Dim strFlagFile As String

        strFlagFile = ExtrTrainingPath & "\TrainingExclude.lck"
        If IO.File.Exists(strFlagFile) Then
            IsTrainFolderExcluded = True
        Else
            IsTrainFolderExcluded = False
        End If

    End Function

    Public Function IsTrainFolderExcluded(ByVal FolderPath As String) As Boolean
        Dim strFlagFile As String

        strFlagFile = FolderPath & "\TrainingExclude.lck"
        If IO.File.Exists(strFlagFile) Then
            IsTrainFolderExcluded = True
        Else
            IsTrainFolderExcluded = False
        End If

    End Function

    Public Sub TrainBatchDocument(ByVal XDoc As Galtarix.Cascade.XDoc.CscXDocument, _
                                  ByVal oBaseClass As CscClass, _
                                  ByRef LocatorCounter As Dictionary(Of String, CurrentMax))

        Dim exDocument As Boolean
        Dim i As Integer
        Dim TempLocDef As CscLocatorDef
        Dim Method As ICscExtractionMethod
        Dim OldName1 As String
        Dim OldName2 As String
        Dim LocIndex As Integer
        Dim ErrorDesc As String
        Dim maxValues As CurrentMax

        Try
            ErrorDesc = ""
            exDocument = XDoc.XValues.ItemExists("KTM_TRAINING_GUID")

            ' Loop all locators
            For i = 0 To oBaseClass.Locators.Count - 1 Step 1
                TempLocDef = oBaseClass.Locators.Item(i)
                Method = TempLocDef.LocatorMethod
                If Not Method Is Nothing AndAlso _
                   Method.SupportTraining(CInt(Galtarix.Cascade.Image.CscTrainingMode.cstmDefault)) Then

                    OldName1 = ""
                    OldName2 = ""

                    'Get the old locator names used for online training
                    Select Case Method.Name
                        Case "GerAmounts"
                            OldName1 = GetOldAmountLocName
                        Case "GerDates"
                            OldName1 = GetOldInvoiceLocName
                        Case "GerOrder"
                            OldName1 = GetOldOrderDateLocName1
                            OldName2 = GetOldOrderDateLocName2
                    End Select
                    'get the locator index for the locator that has to be trained
                    LocIndex = GetLocatorIndexByTypeAndName(XDoc, Method.Name, Method.GetSubTypeName, OldName1)
                    If LocIndex = -1 AndAlso Len(OldName2) > 0 Then
                        LocIndex = GetLocatorIndexByTypeAndName(XDoc, Method.Name, Method.GetSubTypeName, OldName2)
                    End If

                    If LocatorCounter.ContainsKey(TempLocDef.Name) Then
                        maxValues = LocatorCounter.Item(TempLocDef.Name)
                        maxValues.Current += 1

                        If Not (LocatorCounter.Item(TempLocDef.Name).Current <= LocatorCounter.Item(TempLocDef.Name).Max) Then
                            Continue For
                        End If
                    Else
                        Dim counter As New CurrentMax
                        counter.Current = 1
                        If Method.Name = "UnstructuredExtraction" Then
                            Dim UnstExtr As Galtarix.Cascade.UnstructuredExtractionLoc.ICscUnstructuredExtractionLocator = DirectCast(Method, Galtarix.Cascade.UnstructuredExtractionLoc.ICscUnstructuredExtractionLocator)
                            counter.Max = UnstExtr.MaxNumberOfTrainingDocuments
                            counter.CollectDocuments = UnstExtr.CollectDocuments
                        Else
                            counter.Max = System.Int32.MaxValue
                        End If

                        LocatorCounter.Add(TempLocDef.Name, counter)

                    End If

                    If LocIndex > -1 Then
                        If Not Method.ValidateTrainingDocument(XDoc, LocIndex, ErrorDesc) Then
                            modExtrTrainSet.AppendValidationError(XDoc.FileName, ErrorDesc)
                        End If
                        Dim warningMessage As String

                        Const trainingWarningKey As String = "KTM_TRAINING_WARNING"

                        'Reset training warning
                        XDoc.XValues.Set(trainingWarningKey, "")

                        'train document
                        Method.TrainDocument(XDoc, LocIndex)

                        'Check if this training collided with a previously trained document
                        warningMessage = XDoc.XValues.Item(trainingWarningKey)

                        'Write warning file if necessary
                        If Not String.IsNullOrEmpty(warningMessage) Then
                            Galtarix.Locator.modExtrTrainSet.AppendToConflictFile(XDoc.FileName, _
                                                                               warningMessage)
                        End If
                    End If
                End If
            Next i

            If (exDocument = False) Then
                ' Save the document if it got a new training guid during training.
                If (XDoc.XValues.ItemExists("KTM_TRAINING_GUID")) Then
                    Try
                        XDoc.Save()
                    Catch ex As Exception
                    End Try

                End If
            End If
        Catch ex As Exception
            Throw New Exception(String.Format(m_oResMgr.GetObject("ErrorDuringTraining").ToString, "" & vbCrLf & XDoc.FileName, "" & vbCrLf & ex.Message))
        End Try
    End Sub

    Public Sub StartBatchTraining(ByVal oBaseClass As CscClass)
        Dim TempLocDef As CscLocatorDef
        Dim Method As ICscExtractionMethod
        Dim LocCount As Integer
        Dim i As Integer

        LocCount = oBaseClass.Locators.Count
        For i = 0 To LocCount - 1 Step 1

            TempLocDef = oBaseClass.Locators.Item(i)
            Method = TempLocDef.LocatorMethod

            If Not Method Is Nothing Then
                Method.StartTraining(True)
            End If
        Next
    End Sub

    Public Sub StopBatchTraining(ByVal oBaseClass As CscClass)
        Dim TempLocDef As CscLocatorDef
        Dim Method As ICscExtractionMethod
        Dim LocCount As Integer
        Dim i As Integer
        LocCount = oBaseClass.Locators.Count
        For i = 0 To LocCount - 1 Step 1

            TempLocDef = oBaseClass.Locators.Item(i)
            Method = TempLocDef.LocatorMethod

            If Not Method Is Nothing Then
                Method.StopTraining()
            End If
        Next
    End Sub

#End Region

End Module
