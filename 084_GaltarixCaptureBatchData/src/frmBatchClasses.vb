' Runs a dialog for choosing batch classes with two list boxes: classes that are available and
' classes that are selected. The constructor fills both boxes from the caller's lists, and the add
' and remove handlers move entries between them. After each move, both sets of buttons are
' refreshed. When the form closes, FormClosing copies the selected box into SelectedClassesList if
' the result is OK, or checks the cancel path otherwise. Either path can keep the dialog open by
' asking the user to confirm an empty selection. Help goes to the injected Help object if there is
' one, and to web help otherwise.
Imports System.Windows.Forms
Imports Galtarix.Mailroom.Logger
Imports Galtarix.Mailroom.Common.modMain
Imports Galtarix.Shared.modHelp

Public Class frmBatchClasses
    ''' <summary>
    ''' Result list, filled only by ConfirmChanges when the dialog closes with OK. It stays empty on
    ''' any other close.
    ''' </summary>
    Private m_selectedClassesList As Generic.List(Of String) = New Generic.List(Of String)
    ''' <summary>
    ''' True when the dialog opened with nothing in the selected box. CancelChanges then warns
    ''' before the dialog closes without a selection.
    ''' </summary>
    Private m_addingClassCriteriaInProgress As Boolean = False
    Private m_sModuleName As String
    Private m_MsgBoxTitle As String
    Private m_PrivateFolder As String
    ''' <summary>
    ''' Help context passed both to the injected Help object and to ShowWebHelp.
    ''' </summary>
    Const nContextID As Integer = 4030
    ''' <summary>
    ''' Set only by the first constructor. When it is not Nothing, InternalHelp uses it instead of
    ''' web help.
    ''' </summary>
    Private m_help As Galtarix.Transformation.Shared.Help

    ''' <summary>
    ''' The dialog whose help is the module's web help.
    ''' </summary>
    Public Sub New(ByVal srcAvailableClassesList As Generic.List(Of String), ByVal srcSelectedClassesList As Generic.List(Of String), ByVal MsgBoxTitle As String, ByVal help As Galtarix.Transformation.Shared.Help)
        ' Delegates with an empty private folder and the default empty module name. The injected
        ' help therefore takes over from the module-based web help.
        Me.New(srcAvailableClassesList, srcSelectedClassesList, MsgBoxTitle, String.Empty)
        m_help = help
    End Sub

    Public Sub New(ByVal srcAvailableClassesList As Generic.List(Of String), ByVal srcSelectedClassesList As Generic.List(Of String), ByVal MsgBoxTitle As String, ByVal PrivateFolder As String, Optional ByVal sModuleName As String = "")
        ApplicationLogger.LogDebug("frmBatchClasses", "CTOR", "Initialize batch class", MethodStartEnd.Start)
        ' This call is required by the designer.
        InitializeComponent()

        ' Null lists are replaced with empty ones so the fill methods can call Count and Contains
        ' without checks.
        If (srcAvailableClassesList Is Nothing) Then
            srcAvailableClassesList = New Generic.List(Of String)()
        End If
        If (srcSelectedClassesList Is Nothing) Then
            srcSelectedClassesList = New Generic.List(Of String)()
        End If
        m_sModuleName = sModuleName
        m_MsgBoxTitle = MsgBoxTitle

        ' Available must be filled before the button states are set. Passing both lists lets each
        ' fill method filter against the other.
        FillAvailableClassesLb(srcAvailableClassesList, srcSelectedClassesList)
        FillSelectedClassesLb(srcSelectedClassesList, srcAvailableClassesList)

        SetAddButtonsStatus()
        SetRemoveButtonsStatus()

        ' Measured on the filtered box, not on the caller's list. Example: selected {"X"} with
        ' available {"A"} shows an empty selected box, so this becomes True.
        m_addingClassCriteriaInProgress = (lstBoxSelectedClasses.Items.Count = 0)
        ApplicationLogger.LogDebug("frmBatchClasses", "CTOR", "Initialize batch class", MethodStartEnd.End)
    End Sub

    ''' <summary>
    ''' Holds data only after an OK close with a non-empty selected box. Otherwise it is empty.
    ''' </summary>
    Public ReadOnly Property SelectedClassesList() As Generic.List(Of String)
        Get
            Return m_selectedClassesList
        End Get
    End Property

    ''' <summary>
    ''' Lists every available class that is not already selected. Example: available {A,B,C} with
    ''' selected {B} shows A and C.
    ''' </summary>
    Private Sub FillAvailableClassesLb(ByVal srcAvailableClassesList As Generic.List(Of String), ByVal srcSelectedClassesList As Generic.List(Of String))
        ApplicationLogger.LogDebug("frmBatchClasses", "FillAvailableClassesLb", "Fill available classes into list box", MethodStartEnd.None)
        If (srcAvailableClassesList.Count > 0) Then
            Dim sAvailableClass As String
            For n As Integer = 0 To srcAvailableClassesList.Count - 1
                sAvailableClass = srcAvailableClassesList(n)
                If (Not srcSelectedClassesList.Contains(sAvailableClass)) Then
                    lstBoxAvailableClasses.Items.Add(sAvailableClass)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Keeps only selected classes that are also in the available list, so stale selections are
    ''' dropped. Example: selected {B,Z} with available {A,B,C} shows just B.
    ''' </summary>
    Private Sub FillSelectedClassesLb(ByVal srcSelectedClassesList As Generic.List(Of String), ByVal srcAvailableClassesList As Generic.List(Of String))
        ApplicationLogger.LogDebug("frmBatchClasses", "FillSelectedClassesLb", "Fill selected classes into list box", MethodStartEnd.None)
        If (srcSelectedClassesList.Count > 0) Then
            Dim sSelectedClass As String
            For n As Integer = 0 To srcSelectedClassesList.Count - 1
                sSelectedClass = srcSelectedClassesList(n)
                If (srcAvailableClassesList.Contains(sSelectedClass)) Then
                    lstBoxSelectedClasses.Items.Add(sSelectedClass)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Add needs a highlighted item, while Add All needs only a non-empty box. Both are disabled
    ''' when the box is empty.
    ''' </summary>
    Private Sub SetAddButtonsStatus()
        ApplicationLogger.LogDebug("frmBatchClasses", "SetAddButtonsStatus", "Set add button status", MethodStartEnd.None)
        If (lstBoxAvailableClasses.Items.Count > 0) Then
            btnAdd.Enabled = lstBoxAvailableClasses.SelectedItems.Count > 0
            btnAddAll.Enabled = True
        Else
            btnAdd.Enabled = False
            btnAddAll.Enabled = False
        End If
    End Sub

    Private Sub SetRemoveButtonsStatus()
        ApplicationLogger.LogDebug("frmBatchClasses", "SetRemoveButtonsStatus", "Set remove button status", MethodStartEnd.None)
        If (lstBoxSelectedClasses.Items.Count > 0) Then
            btnRemove.Enabled = lstBoxSelectedClasses.SelectedItems.Count > 0
            btnRemoveAll.Enabled = True
        Else
            btnRemove.Enabled = False
            btnRemoveAll.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Walks the selection from last to first, so each RemoveAt leaves lower selected indices
    ''' unchanged. Example: highlighting indices 1 and 3 of [A,B,C,D] moves D and then B, which
    ''' leaves [A,C]. Items arrive in the target box in reverse order.
    ''' </summary>
    Private Sub Add()
        For n As Integer = lstBoxAvailableClasses.SelectedItems.Count - 1 To 0 Step -1
            lstBoxSelectedClasses.Items.Add(lstBoxAvailableClasses.SelectedItems(n))
            lstBoxAvailableClasses.Items.RemoveAt(lstBoxAvailableClasses.SelectedIndices(n))
        Next
    End Sub

    ''' <summary>
    ''' Runs backwards so RemoveAt(n) never shifts an index the loop has yet to visit. Items end up
    ''' in the other box in reverse order.
    ''' </summary>
    Private Sub AddAll()
        For n As Integer = lstBoxAvailableClasses.Items.Count - 1 To 0 Step -1
            lstBoxSelectedClasses.Items.Add(lstBoxAvailableClasses.Items(n))
            lstBoxAvailableClasses.Items.RemoveAt(n)
        Next
    End Sub

    ''' <summary>
    ''' Mirror of Add: walks the selection backwards so the stored selected indices stay valid while
    ''' items are removed.
    ''' </summary>
    Private Sub Remove()
        For n As Integer = lstBoxSelectedClasses.SelectedItems.Count - 1 To 0 Step -1
            lstBoxAvailableClasses.Items.Add(lstBoxSelectedClasses.SelectedItems(n))
            lstBoxSelectedClasses.Items.RemoveAt(lstBoxSelectedClasses.SelectedIndices(n))
        Next
    End Sub

    Private Sub RemoveAll()
        For n As Integer = lstBoxSelectedClasses.Items.Count - 1 To 0 Step -1
            lstBoxAvailableClasses.Items.Add(lstBoxSelectedClasses.Items(n))
            lstBoxSelectedClasses.Items.RemoveAt(n)
        Next
    End Sub

    ''' <summary>
    ''' With items present, it appends their text to the result list and allows the close. With an
    ''' empty box, the close goes ahead only if the user answers OK to the warning.
    ''' </summary>
    Private Function ConfirmChanges() As Boolean
        ApplicationLogger.LogDebug("frmBatchClasses", "ConfirmChanges", "Confirm changes", MethodStartEnd.None)
        Dim res As Boolean = False

        If (lstBoxSelectedClasses.Items.Count > 0) Then
            For n As Integer = 0 To lstBoxSelectedClasses.Items.Count - 1
                m_selectedClassesList.Add(lstBoxSelectedClasses.Items(n).ToString())
            Next
            res = True
        Else
            If (DisplayConfirmationMessage()) Then
                res = True

            End If
        End If

        Return res
    End Function

    ''' <summary>
    ''' Runs for any close that is not OK, such as Cancel or the window's close box. If the dialog
    ''' opened empty, the user must confirm, and the result is then turned into OK with an empty
    ''' SelectedClassesList. Otherwise it closes freely.
    ''' </summary>
    Private Function CancelChanges() As Boolean
        ApplicationLogger.LogDebug("frmBatchClasses", "CancelChanges", "Cancel changes", MethodStartEnd.None)
        Dim res As Boolean = False

        If (m_addingClassCriteriaInProgress) Then
            If (DisplayConfirmationMessage()) Then
                ' Changes the result the caller sees from Cancel to OK. This step does not fill
                ' the result list.
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                res = True
            End If
        Else
            res = True
        End If

        Return res
    End Function

    Private Function DisplayConfirmationMessage() As Boolean
        ApplicationLogger.LogDebug("frmBatchClasses", "DisplayConfirmationMessage", "Display confirmation message", MethodStartEnd.None)
        Dim res As Boolean = False
        ' The resource text is formatted with a newline as its first argument. Only the OK button
        ' counts as agreement.
        Dim response As System.Windows.Forms.DialogResult = MessageBox.Show(String.Format(My.Resources.Resources.NoBatchClassSelected, Environment.NewLine), m_MsgBoxTitle, MessageBoxButtons.OKCancel)
        If (response = System.Windows.Forms.DialogResult.OK) Then
            res = True
        End If
        Return res
    End Function

    Private Sub InternalHelp()
        ApplicationLogger.LogDebug("frmBatchClasses", "InternalHelp", "Show help", MethodStartEnd.None)
        If m_help IsNot Nothing Then
            m_help.Show(nContextID)
            Return
        End If
        ' Web help location is read through the "Transformation" registry path using the
        ' "HelpRootPath" value, along with the module name.
        ShowWebHelp(nContextID, m_sModuleName, GetWebHelpRegistryPath("Transformation"), "HelpRootPath", m_MsgBoxTitle)
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        ApplicationLogger.LogDebug("frmBatchClasses", "btnAdd_Click", "Add button clicked", MethodStartEnd.None)
        Add()
        ' A move changes both boxes, so both button sets are recalculated.
        SetAddButtonsStatus()
        SetRemoveButtonsStatus()
    End Sub

    Private Sub btnAddAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddAll.Click
        ApplicationLogger.LogDebug("frmBatchClasses", "btnAddAll_Click", "AddAll button clicked", MethodStartEnd.None)
        AddAll()
        SetAddButtonsStatus()
        SetRemoveButtonsStatus()
    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        ApplicationLogger.LogDebug("frmBatchClasses", "btnRemove_Click", "Remove button clicked", MethodStartEnd.None)
        Remove()
        SetAddButtonsStatus()
        SetRemoveButtonsStatus()
    End Sub

    Private Sub btnRemoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveAll.Click
        ApplicationLogger.LogDebug("frmBatchClasses", "btnRemoveAll_Click", "RemoveAll button clicked", MethodStartEnd.None)
        RemoveAll()
        SetAddButtonsStatus()
        SetRemoveButtonsStatus()
    End Sub

    Private Sub lstBoxAvailableClasses_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstBoxAvailableClasses.SelectedIndexChanged
        ApplicationLogger.LogDebug("frmBatchClasses", "lstBoxAvailableClasses_SelectedIndexChanged", "Selected index changed for available class in list box", MethodStartEnd.None)
        ' Refreshes both sets because a selection change in either box can affect the enabled
        ' state.
        SetAddButtonsStatus()
        SetRemoveButtonsStatus()
    End Sub

    Private Sub lstBoxSelectedClasses_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstBoxSelectedClasses.SelectedIndexChanged
        ApplicationLogger.LogDebug("frmBatchClasses", "lstBoxSelectedClasses_SelectedIndexChanged", "Selected index changed for selected class in list box", MethodStartEnd.None)
        SetAddButtonsStatus()
        SetRemoveButtonsStatus()
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalHelp()
    End Sub

    ''' <summary>
    ''' F1 opens the same help as the Help button.
    ''' </summary>
    Private Sub frmBatchClasses_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If (e.KeyCode = Keys.F1) Then
            InternalHelp()
        End If
    End Sub

    Private Sub frmBatchClasses_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        ApplicationLogger.LogDebug("frmBatchClasses", "frmBatchClasses_FormClosing", "Form closing for batch class", MethodStartEnd.None)
        ' OK routes to ConfirmChanges and any other result routes to CancelChanges. Setting
        ' e.Cancel keeps the dialog open so the user can go on choosing.
        If (DialogResult = System.Windows.Forms.DialogResult.OK) Then
            If (Not ConfirmChanges()) Then
                e.Cancel = True
            End If
        Else
            If (Not CancelChanges()) Then
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub lstBoxAvailableClasses_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstBoxAvailableClasses.MouseDoubleClick
        ApplicationLogger.LogDebug("frmBatchClasses", "lstBoxAvailableClasses_MouseDoubleClick", "Mouse double click for available classes in list box", MethodStartEnd.None)
        ' Moves an item only when exactly one is highlighted, so a double click cannot move a
        ' multi-selection.
        If (lstBoxAvailableClasses.SelectedItems.Count = 1) Then
            Add()
        End If
    End Sub

    Private Sub lstBoxSelectedClasses_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstBoxSelectedClasses.MouseDoubleClick
        ApplicationLogger.LogDebug("frmBatchClasses", "lstBoxSelectedClasses_MouseDoubleClick", "Mouse double click for selected classes in list box", MethodStartEnd.None)
        ' Same single-item rule as the available box, but it moves the item back to available.
        If (lstBoxSelectedClasses.SelectedItems.Count = 1) Then
            Remove()
        End If
    End Sub

End Class
