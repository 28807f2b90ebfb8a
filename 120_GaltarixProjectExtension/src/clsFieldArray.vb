
''' <summary>
''' Keeps the ctlField controls shown inside one ctlFieldGroup, each paired with a Field from a
''' project collection, and stacks them vertically. DisplayFields stores the collection and creates
''' one control per field, or only per trainable field. Each pairing is linked both ways: the
''' control's Tag holds the Field, and the Field's ControlIndex holds the control's position in
''' List, or -1 when it has no control. InternalRefresh walks the collection in order, shows and
''' stacks each enabled, trainable field marked for the training dialog, and sets the host's height
''' to the bottom of the stack. Display options are stored as well as pushed to existing controls,
''' so controls added later by InsertField match them, and every control's events are forwarded to
''' the host's On methods.
''' </summary>
Public Class clsFieldArray
    Inherits CollectionBase

    ''' <summary>
    ''' Declared WithEvents so that HostForm_Resize can handle the host's Resize event; the host
    ''' also receives the controls and gets its height from InternalRefresh.
    ''' </summary>
    Private WithEvents HostForm As ctlFieldGroup
    ''' <summary>
    ''' Indexed from 1, unlike List. It is assigned only in CreateFieldControls, so InsertField,
    ''' DeleteField, RenameField, RefreshTableLabels and InternalRefresh depend on DisplayFields
    ''' having run first.
    ''' </summary>
    Private m_Fields As Galtarix.Cascade.Project.CscCollection
    ''' <summary>
    ''' Starts as True, so fields are laid out as visible until Enabled is set to False.
    ''' </summary>
    Private m_Enabled As Boolean = True
    Private m_InitialTop As Integer
    Private m_Height As Integer
    ''' <summary>
    ''' These flags remember the last requested display settings, so that CreateFieldControl and
    ''' InsertField can apply them to controls created after the setting was made.
    ''' </summary>
    Private m_OnlyTrainableFields As Boolean
    Private m_bAllowFieldEditing As Boolean
    Private m_bAllowDeleteFieldContents As Boolean
    Private m_ShowExtractionFields As Boolean
    Private m_ShowXDocFields As Boolean
    Private m_ShowConfidence As Boolean
    Private m_WriteProtectNonTrainableFields As Boolean
    Private m_DeactivateNonTrainableFields As Boolean
    Private m_ShowMenuButton As Boolean

    Public Sub New(ByVal host As ctlFieldGroup, ByVal nInitialTop As Integer)
        m_InitialTop = nInitialTop
        HostForm = host
    End Sub

    ''' <summary>
    ''' Notifies the host only when the offset really changes. Layout does not change until
    ''' InternalRefresh runs again, because that method reads m_InitialTop as the top of the first
    ''' field.
    ''' </summary>
    Public Sub SetInitialTop(ByVal nInitialTop As Integer)
        If (m_InitialTop <> nInitialTop) Then
            m_InitialTop = nInitialTop
            HostForm.OnHeightChange()
        End If
    End Sub

