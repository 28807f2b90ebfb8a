Option Explicit On
Option Infer Off

Imports System.IO
Imports System.Text
Imports System.Xml
Imports ACDB
Imports DBLiteOpt

''' <summary>
''' Holds a collection of Galtarix Capture Project XML Helper methods
''' </summary>
''' <remarks></remarks>
Public Module modXML

    Public Const XML_TRUE As String = "1"
    Public Const XML_FALSE As String = "0"
    'Use this global enum to tell the GetCSSValue and SetCSSValue methods with
    'object to use when seeking a DSS value
    Public Enum CSSType
        cssBatchClass
        cssDocumentClass
        cssFolderClass
        cssFormType
    End Enum

    'global variable used by the get/set useutf7encoding functions
    Private m_bUseUTF7Encoding As Boolean = True

    ''' <summary>
    ''' Set the useutf7encoding accessor boolean value.
    ''' </summary>
    ''' <param name="bValue">new boolean value to set</param>
    ''' <remarks>
    ''' <para>If the global boolean is set to false then the DoUTF7Encoding and DoUTF7Decoding
    ''' function are essentially identity functions.  ie they are no longer available.</para>
    ''' </remarks>
    Public Sub SetUseUTF7Encoding(ByVal bValue As Boolean)
        ' The flag is module-wide, shared by every caller in the process, and defaults to True.
        ' Values must be read with the same setting they were written with. Otherwise GetCSSValue
        ' returns the raw encoded text, or decodes plain text in which a "+" starts a base64 run.
        m_bUseUTF7Encoding = bValue
    End Sub

    Public Function GetUseUTF7Encoding() As Boolean
        Return m_bUseUTF7Encoding
    End Function

    ''' <summary>
    ''' Custome Storage String XML values must be encoded and decoded.
	''' Do the UTF7 encoding.
    ''' </summary>
    ''' <remarks>
    ''' <para>IMPORTANT:  Capture Version 4.1 expects the CSSVALUE attribute values to be
    ''' UTF7 encoded.  This code handles this encoding and decoding.
    ''' </para>
    ''' </remarks>
    Public Function DoUTF7Encoding(ByVal sInput As String) As String

        ' UTF-7 output is 7-bit, so each byte maps to one character in the 0 to 127 range and the
        ' result is plain ASCII. Letters and digits pass through unchanged, while "+" becomes
        ' "+-".
        Dim bConvertedValue As Byte
        Dim shtConvertedValueCount As Integer
        Dim usOutput As New StringBuilder
        Dim strmOutput As Stream

        ' VB Len treats Nothing as 0, so Nothing and an empty string both return "".
        If Len(sInput) = 0 Then
            Return ""
        End If

        ' Encoding.UTF7 writes no byte-order preamble, so the stream holds only the encoded text.
        strmOutput = New MemoryStream
        With New StreamWriter(strmOutput, Encoding.UTF7)
            .Write(sInput)
            ' Flush before rewinding. The writer buffers, and flushing also writes out any
            ' unfinished base64 run at the end of the input.
            .Flush()
            strmOutput.Position = 0
            For shtConvertedValueCount = 0 To strmOutput.Length - 1
                bConvertedValue = CType(strmOutput.ReadByte(), Byte)
                usOutput.Append(ChrW(bConvertedValue))
            Next shtConvertedValueCount
            ' Closing the writer also closes the MemoryStream, so this must come after the bytes
            ' are read.
            .Close()
        End With

        Return usOutput.ToString

    End Function

    ''' <summary>
    ''' Custome Storage String XML values must be encoded and decoded.
    ''' Do the UTF7 decoding.
    ''' Capture Version 4.11 will not properly decode AHTA input values.
    ''' Microsoft.NET (both 1.0 and 1.1) properly decode these values.
    ''' </summary>
    ''' <param name="sInput"></param>
    ''' <remarks>
    ''' <para>IMPORTANT:  Capture Version 4.1 expects the CSSVALUE attribute values to be
    ''' UTF7 encoded.  This code handles this encoding and decoding.
    ''' </para>
    ''' </remarks>
    Public Function DoUTF7Decoding(ByVal sInput As String) As String

        ' Each character is taken as one byte, matching the output of DoUTF7Encoding, so decoding
        ' an encoded value returns the original string.
        Dim bValue As Byte()
        Dim shtConvertedValueCount As Integer
        Dim s As Stream
        Dim sr As StreamReader
        Dim sR_value As String = ""

        If Len(sInput) = 0 Then
            Return ""
        End If

        Try
            ReDim bValue(Len(sInput) - 1)
            For shtConvertedValueCount = 0 To sInput.Length - 1
                ' The narrowing to Byte throws for a character above U+00FF, and the catch below
                ' then returns the input unchanged.
                bValue(shtConvertedValueCount) = CType(AscW(sInput.Substring(shtConvertedValueCount, 1)), Byte)
            Next shtConvertedValueCount

            s = New MemoryStream(bValue)
            sr = New StreamReader(s, Encoding.UTF7)

            sR_value = sr.ReadToEnd()
            sr.Close()
        Catch ex As Exception
            Return sInput
        End Try

        Return sR_value

    End Function

    ''' <summary>
    ''' NOTE!!!  DO NOT CHANGE OR MODIFY this function.  It is used to support
    ''' all the BDL's.  Some BDL are tied at a specific source level so if you
    ''' change it then the build will break.
    ''' </summary>
    ''' <param name="ElementType">Enum describing the El to setup</param>
    ''' <param name="sCSSCollection">The collection to pick</param>
    ''' <param name="sCSSSingleObject">The El to pick</param>
    ''' <remarks></remarks>
    Private Sub GetDefinitionElementCSSXMLStrings(ByVal ElementType As CSSType, ByRef sCSSCollection As String, ByRef sCSSSingleObject As String)
        ' Only the four CSSType values are mapped. Any other value leaves both ByRef strings as
        ' the caller passed them, which in this module is "".
        Select Case ElementType
            Case CSSType.cssBatchClass
                sCSSCollection = "BatchClassCustomStorageStrings"
                sCSSSingleObject = "BatchClassCustomStorageString"
            Case CSSType.cssFolderClass
                sCSSCollection = "FolderClassCustomStorageStrings"
                sCSSSingleObject = "FolderClassCustomStorageString"
            Case CSSType.cssDocumentClass
                sCSSCollection = "DocumentClassCustomStorageStrings"
                sCSSSingleObject = "DocumentClassCustomStorageString"
            Case CSSType.cssFormType
                sCSSCollection = "FormTypeCustomStorageStrings"
                sCSSSingleObject = "FormTypeCustomStorageString"
        End Select

    End Sub

    ''' <summary>
    ''' Go thru doc clases to find the specified fts name
    ''' </summary>
    ''' <param name="oDocClasses"></param>
    ''' <param name="FTName"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' <para>
    ''' This method will find the first FormType with a name that matches the FormType name
    ''' passed.  Once you are done working with the FormType object, discard it so that
    ''' the FormType collection can successfully re-instantiate the object.</para>
    ''' </remarks>
    Public Function GetFormTypeByName(ByVal oDocClasses As ACDataElementCollection, ByVal FTName As String) As ACDataElement
        ' Searches document classes in collection order and returns the first form type with that
        ' name, so a name reused across classes resolves to the earliest class. Indexes are
        ' 1-based.
        Dim bIsFormTypeNameFound As Boolean = False
        Dim shtDocClassCount As Integer
        Dim shtFormTypeCount As Integer
        Dim oFormTypes As ACDataElementCollection
        Dim oDocClass As ACDataElement
        Dim oFormType As ACDataElement = Nothing

        'Find the Document Class for the remove form type
        For shtDocClassCount = 1 To oDocClasses.Count
            oDocClass = oDocClasses.Item(shtDocClassCount)

            oFormTypes = GetFormTypes(oDocClass)
            For shtFormTypeCount = 1 To oFormTypes.Count
                oFormType = oFormTypes.Item(shtFormTypeCount)

                If oFormType.Item("Name") = FTName Then
                    bIsFormTypeNameFound = True
                    Exit For
                End If
            Next shtFormTypeCount

            If bIsFormTypeNameFound Then
                Exit For
            End If
        Next shtDocClassCount

        ' The flag decides the result because oFormType still holds the last item examined when
        ' nothing matched.
        If bIsFormTypeNameFound Then
            Return oFormType
        Else
            Return Nothing
        End If

    End Function


    ''' <summary>
    ''' Go thru doc clases to find doc class containing fts name
    ''' </summary>
    ''' <param name="oBatch">
    ''' <para>The current batch object.</para>
    ''' </param>
    ''' <returns></returns>
    ''' <remarks>
    ''' <para>This method will find the DocumentClass name that is associated with the 
    ''' passed FormType name.</para>
    ''' </remarks>
    Public Function GetDocClassName(ByVal oBatch As Batch, ByRef FTName As String) As String
        ' Returns "" rather than Nothing when no form type has the name.
        Dim bIsFormTypeNameFound As Boolean = False
        Dim oDocClasses As ACDataElementCollection
        Dim shtDocClassCount As Integer
        Dim shtFormTypeCount As Integer
        Dim oFormTypes As ACDataElementCollection
        Dim oDocClass As ACDataElement = Nothing
        Dim oFormType As ACDataElement

        'Get the batch class definition "collection" of documentclass'(es)
        oDocClasses = GetDocClasses(oBatch)

        'Run thru them to find the one with the passed name.
        For shtDocClassCount = 1 To oDocClasses.Count
            oDocClass = oDocClasses.Item(shtDocClassCount)

            'Get the collection of FormTypeObjects
            oFormTypes = GetFormTypes(oDocClass)

            'Run thru all the form types pick the one with the passed name
            For shtFormTypeCount = 1 To oFormTypes.Count
                oFormType = oFormTypes.Item(shtFormTypeCount)
                If oFormType.Item("Name") = FTName Then
                    bIsFormTypeNameFound = True
                    Exit For
                End If
            Next shtFormTypeCount

            'Found it, then let's get outta here!
            If bIsFormTypeNameFound Then
                Exit For
            End If
        Next shtDocClassCount

        'If true, then return the document classes name
        If bIsFormTypeNameFound Then
            ' oDocClass is the class where the inner search stopped. Without the flag check it
            ' would be the last class visited.
            Return oDocClass.Item("Name")
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Returns the first class whose Name matches, or Nothing when none does.
    ''' </summary>
    Public Function GetDocClassByName(ByVal oColDocClasses As ACDataElementCollection, ByVal DocClassName As String) As ACDataElement
        Dim oDocClass As ACDataElement

        'Run thru collection until we find the doc class with the passed name
        For intCount As Integer = 1 To oColDocClasses.Count
            If oColDocClasses.Item(intCount).Item("Name") = DocClassName Then
                oDocClass = oColDocClasses.Item(intCount)
                Return oDocClass
            End If
        Next intCount

        Return Nothing
    End Function
    ''' <summary>
    ''' Get BatchClass.DocumentClasses
    ''' </summary>
    ''' <param name="oBatch"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' <para>This method will retrieve batch class definition for the global object oBatch</para>
    ''' <para>Once a collection of <c>DocumentClass</c>'(es) have been retrieved it can be 
    ''' traversed to extract a single Document class object</para>
    ''' </remarks>
    Public Function GetDocClasses(ByVal oBatch As Batch) As ACDataElementCollection
        ' Returns the DocumentClass children of the DocumentClasses element under the batch's
        ' setup element.
        Dim ocol As ACDataElementCollection
        Dim oBCDEFClass As ACDataElement
        Dim ooNode As ACDataElement

        'Get the batch class definition element
        oBCDEFClass = oBatch.ExtractSetupACDataElement(0)

        'Get the Document classes collection
        ooNode = oBCDEFClass.FindChildElementByName("DocumentClasses")

        'Get the collection of Document classes
        ocol = ooNode.FindChildElementsByName("DocumentClass")

        Return ocol

    End Function

    ''' <summary>
    ''' Get the OCXL FormTypes.
    ''' </summary>
    ''' <param name="oDocClass">Document class object populated with the current document class data</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetFormTypes(ByRef oDocClass As ACDataElement) As ACDataElementCollection
        Dim ooNode As ACDataElement
        Dim oCol As ACDataElementCollection

        'Get the collection of FormTypes for the available document class
        ooNode = oDocClass.FindChildElementByName("FormTypes")

        'Get the collection of FormType
        oCol = ooNode.FindChildElementsByName("FormType")

        Return oCol

    End Function

    ''' <summary>
    ''' Get the CSSValue String for the CSSName String passed.
    ''' </summary>
    ''' <param name="oDataElement"></param>
    ''' <param name="ElementType"> CSSType
    '''    <list type="bullet">
    '''        <item>cssBatchClass</item>
    '''        <item>cssDocumentClass</item>
    '''        <item>cssFolderClass</item>
    '''        <item>cssFormType</item>
    '''    </list>
    ''' </param>
    ''' <param name="CSSName"></param>
    ''' <returns>
    ''' Desired CSSValue for the passed CSSName value.
    ''' </returns>
    ''' <remarks>
    ''' CSSValue attributes will be encoded and decoded.
    ''' </remarks>
    Public Function GetCSSValue(ByVal oDataElement As ACDataElement, ByVal ElementType As CSSType, ByVal CSSName As String) As String
        ' Returns the first entry whose Name matches. A missing name and a stored empty value both
        ' give "".
        Dim intCounter As Integer
        Dim oCol As ACDataElementCollection
        Dim oCSSItem As ACDataElement
        Dim oCSSItems As ACDataElement
        Dim sCSSCollection As String = ""
        Dim sCSSSingleObject As String = ""
        Dim sReturnCSSVALUE As String

        'Get the element strings used to create data elements
        GetDefinitionElementCSSXMLStrings(ElementType, sCSSCollection, sCSSSingleObject)

        'Get the collection of CustomStorageString (BatchClass, DocumentClass, FolderClass, FormType)
        oCSSItems = oDataElement.FindChildElementByName(sCSSCollection)

        oCol = oCSSItems.FindChildElementsByName(sCSSSingleObject)

        For intCounter = 1 To oCol.Count
            'Get the DataElementObject
            oCSSItem = oCol.Item(intCounter)

            'Does the name value of the DE object match the requested name
            If oCSSItem.Item("Name") = CSSName Then
                sReturnCSSVALUE = oCSSItem.Item("Value")
                ' Decoding follows the current module flag, not the setting the value was stored
                ' with.
                If GetUseUTF7Encoding() Then
                    sReturnCSSVALUE = DoUTF7Decoding(sReturnCSSVALUE)
                End If
                Return sReturnCSSVALUE
            End If
        Next intCounter

        Return ""

    End Function

    ''' <summary>
    ''' The following method sets a CSS value for the CSS Name passed.  If a Name is not
    ''' found in a specific level object, then a new ACDataElementObject is added and the
    ''' value is preserved.  This device allows a developer the ability to use a pre-created
    ''' object name, used by multiple developers, to persist data.
    ''' </summary>
    ''' <param name="oDataElement">ACDataElement type object. eg, oBatchClass or oFormType or oFolder,
    ''' oDocument are possible values.</param>
    ''' <param name="ElementType">    CSSType
    '''    <list type="bullet">
    '''        <item>cssBatchClass</item>
    '''        <item>cssDocumentClass</item>
    '''        <item>cssFolderClass</item>
    '''        <item>cssFormType</item>
    '''    </list>
    ''' </param>
    ''' <param name="Name">CSSNAME attribute value.</param>
    ''' <param name="Value">CSSVALUE attribute value.</param>
    ''' <remarks>
    ''' CSSVALUE attributes will be encoded and decoded.
    ''' </remarks>
    Public Sub SetCSSValue(ByVal oDataElement As ACDataElement, ByVal ElementType As CSSType, ByVal Name As String, ByVal Value As String)
        ' Checked before any lookup, so an empty name never adds an entry.
        If Name Is Nothing OrElse Name.Length = 0 Then
            Throw New Exception("Name of CustomStorageString is nothing or empty.")
        End If

        Dim intCounter As Integer
        Dim oColCSSItems As ACDataElementCollection
        Dim oColCSSItem As ACDataElementCollection
        Dim oCSSItem As ACDataElement = Nothing
        Dim oCSSItems As ACDataElement
        Dim oCSS As ACDataElement
        Dim bIsNameFound As Boolean
        Dim sCSSCollection As String = ""
        Dim sCSSSingleObject As String = ""

        'Initialize bIsNameFound boolean var
        bIsNameFound = False

        'Get the element strings used to create data elements
        GetDefinitionElementCSSXMLStrings(ElementType, sCSSCollection, sCSSSingleObject)

        'Get the collection of CustomStorageString (BatchClass, DocumentClass, FolderClass, FormType)
        oColCSSItems = oDataElement.FindChildElementsByName(sCSSCollection)

        ' Takes the first collection element with that name, at index 1. At least one must exist.
        oCSSItems = oColCSSItems(1)

        'Get the collection of CustomStorageString
        oColCSSItem = oCSSItems.FindChildElementsByName(sCSSSingleObject)

        'Run thru the collection and see if it exists
        For intCounter = 1 To oColCSSItem.Count
            oCSSItem = oColCSSItem.Item(intCounter)
            ' Only the first entry with this name is updated, and later duplicates keep their
            ' values.
            If oCSSItem.Item("Name") = Name Then
                bIsNameFound = True
                Exit For
            End If
        Next intCounter

        ' Encoded once, after the search, since only names are compared. Both the update and the
        ' new entry store the encoded form.
        If GetUseUTF7Encoding() Then
            Value = DoUTF7Encoding(Value)
        End If

        'Did we find it?
        If bIsNameFound Then
            ' oCSSItem is the match only when bIsNameFound is set. Otherwise it points at the last
            ' entry checked.
            oCSSItem.Item("Value") = Value
        Else
            ' An absent name gets a new entry, so the first write of a name creates it.
            oCSS = oCSSItems.CreateChildElement(sCSSSingleObject)
            oCSS.Item("Name") = Name
            oCSS.Item("Value") = Value
        End If

    End Sub

End Module
