' Implements a modal dialog for editing the display names of a set of column headers in a
' two-column grid. Execute hands the form a clone of the caller's headers and swaps the caller's
' reference for the saved clone only when the dialog ends with OK after a change. On load the form
' restores its window geometry from the registry, binds an empty DataSet to the grid and fills one
' row per header. Grid edits and the translations dialog both write into the clone's headers and
' raise Modified. On close the form commits any pending cell edit, asks for confirmation when
' there are unconfirmed changes, then stores its geometry and the name column's width.
Option Explicit On
Option Strict On

Imports Galtarix.Cascade.Image
Imports Galtarix.OEM
Imports Infragistics.Win.UltraWinGrid
Imports Galtarix.Transformation.Shared

Public Class frmColumnHeaders

#Region "Local Constants"

    'file scope constants

    Const REG_SECTIONSETTINGS = "Settings"
    Const REG_DIALOGNAME = "ValidationDesign.ColumnHeaders"
    ''' <summary>
    ''' Column positions shared by the grid band and the InitRow array, so they must match the order
    ''' in which InitTree adds the table columns.
    ''' </summary>
    Const COLHEADERNAME = 0
    Const COLDISPLAYNAME = 1
    ''' <summary>
    ''' Name of the single DataTable that InitTree creates and DisplayList fills.
    ''' </summary>
    Const DATATABLE = "Table"
#End Region

    'attributes
    Private _ok As Boolean = False

    'form class properties
    Public Property ColumnHeadersObject() As Galtarix.Validation.Design.ColumnHeaders
        Get
            Return _ColumnHeadersObject
        End Get

        Set(ByVal Value As Galtarix.Validation.Design.ColumnHeaders)
            _ColumnHeadersObject = Value
        End Set

    End Property

    ''' <summary>
    ''' Raised by every committed cell edit and every accepted translation; Execute saves only when
    ''' this is True.
    ''' </summary>
    Public Property Modified() As Boolean
        Get
            Return _Modified
        End Get

        Set(ByVal Value As Boolean)
            _Modified = Value
        End Set

    End Property

#Region "Public Class Methods"

    ''' <summary>
    ''' The form edits a clone, so closing without OK leaves the caller's object untouched. When the
    ''' dialog returns OK and the clone was modified, inputObject is replaced by the result of the
    ''' clone's Save(). When it returns OK with no edits, the original reference is kept.
    ''' </summary>
    Public Shared Sub Execute(ByRef inputObject As Galtarix.Validation.Design.ColumnHeaders)
        Dim frm As New frmColumnHeaders
        Dim bsave As Boolean

        frm.ColumnHeadersObject = inputObject.GetClone()
        ' AndAlso means Modified is read only when the dialog result is OK.
        bsave = (frm.ShowDialog = Windows.Forms.DialogResult.OK) AndAlso frm.Modified
        If bsave Then
            inputObject = frm.ColumnHeadersObject.Save()
        End If
        frm.Dispose()
    End Sub

#End Region

