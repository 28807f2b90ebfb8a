' Edits the voters of an OCR voting evaluator in a grid. Each row pairs two input locators, picked
' from drop-down lists, with the name of the field that receives the vote, while track bars, text
' boxes and an option set beside the grid edit the selected row's two minimum confidences and its
' evaluation type. Init builds the locator choices from the class's locators and then loads the
' evaluator's current voters into the grid; AddVoter and DeleteVoter change the rows, and Save
' writes them back. Per-row confidences and evaluation types live in three lists indexed like the
' grid's rows, and two flags mute the side controls' handlers while code fills them.
Imports Galtarix.Cascade
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.OCRVotingEvaluator
Imports Galtarix.Shared
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports System.Resources

Public Class ctlOCRMappingGrid
    Inherits System.Windows.Forms.UserControl

    'Localize strings 
    Private m_oResMgr As New ResourceManager("Galtarix.Locator.OCRVotingEval.ctlOCRMappingGrid_lng", GetType(ctlOCRMappingGrid).Module.Assembly)

    Private m_oProject As CscProject
    Private m_oLocatorDef As CscLocatorDef
    Private m_oOCRVotingEvaluator As CscOCRVotingEvaluator
    ''' <summary>
    ''' Besides loading, the Scroll handlers and AfterSelectChange also raise this flag while they
    ''' fill the side controls, so the TextChanged and Scroll handlers neither store values nor
    ''' raise Changed.
    ''' </summary>
    Private m_bDuringLoad As Boolean = True 'Set when initializing controls
    Private m_bChanged As Boolean = True
    ''' <summary>
    ''' Locator choices for both drop-down columns: entry 0 is the localized no-locator text, then
    ''' one entry per locator, or one per subfield named as locator.subfield.
    ''' </summary>
    Private m_strLocFields() As String
    Private m_strFieldNames() As String
    ''' <summary>
    ''' Minimum confidence, as a fraction from 0 to 1, of each row's first input locator, kept at
    ''' the same index as the grid row; the next two lists are indexed the same way.
    ''' </summary>
    Private m_Locs1Confidence As New List(Of Double)
    Private m_Locs2Confidence As New List(Of Double)
    Private m_EvaluationTypes As New List(Of CscOCRVotingEvalType)
    ''' <summary>
    ''' Set while GetDataSource or AfterSelectChange sets the evaluation-type option, so its
    ''' ValueChanged handler does not overwrite the selected row's type.
    ''' </summary>
    Private m_UpdateData As Boolean = False

    ''' <summary>
    ''' Raised through SetModified after each user edit of a confidence or evaluation type.
    ''' </summary>
    Public Event Changed()

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'Designer support
        InitializeComponent()

        'Computer buttons do not get background color set to transparent 
        'when contained in a Windows.forms.tabpage. This is a known MS
        'issue and the following code is the recommended workaround.
        'This code needs to be inside a Public Sub New() procedure after 
        'InitializeComponent(). 

        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
        Me.BackColor = Color.Transparent
    End Sub

#End Region

