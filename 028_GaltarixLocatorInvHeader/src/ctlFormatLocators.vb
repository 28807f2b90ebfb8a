' Edits the settings of an invoice header locator: which of four sub-locators (amounts, dates,
' invoice numbers, order numbers) are active, each one's confidence threshold and locator name,
' the amount and date formatters, a currency table, the allowed countries and seven highlight
' colours. Init must be given the project, the locator definition and the list of available
' locator names; it copies the locator's current values into the controls. Load reads the
' highlight colours from the registry, fills m_Colors in a fixed order and then clears
' m_bDuringLoad, which most handlers check before acting. From then on the handlers write each
' user edit straight into m_oInvHeaderLoc, and many raise Modified; colour edits are saved to the
' registry and raise ColorsChanged instead.
Imports Galtarix.Locator
Imports Galtarix.Shared
Imports Galtarix.Transformation
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win

Public Class ctlFormatLocators
    ''' <summary>
    ''' Looks up localized captions, tooltips and messages by key from the named resource in this
    ''' control's own assembly.
    ''' </summary>
    Private m_oResMgr As System.Resources.ResourceManager = New System.Resources.ResourceManager("Galtarix.Locator.InvHeader.ctlFormatLocators_lng", GetType(ctlFormatLocators).Module.Assembly)
    Private m_oProject As Galtarix.Cascade.Project.CscProject
    Private m_oLocatorDef As Galtarix.Cascade.Project.CscLocatorDef
    Private m_oInvHeaderLoc As Galtarix.Cascade.InvHeaderLoc.CscInvHeaderLocator
    ''' <summary>
    ''' Highlight colours in a fixed order: 0 order number, 1 order date, 2 invoice number, 3
    ''' invoice date, 4 net amount, 5 total, 6 tax. Load appends them in this order, and the colour
    ''' handlers overwrite them by these indexes.
    ''' </summary>
    Private m_Colors As List(Of Color)
    ''' <summary>
    ''' True only while Init runs. Only the sort-by-page handler reads it, so that Init's own
    ''' checkbox assignment does not raise Modified.
    ''' </summary>
    Private m_bInitializing As Boolean = False
    ''' <summary>
    ''' Starts True and is cleared only at the end of Load, and only when both registry names are
    ''' non-empty. Until then the colour, threshold, activity and country handlers return at once,
    ''' so programmatic control changes are not written back.
    ''' </summary>
    Private m_bDuringLoad As Boolean = True
    ''' <summary>
    ''' Set while InitCountryList checks items itself, so the ItemCheck handler does not add GeoIDs
    ''' that the locator already holds.
    ''' </summary>
    Private m_bAutomaticUpdate As Boolean = False

    ''' <summary>
    ''' Raised after a user edit has been written into the locator.
    ''' </summary>
    Event Modified()
    ''' <summary>
    ''' Carries m_Colors itself, so listeners receive the list this control keeps changing.
    ''' </summary>
    Event ColorsChanged(ByVal colors As System.Collections.Generic.List(Of System.Drawing.Color))

    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint, True)
        BackColor = Color.Transparent
        ' The same four label refreshes run again when the system colours change.
        modColorLabel.RefreshUltraLabel(lblCurrencies)
        modColorLabel.RefreshUltraLabel(lblFormatLocators)
        modColorLabel.RefreshUltraLabel(lblGeneral)
        modColorLabel.RefreshUltraLabel(lblHighlighting)
    End Sub

    ''' <summary>
    ''' Thresholds are stored as fractions but shown as whole percents, e.g. 0.8 is shown as 80. If
    ''' Load has already cleared m_bDuringLoad, the assignments below fire the change handlers,
    ''' which write the shown percent back into the locator, so 0.804 comes back as 80 / 100 = 0.8.
    ''' </summary>
    Public Sub Init(ByVal oProj As Galtarix.Cascade.Project.CscProject, ByVal oLocDef As Galtarix.Cascade.Project.CscLocatorDef, ByVal s As System.Collections.Generic.List(Of String))
        m_bInitializing = True
        m_oProject = oProj

        ' These group keys are the same ones that SelectedGroupChanged uses to decide which panel
        ' to show.
        UltraExplorerBar1.Groups.Item("General").Text = m_oResMgr.GetString("GroupGeneral")
        UltraExplorerBar1.Groups.Item("General").ToolTipText = m_oResMgr.GetString("GroupGeneral")

        UltraExplorerBar1.Groups.Item("Format").Text = m_oResMgr.GetString("GroupFormat")
        UltraExplorerBar1.Groups.Item("Format").ToolTipText = m_oResMgr.GetString("GroupFormat")

        UltraExplorerBar1.Groups.Item("Currencies").Text = m_oResMgr.GetString("GroupCurrencies")
        UltraExplorerBar1.Groups.Item("Currencies").ToolTipText = m_oResMgr.GetString("GroupCurrencies")

        UltraExplorerBar1.Groups.Item("Highlighting").Text = m_oResMgr.GetString("GroupHighlighting")
        UltraExplorerBar1.Groups.Item("Highlighting").ToolTipText = m_oResMgr.GetString("GroupHighlighting")


        m_oLocatorDef = oLocDef
        ' The definition's locator method must be an invoice header locator; any other type makes
        ' this cast throw.
        m_oInvHeaderLoc = CType(m_oLocatorDef.LocatorMethod, Galtarix.Cascade.InvHeaderLoc.CscInvHeaderLocator)
        ' Load may already have created and filled the list, so it is only created here when
        ' missing.
        If m_Colors Is Nothing Then
            m_Colors = New System.Collections.Generic.List(Of System.Drawing.Color)
        End If
        InitCountryList()
        ' With no currencies there is nothing to delete, so the button starts disabled.
        If m_oInvHeaderLoc.GetCurrencyCount = 0 Then
            btnDeleteCurrency.Enabled = False
        Else
            btnDeleteCurrency.Enabled = True
        End If
        InitTreeCurrencies()
        Dim iIndex, iRow As Integer
        ' Rows are appended in the locator's own order, so tree row i matches currency i. The
        ' delete handler relies on this.
        For iIndex = 0 To m_oInvHeaderLoc.GetCurrencyCount - 1
            iRow = TreeCurrencies.AddItem(m_oInvHeaderLoc.GetCurrency(iIndex).Abbreviation)
            TreeCurrencies.CellText(iRow, 1) = m_oInvHeaderLoc.GetCurrency(iIndex).Result
        Next

        ' Setting Checked fires the sort handler. That handler stores the same value and skips
        ' Modified because m_bInitializing is True.
        If m_oInvHeaderLoc.SortAmountsByPage Then
            chkSortAmountsByPage.Checked = True
        Else
            chkSortAmountsByPage.Checked = False
        End If

        ' Activity and confidence
        chkAL.Checked = m_oInvHeaderLoc.AmountsLocatorActive
        chkDL.Checked = m_oInvHeaderLoc.DatesLocatorActive
        chkINL.Checked = m_oInvHeaderLoc.InvoiceNumbersLocatorActive
        chkONL.Checked = m_oInvHeaderLoc.OrderNumbersLocatorActive

        ' CInt rounds the percent to a whole number, e.g. 0.755 * 100 gives 76 or 75 depending on
        ' floating-point representation.
        trbAmountConf.Value = CInt(m_oInvHeaderLoc.AmountsLocatorThreshold * 100)
        trbDateConf.Value = CInt(m_oInvHeaderLoc.DatesLocatorThreshold * 100)
        trbInvoiceNumberConf.Value = CInt(m_oInvHeaderLoc.InvoiceNumbersLocatorThreshold * 100)
        trbOrderNumberConf.Value = CInt(m_oInvHeaderLoc.OrderNumbersLocatorThreshold * 100)

        txtAmountConf.Value = CInt(m_oInvHeaderLoc.AmountsLocatorThreshold * 100)
        txtDateConf.Value = CInt(m_oInvHeaderLoc.DatesLocatorThreshold * 100)
        txtInvoiceNumberConf.Value = CInt(m_oInvHeaderLoc.InvoiceNumbersLocatorThreshold * 100)
        txtOrderNumberConf.Value = CInt(m_oInvHeaderLoc.OrderNumbersLocatorThreshold * 100)
        ' Each of these enables or disables a sub-locator's combo, track bar, text box and labels
        ' to match its checkbox.
        UpdateINL_UI()
        UpdateONL_UI()
        UpdateAL_UI()
        UpdateDL_UI()

        ' If Load has not run yet, the list sent here is still empty.
        RaiseEvent ColorsChanged(m_Colors)

        ' The name combos are filled only after the activity checkboxes are set, because the error
        ' marks below depend on which sub-locators are active.
        InitCombos(s)
        InitFormatterCombos()

        ' Change 0 checks the current number of checked countries as it stands.
        InitErrorProvider(0)

        m_bInitializing = False
    End Sub

    ''' <summary>
    ''' Rebuilds the country list from the project's country settings and then checks the countries
    ''' whose GeoID the locator holds. It is also run after the country settings dialog, so the list
    ''' follows changes made there.
    ''' </summary>
    Private Sub InitCountryList()
        clbCountries.Items.Clear()
        For i = 0 To m_oProject.CountrySettings.Count - 1
            clbCountries.Items.Add(Galtarix.Shared.Culture.GeoID2CountryName(m_oProject.CountrySettings.ItemByIndex(i).GeoID))
            clbCountries.SetItemChecked(i, False)
        Next
        m_bAutomaticUpdate = True
        ' A locator GeoID whose country name is not in the project's list gives IndexOf -1 and is
        ' skipped, so it stays in the locator but is not shown.
        For i = 0 To m_oInvHeaderLoc.GetGeoIDCount - 1
            Dim si As Integer = clbCountries.Items.IndexOf(Galtarix.Shared.Culture.GeoID2CountryName(m_oInvHeaderLoc.GetGeoID(i)))
            If si >= 0 Then
                clbCountries.SetItemChecked(si, True)
            End If
        Next
        m_bAutomaticUpdate = False
    End Sub

    ''' <summary>
    ''' Resets the grid to two columns, abbreviation and result, with no row headers. Callers add
    ''' the rows afterwards.
    ''' </summary>
    Private Sub InitTreeCurrencies(Optional ByVal SelectIndex As Integer = -1)
        TreeCurrencies.Clear()
        TreeCurrencies.RowHeaderAppearance = Memphis.TreeGrid.RowHeaderAppearanceConstants.mpsTreeRowHeaderNone
        TreeCurrencies.OpenEnded = True
        TreeCurrencies.Columns = 2
        TreeCurrencies.ColumnText(0) = m_oResMgr.GetString("Abbr.")
        TreeCurrencies.ColumnText(1) = m_oResMgr.GetString("Result")
    End Sub

    ''' <summary>
    ''' Fills both formatter combos from the project's formatters and selects the locator's current
    ''' ones. It runs again after the formatter dialog, so new or renamed formatters appear.
    ''' </summary>
    Private Sub InitFormatterCombos()
        cmbDateFormatters.Items.Clear()
        cmbAmountFormatters.Items.Clear()
        ' An empty formatter name is replaced in the locator itself by the project default, so
        ' opening the control can change the model.
        If m_oInvHeaderLoc.AmountFormatterName = "" Then
            m_oInvHeaderLoc.AmountFormatterName = m_oProject.DefaultAmountFormatter
        End If
        If m_oInvHeaderLoc.DateFormatterName = "" Then
            m_oInvHeaderLoc.DateFormatterName = m_oProject.DefaultDateFormatter
        End If
        For i = 0 To m_oProject.FieldFormatters.Count - 1
            cmbDateFormatters.Items.Add(m_oProject.FieldFormatters.Item(i).Name)
            cmbAmountFormatters.Items.Add(m_oProject.FieldFormatters.Item(i).Name)
            ' Items.Count - 1 is the index of the item just added. If two formatters share a name,
            ' the later one stays selected. If no name matches, the cleared combo is left with no
            ' selection.
            If m_oProject.FieldFormatters.Item(i).Name = m_oInvHeaderLoc.AmountFormatterName Then
                cmbAmountFormatters.SelectedIndex = cmbAmountFormatters.Items.Count - 1
            End If
            If m_oProject.FieldFormatters.Item(i).Name = m_oInvHeaderLoc.DateFormatterName Then
                cmbDateFormatters.SelectedIndex = cmbDateFormatters.Items.Count - 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Fills the four locator-name combos with the same list and selects each sub-locator's current
    ''' name. The invoice number combo is tied to NumbersLocatorName.
    ''' </summary>
    Private Sub InitCombos(ByVal s As System.Collections.Generic.List(Of String))
        cmbAmountsLoc.Items.Clear()
        cmbDateLoc.Items.Clear()
        cmbOrderNumberLoc.Items.Clear()
        cmbInvoiceNumberLoc.Items.Clear()

        ' A null list leaves all four combos empty. The error marks below still apply.
        If Not s Is Nothing Then
            For i = 0 To s.Count - 1
                cmbAmountsLoc.Items.Add(s(i))
                cmbDateLoc.Items.Add(s(i))
                cmbOrderNumberLoc.Items.Add(s(i))
                cmbInvoiceNumberLoc.Items.Add(s(i))
                If s(i) = m_oInvHeaderLoc.AmountsLocatorName Then
                    cmbAmountsLoc.SelectedIndex = cmbAmountsLoc.Items.Count - 1
                End If
                If s(i) = m_oInvHeaderLoc.NumbersLocatorName Then
                    cmbInvoiceNumberLoc.SelectedIndex = cmbInvoiceNumberLoc.Items.Count - 1
                End If
                If s(i) = m_oInvHeaderLoc.OrderNumbersLocatorName Then
                    cmbOrderNumberLoc.SelectedIndex = cmbOrderNumberLoc.Items.Count - 1
                End If
                If s(i) = m_oInvHeaderLoc.DatesLocatorName Then
                    cmbDateLoc.SelectedIndex = cmbDateLoc.Items.Count - 1
                End If
            Next
        End If

        ' An active sub-locator with no name gets an error icon on its combo. Choosing a name in
        ' the combo clears the icon.
        If m_oInvHeaderLoc.AmountsLocatorActive Then
            If m_oInvHeaderLoc.AmountsLocatorName Is Nothing OrElse m_oInvHeaderLoc.AmountsLocatorName.Length = 0 Then
                epAmountLoc.SetError(cmbAmountsLoc, m_oResMgr.GetString("AmountLocEmpty"))
                epAmountLoc.SetIconAlignment(cmbAmountsLoc, ErrorIconAlignment.MiddleRight)
            End If
        End If

        If m_oInvHeaderLoc.InvoiceNumbersLocatorActive Then
            If m_oInvHeaderLoc.NumbersLocatorName Is Nothing OrElse m_oInvHeaderLoc.NumbersLocatorName.Length = 0 Then
                epInvoiceNumberLoc.SetError(cmbInvoiceNumberLoc, m_oResMgr.GetString("NumberLocEmpty"))
                epInvoiceNumberLoc.SetIconAlignment(cmbInvoiceNumberLoc, ErrorIconAlignment.MiddleRight)
            End If
        End If
        If m_oInvHeaderLoc.OrderNumbersLocatorActive Then
            If m_oInvHeaderLoc.OrderNumbersLocatorName Is Nothing OrElse m_oInvHeaderLoc.OrderNumbersLocatorName.Length = 0 Then
                epOrderNumberLoc.SetError(cmbOrderNumberLoc, m_oResMgr.GetString("OrderNumberLocEmpty"))
                epOrderNumberLoc.SetIconAlignment(cmbOrderNumberLoc, ErrorIconAlignment.MiddleRight)
            End If
        End If
        If m_oInvHeaderLoc.DatesLocatorActive Then
            If m_oInvHeaderLoc.DatesLocatorName Is Nothing OrElse m_oInvHeaderLoc.DatesLocatorName.Length = 0 Then
                epDateLoc.SetError(cmbDateLoc, m_oResMgr.GetString("DateLocEmpty"))
                epDateLoc.SetIconAlignment(cmbDateLoc, ErrorIconAlignment.MiddleRight)
            End If
        End If
    End Sub

