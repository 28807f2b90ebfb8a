' A user control that lists a locator field's alternatives in a tree grid and steers a document
' viewer to highlight them. DisplayAlternatives stores the viewer and field and sets table mode
' from the locator's required field type. It then rebuilds the columns in InitTreeGrid, adds one
' row per alternative in FillAlternatives, and highlights the first alternative, or none. Clicking
' a row or moving the caret goes through DoHighlighting to DoHighlight, which sets the viewer's
' mode and indices and shows the alternative's page. The tooltip handler reads the per-row text
' saved during the fill, or a sub-field's confidence.
Imports Galtarix.Cascade
Imports Galtarix.Memphis.TreeGrid

Public Class ctlLocatorTestMultiLine

    ''' <summary>
    ''' Field whose alternatives are listed; Clear sets it to Nothing, and then DoHighlight and the
    ''' tooltip handler return at once.
    ''' </summary>
    Private m_oField As Galtarix.Cascade.XDoc.CscXDocField

    Private m_oViewer As IDocumentViewer
    ''' <summary>
    ''' True once FillAlternatives has added at least one row; InitTreeGrid resets it, and
    ''' DoHighlighting ignores selections while it is False.
    ''' </summary>
    Private m_bHaveResults As Boolean

    ''' <summary>
    ''' Copied to the viewer's ShowAllAlternatives on every highlight; the constructor makes it
    ''' True.
    ''' </summary>
    Private m_bHighlightAllAlternatives As Boolean
    ''' <summary>
    ''' Table mode is set only in DisplayAlternatives, so Clear builds its headers from whatever
    ''' mode the last display left.
    ''' </summary>
    Private m_bTables As Boolean

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_bHighlightAllAlternatives = True
        ' WinForms only accepts a transparent BackColor when SupportsTransparentBackColor is set,
        ' so this must come before the next line.
        SetStyle(ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
        BackColor = Color.Transparent

    End Sub

    ''' <summary>
    ''' The viewer reference is kept; only the field is dropped and the grid is rebuilt empty.
    ''' </summary>
    Public Sub Clear(ByVal oLocatorDef As Project.CscLocatorDef)
        m_oField = Nothing
        InitTreeGrid(oLocatorDef)
    End Sub

    Public Sub DisplayAlternatives(ByVal oViewer As IDocumentViewer, ByVal oLocatorDef As Project.CscLocatorDef, ByVal oField As XDoc.CscXDocField)

        m_oViewer = oViewer
        m_oField = oField

        m_bTables = False
        ' A locator with no method counts as non-table.
        If oLocatorDef.LocatorMethod IsNot Nothing AndAlso (oLocatorDef.LocatorMethod.RequiredFieldType = XDoc.CscExtractionFieldType.eCscFieldTypeTable) Then
            m_bTables = True
        End If

        ' Must follow the m_bTables assignment, because InitTreeGrid picks its column headers from
        ' it.
        InitTreeGrid(oLocatorDef)

        FillAlternatives(oField, oLocatorDef)

        ' DoHighlight is called directly, so _handledIndex stays -1 and a later click on row 0
        ' still highlights it and moves to its page.
        If m_bHaveResults Then
            DoHighlight(0, False)
        Else
            DoHighlight(-1, False)
        End If

    End Sub
    Public Property HighlightAllAlternatives() As Boolean
        'when docs have many pages(profile application) this option can be used 
        '-> only the resulting highlights of the current page will be displayed
        Get
            Return m_bHighlightAllAlternatives
        End Get
        Set(ByVal Value As Boolean)
            m_bHighlightAllAlternatives = Value
        End Set
    End Property

    ''' <summary>
    ''' Empties the grid and sets up the columns: two fixed columns when there is no definition,
    ''' otherwise column 0 plus one column per defined sub-field.
    ''' </summary>
    Private Sub InitTreeGrid(ByVal LocatorDef As Project.CscLocatorDef)

        Tree_Alternatives.Clear()

        m_bHaveResults = False
        ' Reset so that the first selection after a rebuild is never mistaken for the one already
        ' handled.
        _handledIndex = -1

        Tree_Alternatives.RowColText = " "
        Tree_Alternatives.ItemStyle = ItemStyleConstants.MPS_HOTTREKKING
        Tree_Alternatives.ItemLines = 5

        If LocatorDef Is Nothing Then

            Tree_Alternatives.Columns = 2
            If m_bTables Then
                Tree_Alternatives.ColumnText(0) = My.Resources.ctlLocatorTest_lng.RowCount
                Tree_Alternatives.ColumnText(1) = My.Resources.ctlLocatorTest_lng.LocatorName
            Else
                Tree_Alternatives.ColumnText(0) = My.Resources.ctlLocatorTest_lng.Confidence
                Tree_Alternatives.ColumnText(1) = My.Resources.ctlLocatorTest_lng.Text
            End If

        Else

            Tree_Alternatives.NoFocusStyle = NoFocusStyleConstants.MPS_HOTTREKKING

            Dim n As Integer
            Dim nWidth, nHor As Integer

            If LocatorDef.SubFieldCount > 0 Then
                ' For example, three sub-fields give four columns: column 0 for confidence or row
                ' count, columns 1 to 3 for the sub-field names.
                Tree_Alternatives.Columns = 1 + LocatorDef.SubFieldCount
                For n = 0 To LocatorDef.SubFieldCount - 1

                    Tree_Alternatives.ColumnText(n + 1) = LocatorDef.SubFieldName(n)
                    Tree_Alternatives.ColumnTextStyle(n + 1) = TextStyleConstants.MPS_TEXTOFF Or TextStyleConstants.MPS_TEXTCENTER

                Next
            Else

                Tree_Alternatives.Columns = 2

                If m_bTables Then
                    Tree_Alternatives.ColumnText(1) = My.Resources.ctlLocatorTest_lng.LocatorName
                Else
                    Tree_Alternatives.ColumnText(1) = My.Resources.ctlLocatorTest_lng.Text
                End If

            End If

            If m_bTables Then
                Tree_Alternatives.ColumnText(0) = My.Resources.ctlLocatorTest_lng.RowCount
            Else
                Tree_Alternatives.ColumnText(0) = My.Resources.ctlLocatorTest_lng.Confidence
            End If

            Tree_Alternatives.OpenEnded = True

            ' The scroll extent is the sum of the optimal widths; widths 60 and 120 give 180.
            nHor = 0
            For n = 0 To Tree_Alternatives.Columns - 1

                Tree_Alternatives.MakeColumnOptimal(n)
                nWidth = Tree_Alternatives.ColumnWidth(n)
                nHor = nHor + nWidth

            Next

            Tree_Alternatives.HorizontalExtent = nHor

        End If

    End Sub

    ''' <summary>
    ''' Rows are added in alternative order right after InitTreeGrid, so the tooltip handler and
    ''' DoHighlight can use a row index as the alternative index.
    ''' </summary>
    Private Sub FillAlternatives(ByVal oField As XDoc.CscXDocField, ByVal oLocDef As Project.CscLocatorDef)

        Tree_Alternatives.BulkUpdate = True

        Dim n, nAlternatives As Integer
        Dim nIndex, nRow, nWidth, nHor As Integer
        Dim oAlternative As XDoc.CscXDocFieldAlternative
        Dim oSubField As XDoc.CscXDocSubField

        Dim sTmp, sKB As String
        Dim nConVal As Double

        nAlternatives = oField.Alternatives.Count

        If m_bTables Then

            Dim nRows As Integer

            For n = 0 To nAlternatives - 1

                oAlternative = oField.Alternatives.ItemByIndex(n)
                nRows = oAlternative.Table.Rows.Count
                ' In table mode the row header holds the table's row count, and column 1 holds the
                ' first state log's text, so each table alternative needs at least one log entry.
                nRow = Tree_Alternatives.AddItem(nRows.ToString)

                Tree_Alternatives.CellText(nRow, 1) = oAlternative.StateLogs(0).InfoText


            Next

        Else

            Dim nAltSubFields As Integer

            For n = 0 To nAlternatives - 1

                oAlternative = oField.Alternatives.ItemByIndex(n)

                ' Confidence is a fraction; 0.8734 becomes 87.34 and is shown as "87.34 %".
                nConVal = oAlternative.Confidence * 100
                nRow = Tree_Alternatives.AddItem(nConVal.ToString("0.00") & " %")

                nAltSubFields = oAlternative.SubFields.Count

                If nAltSubFields = 0 Then

                    Tree_Alternatives.CellText(nRow, 1) = oAlternative.Text

                Else

                    ' Keeps cells within the defined columns: an alternative with five sub-fields
                    ' under a three-sub-field locator shows only its first three.
                    If nAltSubFields > oLocDef.SubFieldCount Then
                        nAltSubFields = oLocDef.SubFieldCount
                    End If

                    For nIndex = 0 To nAltSubFields - 1

                        oSubField = oAlternative.SubFields.ItemByIndex(nIndex)
                        Tree_Alternatives.CellText(nRow, nIndex + 1) = oSubField.Text
                        Tree_Alternatives.ColumnTextStyle(nIndex + 1) = TextStyleConstants.MPS_TEXTOFF Or TextStyleConstants.MPS_TEXTCENTER

                    Next

                End If

                'training doc name / KB name
                If oAlternative.KBDocumentIndex > -1 Then

                    ' With no KB name the tooltip names the training file, or, when that is empty,
                    ' the KB document index.
                    If oAlternative.KBName.Length = 0 Then

                        'not the nicest way to determine if in workgroup mode...
                        sTmp = oAlternative.TrainingFileName

                        If Len(sTmp) = 0 Then
                            sKB = (oAlternative.KBDocumentIndex).ToString
                            Tree_Alternatives.ItemDataString(nRow) = String.Format(My.Resources.ctlLocatorTest_lng.TOOLTP_TrainingDocFoundAlternative2, sKB)
                        Else
                            Tree_Alternatives.ItemDataString(nRow) = String.Format(My.Resources.ctlLocatorTest_lng.TOOLTP_TrainingDocFoundAlternative, sTmp)
                        End If

                    Else

                        ' With a KB name the tooltip combines the training file name, or the
                        ' document index, with the KB name.
                        sKB = oAlternative.KBName

                        If oAlternative.TrainingFileName.Length > 0 Then
                            sTmp = oAlternative.TrainingFileName
                        Else
                            sTmp = oAlternative.KBDocumentIndex.ToString
                        End If

                        Tree_Alternatives.ItemDataString(nRow) = oAlternative.KBName
                        Tree_Alternatives.ItemDataString(nRow) = String.Format(My.Resources.ctlLocatorTest_lng.TOOLTP_KBFoundAlternative, sTmp, sKB)
                    End If

                End If

            Next

        End If

        If nAlternatives > 0 Then m_bHaveResults = True

        ' Widths are measured again after filling, because cell text can now be wider than the
        ' headers.
        Tree_Alternatives.MakeRowHeaderOptimal()

        nHor = 0

        For n = 0 To Tree_Alternatives.Columns - 1

            Tree_Alternatives.MakeColumnOptimal(n)
            nWidth = Tree_Alternatives.ColumnWidth(n)
            nHor = nHor + nWidth

        Next

        Tree_Alternatives.HorizontalExtent = nHor

        Tree_Alternatives.BulkUpdate = False

    End Sub

    ''' <summary>
    ''' Shows the alternative at AltIndex, where -1 means none. A page is looked up only when
    ''' bGotoPage is set and the index is in range; otherwise -1 is passed to DisplayXDocPage.
    ''' </summary>
    Private Sub DoHighlight(ByVal AltIndex As Integer, ByVal bGotoPage As Boolean)

        If (m_oViewer Is Nothing OrElse m_oField Is Nothing) Then Return

        If m_bTables Then
            m_oViewer.HighlightMode = eHighlightMode.hmLocatorTable
        Else
            m_oViewer.HighlightMode = eHighlightMode.hmLocator
        End If

        m_oViewer.CurrentLocatorIndex = m_oField.Index
        m_oViewer.CurrentAlternativeIndex = AltIndex
        m_oViewer.ShowAllAlternatives = m_bHighlightAllAlternatives

        Dim nPgTmp As Integer = -1

        If bGotoPage AndAlso (AltIndex < m_oField.Alternatives.Count And AltIndex > -1) Then

            ' Any failure during the page lookup is swallowed, and nPgTmp keeps the value it last
            ' received.
            Try
                If m_bTables Then
                    ' Tables use their start page; other alternatives use PageIndex and, when that
                    ' is -1, fall back to the first sub-field's page.
                    nPgTmp = m_oField.Alternatives.ItemByIndex(AltIndex).Table.StartPage
                Else
                    nPgTmp = m_oField.Alternatives.ItemByIndex(AltIndex).PageIndex
                    If nPgTmp = -1 Then
                        If m_oField.Alternatives.ItemByIndex(AltIndex).SubFields.Count > 0 Then
                            nPgTmp = m_oField.Alternatives.ItemByIndex(AltIndex).SubFields.ItemByIndex(0).PageIndex
                        End If
                    End If
                End If

            Catch
            End Try
        End If

        m_oViewer.DisplayXDocPage(nPgTmp, False)

    End Sub

    ''' <summary>
    ''' Caret and click events share one path, so a selection that raises both is highlighted only
    ''' once.
    ''' </summary>
    Private Sub Tree_Alternatives_CaretChange(ByVal sender As System.Object, ByVal e As _IMpsTreeGridEvents_CaretChangeEvent) Handles Tree_Alternatives.CaretChange
        DoHighlighting(e.index)
    End Sub

    Private Sub Tree_Alternatives_ItemClick(ByVal sender As System.Object, ByVal e As _IMpsTreeGridEvents_ItemClickEvent) Handles Tree_Alternatives.ItemClick
        DoHighlighting(e.index)
    End Sub
    ''' <summary>
    ''' Last row index highlighted through a selection; -1 means none since the last rebuild.
    ''' </summary>
    Private _handledIndex As Integer = -1
    Private Sub DoHighlighting(ByVal index As Integer)
        If m_bHaveResults AndAlso (_handledIndex <> index) Then
            DoHighlight(index, True)
            _handledIndex = index
        End If
    End Sub

    ''' <summary>
    ''' Starts from the row's stored text, then replaces it with a confidence value for sub-field
    ''' columns.
    ''' </summary>
    Private Sub Tree_Alternatives_ToolTipCell(ByVal sender As System.Object, ByVal e As _IMpsTreeGridEvents_ToolTipCellEvent) Handles Tree_Alternatives.ToolTipCell

        If m_oField Is Nothing Then Return

        e.text = Tree_Alternatives.ItemDataString(e.itemIndex)

        If e.column > 0 Then

            If m_oField.Alternatives.ItemByIndex(e.itemIndex).SubFields.Count >= e.column Then

                Dim sTmp As String
                ' Column 0 holds confidence, so column n shows sub-field n-1. Columns past the
                ' alternative's sub-fields are skipped above.
                Dim oSub As XDoc.CscXDocSubField = m_oField.Alternatives.ItemByIndex(e.itemIndex).SubFields.ItemByIndex(e.column - 1)
                Dim nVal As Double

                ' Database locators show each sub-field's individual confidence, and all other
                ' locators its plain confidence; the name is matched without regard to case.
                If m_oField.LocatorType.ToLower = "database" Then
                    nVal = oSub.IndividualConfidence
                Else
                    nVal = oSub.Confidence
                End If

                ' The "%" format multiplies by 100, so 0.5 shows as "50.00 %".
                sTmp = nVal.ToString("0.00 %")
                e.text = sTmp

            End If
        End If

    End Sub

End Class