#Region "Field array handling functions"
    ''' <summary>
    ''' Scans from the end and focuses the last control that is not deactivated. It returns False
    ''' when the list is empty or every control is deactivated.
    ''' </summary>
    Public Function SelectLastField() As Boolean
        If (List.Count > 0) Then
            Dim nIdx As Integer
            Dim objField As ctlField
            For nIdx = List.Count - 1 To 0 Step -1
                objField = CType(List(nIdx), ctlField)
                If (objField.Deactivated = False) Then
                    objField.Focus()
                    Return True
                End If
            Next nIdx
            Return False
        End If
        Return False
    End Function

    ''' <summary>
    ''' Scans from the start. Unlike the other selectors, it calls Select before Focus on the first
    ''' control that is not deactivated.
    ''' </summary>
    Public Function SelectFirstField() As Boolean
        If (List.Count > 0) Then
            Dim nIdx As Integer
            Dim objField As ctlField
            For nIdx = 0 To List.Count - 1 Step 1
                objField = CType(List(nIdx), ctlField)
                If (objField.Deactivated = False) Then
                    objField.Select()
                    objField.Focus()
                    Return True
                End If
            Next nIdx
            Return False
        End If
        Return False
    End Function

    ''' <summary>
    ''' Scans backwards. The flag is set when the scan reaches the selected control, so the first
    ''' active control found after that is the one before it. For example, with A, B, C and B
    ''' selected, C is passed, B sets the flag, and A gets focus. The method returns False when
    ''' nothing is selected or no active control precedes the selection.
    ''' </summary>
    Public Function SelectPreviousField() As Boolean
        Dim nIdx As Integer
        Dim bFlag As Boolean = False
        Dim objField As ctlField
        For nIdx = List.Count - 1 To 0 Step -1
            objField = CType(List(nIdx), ctlField)
            If (bFlag = True) Then
                If (objField.Deactivated = False) Then
                    objField.Focus()
                    Return True
                End If
            End If
            If (objField.Selected = True) Then
                bFlag = True
            End If
        Next nIdx
        Return False
    End Function

    ''' <summary>
    ''' Mirrors SelectPreviousField in forward order. With A, B, C and C selected, the flag is set
    ''' on the last item, and the method returns False without moving focus.
    ''' </summary>
    Public Function SelectNextField() As Boolean
        Dim nIdx As Integer
        Dim bFlag As Boolean = False
        Dim objField As ctlField
        For nIdx = 0 To List.Count - 1 Step 1
            objField = CType(List(nIdx), ctlField)
            If (bFlag = True) Then
                If (objField.Deactivated = False) Then
                    objField.Focus()
                    Return True
                End If
            End If
            If (objField.Selected = True) Then
                bFlag = True
            End If
        Next nIdx
        Return False
    End Function

    Public Sub RemoveFieldSelection()
        Dim nIdx As Integer
        For nIdx = 0 To List.Count - 1
            CType(List(nIdx), ctlField).RemoveFieldSelection()
        Next nIdx
    End Sub

    ''' <summary>
    ''' Does not stop at the first match, so every control whose FieldDef.Name equals the name gets
    ''' the value.
    ''' </summary>
    Public Sub SetFieldValue(ByVal sFieldName As String, ByVal sFieldValue As String)
        Dim nIdx As Integer
        Dim objField As ctlField
        For nIdx = 0 To List.Count - 1
            objField = CType(List(nIdx), ctlField)
            If (sFieldName = objField.FieldDef.Name) Then
                objField.SetFieldValue(sFieldValue)
            End If
        Next nIdx
    End Sub

    ''' <summary>
    ''' Returns the first match. The empty string is returned both for an unknown name and for a
    ''' field whose value is empty, so callers that need to tell these apart can use HasField.
    ''' </summary>
    Public Function GetFieldValue(ByVal sFieldName As String) As String
        Dim nIdx As Integer
        Dim objField As ctlField
        For nIdx = 0 To List.Count - 1
            objField = CType(List(nIdx), ctlField)
            If (sFieldName = objField.FieldDef.Name) Then
                Return objField.GetFieldValue()
            End If
        Next nIdx
        Return ""
    End Function

    ''' <summary>
    ''' Matches on the control's FieldName, not on FieldDef.Name as the lookups around it do.
    ''' </summary>
    Public Function GetSelectedFieldName() As String
        Dim nIdx As Integer
        Dim objField As ctlField
        For nIdx = 0 To List.Count - 1
            objField = CType(List(nIdx), ctlField)
            If (objField.Selected = True) Then
                Return objField.FieldName
            End If
        Next nIdx
        Return ""
    End Function

    ''' <summary>
    ''' Stops at the first control with that FieldDef.Name, unlike SetFieldValue.
    ''' </summary>
    Public Sub ClearField(ByVal sFieldName As String)
        Dim nIdx As Integer
        Dim objField As ctlField
        For nIdx = 0 To List.Count - 1
            objField = CType(List(nIdx), ctlField)
            If (sFieldName = objField.FieldDef.Name) Then
                objField.ClearField(sFieldName)
                Exit For
            End If
        Next nIdx
    End Sub

    Public Sub SetFieldColor(ByVal sFieldName As String, ByVal FieldColor As System.Drawing.Color)
        Dim nIdx As Integer
        Dim objField As ctlField
        For nIdx = 0 To List.Count - 1
            objField = CType(List(nIdx), ctlField)
            If (sFieldName = objField.FieldDef.Name) Then
                objField.SetFieldColor(sFieldName, FieldColor)
                Exit For
            End If
        Next nIdx
    End Sub

    Public Function HasField(ByVal sFieldName As String) As Boolean
        Dim nIdx As Integer
        Dim objField As ctlField
        For nIdx = 0 To List.Count - 1
            objField = CType(List(nIdx), ctlField)
            If (sFieldName = objField.FieldDef.Name) Then
                Return True
            End If
        Next nIdx
        Return False
    End Function

    Public Sub ClearExtractionFieldValues()
        Dim nIdx As Integer
        For nIdx = 0 To List.Count - 1
            CType(List(nIdx), ctlField).ClearExtractionResults()
        Next nIdx
    End Sub

    ''' <summary>
    ''' Each Field's ControlIndex is reset to -1 before the control goes away. Otherwise
    ''' InternalRefresh and RefreshTableLabels would index into the cleared List. m_Fields itself
    ''' stays assigned.
    ''' </summary>
    Public Sub ClearFieldsArray()
        Dim nIdx As Integer
        Dim objField As ctlField
        For nIdx = List.Count - 1 To 0 Step -1
            objField = CType(List(nIdx), ctlField)
            CType(objField.Tag, Field).ControlIndex = -1
            HostForm.Controls.Remove(objField)
            objField.Dispose()
        Next nIdx
        List.Clear()
    End Sub

    Public Sub ClearFieldValues()
        Dim nIdx As Integer
        For nIdx = 0 To List.Count - 1
            CType(List(nIdx), ctlField).ClearAll()
        Next nIdx
    End Sub

    ''' <summary>
    ''' The flag is kept so that InsertField can apply the same confidence display to new controls.
    ''' </summary>
    Public Sub ShowConfidence(ByVal bFlag As Boolean)
        Dim nIdx As Integer
        m_ShowConfidence = bFlag
        For nIdx = 0 To List.Count - 1
            CType(List(nIdx), ctlField).ShowConfidence(bFlag)
        Next nIdx
    End Sub

    ''' <summary>
    ''' Sets a flag that nothing in this class resets. Non-trainable controls inserted later are
    ''' also made read-only.
    ''' </summary>
    Public Sub WriteProtectNonTrainableFields()
        m_WriteProtectNonTrainableFields = True
        Dim nIdx As Integer
        Dim objField As ctlField
        For nIdx = 0 To List.Count - 1
            objField = CType(List(nIdx), ctlField)
            If (objField.Trainable = False) Then
                objField.FieldReadOnly = True
            End If
        Next nIdx
    End Sub

    ''' <summary>
    ''' Also deactivates trainable fields that are hidden from the training dialog. InsertField,
    ''' however, applies this flag only to fields whose Trainable is False.
    ''' </summary>
    Public Sub DeactivateNonTrainableFields()
        m_DeactivateNonTrainableFields = True
        Dim nIdx As Integer
        Dim objField As ctlField
        For nIdx = 0 To List.Count - 1
            objField = CType(List(nIdx), ctlField)
            If ((objField.Trainable = False) Or (objField.FieldDef.ShowInTrainingDialog = False)) Then
                objField.Deactivated = True
            End If
        Next nIdx
    End Sub


    Public Sub ShowMenuButton(ByVal bVal As Boolean)
        Dim nIdx As Integer
        m_ShowMenuButton = bVal
        For nIdx = 0 To List.Count - 1
            CType(List(nIdx), ctlField).ShowMenuButton(bVal)
        Next nIdx
    End Sub

    ''' <summary>
    ''' This count can be lower than m_Fields.Count, because fields skipped by CreateFieldControl
    ''' have no control.
    ''' </summary>
    Public ReadOnly Property FieldControlCount As Integer
        Get
            Return List.Count
        End Get
    End Property

    ''' <summary>
    ''' This is the host's height, which InternalRefresh sets to the bottom of the stacked fields.
    ''' </summary>
    Public ReadOnly Property Height() As Integer
        Get
            Return HostForm.Height
        End Get
    End Property

    Public Property Enabled() As Boolean
        Get
            Return m_Enabled
        End Get
        Set(ByVal Value As Boolean)
            Dim nIdx As Integer
            m_Enabled = Value
            For nIdx = 0 To List.Count - 1
                CType(List(nIdx), ctlField).Enabled = m_Enabled
            Next nIdx
            InternalRefresh()
        End Set
    End Property

    ''' <summary>
    ''' oField is not added to m_Fields here. InternalRefresh lays out only fields found in that
    ''' collection, so the field must already be in it to be positioned. The current collection
    ''' count becomes the control's name suffix and tab index: with 5 entries, the control becomes
    ''' ctlField5 with TabIndex 5.
    ''' </summary>
    Public Sub InsertField(ByVal oField As Field, ByVal oParent As Windows.Forms.Form)
        Dim objField As ctlField

        objField = CreateFieldControl(oField, m_Fields.Count, oParent)
        ' Nothing is returned when only trainable fields are shown and this one is not. In that
        ' case the field keeps ControlIndex -1 and nothing else happens.
        If Not (objField Is Nothing) Then
            objField.ShowConfidence(m_ShowConfidence)

            '-- Grayed out fields are fields that cannot be trained. Even if 
            '   a field has been trained, it only advises the user that it
            '   is indeed trained.
            If (oField.Trainable = False) Then
                objField.Deactivated = m_DeactivateNonTrainableFields
                objField.FieldReadOnly = m_WriteProtectNonTrainableFields
            End If

            objField.ShowMenuButton(m_ShowMenuButton)
            objField.Enabled = m_Enabled   '-- T127105

            ' For fields laid out by InternalRefresh, Deactivated is recomputed there from
            ' Enabled, Trainable and ShowInTrainingDialog, which replaces the value set above.
            objField.InternalRefresh()
            InternalRefresh()
        End If
    End Sub

    ''' <summary>
    ''' The loop runs backwards so that removing an item at nIdx does not shift the items still to
    ''' be visited. Every control with that FieldName is removed.
    ''' </summary>
    Public Sub DeleteField(ByVal sFieldName As String)
        Dim nIdx As Integer
        Dim objField As ctlField
        For nIdx = List.Count - 1 To 0 Step -1
            objField = CType(List(nIdx), ctlField)

            If (objField.FieldName = sFieldName) Then
                HostForm.Controls.RemoveAt(HostForm.Controls.IndexOf(objField))
                objField.Dispose()
                List.RemoveAt(nIdx)
            End If
        Next nIdx

        If (m_Fields.ItemNameExists(sFieldName) = True) Then
            m_Fields.Remove(sFieldName)
        End If

        ' List positions have shifted, so each remaining Field gets its new index. For example,
        ' with A, B, C at 0, 1, 2, deleting B moves C from 2 to 1. Without this step,
        ' InternalRefresh would read stale positions.
        For nIdx = 0 To List.Count - 1
            objField = CType(List(nIdx), ctlField)
            CType(objField.Tag, Field).ControlIndex = nIdx
        Next nIdx
        InternalRefresh()
    End Sub

    ''' <summary>
    ''' Renames only the first matching control, then renames the entry in the collection if one
    ''' exists under the old name.
    ''' </summary>
    Public Sub RenameField(ByVal sOldName As String, ByVal sNewName As String)
        Dim nIdx As Integer
        Dim objField As ctlField
        For nIdx = 0 To List.Count - 1
            objField = CType(List(nIdx), ctlField)
            If (objField.FieldName = sOldName) Then
                objField.RenameField(sNewName)
                Exit For
            End If
        Next nIdx
        If (m_Fields.ItemNameExists(sOldName) = True) Then
            m_Fields.Rename(sOldName, sNewName)
        End If
    End Sub

    Public Sub RefreshFieldSequence()
        InternalRefresh()
    End Sub
    ''' <summary>
    ''' The flags must be stored before CreateFieldControls, because CreateFieldControl reads them
    ''' while building each control. Controls that already exist are not removed here.
    ''' </summary>
    Public Sub DisplayFields(ByVal oFields As Galtarix.Cascade.Project.CscCollection, ByVal oClass As Galtarix.Cascade.Project.CscClass, ByVal bOnlyTrainableFields As Boolean, ByVal bShowExtractionFields As Boolean, ByVal bShowXDocFields As Boolean, ByVal oParent As Windows.Forms.Form)
        m_ShowExtractionFields = bShowExtractionFields
        m_ShowXDocFields = bShowXDocFields
        m_OnlyTrainableFields = bOnlyTrainableFields
        CreateFieldControls(oFields, oClass, oParent)
        InternalRefresh()
    End Sub

    ''' <summary>
    ''' For each XDoc field, only the first control whose FieldDef.Name matches is filled. XDoc
    ''' fields with no matching control are ignored.
    ''' </summary>
    Public Sub DisplayXDocFieldValues(ByVal oXDocFields As XDocFields)
        Dim nXDocFieldIdx As Integer
        Dim oXDocField As Galtarix.Cascade.XDoc.CscXDocField

        Dim objField As ctlField
        '-- For each xdoc field in the xdoc
        For nXDocFieldIdx = 0 To oXDocFields.XDocFields.Count - 1
            oXDocField = oXDocFields.XDocFields.Values(nXDocFieldIdx)

            '-- Look for the field with the same name in the field array control
            '   and populate it.
            Dim nIdx As Integer
            For nIdx = 0 To List.Count - 1
                objField = CType(List(nIdx), ctlField)
                If (CType(objField.Tag, Field).FieldDef.Name = oXDocField.Name) Then
                    objField.SetXDocField(oXDocField)
                    Exit For
                End If
            Next nIdx
        Next nXDocFieldIdx

        '-- v127785
        '   When a batch without extraction results was scanned in,
        '   the field array control returned zero in ctlfield.confidence.
        '   This caused the confidence colors not to show. Now, we test
        '   for that condition and show the confidence colors, if enabled.

        If (oXDocFields.XDocFields.Count = 0 And m_ShowConfidence = True) Then
            Dim nIdx As Integer
            For nIdx = 0 To List.Count - 1
                objField = CType(List(nIdx), ctlField)
                objField.ShowConfidence(True)
            Next nIdx
        End If

        InternalRefresh()
    End Sub

    ''' <summary>
    ''' Works like DisplayXDocFieldValues but reads the collection through Count and Item and calls
    ''' SetExtrXDocField, so the values go to each control's extraction display.
    ''' </summary>
    Public Sub DisplayFieldExtractionValues(ByVal ExtractionFields As XDocFields)
        Dim oXDocField As Galtarix.Cascade.XDoc.CscXDocField
        Dim nIdx As Integer
        Dim nXDocFieldIdx As Integer
        Dim objField As ctlField

        '-- For each xdoc field in the xdoc
        For nXDocFieldIdx = 0 To ExtractionFields.Count - 1
            oXDocField = ExtractionFields.Item(nXDocFieldIdx)

            '-- Look for the field with the same name in the field array control
            '   and populate it.

            For nIdx = 0 To List.Count - 1
                objField = CType(List(nIdx), ctlField)
                If (CType(objField.Tag, Field).FieldDef.Name = oXDocField.Name) Then
                    objField.SetExtrXDocField(oXDocField)
                    Exit For
                End If
            Next nIdx
        Next nXDocFieldIdx

        InternalRefresh()
    End Sub

    ''' <summary>
    ''' Uses ControlIndex to go straight to each field's control instead of searching List by name.
    ''' </summary>
    Public Sub RefreshTableLabels()
        Dim oField As Field
        Dim nIdx As Integer

        For nIdx = 1 To m_Fields.Count
            oField = m_Fields.ItemByIndex(nIdx)
            ' Fields without a control have a negative ControlIndex and are skipped.
            If (oField.ControlIndex < 0) Then Continue For
            CType(List(oField.ControlIndex), ctlField).RefreshTableLabel()
        Next nIdx
    End Sub

    ''' <summary>
    ''' Controls are laid out in collection order, not List order. Each shown control is placed at
    ''' the left edge, given the host's width, and moved down by its own height. For example, with
    ''' an initial top of 4 and two shown controls 20 high, the tops are 4 and 24 and the host
    ''' height is 44. Hidden controls are also deactivated, so the Select methods skip them.
    ''' </summary>
    Public Sub InternalRefresh()
        Dim nFieldTop As Integer = m_InitialTop
        Dim nIdx As Integer
        Dim objField As ctlField
        Dim oField As Field

        For nIdx = 1 To m_Fields.Count
            oField = CType(m_Fields.ItemByIndex(nIdx), Field)
            If (oField.ControlIndex < 0) Then Continue For
            objField = CType(List(oField.ControlIndex), ctlField)

            If (objField.Enabled = True And objField.Trainable = True And objField.FieldDef.ShowInTrainingDialog = True) Then
                objField.Visible = True
                objField.Deactivated = False

                objField.Left = 0
                objField.Top = nFieldTop
                objField.Width = HostForm.Width
                nFieldTop = nFieldTop + objField.Height
            Else
                objField.Visible = False
                objField.Deactivated = True
            End If
        Next nIdx
        ' The Height property reads this back, and the host's own sizing follows the stack.
        HostForm.Height = nFieldTop
    End Sub

