Imports Galtarix.Cascade.XDoc
Imports Galtarix.Memphis.Viewer
Imports Galtarix.Shared

''' <summary>
''' What a viewer zone stands for when it is no word of the page (a word zone's LongTag is the word's
''' index on the document, 0 or more).
''' </summary>
Public Enum CscMpsZoneLongTag
    CscMpsTag_Field = -1
    CscMpsTag_TableRow = -2
    CscMpsTag_Search = -3
End Enum

' The document editor's field editing on the viewer: a document is set, the words of the page show
' the field they belong to by its colour (valid, invalid) and the keywords of the fields by the
' keyword colour; clicked or rubber-banded words become the text of the current field, and the
' field list moves to the next or previous field.
Partial Public Class ctlDocEditor

    ''' <summary>
    ''' Sets the document the editor shows (Nothing: none); its first page is shown.
    ''' </summary>
    Public Sub SetDocument(ByVal XDoc As CscXDocument)
        m_oXDoc = XDoc
        m_InternalField = Nothing
        m_oZoneInfos = New List(Of ZoneInfo)
        m_CurrentPage = 0
        m_CurrentDisplayPage = 0
        MpsViewer1.Zones.Clear()
        If m_oXDoc Is Nothing Then
            MpsViewer1.Document = Nothing
            Return
        End If
        If m_bFieldGroupsInitialized Then
            DisplayXDocPage(0, True)
            DisplayPage(0)
        Else
            DisplayXDocPage(0, True)
        End If
    End Sub

    Public Sub SelectNextField()
        CtlFieldGroups1.SelectNextField(m_CurrentFieldName)
    End Sub

    Public Sub SelectPreviousField()
        CtlFieldGroups1.SelectPreviousField(m_CurrentFieldName)
    End Sub

    Private Function GetXDocFieldByName(ByVal sFieldName As String) As CscXDocField
        If m_oXDocFields Is Nothing OrElse sFieldName Is Nothing Then Return Nothing
        If Not m_oXDocFields.XDocFields.ContainsKey(sFieldName) Then Return Nothing
        Return m_oXDocFields.XDocFields(sFieldName)
    End Function

    ''' <summary>
    ''' A field's words show valid (green) or invalid (red); the field's own outline zones keep
    ''' their colour.
    ''' </summary>
    Private Sub SetZoneColorByField(ByVal oField As CscXDocField, ByVal oZone As MpsSelectionZone)
        oZone.BackgroundColor = If(oField.Valid, m_ColValid, m_ColInvalid)
        oZone.StringTag = oField.Name
    End Sub

    ''' <summary>
    ''' The words of a field that is cleared show in the default colour again.
    ''' </summary>
    Private Sub SetZonesColorOfFieldToDefault(ByVal oField As CscXDocField)
        For i As Integer = 0 To MpsViewer1.Zones.Count - 1
            Dim z As MpsSelectionZone = MpsViewer1.Zones.Item(i)
            If z.LongTag >= 0 AndAlso z.StringTag = oField.Name Then
                z.BackgroundColor = m_ColDefault
                z.StringTag = ""
            End If
        Next
    End Sub

    ''' <summary>
    ''' The keyword zones of a field are no longer marked as its keywords.
    ''' </summary>
    Private Sub RemoveKeywordHighlightingOfField(ByVal oField As CscXDocField)
        For i As Integer = 0 To Math.Min(m_oZoneInfos.Count, MpsViewer1.Zones.Count) - 1
            If m_oZoneInfos(i).IsKeyWordOfField(oField.Name) Then
                m_oZoneInfos(i).RemoveKeyWordInfoOfField(oField.Name)
                If Not m_oZoneInfos(i).IsKeyWord Then MpsViewer1.Zones.Item(i).BackgroundColor = m_ColDefault
            End If
        Next
    End Sub

    Private Sub RemoveKeywordsOfField(ByVal oField As CscXDocField)
        For i As Integer = oField.Keywords.Count - 1 To 0 Step -1
            oField.Keywords.Delete(i)
        Next
        oField.KeywordState = CscXDocKeywordState.CscXDocKeywordState_NoKeywords
    End Sub

    ''' <summary>
    ''' The words that are keywords of any field of the page show in the keyword colour.
    ''' </summary>
    Private Sub HighlightAllKeyWords()
        If m_oXDoc Is Nothing Then Return
        For i As Integer = 0 To Math.Min(m_oZoneInfos.Count, MpsViewer1.Zones.Count) - 1
            If m_oZoneInfos(i).IsKeyWord Then MpsViewer1.Zones.Item(i).BackgroundColor = m_ColKeyWord
        Next
        SelectFieldInViewer(False)
    End Sub

    Private Sub HighlightKeyWordsOfField(ByVal oField As CscXDocField)
        If oField Is Nothing OrElse Not m_bHighlightKeyWords Then Return
        For i As Integer = 0 To oField.Keywords.Count - 1
            Dim nWord As Integer = oField.Keywords.Item(i).WordId
            For z As Integer = 0 To MpsViewer1.Zones.Count - 1
                If MpsViewer1.Zones.Item(z).LongTag = nWord Then MpsViewer1.Zones.Item(z).BackgroundColor = m_ColKeyWord
            Next
        Next
    End Sub

    ''' <summary>
    ''' The master item of the current table field's line item template, drawn for the table
    ''' training: the user draws it where none is placed yet.
    ''' </summary>
    Private Sub HighlightMasterItem()
        MpsViewer1.Zones.Clear()
        If m_oXDoc Is Nothing OrElse m_CurrentFieldName Is Nothing OrElse Not m_oXDoc.Fields.get_Exists(m_CurrentFieldName) Then Return
        Dim oTemplate As CscXDocTableLineItemTemplate = m_oXDoc.Fields.ItemByName(m_CurrentFieldName).Table.LineItemTemplate
        If oTemplate.Page = m_CurrentDisplayPage AndAlso oTemplate.Width + oTemplate.Height > 0 Then
            m_bIgnoreViewerEvents = True
            Dim z As MpsSelectionZone = MpsViewer1.Zones.Append(oTemplate.Left, oTemplate.Top, oTemplate.Width, oTemplate.Height, "")
            z.BorderVisible = False
            z.Transparent = True
            z.BackgroundColor = System.Convert.ToUInt32(RGB(255, 200, 100))
            z.LongTag = CscMpsZoneLongTag.CscMpsTag_Search
            m_bIgnoreViewerEvents = False
        End If
    End Sub

    ''' <summary>
    ''' Word zones can be taken into a field; outline zones cannot.
    ''' </summary>
    Private Function CheckZone(ByVal oZone As MpsSelectionZone) As Boolean
        Return oZone.LongTag >= 0 AndAlso m_oXDoc IsNot Nothing AndAlso oZone.LongTag < m_oXDoc.Words.Count
    End Function

    ''' <summary>
    ''' The current field takes the word as its only word: its text, place and page.
    ''' </summary>
    Private Sub SetWordToCurrentField(ByVal oWord As CscXDocWord, ByVal bValidate As Boolean)
        If m_InternalField Is Nothing Then Return
        For i As Integer = m_InternalField.Words.Count - 1 To 0 Step -1
            m_InternalField.Words.Remove(i)
        Next
        m_InternalField.Words.Append(oWord)
        m_InternalField.Text = oWord.Text
        SetFieldArea(m_InternalField)
        AfterFieldEdited(bValidate)
    End Sub

    ''' <summary>
    ''' The word of a zone is appended to the current field's text after the separator.
    ''' </summary>
    Private Sub AddWordToCurrentField(ByVal oZone As MpsSelectionZone, ByVal sSeparator As String, ByVal bValidate As Boolean)
        If m_InternalField Is Nothing OrElse Not CheckZone(oZone) Then Return
        Dim oWord As CscXDocWord = m_oXDoc.Words.ItemByIndex(oZone.LongTag)
        m_InternalField.Words.Append(oWord)
        m_InternalField.Text = If(String.IsNullOrEmpty(m_InternalField.Text), oWord.Text, m_InternalField.Text & sSeparator & oWord.Text)
        SetFieldArea(m_InternalField)
        AfterFieldEdited(bValidate)
    End Sub

    ''' <summary>
    ''' The words marked by the rubber band become the current field's text (appended when bReplace
    ''' is False), in their order on the page.
    ''' </summary>
    Private Sub AddWordsByRubberbandToCurrentField(ByVal bReplace As Boolean)
        If m_InternalField Is Nothing Then
            ClearRubberbandSelection()
            Return
        End If
        Dim marked As New List(Of MpsSelectionZone)
        For i As Integer = 0 To MpsViewer1.Zones.Count - 1
            Dim z As MpsSelectionZone = MpsViewer1.Zones.Item(i)
            If z.BackgroundColor = m_ColSelectedByRubberband AndAlso CheckZone(z) Then marked.Add(z)
        Next
        If marked.Count > 0 Then
            If bReplace Then
                For i As Integer = m_InternalField.Words.Count - 1 To 0 Step -1
                    m_InternalField.Words.Remove(i)
                Next
                m_InternalField.Text = ""
            End If
            For Each z As MpsSelectionZone In marked
                Dim oWord As CscXDocWord = m_oXDoc.Words.ItemByIndex(z.LongTag)
                m_InternalField.Words.Append(oWord)
                m_InternalField.Text = If(String.IsNullOrEmpty(m_InternalField.Text), oWord.Text, m_InternalField.Text & " " & oWord.Text)
                SetZoneColorByField(m_InternalField, z)
            Next
            SetFieldArea(m_InternalField)
            AfterFieldEdited(True)
        End If
        m_nFirstTop = 0
        m_nFirstBottom = 0
        SelectFieldInViewer(False)
    End Sub

    ''' <summary>
    ''' The field's place is the rectangle around its words, on the page of its first word.
    ''' </summary>
    Private Sub SetFieldArea(ByVal oField As CscXDocField)
        If oField.Words.Count = 0 Then Return
        Dim l As Integer = Integer.MaxValue, t As Integer = Integer.MaxValue, r As Integer = Integer.MinValue, b As Integer = Integer.MinValue
        For i As Integer = 0 To oField.Words.Count - 1
            Dim w As CscXDocWord = oField.Words.ItemByIndex(i)
            l = Math.Min(l, w.Left)
            t = Math.Min(t, w.Top)
            r = Math.Max(r, w.Left + w.Width)
            b = Math.Max(b, w.Top + w.Height)
        Next
        oField.Left = l
        oField.Top = t
        oField.Width = r - l
        oField.Height = b - t
        oField.PageIndex = oField.Words.ItemByIndex(0).PageIndex
    End Sub

    ''' <summary>
    ''' The field list shows the edited text; the field is validated and the container told.
    ''' </summary>
    Private Sub AfterFieldEdited(ByVal bValidate As Boolean)
        CtlFieldGroups1.SetFieldValue(m_InternalField.Name, m_InternalField.Text)
        If bValidate Then
            ValidateField(m_InternalField.Name, m_InternalField.Text)
        Else
            RaiseEvent FieldChanged()
        End If
    End Sub

    ''' <summary>
    ''' True when the zone lies on a text line of the field (it overlaps the field vertically).
    ''' </summary>
    Private Function IsZoneInFieldLine(ByVal oZone As MpsSelectionZone, ByVal oField As CscXDocField) As Boolean
        If oField Is Nothing OrElse oField.Height <= 0 Then Return False
        Return oZone.Top < oField.Top + oField.Height AndAlso oZone.Top + oZone.Height > oField.Top
    End Function

    ''' <summary>
    ''' True when at least the share of the zone's area lies inside the rectangle from the rubber
    ''' band's start to the point.
    ''' </summary>
    Private Function Overlaps(ByVal nX As Integer, ByVal nY As Integer, ByVal z As MpsSelectionZone, ByVal dShare As Double) As Boolean
        Dim band As New Rectangle(Math.Min(m_nStartX, nX), Math.Min(m_nStartY, nY), Math.Abs(nX - m_nStartX), Math.Abs(nY - m_nStartY))
        Dim zone As New Rectangle(z.Left, z.Top, z.Width, z.Height)
        Dim common As Rectangle = Rectangle.Intersect(band, zone)
        If common.IsEmpty OrElse zone.Width * zone.Height = 0 Then Return False
        Return CDbl(common.Width) * common.Height >= dShare * zone.Width * zone.Height
    End Function

    ''' <summary>
    ''' The viewer's tool tip: the word under the mouse and the current field.
    ''' </summary>
    Private Sub RefreshTooltip()
        Dim sText As String = If(m_CurrentTooltipWord, "")
        If Not String.IsNullOrEmpty(m_CurrentTooltipField) Then sText = m_CurrentTooltipField & ": " & sText
        ToolTip1.SetToolTip(MpsViewer1, sText)
    End Sub

    ''' <summary>
    ''' While the rubber band marks words, the tool tip shows the text they make (joined without
    ''' spaces when Shift is held).
    ''' </summary>
    Private Sub SetToolTipForRubberband(ByVal bShift As Boolean)
        Dim parts As New List(Of String)
        For i As Integer = 0 To MpsViewer1.Zones.Count - 1
            Dim z As MpsSelectionZone = MpsViewer1.Zones.Item(i)
            If z.BackgroundColor = m_ColSelectedByRubberband AndAlso CheckZone(z) Then parts.Add(m_oXDoc.Words.ItemByIndex(z.LongTag).Text)
        Next
        ToolTip1.SetToolTip(MpsViewer1, String.Join(If(bShift, "", " "), parts))
    End Sub
End Class

Partial Public Class ctlDocEditor
    ''' <summary>
    ''' The toggle in the header shows or hides the XDoc field values beside the extraction results.
    ''' </summary>
    Private Sub btnShowXDocFields_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnShowXDocFields.CheckedChanged
        m_ShowXDocFields = btnShowXDocFields.Checked
        CtlFieldGroups1.ShowXDocFields(m_ShowXDocFields)
    End Sub

    ''' <summary>
    ''' The toggle stays at the right end of the header as the header is resized.
    ''' </summary>
    Private Sub lblHeader_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblHeader.Resize
        btnShowXDocFields.Left = lblHeader.Width - btnShowXDocFields.Width - 2
        btnShowXDocFields.Top = Math.Max(0, (lblHeader.Height - btnShowXDocFields.Height) \ 2)
    End Sub
End Class
