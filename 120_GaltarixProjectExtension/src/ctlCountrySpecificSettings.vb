' Edits a project's per-country settings: a list of countries and, for the selected one, its tax
' model, maximum rounding error, rounding step and tax rates. Each visible list position is used
' directly as an index into the model, so the country list lines up with CountrySettings and the
' tax list lines up with the selected country's taxes. Edits are written straight into the project
' objects as controls change, and the Modified event informs the owner. The m_bInitializing flag
' blocks these write-backs while controls are being filled from the model, so loading a country
' does not count as an edit.
Imports Galtarix.Cascade.Project
Imports Infragistics.Win.UltraWinToolbars
Imports Galtarix.Locator
Imports Galtarix.Locator.Table
Imports Galtarix.Shared
Imports Galtarix.Transformation.Product.Extensions
Imports Galtarix.Transformation.Product.ProjectSettings
Imports Galtarix.TransConf.Repository.Interface
Imports Galtarix.OEM
''' <summary>
'''Country-specific-settings property sheet
''' </summary>
''' <remarks></remarks>
Public Class ctlCountrySpecificSettings
    Implements IProjectSettingsTabViewModel
    ''' <summary>
    ''' Project whose CountrySettings are edited; it is assigned by Initialize, and every handler
    ''' that reads or writes settings depends on it.
    ''' </summary>
    Private m_oProject As CscProject
    Private WithEvents m_oLPDocView As frmLPDocView
    Private m_oOldViewer As IDocumentViewer
    ''' <summary>
    ''' Starts as True so that value-changed events raised while the controls are first populated
    ''' neither write to the model nor raise Modified.
    ''' </summary>
    Private m_bInitializing As Boolean = True
    ''' <summary>
    ''' Notifies the owner of the control that data has been modified
    ''' </summary>
    ''' <remarks></remarks>
    Public Event Modified()

    ''' <summary>
    ''' Provides initialization for the project settings tab
    ''' </summary>
    ''' <param name="project">The project to initialize the tab for</param>
    ''' <param name="ioem">The Galtarix Embedded OEM interface</param>
    ''' <remarks></remarks>
    Public Sub Initialize(ByVal project As CscProject, ByVal ioem As IOEM_ProjectBuilder, ByVal projectType As Galtarix.TransConf.Repository.Interface.ProjectType) Implements IProjectSettingsTabViewModel.Initialize
        m_oProject = project
        ' The project must be assigned before this call, because filling the list reads
        ' CountrySettings and selecting a country loads its details.
        InitCountryList()
        m_bInitializing = False
    End Sub

    ''' <summary>
    ''' Checks whether the changes done in the tab are irreversible.
    ''' </summary>
    ''' <returns>true if irreversible changes were done, false otherwise.</returns>
    ''' <remarks></remarks>
    Public Function AreChangesIrreversible() As Boolean Implements IProjectSettingsTabViewModel.AreChangesIrreversible
        ' Changes made in this tab are never reported as irreversible.
        Return False
    End Function

    ''' <summary>
    ''' Saves changes to the project
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Save() Implements IProjectSettingsTabViewModel.Save
    End Sub

    ''' <summary>
    ''' Fills the country list
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitCountryList()
        ' The list is rebuilt from scratch, so list index i always corresponds to CountrySettings
        ' index i; removal, loading and the value handlers all depend on this.
        lstCountries.Items.Clear()

        For i As Integer = 0 To m_oProject.CountrySettings.Count - 1
            lstCountries.Items.Add(Culture.GeoID2CountryName(m_oProject.CountrySettings.ItemByIndex(i).GeoID))
        Next i

        ' With three countries, index 2 is selected. This raises SelectedIndexChanged, which loads
        ' that country. With an empty collection nothing is selected, and the detail controls keep
        ' whatever they last showed.
        If m_oProject.CountrySettings.Count > 0 Then
            lstCountries.SelectedIndex = m_oProject.CountrySettings.Count - 1
        End If
    End Sub
    ''' <summary>
    ''' Removes the selected country
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RemoveCountry()
        Try
            ' The country list's selected index is used directly as the collection index. Any
            ' exception from the removal or the refill is shown as an information message, and
            ' Modified is not raised.
            m_oProject.CountrySettings.RemoveByIndex(lstCountries.SelectedIndex)
            InitCountryList()
            RaiseEvent Modified()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, modMain.MsgBoxTitle)
        End Try
    End Sub
    ''' <summary>
    ''' Adds a country
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AddCountry()
        Dim frm As New frmCountrySelect
        Dim existingCountryList As New ArrayList
        Dim newGeoId As Integer

        ' Collects the GeoIDs that are already configured and passes them to the selection dialog.
        For i As Integer = 0 To m_oProject.CountrySettings.Count - 1
            existingCountryList.Add(m_oProject.CountrySettings.ItemByIndex(i).GeoID)
        Next i

        newGeoId = frm.Start(existingCountryList)

        ' A negative result is treated as no selection. Any other value creates a new setting and
        ' gives it that GeoID.
        If newGeoId >= 0 Then
            m_oProject.CountrySettings.Create.GeoID = newGeoId
            ' The refill selects the last entry, which is the new country if Create appends to the
            ' collection.
            InitCountryList()
            RaiseEvent Modified()
        End If

    End Sub
    ''' <summary>
    ''' Unimplemented delete country function
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DeleteCountry()
        RaiseEvent Modified()
    End Sub
    ''' <summary>
    ''' Changes splitter color depending on the system colors
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ctlTableSettings_SystemColorsChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.SystemColorsChanged
        ' Reapplies the splitter colour whenever the system colours change.
        SplitContainer1.BackColor = SPLITTER_BACK_COLOR
        SplitContainer1.BackColor = SPLITTER_BACK_COLOR
    End Sub
    ''' <summary>
    ''' Add country
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        AddCountry()
    End Sub
    Private Sub lstCountries_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstCountries.SelectedIndexChanged
        ' When the selection is cleared, for example during a list refill, tax deletion is
        ' disabled and the details are left unchanged.
        If lstCountries.SelectedItem Is Nothing Then
            btnDeleteTax.Enabled = False
        Else
            btnDeleteTax.Enabled = True

            ' The details are loaded first; CheckTaxEnable then sets the enabled state of the tax
            ' controls from the loaded tax model.
            InitCountry()
            CheckTaxEnable()
        End If
    End Sub
    ''' <summary>
    ''' Selects a country and displays its information
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitCountry()
        grpCountry.Text = String.Format(ctlCountrySpecificSettings_lng.CountryGroupTitle, lstCountries.SelectedItem.ToString)
        Dim oCS As CscCountrySetting = m_oProject.CountrySettings.ItemByIndex(lstCountries.SelectedIndex)
        ' Setting the option, the numeric editor and the combo box below would otherwise trigger
        ' their handlers, which write back into oCS and raise Modified.
        m_bInitializing = True
        ' Basic is shown as option 0. Any other model is shown as option 1, which
        ' optTaxModel_ValueChanged stores as TaxFree.
        If oCS.TaxModel = CscTaxModel.cscTaxModelBasic Then
            optTaxModel.CheckedIndex = 0
        Else
            optTaxModel.CheckedIndex = 1
        End If
        uneRounding.Value = oCS.MaxRoundingError
        InitRoundingCombobox(oCS)
        InitTaxList(oCS)
        m_bInitializing = False
    End Sub


    ''' <summary>
    ''' Changes the rounding
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub uneRounding_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uneRounding.ValueChanged
        ' Changes are applied only to user edits made while a country is selected. The editor
        ' value is converted to Double and stored on that country.
        If m_bInitializing = False AndAlso lstCountries.SelectedIndex >= 0 Then
            m_oProject.CountrySettings.ItemByIndex(lstCountries.SelectedIndex).MaxRoundingError = CType(uneRounding.Value, Double)
            RaiseEvent Modified()
        End If
    End Sub

    ''' <summary>
    ''' Changes the rounding mode
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmbRoundingMode_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRoundingMode.ValueChanged
        If m_bInitializing = False AndAlso lstCountries.SelectedIndex >= 0 Then
            ' The combo index is cast directly to CscRoundingMode, so the item order in
            ' InitRoundingCombobox must match the enum's numeric values.
            m_oProject.CountrySettings.ItemByIndex(lstCountries.SelectedIndex).RoundingMode = CType(cmbRoundingMode.SelectedIndex, CscRoundingMode)
            RaiseEvent Modified()
        End If
    End Sub
    ''' <summary>
    ''' Initializes the rounding combobox
    ''' </summary>
    ''' <param name="oCS"></param>
    ''' <remarks></remarks>
    Private Sub InitRoundingCombobox(ByVal oCS As CscCountrySetting)
        cmbRoundingMode.Items.Clear()
        cmbRoundingMode.SelectedIndex = 0

        ' Each item holds the enum value as its data and the rounding step as two-decimal text;
        ' for example, the 10-cent step is shown as "0.10".
        cmbRoundingMode.Items.Add(CscRoundingMode.cscRoundMode1Cent, 0.01.ToString("0.00"))
        cmbRoundingMode.Items.Add(CscRoundingMode.cscRoundMode5Cents, 0.05.ToString("0.00"))
        cmbRoundingMode.Items.Add(CscRoundingMode.cscRoundMode10Cents, 0.1.ToString("0.00"))
        cmbRoundingMode.Items.Add(CscRoundingMode.cscRoundMode50Cents, 0.5.ToString("0.00"))
        cmbRoundingMode.Items.Add(CscRoundingMode.cscRoundMode1Dollar, 1.0.ToString("0.00"))

        ' A stored mode outside 0 to 4 is displayed as index 0, the 1-cent step. Because the
        ' initializing flag is set, the stored value itself is not overwritten.
        If CInt(oCS.RoundingMode) >= 0 And CInt(oCS.RoundingMode) <= 4 Then
            cmbRoundingMode.SelectedIndex = CInt(oCS.RoundingMode)
        Else
            cmbRoundingMode.SelectedIndex = 0
        End If
    End Sub
    ''' <summary>
    ''' Initializes the tax list
    ''' </summary>
    ''' <param name="oCS"></param>
    ''' <remarks></remarks>
    Private Sub InitTaxList(ByVal oCS As CscCountrySetting)
        Dim iCounter As Integer

        listTaxes.Items.Clear()

        For iCounter = 0 To oCS.TaxCount - 1
            ' Taxes are stored as fractions and shown as percentages, so 0.19 is listed as
            ' "19.00".
            listTaxes.Items.Add(Format(oCS.GetTax(iCounter) * 100, "0.00"))
        Next iCounter

        ' With no taxes, the entry box is cleared and deletion is disabled. Otherwise the last tax
        ' is selected, which copies it into txtTax through listTaxes_SelectedIndexChanged.
        If oCS.TaxCount = 0 Then
            txtTax.Text = ""
            btnDeleteTax.Enabled = False
        Else
            listTaxes.SelectedIndex = listTaxes.Items.Count() - 1
        End If
    End Sub

    Private Sub btnAddTax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddTax.Click
        AddTax()
    End Sub
    ''' <summary>
    ''' Adds a new tax
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AddTax()
        Dim iCounter As Integer
        Dim oCS As CscCountrySetting

        ' The user types a percentage, not a fraction.
        If Not IsNumeric(txtTax.Text) Then
            MsgBox(ctlCountrySpecificSettings_lng.EnterValidTax, MsgBoxStyle.OkOnly, MsgBoxTitle)
            Exit Sub
        End If

        ' Only values with 0 < value <= 100 are accepted; for example, "0" and "150" are rejected,
        ' while "100" is accepted.
        If CDbl(txtTax.Text) > 100 Or CDbl(txtTax.Text) <= 0 Then
            MsgBox(ctlCountrySpecificSettings_lng.EnterValidTax, MsgBoxStyle.OkOnly, MsgBoxTitle)
            Exit Sub
        End If

        ' This relies on a country being selected, because the country's index is taken from the
        ' list selection.
        oCS = m_oProject.CountrySettings.ItemByIndex(lstCountries.SelectedIndex)

        For iCounter = 0 To oCS.TaxCount - 1
            ' Duplicates are compared as fractions with a tolerance of 0.00001. "19.000001"
            ' percent becomes 0.19000001, which differs from an existing 0.19 by 1E-08 and is
            ' therefore rejected.
            If System.Math.Abs(oCS.GetTax(iCounter) - (CDbl(txtTax.Text) / 100)) < 0.00001 Then
                MsgBox(ctlCountrySpecificSettings_lng.TaxExists, MsgBoxStyle.OkOnly, MsgBoxTitle)
                Exit Sub
            End If
        Next iCounter

        ' The model stores the fraction, while the list shows the typed percentage. The list entry
        ' is appended at the end, which keeps indexes aligned with the model as long as AddTax
        ' also appends.
        oCS.AddTax(CDbl(txtTax.Text) / 100)
        listTaxes.Items.Add(Format(CDbl(txtTax.Text), "0.00"))
        ' Selecting the new entry copies it into txtTax through the selection handler; the next
        ' line then empties the box for the next entry.
        listTaxes.SelectedIndex = listTaxes.Items.Count - 1
        txtTax.Text = ""
        RaiseEvent Modified()
    End Sub

    Private Sub btnDeleteTax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteTax.Click
        If listTaxes.SelectedIndex = -1 Then
            MsgBox(ctlCountrySpecificSettings_lng.NoTaxSelected, MsgBoxStyle.OkOnly, MsgBoxTitle)
            Exit Sub
        End If

        ' The tax list's selected index is used as the tax index in the selected country's
        ' setting.
        m_oProject.CountrySettings.ItemByIndex(lstCountries.SelectedIndex).DeleteTax(listTaxes.SelectedIndex)

        ' After the removal, the first remaining tax is selected, or deletion is disabled if none
        ' are left.
        listTaxes.Items.Remove(listTaxes.SelectedItem)
        listTaxes.SelectedItem = Nothing

        If listTaxes.Items.Count() = 0 Then
            btnDeleteTax.Enabled = False
        End If

        If listTaxes.Items.Count() > 0 Then
            listTaxes.SelectedIndex = 0
        End If

        RaiseEvent Modified()
    End Sub

    Private Sub listTaxes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles listTaxes.SelectedIndexChanged
        If Not listTaxes.SelectedItem Is Nothing Then
            ' The selected percentage is copied into the entry box and highlighted, so typing
            ' replaces it.
            txtTax.Text = listTaxes.SelectedItem.ToString
            txtTax.SelectAll()
            btnDeleteTax.Enabled = True
        Else
            txtTax.Text = ""
            btnDeleteTax.Enabled = False
        End If
    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        RemoveCountry()
    End Sub
    ''' <summary>
    ''' Disable the taxes if "Tax Free" is selected
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CheckTaxEnable()
        ' Option 0 (basic) enables tax editing. Delete also requires at least one listed tax; for
        ' example, basic with zero taxes leaves delete disabled.
        listTaxes.Enabled = optTaxModel.CheckedIndex = 0
        btnAddTax.Enabled = optTaxModel.CheckedIndex = 0
        btnDeleteTax.Enabled = optTaxModel.CheckedIndex = 0 And listTaxes.Items.Count > 0
        txtTax.Enabled = optTaxModel.CheckedIndex = 0
    End Sub
    ''' <summary>
    ''' Changes the tax mode
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub optTaxModel_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optTaxModel.ValueChanged
        If m_bInitializing = False AndAlso lstCountries.SelectedIndex >= 0 Then
            Dim oCS As CscCountrySetting = m_oProject.CountrySettings.ItemByIndex(lstCountries.SelectedIndex)

            ' Option 0 stores the basic model; any other option stores the tax-free model.
            If optTaxModel.CheckedIndex = 0 Then
                oCS.TaxModel = CscTaxModel.cscTaxModelBasic
            Else
                oCS.TaxModel = CscTaxModel.cscTaxModelTaxFree
            End If

            ' The tax controls are re-enabled or disabled immediately to match the new model.
            CheckTaxEnable()
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub txtTax_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Pressing Enter (character 13) in the tax box adds the typed tax, just like the add
        ' button.
        If e.KeyChar = Chr(13) Then
            AddTax()
        End If
    End Sub
End Class
