' A project-settings tab that shows the project's field formatters in a two-column tree grid. The
' user can add, rename, remove and open each formatter for editing, and can pick the default
' amount and date formatter from two combo boxes. Initialize stores the project and fills the grid
' and combos. Each change made in the control is applied to the project at once and then raises
' SettingsChanged. Each grid row keeps the formatter name in ItemDataString, and that name is the
' key used to look up, rename and remove the formatter in the project.
Imports System.Windows.Forms
Imports Infragistics.Win
Imports Galtarix.Memphis.TreeGrid
Imports Galtarix.Cascade
Imports Galtarix.Cascade.Project
Imports Galtarix.Database
Imports Galtarix.Shared
Imports Galtarix.Shared.WPF.Dialogs
Imports Galtarix.Shared.WPF.Services
Imports Galtarix.TransConf.Repository.Interface

Partial Public Class ctlFieldFormatter
    Implements IProjectSettingsTabViewModel

    ''' <summary>
    ''' The handler takes no arguments, so listeners must read the current state from the project
    ''' themselves.
    ''' </summary>
    Public Delegate Sub SettingsChangedEventHandler()
    Public Event SettingsChanged As SettingsChangedEventHandler

    Private m_Project As CscProject
    Private m_bDuringLoad As Boolean
    ''' <summary>
    ''' True while InitDefaultFormatters clears and refills the combos, so their ValueChanged
    ''' handlers do not write a half-built selection back to the project.
    ''' </summary>
    Private m_bInitializeDefaultFormatters As Boolean = False
    ''' <summary>
    ''' True until the constructor finishes, which keeps the combo ValueChanged handlers silent
    ''' during InitializeComponent.
    ''' </summary>
    Private m_bOnInit As Boolean = True

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
        Me.BackColor = Color.Transparent

        m_bOnInit = False
    End Sub

    ''' <summary>
    ''' Must run before any button or grid event, because every handler dereferences m_Project.
    ''' </summary>
    Public Sub Initialize(project As CscProject, ioem As Galtarix.OEM.IOEM_ProjectBuilder, projectType As ProjectType) Implements IProjectSettingsTabViewModel.Initialize
        m_Project = project
        m_bDuringLoad = True

        ' Initialize controls with settings from project
        InitControlsFromProject()


        ' Selects the first row so the buttons act on a formatter; with an empty list nothing is
        ' selected and ListIndex stays negative, which the button handlers check.
        If MpsFormatterList.ListCount > 0 Then
            MpsFormatterList.ListIndex = 0
            MpsFormatterList.Selected(0) = True
        End If

        m_bDuringLoad = False
     
    End Sub
    Public Function AreChangesIrreversible() As Boolean Implements IProjectSettingsTabViewModel.AreChangesIrreversible
        Return False
    End Function
    ''' <summary>
    ''' Changes are written to the project as they are made, so there is nothing left here to flush.
    ''' </summary>
    Public Sub Save() Implements IProjectSettingsTabViewModel.Save
        Return
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the project: column 0 holds the name, which the user can edit, and
    ''' column 1 shows the type.
    ''' </summary>
    Private Sub InitControlsFromProject()

        MpsFormatterList.Clear()
        MpsFormatterList.Columns = 2
        MpsFormatterList.OpenEnded = True
        MpsFormatterList.ColumnText(0) = ctlFieldFormatter_lng.Formatter_Name
        MpsFormatterList.ColumnText(1) = ctlFieldFormatter_lng.Type
        MpsFormatterList.RowHeaderAppearance = RowHeaderAppearanceConstants.mpsRowHeaderAppearanceHidden

        For i = 0 To m_Project.FieldFormatters.Count - 1
            Dim ff = m_Project.FieldFormatters.ItemByIndex(i)
            Dim index = MpsFormatterList.AddItem(ff.Name)
            MpsFormatterList.CellText(index, 1) = ff.TypeDisplayName
            MpsFormatterList.ItemDataString(index) = ff.Name
        Next

        MpsFormatterList.MakeColumnOptimal(0)


        ' The combos and buttons are refreshed after the grid because both depend on the formatter
        ' list just loaded.
        InitDefaultFormatters()

        UpdateButtonStates()
    End Sub

