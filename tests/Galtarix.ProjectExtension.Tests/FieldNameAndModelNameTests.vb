Imports Galtarix.Cascade.Project
Imports Galtarix.ProjectExtension
Imports Infragistics.Win.Misc

' Names that the project keeps as the designer's dialogs give them: a field's display name typed in its options
' (dlgFieldOptions) is shown there again; a table model added on the tables page (ctlTableSettings) under a name that a
' model has is refused with the engine's message.
Public Class FieldNameAndModelNameTests

    Public Sub New()
        Host.Start()
    End Sub

    ''' <summary>The field options opened on the field, as the designer opens them; the step acts on the dialog and
    ''' closes it.</summary>
    Private Shared Sub WithFieldOptions(ByVal project As CscProject, ByVal invoice As CscClass, ByVal field As CscFieldDef, ByVal act As Action(Of dlgFieldOptions))
        Dim dialog As New dlgFieldOptions()
        Dim changed, defaultChanged, trainingChanged As Boolean
        Host.Run(
            Function() dialog.Start(Nothing, {field}, invoice, project, changed, defaultChanged, trainingChanged),
            Function()
                If Host.Shown(Of dlgFieldOptions)() Is Nothing Then Return False
                act(dialog)
                Return True
            End Function)
    End Sub

    <Fact>
    Public Sub FieldOptions_DisplayNameTyped_IsShownWhenTheyAreOpenedAgain()
        Dim invoice As CscClass = Nothing
        Dim project As CscProject = Host.ProjectWithFields(invoice, "Total")
        Dim field As CscFieldDef = invoice.Fields.ItemByName("Total")
        WithFieldOptions(project, invoice, field,
            Sub(dialog)
                Host.Find(Of TextBox)(dialog, "txtDisplayName").Text = "Amount due"
                Host.Find(Of UltraButton)(dialog, "btnOK").PerformClick()
            End Sub)
        Dim shown As String = Nothing
        WithFieldOptions(project, invoice, field,
            Sub(dialog)
                shown = Host.Find(Of TextBox)(dialog, "txtDisplayName").Text
                Host.Find(Of UltraButton)(dialog, "btnCancel").PerformClick()
            End Sub)
        Assert.Equal("Amount due", shown)
    End Sub

    <Fact>
    Public Sub TablesPage_ModelAddedUnderATakenName_IsRefusedWithTheEnginesMessage()
        Dim invoice As CscClass = Nothing
        Dim project As CscProject = Host.ProjectWithFields(invoice)
        Dim model As CscTableModel = New CscTableModel()
        model.Name = "Items"
        project.TableModels.Add(model)
        Dim refusal As String = Nothing

        Host.OnPage(Of ctlTableSettings)(project,
            Function(page, settings)
                Dim hidden As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
                Dim toolbars = DirectCast(GetType(ctlTableSettings).GetProperty("utmModels", hidden).GetValue(page), Infragistics.Win.UltraWinToolbars.UltraToolbarsManager)
                Host.Later(page, Sub() GetType(Infragistics.Win.UltraWinToolbars.UltraToolbarsManager).GetMethod("OnToolClick", hidden).Invoke(toolbars, {toolbars.Tools("Add")}))
                Return True
            End Function,
            Function(page, settings)
                Dim input As Form = Host.TopFormOtherThan(settings)
                If input Is Nothing Then Return False
                Host.Find(Of TextBox)(input, "txtInput").Text = "Items"
                input.DialogResult = DialogResult.OK
                Return True
            End Function,
            Function(page, settings)
                ' The refusal's message box; where the model is added instead, its dialog that opens on it.
                Dim shown As Form = Host.TopFormOtherThan(settings)
                If shown Is Nothing OrElse TypeOf shown Is Galtarix.Shared.InputDialog Then Return False
                Dim text = shown.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                If text IsNot Nothing Then refusal = CStr(text.GetValue(shown))
                shown.Close()
                Return True
            End Function,
            Function(page, settings)
                If Host.TopFormOtherThan(settings) IsNot Nothing Then Return False
                settings.DialogResult = DialogResult.OK
                Return True
            End Function)

        Assert.StartsWith("The project already has a table model Items", refusal)
        Assert.Equal(1, project.TableModels.Count)
    End Sub

End Class
