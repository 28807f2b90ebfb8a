' Shows one collapsible group of fields under a checkbox header, with a clsFieldArray holding the
' field controls below the underline panel. Most public methods forward straight to that array, so
' DisplayFields must run before them, because it is the only place m_oFields is created. The On*
' methods re-raise field activity as this control's own events, so a parent form only needs to
' listen to the group. The checkbox state decides the expanded look and the control's Height, and
' ExpandedChanged tells the parent when that height changes.
Imports Galtarix.Cascade.Project

Public Class ctlFieldGroup : Inherits System.Windows.Forms.UserControl

#Region " Declarations "

    Public Event ExpandedChanged()
    Public Event ValueChanged()
    Public Event FieldSelectNext(ByVal sCurrentFieldName As String)
    Public Event FieldSelectPrevious(ByVal sCurrentFieldName As String)
    Public Event FieldEnter(ByVal sFieldName As String)
    Public Event FieldExtractionEnter(ByVal sFieldName As String)
    Public Event FieldExtractionLeave(ByVal sFieldName As String)
    Public Event GroupSelectPrevious(ByVal sGroupName As String)
    Public Event GroupSelectNext(ByVal sGroupName As String)
    Public Event FieldLeave(ByVal sFieldName As String, ByVal sFieldValue As String)
    Public Event FieldSuppressTrainingChanged(ByVal sFieldName As String, ByVal bSuppress As Boolean)
    ''' <summary>
    ''' The coordinates carried by this event are in the parent container's space, because
    ''' OnDisplayContextMenu adds this control's Left and Top.
    ''' </summary>
    Public Event DisplayContextMenu(ByVal nX As Integer, ByVal nY As Integer, ByVal oField As Field)

    Dim m_Fields As CscCollection
    Dim m_ExtractionFields As CscCollection
    Dim m_bAllowFieldEditing As Boolean
    Dim m_bAllowDeleteFieldContents As Boolean
    Dim m_ShowExtractionFields As Boolean
    Dim m_ShowXDocFields As Boolean
    Dim m_ControlHeight As Integer = 0
    ''' <summary>
    ''' Stays True while InitializeComponent runs, so CheckedChanged events raised by designer setup
    ''' skip the resize and the event logic.
    ''' </summary>
    Dim m_bOnInit As Boolean = True

    ''' <summary>
    ''' Indexes into iglUpDown; the expanded state shows the CLOSE image and the collapsed state
    ''' shows OPEN.
    ''' </summary>
    Const OPEN As Integer = 0, CLOSE As Integer = 1

    Dim m_oFields As clsFieldArray

    ''' <summary>
    ''' Gap in pixels between the bottom of the underline and the first field; DisplayFields and
    ''' pnlUnderline_LocationChanged both use it, so both compute the same start position.
    ''' </summary>
    Private Const VERTICAL_OFFSET As Integer = 4

#End Region