#Region "Public Methods"
    ''' <summary>
    ''' LocalizeControls runs first because GetDataSource selects option items by position, and
    ''' m_strLocFields must be built before GetDataSource fills the drop-down lists; clearing
    ''' m_bDuringLoad at the end unmutes the text and scroll handlers.
    ''' </summary>
    Public Sub Init(ByVal oProj As CscProject, ByVal oClass As CscClass, ByVal s As List(Of String), ByVal oLocDef As CscLocatorDef)
        LocalizeControls()
        m_oOCRVotingEvaluator = CType(oLocDef.LocatorMethod, CscOCRVotingEvaluator)
        m_oProject = oProj
        m_oLocatorDef = oLocDef
        Dim i, j, nNumOfLocators As Integer
        nNumOfLocators = 0
        If Not IsNothing(s) Then
            ' The first pass only counts entries so the array can be sized; a locator with
            ' subfields counts once per subfield instead of once for itself.
            For i = 0 To s.Count - 1
                Dim strFieldName As String = s(i)
                Dim locDef As CscLocatorDef
                locDef = oClass.Locators.ItemByName(strFieldName)
                If locDef.SubFieldCount > 0 Then 'Account number , Account number.aa, Account number.bb
                    nNumOfLocators = nNumOfLocators + locDef.SubFieldCount
                Else
                    nNumOfLocators = nNumOfLocators + 1
                End If
            Next i
            ' ReDim takes the upper bound, so the array gets one slot more than counted, used by
            ' the no-locator entry. Example: Amount without subfields and Account with subfields
            ' aa and bb count 3, and the array holds NoLocator, Amount, Account.aa, Account.bb.
            ReDim m_strLocFields(nNumOfLocators)
            m_strLocFields(0) = m_oResMgr.GetString("NoLocator")
            ' The second pass fills from slot 1 in the same order as the first, reusing the
            ' counter as the write position.
            nNumOfLocators = 1
            For i = 0 To s.Count - 1
                Dim strFieldName As String = s(i)
                Dim locDef As CscLocatorDef
                locDef = oClass.Locators.ItemByName(strFieldName)
                If locDef.SubFieldCount > 0 Then 'Account number , Account number.aa, Account number.bb
                    For j = 0 To locDef.SubFieldCount - 1
                        Dim str As String = strFieldName & "." & locDef.SubFieldName(j)
                        m_strLocFields(nNumOfLocators) = str
                        nNumOfLocators = nNumOfLocators + 1
                    Next j
                Else
                    m_strLocFields(nNumOfLocators) = strFieldName
                    nNumOfLocators = nNumOfLocators + 1
                End If
            Next i
        End If
        GetDataSource(oClass, s)
        m_bDuringLoad = False
    End Sub

    ''' <summary>
    ''' Appends a voter with both locators set to the no-locator entry, a generated field name,
    ''' confidences of 0.5 and the medium type, and selects it.
    ''' </summary>
    Public Sub AddVoter()
        Dim dt As DataSet
        dt = CType(OCRMappingGrid.DataSource, DataSet)
        Dim dr As DataRowCollection = dt.Tables(0).Rows
        Dim sData(2) As String
        sData(0) = ""
        sData(1) = ""
        sData(2) = ""
        dr.Add(sData)
        'setup dropdown lists
        Dim list As New Infragistics.Win.ValueList
        For i As Integer = 0 To UBound(m_strLocFields)
            list.ValueListItems.Add(m_strLocFields(i), m_strLocFields(i))
        Next
        ' Value lists are assigned per cell, so the new row needs its own before its locator cells
        ' can offer choices.
        OCRMappingGrid.Rows(dt.Tables(0).Rows.Count - 1).Cells(0).ValueList = list
        OCRMappingGrid.Rows(dt.Tables(0).Rows.Count - 1).Cells(1).ValueList = list
        OCRMappingGrid.Rows(dt.Tables(0).Rows.Count - 1).Cells(1).Value = m_oResMgr.GetString("NoLocator")
        OCRMappingGrid.Rows(dt.Tables(0).Rows.Count - 1).Cells(0).Value = m_oResMgr.GetString("NoLocator")
        ' The suffix starts at the new row's index, so adding to a grid of two rows gives the "FieldName"
        ' resource text followed by 2, and is raised while another row already uses that name.
        Dim sFieldName As String = m_oResMgr.GetString("FieldName")
        Dim usedNames As New List(Of String)
        ' Collects the names of all rows except the new last one, whose name cell is still empty.
        For k As Integer = 0 To dt.Tables(0).Rows.Count - 2
            usedNames.Add(OCRMappingGrid.Rows(k).Cells(2).Text)
        Next
        Dim nSuffix As Integer = dt.Tables(0).Rows.Count - 1
        While usedNames.Contains(sFieldName & nSuffix.ToString)
            nSuffix = nSuffix + 1
        End While
        OCRMappingGrid.Rows(dt.Tables(0).Rows.Count - 1).Cells(2).Value = sFieldName & nSuffix.ToString
        Dim confidence As Double = 0.5
        ' Appended at the end so the new entries share the new row's index.
        m_Locs1Confidence.Add(confidence)
        m_Locs2Confidence.Add(confidence)
        m_EvaluationTypes.Add(CscOCRVotingEvalType.OCRVotingEval_Medium)
        'select the lastest row added to the grid
        OCRMappingGrid.Rows(dt.Tables(0).Rows.Count - 1).Selected = True
        OCRMappingGrid.Rows(dt.Tables(0).Rows.Count - 1).Activated = True
        OCRMappingGrid.UpdateData()
        OCRMappingGrid.UpdateData()
    End Sub

    ''' <summary>
    ''' Removes the selected row together with its entries in the three lists; a single remaining
    ''' row is left in place.
    ''' </summary>
    Public Sub DeleteVoter()
        If OCRMappingGrid.Selected.Rows.Count > 0 Then
            Dim dr As DataRowCollection
            dr = CType(OCRMappingGrid.DataSource, DataSet).Tables(0).Rows
            If dr.Count <> 1 Then
                ' The lists are trimmed before the data row is removed, because each removal reads
                ' the index from the still-selected grid row.
                m_Locs1Confidence.RemoveAt(OCRMappingGrid.Selected.Rows(0).Index)
                m_Locs2Confidence.RemoveAt(OCRMappingGrid.Selected.Rows(0).Index)
                m_EvaluationTypes.RemoveAt(OCRMappingGrid.Selected.Rows(0).Index)
                dr.RemoveAt(OCRMappingGrid.Selected.Rows(0).Index)
                ' Selects the new last row so the side controls keep a row to edit.
                OCRMappingGrid.Rows(dr.Count - 1).Selected = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes the voters of the grid into the evaluator, a row each: its two input locators (none for the no-locator
    ''' entry), the name of its result field, its minimum confidences and its evaluation type, and hands the input
    ''' locators and field names back. Refuses (False, the evaluator unchanged) where a field name is empty or stands twice.
    ''' </summary>
    Public Function Save(ByRef strLocators1() As String, ByRef strLocators2() As String, ByRef strFieldNames() As String) As Boolean
        Dim count As Integer = OCRMappingGrid.Rows.Count
        Dim locators1(count - 1) As String
        Dim locators2(count - 1) As String
        Dim fieldNames(count - 1) As String
        For i As Integer = 0 To count - 1
            locators1(i) = CStr(OCRMappingGrid.Rows(i).Cells(0).Value)
            ' The localized no-locator text is stored as an empty locator name, the form that
            ' GetDataSource turns back into that text.
            If locators1(i) = m_oResMgr.GetString("NoLocator") Then locators1(i) = ""
            locators2(i) = CStr(OCRMappingGrid.Rows(i).Cells(1).Value)
            If locators2(i) = m_oResMgr.GetString("NoLocator") Then locators2(i) = ""
            fieldNames(i) = CStr(OCRMappingGrid.Rows(i).Cells(2).Value)
            ' Array.IndexOf scans the array being filled, so an index below i means an earlier row
            ' holds the same name. Example: names A, B, A make IndexOf return 0 at i = 2, and Save
            ' returns False before touching the evaluator or the ByRef arguments.
            If String.IsNullOrEmpty(fieldNames(i)) OrElse Array.IndexOf(fieldNames, fieldNames(i)) < i Then Return False
        Next

        m_oOCRVotingEvaluator.SetVotingLocators(locators1, locators2, fieldNames)
        ' These arrays come from the parallel lists, so they line up with the rows only while
        ' AddVoter, DeleteVoter and GetDataSource keep those lists in step with the grid.
        m_oOCRVotingEvaluator.MinConfidenceForLocators1 = m_Locs1Confidence.ToArray()
        m_oOCRVotingEvaluator.MinConfidenceForLocators2 = m_Locs2Confidence.ToArray()
        m_oOCRVotingEvaluator.EvaluationType = m_EvaluationTypes.ToArray()
        strLocators1 = locators1
        strLocators2 = locators2
        strFieldNames = fieldNames
        Return True
    End Function

