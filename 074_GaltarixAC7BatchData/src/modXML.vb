Imports Galtarix.AC7.BatchDef.modXML
Imports DBLiteOpt


''' <summary>
''' All collections read here are walked from index 1 to Count, so they are treated as 1-based.
''' </summary>
Public Module modXML

    ' Pre-defined values that represent the "True" and "False" values
    Public Const XML_TRUE As String = "1"
    Public Const XML_FALSE As String = "0"

    Public Enum CSSType As Integer
        cssDocument = 0
        cssFolder = 1
        cssFolderClass = 2
        cssPage = 3
        cssDocumentClass = 4
    End Enum

#Region "Retrieving folders, documents, document classes, etc from a batch"

    ''' <summary>
    ''' Assumes oFormType has an IndexZones child; returns the IndexZone elements under it.
    ''' </summary>
    Private Function GetIndexZones(ByRef oFormType As ACDataElement) As ACDataElementCollection
        Dim oIndexZonesParent As ACDataElement = oFormType.FindChildElementByName("IndexZones")
        GetIndexZones = oIndexZonesParent.FindChildElementsByName("IndexZone")

        oIndexZonesParent = Nothing

    End Function

    ' This returns the Folders collection of the batch
    Public Function GetFolders(ByRef Batch As ACDataElement) As ACDataElementCollection
        Dim oFoldersParent As ACDataElement

        ' Only the Folders lookup is guarded: an exception there means "no folders" and returns
        ' Nothing, which callers test for.
        Try
            oFoldersParent = Batch.FindChildElementByName("Folders")
        Catch ex As Exception
            Return Nothing
        End Try
        Return oFoldersParent.FindChildElementsByName("Folder")

    End Function

    ' This returns the number of documents in the Root element.
    'Return Value: The number of documents in the Root
    ' - if the Root element is a Batch, it returns the number of documents
    '   in the Batch's Documents collection, plus all the Documents under
    '   the batches folders (if it has folders)
    ' - if the Root element is a Folder, it returns the number of documents
    '   in the Folder's Documents collection, plus all the Documents under 
    '   the folders sub-folders (if it has sub-folders)
    Public Function GetDocumentCount(ByVal Root As DBLiteOpt.ACDataElement) As Integer
        ' Get the documents in the Root
        Dim oColDocuments As DBLiteOpt.ACDataElementCollection
        oColDocuments = GetDocuments(Root)
        If Not oColDocuments Is Nothing Then
            If oColDocuments.Count > 0 Then
                ' With no documents the return value stays at its default of 0.
                GetDocumentCount = oColDocuments.Count
            End If
        End If
        ' Get the folders in the Root
        Dim oColFolders As DBLiteOpt.ACDataElementCollection
        oColFolders = GetFolders(Root)
        ' Go thru each folder and get the number of documents in the folder
        If Not oColFolders Is Nothing Then
            If oColFolders.Count > 0 Then
                Dim lFolders As Integer
                For lFolders = 1 To oColFolders.Count
                    ' Called with an argument, GetDocumentCount is a recursive call, not the
                    ' return variable. Each folder's count already includes its subfolders, so
                    ' every depth is covered: 2 batch documents plus folders holding 3 and 1 gives
                    ' 6.
                    GetDocumentCount = GetDocumentCount + GetDocumentCount(oColFolders(lFolders))
                Next lFolders
            End If
        End If
    End Function

    ' This returns the Documents collection of the document
    Public Function GetDocuments(ByVal Batch As DBLiteOpt.ACDataElement) As DBLiteOpt.ACDataElementCollection
        Dim oDocumentsParent As DBLiteOpt.ACDataElement
        oDocumentsParent = Batch.FindChildElementByName("Documents")
        GetDocuments = oDocumentsParent.FindChildElementsByName("Document")

        oDocumentsParent = Nothing

    End Function

    ' Generic function which can be used to get a child element based on its 
    ' index in the element collection.
    ' Parent element's child must be a single element with multiple sub-elements
    ' of the same type.
    ' Example: The root XML element <Folders>
    '                          <Folder ></Folder>
    '                          <Folder ></Folder>
    '                          <Folder ></Folder>
    '                       </Folders>
    Public Function GetACDataElementByIndex(ByVal oParent As ACDataElement, ByVal strCollName As String, _
    ByVal strElementName As String, ByVal Index As Integer) As ACDataElement
        Dim oColParentElement As ACDataElement
        Dim oColElements As ACDataElementCollection
        oColParentElement = oParent.FindChildElementByName(strCollName)
        oColElements = oColParentElement.FindChildElementsByName(strElementName)
        ' The item is read before the release calls below; moving it after them would use a
        ' released object. The returned item is not released here, so the caller owns it.
        GetACDataElementByIndex = oColElements.Item(Index)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(oColParentElement)
        oColParentElement = Nothing
        System.Runtime.InteropServices.Marshal.ReleaseComObject(oColElements)
        oColElements = Nothing
    End Function

    ' This returns the Pages collection of the document
    Public Function GetPages(ByVal Document As DBLiteOpt.ACDataElement) As DBLiteOpt.ACDataElementCollection
        Dim oPagesParent As DBLiteOpt.ACDataElement
        oPagesParent = Document.FindChildElementByName("Pages")
        GetPages = oPagesParent.FindChildElementsByName("Page")
        oPagesParent = Nothing
    End Function

