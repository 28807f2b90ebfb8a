' Draws the document's words, fields, table rows and keywords as selection zones in the page
' viewer, and turns the viewer's zone and keyboard events into field edits or into events of the
' control. HighlightWords rebuilds a page: it appends one zone per word, tags each zone with the
' word's document index, colours it by the field that holds the word, and then adds table rows,
' keyword information and the current field's selection. A click on a word zone goes back through
' that tag to the document word, which is set into or appended to the current field before the
' selection moves on. The shared flag m_bIgnoreViewerEvents is raised while zones are created in
' code, so the zone handlers skip their editing work for zones the user did not make. The display
' mode decides which handlers act: scroll mode turns most of them off, search mode styles and
' reports search zones, and search-defining mode forwards to the observer.
Option Explicit On

Imports System.Drawing
Imports Infragistics.Win.UltraWinListView

Imports Galtarix.Cascade.Extensions
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.InvoiceLoc
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Locator
Imports Galtarix.Locator.Table
Imports Galtarix.Memphis.Viewer
Imports Galtarix.Shared.WPF
Imports Galtarix.Shared
Imports Galtarix.Transformation.DocumentSet


Partial Public Class ctlDocEditor
    Inherits UserControl
    Implements Galtarix.Shared.IDocViewer
    Implements Galtarix.Locator.IDocumentViewer
    Implements Galtarix.Locator.IDocumentViewerProperties

#Region "Private members"

#End Region

