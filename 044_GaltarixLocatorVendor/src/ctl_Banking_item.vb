' Edits one banking-details entry of a vendor locator: an input locator or table subfield, a
' column taken from the subfields of the locator named by the vendor's DBL_Vendor setting, a
' project field formatter, and threshold and bonus values. Init or InitDBLVendor_col fill the
' combo boxes, spin values and tooltips while m_bIgnoreEvent is set, so those changes raise no
' Modified event. Controls are enabled only when the DBL_Vendor locator exists in the class, and
' most also need a valid input locator. SaveData hands the selections back through ByRef
' arguments, and user edits raise Modified.
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.VendorLocator
Imports Infragistics.Win.UltraWinToolTip

Public Class ctl_Banking_item
#Region "Attributes"

    ''' <summary>
    ''' Class whose locators IsValidLocator checks against; it is set only by Init, so
    ''' InitDBLVendor_col judges validity against the class from the last Init even though it lists
    ''' locators from its own oClass argument.
    ''' </summary>
    Private m_oClass As CscClass
    Private m_oVenLoc As CscVendorLocator
    ''' <summary>
    ''' True while the fill methods change control values, so the change handlers below skip raising
    ''' Modified.
    ''' </summary>
    Private m_bIgnoreEvent As Boolean
#End Region

#Region "Events"
    ''' <summary>
    ''' Raised after a user changes any combo box or spin value, never during filling.
    ''' </summary>
    Public Event Modified()
#End Region

