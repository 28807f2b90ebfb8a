' A design-surface control that previews a validation table as a read-only grid and copies its own
' position and size back into the validation-table object. SetProject and SetValidationTable must
' be called before the control loads, because the Load handler runs DisplayTable, which reads both
' fields. DisplayTable builds a DataTable from the project's table model and binds it to the grid.
' The location, size and save handlers write the control's geometry back, removing the parent
' panel's scroll offset so stored coordinates refer to unscrolled content.
Imports Infragistics.Win.UltraWinGrid

Public Class ValGrid
    Inherits ValItem

    Private _cscValidationTable As Galtarix.Cascade.Project.CscValidationTable
    Private _cscProject As Galtarix.Cascade.Project.CscProject

    Public Overrides Property Anchor() As AnchorStyles
        Get
            Return MyBase.Anchor
        End Get
        Set(ByVal value As AnchorStyles)
            MyBase.Anchor = value
        End Set
    End Property

    Private Sub ctlGrid_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        DisplayTable()
    End Sub
    Public Sub DisplayTable()

        Dim dtTisData As DataTable = New DataTable()
        ' With no table model named, the preview is one read-only column whose header is a
        ' localized message containing the field name.
        If _cscValidationTable.TableModelName = "" Then
            dtTisData.Columns.Add(String.Format(My.Resources.ValGrid_lng.NoTableModel, _cscValidationTable.FieldName))
            dtTisData.Columns(0).ReadOnly = True
            UltraGrid1.DataSource = dtTisData
        Else
            Dim cscGlobalColumn As Galtarix.Cascade.Project.CscGlobalColumn
            Dim cscTableModel As Galtarix.Cascade.Project.CscTableModel
            cscTableModel = _cscProject.TableModels.ItemByName(_cscValidationTable.TableModelName)
            ' Holds one sample value per model column; the same array is added three times below,
            ' giving three identical placeholder rows.
            Dim rowData(cscTableModel.ModelColumns.Count - 1) As Object
            Dim GlobalColumnId As Integer
            Dim dtgcs As System.Data.DataRowCollection = dtTisData.Rows
            ' DataTable column x matches ModelColumns index x; the width and visibility loops
            ' below rely on this order to map grid columns back to model columns.
            For x As Integer = 0 To cscTableModel.ModelColumns.Count - 1
                GlobalColumnID = cscTableModel.ModelColumns.ItemByIndex(x).GlobalColumnID
                cscGlobalColumn = _cscProject.GlobalColumns.ItemByID(GlobalColumnID)

                dtTisData.Columns.Add(cscGlobalColumn.DisplayNameLocalizations.GetLocalization(_cscProject.ActiveLanguage, True))
                dtTisData.Columns(x).ReadOnly = True
                ' Edit-style columns become Boolean with value True, so the grid shows a checked
                ' box; all other columns show empty text.
                If _cscValidationTable.ValidationTableColumns.ItemByID(GlobalColumnID).ColumnStyle = Galtarix.Cascade.Project.CscValidationTableColumnStyle.ctsEdit Then
                    dtTisData.Columns(x).DataType = GetType(System.Boolean)
                    rowData(x) = CObj(True)
                Else
                    dtTisData.Columns(x).DataType = GetType(System.String)
                    rowData(x) = CObj("")
                End If
            Next
            dtgcs.Add(rowData)
            dtgcs.Add(rowData)
            dtgcs.Add(rowData)

            UltraGrid1.DataSource = dtTisData
            ' Without auto-fit, each column takes the ColumnWidth stored on its validation column,
            ' found through the model column's global column ID.
            If _cscValidationTable.AutoFittingColumns = False Then
                UltraGrid1.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
                For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In UltraGrid1.DisplayLayout.Bands(0).Columns
                    Dim gcID As Integer = cscTableModel.ModelColumns.ItemByIndex(col.Index).GlobalColumnID
                    col.Width = _cscValidationTable.ValidationTableColumns.ItemByID(gcID).ColumnWidth
                Next
            Else
                ' Every column starts at 80 and the grid then resizes all columns to fill its
                ' width.
                UltraGrid1.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In UltraGrid1.DisplayLayout.Bands(0).Columns
                    col.Width = 80

                Next
            End If

            For x As Integer = 0 To cscTableModel.ModelColumns.Count - 1
                Dim modelColumn As Galtarix.Cascade.Project.CscModelColumn
                modelColumn = cscTableModel.ModelColumns.ItemByIndex(x)

                UltraGrid1.DisplayLayout.Bands(0).Columns(x).Hidden = Not modelColumn.Visible
            Next
        End If
    End Sub

    Public Overrides Sub SetDimensions()

        ' The parent must be a Panel or the CType fails. AutoScrollPosition is negative when
        ' scrolled, so with Top 50 and the panel scrolled down 100 (Y = -100) the stored Top is
        ' 150.
        If (_cscValidationTable Is Nothing Or Me.Parent Is Nothing) Then Exit Sub

        _cscValidationTable.Left = Me.Left - CType(Me.Parent, Panel).AutoScrollPosition.X
        _cscValidationTable.Top = Me.Top - CType(Me.Parent, Panel).AutoScrollPosition.Y

    End Sub

    ''' <summary>
    ''' Stores geometry relative to the panel: with panel width 600 and control width 400, RightGap
    ''' is 200. FireModified then reports the change.
    ''' </summary>
    Public Overrides Sub SaveDimensions(ByVal scrollX As Integer, ByVal scrollY As Integer, ByVal panelWidth As Integer, ByVal panelHeight As Integer)

        _cscValidationTable.Left = Me.Left - scrollX
        _cscValidationTable.Top = Me.Top - scrollY
        _cscValidationTable.Width = Me.Width
        _cscValidationTable.Height = Me.Height
        _cscValidationTable.RightGap = panelWidth - Me.Width
        _cscValidationTable.BottomGap = panelHeight - Me.Height

        FireModified()

    End Sub


    Public Sub SetProject(ByVal cscProject As Galtarix.Cascade.Project.CscProject)
        _cscProject = cscProject
    End Sub
    ''' <summary>
    ''' Also copies the field name into the label, so it must run before the control is shown.
    ''' </summary>
    Public Sub SetValidationTable(ByVal oValTable As Galtarix.Cascade.Project.CscValidationTable)

        _cscValidationTable = oValTable
        Me.InitFromField()
    End Sub
    Public Function GetValidationTable() As Galtarix.Cascade.Project.CscValidationTable
        Return _cscValidationTable

    End Function

    ''' <summary>
    ''' Every column is set to NoEdit, so even the Boolean preview cells cannot be toggled.
    ''' </summary>
    Private Sub UltraGrid1_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles UltraGrid1.InitializeLayout
        e.Layout.Override.RowSelectorWidth = 20
        For x As Integer = 0 To e.Layout.Bands(0).Columns.Count - 1
            e.Layout.Bands(0).Columns(x).CellActivation = Activation.NoEdit

        Next
    End Sub
    Private Sub InitFromField()

        'Initialize Fields in Edit Dialog with the Data from the Job Profile
        lblFieldname.Text = _cscValidationTable.FieldName

    End Sub


    ''' <summary>
    ''' Stores the grid size, then builds the designer controls and the grab handles.
    ''' </summary>
    Sub New(ByVal gridSize As Integer)

        Me.GridSize = gridSize


        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        CreateGrabHandles()

    End Sub

    ''' <summary>
    ''' Keeps the stored position current while the control is dragged, using the same scroll
    ''' correction as SetDimensions.
    ''' </summary>
    Private Sub ValGrid_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LocationChanged
        If (_cscValidationTable Is Nothing Or Me.Parent Is Nothing) Then Exit Sub


        _cscValidationTable.Left = Me.Left - CType(Me.Parent, Panel).AutoScrollPosition.X
        _cscValidationTable.Top = Me.Top - CType(Me.Parent, Panel).AutoScrollPosition.Y
    End Sub

    Private Sub ValGrid_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
    End Sub

    ''' <summary>
    ''' Only width and height are updated here; the gaps change only in SaveDimensions.
    ''' </summary>
    Private Sub ValGrid_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged


        If (_cscValidationTable Is Nothing) Then Exit Sub

        _cscValidationTable.Width = Me.Width
        _cscValidationTable.Height = Me.Height

    End Sub

    Private Sub UltraGrid1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles UltraGrid1.Paint

    End Sub
End Class
