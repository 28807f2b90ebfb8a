' Lets the user edit per-class classification thresholds and a "use project thresholds only" flag
' for every class in a project. On load, the project's class tree is flattened depth first into
' m_classThresholdsItemsList. Each item in that list holds thresholds as whole percentages and its
' position in that first ordering. The list is bound to the grid: InitializeLayout builds five
' unbound columns, InitializeRow fills and enables each row's cells from the item and project
' settings, and edits or keyboard and mouse toggles write back into the same item and raise
' ClassThresholdsChanged. That event marks the dialog modified, and only btnClose then writes the
' values back to the project's classes as fractions. Cancel and Escape discard everything.
Imports Galtarix.Cascade.Project
Imports Infragistics.Win.UltraWinGrid
Imports Galtarix.Shared.modHelp
Imports Galtarix.Mailroom.Common.modMain
Imports Galtarix.ProjectBuilder.modMain

''' <summary>
''' Ermöglicht es Schwellenwerte pro Klasse zu vergeben, sowie das verwenden ausschlischlich nur
''' der Project Thresholds zu definieren.
''' </summary>
Public Class dlgClassLevelThresholds

#Region " Declarations "

#Region " Members "
    ''' <summary>
    ''' Guards InitializeGridLayout so its columns are added only once per binding; the
    ''' GridDataSource setter resets it before rebinding so the layout is built again.
    ''' </summary>
    Private m_bInitialized As Boolean = False
    ''' <summary>
    ''' Set once by the ClassThresholdsChanged handler; btnClose uses it to decide whether to save
    ''' and to return Yes instead of No.
    ''' </summary>
    Private m_bModified As Boolean = False
    ''' <summary>
    ''' True from Load until Shown, so grid_GotFocus does not activate the first class cell while
    ''' the dialog is still being built.
    ''' </summary>
    Private m_bLoading As Boolean = False
    ''' <summary>
    ''' Set by ClickCellButton and consumed on the next left MouseUp over a class cell, so the flag
    ''' toggle happens once per button click and not on plain clicks into the cell.
    ''' </summary>
    Private m_ClassCellButtonClicked As Boolean = False
    'Project path
    Private m_Project As CscProject
    'Language specific texts
    Private m_oResMgr As System.Resources.ResourceManager = _
        New System.Resources.ResourceManager("Galtarix.ProjectBuilder.dlgClassLevelThresholds_lng", _
        GetType(dlgClassLevelThresholds).Module.Assembly)

    ''' <summary>
    ''' Single list shared by the grid (as its data source), both sort methods, GridCellChange, the
    ''' toggle and the save loop; grid row index is used as the index into it.
    ''' </summary>
    Private m_classThresholdsItemsList As List(Of ClassLevelThresholdsItem) = New List(Of ClassLevelThresholdsItem)

#End Region