#Region "Form Event Handlers"

    Private Sub frmColumnHeaders_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Ctrl+T opens translations for the active row. Escape closes through FormClosing, so
        ' unconfirmed changes still trigger the prompt.
        If (e.KeyCode = Keys.T And e.Control = True) Then
            OnTranslations()
        ElseIf (e.KeyCode = Keys.Escape) Then
            Me.Close()
        End If

    End Sub
    ''' <summary>
    ''' InitTree must run before DisplayList, because DisplayList casts Grid.DataSource to the
    ''' DataSet that InitTree creates.
    ''' </summary>
    Private Sub frmColumnHeaders_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InternalLoadUserSettings()

        'Update tool captions and tooltips with custom strings
        UltraToolbarsManager1.Tools("Translations").SharedProps.Caption = My.Resources.frmColumnHeaders_lng.TOOL_Translations
        UltraToolbarsManager1.Tools("Translations").SharedProps.ToolTipText = My.Resources.frmColumnHeaders_lng.TOOLTIP_Translations

        'Init tree
        InitTree()

        'Display column header list
        DisplayList()

        Me.Text = My.Resources.frmColumnHeaders_lng.Title

    End Sub
    Private Sub frmColumnHeaders_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Edit grid modifications are committed on focus lost
        If Grid.ActiveCell IsNot Nothing AndAlso Grid.ActiveCell.IsInEditMode Then
            ' Leaving edit mode fires BeforeExitEditMode, which copies the pending text into the
            ' header and sets Modified before the checks below.
            Grid.PerformAction(UltraGridAction.ExitEditMode, False, False)
        End If

        ' _ok is set only by the OK button. Cancel, Escape or the window close box with changes
        ' pending show the question, and any answer other than OK cancels the close.
        If _ok = False Then
            If _Modified Then
                Dim rsp As DialogResult = MessageBox.Show(My.Resources.frmColumnHeaders_lng.QuestionSave, _oem.MsgBoxTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
                If rsp <> Windows.Forms.DialogResult.OK Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If

        ' Reached only when the close goes ahead, so geometry is not stored when the user stays in
        ' the dialog.
        InternalSaveUserSettings()

    End Sub
    Private Sub btnOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOk.Click
        _ok = True
        ' Setting DialogResult gives Execute its OK result after ShowDialog returns.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
    Private Sub UltraToolbarsManager1_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick

        Select Case e.Tool.Key

            Case "Translations"
                OnTranslations()

        End Select

    End Sub

#End Region

#Region "Grid Events"

    ''' <summary>
    ''' The cell button sits on the display name column. The active cell's current text is copied
    ''' into the header before the translations dialog opens.
    ''' </summary>
    Private Sub Grid_ClickCellButton(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles Grid.ClickCellButton

        ' Rows are matched to headers by the name in column 0, which is used as the ColumnHeaders
        ' lookup key.
        Dim sColName As String = e.Cell.Row.Cells(COLHEADERNAME).Text
        Dim objColumnHeader As Galtarix.Validation.Design.ColumnHeader = ColumnHeadersObject.ColumnHeaders(sColName)

        objColumnHeader.DisplayName = Grid.ActiveCell.Text

        ShowTranslations(e.Cell.Row)

    End Sub
    Private Sub Grid_DoubleClickRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles Grid.DoubleClickRow
        ShowTranslations(e.Row)
    End Sub

    ''' <summary>
    ''' Passes the header's Localizations object to dlgLocalizations.Start together with the project
    ''' and localized captions. When Start returns True, the Default of that same object, read after
    ''' the dialog, becomes both the grid cell value and the header's DisplayName, and Modified is
    ''' raised.
    ''' </summary>
    Private Sub ShowTranslations(ByVal row As Infragistics.Win.UltraWinGrid.UltraGridRow)

        Dim sColName As String = row.Cells(COLHEADERNAME).Text
        Dim objColumnHeader As Galtarix.Validation.Design.ColumnHeader = ColumnHeadersObject.ColumnHeaders(sColName)
        Dim localizations As Galtarix.Cascade.Project.CscLocalizations

        localizations = objColumnHeader.Localizations

        Dim strTitle As String = String.Format(My.Resources.frmColumnHeaders_lng.Title_Localizations, sColName)
        Dim strLabel As String = My.Resources.frmColumnHeaders_lng.Localizations_Label_Property

        Dim dlg As New Galtarix.Mailroom.Common.dlgLocalizations

        Dim bRet As Boolean = dlg.Start(Me, ColumnHeadersObject.CscProject, localizations, _oem.MsgBoxTitle, strTitle, strLabel)

        If bRet Then
            row.Cells(COLDISPLAYNAME).Value = localizations.Default
            ColumnHeadersObject.ColumnHeaders(sColName).DisplayName = localizations.Default
            Modified = True
        End If

        dlg.Dispose()

    End Sub
    ''' <summary>
    ''' A cancelled edit, such as one abandoned with Escape, changes nothing. Otherwise the cell
    ''' text is written to the header and Modified is set, even when the text is unchanged.
    ''' </summary>
    Private Sub Grid_BeforeExitEditMode(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeExitEditModeEventArgs) Handles Grid.BeforeExitEditMode
        If e.CancellingEditOperation = True Then
            Exit Sub
        End If

        Dim sColName As String = Grid.ActiveCell.Row.Cells(COLHEADERNAME).Text
        Dim objColumnHeader As Galtarix.Validation.Design.ColumnHeader = ColumnHeadersObject.ColumnHeaders(sColName)

        objColumnHeader.DisplayName = Grid.ActiveCell.Text
        Modified = True

    End Sub
    ''' <summary>
    ''' The name column is read-only. The display name column is editable and shows a button with
    ''' the first image in ImageList1.
    ''' </summary>
    Private Sub Grid_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles Grid.InitializeLayout

        e.Layout.Bands(0).Columns(COLHEADERNAME).CellActivation = Activation.NoEdit
        e.Layout.Bands(0).Columns(COLDISPLAYNAME).CellActivation = Activation.AllowEdit
        e.Layout.Bands(0).Columns(COLDISPLAYNAME).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.EditButton
        e.Layout.Bands(0).Columns(COLDISPLAYNAME).CellButtonAppearance.Image = ImageList1.Images(0)

        ' The stored name column width defaults to "0", and only a positive width is applied, so
        ' without a stored value the default layout stays.
        Dim nw As Integer = CInt(Registry.RegistryAccessor.Instance().GetValue("SOFTWARE\Galtarix\Transformation\4.0\\" & REG_SECTIONSETTINGS, REG_DIALOGNAME & ".ColKey", "0"))
        If nw > 0 Then
            e.Layout.Bands(0).Columns(COLHEADERNAME).Width = nw
            e.Layout.Bands(0).Columns(COLHEADERNAME).Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
        End If

    End Sub
    ''' <summary>
    ''' F2 activates the active cell, or the display name cell of the active row. Delete is
    ''' swallowed unless a cell is in edit mode.
    ''' </summary>
    Private Sub Grid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Grid.KeyDown

        If (e.KeyCode = Keys.F2) Then
            If Grid.ActiveRow IsNot Nothing Then
                If Grid.ActiveCell IsNot Nothing Then
                    Grid.ActiveCell.Activate()
                Else
                    Grid.ActiveRow.Cells(COLDISPLAYNAME).Activate()
                End If
            End If

        ElseIf (e.KeyCode = Keys.Delete) Then
            If Grid.ActiveCell Is Nothing OrElse Grid.ActiveCell.IsInEditMode = False Then
                e.Handled = True
            End If

        End If

    End Sub
    ''' <summary>
    ''' Enter commits the edit, which runs BeforeExitEditMode. Any other key except Escape puts the
    ''' active cell into edit mode.
    ''' </summary>
    Private Sub Grid_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Grid.KeyPress
        If Grid.ActiveCell IsNot Nothing Then
            If e.KeyChar = Chr(Keys.Return) Then
                Grid.PerformAction(UltraGridAction.ExitEditMode, False, False)
            ElseIf e.KeyChar <> Chr(Keys.Escape) Then
                Grid.PerformAction(UltraGridAction.EnterEditMode, False, False)
            End If
        End If
    End Sub

#End Region

#Region "Internal User Settings"

    ''' <summary>
    ''' The keys default to "-1", and only positive values are applied, so a stored X or Y of 0 is
    ''' not restored. The .Height value goes to w and .Width to h, so stored Width 600 and Height
    ''' 400 give Size(600, 400).
    ''' </summary>
    Private Sub InternalLoadUserSettings()
        Dim x As Integer = CInt(Registry.RegistryAccessor.Instance().GetValue("SOFTWARE\Galtarix\Transformation\4.0\\" & REG_SECTIONSETTINGS, REG_DIALOGNAME & ".XPos", "-1"))
        Dim y As Integer = CInt(Registry.RegistryAccessor.Instance().GetValue("SOFTWARE\Galtarix\Transformation\4.0\\" & REG_SECTIONSETTINGS, REG_DIALOGNAME & ".YPos", "-1"))
        Dim w As Integer = CInt(Registry.RegistryAccessor.Instance().GetValue("SOFTWARE\Galtarix\Transformation\4.0\\" & REG_SECTIONSETTINGS, REG_DIALOGNAME & ".Height", "-1"))
        Dim h As Integer = CInt(Registry.RegistryAccessor.Instance().GetValue("SOFTWARE\Galtarix\Transformation\4.0\\" & REG_SECTIONSETTINGS, REG_DIALOGNAME & ".Width", "-1"))

        If x > 0 And y > 0 Then
            Me.Location = New Point(x, y)
        End If

        If w > 0 And h > 0 Then
            Me.Size = New Size(h, w)
        End If

    End Sub
    ''' <summary>
    ''' Writes the keys that InternalLoadUserSettings and Grid_InitializeLayout read back, all as
    ''' strings.
    ''' </summary>
    Private Sub InternalSaveUserSettings()
        Registry.RegistryAccessor.Instance().SetValue("SOFTWARE\Galtarix\Transformation\4.0\\" & REG_SECTIONSETTINGS, REG_DIALOGNAME & ".XPos", CStr(Me.Location.X))
        Registry.RegistryAccessor.Instance().SetValue("SOFTWARE\Galtarix\Transformation\4.0\\" & REG_SECTIONSETTINGS, REG_DIALOGNAME & ".YPos", CStr(Me.Location.Y))
        Registry.RegistryAccessor.Instance().SetValue("SOFTWARE\Galtarix\Transformation\4.0\\" & REG_SECTIONSETTINGS, REG_DIALOGNAME & ".Height", CStr(Me.Size.Height))
        Registry.RegistryAccessor.Instance().SetValue("SOFTWARE\Galtarix\Transformation\4.0\\" & REG_SECTIONSETTINGS, REG_DIALOGNAME & ".Width", CStr(Me.Size.Width))
        Registry.RegistryAccessor.Instance().SetValue("SOFTWARE\Galtarix\Transformation\4.0\\" & REG_SECTIONSETTINGS, REG_DIALOGNAME & ".ColKey", CStr(Grid.DisplayLayout.Bands(0).Columns(COLHEADERNAME).Width))
    End Sub

#End Region

#Region "Local Functions"

    ''' <summary>
    ''' Builds a DataSet with one table whose two columns are titled from localized resources, and
    ''' binds it to the grid.
    ''' </summary>
    Private Sub InitTree()

        Dim dts As New DataSet
        dts.Tables.Add(DATATABLE)

        With dts.Tables(DATATABLE).Columns
            .Add(My.Resources.frmColumnHeaders_lng.ColName)
            .Add(My.Resources.frmColumnHeaders_lng.ColValue)
        End With

        Grid.DataSource = dts

    End Sub
    ''' <summary>
    ''' Clears the DataSet and adds one row per header, in the enumeration order of ColumnHeaders;
    ''' with no headers the grid is left empty. Each row holds the header's Name and its
    ''' Localizations.Default.
    ''' </summary>
    Private Sub DisplayList()

        Dim dts As DataSet = DirectCast(Grid.DataSource, DataSet)
        Dim rws As DataRowCollection = dts.Tables(DATATABLE).Rows

        ' BeginUpdate and EndUpdate suppress grid repainting while the rows are rebuilt.
        Grid.BeginUpdate()
        dts.Clear()

        For i As Integer = 0 To Me.ColumnHeadersObject.ColumnHeaders.Count - 1
            ' Each element is a key/value pair, and only its Value, the ColumnHeader, is used.
            Dim nextElement = ColumnHeadersObject.ColumnHeaders.ElementAt(i)
            Dim ch As ColumnHeader = nextElement.Value
            Dim t As String() = InitRow(ch.Name, ch.Localizations.Default)
            rws.Add(t)
        Next

        Grid.EndUpdate()

        Grid.UpdateData()

    End Sub
    ''' <summary>
    ''' Does nothing when no row is active.
    ''' </summary>
    Private Sub OnTranslations()
        If Grid.ActiveRow IsNot Nothing Then
            ShowTranslations(Grid.ActiveRow)
        End If
    End Sub
    ''' <summary>
    ''' Dim row(1) gives a two-element array filled at the COLHEADERNAME and COLDISPLAYNAME indexes,
    ''' so the values line up with the table's column order.
    ''' </summary>
    Private Shared Function InitRow(ByVal name As String, ByVal displayName As String) As String()
        Dim row(1) As String
        row(COLHEADERNAME) = name
        row(COLDISPLAYNAME) = displayName
        Return row
    End Function

#End Region

    ''' <summary>
    ''' Empty handler. Cell changes are handled in BeforeExitEditMode and ShowTranslations.
    ''' </summary>
    Private Sub Grid_AfterCellUpdate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles Grid.AfterCellUpdate

    End Sub

    ''' <summary>
    ''' Clone handed in by Execute, and the object that every grid edit writes into.
    ''' </summary>
    Private _ColumnHeadersObject As Galtarix.Validation.Design.ColumnHeaders
    Private _Modified As Boolean
End Class