''' <summary>
''' Each combo lists only the formatters whose TypeName equals that of a fresh CscAmountFormatter or
''' CscDateFormatter, so other types appear in neither combo.
''' </summary>
Private Sub InitDefaultFormatters()
    Dim index As Integer
    Dim ff As ICscFieldFormatter
    Dim df As New CscDateFormatter
    Dim af As New CscAmountFormatter

    m_bInitializeDefaultFormatters = True
    cboDfltAmountFormatter.Items.Clear()
    cboDfltDateFormatter.Items.Clear()

    For i = 0 To m_Project.FieldFormatters.Count - 1
        ff = m_Project.FieldFormatters(i)
        If ff.TypeName = af.TypeName Then
            cboDfltAmountFormatter.Items.Add(ff, ff.Name)
        ElseIf ff.TypeName = df.TypeName Then
            cboDfltDateFormatter.Items.Add(ff, ff.Name)
        End If
    Next

    ' FindStringExact returns -1 when the project default is not among the listed names, and then
    ' no item is selected.
    index = cboDfltAmountFormatter.FindStringExact(m_Project.DefaultAmountFormatter)
    If index >= 0 Then
        cboDfltAmountFormatter.SelectedIndex = index
    End If

    index = cboDfltDateFormatter.FindStringExact(m_Project.DefaultDateFormatter)
    If index >= 0 Then
        cboDfltDateFormatter.SelectedIndex = index
    End If
    m_bInitializeDefaultFormatters = False
End Sub

''' <summary>
''' Remove, Rename and Properties all need a row, so they are enabled exactly when the grid holds at
''' least one row.
''' </summary>
Private Sub UpdateButtonStates()
    If MpsFormatterList.ListCount > 0 Then
        btnRemove.Enabled = True
        btnRename.Enabled = True
        btnProperties.Enabled = True
    Else
        btnRemove.Enabled = False
        btnRename.Enabled = False
        btnProperties.Enabled = False
    End If
