''' <summary>
''' A user control that edits one locator method's settings: a minimum confidence shown as a
''' percentage, a date formatter, and four single-field validation method names. Init must run
''' first; it stores the project and locator definition, loads the confidence into the trackbar and
''' textbox, and fills the combos from project lists while m_bInitializing silences the change
''' handlers. The validation combos write to the locator method as soon as a selection is committed,
''' but confidence and formatter are written back only when Save is called. Every user edit raises
''' Modified so the host can track pending changes.
''' </summary>
Public Class ctlInvoiceDateGeneral

    Private m_oResMgr As New System.Resources.ResourceManager("Galtarix.Locator.Invoice.ctlInvoiceDateGeneral_lng", _
    GetType(ctlInvoiceDateGeneral).Module.Assembly)

    Private m_oLocatorDef As Galtarix.Cascade.Project.CscLocatorDef
    Private m_oInvDateLoc As Galtarix.Cascade.InvoiceLoc.CscGerDatesExtraction
    ''' <summary>
    ''' Set while Init fills controls so the handlers raise no Modified, and reused by the scroll
    ''' handler to stop its text update from being processed again as typed input.
    ''' </summary>
    Private m_bInitializing As Boolean = False
    Private m_oProject As Galtarix.Cascade.Project.CscProject

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Setting BackColor to Color.Transparent is only accepted once
        ' SupportsTransparentBackColor is enabled, so SetStyle must come first.
        SetStyle(ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
        BackColor = Color.Transparent

    End Sub

    Public Event Modified()

    Public Sub Init(ByVal oProj As Galtarix.Cascade.Project.CscProject, _
            ByVal oLocDef As Galtarix.Cascade.Project.CscLocatorDef, ByVal s As List(Of String))

        m_bInitializing = True
        m_oLocatorDef = oLocDef
        ' The locator definition's method is held as the dates-extraction type, so Init expects
        ' the definition to carry that kind of method.
        m_oInvDateLoc = m_oLocatorDef.LocatorMethod
        m_oProject = oProj

        tbMinConf.Minimum = 0
        tbMinConf.Maximum = 100

        ' MinConfidence is a fraction from 0 to 1 and is shown as a percentage, for example 0.855
        ' gives text "85.5" while CInt rounds the trackbar to 86.
        tbMinConf.Value = CInt(m_oInvDateLoc.MinConfidence * 100)
        txtMinConf.Text = (m_oInvDateLoc.MinConfidence * 100).ToString


        ' Both fills run before the flag is cleared, so selections they make do not raise
        ' Modified.
        FillDateFormatterCombo()
        FillValCombos()

        m_bInitializing = False
    End Sub

    Public Sub Save()
        Dim sDateFormatterName As String = ""

        ' Save reads the trackbar rather than the text, so a typed 85.5 is stored as 86 / 100 =
        ' 0.86.
        m_oInvDateLoc.MinConfidence = tbMinConf.Value / 100

        ' Index 0 is the default-formatter entry; choosing it, or having no selection (-1), saves
        ' an empty name, which FillDateFormatterCombo reads back as the default.
        If cmbDateFormatter.SelectedIndex > 0 Then
            sDateFormatterName = cmbDateFormatter.Text
        End If
        m_oInvDateLoc.DateFormatterName = sDateFormatterName

    End Sub
    Private Sub FillValCombos()

        Dim i As Integer

        ' Clearing first keeps a repeated Init from duplicating entries.
        cmbInvoiceNumber.Items.Clear()                ' Start by clearing the validation method combos.
        cmbInvoiceDate.Items.Clear()
        cmbCustomerID.Items.Clear()
        cmbVATID.Items.Clear()


        cmbInvoiceNumber.Items.Add(m_oResMgr.GetString("<none>"), m_oResMgr.GetString("<none>"))  ' and fill them with "none"
        cmbInvoiceDate.Items.Add(m_oResMgr.GetString("<none>"), m_oResMgr.GetString("<none>"))
        cmbCustomerID.Items.Add(m_oResMgr.GetString("<none>"), m_oResMgr.GetString("<none>"))
        cmbVATID.Items.Add(m_oResMgr.GetString("<none>"), m_oResMgr.GetString("<none>"))

        cmbInvoiceNumber.SelectedIndex = 0                                      ' start by choosing "none" in each combo.
        cmbInvoiceDate.SelectedIndex = 0
        cmbCustomerID.SelectedIndex = 0
        cmbVATID.SelectedIndex = 0

        ' Only single-field methods are offered; a stored name that is not among them leaves its
        ' combo on "none", but the stored value is kept until the user commits a new choice.
        For i = 0 To m_oProject.ValidationMethods.Count - 1 Step 1          ' loop through all the current Validation Methods in the project...
            If m_oProject.ValidationMethods.Item(i).IsSingleFieldMethod() Then
                ' and add each project Validation Method that is a single Field Validation method
                cmbInvoiceNumber.Items.Add(m_oProject.ValidationMethods.Item(i).Name, m_oProject.ValidationMethods.Item(i).Name)
                cmbInvoiceDate.Items.Add(m_oProject.ValidationMethods.Item(i).Name, m_oProject.ValidationMethods.Item(i).Name)
                cmbCustomerID.Items.Add(m_oProject.ValidationMethods.Item(i).Name, m_oProject.ValidationMethods.Item(i).Name)
                cmbVATID.Items.Add(m_oProject.ValidationMethods.Item(i).Name, m_oProject.ValidationMethods.Item(i).Name)

                If m_oInvDateLoc.ValidationMethodInvNumber = m_oProject.ValidationMethods.Item(i).Name Then            ' if this Validation Method has already been set,
                    ' Count - 1 is the item just added, for example the third matching method
                    ' lands at index 3 because "none" occupies index 0.
                    cmbInvoiceNumber.SelectedIndex = cmbInvoiceNumber.Items.Count - 1               ' then select it in the combo.
                End If
                If m_oInvDateLoc.ValidationMethodInvDate = m_oProject.ValidationMethods.Item(i).Name Then
                    cmbInvoiceDate.SelectedIndex = cmbInvoiceDate.Items.Count - 1
                End If
                If m_oInvDateLoc.ValidationMethodCustID = m_oProject.ValidationMethods.Item(i).Name Then
                    cmbCustomerID.SelectedIndex = cmbCustomerID.Items.Count - 1
                End If
                If m_oInvDateLoc.ValidationMethodVATID = m_oProject.ValidationMethods.Item(i).Name Then
                    cmbVATID.SelectedIndex = cmbVATID.Items.Count - 1
                End If

            End If
        Next

    End Sub

    Private Sub FillDateFormatterCombo()

        Dim i As Integer
        Dim strDateFormatter, sCurrentFormatterName As String
        Dim valItem As Infragistics.Win.ValueListItem

        ' Created only to read its TypeName, which filters the project's formatters down to date
        ' formatters.
        Dim curDateFormatter As New Galtarix.Cascade.Project.CscDateFormatter()
        sCurrentFormatterName = m_oInvDateLoc.DateFormatterName

        cmbDateFormatter.Items.Clear()
        valItem = cmbDateFormatter.Items.Add(m_oResMgr.GetString("DefFormatter"))
        ' An empty stored name selects the default entry; a stored name that matches no date
        ' formatter leaves the combo unselected, so Save would then store an empty name.
        If Len(sCurrentFormatterName) = 0 Then
            cmbDateFormatter.SelectedItem = valItem
        End If

        For i = 0 To m_oProject.FieldFormatters.Count - 1
            strDateFormatter = m_oProject.FieldFormatters.Item(i).Name
            If m_oProject.FieldFormatters.Item(i).TypeName = curDateFormatter.TypeName Then

                valItem = cmbDateFormatter.Items.Add(strDateFormatter)
                If Len(sCurrentFormatterName) > 0 Then
                    If sCurrentFormatterName = strDateFormatter Then
                        cmbDateFormatter.SelectedItem = valItem
                    End If
                End If

            End If
        Next

    End Sub

    Private Sub tbMinConf_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbMinConf.Scroll

        If Not m_bInitializing Then
            ' Setting the flag keeps the text update from re-entering the TextChanged logic, which
            ' would otherwise reset the trackbar and raise Modified a second time.
            m_bInitializing = True
            txtMinConf.Text = tbMinConf.Value.ToString
            ErrorProvider1.SetError(txtMinConf, "")

            RaiseEvent Modified()
            m_bInitializing = False
        End If

    End Sub

    ''' <summary>
    ''' Typed text is parsed with the current culture; text that fails to parse or lies outside 0 to
    ''' 100 shows an error and leaves the trackbar unchanged, so Save keeps the last valid value.
    ''' </summary>
    Private Sub txtMinConf_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMinConf.TextChanged

        If Not m_bInitializing Then
            Try
                Dim validConf As Boolean = True
                Dim dblConf As Double
                dblConf = Convert.ToDouble(txtMinConf.Text)

                If dblConf < 0 Or dblConf > 100 Then
                    validConf = False
                    ErrorProvider1.SetError(txtMinConf, m_oResMgr.GetString("InvalidConfidence"))

                End If

                If validConf Then
                    ErrorProvider1.SetError(txtMinConf, "")
                    ' Convert.ToInt32 rounds halves to even, so 42.5 sets the trackbar to 42 while
                    ' the text still reads 42.5.
                    tbMinConf.Value = Convert.ToInt32(dblConf)
                    RaiseEvent Modified()
                End If

            Catch ex As Exception

                ErrorProvider1.SetError(txtMinConf, m_oResMgr.GetString("InvalidConfidence"))

            End Try
        Else
            ' Text set by Init or by the scroll handler is always in range, so any earlier error
            ' is cleared.
            ErrorProvider1.SetError(txtMinConf, "")
        End If

    End Sub

    ''' <summary>
    ''' The chosen formatter is not written here; Save reads it from the combo.
    ''' </summary>
    Private Sub cmbDateFormatter_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDateFormatter.ValueChanged

        If Not m_bInitializing Then
            RaiseEvent Modified()
        End If

    End Sub

    Private Sub cmbInvoiceNumber_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbInvoiceNumber.SelectionChangeCommitted

        If Not m_bInitializing Then
            ' The displayed text is compared with the localized "none" string, which is stored as
            ' an empty name; any other text is stored as the method name.
            If cmbInvoiceNumber.Text = m_oResMgr.GetString("<none>") Then
                m_oInvDateLoc.ValidationMethodInvNumber = ""
            Else
                m_oInvDateLoc.ValidationMethodInvNumber = cmbInvoiceNumber.Text
            End If

            RaiseEvent Modified()
        End If

    End Sub

    Private Sub cmbInvoiceDate_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbInvoiceDate.SelectionChangeCommitted

        If Not m_bInitializing Then
            ' Same mapping as the invoice number combo, applied to the invoice date validation
            ' method.
            If cmbInvoiceDate.Text = m_oResMgr.GetString("<none>") Then
                m_oInvDateLoc.ValidationMethodInvDate = ""
            Else
                m_oInvDateLoc.ValidationMethodInvDate = cmbInvoiceDate.Text
            End If

            RaiseEvent Modified()
        End If

    End Sub

    Private Sub cmbCustomerID_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCustomerID.SelectionChangeCommitted

        If Not m_bInitializing Then
            ' Same mapping, applied to the customer ID validation method.
            If cmbCustomerID.Text = m_oResMgr.GetString("<none>") Then
                m_oInvDateLoc.ValidationMethodCustID = ""
            Else
                m_oInvDateLoc.ValidationMethodCustID = cmbCustomerID.Text
            End If

            RaiseEvent Modified()
        End If

    End Sub

    Private Sub cmbVATID_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVATID.SelectionChangeCommitted

        If Not m_bInitializing Then
            ' Same mapping, applied to the VAT ID validation method.
            If cmbVATID.Text = m_oResMgr.GetString("<none>") Then
                m_oInvDateLoc.ValidationMethodVATID = ""
            Else
                m_oInvDateLoc.ValidationMethodVATID = cmbVATID.Text
            End If

            RaiseEvent Modified()
        End If

    End Sub


End Class
