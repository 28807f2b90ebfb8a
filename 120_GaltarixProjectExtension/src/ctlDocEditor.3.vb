' Keeps a page viewer and a field-list control in step for one loaded document. It switches
' display modes, reloads pages and highlighting, clears and commits field values, and looks up
' on-page positions for fields that have text but no coordinates. RefreshFields calls
' ShowXDocFields and ShowExtractionFields; each pushes values to the field list, re-binds the
' selected field, redisplays the current page and pans to the field. The DisplayMode setter also
' redisplays the page and sets the viewer's edit permissions for each mode. m_bIgnoreViewerEvents
' is raised around programmatic zone changes. DisplayPage throws until the field-groups
' initialized flag is set, so initialization must come before any display.
Imports Galtarix.Cascade
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.InvoiceLoc
Imports System.ComponentModel
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Cascade.Project
Imports System.Drawing
Imports Galtarix.Shared
Imports Galtarix.Memphis
Imports Galtarix.Memphis.Viewer
Imports Galtarix.Cascade.Image
Imports Galtarix.Locator

Partial Public Class ctlDocEditor
    Inherits UserControl
    Implements IDocViewer, IDocumentViewer, IDocumentViewerProperties


#Region "Members"

#End Region

#Region "Methods"
    ' Displays a document page
    Private Sub DisplayPage(ByVal PageNumber As Integer)

        ' Every display path reaches this guard, including the DisplayMode setter, ShowXDocFields
        ' and ShowExtractionFields, so none of them works before initialization.
        If Not m_bFieldGroupsInitialized Then
            Throw New Exception("ctlDocEditor must be initialized with project settings before displaying documents. Please call 'InitializeDocEditor' first!")
        End If

        ' -1 selects m_CurrentDisplayPage, which is a separate field from m_CurrentPage; the
        ' DisplayMode setter and the Show methods pass m_CurrentPage explicitly.
        If (PageNumber = -1) Then
            PageNumber = m_CurrentDisplayPage
        End If

        ' Don't reload the image if it hasn't changed.
        If Not m_bDisplayModeChanged Then
            ' The image is skipped only while the DisplayMode setter holds m_bDisplayModeChanged
            ' True; in that case only the highlighting below is redone for the new mode.
            DisplayXDocPage(PageNumber, False)
        End If
        ' Set even when the image was not reloaded, so PageIndex always reports the page last
        ' requested here.
        m_CurrentPage = PageNumber

        m_bIgnoreViewerEvents = True

        ' EditFields shows no zones. The three field modes rebuild highlighting and reset
        ' HighlightMode. Table and training modes leave the zones as they are.
        Select Case m_DisplayMode
            Case eDisplayMode.EditFields
                MpsViewer1.Zones.Clear()
            Case eDisplayMode.InvoiceFields, eDisplayMode.XDocFields, eDisplayMode.ExtractionFieldLineItems
                RefreshHighlighting()

                HighlightMode = eHighlightMode.None
        End Select

        m_bIgnoreViewerEvents = False
    End Sub

    ''' <summary>
    ''' Reloads m_CurrentPage with True as the second argument, unlike DisplayPage. It does not
    ''' check the initialization flag, and its highlighting branch leaves out
    ''' ExtractionFieldLineItems.
    ''' </summary>
    Public Sub RefreshPage()
        DisplayXDocPage(PageIndex, True)
        m_bIgnoreViewerEvents = True

        Select Case m_DisplayMode
            Case eDisplayMode.EditFields
                MpsViewer1.Zones.Clear()
            Case eDisplayMode.InvoiceFields, eDisplayMode.XDocFields
                RefreshHighlighting()
                HighlightMode = eHighlightMode.None
        End Select

        m_bIgnoreViewerEvents = False
    End Sub

    ''' <summary>
    ''' Empties m_oXDocFields, the collection that ShowXDocFields, ValidateField and
    ''' FindFieldCoordinates look fields up in.
    ''' </summary>
    Public Sub ClearFields()
        m_oXDocFields.Clear()
    End Sub

    Public Sub RefreshTableLabels()
        CtlFieldGroups1.RefreshTableLabels()
    End Sub

    ' Refresh display after setting new document.
    Public Sub RefreshFields(ByVal newDisplaymode As eDisplayMode)
        ' Both Show methods below call DisplayPage themselves, so the page may be redrawn twice
        ' before the zones are cleared.
        m_bIgnoreViewerEvents = True

        ' Handle fields. Display both sets of fields, highlight only one set
        ShowXDocFields()
        ShowExtractionFields()

        ' Remove highlighting of previous document
        MpsViewer1.Zones.Clear()

        ' A new mode goes through the DisplayMode setter, which redraws for that mode. For an
        ' unchanged mode, HighlightWords refills the zones that were just cleared.
        If newDisplaymode <> DisplayMode Then
            DisplayMode = newDisplaymode
        Else
            HighlightWords()
        End If

        m_bIgnoreViewerEvents = False
    End Sub

    ''' <summary>
    ''' Does nothing in EditFields, where DisplayPage keeps the zones empty.
    ''' </summary>
    Public Sub RefreshHighlighting()
        If m_DisplayMode <> eDisplayMode.EditFields Then
            MpsViewer1.Zones.Clear()
            HighlightWords()
        End If
    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Browsable(False) hides the property from the designer's property grid. The value is
    ''' m_CurrentPage as last set by DisplayPage.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property PageIndex As Integer
        Get
            Return m_CurrentPage
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property XDocument As CscXDocument
        Get
            Return m_oXDoc
        End Get
    End Property

    Public Property DisplayMode As eDisplayMode Implements IDocViewer.DisplayMode
        Get
            Return m_DisplayMode
        End Get
        Set(ByVal Value As eDisplayMode)
            ' Assigning the current mode again does nothing, not even the permission reset below.
            If Value <> m_DisplayMode Then
                m_DisplayMode = Value

                ' For every mode but ExtractionFields, the page is redisplayed with
                ' m_bDisplayModeChanged True, so only highlighting is redone. The flag is cleared
                ' afterwards so later DisplayPage calls reload the image again.
                If m_DisplayMode <> eDisplayMode.ExtractionFields Then
                    m_bDisplayModeChanged = True

                    'Reload the current page, since highlighting will be different
                    If m_oXDoc IsNot Nothing Then
                        DisplayPage(m_CurrentPage)
                    End If

                    m_bDisplayModeChanged = False
                End If


                ' Reset previous settings of mpsViewer
                MpsViewer1.AllowDeletion = True
                MpsViewer1.AllowInsert = True
                MpsViewer1.AllowMove = True
                MpsViewer1.AllowResize = True
                MpsViewer1.AllowSelection = True


                ' Per-mode permissions apply only when m_ViewerSelectField is set; otherwise all
                ' five Allow flags stay True. Keyword highlighting is switched off here and turned
                ' back on only for XDocFields.
                If m_ViewerSelectField Then
                    m_bHighlightKeyWords = False

                    Select Case m_DisplayMode
                        ' The viewer becomes read-only but the field list stays enabled, so values
                        ' are edited in the list, not by drawing zones.
                        Case eDisplayMode.EditFields
                            RemoveViewerSelection()
                            SelectFieldInViewer(False)
                            CtlFieldGroups1.Enabled = True

                            MpsViewer1.AllowDeletion = False
                            MpsViewer1.AllowInsert = False
                            MpsViewer1.AllowMove = False
                            MpsViewer1.AllowResize = False
                            MpsViewer1.AllowSelection = False
                        Case eDisplayMode.InvoiceFields, eDisplayMode.XDocFields
                            SelectFieldInViewer(False)

                            ' Example: in InvoiceFields the flag stays False and
                            ' ClearKeyWordHightlighting runs; in XDocFields it becomes True and
                            ' HighlightAllKeyWords runs.
                            If m_DisplayMode = eDisplayMode.XDocFields Then
                                m_bHighlightKeyWords = True
                            End If

                            If Not m_bHighlightKeyWords Then
                                ClearKeyWordHightlighting()
                            Else
                                HighlightAllKeyWords()
                            End If

                            CtlFieldGroups1.Enabled = True
                        ' This mode also clears the zones itself, because the page redisplay above
                        ' was skipped for it.
                        Case eDisplayMode.ExtractionFields
                            MpsViewer1.AllowDeletion = False
                            MpsViewer1.AllowInsert = False
                            MpsViewer1.AllowMove = False
                            MpsViewer1.AllowResize = False
                            MpsViewer1.AllowSelection = False

                            MpsViewer1.Zones.Clear()
                            CtlFieldGroups1.Enabled = False
                        Case eDisplayMode.ExtractionTableRows
                            MpsViewer1.AllowDeletion = False
                            MpsViewer1.AllowInsert = False
                            MpsViewer1.AllowMove = False
                            MpsViewer1.AllowResize = False
                            MpsViewer1.AllowSelection = False
                            CtlFieldGroups1.Enabled = False
                        Case eDisplayMode.ExtractionFieldLineItems
                            MpsViewer1.AllowDeletion = False
                            MpsViewer1.AllowInsert = False
                            MpsViewer1.AllowMove = False
                            MpsViewer1.AllowResize = False
                            MpsViewer1.AllowSelection = False
                            CtlFieldGroups1.Enabled = True
                        ' Permissions here are not fixed; CheckViewerAllows sets them from the
                        ' current table's line-item template.
                        Case eDisplayMode.XDocTableHeaders
                            HighlightMasterItem()
                            CheckViewerAllows()

                            CtlFieldGroups1.Enabled = False
                        Case eDisplayMode.TrainingTableRows
                            MpsViewer1.AllowDeletion = False
                            MpsViewer1.AllowInsert = False
                            MpsViewer1.AllowMove = False
                            MpsViewer1.AllowResize = False
                            MpsViewer1.AllowSelection = False
                            HighlightTrainingTableRows()
                            CtlFieldGroups1.Enabled = False
                        Case eDisplayMode.TrainingTableCells
                            MpsViewer1.AllowDeletion = False
                            MpsViewer1.AllowInsert = False
                            MpsViewer1.AllowMove = False
                            MpsViewer1.AllowResize = False
                            MpsViewer1.AllowSelection = False
                            HighlightTrainingTableCells()
                            CtlFieldGroups1.Enabled = False
                        Case eDisplayMode.TrainingTableColumns
                            MpsViewer1.AllowDeletion = False
                            MpsViewer1.AllowInsert = False
                            MpsViewer1.AllowMove = False
                            MpsViewer1.AllowResize = False
                            MpsViewer1.AllowSelection = False
                            HighlightTrainingTableColumns()
                            CtlFieldGroups1.Enabled = False
                    End Select
                End If

            End If
        End Set
    End Property

    ''' <summary>
    ''' Needs m_CurrentFieldName to name a field of m_oXDoc that has a Table; the ItemByName result
    ''' is used without a check.
    ''' </summary>
    Private Sub CheckViewerAllows()
        If Not m_CurrentFieldName Is Nothing Then
            Dim oXDocTableLineItemTemplate As CscXDocTableLineItemTemplate

            oXDocTableLineItemTemplate = m_oXDoc.Fields.ItemByName(m_CurrentFieldName).Table.LineItemTemplate
            ' A template counts as placed when Page >= 0 and Width + Height > 0. Example: Page 0,
            ' Width 0, Height 12 gives 12 > 0, so it is placed and can be moved, resized or
            ' deleted but not inserted. Page -1 allows only insertion.
            If (oXDocTableLineItemTemplate.Page >= 0) And
            (oXDocTableLineItemTemplate.Width + oXDocTableLineItemTemplate.Height > 0) Then
                'template exists on page
                MpsViewer1.AllowInsert = False
                MpsViewer1.AllowDeletion = True
                MpsViewer1.AllowMove = True
                MpsViewer1.AllowResize = True
                MpsViewer1.AllowSelection = True
            Else
                'template does not exist on page
                MpsViewer1.AllowInsert = True
                MpsViewer1.AllowDeletion = False
                MpsViewer1.AllowMove = False
                MpsViewer1.AllowResize = False
                MpsViewer1.AllowSelection = False
            End If

        End If
    End Sub

    ''' <summary>
    ''' Guarded on m_InternalField but clears by m_CurrentFieldName, and refreshes the field list.
    ''' </summary>
    Public Sub ClearField()
        If Not m_InternalField Is Nothing Then
            InternalClearField(m_CurrentFieldName, True)
        End If
    End Sub

    ''' <summary>
    ''' Zone colours and keyword highlighting are reset while the field still holds its data, before
    ''' Clear runs. Any exception in these steps is swallowed, which skips the rest and the
    ''' FieldChanged event.
    ''' </summary>
    Private Sub InternalClearField(ByVal sFieldName As String, Optional bRefreshFieldList As Boolean = True)
        Try
            Dim oXDocField As CscXDocField = m_oXDoc.Fields.ItemByName(sFieldName)

            SetZonesColorOfFieldToDefault(oXDocField)
            RemoveKeywordHighlightingOfField(oXDocField)
            RemoveKeywordsOfField(oXDocField)
            oXDocField.Clear()
            ' Clears the matching entry in m_oXDocFields as well as the document field, so both
            ' views of the field stay consistent.
            m_oXDocFields.XDocFields(sFieldName).Clear()

            If bRefreshFieldList = True Then
                ' hide fields that can't be edited
                ShowXDocFields()
            End If

            RaiseEvent FieldChanged()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Passes False so the field list is rebuilt once at the end, not once per field. FieldChanged
    ''' fires once for each field cleared without error plus once more; three fields give four
    ''' events.
    ''' </summary>
    Public Sub ClearAllFields()
        Dim i As Integer

        If m_oXDoc IsNot Nothing Then
            For i = 0 To m_oXDoc.Fields.Count - 1
                InternalClearField(m_oXDoc.Fields.ItemByIndex(i).Name, False)
            Next

            ' hide fields that can't be edited
            ShowXDocFields()

            RaiseEvent FieldChanged()
        End If
    End Sub

