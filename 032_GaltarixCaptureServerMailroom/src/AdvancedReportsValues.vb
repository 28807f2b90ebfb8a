' Sends classification analytics values for an X-Document to a report action supplied by the
' caller, each under a fixed report name. The caller also supplies the lookup that turns a class
' id into a class, so this module keeps no state of its own.
Imports System.Text
Imports Galtarix.Capture.Backend
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Mailroom.Logger
Imports ICscResult = Galtarix.Cascade.XDoc.ICscResult

Module AdvancedReportsValues

    ''' <summary>
    ''' Updates report values for analytics
    ''' </summary>
    ''' <param name="xdocument">X-Document</param>
    ''' <param name="reportAction">action for adding report values</param>
    ''' <param name="getClass">Get class method from project</param>
    ''' <param name="useUTF7Enconding">Flag if UTF7 encoding shall be used</param>
    Friend Sub UpdateClassificationValuesForAnalytics(xdocument As ICscXDocument, reportAction As Action(Of String, String, Boolean),
                                                       getClass As Func(Of Integer, ICscClass),
                                                       useUTF7Enconding As Boolean)

        ApplicationLogger.LogDebug("AdvancedReportsValues", "UpdateClassificationValuesForAnalytics", "Updating Classification values for analytics", MethodStartEnd.Start)

        Dim classDoc As ICscResult = xdocument.ClassificationResult

        If classDoc IsNot Nothing Then
            Dim bestClass As Integer
            ' A nonzero final class id wins, and the best class id from classification is used
            ' only when the final one is zero.
            If classDoc.FinalClassId(0) <> 0 Then
                bestClass = classDoc.FinalClassId(0)
            Else
                bestClass = classDoc.BestClassId(0)
            End If

            Dim theClass As ICscClass = getClass(bestClass)

            ' The document type name is reported only when the lookup finds a class, but the
            ' confidence is reported either way.
            If theClass IsNot Nothing Then
                reportAction("Galtarix.Transformation.Reports.SuggestedDocumentType", theClass.Name, useUTF7Enconding)
            End If

            ' Confidence is scaled to a percentage before it becomes a string, so 0.5 is reported
            ' as 50.
            Dim confidence As Single = classDoc.Confidence(bestClass) * 100
            reportAction("Galtarix.Transformation.Reports.ClassificationConfidence", confidence.ToString(), useUTF7Enconding)

        End If

        ' This flag is reported even when the document has no classification result.
        Dim classificationIsConfident As Boolean = Not xdocument.ClassificationUnconfident
        reportAction("Galtarix.Transformation.Reports.ClassificationIsConfident", BoolConverter.ConvertBack(classificationIsConfident), useUTF7Enconding)

        ApplicationLogger.LogDebug("AdvancedReportsValues", "UpdateClassificationValuesForAnalytics", "Updating Classification values for analytics", MethodStartEnd.End)
    End Sub


End Module