#Region "Private functions"

    ''' <summary>
    ''' Clears the previous selection zones and, when field selection is enabled and a document is
    ''' loaded, outlines the current field. A table field gets one zone for each row starting on the
    ''' displayed page, and any other field gets one padded zone plus its keywords. For table fields
    ''' bGotoPage has no effect. The ignore flag is False on return in every path that passes the
    ''' first check.
    ''' </summary>
    Private Sub SelectFieldInViewer(ByVal bGotoPage As Boolean)
        RemoveViewerSelection()

        If m_ViewerSelectField AndAlso (m_oXDoc IsNot Nothing) Then
            m_bIgnoreViewerEvents = True

            'currently selected Field
            If m_InternalField Is Nothing = False Then
                With m_InternalField
                    ' Table rows are drawn with the row's own bounds on its start page and without
                    ' padding; rows starting on another page are skipped.
                    If .FieldType = CscExtractionFieldType.CscTableField Then
                        For x As Integer = 0 To .Table.Rows.Count - 1
                            Dim objRow As CscXDocTableRow = .Table.Rows(x)

                            If objRow.StartPage = m_CurrentDisplayPage Then

                                Dim selZoneRow As MpsSelectionZone = DirectCast(MpsViewer1.Zones, IMpsSelectionZones). _
                                    Append(objRow.Left(objRow.StartPage), objRow.Top(objRow.StartPage), _
                                           objRow.Width(objRow.StartPage), objRow.Height(objRow.StartPage), "")

                                CType(selZoneRow, IMpsSelectionZone).BackgroundColor = m_ColWhite
                                CType(selZoneRow, IMpsSelectionZone).BorderColor = m_ColFieldSelection
                                CType(selZoneRow, IMpsSelectionZone).BorderVisible = True

                                CType(selZoneRow, IMpsSelectionZone).BorderWidth = 1

                                CType(selZoneRow, IMpsSelectionZone).LongTag = CscMpsZoneLongTag.CscMpsTag_Field
                            End If
                        Next x
                    Else
                        ' Fields with zero size or PageIndex -1 (no word on any page) get no zone.
                        If m_InternalField.Width > 0 AndAlso m_InternalField.Height > 0 AndAlso m_InternalField.PageIndex >= 0 Then
                            'jump to page where the selected Field is
                            If Me.PageIndex <> .PageIndex Then
                                ' With bGotoPage False and the field on another page, nothing is
                                ' drawn for the field.
                                If bGotoPage Then
                                    DisplayPage(m_InternalField.PageIndex)
                                    'DO NOT SET m_bIgnoreViewerEvents = False after call of DisplayPage!
                                    m_bIgnoreViewerEvents = True ' must be set again, otherwise the selected zone would not be highlighted!
                                End If
                            End If

                            ' The zone is widened by 10 on every side: a field at Left 100, Top
                            ' 50, Width 80, Height 20 gives a zone at 90, 40 sized 100 by 40. The
                            ' selection handler recognises this white, bordered look and refuses
                            ' to treat a click on it as a word click.
                            If Me.PageIndex = .PageIndex Then
                                'create zone for selected Field
                                Dim selZone As MpsSelectionZone = DirectCast(MpsViewer1.Zones, IMpsSelectionZones).Append((.Left - 10), (.Top - 10), (.Width + 20), (.Height + 20), "")

                                CType(selZone, IMpsSelectionZone).BackgroundColor = m_ColWhite
                                CType(selZone, IMpsSelectionZone).BorderColor = m_ColFieldSelection
                                CType(selZone, IMpsSelectionZone).BorderVisible = True

                                CType(selZone, IMpsSelectionZone).BorderWidth = 1
                                CType(selZone, IMpsSelectionZone).LongTag = CscMpsZoneLongTag.CscMpsTag_Field

                                SelectKeyWordsOfField(m_InternalField)
                            End If
                        End If
                    End If
                End With
            End If
            m_bIgnoreViewerEvents = False
        End If

    End Sub

    ''' <summary>
    ''' Outlines each keyword word of the field, looked up by WordId in the document's word list,
    ''' with 5 units of padding: a word at 200, 300 sized 40 by 12 gives a zone at 195, 295 sized 50
    ''' by 22. Does nothing unless keyword highlighting is on, and sets the ignore flag False when
    ''' done, also when called from SelectFieldInViewer.
    ''' </summary>
    Private Sub SelectKeyWordsOfField(ByVal oField As CscXDocField)
        If m_bHighlightKeyWords Then
            m_bIgnoreViewerEvents = True
            Dim nKeyEx As Integer
            For nKeyEx = 0 To oField.Keywords.Count - 1
                Dim oWord As CscXDocWord = m_oXDoc.Words.ItemByIndex(oField.Keywords.Item(nKeyEx).WordId)

                Dim selZoneWord As MpsSelectionZone = DirectCast(MpsViewer1.Zones, IMpsSelectionZones). _
                        Append((oWord.Left - 5), (oWord.Top - 5), (oWord.Width + 10), (oWord.Height + 10), "")


                CType(selZoneWord, IMpsSelectionZone).BackgroundColor = m_ColWhite
                CType(selZoneWord, IMpsSelectionZone).BorderColor = m_ColFieldSelection
                CType(selZoneWord, IMpsSelectionZone).BorderVisible = True

                CType(selZoneWord, IMpsSelectionZone).BorderWidth = 1
                CType(selZoneWord, IMpsSelectionZone).LongTag = CscMpsZoneLongTag.CscMpsTag_Field
            Next nKeyEx
            m_bIgnoreViewerEvents = False
        End If
    End Sub

    ''' <summary>
    ''' True only when every field of the document reports a valid keyword state; a document with no
    ''' fields also yields True. The loop returns False at the first field that is not valid.
    ''' </summary>
    Private Function CheckDetectKeywords() As Boolean

        For y As Integer = 0 To m_oXDoc.Fields.Count - 1
            If m_oXDoc.Fields.ItemByIndex(y).KeywordState <> CscXDocKeywordState.CscKeywordState_Valid Then
                Return False
            End If
        Next y
        Return True
    End Function

    ''' <summary>
    ''' Raises OnSetXDocField for each field that has a width above zero and non-empty text, handing
    ''' the field to whatever handles the event; fields without width or text are skipped.
    ''' </summary>
    Private Sub DetectKeyWords()
        ' Extraction fields must be checked from the beginning

        For y As Integer = 0 To m_oXDoc.Fields.Count - 1
            Dim oField As CscXDocField = m_oXDoc.Fields.ItemByIndex(y)
            If oField.Width > 0 AndAlso Len(oField.Text) > 0 Then
                RaiseEvent OnSetXDocField(oField)
            End If
        Next y
    End Sub

    ''' <summary>
    ''' Adds a zone for each row, starting on the displayed page, of every table field in the chosen
    ''' field set. Each zone is coloured like its field and tagged as a table row so it can be told
    ''' apart from word zones. The source flag picks the extraction field set when it equals XDoc
    ''' and the document field set otherwise; with no set, nothing is drawn.
    ''' </summary>
    Private Sub HighlightTableRows()

        Dim fields As XDocFields
        If m_CurrentFieldSource = eFieldSource.XDoc Then
            fields = m_oExtrFields
        Else
            fields = m_oXDocFields
        End If

        If fields Is Nothing = False Then
            For x As Integer = 0 To fields.Count - 1
                If fields(x).FieldType = CscExtractionFieldType.CscTableField Then

                    For nRow As Integer = 0 To fields(x).Table.Rows.Count - 1
                        Dim objRow As CscXDocTableRow = fields(x).Table.Rows(nRow)

                        If objRow.StartPage = m_CurrentDisplayPage Then

                            Dim selZoneRow As MpsSelectionZone = DirectCast(MpsViewer1.Zones, IMpsSelectionZones). _
                                Append(objRow.Left(objRow.StartPage), objRow.Top(objRow.StartPage), _
                                       objRow.Width(objRow.StartPage), objRow.Height(objRow.StartPage), "")

                            SetZoneColorByField(fields(x), selZoneRow)

                            CType(selZoneRow, IMpsSelectionZone).LongTag = CscMpsZoneLongTag.CscMpsTag_TableRow
                        End If
                    Next nRow

                End If
            Next x
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds all zones for the current page, together with the per-word information list used
    ''' for tooltips. Nothing happens without a document, and a document without representations
    ''' returns early after clearing the ignore flag. Zone creation runs with the ignore flag raised
    ''' and BulkUpdate on, so the zone handlers of this control do not treat the new zones as user
    ''' input.
    ''' </summary>
    Private Sub HighlightWords()

        Dim nAnzahlWords As Integer
        Dim selZoneWord As MpsSelectionZone
        Dim oWord As CscXDocWord
        Dim nFieldLoop As Integer
        Dim objPageOnDoc As CscXDocPage
        Dim lstFieldsOnPage As New List(Of CscXDocField)

        ' Okay - for each field, we need to create SelectionZones for its words
        If Not m_oXDoc Is Nothing Then

            m_bIgnoreViewerEvents = True

            If m_oXDoc.Representations.Count = 0 Then
                m_bIgnoreViewerEvents = False
                Return
            End If

            ' m_CurrentPage is used as the zero-based page index; the page's word count decides
            ' how many word zones and ZoneInfo entries are created.
            objPageOnDoc = m_oXDoc.Pages.ItemByIndex(m_CurrentPage)

            nAnzahlWords = objPageOnDoc.Words.Count

            DirectCast(MpsViewer1.Zones, IMpsSelectionZones).DefBackgroundColor = m_ColDefault
            DirectCast(MpsViewer1.Zones, IMpsSelectionZones).DefBorderVisible = False

            ' create a list with all fields on this page:
            Dim oXDocFields As XDocFields
            ' The fields used depend on m_ShowExtractionFields. Only those whose PageIndex matches
            ' the page are kept, which narrows the field search done for every word below.
            If m_ShowExtractionFields Then
                oXDocFields = m_oExtrFields
            Else
                oXDocFields = m_oXDocFields
            End If

            If Not (oXDocFields Is Nothing) Then
                For nFieldLoop = 0 To oXDocFields.Count - 1
                    'Fields without any word on a page have PageIndex= -1
                    Dim oField As CscXDocField = oXDocFields.Item(nFieldLoop)
                    If oField.PageIndex = m_CurrentPage Then
                        lstFieldsOnPage.Add(oField)
                    End If
                Next
            End If

            MpsViewer1.BulkUpdate = True

            ' m_oZoneInfos is replaced on each call and filled in word order, so entry n belongs
            ' to the page's n-th word; the keyword step below relies on that.
            m_oZoneInfos = New List(Of ZoneInfo)

            For nWordLoop As Integer = 0 To nAnzahlWords - 1 Step +1

                Dim objZoneInfo As New ZoneInfo(nWordLoop)
                m_oZoneInfos.Add(objZoneInfo)

                oWord = objPageOnDoc.Words.ItemByIndex(nWordLoop)


                ' Word zones have no padding, so they sit exactly on the word. Their LongTag holds
                ' the word's index in the whole document, which AddedToField matches and the
                ' selection handler uses to fetch the word.
                selZoneWord = DirectCast(MpsViewer1.Zones, IMpsSelectionZones). _
                    Append(oWord.Left, oWord.Top, oWord.Width, oWord.Height, "")


                ' Find the field (if any) to which this word is added
                selZoneWord.LongTag = oWord.IndexOnDocument

                ' A word in a field gets the field's name as StringTag and in its ZoneInfo, plus
                ' the field's colour; a word in no field keeps the default look with an empty
                ' StringTag.
                Dim field As CscXDocField = AddedToField(selZoneWord, lstFieldsOnPage)
                ' and set the color using the field 
                If Not field Is Nothing Then
                    ' Set the name of the field, for tool tips
                    objZoneInfo.FieldName = field.Name
                    selZoneWord.StringTag = field.Name
                    SetZoneColorByField(field, selZoneWord)
                Else
                    selZoneWord.StringTag = ""
                End If
            Next

            ' Table rows, keywords and the field selection are added only after all word zones
            ' exist.
            HighlightTableRows()

            ' Keyword events are only raised when every field already has a valid keyword state.
            If CheckDetectKeywords() Then
                DetectKeyWords()
            End If


            'Save all keywords of the fields on the page in list
            For n As Integer = 0 To m_oXDoc.Fields.Count - 1 Step +1
                ' For each field on this page, every keyword word is recorded in the ZoneInfo at
                ' that word's index on the page. A keyword whose IndexOnPage is at or beyond the
                ' number of word zones is skipped: with 120 words on the page, an IndexOnPage of
                ' 130 adds nothing.
                Dim oField As CscXDocField = m_oXDoc.Fields.ItemByIndex(n)
                If oField.PageIndex = objPageOnDoc.IndexOnDocument Then
                    If m_oXDoc.Fields.ItemByIndex(n).Keywords.Count > 0 Then
                        For nkeyWordCount As Integer = 0 To m_oXDoc.Fields.ItemByIndex(n).Keywords.Count - 1 Step +1

                            Dim ncounterWord As Integer
                            ncounterWord = m_oXDoc.Fields.ItemByIndex(n).Keywords.Item(nkeyWordCount).WordId
                            Dim oCurrWord As CscXDocWord
                            oCurrWord = m_oXDoc.Words.ItemByIndex(ncounterWord)
                            Dim objKeyWordInfo As New KeyWordInfo(oField.Name)
                            If oCurrWord.IndexOnPage < m_oZoneInfos.Count Then
                                m_oZoneInfos(oCurrWord.IndexOnPage).KeyWordInfos.Add(objKeyWordInfo)
                            End If

                        Next nkeyWordCount
                    End If


                End If
            Next

            ' All keywords are highlighted first, and then the current field is outlined again
            ' without changing page.
            HighlightAllKeyWords()
            'select selected field again!            
            SelectFieldInViewer(False)


            ' Again, there is an issue with XDoc's handling of zones -- as we add zones
            ' XDoc seems to automatically select the added zone.  Unfortunately XDoc's
            ' handling of how zones are selected (or if they are) leads to an odd appearance
            ' in the viewer: the selected zone is in some other "face" of the control.  To
            ' alleviate this, turn off the BulkUpdate property of the zones at the end
            ' of processing.  This turns off the "selected" indication.
            MpsViewer1.BulkUpdate = False
            m_bIgnoreViewerEvents = False

        End If
    End Sub

    ''' <summary>
    ''' Finds the first field in the given list that contains the zone's word, by comparing each
    ''' field word's document index with the zone's LongTag. A negative LongTag returns Nothing at
    ''' once, and so does a word that is in none of the fields. The search checks every word of
    ''' every listed field until it finds a match.
    ''' </summary>
    Private Function AddedToField(ByVal oSelZone As MpsSelectionZone, ByVal vFieldsOnPage As List(Of CscXDocField)) As CscXDocField
        ' Returns the Field object to which the SelectionZone has been added or NULL if
        ' the zone is not currently added

        If CType(oSelZone, IMpsSelectionZone).LongTag < 0 Then
            Return Nothing
        End If

        ' Determine if the word represented by this zone has been added to a field
        Dim nFieldLoop As Integer
        Dim objFields As List(Of CscXDocField)
        Dim oField As CscXDocField

        objFields = vFieldsOnPage

        For nFieldLoop = 0 To objFields.Count - 1
            oField = objFields(nFieldLoop)
            ' loop through the Words in the Field...
            Dim nFieldWordLoop As Integer
            For nFieldWordLoop = 0 To oField.Words.Count - 1
                If oField.Words.ItemByIndex(nFieldWordLoop).IndexOnDocument = CType(oSelZone, IMpsSelectionZone).LongTag Then
                    Return oField
                End If
            Next
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Runs the same search as the overload above, but over every field of the document rather than
    ''' a list for one page, and returns the field through its interface type.
    ''' </summary>
    Private Function AddedToField(ByVal oSelZone As MpsSelectionZone) As ICscXDocField
        ' Returns the Field object to which the SelectionZone has been added or NULL if
        ' the zone is not currently added

        If CType(oSelZone, IMpsSelectionZone).LongTag < 0 Then
            Return Nothing
        End If

        ' Determine if the word represented by this zone has been added to a field
        Dim nFieldLoop As Integer
        Dim objFields As CscXDocFields
        Dim oField As CscXDocField

        objFields = m_oXDoc.Fields

        For nFieldLoop = 0 To objFields.Count - 1
            oField = objFields(nFieldLoop)
            ' loop through the Words in the Field...
            Dim nFieldWordLoop As Integer
            For nFieldWordLoop = 0 To oField.Words.Count - 1
                If oField.Words.ItemByIndex(nFieldWordLoop).IndexOnDocument = CType(oSelZone, IMpsSelectionZone).LongTag Then
                    Return oField
                End If
            Next
        Next

        Return Nothing
    End Function