#Region " Methods "

    Public Sub New()
        InitializeComponent()
        ' Cleared only after the designer code finishes, so later checkbox toggles resize the
        ' control.
        m_bOnInit = False
    End Sub

    ''' <summary>
    ''' Each call builds a new clsFieldArray and replaces any earlier one. Fields start just under
    ''' the underline, so with underline Top 20 and Height 2 the first field sits at 20 + 2 + 4 =
    ''' 26.
    ''' </summary>
    Public Sub DisplayFields(ByVal oFieldDefs As CscCollection, ByVal oClass As CscClass, ByVal bOnlyTrainableFields As Boolean, ByVal bShowExtractionFields As Boolean, ByVal bShowXDocFields As Boolean, ByVal oParent As Form)

        m_ShowExtractionFields = bShowExtractionFields
        m_ShowXDocFields = bShowXDocFields

        m_oFields = New clsFieldArray(Me, pnlUnderline.Top + pnlUnderline.Height + VERTICAL_OFFSET)

        ' Layout is suspended while field controls are created, so the control does not re-lay out
        ' once per added field; ResumeLayout(False) then resumes without forcing an immediate
        ' layout pass.
        Me.SuspendLayout()

        ' Create the fields
        m_oFields.DisplayFields(oFieldDefs, oClass, bOnlyTrainableFields, m_ShowExtractionFields, m_ShowXDocFields, oParent)

        Me.ResumeLayout(False)

    End Sub

    Public Sub DisplayXDocFieldValues(ByVal oXDocFields As XDocFields)
        m_oFields.DisplayXDocFieldValues(oXDocFields)
    End Sub

    Public Sub DisplayFieldExtractionValues(ByVal ExtractionFields As XDocFields)
        m_oFields.DisplayFieldExtractionValues(ExtractionFields)
    End Sub

    Public Sub InsertField(ByVal oField As Field, ByVal oParent As Form)
        m_oFields.InsertField(oField, oParent)
    End Sub

    Public Sub DeleteField(ByVal sFieldName As String)
        m_oFields.DeleteField(sFieldName)
    End Sub

    Public Sub RenameField(ByVal sOldName As String, ByVal sNewName As String)
        m_oFields.RenameField(sOldName, sNewName)
    End Sub

    Public Sub Rename(ByVal sNewName As String)
        GroupName = sNewName
    End Sub

    Public Sub RefreshFieldSequence()
        m_oFields.RefreshFieldSequence()
    End Sub

    Public Sub ShowExtractionFields(ByVal bVal As Boolean)

        ' Forwards only on a real change; DisplayFields already stores the initial flag, so
        ' repeating that same value afterwards does nothing.
        If m_ShowExtractionFields <> bVal Then
            m_ShowExtractionFields = bVal
            m_oFields.ShowExtractionFields(bVal)
        End If

    End Sub

    Public Sub ShowXDocFields(ByVal bVal As Boolean)

        If m_ShowXDocFields <> bVal Then
            m_ShowXDocFields = bVal
            m_oFields.ShowXDocFields(bVal)
        End If

    End Sub

    Public Sub AllowFieldEditing(ByVal bVal As Boolean)

        ' Before DisplayFields the call is ignored completely, and the flag is not stored either.
        If Not IsNothing(m_oFields) Then
            m_bAllowFieldEditing = bVal
            m_oFields.AllowFieldEditing(bVal)
        End If

    End Sub

    Public Function FieldControlCount() As Integer

        If Not IsNothing(m_oFields) Then
            Return m_oFields.FieldControlCount
        End If

        ' -1 means no fields have been displayed yet, as distinct from a displayed group with zero
        ' fields.
        Return -1

    End Function

    ''' <summary>
    ''' The group name is simply the checkbox caption, and the GroupSelect events pass this text.
    ''' </summary>
    Public Property GroupName() As String
        Get
            Return chkGroup.Text
        End Get
        Set(ByVal value As String)
            chkGroup.Text = value
            chkGroup.Refresh()
        End Set
    End Property

    Public Property Expanded() As Boolean
        Get
            Return chkGroup.Checked
        End Get
        Set(ByVal value As Boolean)

            ' Assigns only on a difference, so CheckedChanged, and with it the resize and
            ' ExpandedChanged, fires only for a real toggle.
            If value <> chkGroup.Checked Then
                chkGroup.Checked = value
            End If

        End Set
    End Property

    Public Sub ShowConfidence(ByVal bFlag As Boolean)
        m_oFields.ShowConfidence(bFlag)
    End Sub

    Public Sub DeactivateNonTrainableFields()
        m_oFields.DeactivateNonTrainableFields()
    End Sub

    Public Sub WriteProtectNonTrainableFields()
        m_oFields.WriteProtectNonTrainableFields()
    End Sub

    Public Sub ShowMenuButton(ByVal bVal As Boolean)
        m_oFields.ShowMenuButton(bVal)
    End Sub

    Public Sub ClearExtractionFieldValues()
        m_ExtractionFields = Nothing
        m_oFields.ClearExtractionFieldValues()
    End Sub

    Public Sub ClearFieldValues()
        m_Fields = Nothing
        m_ExtractionFields = Nothing
        m_oFields.ClearFieldValues()
    End Sub

    Public Function HasField(ByVal sFieldName As String) As Boolean
        Return m_oFields.HasField(sFieldName)
    End Function

    Public Sub SetFieldColor(ByVal sFieldName As String, ByVal FieldColor As Drawing.Color)
        m_oFields.SetFieldColor(sFieldName, FieldColor)
    End Sub

    Public Sub ClearField(ByVal sFieldName As String)
        m_oFields.ClearField(sFieldName)
    End Sub

    Public Function GetFieldValue(ByVal sFieldName As String) As String
        Return m_oFields.GetFieldValue(sFieldName)
    End Function

    Public Function GetSelectedFieldName() As String
        Return m_oFields.GetSelectedFieldName()
    End Function

    Public Sub SetFieldValue(ByVal sFieldName As String, ByVal sFieldValue As String)
        m_oFields.SetFieldValue(sFieldName, sFieldValue)
    End Sub

    Public Function SelectFirstField() As Boolean

        ' A collapsed group reports False without touching its fields, so a caller stepping
        ' through groups can move on to the next one.
        If chkGroup.Checked Then
            Return m_oFields.SelectFirstField()
        Else
            Return False
        End If

    End Function

    Public Function SelectLastField() As Boolean

        If chkGroup.Checked Then
            Return m_oFields.SelectLastField()
        Else
            Return False
        End If

    End Function

    Public Function SelectPreviousField() As Boolean

        If chkGroup.Checked Then
            Return m_oFields.SelectPreviousField()
        Else
            Return False
        End If

    End Function

    Public Function SelectNextField() As Boolean

        If chkGroup.Checked Then
            Return m_oFields.SelectNextField()
        Else
            Return False
        End If

    End Function

    Public Sub RemoveFieldSelection()
        m_oFields.RemoveFieldSelection()
    End Sub

    Public Sub RefreshTableLabels()
        m_oFields.RefreshTableLabels()
    End Sub

    Public Sub InternalRefresh()
        m_oFields.InternalRefresh()
    End Sub

    ''' <summary>
    ''' These On* methods let other code raise this group's events from outside, so listeners
    ''' subscribe to the group and not to each field.
    ''' </summary>
    Public Sub OnValueChanged()
        RaiseEvent ValueChanged()
    End Sub

    Public Sub OnFieldSelectNext(ByVal sCurrentFieldName As String)
        RaiseEvent FieldSelectNext(sCurrentFieldName)
    End Sub

    Public Sub OnFieldSelectPrevious(ByVal sCurrentFieldName As String)
        RaiseEvent FieldSelectPrevious(sCurrentFieldName)
    End Sub

    Public Sub OnFieldEnter(ByVal sFieldName As String)
        RaiseEvent FieldEnter(sFieldName)
    End Sub

    Public Sub OnFieldLeave(ByVal sFieldName As String, ByVal sFieldValue As String)
        RaiseEvent FieldLeave(sFieldName, sFieldValue)
    End Sub

    Public Sub OnSuppressTrainingChanged(ByVal sFieldName As String, ByVal bSuppress As Boolean)
        RaiseEvent FieldSuppressTrainingChanged(sFieldName, bSuppress)
    End Sub

    Public Sub OnFieldExtractionEnter(ByVal sFieldName As String)
        RaiseEvent FieldExtractionEnter(sFieldName)
    End Sub

    Public Sub OnFieldExtractionLeave(ByVal sFieldName As String)
        RaiseEvent FieldExtractionLeave(sFieldName)
    End Sub

    Public Sub OnHeightChange()
        ' A height change is reported through ExpandedChanged, the same event used for an expand
        ' or collapse.
        RaiseEvent ExpandedChanged()
    End Sub

    Public Sub OnDisplayContextMenu(ByVal nX As Integer, ByVal nY As Integer, ByVal oField As Field)
        ' Turns a position relative to this control into one relative to its container; for
        ' example a click at (5, 30) on a group at Left 10 and Top 200 is raised as (15, 230).
        RaiseEvent DisplayContextMenu(Left + nX, Top + nY, oField)
    End Sub

