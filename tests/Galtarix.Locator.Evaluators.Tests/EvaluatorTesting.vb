Imports Galtarix.Cascade.FormatLoc
Imports Galtarix.Cascade.Project
Imports Galtarix.Locator

' What an evaluator dialog is started on (a class of the engine stand-in with input locators before the evaluator), and
' the user's test on it: the mode chosen from the test button's drop-down, then the button itself (its drop-down part
' stays away from the mouse).
Friend Module EvaluatorTesting

    ''' <summary>A format locator that finds the words these expressions match.</summary>
    Friend Function Formats(ParamArray ByVal expressions As String()) As CscFormatLocatorClass
        Dim method As New CscFormatLocatorClass()
        For Each expression In expressions
            method.FormatDefinitions.Add(expression)
        Next
        Return method
    End Function

    ''' <summary>The class "Invoice" of a new project with these locators in this order; gives the last one.</summary>
    Friend Function LocatorsOf(ByRef project As CscProject, ByRef invoice As CscClass, ParamArray ByVal locators As KeyValuePair(Of String, ICscExtractionMethod)()) As CscLocatorDef
        LocatorOf(locators(0).Key, locators(0).Value, project, invoice)
        For Each added In locators.Skip(1)
            Dim definition As New CscLocatorDefClass()
            definition.Name = added.Key
            invoice.Locators.Add(definition)
            invoice.Locators.ItemByName(added.Key).AssignLocatorMethod(added.Value)
        Next
        Host()
        Return invoice.Locators.ItemByName(locators.Last().Key)
    End Function

    Friend Function Named(ByVal name As String, ByVal method As ICscExtractionMethod) As KeyValuePair(Of String, ICscExtractionMethod)
        Return New KeyValuePair(Of String, ICscExtractionMethod)(name, method)
    End Function

    Friend Sub RunTest(ByVal dialog As Form, ByVal mode As ILocatorDialog.eTestExecutionMode)
        Dim bar = dialog.Controls.OfType(Of Control)().SelectMany(Function(c) If(TypeOf c Is TestButtons, {c}, c.Controls.Find("TestButtons1", True))).OfType(Of TestButtons)().First()
        bar.SetTestExecutionMode(mode)
        Cursor.Position = New Drawing.Point(0, 0)
        DirectCast(bar.Controls.Find("_testDropDownButton", True)(0), Button).PerformClick()
    End Sub

    ''' <summary>The texts of the alternatives that the dialog's result view shows.</summary>
    Friend Function Shown(ByVal dialog As Form) As String()
        Dim results = DirectCast(dialog.Controls.Find("Tree_Alternatives", True)(0), Galtarix.Memphis.TreeGrid.AxMpsTreeGrid)
        Return Enumerable.Range(0, results.ListCount).Select(Function(i) results.CellText(i, 2)).ToArray()
    End Function

End Module
