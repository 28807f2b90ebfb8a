''' <summary>
''' Edits the keyword list of a format locator: a grid lists every keyword, and a settings panel
''' below it edits one keyword at a time. Init binds the project and locator definition and fills
''' the grid through InitKeywordList. Selecting a row copies its keyword into the panel through
''' UpdateKeywordSettingsPanel. Add and modify write the panel values back into the locator's
''' keyword collection, rebuild the grid and raise Modified. Once SetViewer and Activate have run, a
''' zone drawn in the document viewer becomes a new keyword made from the words inside it. Several
''' Boolean fields switch event handlers off while the code itself changes controls, and an 8-bit
''' relation mask is kept in step with eight toggle buttons.
''' </summary>
Public Class ctlLocEvalDef
    Implements IViewerObserver

    ''' <summary>
    ''' Gates m_oViewer_WordsSelected: the viewer's word selection replaces the keyword text only
    ''' while this is True.
    ''' </summary>
    Private _ownerTabActive As Boolean = False
    ''' <summary>
    ''' Locator definition passed to Init; its LocatorMethod supplies _formatLocator.
    ''' </summary>
    Private _locatorDef As Cascade.Project.CscLocatorDef
    ''' <summary>
    ''' Document whose words are read when a zone is drawn; while Nothing, ViewerZoneAdded returns
    ''' at once.
    ''' </summary>
    Private _xDocument As Cascade.XDoc.CscXDocument
    Private _cscProject As Cascade.Project.CscProject
    ''' <summary>
    ''' Declared WithEvents so m_oViewer_WordsSelected can handle its WordsSelected event. Activate
    ''' uses it without a Nothing check, so SetViewer has to come first.
    ''' </summary>
    Private WithEvents _viewer As IDocumentViewer
    ''' <summary>
    ''' Keyword collection that every add, modify, delete and Use toggle writes to. It is set only
    ''' in Init, so Init must run before any handler that reaches it.
    ''' </summary>
    Private _formatLocator As Cascade.FormatLoc.CscFormatLocator
    ''' <summary>
    ''' True until the first InitKeywordList finishes. That first rebuild sorts by Keyword
    ''' ascending, and while it is True Grid_CellValueChanged ignores edits.
    ''' </summary>
    Private _onInit As Boolean = True
    ''' <summary>
    ''' Relation bit mask: &amp;H1 Left, &amp;H2 Right, &amp;H4 Above, &amp;H8 Below, &amp;H10 left
    ''' and above, &amp;H20 left and below, &amp;H40 right and above, &amp;H80 right and below. Only
    ''' the buttons' CheckedChanged handlers write it, so it mirrors their checked states.
    ''' </summary>
    Private _keywordRelation As Integer
    ''' <summary>
    ''' True while InitKeywordList fills rows, so Grid_SelectionChanged and Grid_CellValueChanged
    ''' ignore the events raised by that filling.
    ''' </summary>
    Private _automaticSelection As Boolean = False
    ''' <summary>
    ''' Off during Init so that loading txtReplaceChars does not write straight back into the
    ''' collection.
    ''' </summary>
    Private _checkEventEnabled As Boolean = False
    ''' <summary>
    ''' Starts False and is first set True at the end of UpdateKeywordSettingsPanel or by the clear
    ''' button. While False, the text, check box and combo handlers skip AddOrModifyKeyword, and
    ''' typing does not reset the dictionary state. The relation button handlers do not read it.
    ''' </summary>
    Private _evalChangeEvents As Boolean = False
    ''' <summary>
    ''' Set when a dictionary name is picked from the dictionaries menu; AddKeyword then stores the
    ''' keyword text as the keyword's Dictionary. Any gated text change clears it.
    ''' </summary>
    Private _currentKeywordIsDictionary As Boolean = False

    ''' <summary>
    ''' Raised after the keyword collection changes: add, modify, delete and a Use toggle in the
    ''' grid.
    ''' </summary>
    Public Event Modified()

    ''' <summary>
    ''' True exactly when the Modify button is enabled. AddOrModifyKeyword enables it only when a
    ''' row is selected and the panel matches no keyword in the collection.
    ''' </summary>
    Public ReadOnly Property Changed() As Boolean
        Get
            Return btnModifyKeyword.Enabled
        End Get
    End Property

    ''' <summary>
    ''' Set by the owner to tell this control whether its tab is showing; read only by the
    ''' WordsSelected handler.
    ''' </summary>
    Public WriteOnly Property OwnerTabActive() As Boolean
        Set(ByVal value As Boolean)
            _ownerTabActive = value
        End Set
    End Property

    ''' <summary>
    ''' Must be called before Activate, which registers with this viewer without checking for
    ''' Nothing.
    ''' </summary>
    Public Sub SetViewer(ByVal oViewer As IDocumentViewer)
        _viewer = oViewer
    End Sub

    ''' <summary>
    ''' Without a document, zones drawn in the viewer are ignored by ViewerZoneAdded.
    ''' </summary>
    Public Sub SetXDoc(ByVal oXDoc As Cascade.XDoc.CscXDocument)
        _xDocument = oXDoc
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        _onInit = True
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint, True)
        ' WinForms only accepts a transparent BackColor when SupportsTransparentBackColor is on,
        ' which is why SetStyle runs first.
        Me.BackColor = Color.Transparent

    End Sub

    ''' <summary>
    ''' Runs on Load and puts localized text on toolbar captions, tooltips and grid column headers.
    ''' Tools and columns are looked up by string key, so these keys must match the designer's
    ''' names.
    ''' </summary>
    Private Sub Localize()

        Me.UltraToolbarsManager1.Tools("Dictionary Settings").SharedProps.Caption = My.Resources.dlgLocFormat_lng.TOOL_Dictionary_Settings
        Me.UltraToolbarsManager1.Tools("Refresh Dictionaries").SharedProps.Caption = My.Resources.dlgLocFormat_lng.TOOL_Refresh_Dictionaries

        [Shared].modTooltip.SetTooltip(Me.UltraToolTipManager1, Me.btnAddKeyword, My.Resources.dlgLocFormat_lng.TTH_AddKeyword, My.Resources.dlgLocFormat_lng.TTT_AddKeyword, Infragistics.Win.ToolTipImage.Warning)
        [Shared].modTooltip.SetTooltip(Me.UltraToolTipManager1, Me.btnModifyKeyword, My.Resources.dlgLocFormat_lng.TTH_ModifyKeyword, My.Resources.dlgLocFormat_lng.TTT_ModifyKeyword, Infragistics.Win.ToolTipImage.Warning)
        [Shared].modTooltip.SetTooltip(Me.UltraToolTipManager1, Me.btnDeleteKeyword, My.Resources.dlgLocFormat_lng.TTH_DeleteKeyword, My.Resources.dlgLocFormat_lng.TTT_DeleteKeyword, Infragistics.Win.ToolTipImage.Warning)
        [Shared].modTooltip.SetTooltip(Me.UltraToolTipManager1, Me.btnLeft, My.Resources.dlgLocFormat_lng.TTH_RelationButtons, My.Resources.dlgLocFormat_lng.TTT_RelationButtons, Infragistics.Win.ToolTipImage.Warning)
        [Shared].modTooltip.SetTooltip(Me.UltraToolTipManager1, Me.btnRight, My.Resources.dlgLocFormat_lng.TTH_RelationButtons, My.Resources.dlgLocFormat_lng.TTT_RelationButtons, Infragistics.Win.ToolTipImage.Warning)
        [Shared].modTooltip.SetTooltip(Me.UltraToolTipManager1, Me.btnAbove, My.Resources.dlgLocFormat_lng.TTH_RelationButtons, My.Resources.dlgLocFormat_lng.TTT_RelationButtons, Infragistics.Win.ToolTipImage.Warning)
        [Shared].modTooltip.SetTooltip(Me.UltraToolTipManager1, Me.btnBelow, My.Resources.dlgLocFormat_lng.TTH_RelationButtons, My.Resources.dlgLocFormat_lng.TTT_RelationButtons, Infragistics.Win.ToolTipImage.Warning)
        [Shared].modTooltip.SetTooltip(Me.UltraToolTipManager1, Me.btnLeftAndAbove, My.Resources.dlgLocFormat_lng.TTH_RelationButtons, My.Resources.dlgLocFormat_lng.TTT_RelationButtons, Infragistics.Win.ToolTipImage.Warning)
        [Shared].modTooltip.SetTooltip(Me.UltraToolTipManager1, Me.btnLeftAndBelow, My.Resources.dlgLocFormat_lng.TTH_RelationButtons, My.Resources.dlgLocFormat_lng.TTT_RelationButtons, Infragistics.Win.ToolTipImage.Warning)
        [Shared].modTooltip.SetTooltip(Me.UltraToolTipManager1, Me.btnRightAndAbove, My.Resources.dlgLocFormat_lng.TTH_RelationButtons, My.Resources.dlgLocFormat_lng.TTT_RelationButtons, Infragistics.Win.ToolTipImage.Warning)
        [Shared].modTooltip.SetTooltip(Me.UltraToolTipManager1, Me.btnRightAndBelow, My.Resources.dlgLocFormat_lng.TTH_RelationButtons, My.Resources.dlgLocFormat_lng.TTT_RelationButtons, Infragistics.Win.ToolTipImage.Warning)
        [Shared].modTooltip.SetTooltip(Me.UltraToolTipManager1, Me.cmbDistance, My.Resources.dlgLocFormat_lng.TTH_DistanceCombo, My.Resources.dlgLocFormat_lng.TTT_DistanceCombo, Infragistics.Win.ToolTipImage.Warning)
        ' The match picture gets only a tooltip title, with an empty body text.
        [Shared].modTooltip.SetTooltip(Me.UltraToolTipManager1, Me.pctMatch, My.Resources.dlgLocFormat_lng.TTH_Match, "", Infragistics.Win.ToolTipImage.Warning)
        [Shared].modTooltip.SetTooltip(Me.UltraToolTipManager1, Me.chkExactKeyword, My.Resources.dlgLocFormat_lng.TTH_ExactKeyword, My.Resources.dlgLocFormat_lng.TTT_ExactKeyword, Infragistics.Win.ToolTipImage.Warning)
        [Shared].modTooltip.SetTooltip(Me.UltraToolTipManager1, Me.chkWholePhrase, My.Resources.dlgLocFormat_lng.TTH_WholePhrase, My.Resources.dlgLocFormat_lng.TTT_WholePhrase, Infragistics.Win.ToolTipImage.Warning)

        Me.Grid.Columns("Use").HeaderText = My.Resources.dlgLocFormat_lng.Col_Use
        Me.Grid.Columns("Dictionary").ToolTipText = My.Resources.dlgLocFormat_lng.Dictionary
        ' The narrow dictionary column shows only the first letter of the localized word as its
        ' header, and the whole word appears in its tooltip.
        Me.Grid.Columns("Dictionary").HeaderText = My.Resources.dlgLocFormat_lng.Dictionary.Substring(0, 1)
        Me.Grid.Columns("Keyword").HeaderText = My.Resources.dlgLocFormat_lng.Keyword
        Me.Grid.Columns("Weight").HeaderText = My.Resources.dlgLocFormat_lng.Weight
        Me.Grid.Columns("Relation").HeaderText = My.Resources.dlgLocFormat_lng.Relation
        Me.Grid.Columns("WholePhrase").HeaderText = My.Resources.dlgLocFormat_lng.WholePhrase
        Me.Grid.Columns("SearchExact").HeaderText = My.Resources.dlgLocFormat_lng.Col_Exact
        Me.Grid.Columns("Distance").HeaderText = My.Resources.dlgLocFormat_lng.Distance
    End Sub

    ''' <summary>
    ''' Item order Near, Medium, Far must stay in step with the indices 0, 1, 2 returned by
    ''' DistanceComboToListIndex.
    ''' </summary>
    Private Sub InitDistanceCombo()

        Me.cmbDistance.Items.Clear()
        Me.cmbDistance.Items.Add(My.Resources.dlgLocFormat_lng.Near)
        Me.cmbDistance.Items.Add(My.Resources.dlgLocFormat_lng.Medium)
        Me.cmbDistance.Items.Add(My.Resources.dlgLocFormat_lng.Far)
        Me.cmbDistance.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Maps the combo's displayed text back to a distance value by comparing it exactly with the
    ''' same localized strings that InitDistanceCombo added.
    ''' </summary>
    Private Function DistanceComboToEnum(ByVal value As String) As Cascade.FormatLoc.CscKeywordDistance
        Select Case value
            Case My.Resources.dlgLocFormat_lng.Near
                Return Cascade.FormatLoc.CscKeywordDistance.cscKeywordDistanceNear
            Case My.Resources.dlgLocFormat_lng.Medium
                Return Cascade.FormatLoc.CscKeywordDistance.cscKeywordDistanceMedium
            Case My.Resources.dlgLocFormat_lng.Far
                Return Cascade.FormatLoc.CscKeywordDistance.cscKeywordDistanceFar
        End Select

    End Function

    ''' <summary>
    ''' Gives the combo position of a localized distance text. UpdateKeywordSettingsPanel feeds it
    ''' DistanceToString output to turn a stored distance into a SelectedIndex.
    ''' </summary>
    Private Function DistanceComboToListIndex(ByVal value As String) As Integer
        Select Case value
            Case My.Resources.dlgLocFormat_lng.Near
                Return 0
            Case My.Resources.dlgLocFormat_lng.Medium
                Return 1
            Case My.Resources.dlgLocFormat_lng.Far
                Return 2
        End Select
    End Function

    ''' <summary>
    ''' Builds the grid's relation text by testing bits from &amp;H1 up to &amp;H80 and joining the
    ''' localized names with ", ". Example: 21 = &amp;H1 + &amp;H4 + &amp;H10 gives the Left, Above
    ''' and Left and Above texts in that order. A mask of 0 gives an empty string, and bits above
    ''' &amp;H80 are not read.
    ''' </summary>
    Private Shared Function RelationToString(ByVal keywordRelation As Integer) As String

        Dim selectedRelations As String = ""
        Dim first As Boolean = True

        ' Unfortunately there is no easy way to find the value with the highest bit and mask only that one...
        If (keywordRelation And &H1) > 0 Then
            If first Then
                selectedRelations = My.Resources.dlgLocFormat_lng.Left
                first = False
            Else
                selectedRelations = selectedRelations & ", " & My.Resources.dlgLocFormat_lng.Left
            End If
        End If
        If (keywordRelation And &H2) > 0 Then
            If first Then
                selectedRelations = My.Resources.dlgLocFormat_lng.Right
                first = False
            Else
                selectedRelations = selectedRelations & ", " & My.Resources.dlgLocFormat_lng.Right
            End If
        End If
        If (keywordRelation And &H4) > 0 Then
            If first Then
                selectedRelations = My.Resources.dlgLocFormat_lng.Above
                first = False
            Else
                selectedRelations = selectedRelations & ", " & My.Resources.dlgLocFormat_lng.Above
            End If
        End If
        If (keywordRelation And &H8) > 0 Then
            If first Then
                selectedRelations = My.Resources.dlgLocFormat_lng.Below
                first = False
            Else
                selectedRelations = selectedRelations & ", " & My.Resources.dlgLocFormat_lng.Below
            End If
        End If
        If (keywordRelation And &H10) > 0 Then
            If first Then
                selectedRelations = My.Resources.dlgLocFormat_lng.Left_and_Above
                first = False
            Else
                selectedRelations = selectedRelations & ", " & My.Resources.dlgLocFormat_lng.Left_and_Above
            End If
        End If
        If (keywordRelation And &H20) > 0 Then
            If first Then
                selectedRelations = My.Resources.dlgLocFormat_lng.Left_and_Below
                first = False
            Else
                selectedRelations = selectedRelations & ", " & My.Resources.dlgLocFormat_lng.Left_and_Below
            End If
        End If
        If (keywordRelation And &H40) > 0 Then
            If first Then
                selectedRelations = My.Resources.dlgLocFormat_lng.Right_and_Above
                first = False
            Else
                selectedRelations = selectedRelations & ", " & My.Resources.dlgLocFormat_lng.Right_and_Above
            End If
        End If
        ' Last bit tested, so first is not updated afterwards.
        If (keywordRelation And &H80) > 0 Then
            If first Then
                selectedRelations = My.Resources.dlgLocFormat_lng.Right_and_Below
            Else
                selectedRelations = selectedRelations & ", " & My.Resources.dlgLocFormat_lng.Right_and_Below
            End If
        End If

        Return selectedRelations

    End Function

    ''' <summary>
    ''' A distance outside the three known values yields an empty string, which
    ''' DistanceComboToListIndex then matches to none of its cases.
    ''' </summary>
    Private Function DistanceToString(ByVal value As Cascade.FormatLoc.CscKeywordDistance) As String
        Select Case value
            Case Cascade.FormatLoc.CscKeywordDistance.cscKeywordDistanceNear
                Return My.Resources.dlgLocFormat_lng.Near
            Case Cascade.FormatLoc.CscKeywordDistance.cscKeywordDistanceMedium
                Return My.Resources.dlgLocFormat_lng.Medium
            Case Cascade.FormatLoc.CscKeywordDistance.cscKeywordDistanceFar
                Return My.Resources.dlgLocFormat_lng.Far
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Shows a message box and returns False for empty text, text that Double.TryParse rejects in
    ''' the current culture, or a value outside -100 to 100 inclusive. Example: "100" and "-37.5"
    ''' pass, "100.5" fails.
    ''' </summary>
    Private Function CheckWeight(ByVal val As String) As Boolean

        If val.Length = 0 Then
            MessageBox.Show(My.Resources.dlgLocFormat_lng.Empty_entry_not_accepted_, [Shared].modMain.AppTitle, MessageBoxButtons.OK)
            Return (False)
        End If

        Dim iWeight As Double

        If Double.TryParse(val, iWeight) Then
            If iWeight < -100 Or iWeight > 100 Then
                MessageBox.Show(My.Resources.dlgLocFormat_lng.Please_enter_a_decimal_number_between__100_and_100_, [Shared].modMain.AppTitle, MessageBoxButtons.OK)
                Return (False)
            End If
        Else
            MessageBox.Show(My.Resources.dlgLocFormat_lng.Please_enter_a_decimal_number_, [Shared].modMain.AppTitle, MessageBoxButtons.OK)
            Return (False)
        End If

        Return (True)
    End Function

    ''' <summary>
    ''' Validates the panel input, then appends a keyword to the locator and reselects it. The
    ''' relation comes from _keywordRelation, not from a parameter. This method does no duplicate
    ''' search of its own; the enabled state of the Add button and ViewerZoneAdded's
    ''' KeywordDataSetExists call handle that before it is called.
    ''' </summary>
    Private Sub AddKeyword(ByVal keywordText As String, ByVal keywordWeight As String, ByVal keywordDistance As String, ByVal bExact As Boolean, ByVal bWholePharse As Boolean)

        ' The local shadows the function of the same name, so the call goes through Me.
        Dim allRelationButtonsDeselected As Boolean = Me.AllRelationButtonsDeselected()

        ' Both missing, then only text missing, then only relation missing: each case shows its
        ' own message and adds nothing.
        If keywordText.Length = 0 And allRelationButtonsDeselected Then
            System.Windows.Forms.MessageBox.Show(My.Resources.dlgLocFormat_lng.KeywordMissingAndAllRelationButtonsDeselected, _
                                                    [Shared].modMain.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        ElseIf keywordText.Length = 0 Then
            System.Windows.Forms.MessageBox.Show(My.Resources.dlgLocFormat_lng.KeywordMissing, [Shared].modMain.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        ElseIf allRelationButtonsDeselected Then
            System.Windows.Forms.MessageBox.Show(My.Resources.dlgLocFormat_lng.AllRelationButtonsDeselected, [Shared].modMain.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        If CheckWeight(keywordWeight) Then

            ' Add returns the new keyword's index, and the keyword object is then fetched by that
            ' index to set its remaining properties.
            Dim iItem As Integer = _formatLocator.Keywords.Add(keywordText)
            Dim objKeyword As Cascade.FormatLoc.CscKeyword = _formatLocator.Keywords.ItemByIndex(iItem)
            ' A dictionary keyword carries the dictionary name both as its text and as its
            ' Dictionary; a plain keyword gets an empty Dictionary.
            If _currentKeywordIsDictionary Then
                objKeyword.Dictionary = keywordText
            Else
                objKeyword.Dictionary = ""
            End If

            ' The panel's weight is in percent and the keyword stores a fraction: "75" becomes
            ' 0.75. CDbl parses with the current culture, as CheckWeight's TryParse did.
            objKeyword.Weight = CDbl(keywordWeight) / 100
            objKeyword.Distance = DistanceComboToEnum(keywordDistance)
            objKeyword.Relation = _keywordRelation
            objKeyword.SearchExact = bExact
            objKeyword.WholePhrase = bWholePharse

            ' Reselects by ID instead of index because the rebuild re-sorts the grid, so the new
            ' keyword's row position is not known in advance.
            InitKeywordList(-1, objKeyword.ID)
            RaiseEvent Modified()
        End If
    End Sub

    ''' <summary>
    ''' Reads the eight buttons directly rather than _keywordRelation.
    ''' </summary>
    Private Function AllRelationButtonsDeselected() As Boolean
        Return Not (btnAbove.Checked Or btnBelow.Checked Or btnLeft.Checked Or btnRight.Checked Or btnLeftAndAbove.Checked Or btnLeftAndBelow.Checked Or btnRightAndAbove.Checked Or btnRightAndBelow.Checked)
    End Function

    ''' <summary>
    ''' Applies the panel to the keyword behind the single selected row. Nothing is written when the
    ''' weight fails CheckWeight or when zero or several rows are selected. Exact and whole phrase
    ''' are read straight from the check boxes. The keyword's Dictionary value is left as it was.
    ''' </summary>
    Private Sub ModifyKeyword(ByVal keywordText As String, ByVal keywordWeight As String, ByVal keywordDistance As String)

        Dim allRelationButtonsDeselected As Boolean = Me.AllRelationButtonsDeselected()

        If keywordText.Length = 0 And allRelationButtonsDeselected Then
            System.Windows.Forms.MessageBox.Show(My.Resources.dlgLocFormat_lng.KeywordMissingAndAllRelationButtonsDeselected, _
                                                    [Shared].modMain.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        ElseIf keywordText.Length = 0 Then
            System.Windows.Forms.MessageBox.Show(My.Resources.dlgLocFormat_lng.KeywordMissing, [Shared].modMain.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        ElseIf allRelationButtonsDeselected Then
            System.Windows.Forms.MessageBox.Show(My.Resources.dlgLocFormat_lng.AllRelationButtonsDeselected, [Shared].modMain.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If


        If CheckWeight(keywordWeight) AndAlso Grid.SelectedRows.Count = 1 Then

            ' The row Tag holds the keyword object, and its ID locates the same keyword in the
            ' collection.
            Dim iId As Integer = DirectCast(Grid.SelectedRows.Item(0).Tag, Cascade.FormatLoc.CscKeyword).ID
            Dim objKeyword As Cascade.FormatLoc.CscKeyword = _formatLocator.Keywords.ItemByID(iId)
            objKeyword.Keyword = keywordText
            objKeyword.Weight = CDbl(keywordWeight) / 100
            objKeyword.Distance = DistanceComboToEnum(keywordDistance)
            objKeyword.Relation = _keywordRelation
            objKeyword.SearchExact = Me.chkExactKeyword.Checked
            objKeyword.WholePhrase = Me.chkWholePhrase.Checked

            ' Reselects the row at the same grid position after the rebuild; the keyword count is
            ' unchanged, so the index is still in range.
            InitKeywordList(Grid.SelectedRows.Item(0).Index, -1)
            RaiseEvent Modified()
        End If
    End Sub

    ''' <summary>
    ''' Returns True if any keyword equals the given values in distance, text (case-insensitive),
    ''' relation, whole phrase, exact flag and weight. The weight check compares stored weight × 100
    ''' with the parsed percent by exact Double equality: stored 0.5 matches "50". Use and
    ''' Dictionary are not compared. A non-numeric weight makes every pass fail, so the result is
    ''' False.
    ''' </summary>
    Private Function KeywordDataSetExists(ByVal keywordWeight As String, ByVal keywordDistance As String, ByVal keywordText As String, ByVal keywordRelation As Integer, _
                                          ByVal useWholePhrase As Boolean, ByVal exact As Boolean) As Boolean

        For i As Integer = 0 To _formatLocator.Keywords.Count - 1
            Dim keyword As Cascade.FormatLoc.CscKeyword = _formatLocator.Keywords.ItemByIndex(i)
            Dim dWeight As Double
            ' The weight parse does not depend on the keyword, yet the non-short-circuit And runs
            ' it on every pass.
            If (Double.TryParse(keywordWeight, dWeight) And keywordWeight.Length > 0) _
                AndAlso (keyword.Distance = DistanceComboToEnum(keywordDistance) And keyword.Keyword.ToLower = keywordText.ToLower _
                And keyword.Relation = keywordRelation _
                And keyword.Weight * 100 = dWeight _
                And keyword.WholePhrase = useWholePhrase _
                And keyword.SearchExact = exact) Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' The same match as KeywordDataSetExists, but against the panel controls and _keywordRelation.
    ''' It compares with every keyword in the collection, not just the selected one. If txtWeight
    ''' does not parse, every pass is skipped and the result is False.
    ''' </summary>
    Private Function KeywordDataSetEqual() As Boolean

        For i As Integer = 0 To _formatLocator.Keywords.Count - 1
            Dim keyword As Cascade.FormatLoc.CscKeyword = _formatLocator.Keywords.ItemByIndex(i)
            Dim dWeight As Double
            If Not Double.TryParse(txtWeight.Text, dWeight) Or txtWeight.Text.Length = 0 Then
                Continue For
            End If
            If keyword.Distance = DistanceComboToEnum(cmbDistance.Text) And keyword.Keyword.ToLower = txtKeyword.Text.ToLower _
                AndAlso keyword.Relation = _keywordRelation _
                AndAlso keyword.Weight * 100 = dWeight _
                AndAlso keyword.WholePhrase = chkWholePhrase.Checked _
                AndAlso keyword.SearchExact = chkExactKeyword.Checked Then
                Return True
            End If
        Next
        Return False

    End Function

    ''' <summary>
    ''' True when some keyword matches the panel in everything except weight. Example: stored
    ''' "Total" with weight 0.8 and panel text "total" with weight 60 gives 80 ≠ 60, so True.
    ''' AddOrModifyKeyword uses this for the near-duplicate warning icon.
    ''' </summary>
    Private Function KeywordDataSetOnlyWeightIsDifferent() As Boolean

        For i As Integer = 0 To _formatLocator.Keywords.Count - 1
            Dim keyword As Cascade.FormatLoc.CscKeyword = _formatLocator.Keywords.ItemByIndex(i)
            Dim dWeight As Double
            If Not Double.TryParse(txtWeight.Text, dWeight) Or txtWeight.Text.Length = 0 Then
                Continue For
            End If
            If keyword.Distance = DistanceComboToEnum(cmbDistance.Text) And keyword.Keyword.ToLower = txtKeyword.Text.ToLower _
                AndAlso keyword.Relation = _keywordRelation _
                AndAlso keyword.Weight * 100 <> dWeight _
                AndAlso keyword.WholePhrase = chkWholePhrase.Checked _
                AndAlso keyword.SearchExact = chkExactKeyword.Checked Then
                Return True
            End If
        Next
        Return False

    End Function

    ''' <summary>
    ''' With no selection it only refreshes the button states. Otherwise it loads the first selected
    ''' row's keyword into the panel with _evalChangeEvents off, so the change handlers do not each
    ''' re-evaluate, and then evaluates once at the end. The relation buttons still fire their
    ''' ungated handlers while UpdateRelationButtons runs.
    ''' </summary>
    Private Sub UpdateKeywordSettingsPanel()
        If Grid.SelectedRows.Count = 0 Then
            AddOrModifyKeyword()
            Return
        End If

        _evalChangeEvents = False
        Dim keyword As Cascade.FormatLoc.CscKeyword = DirectCast(Grid.SelectedRows.Item(0).Tag, Cascade.FormatLoc.CscKeyword)

        If keyword.SearchExact = True Then
            chkExactKeyword.Checked = True
        Else
            chkExactKeyword.Checked = False
        End If

        ' Keyword text colour shows dictionary state: dark orange when the named dictionary exists
        ' in the project, red with strike-out when it does not, and black for a plain keyword.
        If keyword.Dictionary.Length > 0 Then
            If _cscProject.Dictionaries.ItemExists(keyword.Dictionary) Then
                txtKeyword.ForeColor = Color.DarkOrange
                SetFontInTxtKeyword(False)
            Else
                txtKeyword.ForeColor = Color.Red
                SetFontInTxtKeyword(True)
            End If
        Else
            txtKeyword.ForeColor = Color.Black
            SetFontInTxtKeyword(False)
        End If

        If keyword.WholePhrase Then
            chkWholePhrase.Checked = True
        Else
            chkWholePhrase.Checked = False
        End If

        ' Because _evalChangeEvents is off, this assignment neither turns the text black nor
        ' clears _currentKeywordIsDictionary, so the colour chosen above stays.
        txtKeyword.Text = keyword.Keyword
        txtWeight.Text = Weight2String(keyword.Weight)
        ' Setting the slider fires trbWeight_ValueChanged, which writes its value into txtWeight;
        ' the gated TextChanged handler then does nothing.
        trbWeight.Value = CInt(keyword.Weight * 100)
        ' A round trip from stored distance to localized text to combo index.
        cmbDistance.SelectedIndex = DistanceComboToListIndex(DistanceToString(keyword.Distance))
        UpdateRelationButtons(keyword.Relation)

        AddOrModifyKeyword()
        ' From here on, user edits re-evaluate the Add and Modify buttons.
        _evalChangeEvents = True

    End Sub

    ''' <summary>
    ''' Checks each button whose bit is set and clears the others, using the same bit layout as
    ''' RelationToString. Each change fires that button's CheckedChanged handler, which updates the
    ''' same bit in _keywordRelation, so afterwards the mask equals the low 8 bits of
    ''' keywordRelation.
    ''' </summary>
    Private Sub UpdateRelationButtons(ByVal keywordRelation As Integer)

        If (keywordRelation And &H1) > 0 Then
            btnLeft.Checked = True
        Else
            btnLeft.Checked = False
        End If
        If (keywordRelation And &H2) > 0 Then
            btnRight.Checked = True
        Else
            btnRight.Checked = False
        End If
        If (keywordRelation And &H4) > 0 Then
            btnAbove.Checked = True
        Else
            btnAbove.Checked = False
        End If
        If (keywordRelation And &H8) > 0 Then
            btnBelow.Checked = True
        Else
            btnBelow.Checked = False
        End If
        If (keywordRelation And &H10) > 0 Then
            btnLeftAndAbove.Checked = True
        Else
            btnLeftAndAbove.Checked = False
        End If
        If (keywordRelation And &H20) > 0 Then
            btnLeftAndBelow.Checked = True
        Else
            btnLeftAndBelow.Checked = False
        End If
        If (keywordRelation And &H40) > 0 Then
            btnRightAndAbove.Checked = True
        Else
            btnRightAndAbove.Checked = False
        End If
        If (keywordRelation And &H80) > 0 Then
            btnRightAndBelow.Checked = True
        Else
            btnRightAndBelow.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' With no selection, Add is on and Modify off, and the warning icon is left as it is. With a
    ''' selection, both buttons are off when the panel equals any keyword and both are on otherwise.
    ''' The warning icon then marks keywords that differ only in weight.
    ''' </summary>
    Private Sub AddOrModifyKeyword()

        If Grid.SelectedRows.Count = 0 Then
            btnModifyKeyword.Enabled = False
            btnAddKeyword.Enabled = True
            Return
        End If
        If KeywordDataSetEqual() Then
            btnAddKeyword.Enabled = False
            btnModifyKeyword.Enabled = False
        Else
            btnAddKeyword.Enabled = True
            btnModifyKeyword.Enabled = True
        End If

        If KeywordDataSetOnlyWeightIsDifferent() Then
            epAlmostEqual.SetError(txtKeyword, My.Resources.dlgLocFormat_lng.Same_keyword)
            epAlmostEqual.SetIconAlignment(txtKeyword, ErrorIconAlignment.BottomLeft)
        Else
            epAlmostEqual.SetError(txtKeyword, "")
        End If

    End Sub

    ''' <summary>
    ''' Only a Yes answer deletes; No and Cancel both leave the keywords alone. Keywords are removed
    ''' from the collection by their row Tag IDs, from the last selected row to the first.
    ''' </summary>
    Private Sub DeleteKeywords()

        If Grid.SelectedRows.Count = 0 Then Return

        If Windows.Forms.MessageBox.Show(My.Resources.dlgLocFormat_lng.Are_you_sure_you_want_to_delete_the_keyword_, [Shared].modMain.AppTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then

            For i As Integer = Grid.SelectedRows.Count - 1 To 0 Step -1
                _formatLocator.Keywords.RemoveByID(DirectCast(Grid.SelectedRows.Item(i).Tag, Cascade.FormatLoc.CscKeyword).ID)
            Next

            RaiseEvent Modified()

            ' The grid has not been rebuilt yet, so its selected rows are still present. Example:
            ' 5 keywords with row 4 deleted leaves 4, and Min(4, 3) selects row 3. If the list
            ' becomes empty, Min gives -1 and InitKeywordList falls through to selecting the first
            ' row, of which there are none.
            Dim iIndex As Integer = Grid.SelectedRows.Item(0).Index
            InitKeywordList(Math.Min(iIndex, _formatLocator.Keywords.Count - 1), -1)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds every row from the keyword collection, restores the sort and selects a row. A
    ''' non-negative id takes precedence over selectedIndex; when both are -1 the first row is
    ''' selected. The panel is then refreshed for that selection.
    ''' </summary>
    Private Sub InitKeywordList(ByVal selectedIndex As Integer, ByVal id As Integer)

        ' Captured before the rows are cleared so that the user's sort can be reapplied to the new
        ' rows, which are added in collection order.
        Dim SortedColumn As DataGridViewColumn = Grid.SortedColumn
        Dim SortOrder As SortOrder = Grid.SortOrder

        Grid.Rows.Clear()

        If _formatLocator.Keywords.Count = 0 Then
            btnDeleteKeyword.Enabled = False
        Else
            btnDeleteKeyword.Enabled = True
        End If

        _automaticSelection = True

        If _formatLocator.Keywords.Count > 0 Then
            ' Adds all rows in one call, then fills them by index; row i matches keyword i only
            ' until the sort below.
            Grid.Rows.Add(_formatLocator.Keywords.Count)
        End If

        For i As Integer = 0 To _formatLocator.Keywords.Count - 1

            Dim keyword As Cascade.FormatLoc.CscKeyword = _formatLocator.Keywords.ItemByIndex(i)

            Dim row As DataGridViewRow = Grid.Rows.Item(i)
            ' Every later lookup (modify, delete, Use toggle, weight sort) goes through this Tag
            ' rather than the row index, because sorting reorders the rows.
            row.Tag = keyword
            row.Cells("Use").Value = keyword.Use
            row.Cells("Keyword").Value = keyword.Keyword
            row.Cells("Relation").Value = RelationToString(keyword.Relation)
            row.Cells("Distance").Value = DistanceToString(keyword.Distance)
            row.Cells("WholePhrase").Value = keyword.WholePhrase
            row.Cells("SearchExact").Value = keyword.SearchExact
            row.Cells("Weight").Value = Weight2String(keyword.Weight)

            ' Dictionary column: a dictionary image when the named dictionary exists, the
            ' picNoDict image when it is missing, and an empty bitmap for plain keywords.
            If _formatLocator.Keywords.ItemByIndex(i).Dictionary.Length > 0 Then
                If _cscProject.Dictionaries.ItemExists(_formatLocator.Keywords.ItemByIndex(i).Dictionary) Then
                    DirectCast(row.Cells("Dictionary"), DataGridViewImageCell).ValueIsIcon = False
                    DirectCast(row.Cells("Dictionary"), DataGridViewImageCell).Value = My.Resources.Dictionary
                Else
                    DirectCast(row.Cells("Dictionary"), DataGridViewImageCell).ValueIsIcon = False
                    DirectCast(row.Cells("Dictionary"), DataGridViewImageCell).Value = picNoDict.Image
                End If
            Else
                ' ValueIsIcon has to match the kind of resource assigned, so it is set together
                ' with each value. The empty icon goes in as a bitmap: Mono's image cell draws no icon.
                DirectCast(row.Cells("Dictionary"), DataGridViewImageCell).ValueIsIcon = False
                DirectCast(row.Cells("Dictionary"), DataGridViewImageCell).Value = My.Resources.Empty.ToBitmap()
            End If
        Next

        _automaticSelection = False

        ' On the first rebuild the grid is sorted by keyword text; after that, the captured sort
        ' is reapplied. With no sort order, rows stay in collection order.
        If _onInit Then
            Grid.Sort(Grid.Columns("Keyword"), System.ComponentModel.ListSortDirection.Ascending)
        ElseIf SortOrder = Windows.Forms.SortOrder.Ascending Then
            Grid.Sort(SortedColumn, System.ComponentModel.ListSortDirection.Ascending)
        ElseIf SortOrder = Windows.Forms.SortOrder.Descending Then
            Grid.Sort(SortedColumn, System.ComponentModel.ListSortDirection.Descending)
        End If

        ' Clears whatever selection the grid left behind after the refill and sort, so only the
        ' row chosen below is selected.
        UnselectRows()

        ' If no row carries the requested ID, no row ends up selected.
        If id > -1 Then
            For Each oneRow As Windows.Forms.DataGridViewRow In Grid.Rows
                If DirectCast(oneRow.Tag, Cascade.FormatLoc.CscKeyword).ID = id Then
                    oneRow.Selected = True
                End If
            Next
        ElseIf selectedIndex > -1 Then
            ' Callers must pass an index below the row count; DeleteKeywords clamps it, and
            ' ModifyKeyword leaves the count unchanged.
            Grid.Rows.Item(selectedIndex).Selected = True
        Else
            If Grid.Rows.Count > 0 Then
                Grid.Rows.Item(0).Selected = True
            End If
        End If

        UpdateKeywordSettingsPanel()

        ' Cleared only after the first full rebuild, so later rebuilds keep the user's sort.
        _onInit = False

    End Sub

    ''' <summary>
    ''' Runs backwards because deselecting a row removes it from SelectedRows; a forward loop would
    ''' skip entries.
    ''' </summary>
    Private Sub UnselectRows()
        For i As Integer = Grid.SelectedRows.Count - 1 To 0 Step -1
            Grid.SelectedRows.Item(i).Selected = False
        Next
    End Sub

    ''' <summary>
    ''' Must run before the control is used. DirectCast throws InvalidCastException if the
    ''' definition's LocatorMethod is not a format locator. For an empty keyword list, Left, Above
    ''' and Left and Above are checked, giving relation 21, after InitKeywordList has already run
    ''' with no selection.
    ''' </summary>
    Public Sub Init(ByVal oProj As Cascade.Project.CscProject, ByVal oLocDef As Cascade.Project.CscLocatorDef)

        _checkEventEnabled = False

        _locatorDef = oLocDef
        _formatLocator = DirectCast(_locatorDef.LocatorMethod, Cascade.FormatLoc.CscFormatLocator)
        _cscProject = oProj

        InitDistanceCombo()
        InitKeywordList(-1, -1)
        If _formatLocator.Keywords.Count = 0 Then
            btnLeft.Checked = True
            btnAbove.Checked = True
            btnLeftAndAbove.Checked = True
        End If

        Me.txtReplaceChars.Text = _formatLocator.Keywords.ReplaceChars
        _checkEventEnabled = True

    End Sub
    ''' <summary>
    ''' Three kinds of tool key arrive here. "Dictionary Settings" opens the dictionary dialog. Keys
    ''' starting with "Refresh_" re-import the named dictionary under a wait cursor. Any other key
    ''' that names an existing dictionary (the buttons built in btnDictionaries_MouseDown) becomes
    ''' the keyword text.
    ''' </summary>
    Private Sub UltraToolbarsManager1_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick

        If e.Tool.Key = "Dictionary Settings" Then
            modInfo.pApplicationWindow.ShowDictionaryDialog()
        ElseIf e.Tool.Key.StartsWith("Refresh_") Then
            If _cscProject.Dictionaries.ItemExists(e.Tool.Key.Replace("Refresh_", "")) Then
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                _cscProject.Dictionaries.ItemByName(e.Tool.Key.Replace("Refresh_", "")).ImportDictionary()
                Me.Cursor = System.Windows.Forms.Cursors.Default
            End If
        Else
            If _cscProject.Dictionaries.ItemExists(e.Tool.Key.Replace("Refresh_", "")) Then
                ' Setting the text can run txtKeyword_TextChanged, which turns the text black and
                ' clears the dictionary flag. The orange colour and the flag are therefore set
                ' after this line.
                Me.txtKeyword.Text = e.Tool.Key
                Me.txtKeyword.ForeColor = Color.DarkOrange
                _currentKeywordIsDictionary = True
                ' Exact search is switched off for dictionary keywords.
                chkExactKeyword.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resets the panel to defaults: empty text, weight 100, Near, both flags off, and relation 21
    ''' (Left, Above, Left and Above). Change events are gated only for the field resets. The
    ''' relation button handlers run AddOrModifyKeyword regardless, and Modify is disabled after
    ''' they have run, so their result does not re-enable it.
    ''' </summary>
    Private Sub btnClearKeyword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearKeyword.Click

        _evalChangeEvents = False
        txtKeyword.Text = ""
        txtWeight.Text = "100"
        ' Setting the slider fires trbWeight_ValueChanged, which writes "100" into txtWeight again
        ' while the gate is still off.
        trbWeight.Value = 100
        cmbDistance.SelectedIndex = 0
        chkExactKeyword.Checked = False
        chkWholePhrase.Checked = False

        _evalChangeEvents = True
        Me.btnLeft.Checked = True
        Me.btnAbove.Checked = True
        Me.btnLeftAndAbove.Checked = True
        Me.btnRight.Checked = False
        Me.btnBelow.Checked = False
        Me.btnRightAndAbove.Checked = False
        Me.btnRightAndBelow.Checked = False
        Me.btnLeftAndBelow.Checked = False
        Me.btnModifyKeyword.Enabled = False

        epAlmostEqual.SetError(Me.txtKeyword, "")
        epWeight.SetError(Me.txtWeight, "")

    End Sub

    ''' <summary>
    ''' Re-evaluates the Add and Modify buttons only for user edits, not while the panel is being
    ''' loaded.
    ''' </summary>
    Private Sub chkExactKeyword_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkExactKeyword.CheckedChanged
        If _evalChangeEvents Then
            AddOrModifyKeyword()
        End If
    End Sub

    Private Sub chkWholePhrase_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkWholePhrase.CheckedChanged
        If _evalChangeEvents Then
            AddOrModifyKeyword()
        End If
    End Sub

    ''' <summary>
    ''' Enter in any panel control adds a keyword and Ctrl+Enter modifies one; see ApplyKeyDown.
    ''' </summary>
    Private Sub txtKeyword_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtKeyword.KeyDown
        ApplyKeyDown(e)
    End Sub

    ''' <summary>
    ''' Any user edit turns the keyword into plain text: black, and no longer tied to a dictionary.
    ''' </summary>
    Private Sub txtKeyword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtKeyword.TextChanged
        If _evalChangeEvents Then
            txtKeyword.ForeColor = Color.Black
            _currentKeywordIsDictionary = False
            AddOrModifyKeyword()
        End If
    End Sub

    Private Sub btnDeleteKeyword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteKeyword.Click
        Call DeleteKeywords()
    End Sub

    Private Sub btnAddKeyword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddKeyword.Click
        Call AddKeyword(txtKeyword.Text, txtWeight.Text, cmbDistance.Text, Me.chkExactKeyword.Checked, Me.chkWholePhrase.Checked)
    End Sub

    Private Sub btnModifyKeyword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModifyKeyword.Click
        Call ModifyKeyword(txtKeyword.Text, txtWeight.Text, cmbDistance.Text)
    End Sub

    Private Sub cmbDistance_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbDistance.KeyDown
        ApplyKeyDown(e)
    End Sub

    Private Sub cmbDistance_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDistance.SelectionChanged
        If _evalChangeEvents Then
            AddOrModifyKeyword()
        End If
    End Sub

    Private Sub txtWeight_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtWeight.KeyDown
        ApplyKeyDown(e)
    End Sub

    ''' <summary>
    ''' Validates the weight as it is typed, with an error icon instead of a message box. Only
    ''' in-range numbers re-evaluate the buttons. Empty text raises no error, but CInt("") fails
    ''' inside the Try, so the slider and any earlier error icon stay as they were.
    ''' </summary>
    Private Sub txtWeight_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtWeight.TextChanged
        If _evalChangeEvents Then
            Dim errString As String = ""
            Dim errDetected As Boolean = False
            If txtWeight.Text.Length <> 0 Then
                Dim iWeight As Double
                If Double.TryParse(txtWeight.Text, iWeight) Then
                    If CDbl(txtWeight.Text) < -100 Or CDbl(txtWeight.Text) > 100 Then
                        errString = My.Resources.dlgLocFormat_lng.Please_enter_a_decimal_number_between__100_and_100_
                        errDetected = True
                    Else
                        AddOrModifyKeyword()
                    End If
                Else
                    errString = My.Resources.dlgLocFormat_lng.Please_enter_a_decimal_number_
                    errDetected = True
                End If
            End If

            If errDetected Then

                epWeight.SetIconAlignment(txtWeight, ErrorIconAlignment.MiddleRight)
                epWeight.SetError(txtWeight, errString)
            Else
                Try
                    ' CInt rounds half to even, so "50.5" sets the slider to 50. Setting the
                    ' slider can fire trbWeight_ValueChanged, which writes the slider's integer
                    ' value back into this box and runs this handler again. The empty Catch
                    ' swallows conversion and range failures.
                    trbWeight.Value = CInt(txtWeight.Text)
                    epWeight.SetError(txtWeight, "")
                Catch
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the dictionaries popup each time it opens. Settings and Refresh entries come first,
    ''' then one button per project dictionary keyed by its name, with the first one starting a new
    ''' group. The Refresh submenu holds one "Refresh_" + name button per dictionary and is disabled
    ''' when there are none. The popup opens at the button's top right corner in screen coordinates.
    ''' </summary>
    Private Sub btnDictionaries_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnDictionaries.MouseDown

        Dim pt As New Point
        pt.X = btnDictionaries.Width
        pt.Y = 0
        pt = btnDictionaries.PointToScreen(pt)
        Dim menuTool As Infragistics.Win.UltraWinToolbars.PopupMenuTool = DirectCast(UltraToolbarsManager1.Tools("Dictionaries"), Infragistics.Win.UltraWinToolbars.PopupMenuTool)
        Dim menuToolRefresh As Infragistics.Win.UltraWinToolbars.PopupMenuTool = DirectCast(UltraToolbarsManager1.Tools("Refresh Dictionaries"), Infragistics.Win.UltraWinToolbars.PopupMenuTool)
        menuTool.Tools.Clear()
        menuToolRefresh.Tools.Clear()
        menuTool.Tools.AddTool("Dictionary Settings")
        menuTool.Tools.AddTool("Refresh Dictionaries")

        For key As Integer = 0 To _cscProject.Dictionaries.Count - 1
            Dim oToolButton As New Infragistics.Win.UltraWinToolbars.ButtonTool(_cscProject.Dictionaries.Item(key).Name)
            oToolButton.SharedProps.Caption = _cscProject.Dictionaries.Item(key).Name

            ' Tools are registered with the manager only when their key is not already present, so
            ' opening the menu again adds no duplicate keys.
            If Not UltraToolbarsManager1.Tools.Exists(oToolButton.Key) Then
                UltraToolbarsManager1.Tools.Add(oToolButton)
            End If

            menuTool.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ButtonTool() {oToolButton})

            If key = 0 Then
                menuTool.Tools(_cscProject.Dictionaries(key).Name).InstanceProps.IsFirstInGroup = True
            End If
        Next

        If _cscProject.Dictionaries.Count = 0 Then
            menuToolRefresh.SharedProps.Enabled = False
        Else
            menuToolRefresh.SharedProps.Enabled = True
            For key As Integer = 0 To _cscProject.Dictionaries.Count - 1
                Dim oToolButton As New Infragistics.Win.UltraWinToolbars.ButtonTool("Refresh_" & _cscProject.Dictionaries.Item(key).Name)
                oToolButton.SharedProps.Caption = String.Format(My.Resources.dlgLocFormat_lng.Refesh_Dictionary, _cscProject.Dictionaries.Item(key).Name)

                If Not UltraToolbarsManager1.Tools.Exists(oToolButton.Key) Then
                    UltraToolbarsManager1.Tools.Add(oToolButton)
                End If

                menuToolRefresh.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ButtonTool() {oToolButton})
            Next
        End If
        UltraToolbarsManager1.ShowPopup("Dictionaries", pt, Me)
    End Sub

    Private Sub trbWeight_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles trbWeight.KeyDown
        ApplyKeyDown(e)
    End Sub

    ''' <summary>
    ''' Keeps the text box in step with the slider; txtWeight_TextChanged then validates the value
    ''' and re-evaluates the buttons.
    ''' </summary>
    Private Sub trbWeight_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles trbWeight.ValueChanged
        Me.txtWeight.Text = trbWeight.Value.ToString
    End Sub

    ''' <summary>
    ''' Builds a new font from the default control font: struck out for a keyword whose dictionary
    ''' is missing, and regular otherwise.
    ''' </summary>
    Private Sub SetFontInTxtKeyword(ByVal bStrikeOut As Boolean)
        If bStrikeOut Then
            Me.txtKeyword.Font = New Drawing.Font(Control.DefaultFont.Name, Control.DefaultFont.Size, FontStyle.Strikeout)
        Else
            Me.txtKeyword.Font = New Drawing.Font(Control.DefaultFont.Name, Control.DefaultFont.Size)
        End If
    End Sub

    ''' <summary>
    ''' Registers this control with the viewer so that zone notifications such as ViewerZoneAdded
    ''' reach it. SetViewer must have been called.
    ''' </summary>
    Public Sub Activate()

        'Register the dialog as viewer observer
        _viewer.SetViewerObserver(Me, True)

    End Sub

    ''' <summary>
    ''' Unlike Activate, this tolerates a missing viewer.
    ''' </summary>
    Public Sub Deactivate()

        'Deregister the properties dialog as viewer observer
        If Not _viewer Is Nothing Then
            _viewer.SetViewerObserver(Nothing, False)
        End If

    End Sub

    ''' <summary>
    ''' Replacing the text runs txtKeyword_TextChanged, which marks the keyword as plain text when
    ''' change events are active.
    ''' </summary>
    Private Sub m_oViewer_WordsSelected(ByVal oWords As Cascade.XDoc.CscXDocWords) Handles _viewer.WordsSelected
        If _ownerTabActive Then
            txtKeyword.Text = oWords.Text
        End If
    End Sub

    ''' <summary>
    ''' Turns a zone drawn in the viewer into a keyword. The zone's rectangle on the current page
    ''' selects the words, and the zone is removed before the empty check, so it never stays on the
    ''' page. A duplicate is reported instead of added. Otherwise the keyword gets weight 100, Near,
    ''' exact on and whole phrase off.
    ''' </summary>
    Public Sub ViewerZoneAdded(ByVal zoneIndex As Integer) Implements IViewerObserver.ViewerZoneAdded
        If _xDocument Is Nothing Then
            Return
        End If

        'Get the zone coordinates that have been provided by the viewer.
        Dim zone As Galtarix.Memphis.Viewer.MpsSelectionZone = _viewer.GetViewer().Zones.Item(zoneIndex)

        'Get the words in rectangle using the zone coordinates.
        Dim words As Cascade.XDoc.CscXDocWords = _xDocument.GetWordsInRect(_viewer.CurrentDisplayPage, zone.Left, zone.Top, zone.Width, zone.Height)

        'Remove the added zone after calling GetWordsInRect from the viewer. 
        _viewer.GetViewer().Zones.Remove(zoneIndex)

        If words.Count = 0 Then
            Return
        End If
        ' Cleared so the new keyword is not stored as a dictionary reference.
        _currentKeywordIsDictionary = False
        ' The duplicate check uses relation 21 = &H1 + &H4 + &H10 (Left, Above, Left and Above),
        ' the default set used by Init and the clear button. AddKeyword stores _keywordRelation
        ' from the buttons.
        If KeywordDataSetExists("100", My.Resources.dlgLocFormat_lng.Near, words.Text, 21, False, True) Then
            System.Windows.Forms.MessageBox.Show(My.Resources.dlgLocFormat_lng.KeywordExists, [Shared].modMain.AppTitle, MessageBoxButtons.OK)
            Return
        End If
        AddKeyword(words.Text, "100", My.Resources.dlgLocFormat_lng.Near, True, False)
    End Sub

    ''' <summary>
    ''' Writes to the collection on every keystroke, but only after Init has loaded the initial
    ''' value.
    ''' </summary>
    Private Sub txtReplaceChars_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtReplaceChars.TextChanged
        If _checkEventEnabled Then
            Me._formatLocator.Keywords.ReplaceChars = txtReplaceChars.Text
        End If
    End Sub

    ''' <summary>
    ''' The remaining IViewerObserver notifications are implemented empty; only ViewerZoneAdded
    ''' acts.
    ''' </summary>
    Public Sub ViewerImageChanged() Implements IViewerObserver.ViewerImageChanged

    End Sub

    Public Sub ViewerPageChanged(ByVal currentPage As Integer, ByVal pageCount As Integer) Implements IViewerObserver.ViewerPageChanged

    End Sub

    Public Sub ViewerZoneDeleted(ByVal zoneIndex As Integer) Implements IViewerObserver.ViewerZoneDeleted

    End Sub

    Public Sub ViewerZoneMoved(ByVal zoneIndex As Integer) Implements IViewerObserver.ViewerZoneMoved

    End Sub

    Public Sub ViewerZoneResized(ByVal zoneIndex As Integer) Implements IViewerObserver.ViewerZoneResized

    End Sub

    Public Sub ViewerZoneSelected(ByVal zoneIndex As Integer, ByVal bSelected As Boolean) Implements IViewerObserver.ViewerZoneSelected

    End Sub

    ''' <summary>
    ''' Only the localization happens on Load; the distance combo and the grid are filled by Init.
    ''' </summary>
    Private Sub ctlLocEvalDef_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Localize()
    End Sub

    ''' <summary>
    ''' Enter without Ctrl adds a keyword when Add is enabled, and Ctrl+Enter modifies when Modify
    ''' is enabled. The e.Control checks make the two branches exclusive. The key is suppressed so
    ''' the focused control does not process it further, and the keyword text is selected so the
    ''' next typing replaces it.
    ''' </summary>
    Private Sub ApplyKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)

        If e.KeyCode = Windows.Forms.Keys.Enter Then
            If Not e.Control And Me.btnAddKeyword.Enabled Then
                AddKeyword(txtKeyword.Text, txtWeight.Text, cmbDistance.Text, Me.chkExactKeyword.Checked, Me.chkWholePhrase.Checked)
                Me.txtKeyword.SelectAll()
                e.Handled = True
                e.SuppressKeyPress = True
            End If
            If e.Control And Me.btnModifyKeyword.Enabled Then
                ModifyKeyword(txtKeyword.Text, txtWeight.Text, cmbDistance.Text)
                Me.txtKeyword.SelectAll()
                e.Handled = True
                e.SuppressKeyPress = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Each relation button owns one bit: Or sets it and And Not clears it. Example: with 21 set,
    ''' checking Right gives 23 and then unchecking Left gives 22. These handlers ignore
    ''' _evalChangeEvents, so programmatic changes also re-evaluate the buttons.
    ''' </summary>
    Private Sub btnLeft_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLeft.CheckedChanged
        If Me.btnLeft.Checked Then
            _keywordRelation = _keywordRelation Or 1
        Else
            _keywordRelation = _keywordRelation And (Not 1)
        End If
        AddOrModifyKeyword()
    End Sub

    Private Sub btnRight_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRight.CheckedChanged
        If Me.btnRight.Checked Then
            _keywordRelation = _keywordRelation Or 2
        Else
            _keywordRelation = _keywordRelation And (Not 2)
        End If
        AddOrModifyKeyword()
    End Sub

    Private Sub btnAbove_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbove.CheckedChanged
        If Me.btnAbove.Checked Then
            _keywordRelation = _keywordRelation Or 4
        Else
            _keywordRelation = _keywordRelation And (Not 4)
        End If
        AddOrModifyKeyword()
    End Sub

    Private Sub btnBelow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBelow.CheckedChanged
        If Me.btnBelow.Checked Then
            _keywordRelation = _keywordRelation Or 8
        Else
            _keywordRelation = _keywordRelation And (Not 8)
        End If
        AddOrModifyKeyword()
    End Sub

    Private Sub btnLeftAndAbove_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLeftAndAbove.CheckedChanged
        If Me.btnLeftAndAbove.Checked Then
            _keywordRelation = _keywordRelation Or 16
        Else
            _keywordRelation = _keywordRelation And (Not 16)
        End If
        AddOrModifyKeyword()
    End Sub

    Private Sub btnLeftAndBelow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLeftAndBelow.CheckedChanged
        If Me.btnLeftAndBelow.Checked Then
            _keywordRelation = _keywordRelation Or 32
        Else
            _keywordRelation = _keywordRelation And (Not 32)
        End If
        AddOrModifyKeyword()
    End Sub

    Private Sub btnRightAndAbove_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRightAndAbove.CheckedChanged
        If Me.btnRightAndAbove.Checked Then
            _keywordRelation = _keywordRelation Or 64
        Else
            _keywordRelation = _keywordRelation And (Not 64)
        End If
        AddOrModifyKeyword()
    End Sub

    ''' <summary>
    ''' &amp;H80 is the highest bit; RelationToString and UpdateRelationButtons read none above it.
    ''' </summary>
    Private Sub btnRightAndBelow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRightAndBelow.CheckedChanged
        If Me.btnRightAndBelow.Checked Then
            _keywordRelation = _keywordRelation Or 128
        Else
            _keywordRelation = _keywordRelation And (Not 128)
        End If
        AddOrModifyKeyword()
    End Sub

    ''' <summary>
    ''' Every panel control forwards key presses to ApplyKeyDown, so the Enter shortcuts work
    ''' wherever focus is in the panel.
    ''' </summary>
    Private Sub btnLeftAndAbove_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnLeftAndAbove.KeyDown
        ApplyKeyDown(e)
    End Sub

    Private Sub btnLeftAndBelow_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnLeftAndBelow.KeyDown
        ApplyKeyDown(e)
    End Sub

    Private Sub btnLeft_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnLeft.KeyDown
        ApplyKeyDown(e)
    End Sub

    Private Sub btnRight_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnRight.KeyDown
        ApplyKeyDown(e)
    End Sub

    Private Sub btnRightAndAbove_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnRightAndAbove.KeyDown
        ApplyKeyDown(e)
    End Sub

    Private Sub btnRightAndBelow_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnRightAndBelow.KeyDown
        ApplyKeyDown(e)
    End Sub

    Private Sub btnAbove_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnAbove.KeyDown
        ApplyKeyDown(e)
    End Sub

    Private Sub btnBelow_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnBelow.KeyDown
        ApplyKeyDown(e)
    End Sub

    Private Sub chkExactKeyword_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkExactKeyword.KeyDown
        ApplyKeyDown(e)
    End Sub

    Private Sub chkWholePhrase_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkWholePhrase.KeyDown
        ApplyKeyDown(e)
    End Sub

    ''' <summary>
    ''' Turns a stored fraction into percent text. Convert.ToInt32 rounds half to even: 0.125 gives
    ''' 12.5 and then "12", while 0.755 gives "76" (75.5 rounds to even).
    ''' </summary>
    Private Shared Function Weight2String(ByVal weightAsDouble As Double) As String
        Return String.Format("{0}", System.Convert.ToInt32(weightAsDouble * 100))
    End Function

    ''' <summary>
    ''' Writes a toggle in column 0 to the keyword's Use property, found by the ID in the row Tag.
    ''' Edits are ignored while rows are being filled, before the first rebuild, and for the header
    ''' row (index -1).
    ''' </summary>
    Private Sub Grid_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellValueChanged

        If _automaticSelection Or _onInit Then Return

        If e.ColumnIndex <> 0 Or e.RowIndex < 0 Then
            Return
        End If

        Dim iId As Integer = DirectCast(Grid.Rows.Item(e.RowIndex).Tag, Cascade.FormatLoc.CscKeyword).ID
        _formatLocator.Keywords.ItemByID(iId).Use = CBool(Grid.Rows.Item(e.RowIndex).Cells(e.ColumnIndex).Value)
        RaiseEvent Modified()

    End Sub

    ''' <summary>
    ''' A check box edit in the grid is not committed until the cell is left. Committing on the
    ''' dirty change makes CellValueChanged fire as soon as the box is clicked.
    ''' </summary>
    Private Sub Grid_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid.CurrentCellDirtyStateChanged

        If Grid.CurrentCell.ColumnIndex = 0 Then Grid.CommitEdit(DataGridViewDataErrorContexts.Commit)

    End Sub

    ''' <summary>
    ''' The settings panel is disabled while several rows are selected, because the panel holds one
    ''' keyword. Changes made by InitKeywordList's own filling are ignored.
    ''' </summary>
    Private Sub Grid_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid.SelectionChanged

        If _automaticSelection Then Return

        If Grid.SelectedRows.Count <= 1 Then
            Panel_Keywords.Enabled = True
        Else
            Panel_Keywords.Enabled = False
        End If
        UpdateKeywordSettingsPanel()

    End Sub

    ''' <summary>
    ''' Runs the same logic when a row becomes current, so the panel also refreshes on row entry.
    ''' </summary>
    Private Sub Grid_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.RowEnter

        Grid_SelectionChanged(sender, Nothing)

    End Sub

    ''' <summary>
    ''' For the column at index 5, rows are ordered by each keyword's numeric Weight from the row
    ''' Tag instead of by cell text. In text order "10" would come before "9". Every other column
    ''' keeps the default comparison.
    ''' </summary>
    Private Sub Grid_SortCompare(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewSortCompareEventArgs) Handles Grid.SortCompare

        If e.Column.Index <> 5 Then Return

        Dim w1 As Double = DirectCast(Grid.Rows(e.RowIndex1).Tag, Cascade.FormatLoc.CscKeyword).Weight
        Dim w2 As Double = DirectCast(Grid.Rows(e.RowIndex2).Tag, Cascade.FormatLoc.CscKeyword).Weight

        If w1 > w2 Then
            e.SortResult = 1
        ElseIf w1 = w2 Then
            e.SortResult = 0
        Else
            e.SortResult = -1
        End If

        e.Handled = True

    End Sub

End Class
