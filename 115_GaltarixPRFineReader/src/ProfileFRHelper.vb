Imports Galtarix.Memphis.FR

''' <summary>
''' Reads what the FineReader recognizer offers for its page profiles.
''' </summary>
Public Class ProfileFRHelper

    ''' <summary>
    ''' The recognizer's predefined languages, in the recognizer's order.
    ''' </summary>
    Public Function GetPredefinedLanguageSet(ByVal Recognizer As MpsPageRecognizerFR) As IEnumerable(Of Language)
        Dim LangSet As New List(Of Language)
        Dim InternalName As String = Nothing
        Dim ExternalName As String = Nothing

        For i As Integer = 0 To Recognizer.GetPredefinedLanguageCountNew() - 1
            Recognizer.GetPredefinedLanguageNew(i, InternalName, ExternalName)
            LangSet.Add(New Language(InternalName, ExternalName))
        Next
        Return LangSet
    End Function
End Class
