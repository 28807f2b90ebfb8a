Imports System.Globalization
Imports System.Reflection
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Memphis.TreeGrid

Partial Public Class ctlLocatorTest

  ' Current field
  Private m_oField As CscXDocField = Nothing
  ' Current Xdoc Viewer
  Private m_oViewer As IDocumentViewer
  ' At least one alternative is available
  Private m_bHaveResults As Boolean
  ' Highlight all altenatives together
  Private m_bHighlightAllAlternatives As Boolean
  ' Result is a Table
  Private m_bTables As Boolean
  ' Can sort columns
  Private m_sortable As Boolean
  ' Displaying page number
  Private m_showPageNumber As Boolean
  ' Index of column that columns sorting
  Private m_sortColumnIndex As Short
  ' Current sort type
  Private m_sortType As SortTypeConstants
  ' Descending image
  Private m_sortDownImage As Image = Nothing
  ' Ascending image
  Private m_sortUpImage As Image = Nothing
  ' Index of the last highlighted item
  Private _handledIndex As Integer = -1
  ' Subfield columns are displayed
  Private m_bSubFields As Boolean

  Public Sub New()

    ' This call is required by the Windows Form Designer.
    InitializeComponent()
    m_bHighlightAllAlternatives = True

    ' Add any initialization after the InitializeComponent() call.
    Me.SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint, True)
    ' A transparent BackColor is accepted only once SupportsTransparentBackColor is set. Otherwise
    ' Windows Forms throws.
    Me.BackColor = Color.Transparent
  End Sub

  ''' <summary>
  ''' Clears the window.
  ''' </summary>
  ''' <param name="oLocatorDef"></param>
  ''' <remarks></remarks>
  Public Sub Clear(ByVal oLocatorDef As CscLocatorDef)
    m_oField = Nothing
    InitTreeGrid(oLocatorDef)
  End Sub


  ''' <summary>
  ''' Shows alternatives for selected location.
  ''' </summary>
  ''' <param name="oViewer"></param>
  ''' <param name="oLocatorDef"></param>
  ''' <param name="oField"></param>
  ''' <remarks></remarks>
  Public Sub DisplayAlternatives(ByVal oViewer As IDocumentViewer, ByVal oLocatorDef As CscLocatorDef, _
    ByVal oField As CscXDocField)

    ' Store current field in a member variable:
    m_oViewer = oViewer
    m_oField = oField
    m_bTables = False
    ' If there is no locator method, the field is treated as not a table.
    If oLocatorDef.LocatorMethod IsNot Nothing Then
      m_bTables = (oLocatorDef.LocatorMethod.RequiredFieldType = CscExtractionFieldType.Table)
    End If

    ' Page number column will be show if there are no alternatives without page index
    m_showPageNumber = True
    ' Any alternative without a page hides the page column.
    For index As Integer = 0 To oField.Alternatives.Count - 1
      If oField.Alternatives.ItemByIndex(index).PageIndex = -1 Then
        m_showPageNumber = False
      End If
    Next

    ' Initialize the TreeGrid
    InitTreeGrid(oLocatorDef)

    ' Load the XDoc field's alternatives into the TreeGrid:
    FillAlternatives(oField, oLocatorDef)
    If (m_bHaveResults) Then
      ' Highlight the first row without changing the page.
      DoHighlight(0, False)
    Else
      DoHighlight(-1, False)
    End If
  End Sub


  ''' <summary>
  '''  Tells us whether or not to highlight all alternatives
  '''  together.
  ''' </summary>
  ''' <value>True if all alternatives should be highlighted 
  ''' together.</value>
  ''' <remarks></remarks>
  Public Property HighlightAllAlternatives() As Boolean
    Get
      Return m_bHighlightAllAlternatives
    End Get
    Set(ByVal value As Boolean)
      m_bHighlightAllAlternatives = value
    End Set
  End Property


  ''' <summary>
  ''' Sets up the TreeGrid before we fill it.
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub InitTreeGrid(ByVal LocatorDef As CscLocatorDef)

    Tree_Alternatives.Clear()
    Dim imageStream As System.IO.Stream
    Dim nIndex As Integer
    ' Sort images are loaded once and kept for the lifetime of the control
    If m_sortDownImage Is Nothing Then
      ' Sort down image for probably load
      imageStream = Me.GetType().Module.Assembly.GetManifestResourceStream(Me.GetType(), "Sort.Down.png")
      m_sortDownImage = Image.FromStream(imageStream)
    End If
    If m_sortUpImage Is Nothing Then
      ' Sort up image for probably load
      imageStream = Me.GetType().Module.Assembly.GetManifestResourceStream(Me.GetType(), "Sort.Up.png")
      m_sortUpImage = Image.FromStream(imageStream)
    End If

    m_bHaveResults = False
    _handledIndex = -1

    ' We don't want to see the little caret at the start of each row:
    Tree_Alternatives.RowColText = " "
    ' With no locator, only the headers are set. The sort state, open-ended mode and scroll extent
    ' are left as they were.
    If (LocatorDef Is Nothing) Then
      ' Clear does not reset m_bTables, so this uses the value from the last DisplayAlternatives
      ' call.
      If m_bTables Then
        Tree_Alternatives.Columns = 2
        Tree_Alternatives.ColumnText(0) = My.Resources.ctlLocatorTest_lng.RowCount
        Tree_Alternatives.ColumnText(1) = My.Resources.ctlLocatorTest_lng.LocatorName
      Else
        ' No Locator Selected - Configure in order to set the field alternatives
        Tree_Alternatives.Columns = 3
        Tree_Alternatives.ColumnText(0) = My.Resources.ctlLocatorTest_lng.Confidence
        Tree_Alternatives.ColumnText(1) = My.Resources.ctlLocatorTest_lng.PageIndex
        Tree_Alternatives.ColumnText(2) = My.Resources.ctlLocatorTest_lng.Text
      End If
      Return
    End If
    ' Sorting is allowed only when every alternative has a page index. A single alternative with
    ' PageIndex -1 turns off both the page column and sorting.
    m_sortable = m_showPageNumber
    m_bSubFields = (LocatorDef.SubFieldCount > 0)
    m_sortColumnIndex = 0
    m_sortType = SortTypeConstants.SortTypeAscending
    Tree_Alternatives.NoFocusStyle = NoFocusStyleConstants.SolidGrayNoFocusStyle
    If m_sortable Then
      Tree_Alternatives.ColHeaderAppearance = HeaderAppearanceConstants.Flat3DHeaderAppearance
    Else
      Tree_Alternatives.ColHeaderAppearance = HeaderAppearanceConstants.NoHeaderAppearance
      ' This uses the column count from the previous fill, to remove arrows left over from earlier
      ' sorting.
      For nIndex = 0 To Tree_Alternatives.Columns - 1
          Tree_Alternatives.ColumnPicture(CShort(nIndex)) = Nothing
      Next
    End If

    ' Before we show the alternative results, we need to display column headers
    ' with the names of the subfields and the field itself.
    If LocatorDef.SubFieldCount > 0 Then
      ' At least one subfield exists -- there must have been a parse pattern. Create columns
      ' for each subfield.
      Tree_Alternatives.Columns = CType(1 + LocatorDef.SubFieldCount, Short)
      Dim subFieldCount As Integer = LocatorDef.SubFieldCount
      Tree_Alternatives.ColumnText(0) = My.Resources.ctlLocatorTest_lng.Confidence
      For index As Integer = 0 To subFieldCount - 1
        Tree_Alternatives.ColumnText(CShort(1 + index)) = LocatorDef.SubFieldName(index)
      Next
    ElseIf m_bTables Then
      Tree_Alternatives.Columns = 2
      Tree_Alternatives.ColumnText(0) = My.Resources.ctlLocatorTest_lng.RowCount
      Tree_Alternatives.ColumnText(1) = My.Resources.ctlLocatorTest_lng.LocatorName
    Else
      ' We will show up to three columns: The field's confidence, sometimes the
      ' page index, and the text.
      Tree_Alternatives.Columns = 2
      Tree_Alternatives.ColumnText(0) = My.Resources.ctlLocatorTest_lng.Confidence
      If m_showPageNumber Then
        Tree_Alternatives.Columns = 3
        Tree_Alternatives.ColumnText(1) = My.Resources.ctlLocatorTest_lng.PageIndex
        Tree_Alternatives.ColumnText(2) = My.Resources.ctlLocatorTest_lng.Text
      Else
        Tree_Alternatives.ColumnText(1) = My.Resources.ctlLocatorTest_lng.Text
      End If
    End If

    ' Prepare remaining columns:
    Tree_Alternatives.OpenEnded = True
    UpdateHorizontalScrollBar()
  End Sub

  ''' <summary>
  '''  Adjusts the column width so that the optimum width is used
  '''  for the widest alternative. Prevents truncation.
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub UpdateHorizontalScrollBar()
    Dim cycleWidth As Integer
    Dim scrollExtent As Integer = 0
    For index As Integer = 0 To Tree_Alternatives.Columns - 1
      Tree_Alternatives.MakeColumnOptimal(CType(index, Short))
      cycleWidth = CInt(Tree_Alternatives.ColumnWidth(CType(index, Short)))
      scrollExtent += cycleWidth
    Next
    ' The scroll range is the sum of the optimal column widths, e.g. 60 + 40 + 200 = 300.
    Tree_Alternatives.HorizontalExtent = scrollExtent
  End Sub

  ''' <summary>
  '''  Fills the TreeGrid with XDoc's alternatives.
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub FillAlternatives(ByVal oField As CscXDocField, _
    ByVal oLocDef As CscLocatorDef)

    Tree_Alternatives.BulkUpdate = True
    Dim index As Integer
    Dim countOfAlternatives As Integer = oField.Alternatives.Count
    If m_bTables Then
      For index = 0 To countOfAlternatives - 1
        Dim alternative As CscXDocFieldAlternative = oField.Alternatives.ItemByIndex(index)
        ' For tables, column 0 shows the number of rows in the table.
        Dim row As Integer = Tree_Alternatives.AddItem(alternative.Table.Rows.Count.ToString())
        ' The first state log's info text goes into the locator name column.
        Tree_Alternatives.CellText(row, 1) = CType(alternative.StateLogs(0), CscXDocFieldStateLog).InfoText
        Tree_Alternatives.ItemData(row) = index
      Next index
      ' Each element of the AlternativeCollection corresponds to an alternative that
      ' was found by the locator. Render those alternatives on a subfield by subfield
      ' basis, displaying the closest match that each subfield located.
    Else

      For index = 0 To countOfAlternatives - 1
        Dim alternative As CscXDocFieldAlternative = oField.Alternatives.ItemByIndex(index)
        Dim rowIndex As Integer = Tree_Alternatives.AddItem( _
          (alternative.Confidence * 100).ToString("0.00") + " %")
        Dim subFieldCount As Integer = alternative.SubFields.Count
        If subFieldCount = 0 Then
          If m_showPageNumber Then
            ' PageIndex is zero-based and shown one-based, e.g. 0 is shown as "1".
            Tree_Alternatives.CellText(rowIndex, 1) = (alternative.PageIndex + 1).ToString()
            Tree_Alternatives.CellText(rowIndex, 2) = alternative.Text
          Else
            Tree_Alternatives.CellText(rowIndex, 1) = alternative.Text
          End If
        Else
          ' Never write more subfields than there are columns. Extra subfields on an alternative
          ' are dropped.
          If subFieldCount > oLocDef.SubFieldCount Then
            subFieldCount = oLocDef.SubFieldCount
          End If
          For i As Integer = 0 To subFieldCount - 1
            Tree_Alternatives.CellText(rowIndex, CShort(1 + i)) = alternative.SubFields.ItemByIndex(i).Text
          Next
        End If
        ' Store the row's original position in the alternatives collection. DoHighlight reads it
        ' back to find the right alternative once sorting has moved the rows.
        Tree_Alternatives.ItemData(rowIndex) = rowIndex
        ' The source is matched without regard to case. Any other source gives no tooltip.
        If Not String.IsNullOrEmpty(alternative.BarcodeSource) Then
          If alternative.BarcodeSource.ToLowerInvariant().Equals("finereader") Then
            Tree_Alternatives.ItemDataString(rowIndex) = My.Resources.ctlLocatorTest_lng.Tooltip_FineReader_BarcodeSource
          ElseIf alternative.BarcodeSource.ToLowerInvariant().Equals("enhancedbarcode") Then
            Tree_Alternatives.ItemDataString(rowIndex) = My.Resources.ctlLocatorTest_lng.Tooltip_EBC_BarcodeSource
          End If
        End If
        If alternative.KBDocumentIndex > -1 Then
          Dim kbName As String
          Dim fileName As String
          ' Without a knowledge base name, fall back to the training file name, and then to the
          ' document index.
          If alternative.KBName.Length = 0 Then
            ' PG-1532
            kbName = alternative.TrainingFileName
            If Len(kbName) = 0 Then
              kbName = alternative.KBDocumentIndex.ToString()
              Tree_Alternatives.ItemDataString(rowIndex) = String.Format(My.Resources.ctlLocatorTest_lng.TOOLTP_TrainingDocFoundAlternative2, kbName)
            Else
              Tree_Alternatives.ItemDataString(rowIndex) = String.Format(My.Resources.ctlLocatorTest_lng.TOOLTP_TrainingDocFoundAlternative, kbName)
            End If
          Else
            kbName = alternative.KBName
            If (alternative.TrainingFileName.Length > 0) Then
              fileName = alternative.TrainingFileName
            Else
              fileName = alternative.KBDocumentIndex.ToString()
            End If
            Tree_Alternatives.ItemDataString(rowIndex) = kbName
            ' PG-1534
            Tree_Alternatives.ItemDataString(rowIndex) = String.Format(My.Resources.ctlLocatorTest_lng.TOOLTP_KBFoundAlternative, fileName, kbName)
          End If
        End If
      Next index
    End If
    If countOfAlternatives > 0 Then
      m_bHaveResults = True
    End If
    Tree_Alternatives.MakeRowHeaderOptimal()
    If m_sortable Then
      ' The first display is sorted by confidence, highest first.
      Sort(0, SortTypeConstants.SortTypeDescending)
    Else
      UpdateHorizontalScrollBar()
    End If
    Tree_Alternatives.BulkUpdate = False
  End Sub

  ''' <summary>
  ''' Sort highlighting fields by column and type
  ''' </summary>
  ''' <param name="columnIndex"></param>
  ''' <param name="sortType"></param>
  ''' <remarks></remarks>
  Private Sub Sort(ByVal columnIndex As Short, _
      Optional ByVal sortType As SortTypeConstants? = Nothing)

    If Not m_sortable Then
      Return
    End If

    ' No explicit sort type means a header click. Clicking the same column again flips the
    ' direction, and a different column starts descending.
    If sortType Is Nothing Then
      ' Called to change sort type to another for same column
      If m_sortColumnIndex = columnIndex Then
        ' Change sorting type
        If m_sortType = SortTypeConstants.SortTypeDescending Then
          m_sortType = SortTypeConstants.SortTypeAscending
        Else
          m_sortType = SortTypeConstants.SortTypeDescending
        End If
      Else
        ' Set sort = descending for other column
        m_sortType = SortTypeConstants.SortTypeDescending
      End If
    Else
      m_sortType = CType(sortType, SortTypeConstants)
    End If

    ' Column index for sort
    m_sortColumnIndex = columnIndex

    Dim sortImage As Image = Nothing
    Select Case m_sortType
      Case SortTypeConstants.SortTypeAscending
        sortImage = m_sortUpImage
      ' The custom sort type also gets the down arrow.
      Case Else   ' SortTypeConstants.SortTypeDescending, SortTypeConstants.SortTypeCustom
        sortImage = m_sortDownImage
    End Select

    ' Only the sorted column shows an arrow, and the arrows on all other columns are cleared.
    For nIndex As Short = 0 To Tree_Alternatives.Columns - 1
      If nIndex = columnIndex Then
        ' Set sort image
        Tree_Alternatives.ColumnPicture(columnIndex) = sortImage
        Tree_Alternatives.ColumnPictureAlign(columnIndex) = AlignConstants.CenterRightAlign
      Else
        Tree_Alternatives.ColumnPicture(nIndex) = Nothing
      End If
    Next

    ' Sort
    Tree_Alternatives.SortDependents(-1, columnIndex, SortTypeConstants.SortTypeCustom)

    ' Reset last selected item
    _handledIndex = -1

    ' Recalculate the widths because the header arrow changes how wide the optimal column is.
    UpdateHorizontalScrollBar()
  End Sub


  ''' <summary>
  ''' Highlights the current alternative.
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub DoHighlight(ByVal AltIndex As Integer, ByVal bGotoPage As Boolean)

    Dim index As Integer
    Dim page As Integer

    ' Avoid a crash when we get into Remark mode very soon after we
    ' entered Locator Test mode.
    If m_oViewer IsNot Nothing AndAlso (m_oField IsNot Nothing) Then
      ' When sorting is on, the displayed row no longer matches the alternative's index, so map it
      ' through ItemData. A value of -1 means nothing is selected and is passed on unchanged.
      Dim alternativeIndex As Integer = If(m_sortable And AltIndex >= 0, Tree_Alternatives.ItemData(AltIndex), AltIndex)
      If m_bTables = True Then
        m_oViewer.HighlightMode = eHighlightMode.hmLocatorTable
      Else
        m_oViewer.HighlightMode = eHighlightMode.hmLocator
      End If
      m_oViewer.CurrentLocatorIndex = m_oField.Index
      m_oViewer.CurrentAlternativeIndex = alternativeIndex
      m_oViewer.ShowAllAlternatives = m_bHighlightAllAlternatives

      ' Display the page the currently selected alternative was found on:
      index = -1
      If bGotoPage = True Then
        ' Only look up a page for a valid alternative. Any failure inside the Try leaves index at
        ' -1.
        If (alternativeIndex < m_oField.Alternatives.Count And alternativeIndex > -1) Then
          Try
            If m_bTables = True Then
              ' A table alternative is shown starting from the first page of its table.
              index = m_oField.Alternatives.ItemByIndex(alternativeIndex).Table.StartPage
            Else
              page = m_oField.Alternatives.ItemByIndex(alternativeIndex).PageIndex
              index = page
              ' If the alternative has no page of its own, fall back to the page of its first
              ' subfield.
              If page = -1 AndAlso m_oField.Alternatives.ItemByIndex(alternativeIndex).SubFields.Count > 0 Then
                index = m_oField.Alternatives.ItemByIndex(alternativeIndex).SubFields.ItemByIndex(0).PageIndex
              End If
            End If
          Catch
          End Try
        End If
      End If
      ' The page index stays -1 when bGotoPage is False or no page could be found.
      m_oViewer.DisplayXDocPage(index, False)
    End If
  End Sub

  ''' <summary>
  ''' User clicks an item in the control.  Highlight the location
  ''' of this alternative.
  ''' </summary>
  Private Sub Tree_Alternatives_CaretChange(sender As System.Object, e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_CaretChangeEvent) Handles Tree_Alternatives.CaretChange
    DoHighlighting(e.index)
  End Sub

  Private Sub Tree_Alternatives_ItemClick(sender As System.Object, e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemClickEvent) Handles Tree_Alternatives.ItemClick
    ' A negative item index with a valid column is treated as a header click.
    If e.index >= 0 Then
      DoHighlighting(e.index)
    ElseIf e.colNum >= 0 Then
      Sort(e.colNum)
    End If
  End Sub

  ''' <summary>
  ''' Highlight selected item
  ''' </summary>
  ''' <param name="index"></param>
  ''' <remarks></remarks>
  Private Sub DoHighlighting(ByVal index As Integer)
    ' Skip the highlight if this row was already handled, because CaretChange and ItemClick can
    ' both report the same row. Sort resets _handledIndex to -1, since after reordering the same
    ' row index points to a different alternative.
    If m_bHaveResults AndAlso Not _handledIndex.Equals(index) Then
      DoHighlight(index, True)
      _handledIndex = index
    End If
  End Sub


  ''' <summary>
  ''' Return tooltip for cell
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub Tree_Alternatives_ToolTipCell(sender As System.Object, e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ToolTipCellEvent) Handles Tree_Alternatives.ToolTipCell

    If m_oField Is Nothing Then
      Return
    End If

    ' Set ToolTip as barcode source
    e.text = Tree_Alternatives.ItemDataString(e.itemIndex)

    ' When sorting is on, map the displayed row to the alternative's index through ItemData.
    Dim alternativeIndex As Integer = If(m_sortable, Tree_Alternatives.ItemData(e.itemIndex), e.itemIndex)

    ' Set ToolTip as confidence
    If e.column > 0 AndAlso m_oField.Alternatives.ItemByIndex(alternativeIndex).SubFields.Count >= e.column Then

      ' Column 0 is confidence, so cell column n maps to subfield n - 1.
      Dim subField As CscXDocSubField = m_oField.Alternatives.ItemByIndex(alternativeIndex).SubFields.ItemByIndex(e.column - 1)
      Dim confidence As Double
      ' Database locators report the subfield's own confidence, not the combined one.
      If m_oField.LocatorType.ToLower() = "database" Then
        confidence = subField.IndividualConfidence
      Else
        confidence = subField.Confidence
      End If
      ' The percent format multiplies by 100, e.g. 0.8734 becomes "87.34 %".
      Dim confidenceText As String = confidence.ToString("0.00 %")

      e.text = confidenceText
    End If
  End Sub


  ''' <summary>
  ''' Compare cells of columns
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub Tree_Alternatives_SortCompare(sender As System.Object, e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_SortCompareEvent) Handles Tree_Alternatives.SortCompare

    ' PG-1537
    e.retVal = 0

    ' Column 1 holds page numbers only when neither subfields nor tables are displayed.
    Select Case If(m_sortColumnIndex = 1 AndAlso (m_bTables OrElse m_bSubFields), -1S, m_sortColumnIndex)
      Case 0
        ' First column, confidence
        Dim confidence1, confidence2 As Single
        ' The cell text is like "87.34 %". TrimEnd leaves "87.34 ", and NumberStyles.Any accepts
        ' the trailing space. If parsing fails, the value is 0.
        Single.TryParse(e.stringVal1.TrimEnd("%"c), NumberStyles.Any, CultureInfo.InvariantCulture, confidence1)
        Single.TryParse(e.stringVal2.TrimEnd("%"c), NumberStyles.Any, CultureInfo.InvariantCulture, confidence2)

        If confidence1 > confidence2 Then
          e.retVal = 1
        ElseIf confidence2 > confidence1 Then
          e.retVal = -1
        End If

      Case 1
        ' Second column, page index
        Dim pageNumber1, pageNumber2 As Integer
        ' Page cells show one-based numbers. Text that cannot be parsed compares as 0.
        Integer.TryParse(e.stringVal1, NumberStyles.Any, CultureInfo.InvariantCulture, pageNumber1)
        Integer.TryParse(e.stringVal2, NumberStyles.Any, CultureInfo.InvariantCulture, pageNumber2)

        If pageNumber1 > pageNumber2 Then
          e.retVal = 1
        ElseIf pageNumber2 > pageNumber1 Then
          e.retVal = -1
        End If

      Case Else
        ' Columns text
        If e.stringVal1 > e.stringVal2 Then
          e.retVal = 1
        ElseIf e.stringVal2 > e.stringVal1 Then
          e.retVal = -1
        End If
    End Select

    ' Invert if SortType is descending
    If m_sortType = SortTypeConstants.SortTypeDescending Then
      ' The grid is given a custom sort, so direction is handled here. Descending simply negates
      ' the ascending result.
      e.retVal *= -1
    End If
  End Sub

End Class
