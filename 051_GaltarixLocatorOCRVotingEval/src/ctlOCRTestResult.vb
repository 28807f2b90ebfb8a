' Shows the results of an OCR voting run in two grids. The top grid lists each field name next to
' the text of the matching subfield from the field's first alternative. The detail grid shows that
' subfield character by character, with the voting result and the two input segments.
' FillResultGrid stores the arrays, document and field, builds the top grid through InitGrid, and
' shows details for the first row. Selecting a row calls ShowDetailedResults, which first calls
' SetTag to parse the subfield's StringTag XML into the segment lists and m_Max, then lays out the
' detail grid.
Imports System.Xml
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Project

Public Class ctlOCRTestResult
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Row whose details are shown; InitGrid sets it to the first row, and the selection handler
    ''' sets it to the first selected row.
    ''' </summary>
    Private m_SelectedRow As Infragistics.Win.UltraWinGrid.UltraGridRow
    Private m_arrParentLocators() As String
    Private m_arrChildLocators() As String
    Private m_arrFieldNames() As String
    Private m_oField As CscXDocField
    ''' <summary>
    ''' Voting result chars from SetTag; m_vecSeg1 and m_vecSeg2 hold the parent and child segments,
    ''' paired by index.
    ''' </summary>
    Private m_vecResult As New List(Of CscXDocChars)
    Private m_vecSeg1 As New List(Of CscXDocChars)
    Private m_vecSeg2 As New List(Of CscXDocChars)
    ''' <summary>
    ''' Largest total char count of the three lists, used as the number of character columns; totals
    ''' of 5, 4 and 6 give 6 columns.
    ''' </summary>
    Private m_Max As Integer
    Private m_oXDoc As CscXDocument
    ''' <summary>
    ''' Supplies the localized column headers, captions and tooltip labels.
    ''' </summary>
    Private m_oResMgr As New System.Resources.ResourceManager("Galtarix.Locator.OCRVotingEval.ctlOCRTestResult_lng", GetType(ctlOCRTestResult).Module.Assembly)

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub
    ''' <summary>
    ''' If oLocatorDef is Nothing, only the document and the arrays are stored, and m_oField keeps
    ''' its earlier value.
    ''' </summary>
    Public Sub FillResultGrid(ByVal arrParentLocators As String(), ByVal arrChildLocators As String(), ByVal arrFieldNames As String(), ByVal oLocatorDef As CscLocatorDef, ByVal oXDoc As CscXDocument, ByVal oField As CscXDocField)
        m_oXDoc = oXDoc
        m_arrParentLocators = arrParentLocators
        m_arrChildLocators = arrChildLocators
        m_arrFieldNames = arrFieldNames
        If Not oLocatorDef Is Nothing Then
            m_oField = oField
            Dim arrAlternative As CscXDocFieldAlternatives

            Try
                arrAlternative = oField.Alternatives
                ' Only the first alternative is read; errors such as an alternative or subfield
                ' missing at an index are caught below and shown in the error dialog.
                Dim oAlternative As CscXDocFieldAlternative = arrAlternative.ItemByIndex(0)
                InitGrid(arrFieldNames, oAlternative)
                ShowDetailedResults()
            Catch exc As Exception
                Galtarix.Shared.dlgErrorMessage.ShowErrorEx(exc, Me, Galtarix.Shared.modMain.AppTitle, "")
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Unbinds the detail grid and binds the top grid to an empty table with the same two columns
    ''' as InitGrid; m_SelectedRow is left unchanged.
    ''' </summary>
    Public Sub ClearResultGrid()
        grdDetailResult.DataSource = Nothing
        Dim ds As New DataSet

        ds.Tables.Add("T")
        Dim cols As DataColumnCollection
        cols = ds.Tables("T").Columns
        cols.Add(m_oResMgr.GetString("Field Name"))
        cols.Add(m_oResMgr.GetString("Result String"))

        grdResult.DataSource = ds

    End Sub
    ''' <summary>
    ''' Blank rows are added first and the grid cells are filled after binding. Subfield i is read
    ''' by position for field name i, so the subfields must line up with arrFieldNames.
    ''' </summary>
    Public Sub InitGrid(ByVal arrFieldNames() As String, ByVal oAlternative As CscXDocFieldAlternative)
        Dim ds As New DataSet

        ds.Tables.Add("T")
        Dim cols As DataColumnCollection
        cols = ds.Tables("T").Columns
        cols.Add(m_oResMgr.GetString("Field Name"))
        cols.Add(m_oResMgr.GetString("Result String"))

        If arrFieldNames Is Nothing Then
            grdResult.DataSource = ds
            Exit Sub
        End If

        Dim rows As DataRowCollection
        Dim aRow(1) As String

        rows = ds.Tables("T").Rows

        Dim i As Integer

        ' An upper bound above -1 means the array has at least one element.
        If arrFieldNames.GetUpperBound(0) > -1 Then
            For i = 0 To arrFieldNames.GetLength(0) - 1
                aRow(0) = ""
                aRow(1) = ""
                rows.Add(aRow)
            Next
        End If

        grdResult.DataSource = ds
        ' Both result columns are read-only.
        grdResult.DisplayLayout.Bands(0).Columns(0).CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        grdResult.DisplayLayout.Bands(0).Columns(1).CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit

        If arrFieldNames.GetUpperBound(0) > -1 Then
            For i = 0 To arrFieldNames.GetLength(0) - 1
                grdResult.Rows(i).Cells(0).Value = arrFieldNames(i)
                grdResult.Rows(i).Cells(1).Value = oAlternative.SubFields.ItemByIndex(i).Text
            Next
        End If
        ' The first row becomes the current row so that ShowDetailedResults has a row to show.
        ' With no rows, no row is current.
        If grdResult.Rows.Count > 0 Then
            m_SelectedRow = grdResult.Rows(0)
        Else
            m_SelectedRow = Nothing
        End If
        ' Writes the values set through the grid cells back into the bound table.
        grdResult.UpdateData()

    End Sub
    ''' <summary>
    ''' Expects a root element with a Count attribute N, then 2N children alternating parent and
    ''' child segment, then N voting-result children. For N=2, children 0 and 2 are parents, 1 and 3
    ''' are children, and 4 and 5 are results. A missing or non-numeric Count makes Convert.ToInt32
    ''' throw.
    ''' </summary>
    Public Sub SetTag(ByVal Tag As String)
        Dim substrings As XmlDocument
        Dim node As XmlNode
        Dim nodeList As XmlNodeList
        Dim i As Integer
        Dim iParentSegmentCount As Integer
        Dim iChildSegmentCount As Integer
        Dim iResultCount As Integer
        Dim RootNode As String
        Dim oCharsTemp As CscXDocChars
        Dim siblings As Int32

        ' Cleared so that chars from an earlier tag are never mixed into this one.
        m_vecResult.Clear()
        m_vecSeg1.Clear()
        m_vecSeg2.Clear()

        iParentSegmentCount = 0
        iChildSegmentCount = 0
        iResultCount = 0

        substrings = New XmlDocument()
        substrings.LoadXml(Tag)

        siblings = Convert.ToInt32(substrings.DocumentElement.GetAttribute("Count"))

        'get segments
        nodeList = substrings.DocumentElement.ChildNodes

        For i = 0 To siblings - 1

            oCharsTemp = New CscXDocChars
            RootNode = nodeList(2 * i).OuterXml
            oCharsTemp.ParseXml(RootNode)
            iParentSegmentCount += oCharsTemp.Count
            m_vecSeg1.Add(oCharsTemp)
            oCharsTemp = New CscXDocChars
            RootNode = nodeList(2 * i + 1).OuterXml
            oCharsTemp.ParseXml(RootNode)
            iChildSegmentCount += oCharsTemp.Count
            m_vecSeg2.Add(oCharsTemp)

        Next

        'get votingresults
        For i = 0 To siblings - 1

            Dim oChars As CscXDocChars

            oChars = New CscXDocChars
            RootNode = nodeList(2 * siblings + i).OuterXml
            oChars.ParseXml(RootNode)
            iResultCount += oChars.Count
            m_vecResult.Add(oChars)

        Next

        ' The widest of the three totals decides how many char columns ShowDetailedResults
        ' creates.
        m_Max = Math.Max(iParentSegmentCount, Math.Max(iChildSegmentCount, iResultCount))
    End Sub
    ''' <summary>
    ''' Rebuilds the detail grid with a description column, m_Max char columns and three rows:
    ''' voting result, input 1 and input 2. It returns with an unbound grid when no row is selected
    ''' or the row's result text is empty.
    ''' </summary>
    Private Sub ShowDetailedResults()

        Dim strVotingResult As String

        If m_SelectedRow Is Nothing Then
            grdDetailResult.DataSource = Nothing
            Return
        End If

        strVotingResult = m_SelectedRow.Cells(1).Value
        ' Indexes the field names by grid row, so m_arrFieldNames must match the row order.
        grpDetailResults.Text = m_oResMgr.GetString("Details For") & " " & m_arrFieldNames(m_SelectedRow.Index)

        If strVotingResult = "" Then
            grdDetailResult.DataSource = Nothing
            Return
        End If

        ' Must run before the columns are built, because m_Max and the segment lists come from
        ' this tag.
        SetTag(m_oField.Alternatives.ItemByIndex(0).SubFields.ItemByIndex(m_SelectedRow.Index).StringTag)

        Dim i As Integer
        Dim iRowResult As Integer
        Dim iRows As Integer

        iRows = 3
        Dim fldName As String
        Dim fld As CscXDocSubField

        fldName = grdResult.Rows(m_SelectedRow.Index).Cells(0).Value
        ' Looked up by name rather than by position, so the name in column 0 must match a subfield
        ' name.
        fld = m_oField.Alternatives.ItemByIndex(0).SubFields.ItemByName(fldName)

        Dim oChars As CscXDocChars

        oChars = fld.Chars

        Dim ds As New DataSet

        ds.Tables.Add("T")
        Dim cols As DataColumnCollection
        cols = ds.Tables("T").Columns
        cols.Add(m_oResMgr.GetString("Description"), System.Type.GetType("System.String"), "")

        For i = 0 To m_Max - 1
            cols.Add(i.ToString, System.Type.GetType("System.String"), "")
        Next

        Dim rows As DataRowCollection
        Dim aRow() As String

        rows = ds.Tables("T").Rows

        ' Each row holds one empty value per result character, so every cell starts blank.
        ReDim aRow(strVotingResult.Length - 1)

        For iRowResult = 0 To iRows - 1
            For i = 0 To strVotingResult.Length - 1
                aRow(i) = ""
            Next
            rows.Add(aRow)
        Next


        grdDetailResult.DataSource = ds
        grdDetailResult.Update()
        grdDetailResult.UpdateData()
        grdDetailResult.DisplayLayout.Bands(0).Columns(0).CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        grdDetailResult.DisplayLayout.Bands(0).Columns(0).Header.Caption = m_oResMgr.GetString("Description")
        For i = 0 To m_Max - 1
            grdDetailResult.DisplayLayout.Bands(0).Columns(i + 1).CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
            grdDetailResult.DisplayLayout.Bands(0).Columns(i + 1).Header.Caption = ""
            grdDetailResult.DisplayLayout.Bands(0).Columns(i + 1).Width = 30
        Next

        ' Row 0 holds the voting result; rows 1 and 2 hold the two input locators.
        grdDetailResult.Rows(0).Cells(0).Value = m_oResMgr.GetString("Voting Result")

        If Not oChars Is Nothing Then
            'show voting result
            For i = 0 To strVotingResult.Length - 1
                ' One column per result character, so the field's Chars must contain at least as
                ' many items as the string length. A Conf of 0.875 shows as 87.50% in the tooltip.
                grdDetailResult.Rows(0).Cells(i + 1).Value = oChars(i).Text
                grdDetailResult.Rows(0).Cells(i + 1).ToolTipText = m_oResMgr.GetString("Confidence") & " " & (String.Format("{0:n}", oChars(i).Conf * 100)) & "%"

                ' Rejected characters are marked with a red background.
                If oChars(i).IsRejected Then
                    grdDetailResult.Rows(0).Cells(i + 1).Appearance.BackColor = Color.Red
                End If
            Next
        End If

        'show segments
        iRowResult = 1

        grdDetailResult.Rows(1).Cells(0).Value = m_oResMgr.GetString("Input Locator 1")
        grdDetailResult.Rows(2).Cells(0).Value = m_oResMgr.GetString("Input Locator 2")

        If Not oChars Is Nothing Then
            ' Each segment pair is written into the column where it starts, then the column moves
            ' on by the parent segment's char count. Parent counts of 3 and 2 put the segments in
            ' columns 1 and 4, with each child segment under its parent. Tooltips show the
            ' segment's ConfMin.
            For i = 0 To m_vecSeg1.Count - 1
                grdDetailResult.Rows(1).Cells(iRowResult).Value = m_vecSeg1(i).Text
                grdDetailResult.Rows(1).Cells(iRowResult).ToolTipText = m_oResMgr.GetString("Confidence") & " " & (String.Format("{0:n}", m_vecSeg1(i).ConfMin * 100)) & "%"
                grdDetailResult.Rows(2).Cells(iRowResult).Value = m_vecSeg2(i).Text
                grdDetailResult.Rows(2).Cells(iRowResult).ToolTipText = m_oResMgr.GetString("Confidence") & " " & (String.Format("{0:n}", m_vecSeg2(i).ConfMin * 100)) & "%"
                iRowResult += m_vecSeg1(i).Count
            Next
        End If

    End Sub

    ''' <summary>
    ''' Only the first selected row is shown; when the selection is empty the details stay
    ''' unchanged.
    ''' </summary>
    Private Sub grdResult_AfterSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles grdResult.AfterSelectChange

        If grdResult.Selected.Rows.Count >= 1 Then
            m_SelectedRow = grdResult.Selected.Rows(0)
            ShowDetailedResults()
        End If
    End Sub

End Class