#End Region

#Region "Index fields/zones/values functions"

    ' This function returns the GetFields collection from the passed ACDataElement.
    ' Examples of acceptable ACDataElements are:
    ' Batch, Folder, Document, DocumentClass, Page
    Public Function GetFields(ByVal oDoc As DBLiteOpt.ACDataElement) As DBLiteOpt.ACDataElementCollection
        Dim oFields As DBLiteOpt.ACDataElement
        oFields = oDoc.FindChildElementByName("IndexFields")
        GetFields = oFields.FindChildElementsByName("IndexField")
        oFields = Nothing
    End Function

    ' Returns an index field ACDataElement which has the same name as the
    ' name passed into the method. If the field name is not found in the 
    ' ACDataElement's collection of index fields, or the ACDataElement is 
    ' empty, Nothing is returned.
    Public Function GetField(ByVal oDoc As DBLiteOpt.ACDataElement, ByVal FieldName As String) As DBLiteOpt.ACDataElement
        Dim oFields As DBLiteOpt.ACDataElementCollection
        Dim lFields As Integer
        Dim oField As DBLiteOpt.ACDataElement

        oFields = GetFields(oDoc)
        If oFields Is Nothing Then Return Nothing

        For lFields = 1 To oFields.Count
            oField = oFields.Item(lFields)
            ' The first field with a matching name is returned; later duplicates are never seen.
            If oField.AttributeValue("Name") = FieldName Then
                GetField = oField
                Exit For
            End If
        Next

        oFields = Nothing
        oField = Nothing
    End Function

    ' This method tests whether or not the page element passed in refers
    ' to an E-Doc file or not. If the extention property value is empty,
    ' then E-Docs is assumed, and True is returned. If an extension is found,
    ' then only TIF extensions will be ignored (i.e., return False) 
    Public Function IsEDocument(ByVal oPageElement As DBLiteOpt.ACDataElement) As Boolean
        Dim strExt As String
        ' "TIF" and "tif" both count as image pages, but "tiff" or ".tif" return True. An
        ' extension of Nothing also returns True.
        strExt = oPageElement.AttributeValue("Extension")

        '   If there there is no extension, then we can assume it is the result 
        '   of an E-Doc import
        If Len(strExt) > 0 Then
            ' If we know this is a TIF file, then it is NOT an E-Doc import,
            ' otherwise, we can assume it could be
            If strExt.ToLower <> "tif" Then
                IsEDocument = True
            End If
        Else
            IsEDocument = True
        End If
    End Function
#End Region