End Sub

    ''' <summary>
    ''' Rejects an empty name, any name with an underscore or a space, and a name already used by
    ''' another formatter; setting e.cancel keeps the old name in the cell.
    ''' </summary>
    Private Sub MpsFormatterList_AfterEdit( _
ByVal sender As Object, _
ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_AfterEditEvent) Handles MpsFormatterList.AfterEdit

        ' The stored name is the project key as it stood before this edit.
        Dim sOld As String = MpsFormatterList.ItemDataString(e.index)
        Dim sNew As String

        sNew = e.newString

        If Len(sNew) = 0 Then
            MsgBox(ctlFieldFormatter_lng.EmptyFormatterName, MsgBoxStyle.OkOnly, MsgBoxTitle)
            e.cancel = True
            Return
        End If

        If InStr(sNew, "_") > 0 Or InStr(sNew, " ") > 0 Then
            MsgBox(ctlFieldFormatter_lng.InvalidChars, MsgBoxStyle.OkOnly, MsgBoxTitle)
            e.cancel = True
            Return
        End If

        ' An unchanged name skips the rename and the event. For example, renaming "Amt" to "Amt2"
        ' when "Amt2" already exists is cancelled, while renaming it to a free name renames the
        ' formatter in the project and in the row.
        If sOld <> sNew Then
            If m_Project.FieldFormatters.ItemExists(sNew) Then
                e.cancel = True
                MsgBox(String.Format(ctlFieldFormatter_lng.FormatterExists, sNew), MsgBoxStyle.OkOnly, MsgBoxTitle)
                Return
            End If

            m_Project.FieldFormatters.Rename(sOld, sNew)
            MpsFormatterList.ItemDataString(e.index) = sNew
            ' The combos show formatter names, so they are rebuilt to show the new name.
            InitDefaultFormatters()
            RaiseEvent SettingsChanged()
        End If

    End Sub

    Private Sub MpsFormatterList_ItemClickAgain( _
ByVal sender As Object, _
ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemClickAgainEvent) Handles MpsFormatterList.ItemClickAgain
        ' Only the name column can be edited in place; clicking again on the type column does
        ' nothing.
        If e.index >= 0 And e.colNum = 0 Then
            MpsFormatterList.StartEdit(e.index, e.colNum)
        End If
    End Sub

    Private Sub MpsFormatterList_ItemDblClick( _
ByVal sender As Object, _
ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemDblClickEvent) Handles MpsFormatterList.ItemDblClick
        ShowCurrentProperties()
    End Sub

    Private Sub cboDfltAmountFormatter_ValueChanged(sender As Object, e As EventArgs) Handles cboDfltAmountFormatter.ValueChanged
        If Not m_bInitializeDefaultFormatters And Not m_bOnInit Then
            Try
                ' Stores the combo text as the default name; an exception from the project is
                ' shown in a dialog instead of being raised.
                m_Project.DefaultAmountFormatter = cboDfltAmountFormatter.Text
                RaiseEvent SettingsChanged()
            Catch ex As System.Exception
                dlgErrorMessage.ShowErrorEx(ex, "", "")
            End Try
        End If
    End Sub

    Private Sub cboDfltDateFormatter_ValueChanged(sender As Object, e As EventArgs) Handles cboDfltDateFormatter.ValueChanged
        If Not m_bInitializeDefaultFormatters And Not m_bOnInit Then
            Try
                m_Project.DefaultDateFormatter = cboDfltDateFormatter.Text
                RaiseEvent SettingsChanged()
            Catch ex As Exception
                dlgErrorMessage.ShowErrorEx(ex, "", "")
            End Try
        End If
    End Sub

    Private Sub btnRename_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles btnRename.Click
        If MpsFormatterList.ListIndex >= 0 Then
            Try
                ' An exception from starting the edit is ignored, so the button then has no
                ' effect.
                MpsFormatterList.StartEdit(MpsFormatterList.ListIndex, 0)
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub btnRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
 Handles btnRemove.Click
        Dim sFormatter As String

        If MpsFormatterList.ListIndex >= 0 Then
            sFormatter = MpsFormatterList.ItemDataString(MpsFormatterList.ListIndex)
            ' Only Yes deletes; No and Cancel both leave the formatter in place.
            If MsgBox(String.Format(ctlFieldFormatter_lng.DelFormatter, sFormatter), MsgBoxStyle.YesNoCancel, MsgBoxTitle) = MsgBoxResult.Yes Then
                Try
                    ' The formatter is removed from the project before its grid row, so if removal
                    ' throws, the row stays and the message is shown.
                    m_Project.FieldFormatters.RemoveByName(sFormatter)

                    MpsFormatterList.RemoveItem(MpsFormatterList.ListIndex)
                    ' After the row is removed, the grid may point at another row; marking it
                    ' selected keeps a highlighted row for the buttons.
                    If MpsFormatterList.ListIndex > -1 Then
                        MpsFormatterList.Selected(MpsFormatterList.ListIndex) = True
                    End If

                    UpdateButtonStates()
                    InitDefaultFormatters()

                    RaiseEvent SettingsChanged()
                Catch ex As System.Exception
                    MsgBox(ex.Message, MsgBoxStyle.Information, MsgBoxTitle)
                End Try
            End If
        End If
    End Sub

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
     Handles btnAdd.Click
        Dim sName As String = ""
        Dim sTypeName As String = ""
        Dim ff As ICscFieldFormatter
        Dim bOK As Boolean = False

        ' Proposes a free default name; if "X" and "X1" already exist, the proposal is "X2".
        sName = GetUniqueFormatName(ctlFieldFormatter_lng.DefaultFormatName)

        ' The dialog is shown again only for a duplicate name; an empty name or a name with an
        ' underscore or a space ends the whole add.
        Do
            ff = dlgNewFormatter.DisplayNewFormatterDlg(Me, sName, sTypeName)

            ' A Nothing result ends the add without changing the project.
            If ff Is Nothing Then
                Exit Sub
            End If

            If Len(sName) = 0 Then
                MsgBox(ctlFieldFormatter_lng.EmptyFormatterName, MsgBoxStyle.OkOnly, MsgBoxTitle)
                Exit Sub
            End If

            If InStr(sName, "_") > 0 Or InStr(sName, " ") > 0 Then
                MsgBox(ctlFieldFormatter_lng.InvalidChars, MsgBoxStyle.OkOnly, MsgBoxTitle)
                Exit Sub
            End If

            If Not m_Project.FieldFormatters.ItemExists(sName) Then
                bOK = True
            Else
                MsgBox(String.Format(ctlFieldFormatter_lng.FormatterExists, sName), MsgBoxStyle.OkOnly, MsgBoxTitle)
            End If

        Loop While Not bOK

        ' The name is set only after validation, then the formatter is added and its row is
        ' selected so ShowCurrentProperties opens the new one.
        ff.Name = sName
        m_Project.FieldFormatters.Add(ff)

        Dim index = MpsFormatterList.AddItem(sName)
        MpsFormatterList.CellText(index, 1) = ff.TypeDisplayName
        MpsFormatterList.ItemDataString(index) = sName
        MpsFormatterList.ListIndex = index
        MpsFormatterList.Selected(index) = True
        UpdateButtonStates()
        InitDefaultFormatters()
        RaiseEvent SettingsChanged()

        ShowCurrentProperties()
    End Sub

    Private Sub btnProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
 Handles btnProperties.Click
        ShowCurrentProperties()
    End Sub

    Private Sub ShowCurrentProperties()
        Dim ff As ICscFieldFormatter
        Dim sItemData As String
        Dim lRes As Boolean = False

        ' The script window is hidden before any formatter dialog opens.
        m_Project.HideScriptWindow()

        If MpsFormatterList.ListIndex < 0 Then
            Exit Sub
        End If

        sItemData = MpsFormatterList.ItemDataString(MpsFormatterList.ListIndex)
        ff = m_Project.FieldFormatters.ItemByName(sItemData)
        ' The parent form is wrapped as the owner window for the dialogs.
        Dim metaWindow As Galtarix.Shared.WPF.Services.IMetaWindow = New Galtarix.Shared.WPF.Dialogs.MetaWindowWinForms(ParentForm)
        ' Dispatches on the TypeName string; a type not listed opens no dialog, so lRes stays
        ' False and no event is raised.
        Select Case ff.TypeName
            Case "AmountFormatter"
                lRes = dlgAmountFormatter.DisplayFormatterDlg(ff, m_Project, metaWindow)
            Case "DateFormatter"
                lRes = dlgDateFormatter.DisplayFormatterDlg(ff, m_Project, metaWindow)
            Case "PercentageFormatter"
                lRes = dlgPercentageFormatter.DisplayFormatterDlg(ff, m_Project, metaWindow)
            Case "NumberFormatter"
                lRes = dlgNumberFormatter.DisplayFormatterDlg(ff, m_Project, metaWindow)
            Case "ScriptFormatter"
                lRes = dlgScriptFormatter.DisplayFormatterDlg(ff, m_Project, metaWindow)
        End Select

        If lRes Then
            RaiseEvent SettingsChanged()
        End If

    End Sub

    ''' <summary>
    ''' Returns FormatName unchanged if it is free, otherwise the first FormatName followed by 1, 2,
    ''' 3 and so on that the project does not already use.
    ''' </summary>
    Private Function GetUniqueFormatName(ByVal FormatName As String) As String
        Dim sNewName As String
        Dim bExists As Boolean

        If Not m_Project.FieldFormatters.ItemExists(FormatName) Then
            GetUniqueFormatName = FormatName
            Exit Function
        Else
            Dim l As Integer = 1
            bExists = False
            Do
                sNewName = FormatName & l.ToString()
                l += 1

                bExists = m_Project.FieldFormatters.ItemExists(sNewName)

            Loop While bExists

            GetUniqueFormatName = sNewName
        End If

    End Function
End Class
