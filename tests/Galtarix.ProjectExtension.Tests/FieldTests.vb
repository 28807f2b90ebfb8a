Imports Galtarix.Cascade.Project
Imports Galtarix.ProjectExtension
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors

' A field of a class gets a date formatter in its field options (dlgFieldOptions, as the designer opens it on the
' fields selected; a setting mixed among them, clicked, is saved on each), and a regular-expression validation the formats a value must have (dlgRegExpValidation with its
' format definitions, ctlLocFormatDef): a format is added, one with an empty expression is refused.
Public Class FieldTests

    Public Sub New()
        Host.Start()
    End Sub

    <Fact>
    Public Sub FieldOptions_DateFormatterChosen_IsTheFieldsFormatter()
        Dim invoice As CscClass = Nothing
        Dim project As CscProject = Host.ProjectWithFields(invoice, "InvoiceDate", "Total")
        Dim dates As ICscFieldFormatter = New CscDateFormatter()
        dates.Name = "Dates"
        project.FieldFormatters.Add(dates)
        Dim field As CscFieldDef = invoice.Fields.ItemByName("InvoiceDate")
        Dim changed, defaultChanged, trainingChanged As Boolean
        Dim offered As New List(Of String)

        Dim dialog As New dlgFieldOptions()
        ' Start reports a change in its argument.
        Host.Run(
            Function() dialog.Start(Nothing, {field}, invoice, project, changed, defaultChanged, trainingChanged),
            Function()
                If Host.Shown(Of dlgFieldOptions)() Is Nothing Then Return False
                Host.Screenshot("dlgFieldOptions")
                Dim formatters As UltraComboEditor = Host.Find(Of UltraComboEditor)(dialog, "uceFieldFormatting")
                For Each item As Infragistics.Win.ValueListItem In formatters.Items
                    offered.Add(item.DisplayText)
                Next
                formatters.SelectedIndex = formatters.FindStringExact("Dates")
                Host.Find(Of UltraButton)(dialog, "btnOK").PerformClick()
                Return True
            End Function)

        Assert.Contains("Dates", offered)
        Assert.True(changed)
        Assert.Equal("Dates", field.FieldFormatter)
        Assert.Equal("", invoice.Fields.ItemByName("Total").FieldFormatter)
    End Sub

    <Fact>
    Public Sub FieldOptions_MixedSettingClicked_IsSavedOnEveryField()
        Dim invoice As CscClass = Nothing
        Dim project As CscProject = Host.ProjectWithFields(invoice, "InvoiceNumber", "Total")
        invoice.Fields.ItemByName("Total").ForceCapital = True
        Dim changed, defaultChanged, trainingChanged As Boolean
        Dim mixed As CheckState
        Dim clicked As Boolean

        Dim dialog As New dlgFieldOptions()
        Host.Run(
            Function() dialog.Start(Nothing, {invoice.Fields.ItemByName("InvoiceNumber"), invoice.Fields.ItemByName("Total")}, invoice, project, changed, defaultChanged, trainingChanged),
            Function()
                If Host.Shown(Of dlgFieldOptions)() Is Nothing Then Return False
                ' The user clicks the mixed check box once: it takes one setting for both fields.
                Dim capital As UltraCheckEditor = Host.Find(Of UltraCheckEditor)(dialog, "chkForceCapital")
                mixed = capital.CheckState
                GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(capital, {EventArgs.Empty})
                clicked = capital.Checked
                Host.Find(Of UltraButton)(dialog, "btnOK").PerformClick()
                Return True
            End Function)

        Assert.Equal(CheckState.Indeterminate, mixed)
        Assert.True(changed)
        Assert.Equal(clicked, invoice.Fields.ItemByName("InvoiceNumber").ForceCapital)
        Assert.Equal(clicked, invoice.Fields.ItemByName("Total").ForceCapital)
    End Sub

    <Fact>
    Public Sub RegExpValidation_FormatAdded_EmptyExpressionRefused()
        Dim invoice As CscClass = Nothing
        Dim project As CscProject = Host.ProjectWithFields(invoice, "InvoiceNumber")
        Dim validation As CscRegExpValidation = New CscRegExpValidation()
        validation.Name = "InvoiceNumbers"
        project.ValidationMethods.Add(validation)
        Dim dialog As dlgRegExpValidation = Nothing
        Dim addEnabledWhenEmpty As Boolean = True
        Dim refusal As Form = Nothing
        Dim closing As Boolean = False

        Dim saved As Boolean = Host.Run(
            Function() dlgRegExpValidation.DisplayValidationDlg(validation, project, New Galtarix.Shared.WPF.Dialogs.MetaWindowWinForms(Nothing), False),
            Function()
                dialog = Host.Shown(Of dlgRegExpValidation)()
                If dialog Is Nothing Then Return False
                Host.Find(Of RichTextBox)(dialog, "txtRegExp").Text = "[0-9]{4}-[0-9]{3}"
                Host.Find(Of UltraButton)(dialog, "btnAddRegExp").PerformClick()
                Return True
            End Function,
            Function()
                ' An empty expression: the add button goes off; pressed all the same, a message refuses it.
                Dim expression As RichTextBox = Host.Find(Of RichTextBox)(dialog, "txtRegExp")
                expression.Text = ""
                Dim add As UltraButton = Host.Find(Of UltraButton)(dialog, "btnAddRegExp")
                addEnabledWhenEmpty = add.Enabled
                add.Enabled = True
                add.PerformClick()
                Return True
            End Function,
            Function()
                refusal = Host.TopFormOtherThan(dialog)
                If refusal Is Nothing Then Return False
                refusal.DialogResult = DialogResult.OK
                Return True
            End Function,
            Function() Host.TopFormOtherThan(dialog) Is Nothing,
            Function()
                ' OK closes the dialog; while the format definitions count as changed (the control's Changed, which
                ' follows the state of its modify button) it asks first whether to close: yes.
                Dim question As Form = Host.TopFormOtherThan(dialog)
                If question IsNot Nothing Then
                    question.DialogResult = DialogResult.Yes
                    Return True
                End If
                If closing Then Return False
                closing = True
                Dim asks As Boolean = Host.Find(Of ctlLocFormatDef)(dialog, "CtlLocFormatDef1").Changed
                dialog.BeginInvoke(New Action(Sub() Host.Find(Of UltraButton)(dialog, "UltraButton2").PerformClick()))
                Return Not asks
            End Function)

        Assert.Equal(1, validation.RegularExpressions.Count)
        Assert.True(saved)
        Assert.False(addEnabledWhenEmpty)
        Assert.NotNull(refusal)
        Assert.Equal("[0-9]{4}-[0-9]{3}", validation.RegularExpressions.ItemByIndex(0).RegularExpression)
    End Sub

End Class
