Imports Galtarix.Cascade.Project
Imports Galtarix.ProjectExtension

' A class's document review rules (ctlDocumentReviewRules, as the designer shows it for the class chosen): a rule added
' opens in its dialog (dlgDocReviewRule) as a page count rule; the count set there is the rule's after the project is
' saved and opened again.
Public Class ReviewRuleTests

    Public Sub New()
        Host.Start()
    End Sub

    <Fact>
    Public Sub DocumentReviewRuleAdded_PageCountSet_IsKept()
        Dim invoice As CscClass = Nothing
        Dim project As CscProject = Host.ProjectWithFields(invoice)
        Dim rules As New ctlDocumentReviewRules() With {.Dock = DockStyle.Fill}
        Dim shownPages As Decimal

        Using designer As New Form() With {.Size = New Size(800, 600)}
            designer.Controls.Add(rules)
            rules.SetEnableDisable(True)
            rules.SetProject(project)
            rules.SetClass(invoice)
            Host.Run(Function() designer.ShowDialog(),
                Function()
                    Dim hidden As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
                    Dim toolbars = DirectCast(GetType(ctlDocumentReviewRules).GetProperty("utmDocReviewRules", hidden).GetValue(rules), Infragistics.Win.UltraWinToolbars.UltraToolbarsManager)
                    Host.Later(rules, Sub() GetType(Infragistics.Win.UltraWinToolbars.UltraToolbarsManager).GetMethod("OnToolClick", hidden).Invoke(toolbars, {toolbars.Tools("AddDocReviewRule")}))
                    Return True
                End Function,
                Function()
                    Dim dialog As dlgDocReviewRule = Host.Shown(Of dlgDocReviewRule)()
                    If dialog Is Nothing Then Return False
                    Host.Screenshot("dlgDocReviewRule")
                    Dim pages As NumericUpDown = Host.Find(Of NumericUpDown)(dialog, "nudNumPages")
                    shownPages = pages.Value
                    pages.Value = 3
                    Host.Find(Of Button)(dialog, "btnClose").PerformClick()
                    Return True
                End Function,
                Function()
                    If Host.TopFormOtherThan(designer) IsNot Nothing Then Return False
                    designer.DialogResult = DialogResult.OK
                    Return True
                End Function)
        End Using

        Assert.Equal(1D, shownPages)
        Dim kept As ICscDocStructureRule = Host.Reopened(project).ClassByName("Invoice").DocStructureRules.ItemByIndex(0)
        Assert.Equal(3D, DirectCast(kept, CscStandardDocRule).NumberOfPages)
        Assert.Equal(New CscStandardDocRule().FixedDescription, kept.FixedDescription)
    End Sub

End Class