#Region " Constants "
    ''' <summary>
    ''' Keys of the unbound columns added in InitializeGridLayout; InitializeGridRow fills them by
    ''' hand from each row's list item.
    ''' </summary>
    Private Const COL_CLASS As String = "C1"
    Private Const COL_PROJECT_THRESHOLD_ONLY As String = "C2"
    Private Const COL_LAYOUT_THRESHOLD As String = "C3"
    Private Const COL_CONTENT_THRESHOLD As String = "C4"
    Private Const COL_TDS_THRESHOLD As String = "C5"

    ''' <summary>
    ''' Help context passed to ShowWebHelp by InternalShowHelp.
    ''' </summary>
    Private Const CONTEXTID_CLASS_LEVEL_THRESHOLDS As Integer = 35

#End Region


#End Region


    ''' <summary>
    ''' Raised after each edit and handled in this class only, by
    ''' dlgClassLevelThresholds_ClassThresholdsChanged.
    ''' </summary>
    Private Delegate Sub ClassThresholdsChangedEventHandler()

    Private Event ClassThresholdsChanged As ClassThresholdsChangedEventHandler


#Region " Main Methods "

    ''' <summary>
    ''' Only stores the project; the class list is not built until the Load event.
    ''' </summary>
    Public Sub New(ByVal project As CscProject)
        MyBase.New()
        InitializeComponent()
        m_Project = project
    End Sub

    ''' <summary>
    ''' Typed as Object, so callers cast it back to List(Of ClassLevelThresholdsItem) to reach the
    ''' items behind the rows.
    ''' </summary>
    Private Property GridDataSource() As Object
        Get
            Return grid.DataSource
        End Get
        Set(ByVal Value As Object)
            'Zuweisung des DataSource Wertes und aktualisierung des Grids.
            m_bInitialized = False
            grid.SuspendLayout()
            ' Clearing the source first makes the grid drop its old binding even when the same
            ' list instance is assigned again.
            grid.DataSource = Nothing
            grid.DataSource = Value
            grid.DataBind()
            grid.ResumeLayout()
        End Set
    End Property


    ''' <summary>
    ''' Builds the item list from the project's base classes, then binds it; the list must be
    ''' complete before binding because rows are filled from it.
    ''' </summary>
    Private Sub InitializeClassThresholdsDialog()

        'Eintragen der Projektklassen in die Klassen Basis Liste
        SetClassThresholdItemsList(m_Project.BaseClasses, 1)

        ' Set before the data source is assigned, so any alphabetical sort this triggers works on
        ' the freshly built list before the first binding.
        rbSortAlphabetically.Checked = True

        'Zuweisung der Datenquelle (Klassen Basis auf Projekt Ebene)
        GridDataSource = m_classThresholdsItemsList

        ' The following options only are only enabled if MLC is enabled
        rbSortAlphabetically.Enabled = m_Project.AutoXDocClassification
        ' Both sort options follow the project's AutoXDocClassification setting; when it is off,
        ' the user cannot change the order.
        rbSortByHierarchy.Enabled = rbSortAlphabetically.Enabled

    End Sub

    ''' <summary>
    ''' Depth-first pre-order walk: each class is added, then its subclasses recursively, with
    ''' siblings sorted first. Example: base classes B and A, A having child A1, gives A (id 0), A1
    ''' (id 1), B (id 2).
    ''' </summary>
    Private Sub SetClassThresholdItemsList(ByVal SubClasses As CscClasses, ByVal Level As Integer)
        'Lokale Variablen
        Dim I As Integer
        Dim objCurrentClass As CscClass
        Dim sortedList As New ArrayList

        'Alle Klassen dieser Ebene sammeln
        For I = 1 To SubClasses.Count
            sortedList.Add(SubClasses.Item(I))
        Next
        ' Siblings are ordered by the comparer from clsBenchmarkCommon before they are added,
        ' which fixes the hierarchy order later restored by SortByHierarchy.
        sortedList.Sort(New clsBenchmarkCommon.SortCscClassesAlphabetically)
        'Verarbeiten aller aufgefundenen Unterklassen
        For I = 0 To sortedList.Count - 1
            objCurrentClass = sortedList.Item(I)
            ' The stored fractions become whole percentages, e.g. 0.85 gives 85. The current list
            ' count, taken before the add, becomes the item's hierarchy id, so ids are unique and
            ' follow the depth-first order.
            m_classThresholdsItemsList.Add(New ClassLevelThresholdsItem( _
                                                      objCurrentClass.Name, _
                                                      objCurrentClass.UseProjectThresholdsOnly, _
                                                      Convert.ToInt32(objCurrentClass.MinClsConfidenceLayout * 100), _
                                                      Convert.ToInt32(objCurrentClass.MinClsConfidenceContent * 100), _
                                                      Convert.ToInt32(objCurrentClass.MinClsConfidenceTDS * 100), _
                                                      m_classThresholdsItemsList.Count(), objCurrentClass.ValidClassificationResult))

            'Rekursiver Aufruf um die Unterklassen zu bearbeiten
            SetClassThresholdItemsList(objCurrentClass.SubClasses, Level + 1)
        Next
    End Sub

    ''' <summary>
    ''' Hides whatever columns the grid created from the bound items, then adds the five keyed
    ''' columns whose cells InitializeGridRow fills; runs only once per binding because of
    ''' m_bInitialized.
    ''' </summary>
    Private Sub InitializeGridLayout(ByVal e As InitializeLayoutEventArgs)
        'Grid wurde bereits initialisiert
        If m_bInitialized Then Return

        Dim column As UltraGridColumn

        'Vorhandene Spalten ausblenden
        For Each col As UltraGridColumn In e.Layout.Bands(0).Columns
            col.Hidden = True
        Next

        'Default settings
        e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.AllowGroupBy = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.AllowGroupMoving = Infragistics.Win.UltraWinGrid.AllowGroupMoving.NotAllowed
        e.Layout.Override.AllowGroupSwapping = Infragistics.Win.UltraWinGrid.AllowGroupSwapping.NotAllowed
        e.Layout.Override.AllowColMoving = AllowColMoving.NotAllowed
        e.Layout.Override.AllowColSwapping = AllowColSwapping.NotAllowed
        e.Layout.Override.WrapHeaderText = Infragistics.Win.DefaultableBoolean.True

        'Spalte Klasse
        column = e.Layout.Bands(0).Columns.Add
        ' Edit-button column: the button shows only on the activated cell, and clicking it toggles
        ' the project-only flag via ClickCellButton and MouseUp rather than editing the name.
        column.Key = COL_CLASS
        column.Header.Caption = m_oResMgr.GetString("ColumnClassHeader")
        column.Header.ToolTipText = m_oResMgr.GetString("ColumnClassTooltip")
        column.Header.Appearance.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        column.Width = 80
        column.DataType = GetType(String)
        column.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        column.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        column.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.EditButton

        ' Vertical gradient colouring for the class cell button.
        column.CellButtonAppearance.BackColor = Color.FromArgb(251, 230, 148)
        column.CellButtonAppearance.BackColor2 = Color.FromArgb(238, 149, 21)
        column.CellButtonAppearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical

        'Spalte Nur Project Thresholdwerte verwenden
        column = e.Layout.Bands(0).Columns.Add
        column.Key = COL_PROJECT_THRESHOLD_ONLY
        column.Header.Caption = m_oResMgr.GetString("ColumnUseProjectThresholdOnlyHeader")
        column.Header.ToolTipText = m_oResMgr.GetString("ColumnUseProjectThresholdOnlyTooltip")
        column.Header.Appearance.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        column.Width = 50
        column.DataType = GetType(Boolean)
        ' Checkbox edits reach GridCellChange, which parses the cell text into the item's flag.
        column.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
        column.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Edit

        'Spalte Layout Schwellenwert
        column = e.Layout.Bands(0).Columns.Add
        column.Key = COL_LAYOUT_THRESHOLD
        column.Header.Caption = m_oResMgr.GetString("ColumnLayoutThresholdHeader")
        column.Header.ToolTipText = m_oResMgr.GetString("ColumnLayoutThresholdTooltip")
        column.Header.Appearance.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        column.Width = 50
        column.DataType = GetType(Integer)
        'Combobox im Grid
        column.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownValidate
        column.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        column.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Edit
        column.MinValue = 0
        column.MaxValue = 100
        ' Empty prompt character so blank positions show nothing while editing.
        column.PromptChar = String.Empty

        'Spalte Inhalt Schwellenwert
        column = e.Layout.Bands(0).Columns.Add
        column.Key = COL_CONTENT_THRESHOLD
        column.Header.Caption = m_oResMgr.GetString("ColumnContentThresholdHeader")
        column.Header.ToolTipText = m_oResMgr.GetString("ColumnContentThresholdTooltip")
        column.Header.Appearance.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        column.Width = 50
        column.DataType = GetType(Integer)
        'Combobox im Grid
        column.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownValidate
        column.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        column.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Edit
        column.MinValue = 0
        column.MaxValue = 100
        column.PromptChar = String.Empty

        'Spalte TDS Schwellenwert
        column = e.Layout.Bands(0).Columns.Add
        column.Key = COL_TDS_THRESHOLD
        column.Header.Caption = m_oResMgr.GetString("ColumnTDSThresholdHeader")
        column.Header.ToolTipText = m_oResMgr.GetString("ColumnTDSThresholdTooltip")
        column.Header.Appearance.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        column.Width = 50
        column.DataType = GetType(Integer)
        'Combobox im Grid
        column.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownValidate
        column.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        column.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Edit
        column.MinValue = 0
        column.MaxValue = 100
        column.PromptChar = String.Empty

        'Das Layout ist nun intialisiert, jetzt können die Zeilendaten geladen werden
        m_bInitialized = True

    End Sub

    ''' <summary>
    ''' Fills one row from its item and decides which cells can be edited. The class and flag cells
    ''' need AutoXDocClassification and a valid classification result. Threshold cells also need the
    ''' project-only flag cleared. TDS wins over layout and content: with a non-blank ADS import
    ''' path and ADS enabled, only TDS is editable; otherwise layout and content follow the
    ''' project's classification types.
    ''' </summary>
    Private Sub InitializeGridRow(ByVal e As InitializeRowEventArgs)

        ' Grid empty?
        If e.Row.ListObject Is Nothing Then
            Exit Sub
        End If

        Dim classThresholdItem As ClassLevelThresholdsItem = TryCast(e.Row.ListObject, ClassLevelThresholdsItem)

        Dim BOSEnable As Boolean = m_Project.AutoXDocClassification AndAlso classThresholdItem.ValidClassificationResult
        Dim ContentEnable As Boolean = BOSEnable AndAlso Not classThresholdItem.UseOnlyProjectThreshold
        Dim ADSEnable As Boolean = ContentEnable AndAlso m_Project.ADSImportPath.Trim().Length > 0 AndAlso m_Project.ADSEnabled
        Dim LayoutEnable As Boolean = ContentEnable AndAlso Not ADSEnable AndAlso m_Project.LayoutClassificationType <> CscLayoutClassificatonType.NoLayout
        Dim FormsEnable As Boolean = ContentEnable AndAlso Not ADSEnable AndAlso m_Project.ContentClassificationType <> CscContentClassificationType.NoContent

        With e.Row
            ' Values are copied from the item each time the row initializes, so refreshing with
            ' FireInitializeRow shows list changes and re-evaluates the enabling rules.
            .Cells.Item(COL_CLASS).Value = classThresholdItem.ClassName
            .Cells.Item(COL_PROJECT_THRESHOLD_ONLY).Value = classThresholdItem.UseOnlyProjectThreshold
            .Cells.Item(COL_LAYOUT_THRESHOLD).Value = classThresholdItem.LayoutThreshold
            .Cells.Item(COL_CONTENT_THRESHOLD).Value = classThresholdItem.ContentThreshold
            .Cells.Item(COL_TDS_THRESHOLD).Value = classThresholdItem.TDSThreshold

            If (BOSEnable) Then
                .Cells.Item(COL_PROJECT_THRESHOLD_ONLY).Activation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                .Cells.Item(COL_CLASS).Activation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
            Else
                .Cells.Item(COL_PROJECT_THRESHOLD_ONLY).Activation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                .Cells.Item(COL_CLASS).Activation = Infragistics.Win.UltraWinGrid.Activation.Disabled
            End If

            If (LayoutEnable) Then
                .Cells.Item(COL_LAYOUT_THRESHOLD).Activation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
            Else
                .Cells.Item(COL_LAYOUT_THRESHOLD).Activation = Infragistics.Win.UltraWinGrid.Activation.Disabled
            End If

            If (FormsEnable) Then
                .Cells.Item(COL_CONTENT_THRESHOLD).Activation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
            Else
                .Cells.Item(COL_CONTENT_THRESHOLD).Activation = Infragistics.Win.UltraWinGrid.Activation.Disabled
            End If

            If (ADSEnable) Then
                .Cells.Item(COL_TDS_THRESHOLD).Activation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
            Else
                .Cells.Item(COL_TDS_THRESHOLD).Activation = Infragistics.Win.UltraWinGrid.Activation.Disabled
            End If
        End With

    End Sub


    ''' <summary>
    ''' Writes a changed cell back to the item at the row's index in the bound list. The checkbox is
    ''' read from its text ("True"/"False"). Threshold cells are read from the column editor's
    ''' value. A DBNull editor value leaves the item unchanged, yet the row is still committed and
    ''' the change event still raised.
    ''' </summary>
    Private Sub GridCellChange(ByVal e As CellEventArgs)

        Dim value As Integer

        If e.Cell.Column.Key = COL_PROJECT_THRESHOLD_ONLY Then
            CType(GridDataSource, List(Of ClassLevelThresholdsItem)).Item(e.Cell.Row.Index).UseOnlyProjectThreshold = Boolean.Parse(e.Cell.Text)
        ElseIf e.Cell.Column.Editor.Value IsNot DBNull.Value Then
            value = CInt(e.Cell.Column.Editor.Value)
            If e.Cell.Column.Key = COL_LAYOUT_THRESHOLD Then
                CType(GridDataSource, List(Of ClassLevelThresholdsItem)).Item(e.Cell.Row.Index).LayoutThreshold = value
            ElseIf e.Cell.Column.Key = COL_CONTENT_THRESHOLD Then
                CType(GridDataSource, List(Of ClassLevelThresholdsItem)).Item(e.Cell.Row.Index).ContentThreshold = value
            ElseIf e.Cell.Column.Key = COL_TDS_THRESHOLD Then
                CType(GridDataSource, List(Of ClassLevelThresholdsItem)).Item(e.Cell.Row.Index).TDSThreshold = value
            End If
        End If

        ' Commits the row so the grid ends its pending edit on this row.
        e.Cell.Row.Update()

        ' Raised for every change call, even when nothing was stored, so the dialog can be marked
        ' modified without a real value change.
        RaiseEvent ClassThresholdsChanged()
    End Sub

    ''' <summary>
    ''' Copies every item back to the project class found by its name, turning percentages into
    ''' fractions, e.g. 85 / 100 gives 0.85. VB's / on integers yields a Double. Relies on each
    ''' item's name identifying exactly one class in the project.
    ''' </summary>
    Private Sub SaveClassesThresholdsChanges()

        Dim subClass As CscClass = Nothing

        For Each classLevelItem As ClassLevelThresholdsItem In m_classThresholdsItemsList
            subClass = m_Project.ClassByName(classLevelItem.ClassName)
            subClass.UseProjectThresholdsOnly = classLevelItem.UseOnlyProjectThreshold
            subClass.MinClsConfidenceLayout = Convert.ToDouble(classLevelItem.LayoutThreshold / 100)
            subClass.MinClsConfidenceContent = Convert.ToDouble(classLevelItem.ContentThreshold / 100)
            subClass.MinClsConfidenceTDS = Convert.ToDouble(classLevelItem.TDSThreshold / 100)
        Next

    End Sub

    ''' <summary>
    ''' Klassenschwellenwert Konfiguration Liste alphabetisch sortieren.
    ''' </summary>
    Private Sub SortGridItemsAlphabetically()
        ' CheckedChanged fires for both the button being checked and the one being cleared, so
        ' each sort runs only for the button that is now checked.
        If rbSortAlphabetically.Checked Then
            m_classThresholdsItemsList.Sort(New Comparison(Of ClassLevelThresholdsItem)(AddressOf ClassLevelThresholdsItem.SortAlphabetically))
            ' update the items in the grid
            grid.SuspendLayout()
            ' Rebinding redraws the rows in the list's new order; InitializeRow refills each row
            ' from its item.
            grid.DataBind()
            grid.ResumeLayout()

        End If
    End Sub

    ''' <summary>
    ''' Klassenschwellenwert Konfiguration Liste nach im Projekt definierter Hierarchie sortieren.
    ''' </summary>
    Private Sub SortGridItemsByHierarchy()
        If rbSortByHierarchy.Checked Then
            ' Hierarchy ids are the original depth-first positions, so sorting by them restores
            ' the order built in SetClassThresholdItemsList after an alphabetical sort.
            m_classThresholdsItemsList.Sort(New Comparison(Of ClassLevelThresholdsItem)(AddressOf ClassLevelThresholdsItem.SortByHierarchy))
            ' update the items in the grid
            grid.SuspendLayout()
            grid.DataBind()
            grid.ResumeLayout()
        End If
    End Sub

    ''' <summary>
    ''' Tab inside the grid: moves to the next cell, and if the active column did not change, treats
    ''' the grid as finished and moves focus to the next form control.
    ''' </summary>
    Private Function TriggerTabKey() As Boolean
        Dim currentColumnIndex As Integer
        If Not grid.ActiveCell Is Nothing Then
            currentColumnIndex = grid.ActiveCell.Column.Index
            grid.PerformAction(UltraGridAction.NextCellByTab, False, False)
            ' Comparing column indexes is how the end of the tab sequence is detected.
            If grid.ActiveCell.Column.Index.Equals(currentColumnIndex) Then
                ActivateNextControl()
            End If
        End If

    End Function

    ''' <summary>
    ''' Enter moves to the next editable cell, calling itself again to skip class cells. If the
    ''' column index stays the same, it wraps to the first row's project-only checkbox, e.g. Enter
    ''' in the last row's TDS cell lands back on row 0.
    ''' </summary>
    Private Sub ActivateNextEditableCell()
        If grid.ActiveCell Is Nothing Then Return
        Dim currentColumnIndex As Integer = grid.ActiveCell.Column.Index
        grid.PerformAction(UltraGridAction.NextCellByTab, False, False)
        If grid.ActiveCell.Column.Key = COL_CLASS Then
            ' avoid selecting class column
            ActivateNextEditableCell()
        ElseIf grid.ActiveCell.Column.Index.Equals(currentColumnIndex) Then
            ' next cell was not activated, so go to first row on first activatable column
            grid.Rows(0).Cells.Item(COL_PROJECT_THRESHOLD_ONLY).Activated = True
        End If
    End Sub

    ''' <summary>
    ''' Clears the cell's selection and activation first, then moves focus forward to the next tab
    ''' stop, including nested controls, wrapping at the end.
    ''' </summary>
    Private Sub ActivateNextControl()
        If Not grid.ActiveCell Is Nothing Then
            grid.ActiveCell.Selected = False
            grid.ActiveCell.Activated = False
        End If
        Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
    End Sub

    ''' <summary>
    ''' Space both switches edit mode and, when the class cell is active, flips the project-only
    ''' flag of that row.
    ''' </summary>
    Private Sub HandleSpaceKey()
        SetActiveCellEditMode()
        ' toggle isProjThreshold flag if class cell is active
        If grid.ActiveRow IsNot Nothing AndAlso grid.ActiveRow.Cells.Item(COL_CLASS).Activated Then
            ToggleProjThresholdCheckBoxCell()
        End If
    End Sub

    ''' <summary>
    ''' Because AndAlso binds tighter than OrElse, an active project-only cell always enters edit
    ''' mode, while threshold cells enter it only when not already editing; any other state leaves
    ''' edit mode.
    ''' </summary>
    Private Sub SetActiveCellEditMode()
        If Not grid.ActiveRow Is Nothing Then
            If grid.ActiveRow.Cells.Item(COL_PROJECT_THRESHOLD_ONLY).Activated OrElse _
                (grid.ActiveRow.Cells.Item(COL_LAYOUT_THRESHOLD).Activated Or _
                grid.ActiveRow.Cells.Item(COL_CONTENT_THRESHOLD).Activated Or _
                grid.ActiveRow.Cells.Item(COL_TDS_THRESHOLD).Activated) _
                AndAlso Not grid.ActiveCell.IsInEditMode Then
                ' toggle to edit mode
                grid.PerformAction(UltraGridAction.EnterEditMode)
            Else
                ' leave edit mode
                grid.PerformAction(UltraGridAction.ExitEditMode)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Toggle value in the project threshold only column of the currently selected row
    ''' </summary>
    Private Sub ToggleProjThresholdCheckBoxCell()
        If Not grid.ActiveRow Is Nothing AndAlso grid.ActiveRow.Cells.Item(COL_CLASS).Activated Then
            ' Inverts the flag shown in the checkbox cell, then refreshes the row through
            ' InitializeRow, which also re-enables or disables the threshold cells because they
            ' depend on this flag.
            CType(GridDataSource, List(Of ClassLevelThresholdsItem)).Item(grid.ActiveRow.Index).UseOnlyProjectThreshold = Not Boolean.Parse(grid.ActiveRow.Cells.Item(COL_PROJECT_THRESHOLD_ONLY).Text)
            grid.ActiveRow.Refresh(RefreshRow.FireInitializeRow)
            RaiseEvent ClassThresholdsChanged()
        End If
    End Sub

    ''' <summary>
    ''' Propagate the F1 help key to the OEM help window.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InternalShowHelp()
        ' Opens the web help for this dialog's context, taking registry section and message box
        ' title from m_IOEM.
        ShowWebHelp(CONTEXTID_CLASS_LEVEL_THRESHOLDS, "ProjectBuilder", Galtarix.Mailroom.Common.modMain.GetWebHelpRegistryPath(m_IOEM.RegSection), "HelpRootPath", m_IOEM.MsgBoxTitle)
    End Sub

    ''' <summary>
    ''' Returns No and closes without calling SaveClassesThresholdsChanges, so all edits held in the
    ''' item list are dropped.
    ''' </summary>
    Private Sub CancelChanges()
        Me.DialogResult = Windows.Forms.DialogResult.No
        Me.Close()
    End Sub


#End Region

#Region " Eventhandlers "

    ''' <summary>
    ''' The loading flag must be set before the grid is bound so grid_GotFocus ignores focus during
    ''' construction.
    ''' </summary>
    Private Sub dlgClassLevelThresholds_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'Dialog wird gerade generiert, daher soll das Grid keine  Ereignisse feuern
        m_bLoading = True
        InitializeClassThresholdsDialog()
    End Sub

    ''' <summary>
    ''' Loading is over, so focus into the grid may now activate its first class cell.
    ''' </summary>
    Private Sub dlgClassLevelThresholds_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        'Dialog ist fertig generiert
        m_bLoading = False
        rbSortAlphabetically.Focus()
    End Sub

    ''' <summary>
    ''' F1 opens help and Escape cancels, the same as the Help and Cancel buttons.
    ''' </summary>
    Private Sub dlgClassLevelThresholds_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Windows.Forms.Keys.F1 Then
            InternalShowHelp()
        ElseIf e.KeyCode = Windows.Forms.Keys.Escape Then
            CancelChanges()
        End If
    End Sub

    ''' <summary>
    ''' Delegates to InitializeGridLayout, which ignores repeated calls until the data source is
    ''' reassigned.
    ''' </summary>
    Private Sub grid_InitializeLayout(ByVal sender As Object, ByVal e As InitializeLayoutEventArgs) Handles grid.InitializeLayout
        InitializeGridLayout(e)
    End Sub

    Private Sub grid_InitializeRow(ByVal sender As Object, ByVal e As InitializeRowEventArgs) Handles grid.InitializeRow
        InitializeGridRow(e)
    End Sub

    ''' <summary>
    ''' Every cell change goes through GridCellChange to keep the item list in step with the grid.
    ''' </summary>
    Private Sub grid_CellChange(ByVal sender As Object, ByVal e As CellEventArgs) Handles grid.CellChange
        GridCellChange(e)
    End Sub

    ''' <summary>
    ''' Ctrl+Tab must be tested before plain Tab because its KeyCode is also Tab; Handled stops the
    ''' grid's own tab handling in both cases.
    ''' </summary>
    Private Sub grid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grid.KeyDown

        If (e.KeyCode = Keys.Enter) Then
            ActivateNextEditableCell()
        ElseIf (e.KeyCode = Keys.Space) Then
            HandleSpaceKey()
        ElseIf (e.KeyData = (Keys.Tab Or Keys.Control)) Then
            e.Handled = True
            ' when ctrl+tab is presssed
            ActivateNextControl()
        ElseIf (e.KeyCode = Keys.Tab) Then
            e.Handled = True
            ' when tab is presssed
            TriggerTabKey()
        End If

    End Sub

    ''' <summary>
    ''' Activates the first row's class cell on focus, unless still loading, the grid is empty, or
    ''' that cell is disabled.
    ''' </summary>
    Private Sub grid_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles grid.GotFocus
        If Not m_bLoading AndAlso grid.Rows.Count > 0 AndAlso grid.Rows(0).Cells.Item(COL_CLASS).Activation <> Activation.Disabled Then
            grid.Rows(0).Cells.Item(COL_CLASS).Activated = True
        End If
    End Sub

    Private Sub grid_ClickCellButton(ByVal sender As Object, ByVal e As CellEventArgs) Handles grid.ClickCellButton
        m_ClassCellButtonClicked = True
    End Sub

    ''' <summary>
    ''' Only a left click following a cell-button click on a class cell toggles the flag; the flag
    ''' is then reset so the next click needs a new button press.
    ''' </summary>
    Private Sub grid_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles grid.MouseUp
        If e.Button = MouseButtons.Left AndAlso Not grid.ActiveCell Is Nothing AndAlso _
            grid.ActiveCell.Column.Key = COL_CLASS AndAlso m_ClassCellButtonClicked Then
            ToggleProjThresholdCheckBoxCell()
            m_ClassCellButtonClicked = False
        End If
    End Sub

    ''' <summary>
    ''' Yes tells the caller that changes were written to the project; No means none were made.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        If m_bModified Then
            'Änderungen speichern
            SaveClassesThresholdsChanges()
            'Rückgabewert für aufrufende Funktion (=Änderungen wurden vorgenommen)
            Me.DialogResult = Windows.Forms.DialogResult.Yes
        Else
            'Rückgabewert für aufrufende Funktion (=keine Änderungen wurden vorgenommen)
            Me.DialogResult = Windows.Forms.DialogResult.No
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        CancelChanges()
    End Sub

    Private Sub rbSortAlphabetically_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSortAlphabetically.CheckedChanged
        SortGridItemsAlphabetically()
    End Sub

    Private Sub rbSortByHierarchy_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSortByHierarchy.CheckedChanged
        SortGridItemsByHierarchy()
    End Sub

    ''' <summary>
    ''' Appends "*" to the title only on the first change, so repeated edits do not add more stars.
    ''' </summary>
    Private Sub dlgClassLevelThresholds_ClassThresholdsChanged() Handles Me.ClassThresholdsChanged
        If Not m_bModified Then
            m_bModified = True
            Text = Text + "*"
        End If
    End Sub


#End Region

    ''' <summary>
    ''' Same help as the F1 key.
    ''' </summary>
    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    ''' <summary>
    ''' Editable copy of one class's settings, bound as a grid row; thresholds are held as whole
    ''' percentages and written back only on save.
    ''' </summary>
    Friend Class ClassLevelThresholdsItem
        'Member
        Private m_className As String
        Private m_useOnlyProjectThreshold As Boolean
        Private m_layoutThreshold As Integer
        Private m_contentThreshold As Integer
        Private m_tdsThreshold As Integer
        ''' <summary>
        ''' Position in the depth-first list when the list was built; used only to restore that
        ''' order.
        ''' </summary>
        Private m_classHierarchyId As Integer
        ''' <summary>
        ''' Copied from the class; InitializeGridRow disables all editing of the row when it is
        ''' False.
        ''' </summary>
        Private m_validClassificationResult As Boolean

        ''' <summary>
        ''' The constructor of class ClassLevelThresholdsItem. 
        ''' </summary>
        ''' <remarks></remarks>
        Friend Sub New(ByVal className As String, ByVal useOnlyProjectThreshold As Boolean, ByVal layoutThreshold As Integer, ByVal contentThreshold As Integer, ByVal tdsThreshold As Integer, ByVal classHierarchyId As Integer, _
                       ByVal validClassificationResult As Boolean)
            m_className = className
            m_useOnlyProjectThreshold = useOnlyProjectThreshold
            m_layoutThreshold = layoutThreshold
            m_contentThreshold = contentThreshold
            m_tdsThreshold = tdsThreshold
            m_classHierarchyId = classHierarchyId
            m_validClassificationResult = validClassificationResult

        End Sub

        ''' <summary>
        ''' Compare the class name with the class name of another item.
        ''' </summary>
        Friend Shared Function SortAlphabetically(ByVal item1 As ClassLevelThresholdsItem, ByVal item2 As ClassLevelThresholdsItem) As Integer

            ' String.CompareTo compares by the current culture.
            Return item1.ClassName.CompareTo(item2.ClassName)

        End Function

        ''' <summary>
        ''' Compare the class hierarchy id with the class hierarchy id of another item.
        ''' </summary>
        Friend Shared Function SortByHierarchy(ByVal item1 As ClassLevelThresholdsItem, ByVal item2 As ClassLevelThresholdsItem) As Integer

            ' Ids are unique, so this ordering has no ties and gives one fixed order.
            Return item1.ClassHierarchyId.CompareTo(item2.ClassHierarchyId)

        End Function

        ''' <summary>
        ''' Zugriff auf den Klassennamen.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Friend ReadOnly Property ClassName() As String
            Get
                Return m_className
            End Get
        End Property

        ''' <summary>
        ''' Zugriff auf das Flag "nur Projekt Schwellenwerte verwenden".
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Friend Property UseOnlyProjectThreshold() As Boolean
            Get
                Return m_useOnlyProjectThreshold
            End Get
            Set(ByVal value As Boolean)
                m_useOnlyProjectThreshold = value
            End Set
        End Property

        ''' <summary>
        ''' Zugriff auf den LayoutThreshold Wert.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        Friend Property LayoutThreshold() As Integer
            Get
                Return m_layoutThreshold
            End Get
            Set(ByVal value As Integer)
                m_layoutThreshold = value
            End Set
        End Property

        ''' <summary>
        ''' Zugriff auf den ContentThreshold Wert.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        Friend Property ContentThreshold() As Integer
            Get
                Return m_contentThreshold
            End Get
            Set(ByVal value As Integer)
                m_contentThreshold = value
            End Set
        End Property

        ''' <summary>
        ''' Zugriff auf den TDSThreshold Wert.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        Friend Property TDSThreshold() As Integer
            Get
                Return m_tdsThreshold
            End Get
            Set(ByVal value As Integer)
                m_tdsThreshold = value
            End Set
        End Property

        ''' <summary>
        ''' Zugriff auf den bei der Initialisierung der ClassList vergebenen KlassenHierarchy_Id.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        Friend Property ClassHierarchyId() As Integer
            Get
                Return m_classHierarchyId
            End Get
            Set(ByVal value As Integer)
                m_classHierarchyId = value
            End Set
        End Property

        Friend Property ValidClassificationResult() As Boolean
            Get
                Return m_validClassificationResult
            End Get
            Set(ByVal value As Boolean)
                m_validClassificationResult = value
            End Set
        End Property

    End Class
End Class
