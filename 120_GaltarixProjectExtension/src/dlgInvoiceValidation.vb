' Lets the user edit an invoice validation method's settings: rounding step, tax and
' reconstruction options, discount rates and the countries it applies to. It also lets the user
' try those settings on test values. ShowValidationDlg fills every control while m_bInitializing
' is set, so the change events that fire during setup do not count as edits. It then shows the
' dialog modally and calls Save only when OK is pressed and m_bModified is set. The tax model of
' the checked countries drives which formula text, option groups and grid rows are visible. The
' test run temporarily applies unsaved settings to the validation object and puts the old ones
' back afterwards.
Imports Infragistics.Win.UltraWinEditors
Imports Galtarix.Cascade.InvoiceLoc
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Shared
Imports Galtarix.Shared.WPF.Services
Imports System.ComponentModel
Imports System.Collections.Generic

''' <summary>
''' Reads FieldName by fixed index throughout, so labels and hidden grid rows depend on the
''' validation's field order.
''' </summary>
Public Class dlgInvoiceValidation
    ''' <summary>
    ''' Edited in place; checkbox, rounding and country settings reach it only through Save, but
    ''' discount rates are written to it directly when added or deleted.
    ''' </summary>
    Private m_oInvoiceValidation As CscInvoiceValidation
    Private m_oProject As Galtarix.Cascade.Project.CscProject
    ''' <summary>
    ''' True only inside ShowValidationDlg's setup, so CheckedChanged, ValueChanged and check-state
    ''' events raised by filling controls leave m_bModified untouched.
    ''' </summary>
    Dim m_bInitializing As Boolean = False
    ''' <summary>
    ''' Set by any user edit; decides whether OK saves and whether the test run must apply pending
    ''' settings first.
    ''' </summary>
    Dim m_bModified As Boolean = False

    ''' <summary>
    ''' Formula texts built once in InitLabels and swapped into lblVATTotal by TaxModelChanged.
    ''' </summary>
    Dim m_sTotal_WithVAT As String = ""
    Dim m_sTotal_WithoutVAT As String = ""

    Private HELP_CONTEXT_ID As Integer = 2008


    ''' <summary>
    ''' Returns True only when the user pressed OK after changing something; the dialog is disposed
    ''' here, so callers never hold it.
    ''' </summary>
    Public Shared Function DisplayValidationDlg(ByVal oValidation As ICscValidationMethod, _
                                                ByVal oProject As CscProject, _
                                                ByVal oParent As Galtarix.Shared.WPF.Services.IMetaWindow) As Boolean

        Dim dlgValidate As New dlgInvoiceValidation
        dlgValidate.Text = ProjectExt.PropertyDlgCaption(oValidation.TypeDisplayName, oValidation.Name)

        Dim b As Boolean
        b = dlgValidate.ShowValidationDlg(oValidation, oProject, oParent)
        dlgValidate.Dispose()
        Return b
    End Function

    ''' <summary>
    ''' Order matters: labels must exist before InitTaxModel uses the formula strings, the grid must
    ''' be bound and filled before TaxModelChanged hides rows by index, and countries must be listed
    ''' before the tax model is read from the checked ones.
    ''' </summary>
    Public Function ShowValidationDlg(ByVal oValidation As ICscValidationMethod, _
                                      ByVal oProject As CscProject, _
                                      ByVal oParent As Galtarix.Shared.WPF.Services.IMetaWindow) As Boolean

        Dim Result As Boolean

        m_bInitializing = True

        m_oInvoiceValidation = oValidation
        m_oProject = oProject

        InitLabels()
        LocalizeTab()
        InitFieldGrid()
        FillFieldGrid()
        InitRoundingCombobox()
        InitCountryList()

        ' These assignments raise CheckedChanged, which m_bInitializing keeps from marking the
        ' dialog modified.
        chkAllReducedTaxCalc.Checked = m_oInvoiceValidation.AllowTaxesOnReducedAmounts
        chkAllowFieldReconstruction.Checked = m_oInvoiceValidation.AllowFieldReconstruction
        chkFillEmptyFields.Checked = m_oInvoiceValidation.FillEmptyFields
        chkAllowTotalOnly.Checked = m_oInvoiceValidation.AllowTotalOnly

        InitDiscountRateList()

        InitErrorProvider()
        InitTaxModel()

        ' From here on every control change counts as a user edit.
        m_bInitializing = False

        oParent.SetOwnerForm(Me)
        ' Cancel, closing the window, or OK with nothing changed all return False, and Save is
        ' skipped.
        If ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            If m_bModified Then
                Save()
                Result = True
            Else
                Result = False
            End If
        Else
            Result = False
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Stores the combobox position rather than the item value; positions 0 to 4 follow the order
    ''' InitRoundingCombobox adds them, 0.01 up to 1.00.
    ''' </summary>
    Sub Save()
        m_oInvoiceValidation.RoundingMode = cmbRoundingMode.SelectedIndex
        m_oInvoiceValidation.AllowTaxesOnReducedAmounts = chkAllReducedTaxCalc.Checked
        m_oInvoiceValidation.AllowFieldReconstruction = chkAllowFieldReconstruction.Checked
        m_oInvoiceValidation.FillEmptyFields = chkFillEmptyFields.Checked
        m_oInvoiceValidation.AllowTotalOnly = chkAllowTotalOnly.Checked


        ' Replaces the country list wholesale: each checked item's displayed country name is
        ' converted back to a geo ID, since the name is what the item holds as its value.
        With m_oInvoiceValidation
            .ClearGeoIDs()
            For iIndex As Integer = 0 To ulvCountries.CheckedItems.Count - 1
                .AddGeoID(Galtarix.Shared.Culture.CountryName2GeoID(ulvCountries.CheckedItems(iIndex).Value))
            Next
        End With

    End Sub


    Private Sub LocalizeTab()
        Me.UltraTabControl1.Tabs(0).Text = dlgInvoiceValidation_lng.TAB_GENERAL
        Me.UltraTabControl1.Tabs(1).Text = dlgInvoiceValidation_lng.TAB_ADVANCED
    End Sub

    ''' <summary>
    ''' A fresh CscInvoiceValidation is used only to read default field names for the formula
    ''' labels. For fields 2, 3 and 4 only the first "1" is removed, so a name "A1B1" would become
    ''' "AB1"; a name without "1" is used unchanged.
    ''' </summary>
    Private Sub InitLabels()

        Dim oDummy As New CscInvoiceValidation
        Dim sDisplayedNetAmount As String = ""
        Dim sDisplayedTaxAmount As String = ""
        Dim sTaxRate As String = ""
        Dim index As Integer = -1

        'get display text for net amount
        index = oDummy.FieldName(2).IndexOf("1")
        If index > -1 Then
            sDisplayedNetAmount = oDummy.FieldName(2).Remove(index, 1)
        Else
            sDisplayedNetAmount = oDummy.FieldName(2)
        End If

        'get display text for tax amount
        index = oDummy.FieldName(3).IndexOf("1")
        If index > -1 Then
            sDisplayedTaxAmount = oDummy.FieldName(3).Remove(index, 1)
        Else
            sDisplayedTaxAmount = oDummy.FieldName(3)
        End If

        'get display text for tax rate 
        index = oDummy.FieldName(4).IndexOf("1")
        If index > -1 Then
            sTaxRate = oDummy.FieldName(4).Remove(index, 1)
        Else
            sTaxRate = oDummy.FieldName(4)
        End If

        ' VAT total: field 1 plus the pairs 2/3, 5/6, 8/9 and 11/12 equals field 14. The non-VAT
        ' total below instead uses fields 0, 15, 16 minus 17, plus 3, 6, 9 and 12.
        m_sTotal_WithVAT = oDummy.FieldName(1) & vbNewLine & _
        " + " & oDummy.FieldName(2) & " + " & oDummy.FieldName(3) & vbNewLine & _
        " + " & oDummy.FieldName(5) & " + " & oDummy.FieldName(6) & vbNewLine & _
        " + " & oDummy.FieldName(8) & " + " & oDummy.FieldName(9) & vbNewLine & _
        " + " & oDummy.FieldName(11) & " + " & oDummy.FieldName(12) & vbNewLine & _
        "= " & oDummy.FieldName(14)

        m_sTotal_WithoutVAT = _
          oDummy.FieldName(0) & " + " & oDummy.FieldName(15) & vbNewLine & _
        " + " & oDummy.FieldName(16) & " - " & oDummy.FieldName(17) & vbNewLine & _
        " + " & oDummy.FieldName(3) & " + " & oDummy.FieldName(6) & vbNewLine & _
        " + " & oDummy.FieldName(9) & " + " & oDummy.FieldName(12) & vbNewLine & _
        "= " & oDummy.FieldName(14)

        ' Shows how the net amount is made up from the additional amounts; the "(0 - 4)" suffix is
        ' fixed text.
        Me.lblAdditionalAmounts.Text = _
          oDummy.FieldName(0) & " + " & oDummy.FieldName(15) & vbNewLine & _
        " + " & oDummy.FieldName(16) & " - " & oDummy.FieldName(17) & vbNewLine & _
        "= " & sDisplayedNetAmount & " (0 - 4)"


        Me.lblPrintedOnDoc.Text = sDisplayedNetAmount & " + " & sDisplayedTaxAmount & " = " & oDummy.FieldName(14)
        Me.lblActualCalculation.Text = "(" & sDisplayedNetAmount & " - " & oDummy.FieldName(17) & ") * " & sTaxRate & vbNewLine & " = " & sDisplayedTaxAmount


    End Sub

    ''' <summary>
    ''' Captions are formatted with "0.00" under the current culture, so the decimal separator
    ''' follows the user's settings.
    ''' </summary>
    Private Sub InitRoundingCombobox()
        Me.cmbRoundingMode.Items.Clear()
        Me.cmbRoundingMode.SelectedIndex = 0

        Me.cmbRoundingMode.Items.Add(CscRoundingMode.crm001, (0.01).ToString("0.00"))
        Me.cmbRoundingMode.Items.Add(CscRoundingMode.crm005, (0.05).ToString("0.00"))
        Me.cmbRoundingMode.Items.Add(CscRoundingMode.crm010, (0.1).ToString("0.00"))
        Me.cmbRoundingMode.Items.Add(CscRoundingMode.crm050, (0.5).ToString("0.00"))
        Me.cmbRoundingMode.Items.Add(CscRoundingMode.crm100, (1.0).ToString("0.00"))

        ' A stored mode outside 0 to 4 falls back to the first entry; for example a stored 7
        ' selects 0.01.
        If m_oInvoiceValidation.RoundingMode >= 0 And m_oInvoiceValidation.RoundingMode <= 4 Then
            Me.cmbRoundingMode.SelectedIndex = m_oInvoiceValidation.RoundingMode
        Else
            Me.cmbRoundingMode.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Each project country setting becomes one item keyed by its geo ID as text, captioned with
    ''' the country name, with an icon for its tax model. Items are then checked for each geo ID the
    ''' validation holds, looked up by that same text key.
    ''' </summary>
    Private Sub InitCountryList()
        ulvCountries.Items.Clear()

        Dim lCountryGeoID As Integer
        Dim oNewItem As Infragistics.Win.UltraWinListView.UltraListViewItem

        For y As Integer = 0 To m_oProject.CountrySettings.Count - 1
            lCountryGeoID = m_oProject.CountrySettings.ItemByIndex(y).GeoID
            oNewItem = ulvCountries.Items.Add(lCountryGeoID.ToString, Galtarix.Shared.Culture.GeoID2CountryName(lCountryGeoID))
            oNewItem.CheckState = System.Windows.Forms.CheckState.Unchecked
            If m_oProject.CountrySettings.ItemByIndex(y).TaxModel = CscTaxModel.ctmVAT Then
                oNewItem.Appearance.Image = My.Resources.Tax2ico.ToBitmap
            Else
                oNewItem.Appearance.Image = My.Resources.Tax1.ToBitmap
            End If
        Next y

        Dim iGeoID As Integer

        For y As Integer = 0 To m_oInvoiceValidation.GetGeoIDCount - 1
            iGeoID = m_oInvoiceValidation.GetGeoID(y)
            ulvCountries.Items.Item((iGeoID).ToString).CheckState = System.Windows.Forms.CheckState.Checked
        Next y

    End Sub

    ''' <summary>
    ''' Rates are kept as fractions and shown as percentages: a stored 0.05 is listed as 5.
    ''' </summary>
    Private Sub InitDiscountRateList()
        Dim iCount As Integer
        listDiscountRates.Items.Clear()
        For iCount = 0 To m_oInvoiceValidation.GetDiscountRateCount - 1
            listDiscountRates.Items.Add(m_oInvoiceValidation.GetDiscountRate(iCount) * 100)
        Next
        If m_oInvoiceValidation.GetDiscountRateCount = 0 Then
            btnDeleteDiscountRate.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Takes the tax model from the first checked country, or VAT when none is checked. Because the
    ''' check-state handler keeps checked countries on one model, the first one stands for all. It
    ''' runs on every check change, and outside setup that counts as an edit.
    ''' </summary>
    Private Sub InitTaxModel()
        InitErrorProvider()
        If ulvCountries.CheckedItems.Count = 0 Then
            TaxModelChanged(CscTaxModel.ctmVAT)
        Else
            If m_oProject.CountrySettings.ItemByGeoID(ulvCountries.CheckedItems(0).Key).TaxModel = CscTaxModel.ctmVAT Then
                TaxModelChanged(CscTaxModel.ctmVAT)
            Else
                TaxModelChanged(CscTaxModel.ctmSalesTax)
            End If
        End If
        If Not m_bInitializing Then
            m_bModified = True
        End If
    End Sub

    ''' <summary>
    ''' Binds a DataSet with one table of two string columns, the field name and the test value,
    ''' both with localized headers. The name column is made read-only in
    ''' FieldGrid_InitializeLayout.
    ''' </summary>
    Private Sub InitFieldGrid()

        Dim FIELD_NAME As String = dlgInvoiceValidation_lng.FieldName
        Dim TEST_VALUE As String = dlgInvoiceValidation_lng.TestValue

        Dim dSet As New System.Data.DataSet
        dSet = New System.Data.DataSet
        dSet.Tables.Add("Fields")
        With dSet.Tables("Fields").Columns
            .Add(FIELD_NAME, Type.GetType("System.String"), "").ReadOnly = False
            .Add(TEST_VALUE, Type.GetType("System.String"), "").ReadOnly = False
        End With
        FieldGrid.DataSource = dSet
    End Sub
    ''' <summary>
    ''' Adds one row per validation field, in field-index order, with the name set and the test
    ''' value left empty. TaxModelChanged's row indices and the test run's row-to-field mapping both
    ''' depend on this order.
    ''' </summary>
    Private Sub FillFieldGrid()
        Dim arr As String()
        Dim s As String
        Dim iField As Integer

        Dim dSet As System.Data.DataSet = FieldGrid.DataSource

        For iField = 0 To m_oInvoiceValidation.FieldCount - 1
            s = m_oInvoiceValidation.FieldName(iField)
            ' Makes a new two-element array for each row; the second element stays Nothing, which
            ' gives an empty test value.
            ReDim arr(1)
            arr(0) = s
            dSet.Tables("Fields").Rows.Add(arr)
        Next


    End Sub

    Private Sub btnAddDiscountRate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddDiscountRate.Click
        AddDiscountRate()
    End Sub

    ''' <summary>
    ''' Accepts a percentage greater than 0 and at most 100. For example, 7.5 is stored as 0.075 and
    ''' listed as 7.5, while 0, 150 or non-numeric text only shows the message. The rate goes
    ''' straight into the validation object, not through Save.
    ''' </summary>
    Private Sub AddDiscountRate()

        If Not IsNumeric(Me.txtDicountRate.Text) Then
            MsgBox(dlgInvoiceValidation_lng.Enter_Valid_Tax, , MsgBoxTitle)
            Exit Sub
        End If

        If CDbl(Me.txtDicountRate.Text) > 100 Or CDbl(Me.txtDicountRate.Text) <= 0 Then
            MsgBox(dlgInvoiceValidation_lng.Enter_Valid_Tax, , MsgBoxTitle)
            Exit Sub
        End If

        m_oInvoiceValidation.AddDiscountRate(CDbl(Me.txtDicountRate.Text) / 100)
        Me.listDiscountRates.Items.Add(CDbl(Me.txtDicountRate.Text))
        Me.txtDicountRate.Text = ""
        Me.btnDeleteDiscountRate.Enabled = True

        m_bModified = True
    End Sub

    ''' <summary>
    ''' Deletes by list position, which lines up with the object's rate order because both are
    ''' appended together and loaded in the same order.
    ''' </summary>
    Private Sub btnDeleteDiscountRate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteDiscountRate.Click

        If Me.listDiscountRates.SelectedIndex = -1 Then
            MsgBox(dlgInvoiceValidation_lng.No_Tax_Selected, , MsgBoxTitle)
            Exit Sub
        End If

        m_oInvoiceValidation.DeleteDiscountRate(listDiscountRates.SelectedIndex)
        Me.listDiscountRates.Items.Remove(listDiscountRates.SelectedItem)

        If Me.listDiscountRates.Items.Count = 0 Then
            Me.btnDeleteDiscountRate.Enabled = False
        End If
        m_bModified = True
    End Sub

    ''' <summary>
    ''' VAT shows the VAT formula and the additional-amount labels. Sales tax shows the non-VAT
    ''' formula, disables the discount-rate and tax-validation groups, and hides the grid rows for
    ''' tax-related fields. Hidden rows remain in the grid and are still passed to the test run.
    ''' </summary>
    Private Sub TaxModelChanged(ByVal tm As CscTaxModel)

        If Not m_bInitializing Then m_bModified = True

        Dim IsVAT As Boolean

        If tm = CscTaxModel.ctmVAT Then
            IsVAT = True
            Me.lblVATTotal.Text = m_sTotal_WithVAT
            Me.lblAdditionalFieldsCaption.Visible = True
            Me.lblAdditionalAmounts.Visible = True
        Else
            IsVAT = False
            Me.lblVATTotal.Text = m_sTotal_WithoutVAT
            Me.lblAdditionalFieldsCaption.Visible = False
            Me.lblAdditionalAmounts.Visible = False
        End If

        With Me
            .grpDiscountRates.Enabled = IsVAT
            .grpTaxValidation.Enabled = IsVAT
            .FieldGrid.Rows(1).Hidden = Not IsVAT
            .FieldGrid.Rows(2).Hidden = Not IsVAT
            .FieldGrid.Rows(1).Hidden = Not IsVAT
            .FieldGrid.Rows(4).Hidden = Not IsVAT
            .FieldGrid.Rows(5).Hidden = Not IsVAT
            .FieldGrid.Rows(7).Hidden = Not IsVAT
            .FieldGrid.Rows(8).Hidden = Not IsVAT
            .FieldGrid.Rows(10).Hidden = Not IsVAT
            .FieldGrid.Rows(11).Hidden = Not IsVAT
            .FieldGrid.Rows(13).Hidden = Not IsVAT
        End With
    End Sub

    ''' <summary>
    ''' Like the other CheckedChanged handlers, this only marks an edit; the value itself is read in
    ''' Save.
    ''' </summary>
    Private Sub chkAllReducedTaxCalc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllReducedTaxCalc.CheckedChanged
        If Not m_bInitializing Then m_bModified = True
    End Sub

    Private Sub cmbRoundingMode_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbRoundingMode.ValueChanged
        If Not m_bInitializing Then m_bModified = True
    End Sub

    ''' <summary>
    ''' Builds a validation item collection from the grid, with one field per row holding the test
    ''' value and keyed by the field name. It validates it against an empty document, copies back
    ''' any field text the validation changed (for example filled or reconstructed fields), and
    ''' shows the result. Discount rates need no save or restore here because they already live on
    ''' the object.
    ''' </summary>
    Private Sub ButtonValidateClicked()
        Dim oField As CscXDocField
        Dim sErrMessage As String = ""
        Dim bRestore As Boolean = False
        Dim iRounding As Integer
        Dim bReduced, bReconstruct, bFillEmpty, bTotalOnly As Boolean
        Dim lGeoIDs As New List(Of Integer)

        Try
            If m_bModified Then
                ' Pending dialog settings are written to the validation object before the test
                ' run, so the test uses what is currently shown. The previous settings are put
                ' back afterwards, so only OK keeps them.
                With m_oInvoiceValidation
                    iRounding = .RoundingMode
                    bReduced = .AllowTaxesOnReducedAmounts
                    bReconstruct = .AllowFieldReconstruction
                    bFillEmpty = .FillEmptyFields
                    bTotalOnly = .AllowTotalOnly
                    ' Geo IDs are copied out because Save clears them before re-adding the checked
                    ' ones.
                    For j As Integer = 0 To .GetGeoIDCount - 1
                        lGeoIDs.Add(.GetGeoID(j))
                    Next
                End With
                bRestore = True
                Save()
            End If

            Dim bValidationResult As Boolean
            Dim oCol As New Galtarix.Cascade.XDoc.CscXDocValidationItemsClass
            Dim oDoc As New Galtarix.Cascade.XDoc.CscXDocumentClass
            Dim i As Integer

            For i = 0 To FieldGrid.Rows.Count - 1
                oField = New Galtarix.Cascade.XDoc.CscXDocFieldClass
                oField.Text = FieldGrid.Rows(i).Cells(1).Text
                oCol.Add(oField, FieldGrid.Rows(i).Cells(0).Text)
            Next i

            bValidationResult = m_oInvoiceValidation.ValidateMultipleFields(oCol, oDoc, sErrMessage)

            ' Reads fields back by position, relying on the collection keeping the insertion order
            ' of the rows.
            For i = 0 To FieldGrid.Rows.Count - 1
                oField = oCol(i)
                If oField.Text <> FieldGrid.Rows(i).Cells(1).Text Then
                    FieldGrid.Rows(i).Cells(1).Value = oField.Text
                End If
            Next i

            ' Two error providers are used, one for success and one for failure; the one not in
            ' use is cleared so only one icon shows.
            errValid.SetIconAlignment(lblErrMessage, ErrorIconAlignment.TopLeft)
            errInvalid.SetIconAlignment(lblErrMessage, ErrorIconAlignment.TopLeft)

            If bValidationResult Then
                lblErrMessage.Text = dlgInvoiceValidation_lng.FieldValid
                errValid.SetError(lblErrMessage, dlgInvoiceValidation_lng.FieldValid)
                errInvalid.SetError(lblErrMessage, "")
            Else
                lblErrMessage.Text = sErrMessage
                errValid.SetError(lblErrMessage, "")
                errInvalid.SetError(lblErrMessage, sErrMessage)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, , MsgBoxTitle)
        Finally
            ' Restores only when Save was applied for the test, so pending edits stay in the
            ' dialog and reach the object only on OK.
            If bRestore Then
                With m_oInvoiceValidation
                    .RoundingMode = iRounding
                    .AllowTaxesOnReducedAmounts = bReduced
                    .AllowFieldReconstruction = bReconstruct
                    .FillEmptyFields = bFillEmpty
                    .AllowTotalOnly = bTotalOnly
                    .ClearGeoIDs()
                    For Each iGeo As Integer In lGeoIDs
                        .AddGeoID(iGeo)
                    Next
                End With
            End If
        End Try
    End Sub

    Private Sub btnValidate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnValidate.Click
        ButtonValidateClicked()
    End Sub

    ''' <summary>
    ''' Only the test value column is editable; field names stay fixed.
    ''' </summary>
    Private Sub FieldGrid_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles FieldGrid.InitializeLayout
        e.Layout.Bands(0).Columns(0).CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
    End Sub

    Private Sub chkAllowFieldReconstruction_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllowFieldReconstruction.CheckedChanged
        If Not m_bInitializing Then m_bModified = True
    End Sub

    Private Sub chkFillEmptyFields_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFillEmptyFields.CheckedChanged
        If Not m_bInitializing Then m_bModified = True
    End Sub

    Private Sub chkAllowTotalOnly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllowTotalOnly.CheckedChanged
        If Not m_bInitializing Then m_bModified = True
    End Sub

    Private Sub uneRounding_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not m_bInitializing Then m_bModified = True
    End Sub

    ''' <summary>
    ''' Opens help at this dialog's fixed context ID.
    ''' </summary>
    Private Sub InternalShowHelp()
        ShowHelp(HELP_CONTEXT_ID)
    End Sub

    Private Sub dlgInvoiceValidation_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    ''' <summary>
    ''' Clears any error on the country list in both cases.
    ''' </summary>
    Private Sub InitErrorProvider()
        If ulvCountries.CheckedItems.Count = 0 Then
            epCountry.SetError(ulvCountries, "")
            Exit Sub
        End If
        epCountry.SetError(ulvCountries, "")
    End Sub

    ''' <summary>
    ''' Raised after a check is accepted, so the tax model and visible rows follow the new
    ''' selection.
    ''' </summary>
    Private Sub ulvCountries_ItemCheckStateChanged(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinListView.ItemCheckStateChangedEventArgs) Handles ulvCountries.ItemCheckStateChanged
        InitTaxModel()
    End Sub

    ''' <summary>
    ''' Unchecking, or checking the first country, is always allowed. Checking another country is
    ''' refused with a message when its tax model differs from the first checked one, which keeps
    ''' the selection on one tax model.
    ''' </summary>
    Private Sub ulvCountries_ItemCheckStateChanging(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinListView.ItemCheckStateChangingEventArgs) Handles ulvCountries.ItemCheckStateChanging
        If ulvCountries.CheckedItems.Count = 0 Then
            Exit Sub
        Else
            If e.NewValue = System.Windows.Forms.CheckState.Unchecked Then
                Exit Sub
            Else
                Dim tm As CscTaxModel = m_oProject.CountrySettings.ItemByGeoID(e.Item.Key).TaxModel
                Dim otm As CscTaxModel = m_oProject.CountrySettings.ItemByGeoID(ulvCountries.CheckedItems(0).Key).TaxModel
                If Not tm = otm Then
                    MsgBox(dlgInvoiceValidation_lng.TaxModelMix, , MsgBoxTitle)
                    e.Cancel = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The tooltip text follows the tax model stored for the hovered country.
    ''' </summary>
    Private Sub ulvCountries_ToolTipDisplaying(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinListView.ToolTipDisplayingEventArgs) Handles ulvCountries.ToolTipDisplaying
        If m_oProject.CountrySettings.ItemByGeoID(e.Item.Key).TaxModel = CscTaxModel.ctmVAT Then
            e.ToolTipText = dlgInvoiceValidation_lng.TOOLTIP_VAT
        Else
            e.ToolTipText = dlgInvoiceValidation_lng.TOOLTIP_Sales
        End If
    End Sub

    ''' <summary>
    ''' Pressing Enter in the grid runs the same test as the Validate button.
    ''' </summary>
    Private Sub FieldGrid_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FieldGrid.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            ButtonValidateClicked()
        End If
    End Sub
End Class