#End Region

#Region "MPS Viewer"

    ''' <summary>
    ''' Recolours the control whenever the system colours change.
    ''' </summary>
    Private Sub ctlDocEditor_SystemColorsChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.SystemColorsChanged
        Colorize()
    End Sub

    ''' <summary>
    ''' A key press with code 1 is swallowed by setting it to 0, so the viewer does not act on it.
    ''' </summary>
    Private Sub MpsViewer1_KeyPressEvent(ByVal sender As System.Object, ByVal e As Galtarix.Memphis.Viewer._IMpsViewerEvents_KeyPressEvent) Handles MpsViewer1.KeyPressEvent
        If e.keyAscii = 1 Then e.keyAscii = 0
    End Sub

    Private Sub MpsViewer1_MouseLeaveEvent(ByVal sender As Object, ByVal e As _IMpsViewerEvents_MouseLeaveEvent) Handles MpsViewer1.MouseLeaveEvent
    End Sub

    ''' <summary>
    ''' In any mode but scroll mode, the index of a deleted zone is first passed to the observer
    ''' when highlighting is observer-driven. The ZoneDeleted event is raised only in search mode,
    ''' and only while zones are not being changed in code.
    ''' </summary>
    Private Sub MpsViewer1_ZoneDeleted(ByVal sender As Object, ByVal e As _IMpsViewerEvents_ZoneDeletedEvent) Handles MpsViewer1.ZoneDeleted
        'Kein Mausklick, wenn die Ersteinstellung "Scrollbar" aktiv ist
        If m_DisplayMode <> eDisplayMode.modeScr Then

            If m_HighlightMode = Locator.eHighlightMode.GUIObserver AndAlso Not m_ViewerObserver Is Nothing Then
                m_ViewerObserver.ViewerZoneDeleted(e.zoneIndex)
            End If

            If m_DisplayMode = eDisplayMode.modeSrch And m_bIgnoreViewerEvents = False Then
                RaiseEvent ZoneDeleted()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Reports a moved zone to the observer, then raises ZoneMoved with the zone's bounds as read
    ''' after the move; this handler does not consult the ignore flag.
    ''' </summary>
    Private Sub MpsViewer1_ZoneMoved(ByVal sender As Object, ByVal e As _IMpsViewerEvents_ZoneMovedEvent) Handles MpsViewer1.ZoneMoved
        'Kein Mausklick, wenn die Ersteinstellung "Scrollbar" aktiv ist
        If m_DisplayMode <> eDisplayMode.modeScr Then

            If m_HighlightMode = Locator.eHighlightMode.GUIObserver AndAlso Not m_ViewerObserver Is Nothing Then
                m_ViewerObserver.ViewerZoneMoved(e.zoneIndex)
            End If

            Dim selZone As MpsSelectionZone = MpsViewer1.Zones.Item(e.zoneIndex)

            RaiseEvent ZoneMoved(selZone.Left, selZone.Top, selZone.Width, selZone.Height)
        End If
    End Sub

    ''' <summary>
    ''' Follows the same path as the move handler: observer first, then ZoneResized with the new
    ''' bounds of the zone at the reported index.
    ''' </summary>
    Private Sub MpsViewer1_ZoneResized(ByVal sender As Object, ByVal e As _IMpsViewerEvents_ZoneResizedEvent) Handles MpsViewer1.ZoneResized
        'Kein Mausklick, wenn die Ersteinstellung "Scrollbar" aktiv ist
        If m_DisplayMode <> eDisplayMode.modeScr Then

            If m_HighlightMode = Locator.eHighlightMode.GUIObserver AndAlso Not m_ViewerObserver Is Nothing Then
                m_ViewerObserver.ViewerZoneResized(e.zoneIndex)
            End If

            Dim selZone As MpsSelectionZone = MpsViewer1.Zones.Item(e.zoneIndex)

            RaiseEvent ZoneResized(selZone.Left, selZone.Top, selZone.Width, selZone.Height)
        End If
    End Sub

    ''' <summary>
    ''' Leaving the viewer cancels a rubberband drag in progress: the rubberband is cleared and the
    ''' mouse flags and start point are reset, so the next mouse action starts fresh.
    ''' </summary>
    Private Sub MpsViewer1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MpsViewer1.LostFocus
        If m_DisplayMode <> eDisplayMode.modeScr Then

            ClearRubberbandSelection()

            m_bMouseAction = False
            m_bMouseMove = False

            m_nStartX = 0
            m_nStartY = 0
        End If
    End Sub

    ''' <summary>
    ''' In search mode any key removes all zones, search zones included, before CheckViewerAllows is
    ''' called. Otherwise, with field editing allowed and outside search definition, Ctrl turns on
    ''' add mode when m_IsZoneInFieldLine is set. Shift during a drag switches the rubberband
    ''' tooltip, Delete clears the current field, and Escape cancels the drag.
    ''' </summary>
    Private Sub MpsViewer1_KeyDownEvent(ByVal sender As Object, ByVal e As _IMpsViewerEvents_KeyDownEvent) Handles MpsViewer1.KeyDownEvent
        If m_DisplayMode = eDisplayMode.modeSrch Then

            MpsViewer1.Zones.Clear()
            CheckViewerAllows()

        Else

            If Not m_DisplayMode = eDisplayMode.modeDefineSearch And m_bAllowFieldEditing Then

                If (Keyboard.CtrlKeyPressed) Then
                    If m_IsZoneInFieldLine Then
                        m_AddMode = True
                    End If

                    RefreshTooltip()
                End If

                If Keyboard.ShiftKeyPressed And m_bMouseAction And m_bMouseMove Then
                    SetToolTipForRubberband(True)
                End If


                If m_bAllowFieldEditing Then
                    'if delete key pressed, call ClearField function
                    If e.keyCode = System.Convert.ToInt32(Keys.Delete) Then
                        ClearField()
                    End If
                End If

                If e.keyCode = System.Convert.ToInt32(Keys.Escape) Then
                    ClearRubberbandSelection()

                    m_bMouseAction = False
                    m_bMouseMove = False

                    m_nStartX = 0
                    m_nStartY = 0
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Releasing Ctrl ends add mode: if it was on, the selection moves to the next field once, so
    ''' several words can be collected into one field before advancing. Releasing Shift during a
    ''' drag restores the rubberband tooltip.
    ''' </summary>
    Private Sub MpsViewer1_KeyUpEvent(ByVal sender As Object, ByVal e As _IMpsViewerEvents_KeyUpEvent) Handles MpsViewer1.KeyUpEvent
        'Kein Mausklick, wenn die Ersteinstellung "Scrollbar" aktiv ist
        If m_DisplayMode <> eDisplayMode.modeScr AndAlso m_DisplayMode <> eDisplayMode.modeSrch And Not m_DisplayMode = eDisplayMode.modeDefineSearch And m_bAllowFieldEditing Then

            If Not (Keyboard.CtrlKeyPressed) Then
                If m_AddMode Then
                    SelectNextField()
                    m_AddMode = False
                End If

                RefreshTooltip()
            End If

            If Not (Keyboard.ShiftKeyPressed) AndAlso m_bMouseAction AndAlso m_bMouseMove Then
                SetToolTipForRubberband(False)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Zoom changes are passed on with the new zoom, except in scroll mode.
    ''' </summary>
    Private Sub MpsViewer1_ZoomChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MpsViewer1.ZoomChanged
        If m_DisplayMode <> eDisplayMode.modeScr Then
            RaiseEvent ZoomChanged(MpsViewer1.Zoom)
        End If
    End Sub

    ''' <summary>
    ''' Main editing path: a click on a word zone puts that word into the current field. Scroll and
    ''' search modes ignore the click, and nothing happens while zones are built in code. Every
    ''' handled click ends with e.bCancel set, so the viewer's own selection change is not kept for
    ''' the clicked zone.
    ''' </summary>
    Private Sub MpsViewer1_ZoneSelectionChanged(ByVal sender As Object, ByVal e As _IMpsViewerEvents_ZoneSelectionChangedEvent) Handles MpsViewer1.ZoneSelectionChanged

        'Kein Mausklick, wenn die Ersteinstellung "Scrollbar" aktiv ist
        If Not (m_DisplayMode = eDisplayMode.modeScr OrElse m_DisplayMode = eDisplayMode.modeSrch) Then

            If Not m_bIgnoreViewerEvents Then

                If Not m_DisplayMode = eDisplayMode.modeDefineSearch And m_bAllowFieldEditing Then

                    If e.bSelected Then
                        Dim sWordSepa As String = ""  'normally we have no space before a word

                        If Not (Keyboard.ShiftKeyPressed) Then    'If Shift-key pressed, add the selected word without a space as leading character (used for concatenating numbers)
                            sWordSepa = " "
                        End If

                        ' Ctrl decides two things: the word is appended instead of replacing the
                        ' field text, and the selection stays on the same field instead of moving
                        ' on.
                        Dim bSelectNextField As Boolean = Not (Keyboard.CtrlKeyPressed)

                        m_bMouseAction = False
                        m_bMouseMove = False

                        Dim selZone As MpsSelectionZone = MpsViewer1.Zones.Item(e.zoneIndex)

                        ' If we have selected a background zone just ignore it.
                        With selZone
                            ' Zones with a visible border, a white background and the
                            ' field-selection border colour are the outlines drawn by
                            ' SelectFieldInViewer and SelectKeyWordsOfField; clicks on them are
                            ' cancelled.
                            If CType(selZone, IMpsSelectionZone).BorderVisible And CType(selZone, IMpsSelectionZone).BackgroundColor.CompareTo(m_ColWhite) = 0 And
                                    CType(selZone, IMpsSelectionZone).BorderColor.CompareTo(m_ColFieldSelection) = 0 Then

                                e.bCancel = True
                                Exit Sub
                            End If
                        End With

                        ' CheckZone can reject the zone, which cancels the click and leaves the
                        ' field unchanged.
                        If Not CheckZone(selZone) Then
                            e.bCancel = True
                            Exit Sub
                        End If

                        If Not m_InternalField Is Nothing Then
                            ' Again, a currently selected Field, with a non-zero LongTag (i.e. index of the
                            ' word in the Field.Words collection) is added to the current field
                            CType(selZone, IMpsSelectionZone).StringTag = m_CurrentFieldName 'zum Tooltip


                            If Not (Keyboard.CtrlKeyPressed) Then  'If Ctrl-key pressed, add the selected word without deleting the old text of the field

                                ' The zone's LongTag is the word's index in the document, set in
                                ' HighlightWords, so it fetches the clicked word directly. Without
                                ' Ctrl, the word replaces the field's content.
                                SetWordToCurrentField(m_oXDoc.Words.ItemByIndex(CType(selZone, IMpsSelectionZone).LongTag), True)

                            Else
                                ' With Ctrl, the word is appended after sWordSepa: a space
                                ' normally, or nothing while Shift is held, so digits can be
                                ' joined.
                                AddWordToCurrentField(selZone, sWordSepa, True)
                            End If

                            ' After the edit the zone is recoloured for the field and the field's
                            ' keywords are highlighted again.
                            SetZoneColorByField(m_InternalField, selZone)
                            HighlightKeyWordsOfField(m_InternalField)
                        End If

                        'Select the next field after adding the selected new zone to the selected Field
                        If bSelectNextField Then
                            SelectNextField()
                        Else
                            SelectFieldInViewer(True)
                        End If

                        e.bCancel = True
                    End If

                Else
                    ' Outside editing, only search definition reacts: the zone index and its new
                    ' selection state go to the observer when highlighting is observer-driven.
                    If m_DisplayMode = eDisplayMode.modeDefineSearch Then

                        If m_HighlightMode = Locator.eHighlightMode.GUIObserver AndAlso Not m_ViewerObserver Is Nothing Then
                            m_ViewerObserver.ViewerZoneSelected(e.zoneIndex, e.bSelected)
                        End If
                    End If

                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Zones drawn by the user are handled only outside scroll mode, outside the processing and
    ''' log-view modes, and while zones are not being added in code.
    ''' </summary>
    Private Sub MpsViewer1_ZoneAdded(ByVal sender As Object, ByVal e As Galtarix.Memphis.Viewer._IMpsViewerEvents_ZoneAddedEvent) Handles MpsViewer1.ZoneAdded
        If m_DisplayMode <> eDisplayMode.modeScr AndAlso Not m_bIgnoreViewerEvents Then

            If Not (m_DisplayMode = eDisplayMode.modeImageProcessing OrElse m_DisplayMode = eDisplayMode.modeZoneProcessing OrElse
                    m_DisplayMode = eDisplayMode.modeProcessing OrElse m_DisplayMode = eDisplayMode.modeLogFileView) Then

                ' In search mode the new zone becomes a borderless, transparent zone with a fixed
                ' fill colour, tagged as a search zone. Its bounds are reported through ZoneAdded
                ' before CheckViewerAllows runs.
                If m_DisplayMode = eDisplayMode.modeSrch Then
                    Dim selZone As MpsSelectionZone

                    selZone = MpsViewer1.Zones.Item(e.zoneIndex)

                    With selZone
                        .BorderVisible = False
                        .Transparent = True
                        .BackgroundColor = System.Convert.ToUInt32(RGB(255, 200, 100))
                        .LongTag = CscMpsZoneLongTag.CscMpsTag_Search
                    End With

                    RaiseEvent ZoneAdded(selZone.Left, selZone.Top, selZone.Width, selZone.Height)

                    CheckViewerAllows()

                Else
                    ' Outside search definition, an observer-driven control hands the new zone to
                    ' the observer; without observer highlighting the zone is cancelled, so the
                    ' user cannot draw free zones.
                    If m_DisplayMode <> eDisplayMode.modeDefineSearch Then
                        'Other (not searching zone)
                        If m_HighlightMode = Locator.eHighlightMode.GUIObserver Then
                            If Not m_ViewerObserver Is Nothing Then
                                m_ViewerObserver.ViewerZoneAdded(e.zoneIndex)
                            End If
                        Else
                            e.bCancel = True
                        End If
                    Else
                        'Suche festlegen / Search defining
                        If m_DisplayMode = eDisplayMode.modeDefineSearch Then
                            ' When defining a search, the zone goes to the observer if there is
                            ' one; otherwise it is kept and no event is raised.
                            If m_HighlightMode = Locator.eHighlightMode.GUIObserver Then
                                If Not m_ViewerObserver Is Nothing Then
                                    m_ViewerObserver.ViewerZoneAdded(e.zoneIndex)
                                End If
                            End If
                        End If
                    End If
                End If
            End If

        End If

    End Sub
#End Region

End Class