#Region "Support methods"
    ' This function gets the total page count of all the documents in the batch
    ' the folders and their documents in the batch and the loose pages in the 
    ' batch and documents and folders (if they are present)
    Public Function GetTotalPageCount(ByVal oRootElement As ACDataElement) As Integer
        ' oRootElement is the element above Batch, not the Batch itself. Example: 2 loose batch
        ' pages, documents of 3 and 4 pages, and a folder document of 5 pages give 14.
        Dim oFolderElement As ACDataElement
        Dim oColDocuments As ACDataElementCollection
        Dim oColFolders As ACDataElementCollection
        Dim lFolderCount As Integer
        Dim oBatchElement As ACDataElement
        Dim oBatchPagesElement As ACDataElement
        Dim oColPages As ACDataElementCollection
        '   Initialize the total page count
        GetTotalPageCount = 0
        '   Get the batch element
        oBatchElement = oRootElement.FindChildElementByName("Batch")
        '   Get the loose pages parent
        oBatchPagesElement = oBatchElement.FindChildElementByName("Pages")
        '   Get the loose pages
        oColPages = oBatchPagesElement.FindChildElementsByName("Page")
        '   If there are pages, then add to the page count
        If oColPages Is Nothing = False Then
            ' Loose pages are read only from the Batch's own Pages element; folders add pages only
            ' through their documents.
            GetTotalPageCount = oColPages.Count
        End If
        '   Get the documents collection
        oColDocuments = GetDocuments(oBatchElement)
        '   If the documents collection is not null, count the pages in the 
        '   documents and get the page count
        If Not oColDocuments Is Nothing Then
            ' get the total number of pages for all docuemnts in the batch
            GetTotalPageCount = GetTotalPageCount + GetDocumentColPageCount(oColDocuments)
        End If
        '   The Batch object supports a collection of Folder objects.
        '   Access the Folder objects via the Item method of the 
        '   Folder collection.  The Item method accepts either 
        '   an integer as an index, or a string value for keyed access. 
        '   Use the Count property to get the number of folders.
        oColFolders = GetFolders(oBatchElement)
        '   If the folders collection is not null, count the documents in the 
        '   folders and subfolders of the batch and get the page count of each
        '   document
        If oColFolders Is Nothing = False Then
            If oColFolders.Count > 0 Then
                For lFolderCount = 1 To oColFolders.Count
                    oFolderElement = oColFolders.Item(lFolderCount)
                    ' get the total number of pages for all docuemnts in the folder
                    GetTotalPageCount = GetTotalPageCount + GetFolderDocumentColPageCount(oFolderElement)
                Next lFolderCount
            End If
        End If

    End Function

    ' This function receives a folder object as a parameter and returns the 
    ' total number of pages in all the documents for the folder 
    ' plus the total number of pages in the documents of all the folders for the current folder
    Private Function GetFolderDocumentColPageCount(ByVal oFolderElement As DBLiteOpt.ACDataElement) As Integer
        Dim oColDocuments As DBLiteOpt.ACDataElementCollection
        Dim oColFolders As DBLiteOpt.ACDataElementCollection
        Dim lFolderCount As Integer
        ' int total page count
        GetFolderDocumentColPageCount = 0
        ' document
        oColDocuments = GetDocuments(oFolderElement)
        ' get doc colelction count
        If Not oColDocuments Is Nothing Then
            GetFolderDocumentColPageCount = GetDocumentColPageCount(oColDocuments)
        End If

        ' get the folders collection
        oColFolders = GetFolders(oFolderElement)
        ' get the folders collection count
        If Not oColFolders Is Nothing Then
            If oColFolders.Count > 0 Then
                For lFolderCount = 1 To oColFolders.Count
                    ' As in GetDocumentCount, the call with an argument recurses, so subfolders at
                    ' any depth are added.
                    GetFolderDocumentColPageCount = GetFolderDocumentColPageCount + GetFolderDocumentColPageCount(oColFolders.Item(lFolderCount))
                Next lFolderCount
            End If
        End If

    End Function

    ' This function recieves a documents object and returns the
    ' sum of the page count of all documents
    Private Function GetDocumentColPageCount(ByVal oColDocuments As DBLiteOpt.ACDataElementCollection) As Integer
        Dim oDocumentElement As DBLiteOpt.ACDataElement
        Dim oPagesParentElement As DBLiteOpt.ACDataElement
        Dim oColPages As DBLiteOpt.ACDataElementCollection
        Dim lDocumentCount As Integer

        ' Each document must have a Pages element. An empty collection leaves the result at 0.
        For lDocumentCount = 1 To oColDocuments.Count
            ' document element
            oDocumentElement = oColDocuments.Item(lDocumentCount)
            ' pages parent element
            oPagesParentElement = oDocumentElement.FindChildElementByName("Pages")
            ' there are some number of pages under document so, get pages collection
            oColPages = oPagesParentElement.FindChildElementsByName("Page")
            ' get the number of pages.
            GetDocumentColPageCount = GetDocumentColPageCount + oColPages.Count
        Next lDocumentCount

    End Function

    ' This pads the file name with leading zeros to a length of eight characters
    Friend Function JustifyFile(ByVal strFileName As String) As String
        ' Example: "123" becomes "00000123"; an eight-character name is returned unchanged. Longer
        ' names make the length negative, and Left throws.
        Return Left("00000000", 8 - Len(strFileName)) & strFileName
    End Function
#End Region