#End Region

    ''' <summary>
    ''' The flag is stored, but controls are changed only by this broadcast; InsertField does not
    ''' reapply it.
    ''' </summary>
    Public Sub AllowFieldEditing(ByVal bVal As Boolean)
        Dim nIdx As Integer
        m_bAllowFieldEditing = bVal
        For nIdx = 0 To List.Count - 1
            CType(List(nIdx), ctlField).AllowFieldEditing(bVal)
        Next nIdx
    End Sub

    'T121332-19 (added from T121825-47B)
    Public Sub ShowExtractionFields(ByVal bVal As Boolean)
        Dim nIdx As Integer

        m_ShowExtractionFields = bVal
        For nIdx = 0 To List.Count - 1
            CType(List(nIdx), ctlField).ShowExtractionFields(bVal)
        Next nIdx

    End Sub

    ''' <summary>
    ''' The flag is stored and read by CreateFieldControl in the same way as the extraction setting.
    ''' </summary>
    Public Sub ShowXDocFields(ByVal bVal As Boolean)
        Dim nIdx As Integer

        m_ShowXDocFields = bVal
        For nIdx = 0 To List.Count - 1
            CType(List(nIdx), ctlField).ShowXDocFields(bVal)
        Next nIdx
    End Sub

    ''' <summary>
    ''' Each Field's FieldDef is resolved from the class by name before its control is built. The
    ''' lookups, layout and selection code above all read FieldDef. The collection index, starting
    ''' at 1, is passed on as the control's number.
    ''' </summary>
    Private Sub CreateFieldControls(ByVal oFields As Galtarix.Cascade.Project.CscCollection, ByVal oClass As Galtarix.Cascade.Project.CscClass, ByVal oParent As Form)
        Dim oField As Field
        Dim nIdx As Integer
        m_Fields = oFields
        For nIdx = 1 To oFields.Count
            oField = DirectCast(oFields.ItemByIndex(nIdx), Field)
            oField.FieldDef = oClass.Fields.ItemByName(oField.Name)
            CreateFieldControl(oField, nIdx, oParent)
        Next nIdx
    End Sub

    Private Function CreateFieldControl(ByVal oField As Field, ByVal nIdx As Integer, ByVal oParent As Windows.Forms.Form) As ctlField
        Dim objField As ctlField
        ' A control is built when the filter is off or the field is trainable. Otherwise the field
        ' is marked with ControlIndex -1, which the refresh loops skip.
        If (Not m_OnlyTrainableFields OrElse oField.Trainable) Then
            objField = New ctlField
            objField.Name = "ctlField" & nIdx.ToString()
            objField.ShowExtractionFields(m_ShowExtractionFields)
            objField.ShowXDocFields(m_ShowXDocFields)
            objField.SetField(oField, oParent)
            objField.TabIndex = nIdx
            ' Tag links back to the Field. ClearFieldsArray, DeleteField and the Display methods
            ' use it to reach ControlIndex and FieldDef.
            objField.Tag = oField
            objField.ClearAll()
            ' List.Add returns the new zero-based position, which becomes the Field's link to this
            ' control.
            oField.ControlIndex = List.Add(objField)
            HostForm.Controls.Add(objField)
            '-- Set the events to be handled by the ctlFieldGroup host form.
            AddHandler objField.SelectNext, AddressOf Field_SelectNext
            AddHandler objField.SelectPrevious, AddressOf Field_SelectPrevious
            AddHandler objField.FieldEnter, AddressOf Field_Enter
            AddHandler objField.FieldLeave, AddressOf Field_Leave
            AddHandler objField.FieldSuppressTrainingChanged, AddressOf Field_SuppressTrainingChanged
            AddHandler objField.ExtractionFieldEnter, AddressOf Field_ExtractionFieldEnter
            AddHandler objField.ExtractionFieldLeave, AddressOf Field_ExtractionFieldLeave
            AddHandler objField.DisplayContextMenu, AddressOf Field_DisplayContextMenu
            Return objField
        Else
            oField.ControlIndex = -1
            Return Nothing
        End If

    End Function

