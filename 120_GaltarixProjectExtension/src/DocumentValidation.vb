' Checks a document against the trainable locators of a class, using a mapping from locator
' subfield to field name. ValidateTrainingDocument builds training data for each locator through
' TrainingFieldGenerator and lets each trainable extraction method judge the document. Quoted
' locator subfield names in the resulting errors are then rewritten to field names by
' UpdateValidationErrorMessage and FindLastFieldThatUsesLocSubfield. ValidateFieldAssignments
' walks the same locators and mapping on its own, warning about fields that hold text but no
' position. Every member is shared and keeps no state between calls.
Imports System.Collections.Generic
Imports System.Linq
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc


Public Class DocumentValidation
    ''' <summary>
    ''' Returns False if any trainable locator rejects the document. Every locator is still visited,
    ''' so all messages collect in validationError, one per line, appended after whatever it already
    ''' held.
    ''' </summary>
    Public Shared Function ValidateTrainingDocument(ByVal xDoc As ICscXDocument, ByVal cscClass As CscClass,
                                      ByVal locatorNameInfoToFieldNameMapping As IDictionary(Of LocatorNameInfo, String),
                                      ByRef validationError As String) As Boolean

        Dim valid As Boolean = True
        Dim locatorDefsCount As Integer = cscClass.Locators.Count
        Dim locDefs As CscLocatorDefs = cscClass.Locators

        ' Perform validation of training data
        For iLoc As Integer = 0 To locatorDefsCount - 1
            Dim locatorDef As CscLocatorDef = locDefs(iLoc)
            Dim extractionMethod As ICscExtractionMethod = locatorDef.LocatorMethod

            ' Only methods that support the default training mode are checked. Training data is
            ' built before the cast, so a method that supports training but lacks the trainable
            ' interface gets data built and is then skipped.
            If (extractionMethod IsNot Nothing AndAlso extractionMethod.SupportTraining(CInt(Galtarix.Cascade.Image.CscTrainingMode.cstmDefault))) Then
                Dim trainingData As CscXDocField = TrainingFieldGenerator.CreateTrainingData(locatorDef, cscClass, xDoc, locatorNameInfoToFieldNameMapping)
                Dim trainableExtractionMethod As ICscTrainableExtractionMethod = TryCast(extractionMethod, ICscTrainableExtractionMethod)
                If (trainableExtractionMethod IsNot Nothing) Then
                    Dim methodSpecificError As String = ""
                    ' CType needs xDoc to be a concrete CscXDocument; any other implementation of
                    ' the interface raises InvalidCastException here.
                    If (Not trainableExtractionMethod.ValidateTrainingDocument(CType(xDoc, CscXDocument), trainingData, methodSpecificError)) Then
                        valid = False
                        methodSpecificError = UpdateValidationErrorMessage(cscClass, locatorDef, methodSpecificError)
                        ' The line break goes only between messages, so the first message has no
                        ' leading newline.
                        If (Len(validationError) > 0) Then
                            validationError = validationError + vbNewLine
                        End If
                        validationError = validationError + methodSpecificError
                    End If
                End If
            End If
        Next

        Return valid
    End Function

    ''' <summary>
    ''' Returns an empty string when nothing is missing. Otherwise it returns the localized warning
    ''' followed by the comma-separated names of the offending fields.
    ''' </summary>
    Public Shared Function ValidateFieldAssignments(ByVal cscXDocument As ICscXDocument, ByVal cscClass As CscClass,
                                        ByVal locatorNameInfoToFieldNameMapping As IDictionary(Of LocatorNameInfo, String)
                                        ) As String
        Dim strWarningMessage As String = String.Empty
        ' Perform validation of training data
        Dim locDefs As CscLocatorDefs = cscClass.Locators
        For iLoc As Integer = 0 To locDefs.Count - 1
            Dim locatorDef As CscLocatorDef = locDefs(iLoc)
            Dim extractionMethod As ICscExtractionMethod = locatorDef.LocatorMethod
            If (extractionMethod IsNot Nothing AndAlso extractionMethod.SupportTraining(CInt(Galtarix.Cascade.Image.CscTrainingMode.cstmDefault))) Then
                Dim locName As String = locatorDef.Name
                For iSub As Integer = 0 To locatorDef.SubFieldCount - 1
                    Dim locSubFieldName As String = locatorDef.SubFieldName(iSub)
                    Dim locatorNameInfo As New LocatorNameInfo(locName, locSubFieldName)
                    ' Subfields absent from the mapping are skipped, and the vendor ID and name
                    ' fields are never reported.
                    If locatorNameInfoToFieldNameMapping.ContainsKey(locatorNameInfo) Then
                        Dim fieldName As String = locatorNameInfoToFieldNameMapping(locatorNameInfo)
                        If fieldName <> "VendorID" And fieldName <> "VendorName" Then
                            Dim extField As CscXDocField = cscXDocument.Fields.ItemByName(fieldName)
                            ' A field is reported when it has text while both width and height are
                            ' zero, meaning a value with no position. Empty fields, and fields
                            ' with any extent, pass.
                            If Not (String.IsNullOrEmpty(extField.Text) OrElse (extField.Width > 0 Or extField.Height > 0)) Then
                                If String.IsNullOrEmpty(strWarningMessage) Then strWarningMessage = dlgEditDocument_lng.WarningFieldsNotAssigned
                                strWarningMessage += fieldName + ", "

                            End If
                        End If
                    End If
                Next
            End If
        Next
        If Not String.IsNullOrEmpty(strWarningMessage) Then
            ' For example, the warning followed by "Total, Date, " becomes the warning followed by
            ' "Total, Date": spaces are trimmed first, then the comma.
            strWarningMessage = strWarningMessage.TrimEnd(" "c)
            strWarningMessage = strWarningMessage.TrimEnd(","c)
        End If
        Return strWarningMessage
    End Function

    ''' <summary>
    ''' Only the first subfield whose quoted name appears in the message and resolves to a field is
    ''' rewritten. Replace then swaps every quoted occurrence, so "\"Account Number\" missing"
    ''' becomes "\"AcctNo\" missing" when AcctNo is the last field using that subfield.
    ''' </summary>
    Public Shared Function UpdateValidationErrorMessage(ByVal cscClass As ICscClass, ByVal locatorDef As ICscLocatorDef, ByVal validationErrorFromExtractionMethod As String) As String
        For iSub As Integer = 0 To locatorDef.SubFieldCount - 1

            ' When the cursor is in the validation error popup the loc subfield name is wrapped in quotes like "Account Number" in a validation error.
            ' The names need to be replaced with the field name since that's what the user can interact with in the popup.
            ' The method below searches the fields to find the last field that uses a locator subfield name.
            Dim locSubFieldName As String = locatorDef.SubFieldName(iSub)
            If InStr(validationErrorFromExtractionMethod, """" + locSubFieldName + """") > 0 Then
                Dim fieldName As String = FindLastFieldThatUsesLocSubfield(cscClass, locatorDef.Name, locSubFieldName)
                ' When no field uses the subfield, its name stays and the loop moves on to the
                ' next subfield.
                If fieldName.Length > 0 Then
                    validationErrorFromExtractionMethod = validationErrorFromExtractionMethod.Replace("""" + locSubFieldName + """", """" + fieldName + """")
                    Exit For
                End If
            End If
        Next
        Return validationErrorFromExtractionMethod
    End Function

    Private Shared Function FindLastFieldThatUsesLocSubfield(ByVal cscClass As ICscClass, ByVal locatorName As String, ByVal subFieldName As String) As String
        ' Walking backwards makes the last field in class order win when several fields share a
        ' locator subfield.
        For fieldIndex As Integer = cscClass.Fields.Count - 1 To 0 Step -1
            Dim locatorNameInfo As LocatorNameInfo = cscClass.Fields.ItemByIndex(fieldIndex).GetLocatorNameInfo()
            If locatorNameInfo IsNot Nothing AndAlso Len(locatorNameInfo.Name) > 0 Then
                Dim containsFieldsInsideTable As Boolean = False
                ' A nonempty table model name makes the lookup ask for the locator infos that
                ' apply to fields inside tables.
                If Len(cscClass.Fields.Item(fieldIndex).TableModelName) > 0 Then
                    containsFieldsInsideTable = True
                End If
                Dim trainableLocatorsNameInfos As List(Of LocatorNameInfo) = cscClass.GetTrainableLocatorNameInfos(locatorNameInfo, containsFieldsInsideTable)
                For i As Integer = 0 To trainableLocatorsNameInfos.Count - 1
                    If locatorName = trainableLocatorsNameInfos(i).Name And subFieldName = trainableLocatorsNameInfos(i).SubFieldName Then
                        Return cscClass.Fields.Item(fieldIndex).Name
                    End If
                Next
            End If
        Next
        ' The caller treats this empty result as leaving the name unchanged.
        Return String.Empty
    End Function
End Class