#Region "Set/retrieve custom storage strings"

    ' This sets the Value for the specified CustomStorageString in the
    ' specified ElementType.
    Public Sub SetCSSValue(ByVal oDataElement As DBLiteOpt.ACDataElement, _
                           ByVal ElementType As modXML.CSSType, _
                           ByVal Name As String, _
                           ByVal Value As String, ByVal bUseUTF7Encoding As Boolean)

        ' The empty-name check runs before any element is read or changed.
        If Name Is Nothing OrElse Name.Length = 0 Then Throw New Exception("Name of CustomStorageString is nothing or empty.")

        Dim lCount As Integer, CSSFound As Boolean
        Dim oCSSCollectionParent As DBLiteOpt.ACDataElementCollection
        Dim oCSSParent As DBLiteOpt.ACDataElement
        Dim oCSSCollection As DBLiteOpt.ACDataElementCollection
        Dim oCSS As DBLiteOpt.ACDataElement = Nothing

        CSSFound = False

        Dim sParentName As String = ""
        Dim sChildName As String = ""
        Call GetRuntimeElementCSSXMLStrings(ElementType, sParentName, sChildName)

        ' The plural lookup is deliberate so the runtime parent can be picked by position below.
        oCSSCollectionParent = oDataElement.FindChildElementsByName(sParentName)
        ' oCSSCollectionParent should actually contain two elements: 
        ' A runtime version of the CSS collection (ie., folder.FolderCustomStorageStrings.FolderCustomStorageString) and
        ' a registry version (ie., folder.RegistryFolderCustomStorageStrings.RegistryFolderCustomStorageString).
        ' The runtime version will always be item 1 of the two elements.
        oCSSParent = oCSSCollectionParent.Item(1)
        oCSSCollection = oCSSParent.FindChildElementsByName(sChildName)
        ' On duplicate names only the first match is updated.
        For lCount = 1 To oCSSCollection.Count
            oCSS = oCSSCollection.Item(lCount)
            ' If Name is found, then save flag and exit loop
            If oCSS.AttributeValue("Name") = Name Then
                CSSFound = True
                Exit For
            End If
        Next

        ' Check for the UseDCM flag and translate if necessary
        If bUseUTF7Encoding Then Value = DoUTF7Encoding(Value)
        ' If the CSS was found, set the changed value
        If CSSFound Then
            ' oCSS is the matching element only when CSSFound is True; otherwise it is just the
            ' last element checked.
            oCSS.AttributeValue("Value") = Value
        Else
            ' Create a new CSS element with the specified CSSName and Value
            Dim oNewCSS As DBLiteOpt.ACDataElement
            ' New entries are created only under the runtime parent (item 1), never under the
            ' registry one.
            oNewCSS = oCSSParent.CreateChildElement(sChildName)
            oNewCSS.AttributeValue("Name") = Name
            oNewCSS.AttributeValue("Value") = Value
        End If

    End Sub

    ''' <summary>
    ''' Sets the runtime collection and single element names for the given element type.
    ''' </summary>
    Private Sub GetRuntimeElementCSSXMLStrings(ByVal ElementType As modXML.CSSType, ByRef sCSSCollection As String, ByRef sCSSSingleObject As String)
        Select Case ElementType
            Case modXML.CSSType.cssFolder
                sCSSCollection = "FolderCustomStorageStrings"
                sCSSSingleObject = "FolderCustomStorageString"
            Case modXML.CSSType.cssDocument
                sCSSCollection = "DocumentCustomStorageStrings"
                sCSSSingleObject = "DocumentCustomStorageString"
            Case modXML.CSSType.cssPage
                sCSSCollection = "PageCustomStorageStrings"
                sCSSSingleObject = "PageCustomStorageString"
            Case modXML.CSSType.cssDocumentClass
                sCSSCollection = "DocumentClassCustomStorageStrings"
                sCSSSingleObject = "DocumentClassCustomStorageString"
            Case modXML.CSSType.cssFolderClass
                sCSSCollection = "FolderClassCustomStorageStrings"
                sCSSSingleObject = "FolderClassCustomStorageString"
        End Select
    End Sub

    ' This returns the Value for the specified CustomStorageString from the
    ' specified ElementType.
    Friend Function GetCSSValue(ByVal oDataElement As DBLiteOpt.ACDataElement, _
                                ByVal ElementType As modXML.CSSType, _
                                ByVal CSSName As String, ByVal bUseUTF7Encoding As Boolean) As String
        Dim lCount As Integer
        Dim oCSSCollectionParent As DBLiteOpt.ACDataElement
        Dim oCSSCollection As DBLiteOpt.ACDataElementCollection
        Dim oCSS As DBLiteOpt.ACDataElement

        Dim sParentName As String = ""
        Dim sChildName As String = ""
        Call GetRuntimeElementCSSXMLStrings(ElementType, sParentName, sChildName)

        oCSSCollectionParent = oDataElement.FindChildElementByName(sParentName)
        oCSSCollection = oCSSCollectionParent.FindChildElementsByName(sChildName)
        For lCount = 1 To oCSSCollection.Count
            oCSS = oCSSCollection.Item(lCount)
            ' If CSS was found, return the value
            If oCSS.AttributeValue("Name") = CSSName Then
                Dim sTmpVal As String
                sTmpVal = oCSS.AttributeValue("Value")
                ' Check for the UseDCM flag and translate if necessary
                If bUseUTF7Encoding Then sTmpVal = DoUTF7Decoding(sTmpVal)
                GetCSSValue = sTmpVal
                Exit Function
            End If
        Next lCount
        ' A missing name and an empty stored value both return empty text.
        GetCSSValue = ""
    End Function

    ' This returns the total number of the specified CustomStorageString in
    ' the specified ElementType.
    Friend Function GetCSSCount(ByVal oDataElement As DBLiteOpt.ACDataElement, ByVal ElementType As modXML.CSSType) As Integer
        Dim lCount As Integer
        Dim oCSSCollectionParent As DBLiteOpt.ACDataElement
        Dim oCSSCollection As DBLiteOpt.ACDataElementCollection

        Dim sParentName As String = ""
        Dim sChildName As String = ""
        Call GetRuntimeElementCSSXMLStrings(ElementType, sParentName, sChildName)

        oCSSCollectionParent = oDataElement.FindChildElementByName(sParentName)
        oCSSCollection = oCSSCollectionParent.FindChildElementsByName(sChildName)
        lCount = oCSSCollection.Count
        GetCSSCount = lCount
    End Function

    ' This return the Name and Value for an element's CustomStorageString ata
    ' specific index value in the CustomStorageString collection, else it throws
    ' an error if the index is not a valid integer value.
    Friend Sub GetCSSByIndex(ByVal oDataElement As DBLiteOpt.ACDataElement, _
                             ByVal ElementType As modXML.CSSType, ByVal CSSIndex As Integer, _
                             ByRef CSSName As String, ByRef CSSValue As String, ByVal bUseUTF7Encoding As Boolean)
        Dim oCSSCollectionParent As DBLiteOpt.ACDataElement
        Dim oCSSCollection As DBLiteOpt.ACDataElementCollection
        Dim oCSS As DBLiteOpt.ACDataElement

        Dim sParentName As String = ""
        Dim sChildName As String = ""
        Call GetRuntimeElementCSSXMLStrings(ElementType, sParentName, sChildName)

        oCSSCollectionParent = oDataElement.FindChildElementByName(sParentName)
        oCSSCollection = oCSSCollectionParent.FindChildElementsByName(sChildName)
        ' CSSIndex goes straight to Item, so it follows the same 1-based indexing as the loops
        ' above.
        oCSS = oCSSCollection.Item(CSSIndex)
        ' Check for the UseDCM flag and translate if necessary
        CSSValue = oCSS.AttributeValue("Value")
        If bUseUTF7Encoding Then CSSValue = DoUTF7Decoding(CSSValue)
        ' Only the value is decoded; the name is returned as stored.
        CSSName = oCSS.AttributeValue("Name")

        oCSS = Nothing
        oCSSCollection = Nothing
        oCSSCollectionParent = Nothing
    End Sub

    ' This returns True or False based on CSSValue for the specified CSSName.
    Friend Function CSSValueIsTrue(ByVal oDataElement As DBLiteOpt.ACDataElement, ByVal ElementType As modXML.CSSType, ByVal CSSName As String, ByVal bUseUTF7Encoding As Boolean) As Boolean
        Dim strValue As String
        Dim lValue As Integer
        CSSValueIsTrue = False
        ' Get the return value
        strValue = GetCSSValue(oDataElement, ElementType, CSSName, bUseUTF7Encoding)
        If Len(strValue) > 0 Then
            Try
                ' "1" and "2" give True and "0" gives False. CInt rounds "0.4" to 0, so it gives
                ' False. Text that is not numeric, or too large for an Integer, is caught and
                ' gives False.
                lValue = CInt(strValue)
                If lValue <> 0 Then CSSValueIsTrue = True
            Catch ex As Exception
            End Try
        End If
    End Function
#End Region

End Module
