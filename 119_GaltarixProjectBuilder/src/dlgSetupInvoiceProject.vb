' Implements a three-tab wizard for invoice project options: formatting, validation and knowledge
' base. The shared entry point builds an instance, stores the settings object and project in
' fields, shows the form modally and disposes it afterwards. Back and Next step through the tabs,
' and the tab-change handler keeps the button states and the Enter-key target in step with the
' current tab. Each formatter, validation and import button opens a sub-dialog on one member of
' the settings object or on the project, then reveals a marker picture beside it. Help opens from
' the Help button or from F1.
Option Explicit On
Option Strict On


Imports Galtarix.Cascade.Project
Imports Galtarix.Mailroom.Common.modMain
Imports Galtarix.ProjectExtension
Imports Galtarix.Shared
Public Class dlgSetupInvoiceProject


    ''' <summary>
    ''' Its members are handed to the sub-dialogs. It is assigned before ShowDialog, so every button
    ''' handler can read it while the form is open.
    ''' </summary>
    Private m_oInvoiceSettings As clsInvoiceOptions
    ''' <summary>
    ''' Passed to every sub-dialog, and used as the source of the base class for the knowledge base
    ''' import.
    ''' </summary>
    Private m_oProject As CscProject
    ''' <summary>
    ''' Passed as the help context id to modHelp.ShowWebHelp, both from the Help button and from F1.
    ''' </summary>
    Private Const nCONTEXTID As Integer = 27

#Region "Display dialog"


    ''' <summary>
    ''' The caller needs no reference to the form. Dispose runs only after ShowDialog returns,
    ''' because ShowDialog blocks until the form closes. Nothing is returned to the caller.
    ''' </summary>
    Public Shared Sub DisplayOptionsDialog(ByVal oInvoiceSettings As clsInvoiceOptions, ByVal oProject As CscProject, ByVal oParent As System.Windows.Forms.IWin32Window)

        Dim dlg As New dlgSetupInvoiceProject
        Call dlg.OnDisplayOptionsDialog(oInvoiceSettings, oProject, oParent)
        dlg.Dispose()

    End Sub

    ''' <summary>
    ''' The fields must be set before ShowDialog, because the handlers read them inside the modal
    ''' loop.
    ''' </summary>
    Public Sub OnDisplayOptionsDialog(ByVal oInvoiceSettings As clsInvoiceOptions, ByVal oProject As CscProject, ByVal oParent As System.Windows.Forms.IWin32Window)

        m_oInvoiceSettings = oInvoiceSettings
        m_oProject = oProject
        Me.ShowDialog(oParent)

    End Sub

#End Region

#Region "buttons"
    ''' <summary>
    ''' Tabs 0 to 2 are formatting, validation and knowledge base. The first tab disables Back. The
    ''' last tab disables Next and makes Enter trigger Finish. The middle tab enables both buttons
    ''' and makes Enter go Next.
    ''' </summary>
    Private Sub tabOptions_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tabOptions.SelectedTabChanged
        Select Case tabOptions.SelectedTab.Index
            Case 0 ' formatting tab
                btnBack.Enabled = False
                btnNext.Enabled = True
                AcceptButton = btnNext
            Case 1 ' validation tab
                btnBack.Enabled = True
                btnNext.Enabled = True
                AcceptButton = btnNext
            Case 2 ' knowledge base tab
                btnBack.Enabled = True
                btnNext.Enabled = False
                AcceptButton = btnFinish
        End Select
    End Sub


    Private Sub btnBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBack.Click
        ' Without this guard, Back on the first tab would index Tabs(-1).
        If tabOptions.SelectedTab.Index <= 0 Then Exit Sub
        tabOptions.SelectedTab = tabOptions.Tabs(tabOptions.SelectedTab.Index - 1)
    End Sub


    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNext.Click
        ' The upper bound of 2 assumes exactly three tabs. Adding a tab means changing this bound
        ' and the Select Case above.
        If tabOptions.SelectedTab.Index >= 2 Then Exit Sub
        tabOptions.SelectedTab = tabOptions.Tabs(tabOptions.SelectedTab.Index + 1)
    End Sub


    ''' <summary>
    ''' Close only ends ShowDialog. No DialogResult is set and nothing is saved here.
    ''' </summary>
    Private Sub btnFinish_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFinish.Click
        Me.Close()
    End Sub


    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    ''' <summary>
    ''' By default, WinForms delivers KeyDown to the form only when the form itself has focus or
    ''' KeyPreview is on.
    ''' </summary>
    Private Sub dlgSetupInvoiceProject_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

    Private Sub InternalShowHelp()
        Call modHelp.ShowWebHelp(nCONTEXTID, "ProjectBuilder", GetWebHelpRegistryPath(m_IOEM.RegSection), "HelpRootPath", m_IOEM.MsgBoxTitle)
    End Sub

    Private Sub btnDateFormatter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDateFormatter.Click
        ' The MetaWindowWinForms wrapper makes this form the owner of the sub-dialog. The marker
        ' picture is set visible whenever the sub-dialog returns and is never hidden again.
        dlgDateFormatter.DisplayFormatterDlg(CType(m_oInvoiceSettings.m_DateFormatter, Cascade.Project.ICscFieldFormatter), m_oProject, New Galtarix.Shared.WPF.Dialogs.MetaWindowWinForms(Me))
        picDateFormatter.Visible = True
    End Sub


    Private Sub btnAmountFormatter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAmountFormatter.Click
        dlgAmountFormatter.DisplayFormatterDlg(CType(m_oInvoiceSettings.m_AmountFormatter, Cascade.Project.ICscFieldFormatter), m_oProject, New Galtarix.Shared.WPF.Dialogs.MetaWindowWinForms(Me))
        picAmountFormatter.Visible = True
    End Sub


    Private Sub btnInvoiceDate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnInvoiceDate.Click
        ' The invoice date and order date buttons share the same date validation dialog and differ
        ' only in the member they pass.
        dlgDateValidation.DisplayValidationDlg(CType(m_oInvoiceSettings.m_InvoiceDateVali, ICscValidationMethod), m_oProject, New Galtarix.Shared.WPF.Dialogs.MetaWindowWinForms(Me))
        picInvoiceDate.Visible = True
    End Sub


    Private Sub btnOrderDate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOrderDate.Click
        dlgDateValidation.DisplayValidationDlg(CType(m_oInvoiceSettings.m_OrderDateVali, ICscValidationMethod), m_oProject, New Galtarix.Shared.WPF.Dialogs.MetaWindowWinForms(Me))
        picOrderDate.Visible = True
    End Sub


    Private Sub btnInvoiceNumber_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnInvoiceNumber.Click
        ' The four number buttons call the regular-expression dialog with the same trailing False.
        ' They differ only in the settings member and the marker they use.
        dlgRegExpValidation.DisplayValidationDlg(CType(m_oInvoiceSettings.m_InvoiceNumberVali, ICscValidationMethod), m_oProject, New Galtarix.Shared.WPF.Dialogs.MetaWindowWinForms(Me), False)
        picInvoiceNumber.Visible = True
    End Sub


    Private Sub btnCustomerNumber_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCustomerNumber.Click
        dlgRegExpValidation.DisplayValidationDlg(CType(m_oInvoiceSettings.m_CustomerNumberVali, ICscValidationMethod), m_oProject, New Galtarix.Shared.WPF.Dialogs.MetaWindowWinForms(Me), False)
        picCustomerNumber.Visible = True
    End Sub


    Private Sub btnVATNumber_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnVATNumber.Click
        dlgRegExpValidation.DisplayValidationDlg(CType(m_oInvoiceSettings.m_VATIdVali, ICscValidationMethod), m_oProject, New Galtarix.Shared.WPF.Dialogs.MetaWindowWinForms(Me), False)
        picVatNumber.Visible = True
    End Sub


    Private Sub btnOrderNumber_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOrderNumber.Click
        dlgRegExpValidation.DisplayValidationDlg(CType(m_oInvoiceSettings.m_OrderNumberVali, ICscValidationMethod), m_oProject, New Galtarix.Shared.WPF.Dialogs.MetaWindowWinForms(Me), False)
        picOrderNumber.Visible = True
    End Sub


    Private Sub btnAmountValidation_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAmountValidation.Click
        ' Opens the amount validation dialog on m_InvoiceVali. Its marker is picAmountFields,
        ' which is not named after the button.
        dlgInvoiceValidation.DisplayValidationDlg(CType(m_oInvoiceSettings.m_InvoiceVali, ICscValidationMethod), m_oProject, New Galtarix.Shared.WPF.Dialogs.MetaWindowWinForms(Me))
        picAmountFields.Visible = True
    End Sub


    Private Sub btnKnowledgeBases_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnKnowledgeBases.Click
        ' The import always targets the invoice base class of the project (base class 1). The mark is shown once
        ' the import dialog closes, whatever myReturn holds.
        Dim currentClass As CscClass = m_oProject.BaseClasses.Item(1)

        ' A new import dialog is created on each click, with this form as the owner.
        Dim myImportDialog As New Galtarix.ProjectExtension.dlgOldImportKnowledgeBase
        Dim myReturn As Boolean = myImportDialog.ShowImportDialog(m_oProject, currentClass, Me)
        picImport.Visible = True
    End Sub
#End Region
End Class
