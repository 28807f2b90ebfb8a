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

    ''' <summary>The class "Invoice" of a project (a new one where none is given) with these locators in this order;
    ''' gives the last one.</summary>
    Friend Function LocatorsOf(ByRef project As CscProject, ByRef invoice As CscClass, ParamArray ByVal locators As KeyValuePair(Of String, ICscExtractionMethod)()) As CscLocatorDef
        If project Is Nothing Then project = New CscProjectClass()
        invoice = project.AddClass("Invoice", "")
        For Each added In locators
            AddLocator(invoice, added.Key, added.Value)
        Next
        Host()
        Return invoice.Locators.ItemByName(locators.Last().Key)
    End Function

    ''' <summary>A project read from a file of the engine stand-in that holds an SQL database of this name with this many fields.</summary>
    Friend Function ProjectWithFields(ByVal name As String, ByVal fieldCount As Integer) As CscProject
        Dim project As CscProject = New CscProjectClass()
        project.LoadFromString("<GaltarixEngineStandIn><object type=""CscProjectClass"" id=""1""><value name=""Databases"" type=""CscDatabasesClass"" id=""2""><item type=""CscDatabaseClass"" id=""3"">" &
                               "<value name=""Name"" type=""String"">" & name & "</value><value name=""FieldCount"" type=""Int32"">" & fieldCount & "</value>" &
                               "<value name=""DatabaseType"" type=""Galtarix.Cascade.Project.CscDatabaseType, Galtarix.Cascade.Project"">1</value></item></value></object></GaltarixEngineStandIn>")
        Return project
    End Function

    Friend Function Named(ByVal name As String, ByVal method As ICscExtractionMethod) As KeyValuePair(Of String, ICscExtractionMethod)
        Return New KeyValuePair(Of String, ICscExtractionMethod)(name, method)
    End Function

    Friend Sub RunTest(ByVal dialog As Form, ByVal mode As ILocatorDialog.eTestExecutionMode)
        Dim bar = AllControls(dialog).OfType(Of TestButtons)().First()
        bar.SetTestExecutionMode(mode)
        Cursor.Position = New Drawing.Point(0, 0)
        DirectCast(bar.Controls.Find("_testDropDownButton", True)(0), Button).PerformClick()
    End Sub

    Private Function AllControls(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    ''' <summary>The texts of the alternatives that the dialog's result view shows.</summary>
    Friend Function Shown(ByVal dialog As Form) As String()
        Dim results = DirectCast(dialog.Controls.Find("Tree_Alternatives", True)(0), Galtarix.Memphis.TreeGrid.AxMpsTreeGrid)
        Return Enumerable.Range(0, results.ListCount).Select(Function(i) results.CellText(i, 2)).ToArray()
    End Function

End Module
