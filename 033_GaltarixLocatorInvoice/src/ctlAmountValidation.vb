' A user control that edits how an amount-extraction locator maps its 18 subfields onto the fields
' of a multi-field validation method. Init must be called first. It binds a two-column grid to a
' new DataSet and fills a combo with the project's multi-field validation methods. It then adds
' one row per subfield and loads the stored mappings into the grid. Choosing a method or picking a
' field in a row writes straight into the locator method object and raises Modified, while Save
' does nothing.
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.InvoiceLoc
Imports Infragistics.Win.UltraWinGrid

Public Class ctlAmountValidation

    Private m_oResMgr As System.Resources.ResourceManager = New System.Resources.ResourceManager("Galtarix.Locator.Invoice.ctlAmountValidation_lng", _
        GetType(ctlAmountValidation).Module.Assembly)

    Private m_oLocatorDef As CscLocatorDef
    Private m_oAmountLoc As CscGerAmountExtraction
    ''' <summary>
    ''' True only during Init, so that selecting the stored method in the combo does not run the
    ''' ValueChanged handler, rewrite mappings or raise Modified.
    ''' </summary>
    Private m_bInitializing As Boolean = False
    Private m_oProject As CscProject

    Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Public Event Modified()

    Public Sub Init(ByVal oProj As CscProject, ByVal oLocDef As CscLocatorDef)
        m_bInitializing = True
        m_oLocatorDef = oLocDef
        ' CType throws if the locator method is not an amount extraction, so this control only
        ' suits that locator type.
        m_oAmountLoc = CType(m_oLocatorDef.LocatorMethod, CscGerAmountExtraction)
        m_oProject = oProj

        ' Order matters: InitFieldGridItems reads the DataSet bound here, and UpdateFieldGrid
        ' addresses rows 0 to 17, which must already exist.
        InitFieldGridLayout()
        InitValMethodCombo()
        InitFieldGridItems()

        UpdateFieldGrid(m_oAmountLoc.ValidationMethod)

        m_bInitializing = False
    End Sub

    Public Sub Save()
    End Sub

    Private Sub InitValMethodCombo()
        Dim iIdx As Integer
        Dim sMethodName As String
        Dim oMethod As ICscValidationMethod
        Dim oItem As Infragistics.Win.ValueListItem
        uceValidationMethod.Items.Clear()
        ' The entry with an empty value stands for no method and is preselected only when the
        ' locator stores an empty method name.
        uceValidationMethod.Items.Add("", m_oResMgr.GetString("NoMethod"))
        If (m_oAmountLoc.ValidationMethod = "") Then
            uceValidationMethod.SelectedIndex = 0
        End If

        For iIdx = 0 To m_oProject.ValidationMethods.Count - 1
            oMethod = m_oProject.ValidationMethods.Item(iIdx)
            ' Single-field methods are left out, since each subfield needs a field of the same
            ' method.
            If (oMethod.IsSingleFieldMethod = False) Then
                sMethodName = oMethod.Name
                oItem = uceValidationMethod.Items.Add(sMethodName, sMethodName)
                If (m_oAmountLoc.ValidationMethod = sMethodName) Then
                    uceValidationMethod.SelectedItem = oItem
                End If
            End If
        Next
    End Sub

    Private Sub InitFieldGridLayout()
        Dim oDataSet As DataSet = New DataSet
        Dim oDataColumnCollection As DataColumnCollection

        oDataSet.Tables.Add("Fields")
        oDataColumnCollection = oDataSet.Tables("Fields").Columns
        ' Column 0 holds the read-only subfield name and column 1 the editable mapping. Captions
        ' come from resources, so other code addresses the columns by index.
        oDataColumnCollection.Add(m_oResMgr.GetString("LocatorField"), System.Type.GetType("System.String"), "").ReadOnly = True
        oDataColumnCollection.Add(m_oResMgr.GetString("ValMethodField"), System.Type.GetType("System.String"), "").ReadOnly = False
        FieldGrid.DataSource = oDataSet
    End Sub

    Private Sub InitFieldGridItems()
        Dim oDataSet As DataSet = CType(FieldGrid.DataSource, System.Data.DataSet)
        Dim asValues(1) As String
        Dim iIdx As Integer

        oDataSet.Tables("Fields").Clear()

        ' A fixed 18 rows, indexes 0 to 17, matching the loops in UpdateFieldGrid and both event
        ' handlers.
        For iIdx = 0 To 17
            asValues(0) = m_oLocatorDef.SubFieldName(iIdx)
            asValues(1) = ""
            oDataSet.Tables(0).Rows.Add(asValues)
        Next
    End Sub

    Private Sub UpdateFieldGrid(ByVal ValMethodName As String)
        Dim iFldIdx As Integer
        Dim oValueList As Infragistics.Win.ValueList = New Infragistics.Win.ValueList
        Dim oValMethod As ICscValidationMethod


        ' With no method, the list offers only the no-method entry. Otherwise it has a leading
        ' empty entry labelled as not mapped, then each field of the method, using the field name
        ' as both value and text.
        If Len(ValMethodName) = 0 Then
            oValueList.ValueListItems.Add("", m_oResMgr.GetString("NoMethod"))
        Else
            oValMethod = m_oProject.ValidationMethods.ItemByName(ValMethodName)
            oValueList.ValueListItems.Add("", m_oResMgr.GetString("FieldNotMapped"))
            For iFldIdx = 0 To oValMethod.FieldCount - 1
                oValueList.ValueListItems.Add(oValMethod.FieldName(iFldIdx), oValMethod.FieldName(iFldIdx))
            Next
        End If

        For iFldIdx = 0 To 17
            ' Cells show the mapping stored in the locator, and all 18 cells share one ValueList
            ' instance.
            FieldGrid.Rows(iFldIdx).Cells(1).Value = m_oAmountLoc.ValidationField(iFldIdx)
            FieldGrid.Rows(iFldIdx).Cells(1).ValueList = oValueList
            FieldGrid.Rows(iFldIdx).Update()
        Next
    End Sub

    Private Sub FieldGrid_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles FieldGrid.InitializeLayout
        ' The drop-down list style limits column 1 to entries of its value list.
        e.Layout.Bands(0).Columns(1).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        e.Layout.Bands(0).Columns(1).ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
    End Sub

    Private Sub uceValidationMethod_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uceValidationMethod.ValueChanged
        Dim sSelMethodName As String
        Dim oSelMethod As ICscValidationMethod
        Dim iIdx As Integer

        If (m_bInitializing = False) Then
            sSelMethodName = uceValidationMethod.SelectedItem.DataValue
            m_oAmountLoc.ValidationMethod = sSelMethodName
            ' Clearing the method clears all 18 mappings.
            If Len(sSelMethodName) = 0 Then
                For iIdx = 0 To 17
                    m_oAmountLoc.ValidationField(iIdx) = ""
                Next
            End If
            If Len(sSelMethodName) > 0 Then
                oSelMethod = m_oProject.ValidationMethods.Item(sSelMethodName)
                ' Only this method type gets prefilled mappings, by position: with three fields,
                ' subfields 0 to 2 get fields 0 to 2, and later subfields keep their earlier
                ' values. Other types leave all mappings as they were.
                If oSelMethod.TypeName = "InvoiceValidation" Then
                    For iIdx = 0 To oSelMethod.FieldCount - 1
                        m_oAmountLoc.ValidationField(iIdx) = oSelMethod.FieldName(iIdx)
                    Next
                End If
            End If
            UpdateFieldGrid(uceValidationMethod.SelectedItem.DataValue)
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub FieldGrid_AfterCellListCloseUp(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles FieldGrid.AfterCellListCloseUp
        Dim sNewFieldName As String
        Dim iRowIdx As Integer

        ' The selected item's data value is read, so choosing the not-mapped entry yields an empty
        ' name.
        sNewFieldName = e.Cell.ValueList.GetValue(e.Cell.ValueList.SelectedItemIndex)
        m_oAmountLoc.ValidationField(e.Cell.Row.Index) = sNewFieldName
        e.Cell.Value = sNewFieldName
        e.Cell.Row.Update()

        ' Each field may be mapped to only one subfield. For example, choosing Total in row 3
        ' while row 7 shows Total clears row 7 in both the locator and the grid.
        If Len(sNewFieldName) > 0 Then
            For iRowIdx = 0 To 17
                If iRowIdx <> e.Cell.Row.Index Then
                    If FieldGrid.Rows(iRowIdx).Cells(1).Text = sNewFieldName Then
                        m_oAmountLoc.ValidationField(iRowIdx) = ""
                        FieldGrid.Rows(iRowIdx).Cells(1).Value = ""
                        FieldGrid.Rows(iRowIdx).Update()
                    End If
                End If
            Next
        End If

        RaiseEvent Modified()
    End Sub

End Class