#Region "CB"
    ''' <summary>
    ''' SelectionChangeCommitted fires only on user selection, not when Init sets SelectedIndex, so
    ''' filling the combos never writes back or raises Modified.
    ''' </summary>
    Private Sub cmbAmountFormatters_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbAmountFormatters.SelectionChangeCommitted
        m_oInvHeaderLoc.AmountFormatterName = cmbAmountFormatters.Text
        RaiseEvent Modified()
    End Sub

    Private Sub cmbDateFormatters_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDateFormatters.SelectionChangeCommitted
        m_oInvHeaderLoc.DateFormatterName = cmbDateFormatters.Text
        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' Setting the name also clears any "empty locator" error that Init or the checkbox handler
    ''' placed on this combo.
    ''' </summary>
    Private Sub cmbAmountsLoc_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbAmountsLoc.SelectionChangeCommitted
        ' A commit with no selected item changes nothing.
        If Not cmbAmountsLoc.SelectedItem Is Nothing Then
            epAmountLoc.SetError(cmbAmountsLoc, "")
            m_oInvHeaderLoc.AmountsLocatorName = cmbAmountsLoc.Text
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub cmbDateLoc_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDateLoc.SelectionChangeCommitted
        If Not cmbDateLoc.SelectedItem Is Nothing Then
            epDateLoc.SetError(cmbDateLoc, "")
            m_oInvHeaderLoc.DatesLocatorName = cmbDateLoc.Text
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub cmbinvoiceNumberLoc_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbInvoiceNumberLoc.SelectionChangeCommitted
        If Not cmbInvoiceNumberLoc.SelectedItem Is Nothing Then
            epInvoiceNumberLoc.SetError(cmbInvoiceNumberLoc, "")
            m_oInvHeaderLoc.NumbersLocatorName = cmbInvoiceNumberLoc.Text
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub cmbOrderNumberLoc_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOrderNumberLoc.SelectionChangeCommitted
        If Not cmbOrderNumberLoc.SelectedItem Is Nothing Then
            epOrderNumberLoc.SetError(cmbOrderNumberLoc, "")
            m_oInvHeaderLoc.OrderNumbersLocatorName = cmbOrderNumberLoc.Text
            RaiseEvent Modified()
        End If
    End Sub
