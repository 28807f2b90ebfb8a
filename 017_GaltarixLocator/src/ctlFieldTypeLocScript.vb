' Edits the sub-field list of a locator definition. A two-option selector switches between a
' simple field with no sub-fields and a group field, and a tree grid lists, adds, renames and
' deletes sub-field names. Init stores the definition and builds the grid. Each successful edit
' writes to the definition, marks the project modified, then rebuilds the grid from it. Three
' boolean flags stop values the code sets on the selector from being handled as user choices, and
' renames are reported through SubFieldChanged.
Imports Galtarix.Cascade.Project
Imports Galtarix.Memphis.TreeGrid
Imports Galtarix.Shared.modMain
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win


Public Class ctlFieldTypeLocScript

    ''' <summary>
    ''' When False, optFieldType_ValueChanged ignores the change; it is cleared around each
    ''' assignment of optFieldType.Value made by code.
    ''' </summary>
    Private m_bHandleCheckedChangedEvent As Boolean = True
    ''' <summary>
    ''' Set when the user refuses to drop sub-fields; the next handled ValueChanged clears it and
    ''' forces the selector back to "Group field" once more.
    ''' </summary>
    Private m_bRestoringOptFieldType As Boolean = False
    ''' <summary>
    ''' True while the designer setup and Init run, so selector changes then neither prompt nor
    ''' toggle the panels.
    ''' </summary>
    Private m_bDuringLoad As Boolean = True

#Region "Member Variables"

    Private m_oLocatorDef As CscLocatorDef

#End Region

#Region "Event Declarations"

    ''' <summary>
    ''' Raised only after the new name has been stored in the definition.
    ''' </summary>
    Event SubFieldChanged(ByVal OldName As String, _
    ByVal NewName As String)

#End Region

#Region "Public Interface"

    ''' <summary>
    ''' Must run before the add, delete or edit handlers, since they all dereference m_oLocatorDef.
    ''' </summary>
    Public Sub Init(ByVal oLocatorDef As CscLocatorDef)

        m_oLocatorDef = oLocatorDef
        m_bDuringLoad = True
        InitSubFieldTree()
        m_bDuringLoad = False

    End Sub