#End Region

    Public Sub SetFieldColor(sFieldName As String, FieldColor As Color)
        CtlFieldGroups1.SetFieldColor(sFieldName, FieldColor)
    End Sub

    ''' <summary>
    ''' Keeps the local flag and the field list's own setting the same.
    ''' </summary>
    Public Sub SetAllowFieldEditing(ByVal bVal As Boolean)
        m_bAllowFieldEditing = bVal
        Me.CtlFieldGroups1.AllowFieldEditing = bVal
    End Sub

    Public Function GetAllowFieldEditing() As Boolean
        Return m_bAllowFieldEditing
    End Function

    ''' <summary>
    ''' Commits the field list's current text for the selected field through the String overload of
    ''' ValidateField.
    ''' </summary>
    Public Sub StopEditing()
        Dim sFieldName As String
        Dim sFieldValue As String


        sFieldName = Me.m_CurrentFieldName

        If sFieldName IsNot Nothing Then
            sFieldValue = Me.CtlFieldGroups1.GetFieldValue(sFieldName)
            ValidateField(sFieldName, sFieldValue)
        End If

    End Sub

#Region "Private Methods"


    ''' <summary>
    ''' The field is taken from m_oXDocFields only when m_oXDoc also has a field of that name;
    ''' otherwise nothing happens.
    ''' </summary>
    Private Sub ValidateField(ByVal sFieldName As String, ByVal sFieldValue As String)
        Dim xdocField As CscXDocField = Nothing

        If Not Me.m_oXDoc Is Nothing Then
            If Me.m_oXDoc.Fields.Exists(sFieldName) Then
                xdocField = m_oXDocFields.XDocFields(sFieldName)
            End If
        End If

        If Not xdocField Is Nothing Then
            ' VB's <> treats Nothing as "", so Text "" and a Nothing value count as equal and
            ' raise no event. Example: Text "100" with value "" takes the clearing branch below.
            If xdocField.Text <> sFieldValue Then
                If String.IsNullOrEmpty(sFieldValue) Then
                    xdocField.ClearForExtractionTraining()
                    SetZonesColorOfFieldToDefault(xdocField)
                    RemoveKeywordHighlightingOfField(xdocField)
                    RemoveKeywordsOfField(xdocField)
                Else
                    xdocField.Text = sFieldValue
                End If

                RaiseEvent FieldChanged()
            End If
        End If

    End Sub


    ''' <summary>
    ''' Chosen over the String overload when the second argument is Boolean. FieldChanged is raised
    ''' only when SuppressTraining actually changes.
    ''' </summary>
    Private Sub ValidateField(ByVal sFieldName As String, ByVal bSuppressTraining As Boolean)
        Dim xdocField As CscXDocField = Nothing

        If Not Me.m_oXDoc Is Nothing Then
            If Me.m_oXDoc.Fields.Exists(sFieldName) Then
                xdocField = m_oXDocFields.XDocFields(sFieldName)
            End If
        End If

        If Not xdocField Is Nothing Then
            If xdocField.SuppressTraining <> bSuppressTraining Then
                xdocField.SuppressTraining = bSuppressTraining
                RaiseEvent FieldChanged()
            End If
        End If

    End Sub

#End Region
#Region "GetCoordinates"

    ' Finds the coordinates of fields where possible
    Private Sub FindFieldCoordinates(ByVal oXDoc As CscXDocument)
        Dim intIdx As Integer
        Dim oXDocField As CscXDocField

        ' Only fields with text, Confidence <= 0, Width 0 and an entry in m_oXDocFields are
        ' searched. This runs on each ShowXDocFields call, so a field with no match is searched
        ' again every time.
        For intIdx = 0 To oXDoc.Fields.Count - 1
            oXDocField = oXDoc.Fields.ItemByIndex(intIdx)

            If (Len(oXDocField.Text) > 0) Then
                If oXDocField.Confidence <= 0 Then
                    If (oXDocField.Width = 0) Then
                        If m_oXDocFields.XDocFields.ContainsKey(oXDocField.Name) Then


                            ' Field has text but no coordinates
                            SearchFieldPosition(oXDoc, oXDocField)


                        End If
                    End If
                End If
            End If

        Next
    End Sub

    ' Find the coordinates of field's text
    ' Search for a complete match first and for a partial match second
    ' The partial match checks the beginning or the end of the text
    Private Sub SearchFieldPosition(ByVal xdoc As CscXDocument, ByVal oXDocField As CscXDocField)
        Dim iPage As Integer
        Dim iLine As Integer
        Dim numWords As Integer
        Dim iWord As Integer
        Dim oXDocPage As CscXDocPage
        Dim oXDocTextLine As CscXDocTextLine
        Dim oXDocWord As CscXDocWord
        Dim oXDocWord2 As CscXDocWord
        Dim oXDocFieldAlternative As CscXDocFieldAlternative


        Dim sWordText As String
        Dim iTextIndex As Integer

        ' Every word of every line of every page is checked. Each hit appends an alternative with
        ' Confidence -1, so one field may gain several alternatives.
        For iPage = 0 To xdoc.Pages.Count - 1
            oXDocPage = xdoc.Pages.ItemByIndex(iPage)
            For iLine = 0 To oXDocPage.TextLines.Count - 1
                oXDocTextLine = oXDocPage.TextLines.ItemByIndex(iLine)
                numWords = oXDocTextLine.Words.Count
                For iWord = 0 To numWords - 1
                    oXDocWord = oXDocTextLine.Words.ItemByIndex(iWord)
                    If oXDocField.Text = oXDocWord.Text Then
                        oXDocFieldAlternative = oXDocField.Alternatives.Create()
                        oXDocFieldAlternative.Left = oXDocWord.Left
                        oXDocFieldAlternative.Top = oXDocWord.Top
                        oXDocFieldAlternative.Width = oXDocWord.Width
                        oXDocFieldAlternative.Height = oXDocWord.Height
                        oXDocFieldAlternative.PageIndex = oXDocWord.PageIndex
                        oXDocFieldAlternative.Confidence = -1
                    Else
                        ' Partial width is scaled by character count. Example: word "INV12345" is
                        ' 80 wide and field "INV12" has 5 characters, so 80 / 8 * 5 = 50. A suffix
                        ' match starts at Left + 80 - 50 = Left + 30. CInt rounds the result to
                        ' the nearest whole number.
                        If oXDocField.Text.Length < oXDocWord.Text.Length Then
                            ' Here the beginning of text matches but not the end
                            If oXDocWord.Text.StartsWith(oXDocField.Text) Then
                                'create location...
                                oXDocFieldAlternative = oXDocField.Alternatives.Create()
                                oXDocFieldAlternative.Left = oXDocWord.Left
                                oXDocFieldAlternative.Top = oXDocWord.Top
                                oXDocFieldAlternative.Width = CInt(oXDocWord.Width / oXDocWord.Text.Length * oXDocField.Text.Length)
                                oXDocFieldAlternative.Height = oXDocWord.Height
                                oXDocFieldAlternative.PageIndex = oXDocWord.PageIndex
                                oXDocFieldAlternative.Confidence = -1
                            ElseIf oXDocWord.Text.EndsWith(oXDocField.Text) Then
                                oXDocFieldAlternative = oXDocField.Alternatives.Create()
                                oXDocFieldAlternative.Top = oXDocWord.Top
                                oXDocFieldAlternative.Width = CInt(oXDocWord.Width / oXDocWord.Text.Length * oXDocField.Text.Length)
                                oXDocFieldAlternative.Left = oXDocWord.Left + oXDocWord.Width - oXDocFieldAlternative.Width
                                oXDocFieldAlternative.Height = oXDocWord.Height
                                oXDocFieldAlternative.PageIndex = oXDocWord.PageIndex
                                oXDocFieldAlternative.Confidence = -1
                            End If
                        End If
                        ' This check is separate from the one above, but only one of them can hold
                        ' for a given length.
                        If oXDocField.Text.Length > oXDocWord.Text.Length Then
                            sWordText = oXDocWord.Text
                            If oXDocField.Text.StartsWith(oXDocWord.Text) Then
                                ' Following words are appended with single spaces. Example: field
                                ' "Net Total" and words "Net", "Total" give "Net Total", a match.
                                ' The box spans from the first word's left to the last word's
                                ' right, with top and bottom taken from those two words only.
                                For iTextIndex = iWord + 1 To numWords - 1
                                    oXDocWord2 = oXDocTextLine.Words.ItemByIndex(iTextIndex)

                                    ' Create one string composed of this word and the following words
                                    sWordText &= " " & oXDocWord2.Text
                                    If oXDocField.Text = sWordText Then
                                        oXDocFieldAlternative = oXDocField.Alternatives.Create()
                                        oXDocFieldAlternative.Left = oXDocWord.Left
                                        oXDocFieldAlternative.Top = Math.Min(oXDocWord.Top, oXDocWord2.Top)
                                        oXDocFieldAlternative.Width = oXDocWord2.Left + oXDocWord2.Width - oXDocWord.Left
                                        oXDocFieldAlternative.Height = Math.Max(oXDocWord.Top + oXDocWord.Height, oXDocWord2.Top + oXDocWord2.Height) - oXDocFieldAlternative.Top
                                        oXDocFieldAlternative.PageIndex = oXDocWord.PageIndex
                                        oXDocFieldAlternative.Confidence = -1

                                        Exit For
                                    ElseIf sWordText.Length >= oXDocField.Text.Length Then
                                        ' no more matching possible
                                        Exit For
                                    ElseIf Not oXDocField.Text.StartsWith(sWordText) Then
                                        ' following text differs
                                        Exit For
                                    End If
                                Next iTextIndex
                            End If
                        End If
                    End If
                Next iWord
            Next iLine
        Next iPage

        ' The alternative at index 0 becomes the field's position. It is the first hit in page,
        ' line and word order only if the collection was empty before this search.
        If oXDocField.Alternatives.Count >= 1 Then
            oXDocFieldAlternative = oXDocField.Alternatives.ItemByIndex(0)
            oXDocField.Left = oXDocFieldAlternative.Left
            oXDocField.Top = oXDocFieldAlternative.Top
            oXDocField.Width = oXDocFieldAlternative.Width
            oXDocField.Height = oXDocFieldAlternative.Height
            oXDocField.PageIndex = oXDocFieldAlternative.PageIndex
        End If

    End Sub

#End Region

    Private Sub Colorize()

        ' Applies header styling to lblHeader and the fixed splitter colour.
        RefreshWindowsLabel(Me.lblHeader)

        Me.Splitter1.BackColor = SPLITTER_BACK_COLOR

    End Sub

    ' Show the fields from extraction
    Private Sub ShowExtractionFields()
        ' With no extraction fields, the viewer's zones and selection are cleared and nothing else
        ' is shown.
        If m_oExtrFields Is Nothing Then
            MpsViewer1.Zones.Clear()
            RemoveViewerSelection()
        Else

            CtlFieldGroups1.DisplayExtractionFieldValues(m_oExtrFields)

            ' re-select field in viewer when selected field belongs to extraction fields
            If Not m_CurrentFieldName Is Nothing And
                m_eFieldSource = eFieldSource.Extraction Then

                If m_oExtrFields.XDocFields.ContainsKey(m_CurrentFieldName) Then
                    m_InternalField = m_oExtrFields.XDocFields(m_CurrentFieldName)
                    m_CurrentFieldSource = eFieldSource.Extraction
                End If

            End If

            ' The page is redisplayed before selecting and panning, so the selection is drawn on
            ' the refreshed page.
            DisplayPage(m_CurrentPage)
            SelectFieldInViewer(False)
            PanToField()
        End If

    End Sub

    Private Sub ShowXDocFields()
        ' Nothing happens without a loaded document.
        If Not m_oXDoc Is Nothing Then
            If m_oXDocFields Is Nothing Then
                MpsViewer1.Zones.Clear()
                RemoveViewerSelection()
            Else

                ' Coordinates are filled in first, so the later DisplayPage and PanToField can use
                ' any positions found.
                FindFieldCoordinates(m_oXDoc)


                CtlFieldGroups1.DisplayXDocFieldValues(m_oXDocFields)

                ' re-select field in viewer when selected field belongs to xdoc fields
                If Not m_CurrentFieldName Is Nothing And
                    m_eFieldSource = eFieldSource.XDoc Then

                    ' Keeps the selection only if the current name is still an XDoc field;
                    ' otherwise m_InternalField keeps its previous object.
                    If m_oXDocFields.XDocFields.ContainsKey(m_CurrentFieldName) Then
                        m_InternalField = m_oXDocFields.XDocFields(m_CurrentFieldName)
                        m_CurrentFieldSource = eFieldSource.XDoc
                    End If

                End If

                DisplayPage(m_CurrentPage)
                SelectFieldInViewer(False)
                PanToField()

            End If
        End If
    End Sub

    Private Sub PanToField()
        ' Panning needs both the m_ViewerPanToField option and a selected field. A width or height
        ' of zero or less means the field has no position, so panning is skipped.
        If m_ViewerPanToField Then
            If Not m_InternalField Is Nothing Then
                With m_InternalField
                    If .Width <= 0 Or .Height <= 0 Then Exit Sub


                    ' Exceptions from MakeRectangleVisible are ignored, so a failed pan leaves the
                    ' view unchanged.
                    Try
                        MpsViewer1.MakeRectangleVisible(.Left, .Top, .Width, .Height, 100)
                    Catch ex As Exception

                    End Try
                End With

            End If
        End If
    End Sub
End Class