#Region " ctlFieldGroup Events"
    ''' <summary>
    ''' Relaying out on every resize keeps each control's width equal to the host's width.
    ''' </summary>
    Private Sub HostForm_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles HostForm.Resize
        InternalRefresh()
    End Sub
#End Region

#Region " Field Events "

    ''' <summary>
    ''' The handlers in this region forward each control's event unchanged to the matching On method
    ''' of the host.
    ''' </summary>
    Private Sub Field_DisplayContextMenu(ByVal nX As Integer, ByVal nY As Integer, ByVal oField As Field)
        HostForm.OnDisplayContextMenu(nX, nY, oField)
    End Sub

    ''' <summary>
    ''' Passes the field's name and value to the host when focus leaves the field.
    ''' </summary>
    Private Sub Field_Leave(ByVal sFieldName As String, ByVal sFieldValue As String)
        HostForm.OnFieldLeave(sFieldName, sFieldValue)
    End Sub

    Private Sub Field_SuppressTrainingChanged(ByVal sFieldName As String, ByVal bSuppress As Boolean)
        HostForm.OnSuppressTrainingChanged(sFieldName, bSuppress)
    End Sub

    Private Sub Field_Changed()
        HostForm.OnValueChanged()
    End Sub

    ''' <summary>
    ''' Passes the name of the field that raised the event, so the host decides which field follows
    ''' it.
    ''' </summary>
    Private Sub Field_SelectNext(ByVal sCurrentFieldName As String)
        HostForm.OnFieldSelectNext(sCurrentFieldName)
    End Sub

    Private Sub Field_SelectPrevious(ByVal sCurrentFieldName As String)
        HostForm.OnFieldSelectPrevious(sCurrentFieldName)
    End Sub

    Private Sub Field_Enter(ByVal sFieldName As String)
        HostForm.OnFieldEnter(sFieldName)
    End Sub

    ''' <summary>
    ''' Extraction enter and leave events carry only the field name on to the host.
    ''' </summary>
    Private Sub Field_ExtractionFieldEnter(ByVal sFieldName As String)
        HostForm.OnFieldExtractionEnter(sFieldName)
    End Sub

    Private Sub Field_ExtractionFieldLeave(ByVal sFieldName As String)
        HostForm.OnFieldExtractionLeave(sFieldName)
    End Sub


#End Region

End Class
