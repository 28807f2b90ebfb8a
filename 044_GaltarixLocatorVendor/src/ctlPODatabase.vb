' A WinForms user control edits a vendor locator's purchase-order lookup settings: the SQL
' database to query, the extraction field that supplies the PO number, its formatter, confidence
' threshold, penalty and bonus, and which database columns hold company code, PO number and vendor
' id. Init must run first; it stores the project, class and locator method, then fills every
' control from the stored values while m_bIgnoreEvent keeps the handlers quiet. InitDBLVendor_col
' refills the same controls when the vendor database locator name changes. Each fill method
' enables its control only when the vendor locator, and where needed the PO field and database,
' pass IsValidLocator and IsValidDatabase. SaveData writes the controls back into the same locator
' method object, and the handlers raise Modified for user edits.
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.VendorLocator
Imports Galtarix.Cascade.DBLoc
Imports Galtarix.Shared
Imports Infragistics.Win.UltraWinGrid
Partial Public Class ctlPODatabase
    ''' <summary>
    ''' Class whose locators IsValidLocator checks names against; set in Init.
    ''' </summary>
    Private m_oClass As CscClass
    Private m_oLocatorDef As CscLocatorDef
    Private m_oProj As CscProject
    ''' <summary>
    ''' Locator method object the controls are loaded from and SaveData writes back to, so every
    ''' other public method relies on Init having set it.
    ''' </summary>
    Private m_oVenLoc As CscVendorLocator
    ''' <summary>
    ''' True while code fills the controls, so the handlers do not report programmatic changes as
    ''' user edits through Modified.
    ''' </summary>
    Private m_bIgnoreEvent As Boolean = False
    ''' <summary>
    ''' Used only for the error text shown when selecting a database fails.
    ''' </summary>
    Private m_oResMgr As System.Resources.ResourceManager =
        New System.Resources.ResourceManager("Galtarix.Locator.Vendor.ctlPODatabase_lng", GetType(dlgVendorLoc).Module.Assembly)
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The list s holds the locator names offered as sources for the PO number; each name must
    ''' exist in oClass.Locators because fillPOLocatorComboBox looks each one up by name.
    ''' </summary>
    Public Sub Init(ByVal oProj As CscProject, ByVal oClass As CscClass, ByVal s As List(Of String), ByVal oLocDef As CscLocatorDef)
        m_oClass = oClass
        ' m_oProj must be set before fillPO_DB_ComboBox, which reads the project's databases from
        ' this field.
        m_oProj = oProj
        m_oVenLoc = oLocDef.LocatorMethod
        m_bIgnoreEvent = True
        fillPO_DB_ComboBox(m_oVenLoc.DBL_Vendor, m_oVenLoc.PO_Database)
        ' Builds the grid's DataSet, which FillDB_PO_Col_Names reads back through DataSource, so
        ' this call must come before it.
        InitDB_PO_Col_Names()
        FillDB_PO_Col_Names(m_oVenLoc.DBL_Vendor, m_oVenLoc.PO_Database)
        fillPOLocatorComboBox(oProj, m_oVenLoc.DBL_Vendor, oClass, s, m_oVenLoc.PO_FL_Number, m_oVenLoc.PO_Database)
        fillFormatterComboBox(m_oVenLoc.DBL_Vendor, m_oVenLoc.PO_FL_Number, oProj, m_oVenLoc.Formatter_PO_Number, m_oVenLoc.PO_Database)
        fillPurchaseOrderSpinBoxes(oProj, m_oVenLoc.DBL_Vendor, m_oVenLoc.PO_FL_Number, m_oVenLoc.InThreshold_PO_Number, m_oVenLoc.InPenalty_PO_Number, m_oVenLoc.InBonus_PO_Number, m_oVenLoc.PO_Database)
        fillPurchaseOrderTooltips(m_oVenLoc.DBL_Vendor, My.Resources.ctlPODatabase_lng.ToolTip_DatabaseTitle, My.Resources.ctlPODatabase_lng.ToolTip_DatabaseContent)
        groupPOLocator.Text = My.Resources.ctlPODatabase_lng.POLocator
        groupPODatabase.Text = My.Resources.ctlPODatabase_lng.PODatabase
        m_bIgnoreEvent = False
    End Sub

    ''' <summary>
    ''' Refills the controls for a new vendor locator name while keeping the stored PO settings; it
    ''' reuses the grid DataSet, so Init must have run before.
    ''' </summary>
    Public Sub InitDBLVendor_col(ByVal oProj As CscProject, ByVal oClass As CscClass, ByVal s As List(Of String), ByVal DBLVendorname As String)
        m_bIgnoreEvent = True
        fillPO_DB_ComboBox(DBLVendorname, m_oVenLoc.PO_Database)
        FillDB_PO_Col_Names(DBLVendorname, m_oVenLoc.PO_Database)
        fillPOLocatorComboBox(oProj, DBLVendorname, oClass, s, m_oVenLoc.PO_FL_Number, m_oVenLoc.PO_Database)
        fillFormatterComboBox(DBLVendorname, m_oVenLoc.PO_FL_Number, oProj, m_oVenLoc.Formatter_PO_Number, m_oVenLoc.PO_Database)
        fillPurchaseOrderSpinBoxes(oProj, DBLVendorname, m_oVenLoc.PO_FL_Number, m_oVenLoc.InThreshold_PO_Number, m_oVenLoc.InPenalty_PO_Number, m_oVenLoc.InBonus_PO_Number, m_oVenLoc.PO_Database)
        fillPurchaseOrderTooltips(DBLVendorname, My.Resources.ctlPODatabase_lng.ToolTip_DatabaseTitle, My.Resources.ctlPODatabase_lng.ToolTip_DatabaseContent)
        m_bIgnoreEvent = False
    End Sub

