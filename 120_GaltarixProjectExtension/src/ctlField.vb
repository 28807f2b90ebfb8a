' Shows one document field as a row: a name label, a value box, an optional box with the
' extraction result, a confidence bar, and, for table fields, a summary label, a locator button
' and a training checkbox. The host calls SetField first, then loads values with SetXDocField and
' SetExtrXDocField. The Show* switches change layout flags and call InternalRefresh, which places
' and shows every child and then redraws the confidence bar and the menu buttons. Most user
' actions are not applied to the field objects here but raised as events for the host, such as
' navigation, enter and leave, context menu, and training suppression. Selection is a flag that is
' set when a child gets focus and drawn as a frame in Paint, and only RemoveFieldSelection clears
' it.
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Infragistics.Win.Misc

Public Class ctlField
    ''' <summary>
    ''' The host form, used for its type name to hide training controls and to open the table
    ''' locator through ITrainingDialog.
    ''' </summary>
    Private m_oParent As System.Windows.Forms.Form
    Private m_Field As Field
    Private m_FieldDef As CscFieldDef
    ''' <summary>
    ''' The document field holding the current value; Escape restores the text from it, and
    ''' SetFieldValue writes into it.
    ''' </summary>
    Private m_FieldVal As CscXDocField
    Private m_ExtrFieldVal As CscXDocField
    ''' <summary>
    ''' Set only while the code changes the table checkbox itself, so that its CheckedChanged
    ''' handler raises no event.
    ''' </summary>
    Private m_bAutomaticUpdate As Boolean = False
    Private m_ShowConfidence As Boolean
    Private m_ShowExtractionFields As Boolean = False
    Private m_ShowXDocFields As Boolean = True
    Private m_ShowMenuButton As Boolean = False
    Private m_Selected As Boolean = False
    Private m_bAllowFieldEditing As Boolean = True
    Private m_bAllowDeleteFieldContents As Boolean


    ''' <summary>
    ''' Bar colours for valid and invalid extraction results, applied by SetPanelColor.
    ''' </summary>
    Private COLVALID As System.Drawing.Color = Color.FromArgb(0, 192, 0)
    Private COLINVALID As System.Drawing.Color = Color.FromArgb(192, 0, 0)

    ''' <summary>
    ''' Width of the selection frame in pixels and the margin that InternalRefresh leaves around
    ''' every child.
    ''' </summary>
    Private Const SELECTION_OFFSET = 2

#Region "Events"

    Public Event SelectNext(ByVal sCurrentFieldName As String)
    Public Event SelectPrevious(ByVal sCurrentFieldName As String)
    Public Event FieldEnter(ByVal sFieldName As String)
    Public Event FieldLeave(ByVal sFieldName As String, ByVal sFieldValue As String)
    Public Event ExtractionFieldEnter(ByVal sFieldName As String)
    Public Event ExtractionFieldLeave(ByVal sFieldName As String)

    Public Event DisplayContextMenu(ByVal nX As Integer, ByVal nY As Integer, ByVal oField As Field)
    Public Event FieldSuppressTrainingChanged(ByVal sFieldName As String, ByVal bSuppress As Boolean)

#End Region

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property FieldDef() As CscFieldDef
        Get
            ' Reads from m_Field, so SetField must have been called first.
            Return m_Field.FieldDef()
        End Get
    End Property

    ''' <summary>
    ''' Does nothing when the value is unchanged; otherwise switches the value box's read-only state
    ''' and resets its background.
    ''' </summary>
    Public Sub AllowFieldEditing(ByVal bVal As Boolean)
        If m_bAllowFieldEditing <> bVal Then
            m_bAllowFieldEditing = bVal
            txtFieldVal.ReadOnly = Not bVal
            txtFieldVal.Appearance.BackColor = Color.White
        End If
    End Sub

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property Selected() As Boolean
        Get
            Return m_Selected
        End Get
    End Property

    ''' <summary>
    ''' Call this first: later methods read m_Field and m_oParent, and InternalRefresh uses the
    ''' parent type to decide which training controls appear.
    ''' </summary>
    Public Sub SetField(ByVal oField As Field, ByVal oParent As System.Windows.Forms.Form)
        m_Field = oField
        m_oParent = oParent
        lblFieldName.Text = oField.FieldDef.Name
        lblFieldName.Refresh()
        Call InternalRefresh()
    End Sub

    Public Sub RenameField(ByVal sNewFieldname As String)
        lblFieldName.Text = sNewFieldname
        lblFieldName.Refresh()
    End Sub

    Public ReadOnly Property FieldName() As String
        Get
            Return lblFieldName.Text
        End Get
    End Property

    ''' <summary>
    ''' Writes to the document field and the box together; for non-table fields m_FieldVal must
    ''' already be set by SetXDocField.
    ''' </summary>
    Public Sub SetFieldValue(ByVal sFieldVal As String)
        If Not m_Field.IsTable Then
            m_FieldVal.Text = sFieldVal
            txtFieldVal.Text = sFieldVal
        End If
    End Sub

    ''' <summary>
    ''' Returns the box text, which may hold unsaved edits, rather than m_FieldVal.Text; tables
    ''' return Nothing.
    ''' </summary>
    Public Function GetFieldValue() As String
        If Not m_Field.IsTable Then
            Return txtFieldVal.Text
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' For tables, sets the checkbox to the opposite of SuppressTraining inside the
    ''' m_bAutomaticUpdate guard so no change event goes back to the host; plain fields load the
    ''' text and set the Train button in the same way.
    ''' </summary>
    Public Sub SetXDocField(ByVal oXDocField As CscXDocField)
        m_FieldVal = oXDocField
        If m_ShowConfidence Then Call InternalShowConfidence()
        If m_Field.IsTable Then
            Call RefreshTableLabel()
            m_bAutomaticUpdate = True
            chkTableSuppressTraining.Checked = Not oXDocField.SuppressTraining
            m_bAutomaticUpdate = False
        Else
            txtFieldVal.Text = oXDocField.Text
            Call CheckField(Not m_FieldVal.SuppressTraining)
        End If
    End Sub

    ''' <summary>
    ''' The "Train" left button is a state button, and checked means training is not suppressed.
    ''' </summary>
    Private Sub CheckField(ByVal b As Boolean)
        CType(txtFieldVal.ButtonsLeft.Item("Train"), Infragistics.Win.UltraWinEditors.StateEditorButton).Checked = b
    End Sub

    Private Function FieldChecked() As Boolean
        FieldChecked = CType(txtFieldVal.ButtonsLeft.Item("Train"), Infragistics.Win.UltraWinEditors.StateEditorButton).Checked
    End Function

    ''' <summary>
    ''' Stores the extraction result before redrawing the confidence bar, which reads
    ''' m_ExtrFieldVal.
    ''' </summary>
    Public Sub SetExtrXDocField(ByVal oExtrFieldVal As CscXDocField)
        m_ExtrFieldVal = oExtrFieldVal
        If m_ShowConfidence Then Call InternalShowConfidence()
        txtExtrFieldVal.Text = oExtrFieldVal.Text
    End Sub

    ''' <summary>
    ''' With m_ExtrFieldVal cleared, the next confidence redraw shows an empty bar and no tooltip.
    ''' </summary>
    Public Sub ClearExtractionResults()
        m_ExtrFieldVal = Nothing
        txtExtrFieldVal.Text = ""
    End Sub

    Public Sub ShowConfidence(ByVal bVal As Boolean)
        m_ShowConfidence = bVal
        Call InternalShowConfidence()
    End Sub

    ''' <summary>
    ''' False until SetField has supplied a field.
    ''' </summary>
    Public ReadOnly Property Trainable() As Boolean
        Get
            If Not m_Field Is Nothing Then
                Trainable = m_Field.Trainable
            Else
                Trainable = False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Deactivated is the inverse of the label's Enabled, so a change is needed exactly when
    ''' Enabled equals the requested value, e.g. Enabled True and Deactivated set to True.
    ''' </summary>
    Public Property Deactivated() As Boolean
        Get
            Deactivated = Not lblFieldName.Enabled
        End Get
        Set(ByVal bVal As Boolean)
            If lblFieldName.Enabled = bVal Then
                Call InternalDeactivateField(bVal)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Going read-only also disables the label and greys the box; leaving it enables the label and
    ''' makes the box white again.
    ''' </summary>
    Public Property FieldReadOnly() As Boolean
        Get
            FieldReadOnly = txtFieldVal.ReadOnly
        End Get
        Set(ByVal bVal As Boolean)
            If txtFieldVal.ReadOnly <> bVal Then
                Call InternalFieldReadOnly(bVal)
            End If
        End Set
    End Property

    Public Sub ShowMenuButton(ByVal bVal As Boolean)
        If m_ShowMenuButton <> bVal Then
            m_ShowMenuButton = bVal
            Call InternalShowMenuButton()
        End If
    End Sub

    Public Sub ShowExtractionFields(ByVal bVal As Boolean)
        If m_ShowExtractionFields <> bVal Then
            m_ShowExtractionFields = bVal
            Call InternalRefresh()
        End If
    End Sub

    Public Sub ShowXDocFields(ByVal bVal As Boolean)
        If m_ShowXDocFields <> bVal Then
            m_ShowXDocFields = bVal
            Call InternalRefresh()
        End If
    End Sub

    ''' <summary>
    ''' Clears both the extraction and the document values; the Escape handler then restores an
    ''' empty string.
    ''' </summary>
    Public Sub ClearAll()
        Call ClearExtractionResults()
        m_FieldVal = Nothing
        txtFieldVal.Text = ""
    End Sub

    Public Sub SetFieldColor(ByVal sFieldName As String, ByVal FieldColor As System.Drawing.Color)
        txtFieldVal.Appearance.BackColor = FieldColor

    End Sub

    Public Sub ClearField(ByVal sFieldName As String)
        txtFieldVal.Text = ""
    End Sub

    ''' <summary>
    ''' The only place that clears the selection flag, so the host must call it when another field
    ''' is selected.
    ''' </summary>
    Public Sub RemoveFieldSelection()
        If m_Selected Then
            m_Selected = False
            Call Me.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Draws a frame of SELECTION_OFFSET width just inside the control's edges.
    ''' </summary>
    Private Sub InternalPaint(ByVal oGraphics As System.Drawing.Graphics)
        If m_Selected Then
            Using oPen As New Pen(ULTRAWINGRID_BACKCOLOR, SELECTION_OFFSET)
            oGraphics.DrawLine(oPen, 1, 1, Me.Width - 1, 1)
            oGraphics.DrawLine(oPen, 1, 1, 1, Me.Height - 1)
            oGraphics.DrawLine(oPen, 1, Me.Height - 1, Me.Width - 1, Me.Height - 1)
            oGraphics.DrawLine(oPen, Me.Width - 1, 1, Me.Width - 1, Me.Height - 1)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Only one menu button is shown at a time: on the extraction box when that column is visible,
    ''' otherwise on the value box.
    ''' </summary>
    Private Sub InternalShowMenuButton()
        If m_ShowMenuButton Then
            If m_ShowExtractionFields Then
                txtFieldVal.ButtonsRight.Item("Menu").Visible = False
                txtExtrFieldVal.ButtonsRight.Item("Menu").Visible = True
            Else
                txtFieldVal.ButtonsRight.Item("Menu").Visible = True
                txtExtrFieldVal.ButtonsRight.Item("Menu").Visible = False
            End If
        Else
            txtFieldVal.ButtonsRight.Item("Menu").Visible = False
            txtExtrFieldVal.ButtonsRight.Item("Menu").Visible = False
        End If
    End Sub

    Private Sub InternalDeactivateField(ByVal bVal As Boolean)
        lblFieldName.Enabled = Not bVal
        txtFieldVal.Enabled = Not bVal
        txtExtrFieldVal.Enabled = Not bVal
    End Sub

    Private Sub InternalFieldReadOnly(ByVal bVal As Boolean)
        lblFieldName.Enabled = Not bVal
        txtFieldVal.ReadOnly = bVal
        txtFieldVal.Appearance.BackColor = If(bVal, SystemColors.ControlLight, Color.White)
    End Sub

    ''' <summary>
    ''' The bar (txtPercent) sits over a background strip (txtValid) at the bottom left, and its
    ''' width is the strip width scaled by the extraction confidence. Example: control width 301
    ''' with both columns gives (301 - 4) / 3 + 1 = 100, so confidence 0.5 gives a 50-pixel bar and
    ''' a tooltip of 50.
    ''' </summary>
    Private Sub InternalShowConfidence()
        Dim nIntervalLength As Integer
        Dim nThreshold As Integer = -1

        If (m_ShowConfidence = True) And (Not m_Field Is Nothing AndAlso Not m_Field.IsTable) Then
            txtPercent.left = SELECTION_OFFSET
            txtPercent.top = SELECTION_OFFSET + txtFieldVal.height - txtPercent.height
            txtValid.left = txtPercent.left
            txtValid.top = txtPercent.top
            ' Layout happens only when the extraction column is shown; otherwise neither branch
            ' runs, nThreshold stays -1 and the tooltip is cleared.
            If (m_ShowExtractionFields = True) And (m_ShowXDocFields = True) Then
                nIntervalLength = (Me.width - 4) / 3 + 1
                If Not m_ExtrFieldVal Is Nothing Then
                    nThreshold = m_ExtrFieldVal.Confidence * 100
                    txtPercent.width = nIntervalLength * m_ExtrFieldVal.Confidence
                    Call SetPanelColor(txtPercent, m_ExtrFieldVal.Valid)
                Else
                    nThreshold = -1
                    txtPercent.width = 0
                End If
                txtValid.width = nIntervalLength + 1
            ElseIf (m_ShowExtractionFields = True) And (m_ShowXDocFields = False) Then
                ' With only the extraction column visible, the strip fills the space from the
                ' bar's left edge to the extraction box.
                nIntervalLength = txtExtrFieldVal.left - txtPercent.left + 1
                If Not m_ExtrFieldVal Is Nothing Then
                    nThreshold = m_ExtrFieldVal.Confidence * 100
                    txtPercent.width = nIntervalLength * m_ExtrFieldVal.Confidence
                    Call SetPanelColor(txtPercent, m_ExtrFieldVal.Valid)
                Else
                    nThreshold = -1
                    txtPercent.width = 0
                End If
                txtValid.width = nIntervalLength
            End If
        End If
        ' Runs in every case, so a hidden or empty bar also clears the tooltip.
        Call SetConfidenceToolTip(nThreshold)
        If m_Field Is Nothing Then
            txtPercent.Visible = m_ShowConfidence
            txtValid.Visible = m_ShowConfidence
        Else
            txtPercent.Visible = m_ShowConfidence And (Not m_Field.IsTable)
            txtValid.Visible = m_ShowConfidence And (Not m_Field.IsTable)
        End If
    End Sub

    ''' <summary>
    ''' A negative value clears the tooltip; zero or more is formatted into the localised confidence
    ''' text.
    ''' </summary>
    Private Sub SetConfidenceToolTip(ByVal nConfVal As Integer)

        If nConfVal >= 0 Then
            ToolTip1.SetToolTip(Me, String.Format(My.Resources.ctlField_lng.TTConfidence, nConfVal))
        Else
            ToolTip1.SetToolTip(Me, "")
        End If

    End Sub

    ''' <summary>
    ''' Recomputes the whole layout from the current width and the Show flags, then sets visibility
    ''' and redraws the bar and menu buttons. Resize calls it too, and the Show* methods call it
    ''' only when a flag really changes.
    ''' </summary>
    Public Sub InternalRefresh()

        Dim bIsTable As Boolean
        Dim nWidth As Integer

        ' The extraction box is a tab stop only when the value box is hidden.
        txtExtrFieldVal.TabStop = Not m_ShowXDocFields

        txtFieldVal.top = SELECTION_OFFSET
        btnFieldTable.top = SELECTION_OFFSET
        txtExtrFieldVal.top = SELECTION_OFFSET
        ' The Train button appears only without the extraction column, with a parent set, and when
        ' the parent's type name lacks "LimitedToOnlineLearning".
        txtFieldVal.ButtonsLeft.Item("Train").Visible = Not m_ShowExtractionFields And (Not m_oParent Is Nothing AndAlso Not m_oParent.GetType.FullName().Contains("LimitedToOnlineLearning"))

        ' START GALNEREL611942
        If m_ShowExtractionFields Then
            lblTable.top = SELECTION_OFFSET
        Else
            lblTable.top = btnFieldTable.Bottom + SELECTION_OFFSET
        End If
        ' END

        chkTableSuppressTraining.top = 6

        ' Label width covers the whole control, and the boxes placed after it overlap its right
        ' part.
        lblFieldName.left = SELECTION_OFFSET
        lblFieldName.width = Me.width - lblFieldName.left
        ' Three equal columns after a 4-pixel margin. Example: width 304 gives nWidth 100, the
        ' value box at 102 with width 100, and the extraction box at 201 (one pixel overlap) with
        ' width 304 - 201 - 2 = 101.
        If m_ShowExtractionFields And m_ShowXDocFields Then
            nWidth = (Me.width - 4) / 3
            txtFieldVal.left = SELECTION_OFFSET + nWidth
            txtFieldVal.width = nWidth
            btnFieldTable.left = SELECTION_OFFSET + nWidth
            btnFieldTable.width = nWidth
            txtExtrFieldVal.left = txtFieldVal.left + nWidth - 1
            txtExtrFieldVal.width = Me.width - txtExtrFieldVal.left - SELECTION_OFFSET
        ElseIf (m_ShowExtractionFields = True) And (m_ShowXDocFields = False) Then
            ' Extraction only: the name takes the first third and the extraction box the rest,
            ' e.g. width 304 gives left 102 and width 200.
            txtExtrFieldVal.left = (Me.width - 4) / 3 + 2
            txtExtrFieldVal.width = Me.width - txtExtrFieldVal.left - SELECTION_OFFSET

            btnFieldTable.left = (Me.width - 4) / 3 + 2
            btnFieldTable.width = Me.width - btnFieldTable.left - SELECTION_OFFSET
        Else
            ' Value box only: it starts at one third of the width, e.g. width 300 gives left 100
            ' and width 198; the table button is moved right of the checkbox.
            txtFieldVal.left = Me.width / 3
            txtFieldVal.width = Me.width - txtFieldVal.left - SELECTION_OFFSET

            btnFieldTable.left = CInt(Me.width / 3) + chkTableSuppressTraining.Width + 1
            btnFieldTable.width = Me.width - txtFieldVal.left - SELECTION_OFFSET - chkTableSuppressTraining.Width - 1

            lblTable.left = Me.width / 3
            lblTable.width = Me.width - txtFieldVal.left - SELECTION_OFFSET

            chkTableSuppressTraining.left = CInt(Me.width / 3) + 2
        End If
        ' Before SetField, the control is laid out as a non-table field.
        bIsTable = False
        If Not m_Field Is Nothing Then
            bIsTable = m_Field.IsTable
        End If

        If bIsTable Then
            lblFieldName.Appearance.Image = My.Resources.FieldDef_Table_16_256
        Else
            lblFieldName.Appearance.Image = My.Resources.FieldDef16_256
        End If

        'Start of GALNEREL593241
        If bIsTable And Not m_ShowExtractionFields Then
            ' GALNEREL621403: Align the table label with the center of the plus (add new line) and minus (delete selected line) buttons
            Me.Height = txtFieldVal.top + lblTable.Height + txtFieldVal.Height + 2 * SELECTION_OFFSET
            ' GALNEREL621403: Determine the exact center of both the textbox and button for a perfect alignment
            lblFieldName.top = SELECTION_OFFSET + (txtFieldVal.Height + btnFieldTable.Height) / 2 - lblFieldName.Height / 2
            lblTable.Height = 26
        Else
            ' Height is the value box plus the margin above and below, and the name label is
            ' centred on the box vertically.
            Me.height = txtFieldVal.top + txtFieldVal.Height + SELECTION_OFFSET
            ' GALNEREL621403: Determine the exact center of the textbox for a perfect alignment
            lblFieldName.top = SELECTION_OFFSET + txtFieldVal.Height / 2 - lblFieldName.Height / 2
        End If
        'End of GALNEREL593241

        txtFieldVal.Visible = m_ShowXDocFields And Not bIsTable
        ' Table fields hide both text boxes and show lblTable instead.
        txtExtrFieldVal.Visible = m_ShowExtractionFields And Not bIsTable

        ' The locator button, like the checkbox below, is hidden for a missing parent or a parent
        ' type named with "LimitedToOnlineLearning".
        btnFieldTable.Visible = m_ShowXDocFields And bIsTable And (Not m_oParent Is Nothing AndAlso Not m_oParent.GetType.FullName().Contains("LimitedToOnlineLearning"))
        lblTable.Visible = bIsTable
        txtPercent.Visible = Not bIsTable
        txtValid.Visible = Not bIsTable
        chkTableSuppressTraining.Visible = bIsTable And Not m_ShowExtractionFields And (Not m_oParent Is Nothing AndAlso Not m_oParent.GetType.FullName().Contains("LimitedToOnlineLearning"))

        ' Runs last, because the bar and menu layout read the positions and sizes just set.
        Call InternalShowConfidence()
        Call InternalShowMenuButton()
    End Sub

    ''' <summary>
    ''' Does nothing until a document field is set. With no line-item template, or one that is not
    ''' initialised, the label shows the row count or a no-table note; an initialised template with
    ''' a negative page or no master cells is reported as invalid.
    ''' </summary>
    Public Sub RefreshTableLabel()
        If Not m_FieldVal Is Nothing Then
            If m_Field.IsTable Then
                lblTable.Visible = True
                chkTableSuppressTraining.Visible = Not m_ShowExtractionFields And (Not m_oParent Is Nothing AndAlso Not m_oParent.GetType.FullName().Contains("LimitedToOnlineLearning"))
            End If

            If m_FieldVal.Table.LineItemTemplate Is Nothing Then
                If m_FieldVal.Table.Rows.Count = 0 Then
                    lblTable.Text = My.Resources.ctlField_lng.INFO_NoTable
                Else
                    lblTable.Text = String.Format(My.Resources.ctlField_lng.INFO_NRows, m_FieldVal.Table.Rows.Count)
                End If

            Else
                If m_FieldVal.Table.LineItemTemplate.Initialized() Then
                    If m_FieldVal.Table.LineItemTemplate.Page < 0 Then
                        lblTable.Text = My.Resources.ctlField_lng.INFO_InvalidLineItemTemplate
                    ElseIf m_FieldVal.Table.LineItemTemplate.MasterCells.Count = 0 Then
                        lblTable.Text = My.Resources.ctlField_lng.INFO_InvalidLineItemTemplate
                    Else
                        lblTable.Text = My.Resources.ctlField_lng.INFO_LineItemTemplate
                    End If
                Else
                    If m_FieldVal.Table.Rows.Count = 0 Then
                        lblTable.Text = My.Resources.ctlField_lng.INFO_NoTable
                    Else
                        lblTable.Text = String.Format(My.Resources.ctlField_lng.INFO_NRows, m_FieldVal.Table.Rows.Count)
                    End If
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Colours the disabled-state background, which is the colour the bar editor shows when it is
    ''' disabled.
    ''' </summary>
    Private Sub SetPanelColor(ByVal UltraEditor As Infragistics.Win.UltraWinEditors.UltraTextEditor, ByVal bValid As Boolean)
        If bValid Then
            UltraEditor.Appearance.BackColorDisabled = COLVALID
        Else
            UltraEditor.Appearance.BackColorDisabled = COLINVALID
        End If
    End Sub

    ''' <summary>
    ''' Resizing changes the layout, and while the control is selected the frame is drawn again at
    ''' once with a temporary Graphics that is disposed afterwards.
    ''' </summary>
    Private Sub ctlField_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Call InternalRefresh()
        If m_Selected Then
            Dim oGraphics As System.Drawing.Graphics = Me.CreateGraphics()
            Call InternalPaint(oGraphics)
            oGraphics.Dispose()
        End If
    End Sub

    Private Sub ctlField_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        If m_Selected Then
            Call InternalPaint(e.Graphics)
        End If
    End Sub

    Private Sub btnFieldTable_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFieldTable.Click
        DisplayTableLocatorDialog()
    End Sub

    ''' <summary>
    ''' Entering the table button counts as entering the field: the host is told, the summary is
    ''' refreshed and the frame is drawn.
    ''' </summary>
    Private Sub btnFieldTable_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFieldTable.Enter
        RaiseEvent FieldEnter(lblFieldName.Text)

        Call RefreshTableLabel()

        m_Selected = True
        Call Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up moves to the previous field, while Down and Enter move to the next; the host reacts to
    ''' the field name passed along.
    ''' </summary>
    Private Sub txtFieldVal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFieldVal.KeyDown

        If e.KeyCode = Keys.Up Then
            RaiseEvent SelectPrevious(lblFieldName.Text)
        ElseIf e.KeyCode = Keys.Down Then
            RaiseEvent SelectNext(lblFieldName.Text)
        ElseIf e.KeyCode = Keys.Enter Then
            RaiseEvent SelectNext(lblFieldName.Text)
        ElseIf e.KeyCode = Keys.Escape Then
            ' Restore field value
            txtFieldVal.Text = If(m_FieldVal Is Nothing, "", m_FieldVal.Text)
        End If
    End Sub

    Private Sub txtFieldVal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFieldVal.Enter
        RaiseEvent FieldEnter(lblFieldName.Text)
        m_Selected = True
        Call Me.Refresh()
    End Sub

    Private Sub txtExtrFieldVal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtExtrFieldVal.Enter
        RaiseEvent ExtractionFieldEnter(lblFieldName.Text)
        m_Selected = True
        Call Me.Refresh()
    End Sub

    ''' <summary>
    ''' Passes the edited text to the host; this control does not store it into m_FieldVal.
    ''' </summary>
    Private Sub txtFieldVal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFieldVal.Leave
        RaiseEvent FieldLeave(lblFieldName.Text, txtFieldVal.Text)
    End Sub

    Private Sub txtExtrFieldVal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtExtrFieldVal.Leave
        RaiseEvent ExtractionFieldLeave(lblFieldName.Text)
    End Sub

    Private Sub txtExtrFieldVal_EditorButtonClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtExtrFieldVal.EditorButtonClick
        Select Case e.Button.Key
            Case "Menu"
                ' Coordinates are in the parent's client area: the right edge of the box and its
                ' vertical middle, e.g. control at (10, 40), box at left 201 width 101, top 2
                ' height 20 gives (312, 52).
                RaiseEvent DisplayContextMenu(Me.Left + txtExtrFieldVal.Left + txtExtrFieldVal.Width, Me.Top + txtExtrFieldVal.Top + txtExtrFieldVal.Height / 2, m_Field)
        End Select
    End Sub

    Private Sub txtFieldVal_EditorButtonClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtFieldVal.EditorButtonClick
        Select Case e.Button.Key
            Case "Menu"
                RaiseEvent DisplayContextMenu(Me.Left + txtFieldVal.Left + txtFieldVal.Width, Me.Top + txtFieldVal.Top + txtFieldVal.Height / 2, m_Field)
            Case "Train"
                ' Sends the suppression flag as the opposite of the button's checked state read at
                ' click time.
                RaiseEvent FieldSuppressTrainingChanged(lblFieldName.Text, Not FieldChecked())
        End Select

    End Sub

    ''' <summary>
    ''' Clicking the name moves focus to the visible box, whose Enter handler then selects the
    ''' control.
    ''' </summary>
    Private Sub lblFieldName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblFieldName.Click
        If m_ShowXDocFields Then
            txtFieldVal.Focus()
        Else
            txtExtrFieldVal.Focus()
        End If
    End Sub

#Region "UI Table Locator"

    ''' <summary>
    ''' Loads the assembly by name, finds the dialog type in it and creates an instance by
    ''' reflection. Any failure, including a type that cannot be found, is rethrown as a plain
    ''' Exception with only the original message.
    ''' </summary>
    Private Function LoadLocatorDialog() As Galtarix.Locator.Table.dlgLocTable

        Dim ASSEMBLY_NAME As String = "Galtarix.Locator.Table"
        Dim CLASS_NAME As String = "dlgLocTable"
        Dim oAssembly As System.Reflection.Assembly
        Dim oReturnValue As Object
        Dim oType As Type
        Dim oDlgLocFieldTable As Galtarix.Locator.Table.dlgLocTable

        Try
            oAssembly = System.Reflection.Assembly.Load(ASSEMBLY_NAME)
        Catch ex As Exception
            Throw New Exception(ex.Message())
        End Try

        Try
            oType = oAssembly.GetType(ASSEMBLY_NAME & "." & CLASS_NAME)
        Catch ex As Exception
            Throw New Exception(ex.Message())
        End Try

        Try
            oReturnValue = Activator.CreateInstance(oType)
        Catch ex As Exception
            Throw New Exception(ex.Message())
        End Try

        Try
            oDlgLocFieldTable = CType(oReturnValue, Galtarix.Locator.Table.dlgLocTable)
        Catch ex As Exception
            Throw New Exception(ex.Message())
        End Try

        Return oDlgLocFieldTable

    End Function

    Private Sub DisplayTableLocatorDialog()

        ' Only a parent that implements ITrainingDialog can show the locator; with any other
        ' parent the click does nothing.
        If TypeOf (m_oParent) Is ITrainingDialog Then
            CType(m_oParent, ITrainingDialog).ShowLocatorDialog(m_Field.FieldDef.TableModelName, m_Field.FieldDef.Name, m_Field.FieldDef.Locator)
        End If
    End Sub

#End Region

    Private Sub chkTableSuppressTraining_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTableSuppressTraining.CheckedChanged
        ' The checkbox shows the opposite of suppression, so the event carries Not Checked;
        ' changes made by SetXDocField are ignored through m_bAutomaticUpdate.
        If Not m_bAutomaticUpdate Then
            RaiseEvent FieldSuppressTrainingChanged(lblFieldName.Text, Not chkTableSuppressTraining.Checked)
        End If
    End Sub

End Class
