' A user control edits the settings of an amount extraction locator method: minimum confidence,
' automatic amount location with a set of countries, and named amount and percentage formatters.
' Init must be called before anything else, because it takes the locator method and fills every
' control from it. While the controls are being filled, m_bInitializing keeps the change handlers
' from raising Modified. Later user edits raise Modified, and Save writes the slider, combos and
' checked countries back to the locator method. The automatic location flag is different: it is
' written as soon as its checkbox changes.
Imports Galtarix.Cascade

Public Class ctlAmountsGeneral

    Private m_oResMgr As New System.Resources.ResourceManager("Galtarix.Locator.Invoice.ctlAmountsGeneral_lng", GetType(ctlAmountsGeneral).Module.Assembly)

    Private m_oLocatorDef As Project.CscLocatorDef
    Private m_oAmountLoc As InvoiceLoc.CscGerAmountExtraction
    ''' <summary>
    ''' Marks a programmatic update so handlers skip Modified; the slider and text box also set it
    ''' so their mirrored updates do not feed back into each other.
    ''' </summary>
    Private m_bInitializing As Boolean = False
    Private m_oProject As Project.CscProject

    Public Event Modified()

    Public Sub New()
        InitializeComponent()

        'Ensure that control's background is drawn using OnPaintBackground
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)

        'Explicitly set background color to Transparent so it doesn't inherit parent's BackColor 
        Me.BackColor = Color.Transparent

    End Sub

    Public Sub Init(ByVal oProj As Project.CscProject, _
                    ByVal oLocDef As Project.CscLocatorDef, _
                    ByVal s As List(Of String))

        m_bInitializing = True

        m_oLocatorDef = oLocDef
        ' CType throws if the definition's locator method is of any other type.
        m_oAmountLoc = CType(m_oLocatorDef.LocatorMethod, InvoiceLoc.CscGerAmountExtraction)
        m_oProject = oProj

        chkUseAutoAmountLocation.Checked = m_oAmountLoc.UseAutoAmountLocation
        clbCountries.Enabled = chkUseAutoAmountLocation.Checked

        InitCountryList()

        tbMinConf.Minimum = 0
        tbMinConf.Maximum = 100
        ' MinConfidence is a fraction from 0 to 1 and is shown as a whole percent, so 0.75 appears
        ' as 75 on both controls.
        tbMinConf.Value = m_oAmountLoc.MinConfidence * 100
        txtMinConf.Text = (m_oAmountLoc.MinConfidence * 100).ToString()

        ' A change of 0 checks the current state, showing the country error if automatic location
        ' is on with no country checked.
        InitErrorProvider(0)

        InitializeAmountFormatterCombo()
        InitializePercentageFormatterCombo()

        m_bInitializing = False

    End Sub

    ''' <summary>
    ''' Rebuilds the list from the project's country settings and then checks the stored GeoIDs that
    ''' match by name. A stored GeoID with no matching project country is not shown, so the next
    ''' Save drops it.
    ''' </summary>
    Private Sub InitCountryList()
        clbCountries.Items.Clear()

        For i As Integer = 0 To m_oProject.CountrySettings.Count - 1
            clbCountries.Items.Add(Galtarix.Shared.Culture.GeoID2CountryName(m_oProject.CountrySettings.ItemByIndex(i).GeoID))
            ' SetItemChecked raises ItemCheck, which updates the error provider; callers set
            ' m_bInitializing so no Modified is raised.
            clbCountries.SetItemChecked(i, False)
        Next

        For i As Integer = 0 To m_oAmountLoc.GetGeoIDCount - 1
            Dim index As Integer = clbCountries.Items.IndexOf(Galtarix.Shared.Culture.GeoID2CountryName(m_oAmountLoc.GetGeoID(i)))
            If index >= 0 Then
                clbCountries.SetItemChecked(index, True)
            End If
        Next

    End Sub

    Public Sub Save()

        ' Only the slider is read: 75 becomes 0.75. Text that failed validation never reached the
        ' slider, so the last valid value is stored.
        m_oAmountLoc.MinConfidence = tbMinConf.Value / 100

        Dim sAmountFormatter As String = ""
        Dim sPercentageFormatter As String = ""
        ' Index 0 is the default entry, and no selection gives -1; both store an empty name.
        If cmbAmountFormatter.SelectedIndex > 0 Then sAmountFormatter = cmbAmountFormatter.Text
        If cmbPercentageFormatter.SelectedIndex > 0 Then sPercentageFormatter = cmbPercentageFormatter.Text
        m_oAmountLoc.AmountFormatter = sAmountFormatter
        m_oAmountLoc.PercentageFormatter = sPercentageFormatter

        m_oAmountLoc.ClearGeoIDs()

        For i As Integer = 0 To clbCountries.CheckedItems.Count - 1
            ' Display names are converted back to GeoIDs, so this relies on the name lookup
            ' working both ways.
            m_oAmountLoc.AddGeoID(Galtarix.Shared.Culture.CountryName2GeoID(clbCountries.CheckedItems(i)))
        Next

    End Sub

    ''' <summary>
    ''' Lists only the project formatters whose TypeName matches a new amount formatter instance. If
    ''' the stored name is empty, the default entry is selected; if it is not found, nothing is
    ''' selected and Save stores an empty name.
    ''' </summary>
    Private Sub InitializeAmountFormatterCombo()

        Dim i As Integer
        Dim s, sSel As String
        Dim item As Infragistics.Win.ValueListItem
        Dim oAmountFormatter As New Project.CscAmountFormatterClass


        sSel = m_oAmountLoc.AmountFormatter

        cmbAmountFormatter.Items.Clear()
        item = cmbAmountFormatter.Items.Add(m_oResMgr.GetString("DefAmountFormatter"))
        If Len(sSel) = 0 Then cmbAmountFormatter.SelectedItem = item

        For i = 0 To m_oProject.FieldFormatters.Count - 1
            s = m_oProject.FieldFormatters.Item(i).Name
            If m_oProject.FieldFormatters.Item(i).TypeName = oAmountFormatter.TypeName Then
                item = cmbAmountFormatter.Items.Add(s)
                If Len(sSel) > 0 Then
                    If sSel = s Then
                        cmbAmountFormatter.SelectedItem = item
                    End If
                End If
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Same pattern as the amount combo, filtered on the percentage formatter type.
    ''' </summary>
    Private Sub InitializePercentageFormatterCombo()

        Dim i As Integer
        Dim s, sSel As String
        Dim item As Infragistics.Win.ValueListItem
        Dim oPercentageFormatter As New Project.CscPercentageFormatterClass

        sSel = m_oAmountLoc.PercentageFormatter

        cmbPercentageFormatter.Items.Clear()
        item = cmbPercentageFormatter.Items.Add(m_oResMgr.GetString("DefPercentageFormatter"))
        If Len(sSel) = 0 Then cmbPercentageFormatter.SelectedItem = item

        For i = 0 To m_oProject.FieldFormatters.Count - 1
            s = m_oProject.FieldFormatters.Item(i).Name
            If m_oProject.FieldFormatters.Item(i).TypeName = oPercentageFormatter.TypeName Then
                item = cmbPercentageFormatter.Items.Add(s)
                If Len(sSel) > 0 Then
                    If sSel = s Then
                        cmbPercentageFormatter.SelectedItem = item
                    End If
                End If
            End If
        Next i

    End Sub


    Private Sub tbMinConf_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbMinConf.Scroll
        If Not m_bInitializing Then
            m_bInitializing = True
            ' The flag is set first, so the TextChanged raised here does not write back to the
            ' slider. The error is cleared because the slider only gives values from 0 to 100.
            txtMinConf.Text = tbMinConf.Value.ToString()
            Me.ErrorProvider1.SetError(txtMinConf, "")
            RaiseEvent Modified()
            m_bInitializing = False
        End If
    End Sub

    Private Sub txtMinConf_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMinConf.TextChanged
        If Not m_bInitializing Then
            Try
                Dim bValidEntry As Boolean = True
                Dim temp As Double
                ' The text is parsed with the current culture; any text that is not a number goes
                ' to the Catch and shows the error.
                temp = Convert.ToDouble(txtMinConf.Text)
                If temp < 0 Or temp > 100 Then
                    bValidEntry = False
                    ErrorProvider1.SetError(txtMinConf, m_oResMgr.GetString("InvalidConfidence"))
                End If
                If bValidEntry Then
                    ErrorProvider1.SetError(txtMinConf, "")
                    ' Rounds to a whole percent, so 42.6 becomes 43.
                    tbMinConf.Value = Convert.ToInt32(temp)
                    RaiseEvent Modified()
                End If
            Catch ex As Exception
                ErrorProvider1.SetError(txtMinConf, m_oResMgr.GetString("InvalidConfidence"))
            End Try
        Else
            ' During a programmatic update the text comes from valid data, so any old error is
            ' cleared.
            ErrorProvider1.SetError(txtMinConf, "")
        End If
    End Sub

    Private Sub umeRoundingError_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not m_bInitializing Then
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub chkUseAutoAmountLocation_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseAutoAmountLocation.CheckedChanged
        clbCountries.Enabled = chkUseAutoAmountLocation.Checked
        InitErrorProvider(0)
        If Not m_bInitializing Then
            ' Unlike the other settings, this is written to the locator method at once rather than
            ' in Save.
            m_oAmountLoc.UseAutoAmountLocation = chkUseAutoAmountLocation.Checked
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub cmbAmountFormatter_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAmountFormatter.ValueChanged
        If Not m_bInitializing Then
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub cmbPercentageFormatter_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPercentageFormatter.ValueChanged
        If Not m_bInitializing Then
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub btnCountrySettings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCountrySettings.Click

        ' The checked countries are committed first so that rebuilding the list after the dialog
        ' keeps them checked. This updates the locator without Save and without raising Modified.
        m_oAmountLoc.ClearGeoIDs()
        For i As Integer = 0 To clbCountries.CheckedItems.Count - 1
            m_oAmountLoc.AddGeoID(Galtarix.Shared.Culture.CountryName2GeoID(clbCountries.CheckedItems(i)))
        Next

        pApplicationWindow.ShowCountrySettingsDialog()

        m_bInitializing = True

        InitCountryList()
        InitErrorProvider(0)
        InitializeAmountFormatterCombo()
        InitializePercentageFormatterCombo()

        m_bInitializing = False
    End Sub

    Private Sub clbCountries_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles clbCountries.ItemCheck
        ' ItemCheck fires before the state changes, so CheckedItems still holds the old count.
        ' Unchecking the only checked item gives 1 + -1 = 0, which shows the error.
        If e.CurrentValue = CheckState.Checked And e.NewValue = CheckState.Unchecked Then
            InitErrorProvider(-1)
        Else
            InitErrorProvider(1)
        End If
        If Not m_bInitializing Then
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub InitErrorProvider(ByVal change As Integer)
        ' The error appears only when automatic location is on and the expected count of checked
        ' countries is zero.
        If chkUseAutoAmountLocation.Checked And (clbCountries.CheckedItems.Count + change) = 0 Then
            epCountry.SetError(chkUseAutoAmountLocation, m_oResMgr.GetString("epCountry"))
        Else
            epCountry.SetError(chkUseAutoAmountLocation, "")
        End If
    End Sub

End Class