#End Region

    Sub New()
        m_bDuringLoad = True
        InitializeComponent()
        m_bDuringLoad = False

        ' Both styles are needed before BackColor can be set to Color.Transparent.
        SetStyle(ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
        BackColor = Color.Transparent

        LocalizeControls()

    End Sub

    Private Sub LocalizeControls()

        ' Item 0 is the simple option and item 1 the group option. Only the display text is
        ' translated, and the handler compares Value against the untranslated strings.
        optFieldType.Items(0).DisplayText = My.Resources.ctlFieldTypeLocScript_lng.Simple_field
        optFieldType.Items(1).DisplayText = My.Resources.ctlFieldTypeLocScript_lng.Group_field

    End Sub

#Region "SubField Tree Control"

    ''' <summary>
    ''' Field type and enabled state follow from whether the count is zero. SelectIndex picks the
    ''' row to select, and -1 selects the first; with three sub-fields, 2 selects the last.
    ''' </summary>
    Private Sub InitSubFieldTree(Optional ByVal SelectIndex As Integer = -1)

        Dim iIdx As Integer

        TreeSubFields.Clear()
        ' Keeps the handler from treating this assignment as a user choice, which could raise the
        ' delete prompt.
        m_bHandleCheckedChangedEvent = False
        If m_oLocatorDef.SubFieldCount = 0 Then
            btnDeleteSubField.Enabled = False
            optFieldType.Value = "Simple field"
            TreeSubFields.Enabled = False
            grpSubFields.Enabled = False
            ShowDisLabel(True)
        Else
            btnDeleteSubField.Enabled = True
            optFieldType.Value = "Group field"
            grpSubFields.Enabled = True
            TreeSubFields.Enabled = True
            ShowDisLabel(False)
        End If
        m_bHandleCheckedChangedEvent = True

        TreeSubFields.RowHeaderAppearance = RowHeaderAppearanceConstants.rhaNone
        TreeSubFields.OpenEnded = True
        TreeSubFields.Columns = 1
        TreeSubFields.ColumnText(0) = My.Resources.ctlFieldTypeLocScript_lng.Sub_field_names

        For iIdx = 0 To m_oLocatorDef.SubFieldCount - 1

            TreeSubFields.AddItem(m_oLocatorDef.SubFieldName(iIdx))

        Next

        TreeSubFields.MakeColumnOptimal(0)

        If SelectIndex > -1 Then
            TreeSubFields.ListIndex = SelectIndex
        Else
            TreeSubFields.Selected(0) = True
        End If

    End Sub

    Private Sub optFieldType_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optFieldType.ValueChanged
        If m_bHandleCheckedChangedEvent Then
            If m_bRestoringOptFieldType Then
                m_bRestoringOptFieldType = False
                m_bHandleCheckedChangedEvent = False
                optFieldType.Value = "Group field"
                m_bHandleCheckedChangedEvent = True
            Else
                If Not m_bDuringLoad Then
                    ' Choosing simple while sub-fields exist asks before deleting them all. Yes
                    ' sets the count to 0 and rebuilds; No reverts the selector.
                    If optFieldType.Value.Equals("Simple field") Then
                        If m_oLocatorDef.SubFieldCount > 0 Then
                            If (MsgBox(My.Resources.ctlFieldTypeLocScript_lng.Delete_all_, _
                            MsgBoxStyle.YesNo, AppTitle) = MsgBoxResult.Yes) Then
                                m_oLocatorDef.SubFieldCount = 0
                                pApplicationWindow.SetProjectModified()
                                InitSubFieldTree()
                                grpSubFields.Enabled = False
                                TreeSubFields.Enabled = False
                                ShowDisLabel(True)
                            Else
                                m_bRestoringOptFieldType = True
                                m_bHandleCheckedChangedEvent = False
                                optFieldType.Value = "Group field"
                                m_bHandleCheckedChangedEvent = True
                            End If
                        Else
                            grpSubFields.Enabled = False
                            TreeSubFields.Enabled = False
                            ShowDisLabel(True)
                        End If
                    Else
                        grpSubFields.Enabled = True
                        TreeSubFields.Enabled = True
                        ShowDisLabel(False)
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub ShowDisLabel(ByVal bDisplay As Boolean)
        lblDisable.Visible = bDisplay
    End Sub

    Private Sub btnAddSubField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddSubField.Click
        AddSubField()
    End Sub

    Private Sub AddSubField()

        Try
            m_oLocatorDef.SubFieldCount += 1
            m_oLocatorDef.SubFieldName(m_oLocatorDef.SubFieldCount - 1) = _
            GetUniqueSubFieldName()
            pApplicationWindow.SetProjectModified()
        Catch
            MsgBox(Err.Description, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, AppTitle)
            Exit Sub
        End Try
        ' ListCount still holds the old row count, which is the new row's index; with 2 rows, the
        ' new sub-field at index 2 is selected.
        InitSubFieldTree(TreeSubFields.ListCount)

    End Sub

    ''' <summary>
    ''' Tries the base name, then the base followed by 1, 2, … until none exists; if the base and
    ''' base1 are taken, base2 is returned.
    ''' </summary>
    Private Function GetUniqueSubFieldName() As String

        Dim sBaseName As String = My.Resources.ctlFieldTypeLocScript_lng.SubFieldName
        Dim sUniqueName As String = My.Resources.ctlFieldTypeLocScript_lng.SubFieldName
        Dim iIndex As Integer = 0

        Do While m_oLocatorDef.SubFieldNameExists(sUniqueName)

            iIndex += 1
            sUniqueName = sBaseName & iIndex.ToString()

        Loop

        Return sUniqueName

    End Function

    ''' <summary>
    ''' An unchanged name exits without a rebuild or event. A name the setter rejects shows the
    ''' error and cancels the edit.
    ''' </summary>
    Private Sub TreeSubFields_AfterEdit(ByVal sender As System.Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_AfterEditEvent) Handles TreeSubFields.AfterEdit

        Dim sOldName As String

        If (e.colNum = 0) Then

            If e.newString = m_oLocatorDef.SubFieldName(e.index) Then
                Exit Sub
            End If

            Try

                sOldName = m_oLocatorDef.SubFieldName(e.index)
                m_oLocatorDef.SubFieldName(e.index) = e.newString
                RaiseEvent SubFieldChanged(sOldName, e.newString)
            Catch
                MsgBox(Err.Description, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, AppTitle)
                e.cancel = True
                Exit Sub
            End Try

        End If

        InitSubFieldTree(e.index)

    End Sub

    ''' <summary>
    ''' Clicking the selected cell in column 0 again starts an in-place edit, which ends in
    ''' TreeSubFields_AfterEdit.
    ''' </summary>
    Private Sub TreeSubFields_ItemClickAgain(ByVal sender As Object, ByVal e As _IMpsTreeGridEvents_ItemClickAgainEvent) Handles TreeSubFields.ItemClickAgain

        If (e.colNum = 0) Then
            TreeSubFields.StartEdit(e.index, e.colNum)
        End If

    End Sub

    Private Sub DeleteSubField()
        Try
            ' The last remaining sub-field is removed by setting the count to zero instead of
            ' calling DeleteSubField.
            If m_oLocatorDef.SubFieldCount = 1 Then
                m_oLocatorDef.SubFieldCount = 0
            Else
                m_oLocatorDef.DeleteSubField(TreeSubFields.ListIndex)
            End If
            pApplicationWindow.SetProjectModified()
        Catch
            ' On failure nothing is shown and the grid keeps its old rows.
            Exit Sub
        End Try

        ' The grid still shows the rows from before the delete. Deleting the last of 3 (index 2)
        ' selects index 1; otherwise the same index now holds the following sub-field.
        If TreeSubFields.ListIndex = TreeSubFields.ListCount - 1 Then
            InitSubFieldTree(TreeSubFields.ListCount - 2)
        Else
            InitSubFieldTree(TreeSubFields.ListIndex)
        End If

    End Sub

    Private Sub btnDeleteSubField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteSubField.Click
        DeleteSubField()

    End Sub

#End Region

End Class
