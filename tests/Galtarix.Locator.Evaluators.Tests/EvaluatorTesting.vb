Imports Galtarix.Locator

' The user's test on an evaluator dialog: the mode chosen from the test button's drop-down, then the button itself (its
' drop-down part stays away from the mouse).
Friend Module EvaluatorTesting

    Friend Sub RunTest(ByVal dialog As Form, ByVal mode As ILocatorDialog.eTestExecutionMode)
        Dim bar = dialog.Controls.Find("TestButtons1", True).OfType(Of TestButtons)().Single()
        bar.SetTestExecutionMode(mode)
        Cursor.Position = New Drawing.Point(0, 0)
        DirectCast(bar.Controls.Find("_testDropDownButton", True)(0), Button).PerformClick()
    End Sub

End Module
