' Builds one ctlFieldGroup control for each non-empty FieldGroup, places it in the host's
' GroupPanel, and forwards many operations either to each control or to the one matching a group
' or field name. DisplayFieldGroups must run first, because it stores the model and class that
' layout, insertion and AllFieldsDisabled read later. Each FieldGroup's ControlIndex links the
' model to its control's position in List, with -1 when no control exists. InternalRefresh uses
' that link to stack the controls from top to bottom in the order of m_oFieldGroups.v. Events
' raised by the group controls either drive field navigation across groups here or are passed on
' to the host control.
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Project

Public Class clsFieldGroupArray
    Inherits CollectionBase

    ''' <summary>
    ''' WithEvents lets HostForm_Resize attach to the host through a Handles clause, so that
    ''' resizing the host lays the groups out again.
    ''' </summary>
    Private WithEvents HostForm As ctlFieldGroups

    ''' <summary>
    ''' The model set by DisplayFieldGroups. InternalRefresh, InsertFieldGroup and AllFieldsDisabled
    ''' dereference it, so they depend on that call having happened.
    ''' </summary>
    Private m_oFieldGroups As FieldGroups
    ''' <summary>
    ''' Kept from creation so that InsertFieldGroup can later pass the same class to DisplayFields.
    ''' </summary>
    Private m_oClass As CscClass

    ''' <summary>
    ''' Remembered so that controls created after the flag is set, and groups whose values are shown
    ''' again, get the same editing state.
    ''' </summary>
    Private m_bAllowFieldEditing As Boolean
    Private m_bAllowDeleteFieldContents As Boolean

    ''' <summary>
    ''' The show flags are fed to DisplayFields when each control is built, so they must be set
    ''' before CreateFieldGroupControls runs.
    ''' </summary>
    Private m_ShowExtractionFields As Boolean
    Private m_ShowXDocFields As Boolean

    ''' <summary>
    ''' Walks the model's groups in GetGroups order, builds a control for each one, and keeps only
    ''' those that end up with at least one field control. Kept controls go into both List and the
    ''' panel, while skipped groups are marked with ControlIndex -1 so that InternalRefresh ignores
    ''' them.
    ''' </summary>
    Private Sub CreateFieldGroupControls(ByVal oFieldGroups As FieldGroups, ByVal oXDoc As CscXDocument, ByVal oProj As CscProject,
                                         ByVal oClass As CscClass, ByVal oParent As Form)
        Dim i As Integer
        Dim nControlOffset As Integer
        Dim oFieldGroup As FieldGroup
        Dim colFieldGroups As CscCollection

        ' Counts the groups skipped so far, so that the tab order of the kept controls has no
        ' gaps.
        nControlOffset = 0
        m_oFieldGroups = oFieldGroups

        m_oClass = oClass

        colFieldGroups = m_oFieldGroups.GetGroups()
        For i = 1 To colFieldGroups.Count

            oFieldGroup = CType(colFieldGroups.ItemByIndex(i), FieldGroup)

            Dim oFieldGroupCtl As New ctlFieldGroup

            ' The control names are 1-based and follow the model position, so a skipped group
            ' leaves a gap in the numbering.
            oFieldGroupCtl.Name = "ctlFieldGroup" & i.ToString
            oFieldGroupCtl.GroupName = oFieldGroup.Name
            oFieldGroupCtl.Tag = oFieldGroup

            oFieldGroupCtl.DisplayFields(oFieldGroup.Fields, oClass, m_oFieldGroups.OnlyTrainableFields,
                                         m_ShowExtractionFields, m_ShowXDocFields, oParent)

            'don't add empty group
            If oFieldGroupCtl.FieldControlCount() > 0 Then
                ' Subtracting the skipped count keeps tab indexes consecutive. For example, with
                ' three groups where group 2 is empty, group 1 gets 0, group 2 raises the offset
                ' to 1, and group 3 gets 3-1-1 = 1.
                oFieldGroupCtl.TabIndex = i - 1 - nControlOffset
                oFieldGroupCtl.Expanded = True
                ' List.Add returns the new position, and storing it in ControlIndex is what lets
                ' InternalRefresh find this control from the model.
                oFieldGroup.ControlIndex = Me.List.Add(oFieldGroupCtl)
                HostForm.GroupPanel.Controls.Add(oFieldGroupCtl)

                ' These are the same handler wirings that InsertFieldGroup repeats, so a change
                ' here should be mirrored there.
                AddHandler oFieldGroupCtl.ExpandedChanged, AddressOf FieldGroup_ExpandedChanged
                AddHandler oFieldGroupCtl.FieldSelectNext, AddressOf FieldGroup_SelectNextField
                AddHandler oFieldGroupCtl.FieldSelectPrevious, AddressOf FieldGroup_SelectPreviousField
                AddHandler oFieldGroupCtl.FieldEnter, AddressOf FieldGroup_FieldEnter
                AddHandler oFieldGroupCtl.FieldLeave, AddressOf FieldGroup_FieldLeave
                AddHandler oFieldGroupCtl.FieldSuppressTrainingChanged, AddressOf FieldGroup_SuppressTrainingChanged
                AddHandler oFieldGroupCtl.FieldExtractionEnter, AddressOf FieldGroup_ExtractionFieldEnter
                AddHandler oFieldGroupCtl.FieldExtractionLeave, AddressOf FieldGroup_ExtractionFieldLeave
                AddHandler oFieldGroupCtl.DisplayContextMenu, AddressOf FieldGroup_DisplayContextMenu
            Else
                oFieldGroup.ControlIndex = -1
                nControlOffset = nControlOffset + 1
            End If

            oFieldGroupCtl.AllowFieldEditing(m_bAllowFieldEditing)
            ' An empty group's control was never added to List or to the panel, so it is disposed
            ' here.
            If oFieldGroup.ControlIndex < 0 Then oFieldGroupCtl.Dispose()


        Next

        ' The loop sets no positions, so the controls are stacked here once they all exist.
        InternalRefresh()

    End Sub

    'event bubbled up by the FieldGroup control

    Private Sub FieldGroup_ExpandedChanged()

        Me.InternalRefresh()

    End Sub

    ''' <summary>
    ''' Sends the request to the search across groups, so that moving forward can continue into the
    ''' next group that holds a selectable field.
    ''' </summary>
    Private Sub FieldGroup_SelectNextField(ByVal sCurrentFieldName As String)

        SelectNextField(sCurrentFieldName)

    End Sub

    ''' <summary>
    ''' Sends the request to the backward search across groups, so that moving back can continue
    ''' into an earlier group.
    ''' </summary>
    Private Sub FieldGroup_SelectPreviousField(ByVal sCurrentFieldName As String)

        SelectPreviousField(sCurrentFieldName)

    End Sub

    Private Sub FieldGroup_FieldEnter(ByVal sFieldName As String)

        'bubble them up
        HostForm.OnFieldEnter(sFieldName)

    End Sub

    Private Sub FieldGroup_ExtractionFieldEnter(ByVal sFieldName As String)

        'bubble them up
        HostForm.OnExtractionFieldEnter(sFieldName)

    End Sub

    Private Sub FieldGroup_FieldLeave(ByVal sFieldName As String, ByVal sFieldValue As String)

        'bubble them up
        HostForm.OnFieldLeave(sFieldName, sFieldValue)

    End Sub

    Private Sub FieldGroup_SuppressTrainingChanged(ByVal sFieldName As String, ByVal bSuppress As Boolean)
        HostForm.OnFieldSuppressTrainingChanged(sFieldName, bSuppress)
    End Sub


    Private Sub FieldGroup_ExtractionFieldLeave(ByVal sFieldName As String)

        'bubble them up
        HostForm.OnExtractionFieldLeave(sFieldName)

    End Sub

    Private Sub FieldGroup_SelectPreviousGroup(ByVal sGroupName As String)

        SelectPreviousGroup(sGroupName)

    End Sub

    Private Sub FieldGroup_SelectNextGroup(ByVal sGroupName As String)

        SelectNextGroup(sGroupName)

    End Sub

    Public Sub FieldGroup_DisplayContextMenu(ByVal nX As Integer, ByVal nY As Integer, ByVal oField As Field)
        'bubble them up
        HostForm.OnDisplayContextMenu(nX, nY, oField)
    End Sub

    ''' <summary>
    ''' Re-stacking on resize keeps every group control as wide as the GroupPanel.
    ''' </summary>
    Private Sub HostForm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles HostForm.Resize

        Me.InternalRefresh()

    End Sub

    Public Sub New(ByVal host As ctlFieldGroups)
        HostForm = host
    End Sub

    Public Function AllFieldsDisabled() As Boolean
        ' Delegates to the model, so it needs DisplayFieldGroups to have run first.
        Return m_oFieldGroups.AllFieldsDisabled()
    End Function

    ''' <summary>
    ''' Finds the named group in List order, then lets each later group try to select its first
    ''' field. A later group that has nothing to select still receives focus before the search moves
    ''' on. If the name matches no group, the fallback below picks the first selectable field in the
    ''' whole list.
    ''' </summary>
    Public Sub SelectNextGroup(ByVal sCurrentGroupName As String)
        Dim bFound As Boolean = False
        Dim bSelected As Boolean = False

        For i As Integer = 0 To List.Count - 1
            Dim oFGCtl As ctlFieldGroup = CType(List(i), ctlFieldGroup)

            If bFound Then
                If oFGCtl.SelectFirstField() Then
                    bSelected = True
                    Exit For
                Else
                    oFGCtl.Focus()
                End If
            Else
                If oFGCtl.GroupName = sCurrentGroupName Then
                    bFound = True
                End If
            End If
        Next

        ' If no later group took a field, the first group in list order that can select its
        ' first field gets the focus.
        If Not bSelected Then
            For i As Integer = 0 To List.Count - 1
                Dim oFGCtl As ctlFieldGroup = CType(List(i), ctlFieldGroup)

                If oFGCtl.SelectFirstField Then
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Mirror of SelectNextGroup, searching from the end of List and selecting last fields. A group
    ''' that cannot select is skipped without receiving focus. The fallback wraps around to the last
    ''' selectable field in the list.
    ''' </summary>
    Public Sub SelectPreviousGroup(ByVal sCurrentGroupName As String)
        Dim bFound As Boolean = False
        Dim bSelected As Boolean = False
        Dim i As Integer

        For i = List.Count - 1 To 0 Step -1
            Dim oFGCtl As ctlFieldGroup = CType(List(i), ctlFieldGroup)

            If bFound Then
                If oFGCtl.SelectLastField() Then
                    bSelected = True
                    Exit For
                End If
            Else
                If oFGCtl.GroupName = sCurrentGroupName Then
                    bFound = True
                End If
            End If
        Next

        If Not bSelected Then
            For i = List.Count - 1 To 0 Step -1
                Dim oFGCtl As ctlFieldGroup = CType(List(i), ctlFieldGroup)

                If oFGCtl.SelectLastField Then
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Stops at the first group that reports a successful selection, so groups with nothing
    ''' selectable are passed over.
    ''' </summary>
    Public Sub SelectFirstField()
        If List.Count > 0 Then
            For i As Integer = 0 To List.Count - 1
                If CType(List(i), ctlFieldGroup).SelectFirstField Then
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' The first group in List order that holds the field is asked to advance within itself. If it
    ''' cannot, the first field of a following group is selected. If nothing later works, or the
    ''' field is in no group, selection wraps around to the first selectable field overall, which
    ''' can be in the same group again.
    ''' </summary>
    Public Sub SelectNextField(ByVal sCurrentFieldName As String)
        Dim bFound As Boolean
        Dim bSelected As Boolean
        Dim bFieldInGroup As Boolean = False

        For i As Integer = 0 To List.Count - 1
            Dim oFGCtl As ctlFieldGroup = CType(List(i), ctlFieldGroup)

            If bFound Then
                If oFGCtl.SelectFirstField() Then
                    bSelected = True
                    Exit For
                End If
            Else
                bFieldInGroup = oFGCtl.HasField(sCurrentFieldName)

                If bFieldInGroup Then
                    bFound = True

                    If oFGCtl.SelectNextField() Then
                        bSelected = True
                        Exit For
                    End If
                End If
            End If
        Next

        If Not bSelected Then
            For i As Integer = 0 To List.Count - 1
                Dim oFGCtl As ctlFieldGroup = CType(List(i), ctlFieldGroup)
                If oFGCtl.SelectFirstField Then
                    bSelected = True
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Mirror of SelectNextField, working backward. The owning group is asked to step back first,
    ''' then earlier groups are tried for their last field, and the search finally wraps around to
    ''' the last selectable field in the list.
    ''' </summary>
    Public Sub SelectPreviousField(ByVal sCurrentFieldName As String)
        Dim bFound As Boolean
        Dim bSelected As Boolean
        Dim bFieldInGroup As Boolean = False
        Dim i As Integer

        For i = List.Count - 1 To 0 Step -1
            Dim oFGCtl As ctlFieldGroup = CType(List(i), ctlFieldGroup)

            If bFound Then
                If oFGCtl.SelectLastField Then
                    bSelected = True
                    Exit For
                End If
            Else
                bFieldInGroup = CType(List(i), ctlFieldGroup).HasField(sCurrentFieldName)

                If bFieldInGroup Then
                    bFound = True

                    If oFGCtl.SelectPreviousField() Then
                        bSelected = True
                        Exit For
                    End If
                End If
            End If
        Next

        If Not bSelected Then
            For i = List.Count - 1 To 0 Step -1
                Dim oFGCtl As ctlFieldGroup = CType(List(i), ctlFieldGroup)

                If oFGCtl.SelectLastField() Then
                    bSelected = True
                    Exit For
                End If
            Next
        End If
    End Sub

    Public Sub RemoveFieldSelection()
        For i As Integer = 0 To List.Count - 1
            CType(List(i), ctlFieldGroup).RemoveFieldSelection()
        Next
    End Sub

    ''' <summary>
    ''' Every group holding the field receives the value, not only the first one, so a field name
    ''' present in two groups is updated in both.
    ''' </summary>
    Public Sub SetFieldValue(ByVal sFieldName As String, ByVal sFieldValue As String)
        Dim oFGCtl As ctlFieldGroup

        For i As Integer = 0 To List.Count - 1
            oFGCtl = CType(List(i), ctlFieldGroup)
            'bubble them up
            If oFGCtl.HasField(sFieldName) Then
                oFGCtl.SetFieldValue(sFieldName, sFieldValue)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Like SetFieldValue, this colours the field in each group that holds it.
    ''' </summary>
    Public Sub SetFieldColor(ByVal sFieldName As String, ByVal FieldColor As Color)
        Dim oFGCtl As ctlFieldGroup

        For i As Integer = 0 To List.Count - 1
            oFGCtl = CType(List(i), ctlFieldGroup)
            'bubble them up
            If oFGCtl.HasField(sFieldName) Then
                oFGCtl.SetFieldColor(sFieldName, FieldColor)
            End If
        Next
    End Sub

    Public Sub ClearExtractionFieldValues()
        For i As Integer = 0 To List.Count - 1
            CType(List(i), ctlFieldGroup).ClearExtractionFieldValues()
        Next
    End Sub

    Public Sub ClearFieldValues()
        For i As Integer = 0 To List.Count - 1
            CType(List(i), ctlFieldGroup).ClearFieldValues()
        Next
    End Sub

    ''' <summary>
    ''' The controls are disposed before their references are dropped from List. After this call the
    ''' list is empty, and InternalRefresh then exits early.
    ''' </summary>
    Public Sub ClearFieldGroupsArray()
        For i As Integer = 0 To List.Count - 1
            ' Clear each Field Group Control before clearing the list
            CType(List(i), ctlFieldGroup).Dispose()
        Next
        List.Clear()
    End Sub
    ''' <summary>
    ''' Clears the field in each group that holds it.
    ''' </summary>
    Public Sub ClearField(ByVal sFieldName As String)
        Dim oFGCtl As ctlFieldGroup

        For i As Integer = 0 To List.Count - 1
            oFGCtl = CType(List(i), ctlFieldGroup)

            'bubble them up
            If oFGCtl.HasField(sFieldName) Then
                oFGCtl.ClearField(sFieldName)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns the value from the first group in List order that holds the field, or an empty
    ''' string when no group holds it.
    ''' </summary>
    Public Function GetFieldValue(ByVal sFieldName As String) As String
        Dim i As Integer

        GetFieldValue = ""

        For i = 0 To List.Count - 1
            'bubble them up
            Dim oFGCtl As ctlFieldGroup = CType(List(i), ctlFieldGroup)
            If oFGCtl.HasField(sFieldName) Then
                Return oFGCtl.GetFieldValue(sFieldName)
            End If
        Next
    End Function

    ''' <summary>
    ''' Returns the first non-empty selection found in List order, or an empty string when no group
    ''' has a selection.
    ''' </summary>
    Public Function GetSelectedFieldName() As String
        Dim i As Integer

        GetSelectedFieldName = ""

        For i = 0 To List.Count - 1
            'bubble them up
            Dim sReturnVal As String = CType(List(i), ctlFieldGroup).GetSelectedFieldName()
            If sReturnVal.Length > 0 Then
                Return sReturnVal
            End If
        Next

    End Function

    Public Sub ShowConfidence(ByVal bFlag As Boolean)
        For i As Integer = 0 To List.Count - 1
            CType(List(i), ctlFieldGroup).ShowConfidence(bFlag)
        Next
    End Sub


    Public Sub WriteProtectNonTrainableFields()
        For i As Integer = 0 To List.Count - 1
            CType(List(i), ctlFieldGroup).WriteProtectNonTrainableFields()
        Next
    End Sub

    Public Sub DeactivateNonTrainableFields()
        For i As Integer = 0 To List.Count - 1
            CType(List(i), ctlFieldGroup).DeactivateNonTrainableFields()
        Next
    End Sub

    Public Sub ShowMenuButton(ByVal bVal As Boolean)
        For i As Integer = 0 To List.Count - 1
            CType(List(i), ctlFieldGroup).ShowMenuButton(bVal)
        Next
    End Sub

    ''' <summary>
    ''' The show flags are stored before the controls are built, because CreateFieldGroupControls
    ''' passes them on to each control.
    ''' </summary>
    Public Sub DisplayFieldGroups(ByVal oFieldGroups As FieldGroups, ByVal oXDoc As CscXDocument, ByVal oProj As CscProject, ByVal oClass As CscClass, ByVal bShowExtractionFields As Boolean, ByVal bShowXDocFields As Boolean, ByVal oParent As Form)

        m_ShowExtractionFields = bShowExtractionFields
        m_ShowXDocFields = bShowXDocFields

        CreateFieldGroupControls(oFieldGroups, oXDoc, oProj, oClass, oParent)

        InternalRefresh()

    End Sub

    ''' <summary>
    ''' The stored editing flag is applied again after each group shows its values, so that the
    ''' groups stay in line with the AllowFieldEditing property.
    ''' </summary>
    Public Sub DisplayXDocFieldValues(ByVal oXDocFields As XDocFields)
        For i As Integer = 0 To List.Count - 1
            Dim oFieldGroupCtl As ctlFieldGroup = CType(List(i), ctlFieldGroup)
            oFieldGroupCtl.DisplayXDocFieldValues(oXDocFields)
            oFieldGroupCtl.AllowFieldEditing(m_bAllowFieldEditing)
        Next

        InternalRefresh()
    End Sub

    ''' <summary>
    ''' The layout is run again afterwards because the controls' heights are read during stacking.
    ''' </summary>
    Public Sub DisplayExtractionFieldValues(ByVal ExtractionFields As XDocFields)
        'displays the value of the extraction fields

        For i As Integer = 0 To List.Count - 1
            CType(List(i), ctlFieldGroup).DisplayFieldExtractionValues(ExtractionFields)
        Next
        InternalRefresh()

    End Sub

    ''' <summary>
    ''' Stacks the controls vertically in the order of v, looking each one up through its group's
    ''' ControlIndex and skipping -1 entries. Each control is refreshed first so that its Height is
    ''' current. For example, controls 120 and 80 pixels high get Top values of 0 and 120, and the
    ''' panel height becomes 200.
    ''' </summary>
    Public Sub InternalRefresh()
        Dim i As Integer
        Dim nTop As Integer
        Dim oFieldGroupCtl As ctlFieldGroup
        Dim oFieldGroup As FieldGroup

        ' With no controls there is nothing to place, and this also avoids touching the model
        ' before DisplayFieldGroups has run.
        If List.Count = 0 Then Exit Sub

        nTop = 0

        For i = 1 To m_oFieldGroups.v.Count
            oFieldGroup = CType(m_oFieldGroups.v.ItemByIndex(i), FieldGroup)
            If oFieldGroup.ControlIndex < 0 Then Continue For
            oFieldGroupCtl = CType(List(oFieldGroup.ControlIndex), ctlFieldGroup)
            oFieldGroupCtl.InternalRefresh()
            oFieldGroupCtl.Left = 0
            oFieldGroupCtl.Top = nTop
            oFieldGroupCtl.Width = HostForm.GroupPanel.Width
            nTop = nTop + oFieldGroupCtl.Height
        Next

        If HostForm.GroupPanel.Height <> nTop Then
            'if the numbers change after setting .Height 
            'then we loop indefinitely since .Height triggers a Resize event
            HostForm.GroupPanel.Height = nTop
        End If
    End Sub

    ''' <summary>
    ''' The setter stores the flag and pushes it to every existing control, and later-built controls
    ''' read the stored value.
    ''' </summary>
    Public Property [AllowFieldEditing]() As Boolean
        Get
            Return m_bAllowFieldEditing
        End Get
        Set(ByVal Value As Boolean)
            m_bAllowFieldEditing = Value
            For i As Integer = 0 To List.Count - 1
                CType(Me.List(i), ctlFieldGroup).AllowFieldEditing(Value)
            Next
        End Set
    End Property

    ''' <summary>
    ''' Acts only when the value changes, which avoids a needless pass over the controls and a
    ''' relayout. The flag is also kept for groups built later.
    ''' </summary>
    Public Sub ShowExtractionFields(ByVal bVal As Boolean)

        If m_ShowExtractionFields <> bVal Then
            m_ShowExtractionFields = bVal
            For i As Integer = 0 To List.Count - 1
                CType(List(i), ctlFieldGroup).ShowExtractionFields(bVal)
            Next
            InternalRefresh()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as ShowExtractionFields, applied to the XDoc fields.
    ''' </summary>
    Public Sub ShowXDocFields(ByVal bVal As Boolean)

        If m_ShowXDocFields <> bVal Then
            m_ShowXDocFields = bVal
            For i As Integer = 0 To List.Count - 1
                CType(List(i), ctlFieldGroup).ShowXDocFields(bVal)
            Next
            InternalRefresh()
        End If
    End Sub

    ''' <summary>
    ''' Only the first control whose GroupName matches is renamed.
    ''' </summary>
    Public Sub RenameFieldGroup(ByVal sOldName As String, ByVal sNewName As String)

        For i As Integer = 0 To List.Count - 1
            Dim oFieldGroupCtl As ctlFieldGroup = CType(List(i), ctlFieldGroup)
            If oFieldGroupCtl.GroupName = sOldName Then
                oFieldGroupCtl.Rename(sNewName)
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' The field is renamed only in the first group whose name matches.
    ''' </summary>
    Public Sub RenameField(ByVal sGroupName As String, ByVal sOldName As String, ByVal sNewName As String)

        For i As Integer = 0 To List.Count - 1
            Dim oFieldGroupCtl As ctlFieldGroup = CType(List(i), ctlFieldGroup)

            If oFieldGroupCtl.GroupName = sGroupName Then
                oFieldGroupCtl.RenameField(sOldName, sNewName)
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' After removing the control, each remaining control's FieldGroup, reached through Tag, gets
    ''' its new List position. For example, controls at 0, 1 and 2 with 1 deleted leave the old 2 at
    ''' index 1. InternalRefresh indexes List by ControlIndex, so this renumbering must come before
    ''' the layout.
    ''' </summary>
    Public Sub DeleteFieldGroup(ByVal sGroupName As String)

        For i As Integer = 0 To List.Count - 1
            Dim oFieldGroupCtl As ctlFieldGroup = CType(List(i), ctlFieldGroup)

            If oFieldGroupCtl.GroupName = sGroupName Then
                oFieldGroupCtl.Dispose()
                List.Remove(oFieldGroupCtl)
                Exit For
            End If

        Next

        For i As Integer = 0 To List.Count - 1
            Dim oFieldGroupCtl As ctlFieldGroup = CType(List(i), ctlFieldGroup)
            CType(oFieldGroupCtl.Tag, FieldGroup).ControlIndex = i
        Next

        InternalRefresh()

    End Sub

    ''' <summary>
    ''' The layout runs again only when a matching group was found and its field set changed.
    ''' </summary>
    Public Sub DeleteField(ByVal sGroupName As String, ByVal sFieldName As String)

        For i As Integer = 0 To List.Count - 1
            Dim oFieldGroupCtl As ctlFieldGroup = CType(List(i), ctlFieldGroup)

            If oFieldGroupCtl.GroupName = sGroupName Then
                oFieldGroupCtl.DeleteField(sFieldName)

                InternalRefresh()
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Appends a control for the new group at the end of List. It uses the stored class and show
    ''' flags, so DisplayFieldGroups must have run before this.
    ''' </summary>
    Public Sub InsertFieldGroup(ByVal oFieldGroup As FieldGroup, ByVal oParent As Form)
        Dim oFieldGroupCtl As New ctlFieldGroup
        oFieldGroupCtl.Name = "ctlFieldGroup" & (List.Count + 1)
        oFieldGroupCtl.GroupName = oFieldGroup.Name
        oFieldGroupCtl.Tag = oFieldGroup

        ' List.Count before the Add is exactly the position Add will assign, so ControlIndex
        ' matches the list entry.
        oFieldGroup.ControlIndex = List.Count

        oFieldGroupCtl.DisplayFields(oFieldGroup.Fields, m_oClass, m_oFieldGroups.OnlyTrainableFields,
                m_ShowExtractionFields, m_ShowXDocFields, oParent)

        ' The tab index is the new control's List position, which places it after all existing
        ' groups in the tab order.
        oFieldGroupCtl.TabIndex = List.Count
        oFieldGroupCtl.Expanded = True

        List.Add(oFieldGroupCtl)
        HostForm.GroupPanel.Controls.Add(oFieldGroupCtl)

        AddHandler oFieldGroupCtl.ExpandedChanged, AddressOf FieldGroup_ExpandedChanged
        AddHandler oFieldGroupCtl.FieldSelectNext, AddressOf FieldGroup_SelectNextField
        AddHandler oFieldGroupCtl.FieldSelectPrevious, AddressOf FieldGroup_SelectPreviousField
        AddHandler oFieldGroupCtl.FieldEnter, AddressOf FieldGroup_FieldEnter
        AddHandler oFieldGroupCtl.FieldLeave, AddressOf FieldGroup_FieldLeave
        AddHandler oFieldGroupCtl.FieldSuppressTrainingChanged, AddressOf FieldGroup_SuppressTrainingChanged
        AddHandler oFieldGroupCtl.FieldExtractionEnter, AddressOf FieldGroup_ExtractionFieldEnter
        AddHandler oFieldGroupCtl.FieldExtractionLeave, AddressOf FieldGroup_ExtractionFieldLeave
        AddHandler oFieldGroupCtl.DisplayContextMenu, AddressOf FieldGroup_DisplayContextMenu

        oFieldGroupCtl.AllowFieldEditing(m_bAllowFieldEditing)

        InternalRefresh()

    End Sub

    ''' <summary>
    ''' Only the first group with a matching name receives the field, and the layout is run again
    ''' because that group's height may have changed.
    ''' </summary>
    Public Sub InsertField(ByVal sGroupName As String, ByVal oField As Field, ByVal oParent As Form)

        For i As Integer = 0 To List.Count - 1
            Dim oFieldGroupCtl As ctlFieldGroup = CType(List(i), ctlFieldGroup)

            If oFieldGroupCtl.GroupName = sGroupName Then
                oFieldGroupCtl.InsertField(oField, oParent)

                InternalRefresh()
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Placement follows the order of v, so a reordered model only needs the stacking to be run
    ''' again.
    ''' </summary>
    Public Sub RefreshGroupSequence()

        ' Group sequence was modified, so re-draw
        InternalRefresh()

    End Sub

    Public Sub RefreshTableLabels()

        For i As Integer = 0 To List.Count - 1
            CType(List(i), ctlFieldGroup).RefreshTableLabels()
        Next
    End Sub
    ''' <summary>
    ''' Every group whose name matches is refreshed, because this loop does not stop at the first
    ''' match.
    ''' </summary>
    Public Sub RefreshFieldSequence(ByVal sGroupName As String)

        For i As Integer = 0 To List.Count - 1
            Dim oFieldGroupCtl As ctlFieldGroup = CType(List(i), ctlFieldGroup)
            If oFieldGroupCtl.GroupName = sGroupName Then
                oFieldGroupCtl.RefreshFieldSequence()
            End If
        Next

    End Sub

End Class