#End Region
#Region "Private Methods"

    ''' <summary>
    ''' AfterSelectChange disables this group when no row is selected, since its controls edit the
    ''' selected row's values.
    ''' </summary>
    Private Sub MinimalLocatorConfidences(ByVal bEnabled As Boolean)
        Dim ctl As Control
        For Each ctl In grpMinimalConfidence.Controls
            ctl.Enabled = bEnabled
        Next
    End Sub


    ''' <summary>
    ''' Works like MinimalLocatorConfidences, for the evaluation-type option.
    ''' </summary>
    Private Sub EnableEvaluationTypeGroup(ByVal bEnable As Boolean)
        Dim ctl As Control
        For Each ctl In grpEvaluationType.Controls
            ctl.Enabled = bEnable
        Next
    End Sub

    ''' <summary>
    ''' Binds the grid to a new one-table DataSet holding the evaluator's voters, or one default
    ''' voter if it has none, and appends each row's confidences and type to the parallel lists.
    ''' Rows are added blank and filled through the grid after binding, because the drop-down value
    ''' lists are set on grid cells.
    ''' </summary>
    Private Function GetDataSource(ByVal oClass As CscClass, ByVal s As List(Of String)) As DataSet
        Dim ds As New DataSet
        ' Mutes optEvaluationType_ValueChanged while the option is set from loaded data; cleared
        ' at the end.
        m_UpdateData = True
        ds.Tables.Add("T")
        With ds.Tables("T").Columns
            ' Column headers come from resources; the rest of the control addresses the columns by
            ' position 0, 1 and 2.
            .Add(m_oResMgr.GetString("Input Locator 1"), System.Type.GetType("System.String"), "")
            .Add(m_oResMgr.GetString("Input Locator 2"), System.Type.GetType("System.String"), "")
            .Add(m_oResMgr.GetString("Field Name"), System.Type.GetType("System.String"), "")
        End With

        Dim dr As DataRowCollection = ds.Tables("T").Rows
        Dim sData(2) As String

        Dim oMethod As CscOCRVotingEvaluator
        Dim confidence1() As Double
        Dim confidence2() As Double
        Dim evaluationType() As CscOCRVotingEvalType
        Dim k As Integer
        Dim fieldNames() As String
        Dim locfield1Names() As String
        Dim locfield2Names() As String

        fieldNames = New String() {}
        locfield1Names = New String() {}
        locfield2Names = New String() {}
        confidence1 = New Double() {}
        confidence2 = New Double() {}
        evaluationType = New CscOCRVotingEvalType() {}

        oMethod = m_oOCRVotingEvaluator

        ' Fills the three arrays with one entry per voter, in row order.
        oMethod.GetVotingLocators(locfield1Names, locfield2Names, fieldNames)


        ' An upper bound of -1 means the evaluator has no voters yet.
        If (locfield1Names.GetUpperBound(0) > -1) Then
            confidence1 = oMethod.MinConfidenceForLocators1
            confidence2 = oMethod.MinConfidenceForLocators2
            evaluationType = oMethod.EvaluationType
            ' The side controls show the first voter, the row selected at the end; confidences are
            ' fractions shown as percent, so 0.75 shows as 75.
            tbMinConfLoc1.Value = CInt(confidence1(0) * 100)
            txtMinConfLoc1.Text = (confidence1(0) * 100).ToString
            tbMinConfLoc2.Value = CInt(confidence2(0) * 100)
            txtMinConfLoc2.Text = (confidence2(0) * 100).ToString
            ' The evaluation type's value is used directly as the option's position, relying on
            ' the item order set in LocalizeControls.
            optEvaluationType.CheckedIndex = evaluationType(0)
            For k = 0 To locfield1Names.GetLength(0) - 1 'Number of Locators
                sData(0) = ""
                sData(1) = ""
                sData(2) = ""
                dr.Add(sData)
            Next

        Else
            sData(0) = ""
            sData(1) = ""
            sData(2) = ""
            dr.Add(sData)

        End If
        OCRMappingGrid.DataSource = ds

        ' Repeats the column setup of OCRMappingGrid_InitializeLayout on the newly bound band.
        OCRMappingGrid.DisplayLayout.Bands(0).Columns(0).Style = ColumnStyle.DropDownList
        OCRMappingGrid.DisplayLayout.Bands(0).Columns(0).ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate
        OCRMappingGrid.DisplayLayout.Bands(0).Columns(1).Style = ColumnStyle.DropDownList
        OCRMappingGrid.DisplayLayout.Bands(0).Columns(1).ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate
        OCRMappingGrid.DisplayLayout.Bands(0).Columns(2).CellActivation = Activation.AllowEdit

        Dim list As Infragistics.Win.ValueList = New Infragistics.Win.ValueList
        For k = 0 To Microsoft.VisualBasic.UBound(m_strLocFields)
            list.ValueListItems.Add(m_strLocFields(k), m_strLocFields(k))
        Next
        If (locfield1Names.GetUpperBound(0) > -1) Then
            For k = 0 To locfield1Names.GetLength(0) - 1
                OCRMappingGrid.Rows(k).Cells(0).ValueList = list
                OCRMappingGrid.Rows(k).Cells(1).ValueList = list
                OCRMappingGrid.Rows(k).Cells(2).Value = fieldNames(k)
                OCRMappingGrid.Rows(k).Cells(0).Value = locfield1Names(k)
                ' An empty locator name is shown as the no-locator entry, the reverse of the
                ' mapping in Save.
                If locfield1Names(k) = "" Then
                    OCRMappingGrid.Rows(k).Cells(0).Value = m_oResMgr.GetString("NoLocator")
                End If
                OCRMappingGrid.Rows(k).Cells(1).Value = locfield2Names(k)
                If locfield2Names(k) = "" Then
                    OCRMappingGrid.Rows(k).Cells(1).Value = m_oResMgr.GetString("NoLocator")
                End If
                m_Locs1Confidence.Add(confidence1(k))
                m_Locs2Confidence.Add(confidence2(k))
                m_EvaluationTypes.Add(evaluationType(k))
            Next
        Else
            OCRMappingGrid.Rows(0).Cells(0).ValueList = list
            OCRMappingGrid.Rows(0).Cells(1).ValueList = list
            OCRMappingGrid.Rows(0).Cells(1).Value = m_oResMgr.GetString("NoLocator")
            OCRMappingGrid.Rows(0).Cells(0).Value = m_oResMgr.GetString("NoLocator")
            ' The default row's name ends in 0, while AddVoter starts its suffixes at the new
            ' row's index.
            OCRMappingGrid.Rows(0).Cells(2).Value = m_oResMgr.GetString("FieldName") & "0"
            tbMinConfLoc1.Value = 50
            txtMinConfLoc1.Text = "50"
            tbMinConfLoc2.Value = 50
            txtMinConfLoc2.Text = "50"
            ' Position 1 is the medium option, matching the OCRVotingEval_Medium entry appended
            ' below.
            optEvaluationType.CheckedIndex = 1
            Dim confidence As Double = 0.5
            m_Locs1Confidence.Add(confidence)
            m_Locs2Confidence.Add(confidence)
            m_EvaluationTypes.Add(CscOCRVotingEvalType.OCRVotingEval_Medium)

        End If
        'select the lastest row added to the grid
        OCRMappingGrid.Rows(0).Selected = True
        OCRMappingGrid.Update()
        OCRMappingGrid.UpdateData()
        m_UpdateData = False
        Return ds
    End Function


    ''' <summary>
    ''' Item order matters: the option's position is converted to and from CscOCRVotingEvalType
    ''' elsewhere in this control.
    ''' </summary>
    Private Sub LocalizeControls()
        optEvaluationType.Items.Clear()
        optEvaluationType.Items.Add(m_oResMgr.GetString("OptEvalTypeAggressive"))
        optEvaluationType.Items.Add(m_oResMgr.GetString("OptEvalTypeMedium"))
        optEvaluationType.Items.Add(m_oResMgr.GetString("OptEvalTypeSafety"))
    End Sub


    Private Sub SetModified()
        m_bChanged = True
        'Raise event
        RaiseEvent Changed()
    End Sub
#End Region

#Region "Control Events"
    ''' <summary>
    ''' Makes both locator columns drop-down lists that show their button only on the active cell,
    ''' and keeps the field-name column editable, each time the grid lays out.
    ''' </summary>
    Private Sub OCRMappingGrid_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles OCRMappingGrid.InitializeLayout
        e.Layout.Bands(0).Columns(0).Style = ColumnStyle.DropDownList
        e.Layout.Bands(0).Columns(0).ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate
        e.Layout.Bands(0).Columns(1).Style = ColumnStyle.DropDownList
        e.Layout.Bands(0).Columns(1).ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate
        e.Layout.Bands(0).Columns(2).CellActivation = Activation.AllowEdit
    End Sub

    Private Sub OCRMappingGrid_AfterSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles OCRMappingGrid.AfterSelectChange
        Dim confidence As Double
        ' With no row selected, the side controls are disabled, because their handlers write to
        ' the selected row's index.
        If OCRMappingGrid.Selected.Rows.Count < 1 Then
            MinimalLocatorConfidences(False)
            EnableEvaluationTypeGroup(False)
            Exit Sub
        Else
            MinimalLocatorConfidences(True)
            EnableEvaluationTypeGroup(True)
        End If


        ' Both flags are raised so filling the side controls neither writes back nor raises
        ' Changed. They are then restored rather than cleared, which keeps Init's load state
        ' intact if the selection changes during loading.
        Dim bWasLoading As Boolean = m_bDuringLoad
        Dim bWasUpdating As Boolean = m_UpdateData
        m_bDuringLoad = True
        m_UpdateData = True
        confidence = m_Locs1Confidence(OCRMappingGrid.Selected.Rows(0).Index)
        tbMinConfLoc1.Value = CInt(confidence * 100)
        txtMinConfLoc1.Text = (confidence * 100).ToString
        confidence = m_Locs2Confidence(OCRMappingGrid.Selected.Rows(0).Index)
        tbMinConfLoc2.Value = CInt(confidence * 100)
        txtMinConfLoc2.Text = (confidence * 100).ToString
        optEvaluationType.CheckedIndex = CInt(m_EvaluationTypes(OCRMappingGrid.Selected.Rows(0).Index))
        m_bDuringLoad = bWasLoading
        m_UpdateData = bWasUpdating
    End Sub

    Private Sub txtMinConfLoc1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMinConfLoc1.KeyPress
        ' Only numeric keys, Backspace and the decimal separator reach the text.
        If Not IsNumeric(e.KeyChar) AndAlso e.KeyChar <> ControlChars.Back AndAlso e.KeyChar.ToString <> System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator Then e.Handled = True
    End Sub

    Private Sub txtMinConfLoc2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMinConfLoc2.KeyPress
        ' Same filter as the first text box's KeyPress handler.
        If Not IsNumeric(e.KeyChar) AndAlso e.KeyChar <> ControlChars.Back AndAlso e.KeyChar.ToString <> System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator Then e.Handled = True
    End Sub

    Private Sub txtMinConfLoc1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMinConfLoc1.TextChanged
        If Not m_bDuringLoad Then
            Dim i As Double
            ' Parse failures, such as an empty box or a lone decimal separator, only show the
            ' error, and the stored confidence keeps its last value.
            Try
                Dim bOk As Boolean = True
                i = Convert.ToDouble(txtMinConfLoc1.Text)
                If (i < 0.0 Or i > 100.0) Then
                    bOk = False
                    ErrorProvider1.SetError(txtMinConfLoc1, m_oResMgr.GetString("InvalidConfidence"))
                End If
                If (bOk) Then
                    ErrorProvider1.SetError(txtMinConfLoc1, "")
                    ' The track bar takes the value rounded to a whole number, and the stored
                    ' confidence is read back from it, so decimals are dropped: 62.7 is stored as
                    ' 0.63, and 62.5 as 0.62 because Convert.ToInt32 rounds halves to even.
                    tbMinConfLoc1.Value = Convert.ToInt32(i)
                    Dim confidence As Double = tbMinConfLoc1.Value / 100
                    m_Locs1Confidence(OCRMappingGrid.Selected.Rows(0).Index) = confidence
                    SetModified()
                End If
            Catch ex As Exception
                ErrorProvider1.SetError(txtMinConfLoc1, m_oResMgr.GetString("InvalidConfidence"))
            End Try
        Else
            ' While loading, a leftover error is cleared instead of validating the text.
            ErrorProvider1.SetError(txtMinConfLoc1, "")
        End If
    End Sub

    ''' <summary>
    ''' Mirrors txtMinConfLoc1_TextChanged for the second input locator.
    ''' </summary>
    Private Sub txtMinConfLoc2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMinConfLoc2.TextChanged
        If Not m_bDuringLoad Then
            Dim i As Double
            Try
                Dim bOk As Boolean = True
                i = Convert.ToDouble(txtMinConfLoc2.Text)
                If (i < 0.0 Or i > 100.0) Then
                    bOk = False
                    ErrorProvider1.SetError(txtMinConfLoc2, m_oResMgr.GetString("InvalidConfidence"))
                End If
                If (bOk) Then
                    ErrorProvider1.SetError(txtMinConfLoc2, "")
                    tbMinConfLoc2.Value = Convert.ToInt32(i)
                    Dim confidence As Double = tbMinConfLoc2.Value / 100
                    m_Locs2Confidence(OCRMappingGrid.Selected.Rows(0).Index) = confidence
                    SetModified()
                End If
            Catch ex As Exception
                ErrorProvider1.SetError(txtMinConfLoc2, m_oResMgr.GetString("InvalidConfidence"))
            End Try
        Else
            ErrorProvider1.SetError(txtMinConfLoc2, "")
        End If
    End Sub

    Private Sub tbMinConfLoc1_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbMinConfLoc1.Scroll
        If Not m_bDuringLoad Then
            ' The flag is raised before the text is set, so txtMinConfLoc1_TextChanged skips
            ' re-parsing; the confidence is the track bar value over 100, so 80 stores 0.8.
            m_bDuringLoad = True
            txtMinConfLoc1.Text = tbMinConfLoc1.Value.ToString
            Dim confidence As Double = tbMinConfLoc1.Value / 100
            m_Locs1Confidence(OCRMappingGrid.Selected.Rows(0).Index) = confidence
            ErrorProvider1.SetError(txtMinConfLoc1, "")


            SetModified()
            m_bDuringLoad = False
        End If
    End Sub

    Private Sub tbMinConfLoc2_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbMinConfLoc2.Scroll
        If Not m_bDuringLoad Then
            ' Mirrors tbMinConfLoc1_Scroll for the second input locator.
            m_bDuringLoad = True
            txtMinConfLoc2.Text = tbMinConfLoc2.Value.ToString
            Dim confidence As Double = tbMinConfLoc2.Value / 100
            m_Locs2Confidence(OCRMappingGrid.Selected.Rows(0).Index) = confidence
            ErrorProvider1.SetError(txtMinConfLoc2, "")

            SetModified()
            m_bDuringLoad = False
        End If
    End Sub

    Private Sub optEvaluationType_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optEvaluationType.ValueChanged
        ' Skipped while m_UpdateData is set, as during loading or AfterSelectChange; otherwise the
        ' checked position is stored as the selected row's type.
        If Not m_UpdateData Then
            m_EvaluationTypes(OCRMappingGrid.Selected.Rows(0).Index) = CType(optEvaluationType.CheckedIndex, CscOCRVotingEvalType)
            SetModified()
        End If
    End Sub

    Private Sub OCRMappingGrid_BeforeExitEditMode(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeExitEditModeEventArgs) Handles OCRMappingGrid.BeforeExitEditMode
        ' -- Field Names -- ensure we don't have duplicates
        If OCRMappingGrid.ActiveCell.Column.Index <> 2 Then Exit Sub
        ' Only the field-name column is checked. An empty name shows a message but still lets the
        ' edit end, leaving Save to refuse it, while a name matching another row's name cancels
        ' leaving edit mode.
        If (OCRMappingGrid.ActiveCell.Text = "") Then
            MessageBox.Show(m_oResMgr.GetString("FieldNameEmpty"), AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            e.Cancel = False
            Exit Sub
        End If
        Dim jj As Integer
        ' The active cell's text is the value being edited, compared with every other row's name;
        ' one message is shown per matching row.
        For jj = 0 To Me.OCRMappingGrid.Rows.Count - 1
            If (jj <> OCRMappingGrid.ActiveCell.Row.Index) AndAlso OCRMappingGrid.ActiveCell.Text = OCRMappingGrid.Rows(jj).Cells(2).Text Then
                MessageBox.Show(m_oResMgr.GetString("FieldNameDuplicate"), AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                e.Cancel = True
            End If
        Next jj
    End Sub
#End Region
End Class