#End Region
#Region "Highlighting"

    ''' <summary>
    ''' Stores each channel as a separate string value under the key name plus R, G or B. Load reads
    ''' these keys back.
    ''' </summary>
    Private Sub SaveColorToRegistry(ByVal Key As String, ByVal clr As Color)
        SaveSetting(REG_ROOT, REG_SEC_SETTINGS, Key & "R", clr.R.ToString)
        SaveSetting(REG_ROOT, REG_SEC_SETTINGS, Key & "G", clr.G.ToString)
        SaveSetting(REG_ROOT, REG_SEC_SETTINGS, Key & "B", clr.B.ToString)
    End Sub

    ''' <summary>
    ''' Reads each of the seven colours from the registry, using 128, 255, 128 for any missing
    ''' channel, and sets the colour picker and the list entry. Assigning the picker colour fires
    ''' its ColorChanged handler, which returns because m_bDuringLoad is still True.
    ''' </summary>
    Private Sub ctlFormatLocators_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        UltraExplorerBar1.CreationFilter = New DisabledQuickCustomizeButtonCreationFilter

        If m_Colors Is Nothing Then
            m_Colors = New List(Of Color)
        End If
        ' Without both registry names, no colours are read, the tooltips are not set and
        ' m_bDuringLoad stays True, so every handler that checks it keeps ignoring input.
        If Not REG_ROOT Is Nothing AndAlso REG_ROOT <> "" AndAlso Not REG_SEC_SETTINGS Is Nothing AndAlso REG_SEC_SETTINGS <> "" Then
            Dim r, g, b As Integer

            ' CType throws if a stored value is not a whole number, and Color.FromArgb throws for
            ' channels outside 0 to 255.
            r = CType(GetSetting(REG_ROOT, REG_SEC_SETTINGS, "ColorOrderNumberR", "128"), Integer)
            g = CType(GetSetting(REG_ROOT, REG_SEC_SETTINGS, "ColorOrderNumberG", "255"), Integer)
            b = CType(GetSetting(REG_ROOT, REG_SEC_SETTINGS, "ColorOrderNumberB", "128"), Integer)

            Dim clr As Color = Color.FromArgb(r, g, b)
            colOrderNumber.Color = clr
            ' The order of these Add calls fixes the indexes that the colour handlers use.
            m_Colors.Add(clr)

            r = CType(GetSetting(REG_ROOT, REG_SEC_SETTINGS, "ColorOrderDateR", "128"), Integer)
            g = CType(GetSetting(REG_ROOT, REG_SEC_SETTINGS, "ColorOrderDateG", "255"), Integer)
            b = CType(GetSetting(REG_ROOT, REG_SEC_SETTINGS, "ColorOrderDateB", "128"), Integer)

            clr = Color.FromArgb(r, g, b)
            colOrderDate.Color = clr
            m_Colors.Add(clr)

            r = CType(GetSetting(REG_ROOT, REG_SEC_SETTINGS, "ColorInvoiceNumberR", "128"), Integer)
            g = CType(GetSetting(REG_ROOT, REG_SEC_SETTINGS, "ColorInvoiceNumberG", "255"), Integer)
            b = CType(GetSetting(REG_ROOT, REG_SEC_SETTINGS, "ColorInvoiceNumberB", "128"), Integer)

            clr = Color.FromArgb(r, g, b)
            colInvoiceNumber.Color = clr
            m_Colors.Add(clr)

            r = CType(GetSetting(REG_ROOT, REG_SEC_SETTINGS, "ColorInvoiceDateR", "128"), Integer)
            g = CType(GetSetting(REG_ROOT, REG_SEC_SETTINGS, "ColorInvoiceDateG", "255"), Integer)
            b = CType(GetSetting(REG_ROOT, REG_SEC_SETTINGS, "ColorInvoiceDateB", "128"), Integer)

            clr = Color.FromArgb(r, g, b)
            colInvoiceDate.Color = clr
            m_Colors.Add(clr)

            r = CType(GetSetting(REG_ROOT, REG_SEC_SETTINGS, "ColorNetAmountR", "128"), Integer)
            g = CType(GetSetting(REG_ROOT, REG_SEC_SETTINGS, "ColorNetAmountG", "255"), Integer)
            b = CType(GetSetting(REG_ROOT, REG_SEC_SETTINGS, "ColorNetAmountB", "128"), Integer)

            clr = Color.FromArgb(r, g, b)
            colNetAmount.Color = clr
            m_Colors.Add(clr)

            r = CType(GetSetting(REG_ROOT, REG_SEC_SETTINGS, "ColorTotalR", "128"), Integer)
            g = CType(GetSetting(REG_ROOT, REG_SEC_SETTINGS, "ColorTotalG", "255"), Integer)
            b = CType(GetSetting(REG_ROOT, REG_SEC_SETTINGS, "ColorTotalB", "128"), Integer)

            clr = Color.FromArgb(r, g, b)
            colTotal.Color = clr
            m_Colors.Add(clr)

            r = CType(GetSetting(REG_ROOT, REG_SEC_SETTINGS, "ColorTaxR", "128"), Integer)
            g = CType(GetSetting(REG_ROOT, REG_SEC_SETTINGS, "ColorTaxG", "255"), Integer)
            b = CType(GetSetting(REG_ROOT, REG_SEC_SETTINGS, "ColorTaxB", "128"), Integer)

            clr = Color.FromArgb(r, g, b)
            colTax.Color = clr
            m_Colors.Add(clr)

            modTooltip.SetTooltip(UltraToolTipManager1, chkAL, m_oResMgr.GetString("TTH_Locator"), m_oResMgr.GetString("TTT_Locator"), ToolTipImage.Info)
            modTooltip.SetTooltip(UltraToolTipManager1, chkDL, m_oResMgr.GetString("TTH_Locator"), m_oResMgr.GetString("TTT_Locator"), ToolTipImage.Info)
            modTooltip.SetTooltip(UltraToolTipManager1, chkINL, m_oResMgr.GetString("TTH_Locator"), m_oResMgr.GetString("TTT_Locator"), ToolTipImage.Info)
            modTooltip.SetTooltip(UltraToolTipManager1, chkONL, m_oResMgr.GetString("TTH_Locator"), m_oResMgr.GetString("TTT_Locator"), ToolTipImage.Info)

            ' Cleared only after all seven colours have been added, so the handlers' m_Colors(0)
            ' to m_Colors(6) are always in range when they run.
            m_bDuringLoad = False
        End If
    End Sub
#End Region

    ''' <summary>
    ''' The abbreviation is required but the result may be empty. The new currency is appended to
    ''' both the locator and the grid, so the row order keeps matching.
    ''' </summary>
    Private Sub btnAddCuurency_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddCuurency.Click
        If txtAbbr.Text.Length = 0 Then
            MsgBox(m_oResMgr.GetString("NoAbbr"), MsgBoxStyle.OkOnly, Galtarix.Shared.modMain.AppTitle)
            Exit Sub
        End If
        m_oInvHeaderLoc.AddCurrency(txtAbbr.Text, txtResult.Text)
        Dim index As Integer = TreeCurrencies.AddItem(txtAbbr.Text)
        TreeCurrencies.CellText(index, 1) = txtResult.Text
        ' Selects the new last row and enables the delete button.
        TreeCurrencies.ListIndex = TreeCurrencies.ListCount - 1
        TreeCurrencies.Selected(TreeCurrencies.ListIndex) = True
        btnDeleteCurrency.Enabled = True
        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' Removes the selected row from the locator and from the grid at the same index. This works
    ''' only while the grid rows match the locator's currency order.
    ''' </summary>
    Private Sub btnDeleteCurrency_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteCurrency.Click
        If TreeCurrencies.SelCount <> 0 Then
            m_oInvHeaderLoc.RemoveCurrency(TreeCurrencies.ListIndex)
            TreeCurrencies.RemoveItem(TreeCurrencies.ListIndex)
            ' After a removal the last remaining row is selected. If no rows remain, delete is
            ' disabled.
            If TreeCurrencies.ListCount = 0 Then
                btnDeleteCurrency.Enabled = False
            Else
                TreeCurrencies.ListIndex = TreeCurrencies.ListCount - 1
                TreeCurrencies.Selected(TreeCurrencies.ListIndex) = True
                btnDeleteCurrency.Enabled = True
            End If

            RaiseEvent Modified()
        End If
    End Sub

    ''' <summary>
    ''' The locator is updated on every change, including the one Init makes. Modified is raised
    ''' only for user changes.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSortAmountsByPage.CheckedChanged
        m_oInvHeaderLoc.SortAmountsByPage = chkSortAmountsByPage.Checked
        If Not m_bInitializing Then
            RaiseEvent Modified()
        End If
    End Sub

    ''' <summary>
    ''' Saves the new colour, replaces its slot in m_Colors and notifies listeners. The other six
    ''' colour handlers do the same with their own key and index.
    ''' </summary>
    Private Sub colOrderNumber_ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles colOrderNumber.ColorChanged
        If Not m_bDuringLoad Then
            SaveColorToRegistry("ColorOrderNumber", colOrderNumber.Color)
            ' Index 0 is the order number slot, set first by Load.
            m_Colors(0) = colOrderNumber.Color
            RaiseEvent ColorsChanged(m_Colors)
        End If
    End Sub

    Private Sub colInvoiceDate_ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles colInvoiceDate.ColorChanged
        If Not m_bDuringLoad Then
            SaveColorToRegistry("ColorInvoiceDate", colInvoiceDate.Color)
            m_Colors(3) = colInvoiceDate.Color
            RaiseEvent ColorsChanged(m_Colors)
        End If
    End Sub

    Private Sub colInvoiceNumber_ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles colInvoiceNumber.ColorChanged
        If Not m_bDuringLoad Then
            SaveColorToRegistry("ColorInvoiceNumber", colInvoiceNumber.Color)
            m_Colors(2) = colInvoiceNumber.Color
            RaiseEvent ColorsChanged(m_Colors)
        End If
    End Sub

    Private Sub colNetAmount_ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles colNetAmount.ColorChanged
        If Not m_bDuringLoad Then
            SaveColorToRegistry("ColorNetAmount", colNetAmount.Color)
            m_Colors(4) = colNetAmount.Color
            RaiseEvent ColorsChanged(m_Colors)
        End If
    End Sub

    Private Sub colOrderDate_ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles colOrderDate.ColorChanged
        If Not m_bDuringLoad Then
            SaveColorToRegistry("ColorOrderDate", colOrderDate.Color)
            m_Colors(1) = colOrderDate.Color
            RaiseEvent ColorsChanged(m_Colors)
        End If
    End Sub

    Private Sub colTax_ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles colTax.ColorChanged
        If Not m_bDuringLoad Then
            SaveColorToRegistry("ColorTax", colTax.Color)
            m_Colors(6) = colTax.Color
            RaiseEvent ColorsChanged(m_Colors)
        End If
    End Sub

    Private Sub colTotal_ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles colTotal.ColorChanged
        If Not m_bDuringLoad Then
            SaveColorToRegistry("ColorTotal", colTotal.Color)
            m_Colors(5) = colTotal.Color
            RaiseEvent ColorsChanged(m_Colors)
        End If
    End Sub

    ''' <summary>
    ''' Repeats the constructor's label refresh so the labels follow a change of system colours.
    ''' </summary>
    Private Sub ctlFormatLocators_SystemColorsChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.SystemColorsChanged
        modColorLabel.RefreshUltraLabel(lblCurrencies)
        modColorLabel.RefreshUltraLabel(lblFormatLocators)
        modColorLabel.RefreshUltraLabel(lblGeneral)
        modColorLabel.RefreshUltraLabel(lblHighlighting)
    End Sub

    ''' <summary>
    ''' Shows the panel for the chosen group by bringing it in front of the others. Unknown keys
    ''' leave the current panel showing.
    ''' </summary>
    Private Sub UltraExplorerBar1_SelectedGroupChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.GroupEventArgs) Handles UltraExplorerBar1.SelectedGroupChanged
        Select Case e.Group.Key
            Case "General"
                PanelGeneralSettings.BringToFront()
            Case "Format"
                PanelFormatLocators.BringToFront()
            Case "Currencies"
                PanelCurrencies.BringToFront()
            Case "Highlighting"
                PanelHighlighting.BringToFront()
        End Select
    End Sub

    ''' <summary>
    ''' Checks the typed percent with CheckText, syncs the track bar and stores the value divided by
    ''' 100 as the threshold. The date, invoice number and order number text handlers follow the
    ''' same pattern.
    ''' </summary>
    Private Sub txtAmountConf_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAmountConf.TextChanged
        If m_bDuringLoad Then Exit Sub
        Dim ConfMsg As String = ""
        ' CheckText returns True on error. The error icon stays and the threshold keeps its
        ' previous value.
        If CheckText(txtAmountConf.Text, ConfMsg) Then
            epAmountConf.SetIconAlignment(txtAmountConf, ErrorIconAlignment.MiddleRight)
            epAmountConf.SetError(txtAmountConf, ConfMsg)
            Exit Sub
        End If
        ' Any exception, such as a value the track bar does not accept, is ignored. The threshold
        ' and the error icon then stay as they were.
        Try
            ' Assigning the track bar fires its ValueChanged handler first. The next line then
            ' overwrites the threshold with the text's own value, so a decimal entry such as 75.5
            ' is stored as 0.755.
            trbAmountConf.Value = txtAmountConf.Text
            m_oInvHeaderLoc.AmountsLocatorThreshold = CDbl(txtAmountConf.Text) / 100
            epAmountConf.SetError(txtAmountConf, "")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the track bar into the text box and stores the threshold. The three other track bar
    ''' handlers work the same way.
    ''' </summary>
    Private Sub trbAmountConf_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles trbAmountConf.ValueChanged
        If m_bDuringLoad Then Exit Sub
        txtAmountConf.Text = trbAmountConf.Value.ToString
        ' VB's / always returns a Double, so 75 / 100 gives 0.75 and not 0.
        m_oInvHeaderLoc.AmountsLocatorThreshold = CDbl(trbAmountConf.Value / 100)
    End Sub

    Private Sub txtDateConf_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDateConf.TextChanged
        If m_bDuringLoad Then Exit Sub
        Dim ConfMsg As String = ""
        If CheckText(txtDateConf.Text, ConfMsg) Then
            epDateConf.SetIconAlignment(txtDateConf, ErrorIconAlignment.MiddleRight)
            epDateConf.SetError(txtDateConf, ConfMsg)
            Exit Sub
        End If
        Try
            trbDateConf.Value = txtDateConf.Text
            m_oInvHeaderLoc.DatesLocatorThreshold = CDbl(txtDateConf.Text) / 100
            epDateConf.SetError(txtDateConf, "")
        Catch ex As Exception

        End Try
    End Sub
    Private Sub trbDateConf_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles trbDateConf.ValueChanged
        If m_bDuringLoad Then Exit Sub
        txtDateConf.Text = trbDateConf.Value.ToString
        m_oInvHeaderLoc.DatesLocatorThreshold = CDbl(trbDateConf.Value / 100)
    End Sub

    Private Sub txtInvoiceNumberConf_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInvoiceNumberConf.TextChanged
        If m_bDuringLoad Then Exit Sub
        Dim ConfMsg As String = ""
        If CheckText(txtInvoiceNumberConf.Text, ConfMsg) Then
            epInvoiceNumberConf.SetIconAlignment(txtInvoiceNumberConf, ErrorIconAlignment.MiddleRight)
            epInvoiceNumberConf.SetError(txtInvoiceNumberConf, ConfMsg)
            Exit Sub
        End If
        Try
            trbInvoiceNumberConf.Value = txtInvoiceNumberConf.Text
            m_oInvHeaderLoc.InvoiceNumbersLocatorThreshold = CDbl(txtInvoiceNumberConf.Text) / 100
            epInvoiceNumberConf.SetError(txtInvoiceNumberConf, "")
        Catch ex As Exception

        End Try
    End Sub
    Private Sub trbInvoiceNumberConf_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles trbInvoiceNumberConf.ValueChanged
        If m_bDuringLoad Then Exit Sub
        txtInvoiceNumberConf.Text = trbInvoiceNumberConf.Value.ToString
        m_oInvHeaderLoc.InvoiceNumbersLocatorThreshold = CDbl(trbInvoiceNumberConf.Value / 100)
    End Sub

    Private Sub txtOrderNumberConf_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOrderNumberConf.TextChanged
        If m_bDuringLoad Then Exit Sub
        Dim ConfMsg As String = ""
        If CheckText(txtOrderNumberConf.Text, ConfMsg) Then
            epOrderNumberConf.SetIconAlignment(txtOrderNumberConf, ErrorIconAlignment.MiddleRight)
            epOrderNumberConf.SetError(txtOrderNumberConf, ConfMsg)
            Exit Sub
        End If
        Try
            trbOrderNumberConf.Value = txtOrderNumberConf.Text
            m_oInvHeaderLoc.OrderNumbersLocatorThreshold = CDbl(txtOrderNumberConf.Text) / 100
            epOrderNumberConf.SetError(txtOrderNumberConf, "")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub trbOrderNumberConf_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles trbOrderNumberConf.ValueChanged
        If m_bDuringLoad Then Exit Sub
        txtOrderNumberConf.Text = trbOrderNumberConf.Value.ToString
        m_oInvHeaderLoc.OrderNumbersLocatorThreshold = CDbl(trbOrderNumberConf.Value / 100)
    End Sub

    ''' <summary>
    ''' When the sub-locator is switched on without a locator name, its combo gets an error icon.
    ''' Otherwise the icon is cleared. The controls are then enabled to match and the activity is
    ''' stored. The order number, amount and date checkbox handlers do the same for their own
    ''' controls.
    ''' </summary>
    Private Sub chkINL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkINL.CheckedChanged
        If m_bDuringLoad Then Exit Sub

        If chkINL.Checked Then
            If m_oInvHeaderLoc.NumbersLocatorName Is Nothing OrElse m_oInvHeaderLoc.NumbersLocatorName.Length = 0 Then
                epInvoiceNumberLoc.SetError(cmbInvoiceNumberLoc, m_oResMgr.GetString("NumberLocEmpty"))
                epInvoiceNumberLoc.SetIconAlignment(cmbInvoiceNumberLoc, ErrorIconAlignment.MiddleRight)
            Else
                epInvoiceNumberLoc.SetError(cmbInvoiceNumberLoc, "")
            End If
        Else
            epInvoiceNumberLoc.SetError(cmbInvoiceNumberLoc, "")
        End If

        ' The enable state comes from the checkbox, so it is updated before or after the model
        ' without difference.
        UpdateINL_UI()
        m_oInvHeaderLoc.InvoiceNumbersLocatorActive = chkINL.Checked
    End Sub

    Private Sub chkONL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkONL.CheckedChanged
        If m_bDuringLoad Then Exit Sub

        If chkONL.Checked Then
            If m_oInvHeaderLoc.OrderNumbersLocatorName Is Nothing OrElse m_oInvHeaderLoc.OrderNumbersLocatorName.Length = 0 Then
                epOrderNumberLoc.SetError(cmbOrderNumberLoc, m_oResMgr.GetString("OrderNumberLocEmpty"))
                epOrderNumberLoc.SetIconAlignment(cmbOrderNumberLoc, ErrorIconAlignment.MiddleRight)
            Else
                epOrderNumberLoc.SetError(cmbOrderNumberLoc, "")
            End If
        Else
            epOrderNumberLoc.SetError(cmbOrderNumberLoc, "")
        End If

        UpdateONL_UI()
        m_oInvHeaderLoc.OrderNumbersLocatorActive = chkONL.Checked
    End Sub

    Private Sub chkAL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAL.CheckedChanged
        If m_bDuringLoad Then Exit Sub

        If chkAL.Checked Then
            If m_oInvHeaderLoc.AmountsLocatorName Is Nothing OrElse m_oInvHeaderLoc.AmountsLocatorName.Length = 0 Then
                epAmountLoc.SetError(cmbAmountsLoc, m_oResMgr.GetString("AmountLocEmpty"))
                epAmountLoc.SetIconAlignment(cmbAmountsLoc, ErrorIconAlignment.MiddleRight)
            Else
                epAmountLoc.SetError(cmbAmountsLoc, "")
            End If
        Else
            epAmountLoc.SetError(cmbAmountsLoc, "")
        End If

        UpdateAL_UI()
        m_oInvHeaderLoc.AmountsLocatorActive = chkAL.Checked
    End Sub

    Private Sub chkDL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDL.CheckedChanged
        If m_bDuringLoad Then Exit Sub

        If chkDL.Checked Then
            If m_oInvHeaderLoc.DatesLocatorName Is Nothing OrElse m_oInvHeaderLoc.DatesLocatorName.Length = 0 Then
                epDateLoc.SetError(cmbDateLoc, m_oResMgr.GetString("DateLocEmpty"))
                epDateLoc.SetIconAlignment(cmbDateLoc, ErrorIconAlignment.MiddleRight)
            Else
                epDateLoc.SetError(cmbDateLoc, "")
            End If
        Else
            epDateLoc.SetError(cmbDateLoc, "")
        End If

        UpdateDL_UI()
        m_oInvHeaderLoc.DatesLocatorActive = chkDL.Checked
    End Sub

    ''' <summary>
    ''' Enables the invoice number controls only while that sub-locator is active. The other three
    ''' Update methods do the same for their groups.
    ''' </summary>
    Private Sub UpdateINL_UI()
        cmbInvoiceNumberLoc.Enabled = chkINL.Checked
        trbInvoiceNumberConf.Enabled = chkINL.Checked
        txtInvoiceNumberConf.Enabled = chkINL.Checked
        lbl1.Enabled = chkINL.Checked
        lbl2.Enabled = chkINL.Checked
    End Sub

    Private Sub UpdateONL_UI()
        cmbOrderNumberLoc.Enabled = chkONL.Checked
        trbOrderNumberConf.Enabled = chkONL.Checked
        txtOrderNumberConf.Enabled = chkONL.Checked
        lbl3.Enabled = chkONL.Checked
        lbl4.Enabled = chkONL.Checked
    End Sub

    Private Sub UpdateAL_UI()
        cmbAmountsLoc.Enabled = chkAL.Checked
        trbAmountConf.Enabled = chkAL.Checked
        txtAmountConf.Enabled = chkAL.Checked
        lbl7.Enabled = chkAL.Checked
        lbl8.Enabled = chkAL.Checked
    End Sub

    Private Sub UpdateDL_UI()
        cmbDateLoc.Enabled = chkDL.Checked
        trbDateConf.Enabled = chkDL.Checked
        txtDateConf.Enabled = chkDL.Checked
        lbl5.Enabled = chkDL.Checked
        lbl6.Enabled = chkDL.Checked
    End Sub

    ''' <summary>
    ''' Returns True when the text is not a valid percent and sets msg to the localized message. For
    ''' example "" and "abc" give the decimal-number message, "150" gives the range message, and
    ''' "-100" and "100" pass.
    ''' </summary>
    Private Function CheckText(ByVal text As String, ByRef msg As String) As Boolean
        Dim HasError As Boolean = False
        If text.Length = 0 Then
            msg = m_oResMgr.GetString("Please enter a decimal number!")
            HasError = True
        ElseIf Not IsNumeric(text) Then
            msg = m_oResMgr.GetString("Please enter a decimal number!")
            HasError = True
        ElseIf CDbl(text) < -100 Or CDbl(text) > 100 Then
            msg = m_oResMgr.GetString("Please enter a decimal number between -100 and 100!")
            HasError = True
        End If
        Return HasError
    End Function

    ''' <summary>
    ''' The formatter list may have changed in the dialog, so the combos are rebuilt after it
    ''' returns.
    ''' </summary>
    Private Sub btnFormatters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFormatters.Click
        pApplicationWindow.ShowFormatterDialog()
        InitFormatterCombos()
    End Sub

    ''' <summary>
    ''' Adds or removes the GeoID of the country being checked or unchecked, converting the shown
    ''' name back to a GeoID, and then updates the country error icon.
    ''' </summary>
    Private Sub clbCountries_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles clbCountries.ItemCheck
        ' Skipped during load and while InitCountryList checks items itself, so only user clicks
        ' change the locator.
        If m_bDuringLoad Or m_bAutomaticUpdate Then
            Exit Sub
        End If
        If e.NewValue = CheckState.Checked Then
            m_oInvHeaderLoc.AddGeoID(Galtarix.Shared.Culture.CountryName2GeoID(clbCountries.Items(e.Index)))
        ElseIf e.NewValue = CheckState.Unchecked Then
            m_oInvHeaderLoc.RemoveGeoIDByID(Galtarix.Shared.Culture.CountryName2GeoID(clbCountries.Items(e.Index)))
        End If
        ' ItemCheck fires before the check state changes, so CheckedItems.Count still holds the
        ' old count. The change of -1 or +1 predicts the new one. For example, with one country
        ' checked, unchecking it gives 1 + (-1) = 0.
        If e.CurrentValue = CheckState.Checked And e.NewValue = CheckState.Unchecked Then
            InitErrorProvider(-1)
        Else
            InitErrorProvider(1)
        End If
        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' Shows an error on the country settings button when the given change leaves no country
    ''' checked while the amounts locator is active. Otherwise the error is cleared.
    ''' </summary>
    Private Sub InitErrorProvider(ByVal change As Integer)
        If clbCountries.CheckedItems.Count + change = 0 And chkAL.Checked Then
            epCountry.SetError(btnCountrySettings, m_oResMgr.GetString("epCountry"))
            epCountry.SetIconAlignment(btnCountrySettings, ErrorIconAlignment.MiddleLeft)
        Else
            epCountry.SetError(btnCountrySettings, "")
        End If
    End Sub

    ''' <summary>
    ''' After the dialog returns, the checklist is rebuilt from the project's possibly changed
    ''' country settings.
    ''' </summary>
    Private Sub btnCountrySettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCountrySettings.Click
        pApplicationWindow.ShowCountrySettingsDialog()
        InitCountryList()
    End Sub

    Private Sub PanelGeneralSettings_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelGeneralSettings.Paint

    End Sub

    ''' <summary>
    ''' Keeps the delete button enabled only while a currency row is selected.
    ''' </summary>
    Private Sub TreeCurrencies_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TreeCurrencies.SelectionChanged
        If TreeCurrencies.SelCount = 0 Then
            btnDeleteCurrency.Enabled = False
        Else
            btnDeleteCurrency.Enabled = True
        End If
    End Sub
End Class