#Region "Public Methods"
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The inputLocator argument, not the combo's current text, decides enablement in every fill
    ''' step, and all steps read the locator name from the vendor locator's DBL_Vendor.
    ''' </summary>
    Sub Init(BankingDetailsName As String, inputFormatter As String, inputLocator As String,
             DBcol As String, inputThreshold As Double, bonus As Double, ByVal oProj As CscProject,
             ByVal oClass As CscClass, ByVal s As List(Of String), ByVal oLocDef As CscLocatorDef,
             ByVal tooltip_DBcolTitle As String, ByVal tooltip_DBcolMsg As String)

        ' CType throws InvalidCastException if the locator definition's method is not a
        ' CscVendorLocator.
        m_oVenLoc = CType(oLocDef.LocatorMethod, CscVendorLocator)
        m_oClass = oClass

        ' Must be set before any fill call and cleared after the last one, or filling would raise
        ' Modified.
        m_bIgnoreEvent = True

        fillInputLocatorComboBox(m_oVenLoc.DBL_Vendor, oClass, s, inputLocator)
        fillFormatterComboBox(m_oVenLoc.DBL_Vendor, inputLocator, oProj, inputFormatter)
        fillBankingDetailsColumns(m_oVenLoc.DBL_Vendor, inputLocator, cmb_BD_DB_col, DBcol)
        fillBankingDetailsSliders(m_oVenLoc.DBL_Vendor, inputLocator, inputThreshold, bonus)
        fillBankingDetailsTooltips(m_oVenLoc.DBL_Vendor, inputLocator, tooltip_DBcolTitle, tooltip_DBcolMsg)

        m_bIgnoreEvent = False

        Me.groupBoxBankingItem.Text = BankingDetailsName

    End Sub


    ''' <summary>
    ''' Same fill sequence as Init, but the caller supplies the vendor database locator name
    ''' directly instead of reading it from a locator definition.
    ''' </summary>
    Sub InitDBLVendor_col(ByVal DBLVendor As String, ByVal DBcol As String, ByVal inputLocator As String, ByVal inputFormatter As String,
                    inputThreshold As Double, bonus As Double, ByVal oClass As CscClass, ByVal oProj As CscProject, ByVal s As List(Of String),
                    ByVal tooltip_DBcolTitle As String, ByVal tooltip_DBcolMsg As String)

        m_bIgnoreEvent = True

        fillInputLocatorComboBox(DBLVendor, oClass, s, inputLocator)
        fillFormatterComboBox(DBLVendor, inputLocator, oProj, inputFormatter)
        fillBankingDetailsColumns(DBLVendor, inputLocator, cmb_BD_DB_col, DBcol)
        fillBankingDetailsSliders(DBLVendor, inputLocator, inputThreshold, bonus)
        fillBankingDetailsTooltips(DBLVendor, inputLocator, tooltip_DBcolTitle, tooltip_DBcolMsg)

        m_bIgnoreEvent = False

    End Sub

    ''' <summary>
    ''' Lists the no-entry item, then each field locator in s, then each "Name.SubField" of table
    ''' locators not backed by a CscDatabaseLocator; for s = {"Iban", "Tbl"} where Tbl has subfields
    ''' A and B, the items are no-entry, Iban, Tbl.A, Tbl.B. The item equal to initialValue is
    ''' selected, the last match if several; with no match the no-entry item stays selected.
    ''' </summary>
    Private Sub fillInputLocatorComboBox(ByVal DBLVendorname As String, ByVal oClass As CscClass, ByVal s As List(Of String), ByVal initialValue As String)
        Dim EachLocator As Integer = 0
        Dim EachSubField As Integer = 0
        Dim oLocDef As CscLocatorDef
        Dim itemString As String

        cmbInputFL.Items.Clear()
        cmbInputFL.Items.Add(My.Resources.ctlGeneral_lng.NoEntry)
        cmbInputFL.SelectedIndex = 0


        If Not (s Is Nothing) Then
            For EachLocator = 0 To (s.Count - 1)
                ' Each name in s is expected to be a locator of oClass, since the result is used
                ' without a check.
                oLocDef = oClass.Locators.ItemByName(s.Item(EachLocator))

                If (oLocDef.FieldType = CscExtractionFieldType.CscFieldTypeField) Then
                    Me.cmbInputFL.Items.Add(s.Item(EachLocator))
                    If (s.Item(EachLocator).Equals(initialValue)) Then
                        cmbInputFL.SelectedIndex = cmbInputFL.Items.Count - 1
                    End If
                ElseIf (oLocDef.FieldType = CscExtractionFieldType.CscFieldTypeTable) AndAlso Not (TypeOf (oLocDef.LocatorMethod) Is Galtarix.Cascade.DBLoc.CscDatabaseLocator) Then

                    For EachSubField = 0 To (oLocDef.SubFieldCount - 1)
                        itemString = s.Item(EachLocator) & "." & oLocDef.SubFieldName(EachSubField)

                        Me.cmbInputFL.Items.Add(itemString)
                        If (itemString.Equals(initialValue)) Then
                            cmbInputFL.SelectedIndex = cmbInputFL.Items.Count - 1
                        End If
                    Next
                End If
            Next
        End If

        ' Enablement here depends only on the vendor database locator name, not on the selected
        ' input.
        If IsValidLocator(DBLVendorname, m_oClass) Then
            cmbInputFL.Enabled = True
        Else
            cmbInputFL.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Every project formatter is listed regardless of validity; only enablement depends on both
    ''' locator names.
    ''' </summary>
    Private Sub fillFormatterComboBox(ByVal DBLVendorname As String, ByVal LocatorName As String, ByVal oProj As CscProject, ByVal initialValue As String)

        cmbFormatter.Items.Clear()
        cmbFormatter.Items.Add(My.Resources.ctlGeneral_lng.NoEntry)
        cmbFormatter.SelectedIndex = 0

        For EachFormatter As Integer = 0 To oProj.FieldFormatters.Count - 1
            Dim Formatter = oProj.FieldFormatters(EachFormatter)
            cmbFormatter.Items.Add(Formatter.Name)
            If (Formatter.Name = initialValue) Then
                cmbFormatter.SelectedIndex = cmbFormatter.Items.Count - 1
            End If
        Next

        If IsValidLocator(DBLVendorname, m_oClass) AndAlso
            IsValidLocator(LocatorName, m_oClass) Then
            cmbFormatter.Enabled = True
        Else
            cmbFormatter.Enabled = False
        End If


    End Sub

    ''' <summary>
    ''' The column choices are the subfields of the vendor database locator; they are listed even
    ''' when the input locator is invalid, but the box is then disabled.
    ''' </summary>
    Private Sub fillBankingDetailsColumns(ByVal DBLVendorname As String, ByVal LocatorName As String, ByVal comboBox As Infragistics.Win.UltraWinEditors.UltraComboEditor, ByVal initialColumnName As String)
        comboBox.Items.Clear()
        comboBox.Items.Add(My.Resources.ctlGeneral_lng.NoEntry)
        comboBox.SelectedIndex = 0

        If IsValidLocator(DBLVendorname, m_oClass) Then
            Dim tempLocDef As CscLocatorDef = m_oClass.Locators.ItemByName(DBLVendorname)
            For i As Integer = 0 To tempLocDef.SubFieldCount - 1
                Dim sclass As String = tempLocDef.SubFieldName(i)
                comboBox.Items.Add(sclass)
                If sclass = initialColumnName Then
                    comboBox.SelectedIndex = comboBox.Items.Count - 1
                End If
            Next

            If Not IsValidLocator(LocatorName, m_oClass) Then
                comboBox.Enabled = False
            Else
                comboBox.Enabled = True
            End If
        Else
            comboBox.Enabled = False
        End If
    End Sub

    Private Sub fillBankingDetailsSliders(ByVal DBLVendorname As String, ByVal LocatorName As String, ByVal inputThreshold As Double, ByVal bonus As Double)

        ' Values are stored as fractions and shown as percentages, so 0.85 displays as 85.
        numThresholdVal.Value = inputThreshold * 100
        numBonusVal.Value = bonus * 100

        If IsValidLocator(DBLVendorname, m_oClass) AndAlso
            IsValidLocator(LocatorName, m_oClass) Then
            numThresholdVal.Enabled = True
            numBonusVal.Enabled = True
        Else
            numThresholdVal.Enabled = False
            numBonusVal.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' One tooltip object is attached to both the column label and the column combo box;
    ''' AutoPopDelay of 30000 milliseconds keeps it visible for 30 seconds.
    ''' </summary>
    Private Sub fillBankingDetailsTooltips(ByVal DBLVendorname As String, ByVal LocatorName As String, ByVal tooltip_DBcolTitle As String,
                                           ByVal tooltip_DBcolMsg As String)

        Dim oBankingToolTips As UltraToolTipInfo = New UltraToolTipInfo()
        oBankingToolTips.Appearance.FontData.Name = "Verdana"
        oBankingToolTips.ToolTipTitle = tooltip_DBcolTitle
        oBankingToolTips.ToolTipTextStyle = Infragistics.Win.ToolTipTextStyle.Formatted
        oBankingToolTips.ToolTipTextFormatted = tooltip_DBcolMsg
        oBankingToolTips.ToolTipImage = Infragistics.Win.ToolTipImage.Info

        UltraToolTipManager.SetUltraToolTip(Label_DatabaseColumn, oBankingToolTips)
        UltraToolTipManager.SetUltraToolTip(cmb_BD_DB_col, oBankingToolTips)

        UltraToolTipManager.AutoPopDelay = 30000
        UltraToolTipManager.Enabled = True

    End Sub

    ''' <summary>
    ''' The no-entry item becomes an empty string; text that matches no list item leaves the
    ''' caller's ByRef argument unchanged. Threshold and bonus go back as fractions.
    ''' </summary>
    Sub SaveData(ByRef InFLname As String, ByRef DBColname As String,
                 ByRef FormatterName As String, ByRef ThresholdName As Double, ByRef BonusName As Double)

        If (Me.cmbInputFL.Text.Equals(My.Resources.ctlGeneral_lng.NoEntry)) Then
            InFLname = ""
        Else
            If (Me.cmbInputFL.IsItemInList) Then
                InFLname = Me.cmbInputFL.Text
            End If
        End If

        If cmb_BD_DB_col.Text.Equals(My.Resources.ctlGeneral_lng.NoEntry) Then
            DBColname = ""
        Else
            If (cmb_BD_DB_col.IsItemInList) Then
                DBColname = cmb_BD_DB_col.Text
            End If
        End If

        If (Me.cmbFormatter.Text.Equals(My.Resources.ctlGeneral_lng.NoEntry)) Then
            FormatterName = ""
        Else
            If (Me.cmbFormatter.IsItemInList) Then
                FormatterName = cmbFormatter.Text
            End If
        End If

        ThresholdName = Me.value_Threshold
        BonusName = Me.value_Bonus

    End Sub

    ''' <summary>
    ''' Converts between the percentage shown and the stored fraction: a displayed 85 returns 0.85,
    ''' and setting 0.5 displays 50.
    ''' </summary>
    Property value_Threshold As Double
        Get
            Return CType(Me.numThresholdVal.Value / 100, Double)
        End Get
        Set(value As Double)
            Me.numThresholdVal.Value = CType(value * 100, System.Decimal)
        End Set
    End Property

    ''' <summary>
    ''' Same percentage-to-fraction conversion as value_Threshold, applied to the bonus value.
    ''' </summary>
    Property value_Bonus As Double
        Get
            Return CType(Me.numBonusVal.Value / 100, Double)
        End Get
        Set(value As Double)
            Me.numBonusVal.Value = CType(value * 100, System.Decimal)
        End Set
    End Property

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' An empty name or the no-entry text is invalid. A dotted name needs a main locator that
    ''' exists and owns that subfield, so "Tbl.A" is valid only if Tbl has subfield A; only the
    ''' first two parts of the split are checked, so "A.B.C" is judged by A and B. Any other name
    ''' only has to exist in the class.
    ''' </summary>
    Private Function IsValidLocator(ByVal locatorName As String,
                                    ByVal oclass As CscClass) As Boolean
        'Check to make sure we use the correct
        'locator format when Defining "LocatorName (FieldName.SubfieldName)"
        'Can't set a DBC w/o an Locator

        If locatorName.Equals("") OrElse
                locatorName.Equals(My.Resources.ctlGeneral_lng.NoEntry) Then
            Return False
        Else

            Dim found As Boolean = True
            'break the locator parameters into smaller names (if applicable)
            If (locatorName.Contains(".")) Then
                'Check to make sure we have the correct locator format when Defining Locator (FieldName.SubfieldName)
                Dim temp_locatorNames() As String
                temp_locatorNames = locatorName.Split("."c)
                Dim mainLocatorName As String = temp_locatorNames(0)
                Dim SubFieldLocatorName As String = temp_locatorNames(1)

                'Can't set a property w/o an Locator
                If mainLocatorName.Equals("") OrElse
                        SubFieldLocatorName.Equals("") OrElse
                        Not oclass.Locators.ItemExists(mainLocatorName) OrElse
                        Not oclass.Locators.ItemByName(mainLocatorName).SubFieldNameExists(SubFieldLocatorName) Then
                    found = False
                End If
            Else
                If Not oclass.Locators.ItemExists(locatorName) Then
                    found = False
                End If
            End If

            Return found
        End If
    End Function

    ''' <summary>
    ''' The value-changed and selection-committed handlers share one rule: report a change only when
    ''' it did not come from filling.
    ''' </summary>
    Private Sub numBonusVal_ValueChanged(sender As Object, e As EventArgs) Handles numBonusVal.ValueChanged
        If m_bIgnoreEvent = False Then
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub numInputThresholdVal_ValueChanged(sender As Object, e As EventArgs) Handles numThresholdVal.ValueChanged
        If m_bIgnoreEvent = False Then
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub cmb_BD_DB_col_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cmb_BD_DB_col.SelectionChangeCommitted
        If m_bIgnoreEvent = False Then
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub cmbFormatter_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cmbFormatter.SelectionChangeCommitted
        If m_bIgnoreEvent = False Then
            RaiseEvent Modified()
        End If
    End Sub

    ''' <summary>
    ''' Besides raising Modified, this handler re-enables or disables the dependent controls, here
    ''' judged only by the newly chosen input locator.
    ''' </summary>
    Private Sub cmbInputFL_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cmbInputFL.SelectionChangeCommitted
        If m_bIgnoreEvent = False Then

            ' Choosing the no-entry item makes this check fail and disables the column, formatter
            ' and both spin values.
            If IsValidLocator(cmbInputFL.Text, m_oClass) Then
                cmb_BD_DB_col.Enabled = True
                cmbFormatter.Enabled = True
                numBonusVal.Enabled = True
                numThresholdVal.Enabled = True
            Else
                cmb_BD_DB_col.Enabled = False
                cmbFormatter.Enabled = False
                numBonusVal.Enabled = False
                numThresholdVal.Enabled = False
            End If

            RaiseEvent Modified()
        End If
    End Sub

#End Region

End Class