#Region "DB_PO_Col_Names"
    '*****Init Combox-List Einträge für Spalte Database-Speicherort "DB_PO_Col_Names"***********************************************
    Private Sub InitDB_PO_Col_Names()
        Dim DS_DB_vendorSpaltenzuordnung As New DataSet()
        DS_DB_vendorSpaltenzuordnung = New DataSet()
        ' Later methods find this table by its name "ColNames".
        DS_DB_vendorSpaltenzuordnung.Tables.Add("ColNames")

        With DS_DB_vendorSpaltenzuordnung.Tables("ColNames").Columns
            ' Column 0 holds the fixed row label; column 1 holds the chosen database column, and
            ' later code addresses both by index rather than by header text.
            .Add(My.Resources.ctlPODatabase_lng.DB_PO_Col_Labels, Type.GetType("System.String"), "").ReadOnly = True
            .Add(My.Resources.ctlPODatabase_lng.DB_PO_Col_Names, Type.GetType("System.String"), "").ReadOnly = False
        End With

        ' The grid binds to the whole DataSet; FillDB_PO_Col_Names and Save_DB_PO_ColNames get it
        ' back from DataSource.
        DB_PO_Col_Names.DataSource = DS_DB_vendorSpaltenzuordnung

        Dim col As UltraGridColumn
        For Each col In DB_PO_Col_Names.DisplayLayout.Bands(0).Columns
            ' Each header tooltip repeats its caption.
            col.Header.ToolTipText = col.Header.Caption
        Next
    End Sub

    ''' <summary>
    ''' Index 0 is always the NoEntry item and stays selected unless an entry matches initialValue;
    ''' a later match overrides an earlier one.
    ''' </summary>
    Private Sub fillPOLocatorComboBox(ByVal oProj As CscProject, ByVal DBLVendorname As String, ByVal oClass As CscClass, ByVal s As List(Of String), ByVal initialValue As String, ByVal initialPO_DB_Name As String)
        Dim iIndex As Integer
        Dim iSubFieldIndex As Integer
        Dim sTest As String
        Dim oLocDef As CscLocatorDef

        cmb_PO_FL.Items.Clear()
        cmb_PO_FL.Items.Add(My.Resources.ctlGeneral_lng.NoEntry)
        cmb_PO_FL.SelectedIndex = 0
        If s IsNot Nothing Then
            For iIndex = 0 To s.Count - 1
                oLocDef = oClass.Locators.ItemByName(s(iIndex))
                ' Value fields are listed by name; table fields are listed per sub field as
                ' "Locator.SubField", the same form IsValidLocator splits at the dot.
                If oLocDef.FieldType = CscExtractionFieldType.Value Then
                    cmb_PO_FL.Items.Add(s(iIndex))
                    If (s(iIndex) = (initialValue)) Then
                        cmb_PO_FL.SelectedIndex = cmb_PO_FL.Items.Count - 1
                    End If
                ElseIf oLocDef.FieldType = CscExtractionFieldType.Table Then
                    ' Tables filled by a database locator add no entries.
                    If TypeOf (oLocDef.LocatorMethod) Is CscDatabaseLocator Then
                    Else
                        For iSubFieldIndex = 0 To oLocDef.SubFieldCount - 1
                            ' For a table locator named Items with a sub field Number, the entry
                            ' is "Items.Number".
                            sTest = s(iIndex) & "." & oLocDef.SubFieldName(iSubFieldIndex)
                            cmb_PO_FL.Items.Add(sTest)
                            If (sTest = (initialValue)) Then
                                cmb_PO_FL.SelectedIndex = cmb_PO_FL.Items.Count - 1
                            End If
                        Next iSubFieldIndex
                    End If
                End If
            Next iIndex
        End If

        ' And evaluates both checks even when the first is already False.
        If IsValidLocator(DBLVendorname, oClass) And IsValidDatabase(initialPO_DB_Name, oProj) Then
            cmb_PO_FL.Enabled = True
        Else
            cmb_PO_FL.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Every project formatter is listed, whatever the PO field is.
    ''' </summary>
    Private Sub fillFormatterComboBox(ByVal DBLVendorname As String, ByVal LocatorName As String, ByVal oProj As CscProject, ByVal initialValue As String, ByVal initialPO_DB_Name As String)
        Dim iIndex As Integer
        Dim oField As ICscFieldFormatter

        cmbFormatter.Items.Clear()
        cmbFormatter.Items.Add(My.Resources.ctlGeneral_lng.NoEntry)
        cmbFormatter.SelectedIndex = 0
        For iIndex = 0 To oProj.FieldFormatters.Count - 1
            oField = oProj.FieldFormatters(iIndex)
            cmbFormatter.Items.Add(oField.Name)
            If (oField.Name = (initialValue)) Then
                cmbFormatter.SelectedIndex = cmbFormatter.Items.Count - 1
            End If
        Next iIndex

        ' The formatter is usable only when the vendor locator, the stored PO field and the PO
        ' database are all valid.
        If IsValidLocator(DBLVendorname, m_oClass) AndAlso IsValidLocator(LocatorName, m_oClass) AndAlso IsValidDatabase(initialPO_DB_Name, oProj) Then
            cmbFormatter.Enabled = True
        Else
            cmbFormatter.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Only databases of SQL type are offered, since the column list is read from their SQL table.
    ''' </summary>
    Private Sub fillPO_DB_ComboBox(ByVal DBLVendorname As String, ByVal initalName As String)
        Dim iIndex As Integer
        Dim oDatabase As CscDatabase

        cmb_PO_DB.Items.Clear()
        cmb_PO_DB.Items.Add(My.Resources.ctlGeneral_lng.NoEntry)
        cmb_PO_DB.SelectedIndex = 0
        For iIndex = 0 To m_oProj.Databases.Count - 1
            oDatabase = m_oProj.Databases(iIndex)
            If oDatabase.DatabaseType = CscDatabaseType.SQL Then
                cmb_PO_DB.Items.Add(oDatabase.Name)
                If (oDatabase.Name = (initalName)) Then
                    cmb_PO_DB.SelectedIndex = cmb_PO_DB.Items.Count - 1
                End If
            End If
        Next iIndex

        ' The database choice is usable only once the vendor database locator name is valid.
        If IsValidLocator(DBLVendorname, m_oClass) Then
            cmb_PO_DB.Enabled = True
        Else
            cmb_PO_DB.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Values go through the value_* properties, which scale by 100 for the spin controls.
    ''' </summary>
    Private Sub fillPurchaseOrderSpinBoxes(oProj As CscProject, DBLVendorname As String, LocatorName As String, threshold As Double, penalty As Double, bonus As Double, initialPO_DB_Name As String)
        ' Setting these fires ValueChanged; callers hold m_bIgnoreEvent True so no Modified is
        ' raised.
        value_Penaly = penalty
        value_Bonus = bonus
        value_Threshold = threshold
        If IsValidLocator(DBLVendorname, m_oClass) AndAlso IsValidLocator(LocatorName, m_oClass) AndAlso IsValidDatabase(initialPO_DB_Name, oProj) Then
            numConfPenalty_PO_Number.Enabled = True
            numConfReward_PO_Number.Enabled = True
            numThreshold_PO_Number.Enabled = True
        Else
            numConfPenalty_PO_Number.Enabled = False
            numConfReward_PO_Number.Enabled = False
            numThreshold_PO_Number.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' The same tooltip object is attached to both the database label and its combo box.
    ''' </summary>
    Private Sub fillPurchaseOrderTooltips(ByVal DBLVendorname As String, ByVal tooltip_DBcolTitle As String, ByVal tooltip_DBcolMsg As String)
        Dim tooltip1 As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
        tooltip1.Appearance.FontData.Name = "Verdana"
        tooltip1.ToolTipTitle = tooltip_DBcolTitle
        tooltip1.ToolTipTextStyle = CType(2, Infragistics.Win.ToolTipTextStyle)
        tooltip1.ToolTipTextFormatted = tooltip_DBcolMsg
        tooltip1.ToolTipImage = Infragistics.Win.ToolTipImage.Warning
        UltraToolTipManager.SetUltraToolTip(Label_PO_Database, tooltip1)
        UltraToolTipManager.SetUltraToolTip(cmb_PO_DB, tooltip1)
        ' Show tooltip for 30000 milliseconds (30 Sekunden)
        UltraToolTipManager.AutoPopDelay = 30000
        ' The manager must be enabled or no tooltip appears.
        UltraToolTipManager.Enabled = True
    End Sub

    '*****Combox-List Einträge für Spalte Database-Speicherort "DB_PO_Col_Names"***********************************************
    Private Sub FillDB_PO_Col_Names(DBLname As String, DB_PO_Name As String)
        ' One element per DataSet column: label and database column name.
        Dim vRowItemCol(1) As String
        Dim DS_DB_vendorSpaltenzuordnung As DataSet
        Dim iRowCounter As Integer
        Dim ValList As Infragistics.Win.ValueList = Nothing
        Dim allColNames As List(Of String)
        Dim avDBLabelList As List(Of String) = Nothing
        Dim avDBColNames As List(Of String)

        allColNames = New List(Of String)
        avDBColNames = New List(Of String)
        ' Fills two parallel lists in a fixed order: company code, PO number, vendor id; the
        ' stored names go into avDBColNames.
        GetDB_PO_Labels(allColNames, avDBColNames)

        DS_DB_vendorSpaltenzuordnung = DB_PO_Col_Names.DataSource
        ' Removes the old rows so the loop below rebuilds all three.
        DS_DB_vendorSpaltenzuordnung.Tables("ColNames").Clear()
        'fill Table
        Try
            ' Also fills avDBLabelList with the table's column names; for an invalid database it
            ' returns only the blank item and an empty list.
            ValList = GetDB_PO_Col_NamesList(DB_PO_Name, avDBLabelList)
            ' Check whether column names still exist
            For iRowCounter = 0 To avDBColNames.Count - 1
                If Len(avDBColNames(iRowCounter)) > 0 Then
                    ' A stored column name that the table no longer has is blanked and reported
                    ' through Modified even while m_bIgnoreEvent is set. For a database whose
                    ' connection type lists no fields, the list is empty, so every stored name is
                    ' blanked.
                    If avDBLabelList.Contains(avDBColNames(iRowCounter)) = False Then
                        avDBColNames(iRowCounter) = ""
                        ' Signal modified database column names 
                        RaiseEvent Modified()
                    End If
                End If
            Next iRowCounter
        Catch ex As Exception
            ' Clear for invalid or missing database
            For iRowCounter = 0 To avDBColNames.Count - 1
                ' Any failure reading the database blanks all three stored column names.
                avDBColNames(iRowCounter) = ""
            Next iRowCounter
        End Try
        For iRowCounter = 0 To allColNames.Count - 1
            vRowItemCol(0) = allColNames(iRowCounter)
            ' Stored names are shown only for the database saved in the locator; choosing another
            ' database shows NoEntry in every row. For example, if the saved database is A and the
            ' user picks B, all three rows read NoEntry until new columns are chosen.
            If IsValidDatabase(DB_PO_Name, m_oProj) = False Then
                vRowItemCol(1) = My.Resources.ctlGeneral_lng.NoEntry
            ElseIf DB_PO_Name.Equals(m_oVenLoc.PO_Database) Then
                If Len(avDBColNames(iRowCounter)) = 0 Then
                    vRowItemCol(1) = My.Resources.ctlGeneral_lng.NoEntry
                Else
                    vRowItemCol(1) = avDBColNames(iRowCounter)
                End If
            Else
                vRowItemCol(1) = My.Resources.ctlGeneral_lng.NoEntry
            End If
            DS_DB_vendorSpaltenzuordnung.Tables("ColNames").Rows.Add(vRowItemCol)

            ' Since the table was cleared, grid row iRowCounter is the row just added; its column
            ' 1 gets the dropdown of database columns.
            DB_PO_Col_Names.Rows(iRowCounter).Cells(1).ValueList = ValList
        Next
        ' The grid is editable only when both the database and the vendor locator name are valid.
        If IsValidDatabase(DB_PO_Name, m_oProj) AndAlso IsValidLocator(DBLname, Me.m_oClass) Then
            Me.DB_PO_Col_Names.Enabled = True
        Else
            Me.DB_PO_Col_Names.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The returned list always starts with a blank data value shown as NoEntry; vAllDBColNames is
    ''' replaced by a new list on each call.
    ''' </summary>
    Private Function GetDB_PO_Col_NamesList(DB_PO_Name As String, ByRef vAllDBColNames As List(Of String)) As Infragistics.Win.ValueList
        Dim oSQL_Table As CscSQLDataTable
        Dim vField As String
        Dim iIndex As Integer
        Dim ValList As New Infragistics.Win.ValueList

        vAllDBColNames = New List(Of String)
        ValList.ValueListItems.Clear()
        ValList.ValueListItems.Add("", My.Resources.ctlGeneral_lng.NoEntry)
        If IsValidDatabase(DB_PO_Name, m_oProj) = False Then
            Return ValList
        End If
        oSQL_Table = m_oProj.Databases.ItemByName(DB_PO_Name).SQLTable
        ' Fields are listed only for ODBC and OleDb connections; other types yield just the blank
        ' item.
        If (oSQL_Table.ConnectionType = CscSQLCNType.Odbc) Or (oSQL_Table.ConnectionType = CscSQLCNType.OleDb) Then
            For iIndex = 0 To oSQL_Table.FieldCount() - 1
                vField = oSQL_Table.FieldByIndex(iIndex).FieldName
                ValList.ValueListItems.Add(vField, vField)
                vAllDBColNames.Add(vField)
            Next
            ' Sorting affects the dropdown order only, not vAllDBColNames.
            ValList.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        End If
        Return ValList
    End Function

    ''' <summary>
    ''' This order sets the grid row order, and SetDB_PO_Col_Names writes rows 0, 1 and 2 back by
    ''' the same indexes.
    ''' </summary>
    Private Sub GetDB_PO_Labels(ByRef vDB_PO_Labels As List(Of String), ByRef vDB_PO_Col_Names As List(Of String))
        vDB_PO_Labels.Add(My.Resources.ctlPODatabase_lng.DB_PO_Col_CompanyCode)
        vDB_PO_Col_Names.Add(m_oVenLoc.PO_Col_CompanyCode)
        vDB_PO_Labels.Add(My.Resources.ctlPODatabase_lng.DB_PO_Col_PO_Number)
        vDB_PO_Col_Names.Add(m_oVenLoc.PO_Col_PONumber)
        vDB_PO_Labels.Add(My.Resources.ctlPODatabase_lng.DB_PO_Col_PO_VendorID)
        vDB_PO_Col_Names.Add(m_oVenLoc.PO_Col_VendorId)
    End Sub

    Public Sub SaveData()
        ' For each combo box, NoEntry clears the setting, a listed entry is stored, and text not
        ' in the list leaves the stored value unchanged.
        If cmb_PO_FL.Text.Equals(My.Resources.ctlGeneral_lng.NoEntry) Then
            m_oVenLoc.PO_FL_Number = ""
        Else
            If cmb_PO_FL.IsItemInList Then
                m_oVenLoc.PO_FL_Number = cmb_PO_FL.Text
            End If
        End If
        If cmb_PO_DB.Text.Equals(My.Resources.ctlGeneral_lng.NoEntry) Then
            m_oVenLoc.PO_Database = ""
        Else
            If cmb_PO_DB.IsItemInList Then
                m_oVenLoc.PO_Database = cmb_PO_DB.Text
            End If
        End If
        ' get formatter
        If cmbFormatter.Text.Equals(My.Resources.ctlGeneral_lng.NoEntry) Then
            m_oVenLoc.Formatter_PO_Number = ""
        Else
            If cmbFormatter.IsItemInList Then
                m_oVenLoc.Formatter_PO_Number = cmbFormatter.Text
            End If
        End If
        ' The properties divide the control values by 100, so a bonus shown as 150 is saved as
        ' 1.5.
        m_oVenLoc.InBonus_PO_Number = value_Bonus
        m_oVenLoc.InPenalty_PO_Number = value_Penaly
        m_oVenLoc.InThreshold_PO_Number = value_Threshold
        ' Column names are saved last, from the grid rows.
        Save_DB_PO_ColNames()
    End Sub

    Private Sub Save_DB_PO_ColNames()
        Dim allColNames As New List(Of String)
        Dim DS_DB_vendorSpaltenzuordnung As DataSet
        Dim iRowCounter As Integer
        Dim vColName As String

        DS_DB_vendorSpaltenzuordnung = DB_PO_Col_Names.DataSource
        ' Reads exactly rows 0 to 2, which matches the three rows FillDB_PO_Col_Names adds; an
        ' empty table saves three blank names.
        If DS_DB_vendorSpaltenzuordnung.Tables("ColNames").Rows.Count > 0 Then
            For iRowCounter = 0 To 2
                vColName = DS_DB_vendorSpaltenzuordnung.Tables("ColNames").Rows(iRowCounter)(1).ToString
                ' Both the NoEntry text and the dropdown's blank data value end up as an empty
                ' name.
                If vColName = My.Resources.ctlGeneral_lng.NoEntry Then
                    allColNames.Add("")
                Else
                    allColNames.Add(vColName)
                End If
            Next
            Call SetDB_PO_Col_Names(allColNames)
        Else
            allColNames = New List(Of String) From {"", "", ""}
            Call SetDB_PO_Col_Names(allColNames)
        End If
    End Sub

    ''' <summary>
    ''' Index 0 is company code, 1 PO number, 2 vendor id, matching GetDB_PO_Labels.
    ''' </summary>
    Private Sub SetDB_PO_Col_Names(ByRef vDB_PO_Col_Names As List(Of String))
        m_oVenLoc.PO_Col_CompanyCode = vDB_PO_Col_Names(0)
        m_oVenLoc.PO_Col_PONumber = vDB_PO_Col_Names(1)
        m_oVenLoc.PO_Col_VendorId = vDB_PO_Col_Names(2)
    End Sub
#End Region

#Region "Event-Handlers"
    ''' <summary>
    ''' Raised for user edits and when FillDB_PO_Col_Names blanks a stale column mapping.
    ''' </summary>
    Public Event Modified()

    Private Sub cmbFormatter_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cmbFormatter.SelectionChangeCommitted
        If m_bIgnoreEvent = False Then
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub cmb_PO_FL_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cmb_PO_FL.SelectionChangeCommitted
        If Not m_bIgnoreEvent Then
            ' Only the newly chosen PO field is checked here; the database and vendor locator are
            ' not checked again.
            If IsValidLocator(cmb_PO_FL.Text, m_oClass) Then
                cmbFormatter.Enabled = True
                numConfPenalty_PO_Number.Enabled = True
                numConfReward_PO_Number.Enabled = True
                numThreshold_PO_Number.Enabled = True
            Else
                cmbFormatter.Enabled = False
                numConfPenalty_PO_Number.Enabled = False
                numConfReward_PO_Number.Enabled = False
                numThreshold_PO_Number.Enabled = False
            End If
            RaiseEvent Modified()
        End If
    End Sub
    Private Sub cmb_PO_DB_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cmb_PO_DB.SelectionChangeCommitted
        If Not m_bIgnoreEvent Then
            Try
                ' The grid is rebuilt for the new database; because it differs from the saved one,
                ' every row shows NoEntry.
                FillDB_PO_Col_Names(m_oVenLoc.DBL_Vendor, cmb_PO_DB.Text)
                If IsValidDatabase(cmb_PO_DB.Text, Me.m_oProj) Then
                    cmb_PO_FL.Enabled = True
                    ' The formatter and spin boxes follow the validity of the current PO field,
                    ' once a valid database is chosen.
                    cmbFormatter.Enabled = IsValidLocator(cmb_PO_FL.Text, m_oClass)
                    numThreshold_PO_Number.Enabled = cmbFormatter.Enabled
                    numConfReward_PO_Number.Enabled = cmbFormatter.Enabled
                    numConfPenalty_PO_Number.Enabled = cmbFormatter.Enabled
                Else
                    cmb_PO_FL.Enabled = False
                    cmbFormatter.Enabled = False
                    numThreshold_PO_Number.Enabled = False
                    numConfReward_PO_Number.Enabled = False
                    numConfPenalty_PO_Number.Enabled = False
                End If
            Catch ex As Exception
                ' Invalid or empty database name
                MessageBox.Show(m_oResMgr.GetString("ErrDBError"), AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Remove last (invalid) database name again
                cmb_PO_DB.Items.Remove(cmb_PO_DB.SelectedItem)
                ' After the failing item is removed, the selection returns to NoEntry and no
                ' Modified is raised.
                cmb_PO_DB.SelectedIndex = 0
                Exit Sub
            End Try
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub numConfPenalty_PO_Number_ValueChanged(sender As Object, e As EventArgs) Handles numConfPenalty_PO_Number.ValueChanged
        If (Not (Me.m_bIgnoreEvent)) Then
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub numConfReward_PO_Number_ValueChanged(sender As Object, e As EventArgs) Handles numConfReward_PO_Number.ValueChanged
        If (Not (Me.m_bIgnoreEvent)) Then
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub numThreshold_PO_Number_ValueChanged(sender As Object, e As EventArgs) Handles numThreshold_PO_Number.ValueChanged
        If (Not (Me.m_bIgnoreEvent)) Then
            RaiseEvent Modified()
        End If
    End Sub

    ' Update the UltraGrid backcolors for a new color scheme
    Private Sub ctlGeneral_SystemColorsChanged(sender As Object, e As EventArgs) Handles MyBase.SystemColorsChanged
        ' Grid colors are not refreshed while the controls are being filled.
        If m_bIgnoreEvent = False Then
            modColorLabel.RefreshUltraWinGrid(DB_PO_Col_Names)
        End If
    End Sub

    ''' <summary>
    ''' Wired to the grid's CellChange event, so Modified is raised as the cell changes.
    ''' </summary>
    Private Sub DB_PO_Col_Names_AfterCellUpdate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles DB_PO_Col_Names.CellChange
        If Not m_bIgnoreEvent Then
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub DB_PO_Col_Names_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles DB_PO_Col_Names.InitializeLayout
        ' Labels cannot be edited; column 1 becomes a dropdown list, so only entries from its
        ' value list can be chosen.
        e.Layout.Bands(0).Columns(0).CellActivation = Activation.NoEdit
        e.Layout.Bands(0).Columns(1).Style = ColumnStyle.DropDownList
        e.Layout.Bands(0).Columns(1).ButtonDisplayStyle = CType(2, ButtonDisplayStyle)
    End Sub
#End Region


#Region "Spinners"
    ' Hinweis: Bei der NumericUpDown Einheit ist der Spinbereich fest +-100, 
    ' so können nicht die gesuchten +-200% in das Steuerelement geladen werden
    ' Aus diesem Grund wird Multiplikation und Division in den Setter und Getter eingefügt
    Public Property value_Threshold As Double
        Get
            ' The control holds percent; a stored threshold of 0.85 shows as 85 and reads back as
            ' 0.85.
            Return numThreshold_PO_Number.Value / 100
        End Get
        Set(value As Double)
            numThreshold_PO_Number.Value = value * 100
        End Set
    End Property
    Public Property value_Bonus As Double
        Get
            ' A stored bonus of 2.0 shows as 200.
            Return numConfReward_PO_Number.Value / 100
        End Get
        Set(value As Double)
            numConfReward_PO_Number.Value = value * 100
        End Set
    End Property
    Public Property value_Penaly As Double
        Get
            ' Same scaling by 100 as the bonus and threshold.
            Return numConfPenalty_PO_Number.Value / 100
        End Get
        Set(value As Double)
            numConfPenalty_PO_Number.Value = value * 100
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Accepts a plain locator name that exists in the class, or "Locator.SubField" where that
    ''' locator exists and has that sub field.
    ''' </summary>
    Private Function IsValidLocator(locatorName As String, oclass As CscClass) As Boolean
        Dim b_isValid As Boolean
        Dim vLocName As String
        Dim vSubName As String
        Dim names As String()

        b_isValid = False
        ' Empty text and NoEntry both count as "no locator".
        If locatorName.Equals("") OrElse locatorName.Equals(My.Resources.ctlGeneral_lng.NoEntry) Then
            Return b_isValid
        End If
        If (locatorName.Contains(".")) Then
            ' Only the first two parts are checked, so "A.B.C" is judged by A and B alone.
            names = locatorName.Split(New [Char]() {"."c})
            vLocName = names(0)
            vSubName = names(1)
            ' "Items." fails because the sub field part is empty; "Items.Number" passes only if
            ' Items has a sub field Number.
            If (vLocName.Length > 0 And vSubName.Length > 0 And oclass.Locators.ItemExists(vLocName) = True) Then
                If (vLocName.Length > 0 And vSubName.Length > 0 And oclass.Locators.ItemByName(vLocName).SubFieldNameExists(vSubName) = True) Then
                    b_isValid = True
                End If
            End If
        Else
            If (oclass.Locators.ItemExists(locatorName) = True) Then
                b_isValid = True
            End If
        End If
        Return b_isValid
    End Function

    ''' <summary>
    ''' Valid means the name is neither NoEntry nor empty and is one of the project's databases,
    ''' whatever its type.
    ''' </summary>
    Private Function IsValidDatabase(databaseName As String, oProj As CscProject) As Boolean
        If (databaseName.Equals(My.Resources.ctlGeneral_lng.NoEntry) OrElse String.IsNullOrEmpty(databaseName)) Then
            Return False
        End If
        If (oProj.Databases.ItemExists(databaseName) = False) Then
            Return False
        Else
            Return True
        End If
    End Function

End Class
