' Edits the general settings of a vendor locator: the database locator that supplies vendor
' columns, an own-address database and its column, the locator used for vendor ID detection, the
' VAT ID and company code input locators, their formatters, and their confidence threshold, bonus
' and penalty values. Init must run first. It stores the project, the class and the locator method
' in fields, fills the combos and two label/name grids from the locator's current values, and
' enables the input controls only when the stored database locator is valid. User edits raise
' Modified, and changing the database locator also raises DBLVendorFilled, but only once Init has
' set m_bCheckEventEnabled. SaveData writes combo selections, spinner values divided by 100, and
' grid column names back into the locator object held in m_oVenLoc.
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.VendorLocator
Imports Galtarix.Cascade
Imports System.Data
Public Class ctlGeneral
    ''' <summary>
    ''' The class whose locators fill the combos; the validation helpers check selections against
    ''' it.
    ''' </summary>
    Private m_oClass As CscClass
    Private m_oLocatorDef As CscLocatorDef
    ''' <summary>
    ''' The project that supplies the database and formatter lists, and the root class used when a
    ''' derived locator has no parent class.
    ''' </summary>
    Private m_oProj As CscProject
    ''' <summary>
    ''' The vendor locator being edited. Init reads all values from it, and SaveData,
    ''' SetDBL_Column_Names and SetDB_OwnAddress_Col_Names write straight into it.
    ''' </summary>
    Private m_oVenLoc As CscVendorLocator
    ''' <summary>
    ''' Gates every Modified raised by the change handlers. It stays False while Init fills
    ''' controls, so the ValueChanged and SelectionChangeCommitted events caused by loading do not
    ''' count as user changes.
    ''' </summary>
    Private m_bCheckEventEnabled As Boolean = False

    ''' <summary>
    ''' Raised on user edits, and also by the two Fill methods when a stored column name is no
    ''' longer offered; those two raises are not gated by m_bCheckEventEnabled.
    ''' </summary>
    Public Event Modified()
    ''' <summary>
    ''' Carries the newly selected database locator name, or "" when the selection is not a valid
    ''' locator.
    ''' </summary>
    Public Event DBLVendorFilled(ByVal DBLVendor As String)

    ''' <summary>
    ''' The five selectors and the DBL grid follow value directly. Each dependent group is enabled
    ''' only when value is True and its selector holds a valid entry. For example, with value True
    ''' and cmbSL_Input showing NoEntry, IsValidLocator returns False, so the company code spinners
    ''' and formatter stay disabled.
    ''' </summary>
    Private Sub EnableAll(ByVal value As Boolean)
        ' This line is overridden further down whenever value is True: the own-address grid then
        ' also needs a valid database.
        Me.DB_OwnAddress_Col_Names.Enabled = value
        Me.DBL_Column_Names.Enabled = value
        Me.cmbOwnAddressDB.Enabled = value
        Me.cmbIGLLoc.Enabled = value
        Me.cmbFLTaxVat.Enabled = value
        Me.cmbSL_Input.Enabled = value

        If value Then
            ' The company code selector may hold a single-field locator name or a
            ' "Locator.SubField" entry; IsValidLocator accepts both forms.
            If IsValidLocator(Me.cmbSL_Input.Text, m_oClass) Then
                Me.numConfReward_CC.Enabled = True
                Me.numConfPenalty_CC.Enabled = True
                Me.numThreshold_CC.Enabled = True
                Me.cmbSLFormatter.Enabled = True
            Else
                Me.numConfReward_CC.Enabled = False
                Me.numConfPenalty_CC.Enabled = False
                Me.numThreshold_CC.Enabled = False
                Me.cmbSLFormatter.Enabled = False
            End If
            ' The VAT ID group uses the same single-field or dotted-subfield test as the company
            ' code group.
            If IsValidLocator(Me.cmbFLTaxVat.Text, m_oClass) Then
                Me.cmbTaxFormatter.Enabled = True
                Me.numThreshold_VATID.Enabled = True
                Me.numConfReward_VATID.Enabled = True
                Me.numConfPenalty_VATID.Enabled = True


            Else
                Me.cmbTaxFormatter.Enabled = False
                Me.numThreshold_VATID.Enabled = False
                Me.numConfReward_VATID.Enabled = False
                Me.numConfPenalty_VATID.Enabled = False
            End If
            ' Vendor ID detection only tests that the whole name exists in the class; no dotted
            ' form is split here.
            If IsValidMultiFieldsLocator(Me.cmbIGLLoc.Text, m_oClass) Then
                Me.numConfReward_VendorID.Enabled = True
                Me.numConfPenalty_VendorID.Enabled = True
            Else
                Me.numConfReward_VendorID.Enabled = False
                Me.numConfPenalty_VendorID.Enabled = False
            End If
            ' Even with everything else enabled, the own-address grid stays off until the combo
            ' names an existing project database.
            If IsValidDatabase(Me.cmbOwnAddressDB.Text, m_oProj) Then
                Me.DB_OwnAddress_Col_Names.Enabled = True
            Else
                Me.DB_OwnAddress_Col_Names.Enabled = False
            End If
        Else
            ' When value is False, every dependent control is disabled regardless of what the
            ' selectors currently hold.
            Me.numConfReward_CC.Enabled = False
            Me.numConfPenalty_CC.Enabled = False
            Me.numThreshold_CC.Enabled = False
            Me.cmbSLFormatter.Enabled = False
            Me.cmbTaxFormatter.Enabled = False
            Me.numThreshold_VATID.Enabled = False
            Me.numConfReward_VATID.Enabled = False
            Me.numConfPenalty_VATID.Enabled = False
            Me.numConfReward_VendorID.Enabled = False
            Me.numConfPenalty_VendorID.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' s lists the locator names offered in the combos; the combo fill helpers look each one up in
    ''' oClass. If s is Nothing, those combos hold only NoEntry. Each grid must be initialised
    ''' before it is filled, because the Fill methods read its DataSource as a DataSet.
    ''' </summary>
    Public Sub Init(ByVal oProj As CscProject, ByVal oClass As CscClass, ByVal s As List(Of String), ByVal oLocDef As CscLocatorDef)
        Dim Info_DB As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
        Dim Info_DBL As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
        m_oClass = oClass
        m_oProj = oProj
        ' Everything below reads from, and SaveData later writes to, this locator method object.
        m_oVenLoc = oLocDef.LocatorMethod
        ' Turned off so that setting SelectedIndex and spinner values below does not raise
        ' Modified. This also covers a second call to Init.
        m_bCheckEventEnabled = False
        '---------------------------------------------------------------------------
        'DBL vendor items
        '---------------------------------------------------------------------------
        'fill vendor database locator combobox
        fillDBLocComboBox(oClass, s, cmbDBL_Vendor, m_oVenLoc.DBL_Vendor)

        'Initialize label names in DBL_Column_Names grid
        InitDBLColumnNames()

        'Fill label names in DBL_Column_Names grid
        FillDBLColumnNames(cmbDBL_Vendor.Text)
        '---------------------------------------------------------------------------
        'DB Own address
        '---------------------------------------------------------------------------
        fillDBOwnAddressComboBox(cmbOwnAddressDB, m_oVenLoc.DB_OA_OwnAddress)

        'Initialize label names in grid
        InitDB_OwnAddress_Col_Names()

        'Fill label names in grid
        FillDB_OwnAddress_Col_Names(cmbDBL_Vendor.Text, cmbOwnAddressDB.Text)
        '---------------------------------------------------------------------------
        'VendorID
        '---------------------------------------------------------------------------
        'fill vendor IGL combobox
        fillIGLComboBox(oClass, s, cmbIGLLoc, m_oVenLoc.VendorDetect)

        'Get Values
        Me.Vendor_ID_value_Bonus = m_oVenLoc.InBonus_VendorDetect
        ' The property setters multiply by 100, so a stored penalty of 0.25 appears as 25 in the
        ' spinner.
        Me.Vendor_ID_value_Penaly = m_oVenLoc.InPenalty_VendorDetect

        '---------------------------------------------------------------------------
        'VAT ID
        '---------------------------------------------------------------------------
        'fill Vat ID FLL combobox
        fillFLTaxVatComboBox(oClass, s, cmbFLTaxVat, m_oVenLoc.InLoc_FL_TaxId)
        'Get Values
        Me.VAT_ID_value_Threshold = m_oVenLoc.InThreshold_TaxId
        ' Same percent scaling as for vendor ID: a stored threshold of 0.8 shows as 80.
        Me.VAT_ID_value_Penaly = m_oVenLoc.InPenalty_TaxId
        ' The VAT formatter combo is filled after these values, and its SelectedIndex change is
        ' also muted by the flag.
        Me.VAT_ID_value_Bonus = m_oVenLoc.InBonus_TaxId
        ' fill formatter combobox
        fillComboBoxWithFormatters(cmbTaxFormatter, m_oVenLoc.Formatter_TaxId)
        '---------------------------------------------------------------------------
        'Company Code
        '---------------------------------------------------------------------------
        'fill Super LiNe combobox
        fillSLCompanyCodeComboBox(oClass, s, cmbSL_Input, m_oVenLoc.InLoc_SL_CompanyCode)

        'Get Values
        Me.CC_value_Threshold = m_oVenLoc.InThreshold_CompanyCode
        ' Company code values use the same 0..1 to percent conversion as the VAT ID values.
        Me.CC_value_Penaly = m_oVenLoc.InPenalty_CompanyCode
        Me.CC_value_Bonus = m_oVenLoc.InBonus_CompanyCode

        ' fill formatter combobox
        fillComboBoxWithFormatters(cmbSLFormatter, m_oVenLoc.Formatter_CompanyCode)
        '---------------------------------------------------------------------------
        ' Config ToolTip
        '---------------------------------------------------------------------------
        Info_DB.Appearance.FontData.Name = "Verdana"
        ' Title and text come from resource strings. With the formatted text style,
        ' ToolTipTextFormatted is read as formatted content rather than plain text.
        Info_DB.ToolTipTitle = My.Resources.ctlGeneral_lng.ToolTip_DatabaseTitle 'Database
        Info_DB.ToolTipTextStyle = Infragistics.Win.ToolTipTextStyle.Formatted
        Info_DB.ToolTipTextFormatted = My.Resources.ctlGeneral_lng.ToolTip_DatabaseContent
        Info_DB.ToolTipImage = Infragistics.Win.ToolTipImage.Info


        ' add to control 
        Me.UltraToolTipManager.SetUltraToolTip(Me.lblOwnAddress, Info_DB)
        ' One tooltip object serves both the label and the combo for the own-address database.
        Me.UltraToolTipManager.SetUltraToolTip(Me.cmbOwnAddressDB, Info_DB)

        ' set delay
        Me.UltraToolTipManager.AutoPopDelay = 30000
        ' enable tooltips
        Me.UltraToolTipManager.Enabled = True

        ' A second tooltip, built the same way, describes the database locator label and combo.
        Info_DBL.Appearance.FontData.Name = "Verdana"
        Info_DBL.ToolTipTitle = My.Resources.ctlGeneral_lng.ToolTip_DatabaseLocTitle
        Info_DBL.ToolTipTextStyle = Infragistics.Win.ToolTipTextStyle.Formatted
        Info_DBL.ToolTipTextFormatted = My.Resources.ctlGeneral_lng.ToolTip_DatabaseLocContent
        Info_DBL.ToolTipImage = Infragistics.Win.ToolTipImage.Info

        ' add to control 
        Me.UltraToolTipManager.SetUltraToolTip(Me.lblDBDatabaseLocator, Info_DBL)
        ' AutoPopDelay is in milliseconds, so the 30000 set before and after this block keeps a
        ' tooltip open for 30 seconds.
        Me.UltraToolTipManager.SetUltraToolTip(Me.cmbDBL_Vendor, Info_DBL)

        ' set delay
        Me.UltraToolTipManager.AutoPopDelay = 30000
        ' enable tooltips
        Me.UltraToolTipManager.Enabled = True


        ' disable the a all input controls until a Database locator was selected.

        If IsValidLocator(m_oVenLoc.DBL_Vendor, oClass) Then
            ' The decision uses the stored DBL_Vendor name rather than the combo text. The two
            ' normally agree, because fillDBLocComboBox selected that name when it was in the
            ' list.
            EnableAll(True)
        Else
            EnableAll(False)
        End If

        ' From here on, user edits raise Modified.
        m_bCheckEventEnabled = True
    End Sub

    ''' <summary>
    ''' Each combo follows the same rule. The NoEntry text stores "", an item from the list stores
    ''' its text, and typed text that is not in the list leaves the stored property unchanged. For
    ''' example, if "Foo" is typed into cmbIGLLoc, VendorDetect keeps its previous value.
    ''' </summary>
    Public Sub SaveData()
        '---------------------------------------------------------------------------
        'Save the values
        '---------------------------------------------------------------------------
        'vendore ID Locator
        If cmbDBL_Vendor.Text.Equals(My.Resources.ctlGeneral_lng.NoEntry) Then
            ' "" is the stored form of "nothing selected"; IsValidLocator and IsValidDatabase also
            ' treat "" as invalid.
            m_oVenLoc.DBL_Vendor = ""
        ElseIf cmbDBL_Vendor.IsItemInList Then
            m_oVenLoc.DBL_Vendor = cmbDBL_Vendor.Text()
        End If
        If cmbOwnAddressDB.Text.Equals(My.Resources.ctlGeneral_lng.NoEntry) Then
            m_oVenLoc.DB_OA_OwnAddress = ""
        ElseIf cmbOwnAddressDB.IsItemInList Then
            m_oVenLoc.DB_OA_OwnAddress = cmbOwnAddressDB.Text()
        End If

        'Vendor ID
        If cmbIGLLoc.Text.Equals(My.Resources.ctlGeneral_lng.NoEntry) Then
            m_oVenLoc.VendorDetect = ""
        ElseIf cmbIGLLoc.IsItemInList Then
            m_oVenLoc.VendorDetect = cmbIGLLoc.Text()
        End If

        'vat id

        If cmbFLTaxVat.Text.Equals(My.Resources.ctlGeneral_lng.NoEntry) Then
            m_oVenLoc.InLoc_FL_TaxId = ""
        ElseIf cmbFLTaxVat.IsItemInList Then
            m_oVenLoc.InLoc_FL_TaxId = Me.cmbFLTaxVat.Text()
        End If

        'company Code
        If cmbSL_Input.Text.Equals(My.Resources.ctlGeneral_lng.NoEntry) Then
            m_oVenLoc.InLoc_SL_CompanyCode = ""
        ElseIf cmbSL_Input.IsItemInList Then
            m_oVenLoc.InLoc_SL_CompanyCode = cmbSL_Input.Text()
        End If

        If cmbSLFormatter.Text.Equals(My.Resources.ctlGeneral_lng.NoEntry) Then
            m_oVenLoc.Formatter_CompanyCode = ""
        ElseIf cmbSLFormatter.IsItemInList Then
            m_oVenLoc.Formatter_CompanyCode = cmbSLFormatter.Text()
        End If

        If cmbTaxFormatter.Text.Equals(My.Resources.ctlGeneral_lng.NoEntry) Then
            m_oVenLoc.Formatter_TaxId = ""
        ElseIf cmbTaxFormatter.IsItemInList Then
            m_oVenLoc.Formatter_TaxId = cmbTaxFormatter.Text()
        End If

        ' The spinners hold percent and the locator holds 0..1: a penalty of 35 is stored as 0.35.
        ' Vendor ID gets only a bonus and a penalty; no threshold is written for it.
        m_oVenLoc.InPenalty_VendorDetect = Me.numConfPenalty_VendorID.Value / 100
        m_oVenLoc.InPenalty_TaxId = Me.numConfPenalty_VATID.Value / 100
        m_oVenLoc.InPenalty_CompanyCode = Me.numConfPenalty_CC.Value / 100

        m_oVenLoc.InBonus_VendorDetect = Me.numConfReward_VendorID.Value / 100
        m_oVenLoc.InBonus_TaxId = Me.numConfReward_VATID.Value / 100
        m_oVenLoc.InBonus_CompanyCode = Me.numConfReward_CC.Value / 100

        m_oVenLoc.InThreshold_CompanyCode = Me.numThreshold_CC.Value / 100

        m_oVenLoc.InThreshold_TaxId = Me.numThreshold_VATID.Value / 100

        ' The grid names are saved last. Each grid row maps by position to a fixed locator
        ' property.
        Save_DBLColNames()
        Save_DB_OwnAddressColNames()
    End Sub
    ''' <summary>
    ''' Reads the editable name column (index 1) of table "ColNames" from the grid's DataSet and
    ''' turns the NoEntry text back into "". It needs at least eight rows, as built by
    ''' FillDBLColumnNames from GetDBL_Labels; fewer rows would throw.
    ''' </summary>
    Private Sub Save_DBLColNames()
        Dim vColNames As New List(Of String)

        Dim colNames As DataSet = DBL_Column_Names.DataSource()
        Dim stColName As String

        ' Rows 0..7 follow GetDBL_Labels order: vendor ID, name 1, name 2, tax ID, company code,
        ' street, city, postal code.
        For i As Integer = 0 To 7
            stColName = colNames.Tables("ColNames").Rows(i)(1).ToString
            If stColName = My.Resources.ctlGeneral_lng.NoEntry Then
                vColNames.Add("")
            Else
                vColNames.Add(stColName)
            End If
        Next

        ' List index i goes to the property that SetDBL_Column_Names fixes for position i.
        SetDBL_Column_Names(vColNames)
    End Sub

    ''' <summary>
    ''' The own-address grid has one row, so one name is read and passed on as item 0.
    ''' </summary>
    Private Sub Save_DB_OwnAddressColNames()
        Dim vColNames As New List(Of String)

        Dim colNames As DataSet = DB_OwnAddress_Col_Names.DataSource()
        Dim stColName As String

        For i As Integer = 0 To 0
            stColName = colNames.Tables("ColNames").Rows(i)(1).ToString
            If stColName = My.Resources.ctlGeneral_lng.NoEntry Then
                vColNames.Add("")
            Else
                vColNames.Add(stColName)
            End If
        Next

        SetDB_OwnAddress_Col_Names(vColNames)
    End Sub

    ''' <summary>
    ''' NoEntry is added first and selected. Each name in s that IsDatabaseLocator accepts is then
    ''' appended, and the selection moves to it if it equals initalName. For example, with s = {A,
    ''' B, C}, only B and C database locators, and initalName C, the items are NoEntry, B, C with
    ''' SelectedIndex 2. If nothing matches, NoEntry stays selected.
    ''' </summary>
    Private Sub fillDBLocComboBox(ByVal oClass As CscClass, ByVal s As List(Of String), ByVal comboBox As Infragistics.Win.UltraWinEditors.UltraComboEditor, ByVal initalName As String)
        comboBox.Items.Clear()
        comboBox.Items.Add(My.Resources.ctlGeneral_lng.NoEntry)
        comboBox.SelectedIndex = 0
        If Not s Is Nothing Then
            For i As Integer = 0 To s.Count - 1
                ' IsDatabaseLocator looks the name up with ItemByName, so each name in s is
                ' expected to exist in oClass.Locators.
                If Me.IsDatabaseLocator(oClass, s(i)) Then

                    comboBox.Items.Add(s(i))
                    If s(i) = initalName Then
                        comboBox.SelectedIndex = comboBox.Items.Count - 1
                    End If
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Offers only project databases of table or spreadsheet type. A stored name of any other type
    ''' is not listed, so the combo stays on NoEntry.
    ''' </summary>
    Private Sub fillDBOwnAddressComboBox(ByVal comboBox As Infragistics.Win.UltraWinEditors.UltraComboEditor, ByVal initalValue As String)
        Dim i As Integer
        Dim oCscDataBase As CscDatabase

        comboBox.Items.Clear()
        comboBox.Items.Add(My.Resources.ctlGeneral_lng.NoEntry)     'add an empty entry
        comboBox.SelectedIndex = 0

        For i = 0 To m_oProj.Databases.Count - 1
            oCscDataBase = m_oProj.Databases.Item(i)
            If oCscDataBase.DatabaseType = CscDatabaseType.CscDatabaseTable Or oCscDataBase.DatabaseType = CscDatabaseType.CscDatabaseSpreadsheet Then

                comboBox.Items.Add(oCscDataBase.Name)
                If oCscDataBase.Name = initalValue Then
                    comboBox.SelectedIndex = comboBox.Items.Count - 1
                End If
            End If

        Next
    End Sub
    ''' <summary>
    ''' Same pattern as fillDBLocComboBox, but the filter is IsIGL.
    ''' </summary>
    Private Sub fillIGLComboBox(ByVal oClass As CscClass, ByVal s As List(Of String), ByVal comboBox As Infragistics.Win.UltraWinEditors.UltraComboEditor, ByVal initalName As String)

        comboBox.Items.Clear()
        comboBox.Items.Add(My.Resources.ctlGeneral_lng.NoEntry)
        comboBox.SelectedIndex = 0
        If Not s Is Nothing Then
            For i As Integer = 0 To s.Count - 1
                If IsIGL(oClass, s(i)) Then

                    comboBox.Items.Add(s(i))
                    If s(i) = initalName Then
                        comboBox.SelectedIndex = comboBox.Items.Count - 1
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Single-field locators are listed by name. Multi-field locators expand into one
    ''' "Locator.SubField" entry per subfield, the form IsValidLocator splits at the dot. For
    ''' example, a locator Addr with subfields Street and City yields "Addr.Street" and "Addr.City".
    ''' Locators of other field types are skipped.
    ''' </summary>
    Private Sub fillSLCompanyCodeComboBox(ByVal oClass As CscClass, ByVal s As List(Of String), ByVal comboBox As Infragistics.Win.UltraWinEditors.UltraComboEditor, ByVal initalColumnName As String)

        Dim oLocDef As CscLocatorDef
        Dim sSubFieldName As String
        comboBox.Items.Clear()
        comboBox.Items.Add(My.Resources.ctlGeneral_lng.NoEntry)
        comboBox.SelectedIndex = 0
        If Not s Is Nothing Then
            For i As Integer = 0 To s.Count - 1

                oLocDef = oClass.Locators.ItemByName(s(i))
                If oLocDef.FieldType = CscExtractionFieldType.CscExtractionSingleFieldType Then
                    comboBox.Items.Add(s(i))
                    If s(i) = initalColumnName Then
                        comboBox.SelectedIndex = comboBox.Items.Count - 1
                    End If
                ElseIf oLocDef.FieldType = CscExtractionFieldType.CscExtractionMultiFieldType Then
                    ' The expanded entries are added to cmbSL_Input by name; Init passes that same
                    ' control as comboBox.
                    For j As Integer = 0 To oLocDef.SubFieldCount - 1
                        sSubFieldName = s(i) & "." & oLocDef.SubFieldName(j)
                        Me.cmbSL_Input.Items.Add(sSubFieldName)
                        If sSubFieldName = initalColumnName Then
                            Me.cmbSL_Input.SelectedIndex = Me.cmbSL_Input.Items.Count - 1

                        End If
                    Next
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Same expansion as the company code list, except that multi-field locators whose method is a
    ''' database locator contribute no subfield entries.
    ''' </summary>
    Private Sub fillFLTaxVatComboBox(ByVal oClass As CscClass, ByVal s As List(Of String), ByVal comboBox As Infragistics.Win.UltraWinEditors.UltraComboEditor, ByVal initalName As String)


        Dim oLocDef As CscLocatorDef
        Dim sSubFieldName As String
        comboBox.Items.Clear()
        comboBox.Items.Add(My.Resources.ctlGeneral_lng.NoEntry)
        comboBox.SelectedIndex = 0
        If Not s Is Nothing Then
            For i As Integer = 0 To s.Count - 1

                oLocDef = oClass.Locators.ItemByName(s(i))
                If oLocDef.FieldType = CscExtractionFieldType.CscExtractionSingleFieldType Then
                    comboBox.Items.Add(s(i))
                    If s(i) = initalName Then
                        comboBox.SelectedIndex = comboBox.Items.Count - 1
                    End If
                ElseIf oLocDef.FieldType = CscExtractionFieldType.CscExtractionMultiFieldType Then
                    ' Subfields of database locators are left out of the VAT ID choices.
                    If Not TypeOf oLocDef.LocatorMethod Is Galtarix.Cascade.DBLoc.CscDatabaseLocator Then
                        For j As Integer = 0 To oLocDef.SubFieldCount - 1
                            sSubFieldName = s(i) & "." & oLocDef.SubFieldName(j)
                            ' The expanded entries go to cmbFLTaxVat by name, which is the control
                            ' Init passes in as comboBox.
                            Me.cmbFLTaxVat.Items.Add(sSubFieldName)
                            If sSubFieldName = initalName Then
                                Me.cmbFLTaxVat.SelectedIndex = Me.cmbFLTaxVat.Items.Count - 1
                            End If
                        Next
                    End If
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Lists every project field formatter in project order, with no filtering, after a leading
    ''' NoEntry.
    ''' </summary>
    Private Sub fillComboBoxWithFormatters(ByVal comboBox As Infragistics.Win.UltraWinEditors.UltraComboEditor, ByVal initalFormatterName As String)
        Dim sFormatterName As String

        comboBox.Items.Clear()
        comboBox.Items.Add(My.Resources.ctlGeneral_lng.NoEntry)
        comboBox.SelectedIndex = 0

        For i As Integer = 0 To m_oProj.FieldFormatters.Count - 1
            sFormatterName = m_oProj.FieldFormatters.Item(i).Name
            comboBox.Items.Add(sFormatterName)

            If sFormatterName = initalFormatterName Then
                comboBox.SelectedIndex = comboBox.Items.Count - 1
            End If

        Next

    End Sub

    ''' <summary>
    ''' This and each following spinner and formatter handler only report a change; none of them
    ''' alters other controls. Their events fire during loading too, which is why the flag check is
    ''' needed.
    ''' </summary>
    Private Sub numThreshold_CC_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numThreshold_CC.ValueChanged
        If m_bCheckEventEnabled Then
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub numThreshold_VATID_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numThreshold_VATID.ValueChanged
        If m_bCheckEventEnabled Then
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub numConfPenalty_VendorID_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numConfPenalty_VendorID.ValueChanged
        If m_bCheckEventEnabled Then
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub numConfPenalty_VATID_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numConfPenalty_VATID.ValueChanged
        If m_bCheckEventEnabled Then
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub numConfPenalty_CC_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numConfPenalty_CC.ValueChanged
        If m_bCheckEventEnabled Then
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub numConfReward_VendorID_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numConfReward_VendorID.ValueChanged
        If m_bCheckEventEnabled Then
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub numConfReward_VATID_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numConfReward_VATID.ValueChanged
        If m_bCheckEventEnabled Then
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub numConfReward_CC_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numConfReward_CC.ValueChanged
        If m_bCheckEventEnabled Then
            RaiseEvent Modified()
        End If
    End Sub

    ''' <summary>
    ''' Raises DBLVendorFilled with the name, or with "" when the name is invalid, and switches the
    ''' whole control on or off to match.
    ''' </summary>
    Private Sub cmbDBL_Vendor_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDBL_Vendor.SelectionChangeCommitted
        If m_bCheckEventEnabled Then
            If IsValidLocator(cmbDBL_Vendor.Text, m_oClass) Then
                ' if a valid vendor ID Locator is set -> fill the label names in DBL_Column_Names grid
                RaiseEvent DBLVendorFilled(cmbDBL_Vendor.Text)
                EnableAll(True)
            Else
                RaiseEvent DBLVendorFilled("")
                EnableAll(False)
            End If

            ' Clearing writes "" into all eight stored column names before the refill. As a result
            ' the refilled grid shows NoEntry in every row, even if the same locator is picked
            ' again.
            ClearAllDBLocColumns()
            FillDBLColumnNames(cmbDBL_Vendor.Text)
            RaiseEvent Modified()
        End If
    End Sub

    ''' <summary>
    ''' Clears the one stored own-address column and rebuilds that grid's choices from the newly
    ''' selected database's fields.
    ''' </summary>
    Private Sub cmbOwnAddressDB_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbOwnAddressDB.SelectionChangeCommitted
        If m_bCheckEventEnabled Then
            ' clear and fill column names
            ClearAllOwnAddressDBColumns()
            ' The database locator combo is passed as well, because the own-address grid is only
            ' usable while a valid database locator is selected.
            FillDB_OwnAddress_Col_Names(cmbDBL_Vendor.Text, cmbOwnAddressDB.Text)

            RaiseEvent Modified()
        End If
    End Sub

    ''' <summary>
    ''' Enables the vendor ID bonus and penalty only when the whole selected name exists as a
    ''' locator in the class.
    ''' </summary>
    Private Sub cmbIGLLoc_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbIGLLoc.SelectionChangeCommitted
        If m_bCheckEventEnabled Then
            RaiseEvent Modified()
            If IsValidMultiFieldsLocator(cmbIGLLoc.Text, m_oClass) Then
                Me.numConfReward_VendorID.Enabled = True
                Me.numConfPenalty_VendorID.Enabled = True
            Else
                Me.numConfReward_VendorID.Enabled = False
                Me.numConfPenalty_VendorID.Enabled = False
            End If

        End If
    End Sub


    ''' <summary>
    ''' Repeats EnableAll's company code rule for just this group.
    ''' </summary>
    Private Sub cmbSL_Input_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSL_Input.SelectionChangeCommitted
        If m_bCheckEventEnabled Then
            If IsValidLocator(cmbSL_Input.Text, m_oClass) Then
                Me.numConfReward_CC.Enabled = True
                Me.numConfPenalty_CC.Enabled = True
                Me.numThreshold_CC.Enabled = True
                Me.cmbSLFormatter.Enabled = True
            Else
                Me.numConfReward_CC.Enabled = False
                Me.numConfPenalty_CC.Enabled = False
                Me.numThreshold_CC.Enabled = False
                Me.cmbSLFormatter.Enabled = False
            End If

            RaiseEvent Modified()
        End If
    End Sub

    Private Sub cmbSLFormatter_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSLFormatter.SelectionChangeCommitted
        If m_bCheckEventEnabled Then
            RaiseEvent Modified()
        End If
    End Sub

    ''' <summary>
    ''' Repeats EnableAll's VAT ID rule for just this group.
    ''' </summary>
    Private Sub cmbFLTaxVat_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFLTaxVat.SelectionChangeCommitted
        If m_bCheckEventEnabled Then
            If IsValidLocator(cmbFLTaxVat.Text, m_oClass) Then
                Me.cmbTaxFormatter.Enabled = True
                Me.numThreshold_VATID.Enabled = True
                Me.numConfReward_VATID.Enabled = True
                Me.numConfPenalty_VATID.Enabled = True


            Else
                Me.cmbTaxFormatter.Enabled = False
                Me.numThreshold_VATID.Enabled = False
                Me.numConfReward_VATID.Enabled = False
                Me.numConfPenalty_VATID.Enabled = False
            End If
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub cmbTaxFormatter_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTaxFormatter.SelectionChangeCommitted
        If m_bCheckEventEnabled Then
            RaiseEvent Modified()
        End If
    End Sub



    ' Init empty column names grid (DBL_Column_Names) with labels
    Private Sub InitDBLColumnNames()
        ' Builds the grid's DataSet with table "ColNames" and two string columns: a read-only
        ' label column and an editable name column. FillDBLColumnNames and Save_DBLColNames rely
        ' on that table name and on the name column being at index 1.
        Dim colNames As New DataSet

        colNames = New DataSet()
        colNames.Tables.Add("ColNames")

        With colNames.Tables("ColNames").Columns
            ' The third argument of DataColumnCollection.Add is the column expression. An empty
            ' one makes an ordinary stored column rather than a computed one.
            Dim col As DataColumn = .Add(My.Resources.ctlGeneral_lng.DBL_Column_Labels, Type.GetType("System.String"), "")
            col.ReadOnly = True
            col = .Add(My.Resources.ctlGeneral_lng.DBL_Column_Names, Type.GetType("System.String"), "")
            col.ReadOnly = False
        End With

        DBL_Column_Names.DataSource = colNames

        ' Each header's tooltip repeats its caption, so a truncated header can still be read.
        For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In Me.DBL_Column_Names.DisplayLayout.Bands(0).Columns
            column.Header.ToolTipText = column.Header.Caption
        Next
    End Sub

    ''' <summary>
    ''' Loads the eight labels and stored names and empties the table. It builds the choice list
    ''' from the selected locator's subfields and blanks any stored name not in that list, raising
    ''' Modified. The blanked names are only written back by SaveData. For example, with subfields
    ''' {ID, Name} and a stored city column "Town", the City row shows NoEntry and Modified fires.
    ''' </summary>
    Private Sub FillDBLColumnNames(ByVal DBLname As String)
        Dim vColNames As New List(Of String)
        Dim vColLabels As New List(Of String)
        Dim vAllColNames As List(Of String) = Nothing

        Dim vColValues(1) As String
        vColNames = New List(Of String)
        vColLabels = New List(Of String)

        ' get the col names
        GetDBL_Labels(vColLabels, vColNames)

        ' get the value list

        Dim colNames As DataSet = DBL_Column_Names.DataSource()
        colNames.Tables("ColNames").Clear()

        ' vAllColNames is always a new list after this call; it is empty when DBLname is not a
        ' valid locator.
        Dim vlCol As Infragistics.Win.ValueList = GetDBLColumnNamesList(DBLname, vAllColNames)

        For i = 0 To vColNames.Count - 1
            If Len(vColNames(i)) > 0 Then
                ' When the locator is invalid, the list is empty, so every non-empty stored name
                ' is blanked and Modified is raised once per name.
                If Not vAllColNames.Contains(vColNames(i)) Then
                    vColNames(i) = ""
                    RaiseEvent Modified()
                End If
            End If
        Next

        For i = 0 To vColLabels.Count - 1
            vColValues(0) = vColLabels(i)

            ' If a valid Database Locator is selected and if a its column name was set
            If IsValidLocator(DBLname, m_oClass) Then
                ' Stored names are shown only when the grid's locator is the one saved in
                ' DBL_Vendor. Picking a different locator in the combo shows NoEntry in every row.
                If DBLname.Equals(m_oVenLoc.DBL_Vendor) Then
                    If Len(vColNames(i)) = 0 Then
                        vColValues(1) = My.Resources.ctlGeneral_lng.NoEntry
                    Else
                        vColValues(1) = vColNames(i)
                    End If
                Else
                    vColValues(1) = My.Resources.ctlGeneral_lng.NoEntry
                End If
            Else
                ' keep the col name empty if no valid DBLoc is set - only the loc is deleted - but not the col in the grid
                vColValues(1) = My.Resources.ctlGeneral_lng.NoEntry
            End If

            ' The two-element array is reused on each pass; Rows.Add copies its values into a new
            ' row.
            colNames.Tables("ColNames").Rows.Add(vColValues)
            ' Row i exists in the bound grid right after the table row is added. Every row shares
            ' the same value list object.
            DBL_Column_Names.Rows(i).Cells(1).ValueList = vlCol
        Next
    End Sub

    ''' <summary>
    ''' Returns the drop-down choices for the DBL grid and, through the ByRef list, the raw subfield
    ''' names used to validate stored names.
    ''' </summary>
    Private Function GetDBLColumnNamesList(ByVal DBLname As String, ByRef vColNames As List(Of String)) As Infragistics.Win.ValueList
        Dim oDBLoc As CscLocatorDef
        Dim vlCol As New Infragistics.Win.ValueList
        vColNames = New List(Of String)
        ' Data value "" is displayed as NoEntry. On save, picking this item leaves "" in the cell,
        ' while a prefilled NoEntry text is mapped to "", so both cases store "".
        vlCol.ValueListItems.Add("", My.Resources.ctlGeneral_lng.NoEntry)

        If Not IsValidLocator(DBLname, m_oClass) Then
            Return vlCol
        End If

        ' The locator name was already checked by IsValidLocator; a Nothing result here just
        ' leaves only the NoEntry choice.
        oDBLoc = m_oClass.Locators.ItemByName(DBLname)
        If Not oDBLoc Is Nothing Then
            For i = 0 To oDBLoc.SubFieldCount - 1
                Dim sColName As String = oDBLoc.SubFieldName(i)
                vlCol.ValueListItems.Add(sColName, sColName)
                vColNames.Add(sColName)
            Next
        End If
        ' Sorting is by display text, so the NoEntry item may not stay first.
        vlCol.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        Return vlCol
    End Function

    ''' <summary>
    ''' Eight blanks match positions 0..7 of SetDBL_Column_Names. They are written straight into
    ''' m_oVenLoc, so the cleared mapping holds even without calling SaveData.
    ''' </summary>
    Private Sub ClearAllDBLocColumns()
        Dim vColNames As New List(Of String)

        For i As Integer = 0 To 7 'because we have 8 labels in total
            vColNames.Add("")
        Next
        SetDBL_Column_Names(vColNames)
    End Sub

    ''' <summary>
    ''' The order of the Add calls defines the grid row order, and it must stay in step with the
    ''' indexes used in SetDBL_Column_Names.
    ''' </summary>
    Private Sub GetDBL_Labels(ByRef vDBL_Labels As List(Of String), ByRef vDBL_Col_Names As List(Of String))
        ' Add all DBL_Col_Names to the grid
        vDBL_Labels.Add(My.Resources.ctlGeneral_lng.DBL_Col_VendorID)
        vDBL_Col_Names.Add(m_oVenLoc.DBL_Col_VendorID)
        vDBL_Labels.Add(My.Resources.ctlGeneral_lng.DBL_Col_VendorName1)
        vDBL_Col_Names.Add(m_oVenLoc.DBL_Col_Name1)
        vDBL_Labels.Add(My.Resources.ctlGeneral_lng.DBL_Col_VendorName2)
        vDBL_Col_Names.Add(m_oVenLoc.DBL_Col_Name2)
        vDBL_Labels.Add(My.Resources.ctlGeneral_lng.DBL_Col_VATID)
        vDBL_Col_Names.Add(m_oVenLoc.DBL_Col_TaxID)
        vDBL_Labels.Add(My.Resources.ctlGeneral_lng.DBL_Col_CompanyCode)
        vDBL_Col_Names.Add(m_oVenLoc.DBL_Col_CompanyCode)
        vDBL_Labels.Add(My.Resources.ctlGeneral_lng.DBL_Col_Street)
        vDBL_Col_Names.Add(m_oVenLoc.DBL_Col_Street)
        vDBL_Labels.Add(My.Resources.ctlGeneral_lng.DBL_Col_City)
        vDBL_Col_Names.Add(m_oVenLoc.DBL_Col_City)
        vDBL_Labels.Add(My.Resources.ctlGeneral_lng.DBL_Col_PostalCode)
        vDBL_Col_Names.Add(m_oVenLoc.DBL_Col_ZIPCode)
    End Sub

    ''' <summary>
    ''' Needs at least eight items; a shorter list throws ArgumentOutOfRangeException at the first
    ''' missing index.
    ''' </summary>
    Private Sub SetDBL_Column_Names(ByRef vDBL_Col_Names As List(Of String))
        m_oVenLoc.DBL_Col_VendorID = vDBL_Col_Names.Item(0)
        m_oVenLoc.DBL_Col_Name1 = vDBL_Col_Names.Item(1)
        m_oVenLoc.DBL_Col_Name2 = vDBL_Col_Names.Item(2)
        m_oVenLoc.DBL_Col_TaxID = vDBL_Col_Names.Item(3)
        m_oVenLoc.DBL_Col_CompanyCode = vDBL_Col_Names.Item(4)
        m_oVenLoc.DBL_Col_Street = vDBL_Col_Names.Item(5)
        m_oVenLoc.DBL_Col_City = vDBL_Col_Names.Item(6)
        m_oVenLoc.DBL_Col_ZIPCode = vDBL_Col_Names.Item(7)
    End Sub
#Region "DB_OwnAddress_Col_Names"
    ''' <summary>
    ''' Same DataSet layout as InitDBLColumnNames, with table "ColNames" and the editable name
    ''' column at index 1, here bound to the own-address grid.
    ''' </summary>
    Private Sub InitDB_OwnAddress_Col_Names()
        Dim colNames As New DataSet

        colNames = New DataSet()
        colNames.Tables.Add("ColNames")

        With colNames.Tables("ColNames").Columns
            Dim col As DataColumn = .Add(My.Resources.ctlGeneral_lng.DB_OwnAddress_Col_Labels, Type.GetType("System.String"), "")
            col.ReadOnly = True
            col = .Add(My.Resources.ctlGeneral_lng.DB_OwnAddress_Col_Names, Type.GetType("System.String"), "")
            col.ReadOnly = False
        End With

        DB_OwnAddress_Col_Names.DataSource = colNames

        For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In Me.DB_OwnAddress_Col_Names.DisplayLayout.Bands(0).Columns
            column.Header.ToolTipText = column.Header.Caption
        Next
    End Sub

    ''' <summary>
    ''' Works like FillDBLColumnNames, but the choices are the fields of the own-address database.
    ''' The grid's Enabled state is also set on each pass, and with one row that pass decides it. A
    ''' stored name is shown only when the database locator is valid, the database is valid, and the
    ''' database equals the stored DB_OA_OwnAddress.
    ''' </summary>
    Private Sub FillDB_OwnAddress_Col_Names(ByVal DBLname As String, ByVal DB_OwnAddressName As String)
        Dim vColNames As New List(Of String)
        Dim vColLabels As New List(Of String)
        Dim vAllColNames As List(Of String) = Nothing

        Dim vColValues(1) As String
        vColNames = New List(Of String)
        vColLabels = New List(Of String)

        ' get the col names
        GetDB_OwnAddress_Labels(vColLabels, vColNames)

        ' get the value list
        Dim colNames As DataSet = DB_OwnAddress_Col_Names.DataSource()
        colNames.Tables("ColNames").Clear()

        ' Returns an empty vAllColNames when the database is not valid, so any non-empty stored
        ' column name is then blanked.
        Dim vlCol As Infragistics.Win.ValueList = GetDB_OwnAddress_Col_NamesList(DB_OwnAddressName, vAllColNames)

        For i = 0 To vColNames.Count - 1
            If Len(vColNames(i)) > 0 Then
                If Not vAllColNames.Contains(vColNames(i)) Then
                    vColNames(i) = ""
                    RaiseEvent Modified()
                End If
            End If
        Next

        For i = 0 To vColLabels.Count - 1
            vColValues(0) = vColLabels(i)

            ' If a valid Database Locator is selected and if a its column name was set
            If IsValidLocator(DBLname, m_oClass) Then
                ' A valid database locator combined with an invalid database still disables the
                ' grid and shows NoEntry.
                If IsValidDatabase(DB_OwnAddressName, m_oProj) Then
                    Me.DB_OwnAddress_Col_Names.Enabled = True
                    ' Selecting a database other than the saved one shows NoEntry, because the
                    ' stored column belongs to the saved database.
                    If DB_OwnAddressName.Equals(m_oVenLoc.DB_OA_OwnAddress) Then
                        If Len(vColNames(i)) = 0 Then
                            vColValues(1) = My.Resources.ctlGeneral_lng.NoEntry
                        Else
                            vColValues(1) = vColNames(i)
                        End If
                    Else
                        vColValues(1) = My.Resources.ctlGeneral_lng.NoEntry
                    End If
                Else
                    vColValues(1) = My.Resources.ctlGeneral_lng.NoEntry
                    Me.DB_OwnAddress_Col_Names.Enabled = False

                End If

            Else
                vColValues(1) = My.Resources.ctlGeneral_lng.NoEntry
                Me.DB_OwnAddress_Col_Names.Enabled = False

            End If

            ' As in the DBL grid, the reused array's values are copied into a new row, and the
            ' shared value list is attached to that row's name cell.
            colNames.Tables("ColNames").Rows.Add(vColValues)
            DB_OwnAddress_Col_Names.Rows(i).Cells(1).ValueList = vlCol
        Next
    End Sub
    ''' <summary>
    ''' Lists the database's field names both as drop-down items (data value equals display) and in
    ''' vAllColNames, behind a leading ""/NoEntry item, sorted by display text.
    ''' </summary>
    Private Function GetDB_OwnAddress_Col_NamesList(ByVal DB_OwnAddressName As String, ByRef vAllColNames As List(Of String)) As Infragistics.Win.ValueList
        Dim vlCol As New Infragistics.Win.ValueList

        vAllColNames = New List(Of String)

        vlCol.ValueListItems.Add("", My.Resources.ctlGeneral_lng.NoEntry)

        If (Not IsValidDatabase(DB_OwnAddressName, m_oProj)) Then
            Return vlCol
        End If


        Dim ODatabase As CscDatabase
        Dim sColName As String

        ' ItemByName is reached only after IsValidDatabase confirmed the name exists.
        ODatabase = m_oProj.Databases.ItemByName(DB_OwnAddressName)

        For i = 0 To ODatabase.FieldCount - 1

            sColName = ODatabase.FieldName(i)
            vlCol.ValueListItems.Add(sColName, sColName)
            vAllColNames.Add(sColName)

        Next

        vlCol.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        Return vlCol
    End Function

    ''' <summary>
    ''' Builds two blanks; SetDB_OwnAddress_Col_Names reads only item 0.
    ''' </summary>
    Private Sub ClearAllOwnAddressDBColumns()
        Dim vColNames As New List(Of String)

        For i As Integer = 0 To 1     ' because we have 1 label
            vColNames.Add("")
        Next
        SetDB_OwnAddress_Col_Names(vColNames)
    End Sub

    ''' <summary>
    ''' One row: the DB_OwnAddress_Col_VATID label paired with the stored DB_OA_VendorId value.
    ''' </summary>
    Private Sub GetDB_OwnAddress_Labels(ByRef vDB_OwnAddress_Labels As List(Of String), ByRef vDB_OwnAddress_Col_Names As List(Of String))
        ' Add all own address column names to the grid
        vDB_OwnAddress_Labels.Add(My.Resources.ctlGeneral_lng.DB_OwnAddress_Col_VATID)
        vDB_OwnAddress_Col_Names.Add(m_oVenLoc.DB_OA_VendorId)

    End Sub

    ''' <summary>
    ''' Only item 0 is read, so any extra items in the list are ignored.
    ''' </summary>
    Private Sub SetDB_OwnAddress_Col_Names(ByRef vDB_OwnAddress_Col_Names As List(Of String))
        m_oVenLoc.DB_OA_VendorId = vDB_OwnAddress_Col_Names.Item(0)

    End Sub

#End Region

    ' This event fires for each edit made in the cell.
    Private Sub DBL_Column_Names_AfterCellUpdate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles DBL_Column_Names.CellChange
        ' CellChange fires for each edit in a cell, so a single edit can raise Modified several
        ' times.
        If m_bCheckEventEnabled Then
            RaiseEvent Modified()
        End If
    End Sub

    ' This event fires for each edit made in the cell.
    Private Sub DB_OwnAddress_Col_Names_AfterCellUpdate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles DB_OwnAddress_Col_Names.CellChange
        If m_bCheckEventEnabled Then
            RaiseEvent Modified()
        End If
    End Sub
    ''' <summary>
    ''' The label column cannot be edited. The name column becomes a validated drop-down that
    ''' accepts only value list items, and its button appears when the cell is activated.
    ''' </summary>
    Private Sub DBL_Column_Names_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DBL_Column_Names.InitializeLayout
        e.Layout.Bands(0).Columns(0).CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        e.Layout.Bands(0).Columns(1).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownValidate
        e.Layout.Bands(0).Columns(1).ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
    End Sub
    ''' <summary>
    ''' Same layout rules as the DBL grid.
    ''' </summary>
    Private Sub DB_OwnAddress_Col_Names_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DB_OwnAddress_Col_Names.InitializeLayout
        e.Layout.Bands(0).Columns(0).CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        e.Layout.Bands(0).Columns(1).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownValidate
        e.Layout.Bands(0).Columns(1).ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
    End Sub

    ''' <summary>
    ''' Refreshes both grids through RefreshUltraWinGrid, but only after Init has bound them.
    ''' </summary>
    Private Sub ctlGeneral_SystemColorsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SystemColorsChanged
        If m_bCheckEventEnabled Then
            RefreshUltraWinGrid(Me.DBL_Column_Names)
            RefreshUltraWinGrid(Me.DB_OwnAddress_Col_Names)
        End If
    End Sub


#Region "Properties"

    ''' <summary>
    ''' Each of these properties shows percent in a spinner and exposes 0..1 to callers: the getter
    ''' divides by 100 and the setter multiplies. For example, 0.8 becomes 80. A setter can trigger
    ''' ValueChanged, which raises Modified only while the flag is True.
    ''' </summary>
    Public Property CC_value_Threshold() As Double
        Get
            Return (Me.numThreshold_CC.Value() / 100)
        End Get
        Set(ByVal Value As Double)
            Me.numThreshold_CC.Value = (Value * 100)
        End Set
    End Property

    ''' <summary>
    ''' Same scaling as the threshold: a bonus of 0.1 shows as 10.
    ''' </summary>
    Public Property CC_value_Bonus() As Double
        Get
            Return ((Me.numConfReward_CC.Value()) / 100)
        End Get
        Set(ByVal Value As Double)
            Me.numConfReward_CC.Value = (Value * 100)

        End Set
    End Property

    ''' <summary>
    ''' Same scaling, applied to the company code penalty spinner.
    ''' </summary>
    Public Property CC_value_Penaly() As Double
        Get
            Return (Me.numConfPenalty_CC.Value() / 100)
        End Get
        Set(ByVal Value As Double)
            Me.numConfPenalty_CC.Value = (Value * 100)
        End Set
    End Property

    ' value threshold for the VAT ID
    Public Property VAT_ID_value_Threshold() As Double
        Get
            Return (Me.numThreshold_VATID.Value() / 100)
        End Get
        Set(ByVal Value As Double)
            Me.numThreshold_VATID.Value = (Value * 100)
        End Set
    End Property

    ''' <summary>
    ''' The VAT ID bonus spinner uses the same percent scaling as its threshold.
    ''' </summary>
    Public Property VAT_ID_value_Bonus() As Double
        Get
            Return ((Me.numConfReward_VATID.Value()) / 100)
        End Get
        Set(ByVal Value As Double)
            Me.numConfReward_VATID.Value = (Value * 100)
        End Set
    End Property

    ''' <summary>
    ''' The VAT ID penalty spinner uses the same percent scaling.
    ''' </summary>
    Public Property VAT_ID_value_Penaly() As Double
        Get
            Return (Me.numConfPenalty_VATID.Value() / 100)
        End Get
        Set(ByVal Value As Double)
            Me.numConfPenalty_VATID.Value = (Value * 100)

        End Set
    End Property

    Public Property Vendor_ID_value_Bonus() As Double
        Get
            'NOTE: the value of the NumericUpDowns is in 'percent' and the value in the project file is in ranges 0..1 
            'the we have to devide it by 100 before we set it.
            Return ((Me.numConfReward_VendorID.Value()) / 100)
        End Get
        Set(ByVal Value As Double)
            'use multiplay factor 100 to present it in percent (because the value in the project file is in ranges 0..1 )
            'and because the value of the NumericUpDowns is in 'percent' 
            Me.numConfReward_VendorID.Value = (Value * 100)
        End Set
    End Property

    Public Property Vendor_ID_value_Penaly() As Double
        Get
            'NOTE: the value of the NumericUpDowns is in 'percent' and the value in the project file is in ranges 0..1 
            'the we have to devide it by 100 before we set it.
            Return (Me.numConfPenalty_VendorID.Value() / 100)
        End Get
        Set(ByVal Value As Double)

            'use multiplay factor 100 to present it in percent (because the value in the project file is in ranges 0..1 )
            'and because the value of the NumericUpDowns is in 'percent' 
            Me.numConfPenalty_VendorID.Value = (Value * 100)

        End Set
    End Property
#End Region


#Region "Functions to verify some data"
    ''' <summary>
    ''' "" and the NoEntry text are invalid, and locatorName must not be Nothing because Equals is
    ''' called on it. A dotted name is split: the first part must be an existing locator and the
    ''' second part one of its subfields. For example, "Addr.City" is True when Addr has City,
    ''' "Addr." is False, and "A.B.C" checks only A and B.
    ''' </summary>
    Private Function IsValidLocator(ByVal locatorName As String, ByVal oclass As CscClass) As Boolean
        Dim bResult As Boolean = False
        Dim LocName As String = ""
        Dim FieldName As String = ""

        If locatorName.Equals("") OrElse locatorName.Equals(My.Resources.ctlGeneral_lng.NoEntry) Then
            Return bResult
        End If
        If locatorName.Contains(".") Then
            ' MultiField Locator

            Dim split As Char() = New Char() {"."c}
            ' Split at every dot; parts after the second are ignored.
            Dim words As String() = locatorName.Split(split)

            LocName = words(0)
            FieldName = words(1)

            If LocName.Length > 0 AndAlso FieldName.Length > 0 Then

                If oclass.Locators.ItemExists(LocName) Then

                    If oclass.Locators.ItemByName(LocName).SubFieldNameExists(FieldName) Then

                        bResult = True
                    End If
                End If
            End If
        Else
            ' SingleField Locator
            If oclass.Locators.ItemExists(locatorName) Then
                bResult = True
            End If
        End If

        Return bResult
    End Function

    ''' <summary>
    ''' Tests only that the whole name exists in the class. A dotted name is looked up as it stands,
    ''' not split, and the field type is not examined.
    ''' </summary>
    Private Function IsValidMultiFieldsLocator(ByVal locatorName As String, ByVal oclass As CscClass) As Boolean
        Dim bResult As Boolean = False

        If locatorName.Equals("") OrElse locatorName.Equals(My.Resources.ctlGeneral_lng.NoEntry) Then
            Return bResult
        End If

        If oclass.Locators.ItemExists(locatorName) Then
            bResult = True
        End If

        Return bResult
    End Function

    ''' <summary>
    ''' Returns False for the NoEntry text, for empty text, and for names missing from the project.
    ''' databaseName must not be Nothing, because Equals is called on it before the null test.
    ''' </summary>
    Private Function IsValidDatabase(ByVal databaseName As String, ByVal oProj As CscProject) As Boolean
        Dim bResult As Boolean = False

        If databaseName.Equals(My.Resources.ctlGeneral_lng.NoEntry) Then
            Return bResult
        End If
        If String.IsNullOrEmpty(databaseName) Then
            Return bResult
        End If
        If oProj.Databases.ItemExists(databaseName) Then
            bResult = True
        End If

        Return bResult

    End Function

    ''' <summary>
    ''' Only multi-field locators qualify. A derived locator with no method of its own is resolved
    ''' by asking the parent class, or the project root class when there is no parent. Otherwise the
    ''' result is True exactly when the method is a database locator.
    ''' </summary>
    Private Function IsDatabaseLocator(ByVal oClass As CscClass, ByVal LocName As String) As Boolean
        Dim myLoc As CscLocatorDef

        myLoc = oClass.Locators.ItemByName(LocName)
        If myLoc.FieldType <> CscExtractionFieldType.CscExtractionMultiFieldType Then
            Return False
        ElseIf myLoc.LocatorMethod Is Nothing AndAlso myLoc.Derived = True Then
            If oClass.ParentClass IsNot Nothing Then
                Return IsDatabaseLocator(oClass.ParentClass, LocName)
            Else
                Return IsDatabaseLocator(m_oProj.RootClass, LocName)
            End If
        ElseIf TypeOf myLoc.LocatorMethod Is Galtarix.Cascade.DBLoc.CscDatabaseLocator Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Uses the same multi-field check and derived-locator resolution as IsDatabaseLocator. It
    ''' returns True only when the locator method's Name equals the literal compared here.
    ''' </summary>
    Private Function IsIGL(ByVal oClass As CscClass, ByVal LocName As String) As Boolean
        Dim myLoc As CscLocatorDef

        myLoc = oClass.Locators.ItemByName(LocName)
        If myLoc.FieldType <> CscExtractionFieldType.CscExtractionMultiFieldType Then
            Return False
        ElseIf myLoc.LocatorMethod Is Nothing AndAlso myLoc.Derived = True Then
            If oClass.ParentClass IsNot Nothing Then
                Return IsIGL(oClass.ParentClass, LocName)
            Else
                Return IsIGL(m_oProj.RootClass, LocName)
            End If
        ElseIf Not myLoc.LocatorMethod Is Nothing AndAlso myLoc.LocatorMethod.Name() = "GerDates" Then
            Return True
        Else
            Return False
        End If
    End Function

#End Region


End Class
