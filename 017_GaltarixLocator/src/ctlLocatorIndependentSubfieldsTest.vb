' Fills a tree grid with a locator field's results and keeps an external document viewer
' highlighting whatever row is selected. DisplayAlternatives stores the viewer and field, rebuilds
' the tree through FillAlternatives, then highlights. Caret moves and clicks call SelectItem,
' which picks the viewer's modes from the selected row's level and expansion state. DoHighlight
' then maps that row back to subfield and alternative indices through ItemData and parent rows.
' Init must configure the columns before any fill, and the viewer must be stored before selection
' events arrive, since SelectItem writes viewer properties directly.
Imports Galtarix.Cascade
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Infragistics.Win.Misc

''' <summary>
'''  Tree to display the locator and all its alternatives.
''' </summary>
Partial Public Class ctlLocatorIndependentSubfieldsTest

    ''' <summary>
    ''' Field currently shown; Clear resets it to Nothing, which makes DoHighlight do nothing and
    ''' suppresses tooltips.
    ''' </summary>
    Private _locatorField As CscXDocField
    Private _documentViewer As IDocumentViewer
    Private _HighlightAllAlternatives As Boolean
    ''' <summary>
    ''' Levels 1 to 3 are assigned explicitly in FillAlternatives; the results row gets no ItemLevel
    ''' and is treated as LEVEL_ROOT.
    ''' </summary>
    Private Const LEVEL_ROOT As Integer = 0
    Private Const LEVEL_SUBFIELD As Integer = 1
    Private Const LEVEL_ALTERNATIVE As Integer = 2
    Private Const LEVEL_INFO As Integer = 3

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HighlightAllAlternatives = True

        ' WinForms rejects a transparent BackColor unless SupportsTransparentBackColor is set, so
        ' this style must come before the next line.
        MyBase.SetStyle(ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
        Me.BackColor = Color.Transparent

    End Sub

    Public Property HighlightAllAlternatives() As Boolean
        Get
            Return _HighlightAllAlternatives
        End Get
        Set(ByVal value As Boolean)
            _HighlightAllAlternatives = value
        End Set
    End Property

    ''' <summary>
    ''' Drops the field and all rows but keeps the viewer reference.
    ''' </summary>
    Public Sub Clear()
        _locatorField = Nothing
        Tree_Alternatives.Clear()

    End Sub

    ''' <summary>
    ''' The viewer and field are stored before filling because FillAlternatives ends in SelectItem,
    ''' which reads both; the final DoHighlight passes gotoPage False, so the last page request
    ''' sends -1.
    ''' </summary>
    Public Sub DisplayAlternatives(ByVal oViewer As IDocumentViewer, ByVal cscLocatorDef As CscLocatorDef, ByVal cscLocatorField As CscXDocField)
        _documentViewer = oViewer
        _locatorField = cscLocatorField
        FillAlternatives(cscLocatorField, cscLocatorDef)
        Call DoHighlight(_locatorField, False)
    End Sub

    ''' <summary>
    ''' Defines three columns: subfield name with image, right-aligned confidence, and text;
    ''' FillAlternatives writes columns 1 and 2, so this must run first.
    ''' </summary>
    Public Sub Init()
        With Tree_Alternatives
            .ButtonStyle = Memphis.TreeGrid.ButtonStyleConstants.ltvwButtonLine
            .Columns = 3
            .RowColText = " "
            .AutoRespond = False
            .ColumnText(0) = My.Resources.ctlLocatorIndependentSubfieldsTest_lng.Col_Subfields
            .ColumnStyle(0) = Memphis.TreeGrid.TextStyleConstants.ltvwWithImageText
            .ColumnText(1) = My.Resources.ctlLocatorIndependentSubfieldsTest_lng.Col_Confidence
            .ColumnStyle(1) = Memphis.TreeGrid.TextStyleConstants.ltvwTextRight
            .ColumnText(2) = My.Resources.ctlLocatorIndependentSubfieldsTest_lng.Col_Text
            .NoFocusStyle = Memphis.TreeGrid.NoFocusStyleConstants.ltvwNoHighlight
            .RowHeaderAppearance = Memphis.TreeGrid.RowHeaderAppearanceConstants.ltvw3Dim
            .OpenEnded = True
            .ItemStyle = Memphis.TreeGrid.ItemStyleConstants.ltvwNoHorzLines
        End With

    End Sub

    ''' <summary>
    ''' Nesting comes only from ItemLevel set after each AddItem; subfield rows store subfield index
    ''' i in ItemData, alternative rows store alternative index j, and info rows store nothing, so
    ''' lookups climb to parents.
    ''' </summary>
    Private Sub FillAlternatives(ByVal locatorField As ICscXDocField, ByVal cscLocatorDef As ICscLocatorDef)
        Tree_Alternatives.BulkUpdate = True
        Tree_Alternatives.Clear()
        Dim nItem As Integer

        nItem = Tree_Alternatives.AddItem(My.Resources.ctlLocatorIndependentSubfieldsTest_lng.Results)
        ' One bold font is shared by the results row, subfield rows and best-alternative cells.
        Dim boldFont As Font = New Font(Control.DefaultFont, FontStyle.Bold)
        Tree_Alternatives.CellFont(nItem, 0) = boldFont

        ' Each alternative must hold at least SubFieldCount subfields, because subfield i is read
        ' by the definition's position.
        For i As Integer = 0 To cscLocatorDef.SubFieldCount - 1    'subfield
            Dim nItemSubField As Integer = Tree_Alternatives.AddItem(cscLocatorDef.SubFieldName(i))
            Tree_Alternatives.ItemLevel(nItemSubField) = LEVEL_SUBFIELD
            Tree_Alternatives.ItemData(nItemSubField) = i

            Tree_Alternatives.CellFont(nItemSubField, 0) = boldFont

            For j As Integer = 0 To locatorField.Alternatives.Count - 1 'field alternative
                Dim subField As ICscXDocSubField = locatorField.Alternatives.ItemByIndex(j).SubFields.ItemByIndex(i)
                ' Placeholders get no alternative or info row, so labels can skip numbers: if
                ' alternative 2 is a placeholder here, the rows read Alternative 1, Alternative 3.
                If Not subField.IsPlaceHolder Then
                    ' Alternative 0's values are copied onto the subfield row in bold; if that
                    ' alternative is a placeholder, the subfield row keeps empty confidence and
                    ' text.
                    If j = 0 Then
                        'display subfields best alternative
                        Tree_Alternatives.CellText(nItemSubField, 1) = (Math.Round(subField.Confidence * 100, 2)).ToString("0.00") & "%"
                        Tree_Alternatives.CellText(nItemSubField, 2) = subField.Text
                        Tree_Alternatives.CellFont(nItemSubField, 1) = boldFont
                        Tree_Alternatives.CellFont(nItemSubField, 2) = boldFont
                    End If
                    ' The label is 1-based while ItemData keeps the 0-based j used by
                    ' GetIndexOfAlternative.
                    Dim nItemAlternative As Integer = Tree_Alternatives.AddItem(String.Format(My.Resources.ctlLocatorIndependentSubfieldsTest_lng.Alternative, (j + 1).ToString))
                    Tree_Alternatives.ItemLevel(nItemAlternative) = LEVEL_ALTERNATIVE
                    Tree_Alternatives.CellText(nItemAlternative, 1) = (Math.Round(subField.Confidence * 100, 2)).ToString("0.00") & "%"
                    Tree_Alternatives.CellText(nItemAlternative, 2) = subField.Text
                    Tree_Alternatives.ItemData(nItemAlternative) = j

                    With subField.StateLogs
                        For m As Integer = 0 To .Count - 1
                            Dim oStateLog As CscXDocFieldStateLog = .Item(m)
                            Dim nItemInfo As Integer = Tree_Alternatives.AddItem(oStateLog.InfoText)
                            Tree_Alternatives.ItemLevel(nItemInfo) = LEVEL_INFO
                            ' Collapses the alternative row that owns these info rows, once per
                            ' info row.
                            Tree_Alternatives.Collapse(Tree_Alternatives.ParentItem(nItemInfo), False)
                        Next
                    End With

                    ' Subfield rows start collapsed, but only those with at least one
                    ' non-placeholder alternative.
                    Tree_Alternatives.Collapse(nItemSubField, False)

                End If
            Next
        Next
        Tree_Alternatives.BulkUpdate = False
        ' Runs after BulkUpdate ends so the widths measure the filled rows.
        SetTreeGridColumnWidth()
        If Tree_Alternatives.ListCount > 0 Then
            ' Selecting the results row makes the first highlight cover all subfields.
            Tree_Alternatives.ListIndex = 0
        End If
        SelectItem()
    End Sub

    ''' <summary>
    ''' ShowAllAlternatives is true for the results row, expanded or not, and for an expanded
    ''' subfield row; it is false for a collapsed subfield row and for all alternative and info
    ''' rows.
    ''' </summary>
    Private Sub SelectItem()
        'Select alternative in document viewer
        If Tree_Alternatives.ListIndex <> -1 Then
            If Tree_Alternatives.ItemExpand(Tree_Alternatives.ListIndex) Then
                _documentViewer.ShowAllAlternatives = Tree_Alternatives.ItemLevel(Tree_Alternatives.ListIndex) <= LEVEL_SUBFIELD
            Else
                _documentViewer.ShowAllAlternatives = Tree_Alternatives.ItemLevel(Tree_Alternatives.ListIndex) < LEVEL_SUBFIELD
            End If

            ' Only an expanded subfield row switches to lhmSubFieldAlternatives; subfield rows
            ' show confidence in zones, while all other rows show subfield names.
            If Tree_Alternatives.ItemLevel(Tree_Alternatives.ListIndex) = LEVEL_ROOT Then
                _documentViewer.LocatorHighlightMode = eLocatorHighlightMode.lhmAlternativeSubFields
                _documentViewer.ZoneInformation = IDocumentViewer.eZoneInformation.SubFieldName
            ElseIf Tree_Alternatives.ItemLevel(Tree_Alternatives.ListIndex) = LEVEL_SUBFIELD Then
                If Tree_Alternatives.ItemExpand(Tree_Alternatives.ListIndex) Then
                    _documentViewer.LocatorHighlightMode = eLocatorHighlightMode.lhmSubFieldAlternatives
                    _documentViewer.ZoneInformation = IDocumentViewer.eZoneInformation.Confidence
                Else
                    _documentViewer.LocatorHighlightMode = eLocatorHighlightMode.lhmAlternativeSubFields
                    _documentViewer.ZoneInformation = IDocumentViewer.eZoneInformation.Confidence
                End If
            Else
                _documentViewer.LocatorHighlightMode = eLocatorHighlightMode.lhmAlternativeSubFields
                _documentViewer.ZoneInformation = IDocumentViewer.eZoneInformation.SubFieldName
            End If
            Call DoHighlight(_locatorField, True)
        End If
    End Sub

    ''' <summary>
    ''' Does nothing without a viewer, a field or a selected row; otherwise it pushes locator,
    ''' subfield and alternative indices before requesting a page.
    ''' </summary>
    Private Sub DoHighlight(ByVal locatorField As ICscXDocField, ByVal gotoPage As Boolean)
        If Not _documentViewer Is Nothing AndAlso Not locatorField Is Nothing AndAlso Tree_Alternatives.ListIndex <> -1 Then
            _documentViewer.HighlightMode = eHighlightMode.hmLocator
            _documentViewer.CurrentLocatorIndex = locatorField.Index
            Dim nSub As Integer = GetIndexOfSubField()
            _documentViewer.CurrentAlternativeSubFieldIndex = nSub

            Dim nAlt As Integer = GetIndexOfAlternative()
            _documentViewer.CurrentAlternativeIndex = nAlt

            Dim pageIndex As Integer = -1
            ' Bounds checks keep nAlt and nSub inside the collections; any failure reading
            ' PageIndex is swallowed and leaves -1.
            If gotoPage AndAlso nAlt > -1 AndAlso nAlt < locatorField.Alternatives.Count AndAlso locatorField.Alternatives.ItemByIndex(nAlt).SubFields.Count > nSub And nSub > -1 Then
                Try
                    pageIndex = locatorField.Alternatives.ItemByIndex(nAlt).SubFields.ItemByIndex(nSub).PageIndex
                Catch
                End Try
            End If
            _documentViewer.DisplayXDocPage(pageIndex, False)

        End If

    End Sub

    ''' <summary>
    ''' Results and subfield rows map to alternative 0, the best one; info rows read the j stored on
    ''' their parent alternative row.
    ''' </summary>
    Private Function GetIndexOfAlternative() As Integer
        Dim index As Integer
        Dim ListIndex As Integer = Tree_Alternatives.ListIndex
        Dim itemLevel As Integer = Tree_Alternatives.ItemLevel(ListIndex)
        Select Case itemLevel
            Case LEVEL_ROOT
                index = 0
            Case LEVEL_SUBFIELD
                index = 0
            Case LEVEL_ALTERNATIVE
                index = Tree_Alternatives.ItemData(ListIndex)
            Case LEVEL_INFO
                index = Tree_Alternatives.ItemData(Tree_Alternatives.ParentItem(ListIndex))
        End Select
        Return index
    End Function

    ''' <summary>
    ''' Info rows climb two levels: an info row under Alternative 3 of subfield 1 goes up to its
    ''' alternative, then to the subfield, and returns 1.
    ''' </summary>
    Private Function GetIndexOfSubField() As Integer
        Dim index As Integer
        Dim ListIndex As Integer = Tree_Alternatives.ListIndex
        Dim itemLevel As Integer = Tree_Alternatives.ItemLevel(ListIndex)
        Select Case itemLevel
            Case LEVEL_ROOT
                index = Tree_Alternatives.ItemData(ListIndex)
            Case LEVEL_SUBFIELD
                index = Tree_Alternatives.ItemData(ListIndex)
            Case LEVEL_ALTERNATIVE
                index = Tree_Alternatives.ItemData(Tree_Alternatives.ParentItem(ListIndex))
            Case LEVEL_INFO
                index = Tree_Alternatives.ItemData(Tree_Alternatives.ParentItem(Tree_Alternatives.ParentItem(ListIndex)))
        End Select
        Return index
    End Function

    ''' <summary>
    ''' Columns 1 and up get their optimal width, and column 0 takes what remains minus 128.
    ''' Example: width 600 with columns of 80 and 150 gives column 0 a width of 242 and a horizontal
    ''' extent of 472.
    ''' </summary>
    Private Sub SetTreeGridColumnWidth()
        ' adjust column width
        Dim intColWidth As Integer
        ' Nothing assigned to an Integer is 0, so the sum starts at zero.
        Dim intColsWidth As Integer = Nothing

        'subfield column and other columns must be set using different values
        'if e.g. confidence column is set to 0, it doesn't get adjusted properly

        For i As Integer = 1 To Tree_Alternatives.Columns - 1
            Tree_Alternatives.MakeColumnOptimal(i)
            intColWidth = Tree_Alternatives.ColumnWidth(i)
            intColsWidth += intColWidth
        Next

        'subtract width of scrollbar if needed
        Tree_Alternatives.ColumnWidth(0) = Tree_Alternatives.Width - intColsWidth - 128
        'make sure the whole column 0 is visible
        intColWidth = Tree_Alternatives.ColumnWidth(0)
        intColsWidth += intColWidth
        Tree_Alternatives.HorizontalExtent = intColsWidth
    End Sub

    ''' <summary>
    ''' Keyboard moves re-sync the viewer the same way clicks do.
    ''' </summary>
    Private Sub Tree_Alternatives_CaretChange(ByVal sender As Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_CaretChangeEvent) Handles Tree_Alternatives.CaretChange
        SelectItem()
    End Sub

    Private Sub Tree_Alternatives_ItemClick(ByVal sender As Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemClickEvent) Handles Tree_Alternatives.ItemClick
        ' Only clicks on the expand button toggle the row; SelectItem runs afterwards because the
        ' expansion state changes ShowAllAlternatives and the highlight mode.
        If e.areaType = Memphis.TreeGrid.AreaTypeConstants.ltvwHotSpot Then
            If Tree_Alternatives.ItemExpand(e.index) Then
                Tree_Alternatives.Collapse(e.index, False)
            Else
                Tree_Alternatives.Expand(e.index, False, False)
            End If
        End If
        SelectItem()
    End Sub

    Private Sub Tree_Alternatives_ToolTipCell(ByVal sender As Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ToolTipCellEvent) Handles Tree_Alternatives.ToolTipCell
        ' Tooltips appear only while a field is displayed.
        If Not _locatorField Is Nothing Then
            e.text = Tree_Alternatives.ItemDataString(e.itemIndex)
        End If
    End Sub

End Class