#End Region

#Region " Handlers "

    Private Sub chkGroup_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkGroup.CheckedChanged

        Dim nHeaderHeight As Integer

        If Not m_bOnInit Then

            If chkGroup.Checked Then
                chkGroup.Appearance.Image = iglUpDown.Images(CLOSE)
            Else
                chkGroup.Appearance.Image = iglUpDown.Images(OPEN)
            End If

            ' The header height is the bottom edge of the underline panel, and the field area
            ' starts below it.
            nHeaderHeight = pnlUnderline.Top + pnlUnderline.Height

            If Not m_oFields Is Nothing Then
                ' Enabled is set to the new checked state before the array's Height is read, and
                ' the control's Height becomes header plus that value.
                m_oFields.Enabled = chkGroup.Checked
                Height = nHeaderHeight + m_oFields.Height
            Else
                ' With no fields displayed yet, the control shrinks to just the header.
                Height = nHeaderHeight
            End If

            RaiseEvent ExpandedChanged()

        End If

    End Sub

    Private Sub chkGroup_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkGroup.Enter
        ' Focus on the header raises FieldEnter with an empty name, so listeners see that no field
        ' is selected.
        RaiseEvent FieldEnter("")
    End Sub

    Private Sub chkGroup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkGroup.KeyDown

        ' Up and Down on the header move to the previous or next group, and the group's caption
        ' identifies the current one.
        If e.KeyCode = System.Windows.Forms.Keys.Up Then
            RaiseEvent GroupSelectPrevious(chkGroup.Text)
        ElseIf e.KeyCode = System.Windows.Forms.Keys.Down Then
            RaiseEvent GroupSelectNext(chkGroup.Text)
        End If

    End Sub

    Private Sub ctlFieldGroup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' The same group navigation applies when the key reaches the user control itself rather
        ' than the checkbox.
        If e.KeyCode = System.Windows.Forms.Keys.Up Then
            RaiseEvent GroupSelectPrevious(chkGroup.Text)
        ElseIf e.KeyCode = System.Windows.Forms.Keys.Down Then
            RaiseEvent GroupSelectNext(chkGroup.Text)
        End If

    End Sub

    Private Sub pnlUnderline_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlUnderline.LocationChanged

        ' Keeps the fields' starting top tied to the underline when it moves; before DisplayFields
        ' there is nothing to reposition.
        If Not m_oFields Is Nothing Then
            m_oFields.SetInitialTop(pnlUnderline.Top + pnlUnderline.Height + VERTICAL_OFFSET)
        End If

    End Sub

#End Region

End Class
