' Handles the mouse and field-list events of the editor control that wraps a document viewer. A
' left-button drag in field editing marks word zones with a marquee (rubberband) and adds them to
' the current field on mouse-up. A Ctrl+right click toggles the clicked word as a keyword of the
' current field, and a plain right click moves to the next or previous field. MouseDown resets the
' drag state, MouseMove and Rubberband use it, and MouseUp clears it. Field-enter events resolve
' the current field before the viewer selection is redrawn. Other helpers fill zones for tables or
' build tooltips.
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Locator
Imports Galtarix.Memphis.Viewer
Imports Galtarix.Shared

Partial Public Class ctlDocEditor
    Inherits UserControl
    Implements IDocViewer
    Implements IDocumentViewer
    Implements IDocumentViewerProperties

    ''' <summary>
    ''' In TableTraining mode nothing is done. Button 1 (left) may start a drag, and button 2
    ''' (right) either toggles a keyword or moves between fields.
    ''' </summary>
    Private Sub MpsViewer1_MouseDownEvent(sender As Object, e As _IMpsViewerEvents_MouseDownEvent) Handles MpsViewer1.MouseDownEvent
        If m_DisplayMode = eDisplayMode.TableTraining Then
            Return
        End If
        If e.button = 1 Then
            ' Left mouse button
            If m_DisplayMode = eDisplayMode.Table Then Exit Sub
            ' With no current field there is nothing to edit, so the left click is marked handled
            ' and no drag state is set up.
            If m_InternalField Is Nothing Then
                e.bHandled = True
                Exit Sub
            End If

            ' Uses Or, so both sides are evaluated. A drag can start in Images mode, but
            ' MouseMoveEvent only sets m_bMouseMove in Fields or Regions mode. An Images-mode drag
            ' therefore never reaches the commit in MouseUpEvent.
            If m_bAllowFieldEditing = True Or m_DisplayMode = eDisplayMode.Images Then
                MpsViewer1.Client2Doc(e.x, e.y)
                m_bMouseAction = True
                m_bMouseMove = False
                ' Zero for both first-word bounds tells Rubberband that no first word has been
                ' found yet in this drag.
                m_nFirstTop = 0
                m_nFirstBottom = 0
                m_nStartX = e.x
                m_nStartY = e.y
                m_CurrentTooltipWord = ""
                e.bHandled = False
            Else
                e.bHandled = True
            End If
        ElseIf e.button = 2 Then
            ' Right mouse button
            If KeyBoard.CtrlKeyPressed Then
                ' Only if Hightlight KeyWords is true
                If m_bHighlightKeyWords Then
                    MpsViewer1.Client2Doc(e.x, e.y)
                    ' A negative result means no zone lies under the click, and the handler
                    ' returns without setting bHandled.
                    Dim nZone As Integer = MpsViewer1.GetZoneAt(e.x, e.y)
                    If nZone < 0 Then Exit Sub

                    Dim oZone As MpsSelectionZone = MpsViewer1.Zones(nZone)
                    ' A negative LongTag marks a zone that is not a word (table highlight zones
                    ' use -2), so it cannot become a keyword.
                    If oZone.LongTag < 0 Then Exit Sub

                    ' m_oZoneInfos is indexed in step with the viewer's zones, so the same index
                    ' gives the bookkeeping for this zone.
                    Dim oZoneInfo As ZoneInfo = m_oZoneInfos.Item(nZone)
                    If Not m_InternalField Is Nothing Then
                        ' Keywords are only toggled for a field that has a non-zero width and
                        ' non-empty text.
                        If m_InternalField.Width > 0 Then
                            If Len(m_InternalField.Text) > 0 Then
                                Dim KeyWordInfo As KeyWordInfo = New KeyWordInfo(m_InternalField.Name)
                                ' A toggle: if the word is already a keyword of this field it is
                                ' removed, otherwise it is added.
                                If oZoneInfo.IsKeyWordOfField(m_InternalField.Name) Then
                                    ' Scans backwards and deletes only the first entry with this
                                    ' word id, then stops. If the field had two keywords and one
                                    ' is deleted, one remains and the state stays DefinedKeyword.
                                    ' Deleting the last one sets NoKeywords.
                                    For i = m_InternalField.Keywords.Count - 1 To 0 Step -1
                                        If m_InternalField.Keywords.Item(i).WordId = oZone.LongTag Then
                                            m_InternalField.Keywords.Delete(i)
                                            If m_InternalField.Keywords.Count > 0 Then
                                                m_InternalField.KeywordState = CscXDocKeywordState.CscXDocKeywordState_DefinedKeyword
                                            Else
                                                m_InternalField.KeywordState = CscXDocKeywordState.CscXDocKeywordState_NoKeywords
                                            End If
                                            Exit For
                                        End If
                                    Next
                                    oZoneInfo.RemoveKeyWordInfoOfField(m_InternalField.Name)
                                    ' The zone goes back to white only when no other field still
                                    ' claims the word as a keyword.
                                    If Not oZoneInfo.IsKeyWord Then
                                        oZone.BackgroundColor = m_ColWhite
                                    End If
                                    RaiseEvent FieldChanged()
                                Else
                                    ' The field's keyword list and the zone's keyword infos are
                                    ' both extended, so IsKeyWordOfField finds the word on the
                                    ' next Ctrl+right click.
                                    Dim oKeyword As CscXDocKeyword = New CscXDocKeyword
                                    oKeyword.WordId = oZone.LongTag
                                    m_InternalField.Keywords.Add(oKeyword)
                                    m_InternalField.KeywordState = CscXDocKeywordState.CscXDocKeywordState_DefinedKeyword
                                    oZoneInfo.KeyWordInfos.Add(KeyWordInfo)
                                    oZone.BackgroundColor = m_ColKeyWord
                                    RaiseEvent FieldChanged()
                                End If
                                ' Redraws the current field's selection after the keyword colours
                                ' have changed.
                                SelectFieldInViewer(False)
                            End If
                        End If
                    End If
                Else
                    Exit Sub
                End If
            ElseIf KeyBoard.ShiftKeyPressed Then
                ' A right click without Ctrl moves to the previous field when Shift is held, and
                ' to the next field otherwise.
                SelectPreviousField()
            Else
                SelectNextField()
            End If
            ' Reached after every right-click branch except the early exits above, which leave
            ' bHandled as it was.
            e.bHandled = True
        End If
    End Sub

    ''' <summary>
    ''' In Fields or Regions mode a move during a drag drives the marquee, and a move without a drag
    ''' updates the word tooltip. In Table mode with eFieldAndLineTooltipOnly, the tooltip shows the
    ''' hovered zone's StringTag.
    ''' </summary>
    Private Sub MpsViewer1_MouseMoveEvent(sender As Object, e As _IMpsViewerEvents_MouseMoveEvent) Handles MpsViewer1.MouseMoveEvent
        If m_DisplayMode = eDisplayMode.TableTraining Then
            Return
        End If
        If m_oXDoc Is Nothing Then Exit Sub

        Select Case m_DisplayMode
            Case eDisplayMode.Fields, eDisplayMode.Regions
                If m_bMouseAction = True Then
                    ' Holding Shift or having editing disabled pauses the marquee without ending
                    ' the drag, so m_bMouseMove stays as it was.
                    If Not m_bAllowFieldEditing OrElse KeyBoard.ShiftKeyPressed() Then Exit Sub

                    ' Marquee selection
                    m_bMouseMove = True
                    MpsViewer1.Client2Doc(e.x, e.y)
                    Rubberband(e.x, e.y)
                    Exit Sub
                Else
                    Me.DisplayTooltipTraining(e.zoneIndex)
                End If
            Case eDisplayMode.Table
                If m_HighlightMode = eHighlightMode.eFieldAndLineTooltipOnly Then
                    ' When the pointer is over no zone, the table tooltip is cleared.
                    If e.zoneIndex < 0 Then
                        ToolTip1.SetToolTip(MpsViewer1, "")
                        Exit Sub
                    End If
                    Dim oZone As MpsSelectionZone = MpsViewer1.Zones(e.zoneIndex)
                    ToolTip1.SetToolTip(MpsViewer1, oZone.StringTag)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' When editing is allowed outside Table mode, commits a marquee that actually moved and then
    ''' resets all drag state so the next MouseDown starts fresh. Uses And, so both sides of each
    ''' test are evaluated.
    ''' </summary>
    Private Sub MpsViewer1_MouseUpEvent(sender As Object, e As _IMpsViewerEvents_MouseUpEvent) Handles MpsViewer1.MouseUpEvent
        If m_DisplayMode = eDisplayMode.TableTraining Then
            Return
        End If
        If m_DisplayMode <> eDisplayMode.Table And Me.m_bAllowFieldEditing Then
            MpsViewer1.Client2Doc(e.x, e.y)
            Dim xM, yM As Integer
            xM = e.x
            yM = e.y

            If m_bMouseAction = True And m_bMouseMove = True Then
                ' Marquee selection
                AddWordsByRubberbandToCurrentField(Not KeyBoard.CtrlKeyPressed)
            End If
            m_nStartX = 0
            m_nStartY = 0
            m_bMouseAction = False
            m_bMouseMove = False
        End If
    End Sub

    ''' <summary>
    ''' Fills m_CurrentTooltipWord and m_CurrentTooltipField and then lets RefreshTooltip show them.
    ''' Both are blanked first, so any path that sets neither one shows an empty tooltip.
    ''' </summary>
    Private Sub DisplayTooltipTraining(ByVal ZoneIndex As Integer)
        m_CurrentTooltipField = ""
        m_CurrentTooltipWord = ""
        ' When editing is allowed and the document has no fields, there is no field context to
        ' show, so the tooltip is refreshed with blank values.
        If m_oXDoc.Fields.Count = 0 And Me.m_bAllowFieldEditing = True Then
            Me.RefreshTooltip()
            Exit Sub
        End If
        If ZoneIndex >= 0 Then
            Dim oZone As MpsSelectionZone
            Try
                oZone = MpsViewer1.Zones(ZoneIndex)
            Catch ex As Exception
                ToolTip1.SetToolTip(MpsViewer1, "")
                Exit Sub
            End Try

            If Me.m_bAllowFieldEditing AndAlso oZone.Longtag > -1 Then
                Dim ZoneInfo As ZoneInfo = m_oZoneInfos.Item(ZoneIndex)
                ' A keyword zone gets a tooltip built by ZoneInfo from the word text. A plain word
                ' shows its text along with the current field name.
                If ZoneInfo.IsKeyWord Then
                    Dim sText = Me.GetTextByZone(oZone)
                    m_CurrentTooltipWord = ZoneInfo.GetKeyWordToolTip(sText)
                Else
                    m_CurrentTooltipWord = Me.GetTextByZone(oZone)
                    If Not m_CurrentFieldName Is Nothing Then
                        ' While Ctrl is held, m_AddMode follows whether the hovered zone lies on
                        ' the current field's line, as judged by IsZoneInFieldLine. Without Ctrl
                        ' both flags are cleared.
                        If KeyBoard.CtrlKeyPressed Then
                            If oZone Is Nothing Then
                                m_IsZoneInFieldLine = False
                                m_AddMode = True
                            Else
                                Dim cif As CscXDocField = GetXDocFieldByName(m_CurrentFieldName)
                                If Not cif Is Nothing Then
                                    m_IsZoneInFieldLine = IsZoneInFieldLine(oZone, cif)
                                    m_AddMode = m_IsZoneInFieldLine
                                Else
                                    m_AddMode = False
                                    m_IsZoneInFieldLine = False
                                End If
                            End If
                        Else
                            m_AddMode = False
                            m_IsZoneInFieldLine = False
                        End If
                        m_CurrentTooltipField = m_CurrentFieldName
                    End If
                End If
            ElseIf Not oZone.StringTag Is Nothing AndAlso oZone.StringTag.Length > 0 Then
                m_CurrentTooltipField = oZone.StringTag
                m_AddMode = False
            End If
        Else
            m_CurrentTooltipWord = ""
        End If
        Me.RefreshTooltip()
    End Sub

    ''' <summary>
    ''' A plain variant that shows only the hovered word's text and sets the tooltip directly
    ''' instead of calling RefreshTooltip. Non-word zones give "" through GetTextByZone.
    ''' </summary>
    Private Sub DisplayTooltipFieldResults(ByVal ZoneIndex As Integer)
        m_CurrentTooltipField = Nothing
        m_CurrentTooltipWord = Nothing
        Dim sTooltip As String
        If ZoneIndex >= 0 Then
            Dim oZone As MpsSelectionZone
            Try
                oZone = MpsViewer1.Zones(ZoneIndex)
            Catch ex As Exception
                ToolTip1.SetToolTip(MpsViewer1, "")
                Exit Sub
            End Try

            m_CurrentTooltipWord = Me.GetTextByZone(oZone)
        Else
            m_CurrentTooltipWord = ""
        End If
        sTooltip = m_CurrentTooltipWord
        ToolTip1.SetToolTip(MpsViewer1, sTooltip)
    End Sub

    ''' <summary>
    ''' Resolves the entered name against m_oExtrFields into m_InternalField, then clears the old
    ''' selection before selecting and panning to the new field. m_CurrentFieldSource changes only
    ''' when the name is found, while m_eFieldSource is always set to Extraction.
    ''' </summary>
    Private Sub CtlFieldGroups1_ExtractionFieldEnter(ByVal sFieldName As String) Handles CtlFieldGroups1.ExtractionFieldEnter
        m_eFieldSource = eFieldSource.Extraction
        If Not sFieldName Is Nothing AndAlso sFieldName.Length > 0 Then
            m_CurrentFieldName = sFieldName
        Else
            m_CurrentFieldName = Nothing
        End If
        ' A null or empty name, a missing extraction field set or an unknown name all leave no
        ' current field.
        If sFieldName Is Nothing OrElse sFieldName.Length = 0 Then
            m_InternalField = Nothing
        ElseIf Me.m_oExtrFields Is Nothing Then
            m_InternalField = Nothing
        ElseIf Me.m_oExtrFields.XDocFields.ContainsKey(sFieldName) = True Then
            m_InternalField = Me.m_oExtrFields.XDocFields(sFieldName)
            m_CurrentFieldSource = eFieldSource.Extraction
        Else
            m_InternalField = Nothing
        End If
        Me.RemoveFieldSelection()
        Me.SelectFieldInViewer(True)
        Me.PanToField()
    End Sub

    ''' <summary>
    ''' Works like the extraction variant but looks the name up in m_oXDocFields and also requires a
    ''' loaded document. When the field is found, it switches the display mode by field type.
    ''' </summary>
    Private Sub CtlFieldGroups1_FieldEnter(ByVal sFieldName As String) Handles CtlFieldGroups1.FieldEnter
        m_eFieldSource = eFieldSource.XDoc
        If Not sFieldName Is Nothing AndAlso sFieldName.Length > 0 Then
            m_CurrentFieldName = sFieldName
        Else
            m_CurrentFieldName = Nothing
        End If
        If m_oXDoc Is Nothing Then
            m_InternalField = Nothing
        ElseIf sFieldName Is Nothing OrElse sFieldName.Length = 0 Then
            m_InternalField = Nothing
        ElseIf Me.m_oXDocFields Is Nothing Then
            m_InternalField = Nothing
        ElseIf Me.m_oXDocFields.XDocFields.ContainsKey(sFieldName) = True Then
            m_InternalField = Me.m_oXDocFields.XDocFields(sFieldName)
            m_CurrentFieldSource = eFieldSource.XDoc
        Else
            m_InternalField = Nothing
        End If
        Me.RemoveFieldSelection()
        Me.SelectFieldInViewer(True)
        Me.PanToField()

        ' If the lookup failed, the display mode is left unchanged.
        If m_InternalField IsNot Nothing Then
            If m_InternalField.FieldType = CscExtractionFieldType.CscExtractionFieldTypeXDocValidation Then
                Me.DisplayMode = eDisplayMode.Zone
            Else
                Me.DisplayMode = eDisplayMode.Fields
            End If
        End If

    End Sub

    ''' <summary>
    ''' Validates with the value typed in the field list.
    ''' </summary>
    Private Sub CtlFieldGroups1_FieldLeave(ByVal sFieldName As String, ByVal sFieldValue As String) Handles CtlFieldGroups1.FieldLeave
        Me.ValidateField(sFieldName, sFieldValue)
    End Sub

    ''' <summary>
    ''' Uses the other ValidateField overload, which takes the suppress-training flag instead of a
    ''' text value.
    ''' </summary>
    Private Sub CtlFieldGroups1_FieldSuppressTrainingChanged(ByVal sFieldName As String, ByVal bSuppress As Boolean) Handles CtlFieldGroups1.FieldSuppressTrainingChanged
        Me.ValidateField(sFieldName, bSuppress)
    End Sub

    Private Sub CtlFieldGroups1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CtlFieldGroups1.KeyDown
        ' The Delete key clears the current field only while field editing is allowed.
        If e.KeyCode = Keys.Delete AndAlso m_bAllowFieldEditing Then
            Me.ClearField()
        End If
    End Sub

    Private Sub CtlFieldGroups1_DisplayFieldProperties(ByVal oField As Field) Handles CtlFieldGroups1.DisplayFieldProperties
        RaiseEvent DisplayFieldProperties(oField)
    End Sub

    Private Sub CtlFieldGroups1_DisplayLocatorProperties(ByVal oField As Field) Handles CtlFieldGroups1.DisplayLocatorProperties
        RaiseEvent DisplayLocatorProperties(oField)
    End Sub

    ''' <summary>
    ''' Restores the default background on every zone that still carries the rubberband colour. It
    ''' does not touch field or keyword colours.
    ''' </summary>
    Private Sub ClearRubberbandSelection()
        Dim i As Integer
        Dim z As MpsSelectionZone
        For i = Me.MpsViewer1.Zones.Count - 1 To 0 Step -1
            z = Me.MpsViewer1.Zones.Item(i)
            If z.BackgroundColor.CompareTo(Me.m_ColSelectedByRubberband) = 0 Then
                z.BackgroundColor = Me.m_ColDefault
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Removes non-word zones drawn with the field-selection border. The loop runs backwards
    ''' because Remove(i) shifts the indices of later zones.
    ''' </summary>
    Private Sub RemoveViewerSelection()
        Dim i As Integer
        Dim z As MpsSelectionZone
        For i = Me.MpsViewer1.Zones.Count - 1 To 0 Step -1
            z = Me.MpsViewer1.Zones.Item(i)
            If z.BorderColor.CompareTo(Me.m_ColFieldSelection) = 0 And z.Longtag < 0 Then
                Me.MpsViewer1.Zones.Remove(i)
            End If
        Next i
    End Sub

    Private Sub RemoveFieldSelection()
        Me.CtlFieldGroups1.RemoveFieldSelection()
    End Sub

    ''' <summary>
    ''' LongTag holds the word's index in the document's word list, and negative values mean the
    ''' zone is not a word.
    ''' </summary>
    Private Function GetTextByZone(ByVal oZone As MpsSelectionZone) As String
        If m_oXDoc Is Nothing Then
            Return ""
        End If
        If oZone.Longtag < 0 Then
            Return ""
        End If
        Return Me.m_oXDoc.words.ItemByIndex(oZone.Longtag).text
    End Function

    ''' <summary>
    ''' A field zone carries its field name in StringTag, and an unknown name gives "".
    ''' </summary>
    Private Function GetTextOfFieldByZone(ByVal Zone As MpsSelectionZone) As String
        If m_oXDoc Is Nothing Then
            Return ""
        End If
        Dim sName As String
        sName = Zone.StringTag
        If m_oXDoc.fields.Exists(sName) = True Then
            Return m_oXDoc.fields.ItemByName(sName).Text
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' A linear search that returns the first zone whose LongTag equals the word index, or Nothing
    ''' if no zone matches.
    ''' </summary>
    Private Function GetZoneByWordIndex(ByVal nWIdx As Integer) As MpsSelectionZone
        Dim oZone As MpsSelectionZone, i As Integer
        For i = 0 To MpsViewer1.Zones.Count - 1
            oZone = MpsViewer1.Zones.Item(i)
            If nWIdx = oZone.Longtag Then
                Return oZone
            End If
        Next i
        Return Nothing
    End Function

    ''' <summary>
    ''' Recolours zones for the current marquee corner (nX, nY). Zones that Overlaps accepts with
    ''' 0.25 are marked, and marked zones that fall outside are restored to their field colour or
    ''' the default. The first zone marked in a drag fixes a vertical band, and later zones are
    ''' considered only if they cross it. That keeps the marquee to the first word's line.
    ''' </summary>
    Private Sub Rubberband(ByVal nX As Integer, ByVal nY As Integer)
        Dim i As Integer
        Dim z As MpsSelectionZone
        Dim nFBIdx As Integer
        Dim nZoneBottom As Integer
        Dim bZoneMarked As Boolean

        bZoneMarked = False

        For i = 0 To MpsViewer1.Zones.Count - 1
            z = MpsViewer1.Zones.Item(i)

            ' The phase is chosen for each zone, so once the first word is found partway through
            ' the loop, the later zones in the same pass already use the band test.
            If m_nFirstTop = 0 And m_nFirstBottom = 0 Then
                ' Find first word in marquee area
                If Overlaps(nX, nY, z, 0.25) = True Then
                    ' Zones already marked and white zones with a visible border are never marked
                    ' by the marquee.
                    If z.BackgroundColor.CompareTo(Me.m_ColSelectedByRubberband) <> 0 And Not (z.BackgroundColor.CompareTo(m_ColWhite) = 0 And z.BorderVisible = True) Then
                        If m_nFirstTop = 0 And m_nFirstBottom = 0 Then
                            m_nFirstTop = z.Top
                            m_nFirstBottom = z.Top + z.Height
                        End If
                        z.BackgroundColor = Me.m_ColSelectedByRubberband
                        bZoneMarked = True
                    End If
                Else
                    If z.BackgroundColor.CompareTo(Me.m_ColSelectedByRubberband) = 0 Then

                        ' A zone leaving the marquee gets back the colour of the field it already
                        ' belongs to, if any, instead of the default.
                        Dim oExistingField As CscXDocField = AddedToField(z)
                        If Not oExistingField Is Nothing Then
                            Me.SetZoneColorByField(oExistingField, z)
                        Else
                            z.BackgroundColor = Me.m_ColDefault
                        End If
                        bZoneMarked = True
                    End If
                End If
            Else
                ' Mark every zone in marquee area between first and last
                nFBIdx = z.Top
                nZoneBottom = z.Top + z.Height
                ' Begin of current word overlaps with area between first and last?
                If nFBIdx < m_nFirstBottom Then
                    ' End of current word overlaps with area between first and last?
                    If nZoneBottom > m_nFirstTop Then
                        ' Mark zone
                        If Overlaps(nX, nY, z, 0.25) = True Then
                            If z.BackgroundColor.CompareTo(Me.m_ColSelectedByRubberband) <> 0 And Not (z.BackgroundColor.CompareTo(m_ColWhite) = 0 And z.BorderVisible = True) Then
                                z.BackgroundColor = Me.m_ColSelectedByRubberband
                                bZoneMarked = True
                            End If
                        Else
                            If z.BackgroundColor.CompareTo(Me.m_ColSelectedByRubberband) = 0 Then
                                Dim oExistingField As CscXDocField = AddedToField(z)
                                If Not oExistingField Is Nothing Then
                                    Me.SetZoneColorByField(oExistingField, z)
                                Else
                                    z.BackgroundColor = Me.m_ColDefault
                                End If
                                bZoneMarked = True
                            End If
                        End If
                    End If

                End If
            End If
        Next i

        ' The tooltip is rebuilt only when at least one zone changed colour in this pass, and it
        ' receives the Shift state.
        If bZoneMarked Then
            SetToolTipForRubberband(KeyBoard.ShiftKeyPressed)
        End If
    End Sub

    ''' <summary>
    ''' Every zone in keyword colour goes back to white, and then the current field is redrawn so
    ''' its own selection colours are restored.
    ''' </summary>
    Private Sub ClearKeyWordHightlighting()
        Dim nZone As Integer
        Dim oZone As MpsSelectionZone
        For nZone = MpsViewer1.Zones.Count - 1 To 0 Step -1
            oZone = MpsViewer1.Zones.Item(nZone)
            If oZone.BackgroundColor = m_ColKeyWord Then
                oZone.BackgroundColor = m_ColWhite
            End If
        Next
        Me.SelectFieldInViewer(False)
    End Sub

    ''' <summary>
    ''' Replaces all viewer zones with one transparent zone per table column on the current display
    ''' page. Odd column indexes get the dark colour and even ones the light colour, for example
    ''' column 0 light and column 1 dark. m_bIgnoreViewerEvents is True only while the zones are
    ''' rebuilt.
    ''' </summary>
    Private Sub HighlightTrainingTableColumns()
        Dim c0 As Integer, c1 As Integer
        Dim oColumn As CscXDocTableColumn
        Dim oZone As MpsSelectionZone

        m_bIgnoreViewerEvents = True
        MpsViewer1.Zones.Clear()
        For c0 = 0 To Me.m_oTable.Columns.Count - 1
            oColumn = Me.m_oTable.Columns.ItemByIndex(c0)
            oZone = MpsViewer1.Zones.Append(oColumn.Left(Me.m_CurrentDisplayPage), oColumn.Top(Me.m_CurrentDisplayPage), oColumn.Width(Me.m_CurrentDisplayPage), oColumn.Height(Me.m_CurrentDisplayPage))
            ' For better readability at zoom factors above 100 percent, only highlight the tables `rows and/or columns
            If c0 Mod 2 = 1 Then
                oZone.BackgroundColor = Convert.ToUInt32(m_ColDark)
            Else
                oZone.BackgroundColor = Convert.ToUInt32(m_ColLight)
            End If
            oZone.BorderWidth = 1
            oZone.Transparent = True
            oZone.BorderVisible = m_bContrastedHighlighting
            oZone.BorderColor = Convert.ToUInt32(m_ColBorderColor)
            ' LongTag -2 marks these zones as non-words, so GetTextByZone returns "" and the
            ' keyword toggle ignores them.
            oZone.LongTag = -2
        Next c0
        m_bIgnoreViewerEvents = False
    End Sub

    ''' <summary>
    ''' Replaces all zones with one zone per cell, using only cells whose PageIndex is the current
    ''' display page. The shade alternates by row index, so every cell in row 1 is dark and every
    ''' cell in row 0 is light.
    ''' </summary>
    Private Sub HighlightTrainingTableCells()
        Dim c0 As Integer, c1 As Integer
        Dim oRow As CscXDocTableRow, oCell As CscXDocTableCell
        Dim oZone As MpsSelectionZone

        m_bIgnoreViewerEvents = True
        MpsViewer1.Zones.Clear()
        For c0 = 0 To Me.m_oTable.Rows.Count - 1
            oRow = Me.m_oTable.Rows.ItemByIndex(c0)
            For c1 = 0 To oRow.Cells.Count - 1
                oCell = oRow.Cells.ItemByIndex(c1)
                If oCell.PageIndex = Me.m_CurrentDisplayPage Then
                    oZone = MpsViewer1.Zones.Append(oCell.Left, oCell.Top, oCell.Width, oCell.Height)
                    ' For better readability at zoom factors above 100 percent, only highlight the tables `rows and/or columns
                    If c0 Mod 2 = 1 Then
                        oZone.BackgroundColor = Convert.ToUInt32(m_ColDark)
                    Else
                        oZone.BackgroundColor = Convert.ToUInt32(m_ColLight)
                    End If
                    oZone.BorderWidth = 1
                    oZone.Transparent = True
                    oZone.BorderVisible = m_bContrastedHighlighting
                    oZone.BorderColor = Convert.ToUInt32(m_ColBorderColor)
                    oZone.LongTag = -2
                End If
            Next c1
        Next c0
        m_bIgnoreViewerEvents = False
    End Sub

    ''' <summary>
    ''' Replaces all zones with one zone per row that has started by the current page and has a
    ''' positive width there. Rows that begin on a later page or have no extent on this page are
    ''' skipped, and shading alternates by row index.
    ''' </summary>
    Private Sub HighlightTrainingTableRows()
        Dim c0 As Integer
        Dim oRow As CscXDocTableRow
        Dim oZone As MpsSelectionZone

        m_bIgnoreViewerEvents = True
        MpsViewer1.Zones.Clear()
        For c0 = 0 To Me.m_oTable.Rows.Count - 1
            oRow = Me.m_oTable.Rows.ItemByIndex(c0)
            If oRow.StartPage <= Me.m_CurrentDisplayPage AndAlso oRow.Width(Me.m_CurrentDisplayPage) > 0 Then
                oZone = MpsViewer1.Zones.Append(oRow.Left(Me.m_CurrentDisplayPage), oRow.Top(Me.m_CurrentDisplayPage), oRow.Width(Me.m_CurrentDisplayPage), oRow.Height(Me.m_CurrentDisplayPage))
                ' For better readability at zoom factors above 100 percent, only highlight the tables `rows and/or columns
                If c0 Mod 2 = 1 Then
                    oZone.BackgroundColor = Convert.ToUInt32(m_ColDark)
                Else
                    oZone.BackgroundColor = Convert.ToUInt32(m_ColLight)
                End If
                oZone.BorderWidth = 1
                oZone.Transparent = True
                oZone.BorderVisible = m_bContrastedHighlighting
                oZone.BorderColor = Convert.ToUInt32(m_ColBorderColor)
                oZone.LongTag = -2
            End If
        Next c0
        m_bIgnoreViewerEvents = False
    End Sub

End Class
