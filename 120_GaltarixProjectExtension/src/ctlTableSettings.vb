#Region "Algorithm Comment"
' CtlTableSettings.ctl
'
' Project Settings / Table Settings
#End Region

Imports Galtarix.Cascade.Project
Imports Galtarix.OEM
Imports Galtarix.TransConf.Repository.Interface
Imports Galtarix.Cascade.InvoiceLoc
Imports Galtarix.Shared
Imports Galtarix.Transformation.Shared.Registry

''' <summary>
''' Settings tab that edits a project's table models, global columns and table header packs in three
''' grids, each with its own toolbar. Every edit is written straight into m_oProject and announced
''' through Modified. Row i of ModelTree and LPTree is taken to be item i of TableModels and
''' LanguagePackages, so rows are only ever appended at the end, removed at the same index, or
''' rebuilt in collection order. ColumnTree rows are in a different order, so each row keeps its
''' column ID in ItemDataTag.
''' </summary>
Public Class ctlTableSettings
    Inherits System.Windows.Forms.UserControl
    Implements IProjectSettingsTabViewModel

#Region "Fields"

    ''' <summary>
    ''' Project being edited, set by Initialize. Every Update, Add and Delete method reads it, so
    ''' Initialize must run before the grids are filled or any tool is clicked.
    ''' </summary>
    Private m_oProject As CscProject

    ''' <summary>
    ''' Training viewer form. It is declared WithEvents so that its Closing event can put the
    ''' previous viewer back. It is only non-Nothing while StartTrainingViewer is running.
    ''' </summary>
    Private WithEvents m_oLPDocView As frmLPDocView

    ''' <summary>
    ''' Viewer control that was active before StartTrainingViewer swapped in m_oLPDocView. It is
    ''' read by m_oLPDocView_Closing to restore that viewer.
    ''' </summary>
    Private m_oOldViewer As Galtarix.Locator.IDocumentViewer

    ''' <summary>
    ''' Project builder passed to Initialize. Its IsTotalAgility flag chooses between two caption
    ''' and dialog variants. InitToolbars checks it for Nothing, but DisplayLocalizationsDialog uses
    ''' it directly.
    ''' </summary>
    Private m_IOEM As IOEM_ProjectBuilder

#End Region

#Region "Events"

    ''' <summary>
    ''' Raised after any change made to m_oProject through this control, so the host can mark the
    ''' project as changed.
    ''' </summary>
    Public Event Modified()

#End Region

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

        ' don't erase background -> flicker free
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
        ' Setting a transparent BackColor on a WinForms control throws unless
        ' SupportsTransparentBackColor was enabled first, so the SetStyle call has to come before
        ' this line.
        Me.BackColor = System.Drawing.Color.Transparent

        ' The same splitter colour is applied again in ctlTableSettings_SystemColorsChanged.
        Splitter1.BackColor = modColorLabel.SPLITTER_BACK_COLOR
        Splitter2.BackColor = modColorLabel.SPLITTER_BACK_COLOR
    End Sub

    Private Sub InitToolbars()
        ' Runs from the Load handler. The tool keys used here ("Import", "Add" and the rest) must
        ' match the tool keys defined on the toolbar managers, or the Tools lookup fails.
        utmLPs.Tools("Import").SharedProps.ToolTipText = ctlTableSettings_lng.ImportLPTooltip
        utmLPs.Tools("Export").SharedProps.ToolTipText = ctlTableSettings_lng.ExportLPTooltip

        utmLPs.Tools("Add").SharedProps.Caption = ctlTableSettings_lng.TOOL_LP_Add
        utmLPs.Tools("Delete").SharedProps.Caption = ctlTableSettings_lng.TOOL_LP_Delete
        utmLPs.Tools("Properties").SharedProps.Caption = ctlTableSettings_lng.TOOL_LP_Properties
        ' After the captions are set, accelerator keys are defined for each toolbar, using a
        ' registry key path for the language settings.
        Galtarix.Shared.modToolbar.DefineAcceleratorKeys(utmLPs, "SOFTWARE\Galtarix\Transformation\4.0\Languages")

        utmColumns.Tools("Add").SharedProps.Caption = ctlTableSettings_lng.TOOL_CO_Add
        utmColumns.Tools("Delete").SharedProps.Caption = ctlTableSettings_lng.TOOL_CO_Delete
        ' Load can fire before Initialize has stored m_IOEM. In that case the check falls through
        ' and the plain Properties caption is used.
        If m_IOEM IsNot Nothing AndAlso m_IOEM.IsTotalAgility Then
            utmColumns.Tools("Properties").SharedProps.Caption = ctlTableSettings_lng.TOOL_CO_Properties_Barracuda
        Else
            utmColumns.Tools("Properties").SharedProps.Caption = ctlTableSettings_lng.TOOL_CO_Properties
        End If
        Galtarix.Shared.modToolbar.DefineAcceleratorKeys(utmColumns, "SOFTWARE\Galtarix\Transformation\4.0\Languages")

        utmModels.Tools("Add").SharedProps.Caption = ctlTableSettings_lng.TOOL_MO_Add
        utmModels.Tools("Delete").SharedProps.Caption = ctlTableSettings_lng.TOOL_MO_Delete
        utmModels.Tools("Properties").SharedProps.Caption = ctlTableSettings_lng.TOOL_MO_Properties
        Galtarix.Shared.modToolbar.DefineAcceleratorKeys(utmModels, "SOFTWARE\Galtarix\Transformation\4.0\Languages")
    End Sub

    ''' <summary>
    ''' Stores the project and builder first, then sets up each grid's columns, and only then fills
    ''' the grids. The Update methods write into columns 1 and 2, which must already exist.
    ''' </summary>
    Public Sub Initialize(ByVal project As CscProject, ByVal ioem As IOEM_ProjectBuilder, ByVal projectType As ProjectType) Implements IProjectSettingsTabViewModel.Initialize
        m_oProject = project
        m_IOEM = ioem
        InitModelTree()
        InitColumnTree()
        InitLPTree()
        InitControlsFromProject()
    End Sub

    ''' <summary>
    ''' Always False: nothing this tab does is flagged to the host as irreversible.
    ''' </summary>
    Public Function AreChangesIrreversible() As Boolean Implements IProjectSettingsTabViewModel.AreChangesIrreversible
        Return False
    End Function

    ''' <summary>
    ''' Empty because every edit in this control has already been applied to m_oProject when it was
    ''' made, so no pending state remains to write back.
    ''' </summary>
    Public Sub Save() Implements IProjectSettingsTabViewModel.Save

    End Sub

#Region "Initialisation"

    Private Sub InitModelTree()
        ' Model grid has two columns: the model name and a comma-separated list of its column
        ' names, built by CreateColumnList.
        Me.ModelTree.Columns = 2I
        Me.ModelTree.ColumnText(0) = ctlTableSettings_lng.Model
        Me.ModelTree.ColumnText(1) = ctlTableSettings_lng.ModelColumns
        Me.ModelTree.RowHeaderAppearance = Galtarix.Memphis.TreeGrid.RowHeaderAppearanceConstants.mpsHeaderHidden
        Me.ModelTree.OpenEnded = True
    End Sub

    Private Sub InitLPTree()
        ' Header pack grid has two columns: the language name and a quality label filled in by
        ' DisplayQuality.
        Me.LPTree.Columns = 2I
        Me.LPTree.ColumnText(0) = ctlTableSettings_lng.LP
        Me.LPTree.ColumnText(1) = ctlTableSettings_lng.Quality
        Me.LPTree.RowHeaderAppearance = Galtarix.Memphis.TreeGrid.RowHeaderAppearanceConstants.mpsHeaderHidden
        Me.LPTree.OpenEnded = True
    End Sub

    Private Sub InitColumnTree()
        ' Column grid has three columns: display name, ID text, and a localized meaning, which is
        ' shown only for default columns.
        Me.ColumnTree.Columns = 3I
        Me.ColumnTree.ColumnText(0) = ctlTableSettings_lng.Column
        Me.ColumnTree.ColumnText(1) = ctlTableSettings_lng.ID
        Me.ColumnTree.ColumnText(2) = ctlTableSettings_lng.Meaning
        Me.ColumnTree.RowHeaderAppearance = Galtarix.Memphis.TreeGrid.RowHeaderAppearanceConstants.mpsHeaderHidden
        Me.ColumnTree.OpenEnded = True
    End Sub

    Private Sub InitControlsFromProject()
        UpdateModelTree()
        UpdateColumnTree()
        UpdateLPTree()
    End Sub

    ''' <summary>
    ''' Rebuilds the model grid from TableModels in collection order, so row i is model i. SelIndex
    ''' -1 selects the last row; for example, with three models it selects row 2. Any other SelIndex
    ''' must be a valid row after the rebuild.
    ''' </summary>
    Private Sub UpdateModelTree(Optional ByVal SelIndex As Integer = -1)
        Dim i As Integer
        Dim Index As Integer

        Me.ModelTree.Clear()

        ' With no models, the method leaves no selection and disables Delete and Properties, so no
        ' tool can index into an empty collection.
        If m_oProject.TableModels.Count = 0 Then
            EnableModelButtons(False)
            Return
        End If

        For i = 0 To m_oProject.TableModels.Count - 1
            Index = Me.ModelTree.AddItem(m_oProject.TableModels.Item(i).Name)
            ' The column-list cell has to be rebuilt here because column names and membership
            ' change elsewhere. Both DisplayLocalizationsDialog and DeleteColumn call this method
            ' for that reason.
            Me.ModelTree.CellText(Index, 1I) = CreateColumnList(m_oProject.TableModels.Item(i))
        Next

        If SelIndex = -1 Then
            SelIndex = Me.ModelTree.ListCount - 1
        End If
        Me.ModelTree.Selected(SelIndex) = True
        Me.ModelTree.ListIndex = SelIndex

        EnableModelButtons(True)
    End Sub

    ''' <summary>
    ''' Rebuilds the column grid in two passes: all default columns first, then all other columns.
    ''' Row order therefore differs from GlobalColumns order. For example, if the collection holds
    ''' custom A, default Position and custom B, the rows are Position, A, B, so row 1 holds A even
    ''' though A is item 0.
    ''' </summary>
    Private Sub UpdateColumnTree(Optional ByVal SelIndex As Integer = -1)
        Me.ColumnTree.Clear()

        If m_oProject.GlobalColumns.Count = 0 Then
            EnableColumnButtons(False)
            Return
        End If

        ' First pass: default columns only. Each row gets a highlighted name cell and a localized
        ' meaning chosen by ID.
        For i As Integer = 0 To m_oProject.GlobalColumns.Count - 1
            Dim oGlobalColumn As CscGlobalColumn = m_oProject.GlobalColumns.ItemByIndex(i)
            If oGlobalColumn.IsDefault Then
                Dim nIndex As Integer = Me.ColumnTree.AddItem(oGlobalColumn.DisplayNameLocalizations.[Default])
                Me.ColumnTree.CellBackColor(nIndex, 0I) = CUInt(RGB(247, 233, 194))
                Me.ColumnTree.CellText(nIndex, 1I) = oGlobalColumn.ID.ToString
                ' The column ID is stored in the row so that DisplayLocalizationsDialog and
                ' DeleteColumn can find the column by ID instead of by row index. Row index does
                ' not match the collection index here.
                Me.ColumnTree.ItemDataTag(nIndex) = oGlobalColumn.ID

                ' A default column whose ID has no case below keeps an empty meaning cell.
                Select Case oGlobalColumn.ID
                    Case GlobalColumnID.Position
                        Me.ColumnTree.CellText(nIndex, 2I) = ctlTableSettings_lng.GC_Position
                    Case GlobalColumnID.Quantity
                        Me.ColumnTree.CellText(nIndex, 2I) = ctlTableSettings_lng.GC_Quantity
                    Case GlobalColumnID.Description
                        Me.ColumnTree.CellText(nIndex, 2I) = ctlTableSettings_lng.GC_Description
                    Case GlobalColumnID.UnitPrice
                        Me.ColumnTree.CellText(nIndex, 2I) = ctlTableSettings_lng.GC_UnitPrice
                    Case GlobalColumnID.TotalPrice
                        Me.ColumnTree.CellText(nIndex, 2I) = ctlTableSettings_lng.GC_TotalPrice
                    Case GlobalColumnID.Discount
                        Me.ColumnTree.CellText(nIndex, 2I) = ctlTableSettings_lng.GC_Discount
                    Case GlobalColumnID.UnitMeasure
                        Me.ColumnTree.CellText(nIndex, 2I) = ctlTableSettings_lng.GC_UnitMeasure
                    Case GlobalColumnID.ArticleCode
                        Me.ColumnTree.CellText(nIndex, 2I) = ctlTableSettings_lng.GC_ArticleCode
                    Case GlobalColumnID.SupplierArticleCode
                        Me.ColumnTree.CellText(nIndex, 2I) = ctlTableSettings_lng.GC_SupplierArticleCode
                    Case GlobalColumnID.OrderNumber
                        Me.ColumnTree.CellText(nIndex, 2I) = ctlTableSettings_lng.GC_OrderNumber
                    Case GlobalColumnID.DeliveryNoteNumber
                        Me.ColumnTree.CellText(nIndex, 2I) = ctlTableSettings_lng.GC_DeliveryNoteNumber
                    Case GlobalColumnID.Tax
                        Me.ColumnTree.CellText(nIndex, 2I) = ctlTableSettings_lng.GC_Tax
                    Case GlobalColumnID.POItemNumber
                        Me.ColumnTree.CellText(nIndex, 2I) = ctlTableSettings_lng.GC_POItemNumber
                    Case GlobalColumnID.TaxAmount
                        Me.ColumnTree.CellText(nIndex, 2I) = ctlTableSettings_lng.GC_TaxAmount
                    Case GlobalColumnID.DiscountAmount
                        Me.ColumnTree.CellText(nIndex, 2I) = ctlTableSettings_lng.GC_DiscountAmount
                    Case GlobalColumnID.MatchRemark
                        Me.ColumnTree.CellText(nIndex, 2I) = ctlTableSettings_lng.GC_MatchRemark
                End Select
            End If
        Next

        ' Second pass: non-default columns. They get no highlight and show "-" as their meaning.
        For i As Integer = 0 To m_oProject.GlobalColumns.Count - 1
            Dim oGlobalColumn As CscGlobalColumn = m_oProject.GlobalColumns.ItemByIndex(i)
            If Not oGlobalColumn.IsDefault Then
                Dim nIndex As Integer = Me.ColumnTree.AddItem(oGlobalColumn.DisplayNameLocalizations.[Default])
                Me.ColumnTree.CellText(nIndex, 1I) = oGlobalColumn.ID.ToString
                Me.ColumnTree.ItemDataTag(nIndex) = oGlobalColumn.ID
                Me.ColumnTree.CellText(nIndex, 2I) = "-"
            End If
        Next

        ' SelIndex -1 selects the last row, which is the last non-default column if any exist.
        ' AddColumn relies on this to select the column it just created.
        If SelIndex = -1 Then
            SelIndex = Me.ColumnTree.ListCount - 1
        End If
        Me.ColumnTree.Selected(SelIndex) = True
        Me.ColumnTree.ListIndex = SelIndex

        EnableColumnButtons(True)
    End Sub

    ''' <summary>
    ''' Rebuilds the header pack grid the same way UpdateModelTree rebuilds models: collection
    ''' order, the last row selected by default, and buttons disabled when the collection is empty.
    ''' </summary>
    Private Sub UpdateLPTree(Optional ByVal SelIndex As Integer = -1)
        Dim i As Integer
        Dim Index As Integer

        Me.LPTree.Clear()
        If m_oProject.LanguagePackages.Count = 0 Then
            EnableLPButtons(False)
            Return
        End If

        For i = 0 To m_oProject.LanguagePackages.Count - 1
            Index = Me.LPTree.AddItem(m_oProject.LanguagePackages.Item(i).LanguageName)
            DisplayQuality(m_oProject.LanguagePackages.Item(i), Index)
        Next
        If SelIndex = -1 Then
            SelIndex = Me.LPTree.ListCount - 1
        End If
        Me.LPTree.Selected(SelIndex) = True
        Me.LPTree.ListIndex = SelIndex

        EnableLPButtons(True)
    End Sub

    ''' <summary>
    ''' Joins the display names of a model's columns with ", ", looking each one up in GlobalColumns
    ''' by its GlobalColumnID. For example, a model whose columns are Quantity and UnitPrice yields
    ''' "Quantity, UnitPrice". A model with no columns returns Nothing, which leaves the cell blank.
    ''' </summary>
    Private Function CreateColumnList(ByVal m As CscTableModel) As String
        Dim msg As String
        Dim i As Integer

        msg = Nothing
        For i = 0 To m.ModelColumns.Count - 1
            Dim oColumn As CscGlobalColumn

            oColumn = m_oProject.GlobalColumns.ItemByID(m.ModelColumns.ItemByIndex(i).GlobalColumnID)

            ' A separator goes before every name except the first, so the list has no leading or
            ' trailing comma.
            If i > 0 Then
                msg = msg & ", "
            End If

            msg = msg & oColumn.DisplayNameLocalizations.[Default]
        Next

        Return msg
    End Function

#End Region

#Region "Model related control events"

    ''' <summary>
    ''' Proposes a free name, lets the user edit it, and adds the model. Only the proposed name is
    ''' made unique. A name the user types is handed to TableModels.Add as entered, and any
    ''' exception from Add is shown as a message, after which the method returns without changing
    ''' the grid.
    ''' </summary>
    Private Sub AddModel()
        Dim NewModelName As String = Nothing
        Dim oTableModel As CscTableModel

        NewModelName = GetNextUniqueModelName(ctlTableSettings_lng.DefaultTableModel)

        NewModelName = InputDialog.InputBox(ctlTableSettings_lng.InputTableModelName, MsgBoxTitle, NewModelName)

        ' A Nothing or empty answer from the input box adds nothing.
        If NewModelName IsNot Nothing AndAlso NewModelName.Length > 0 Then
            oTableModel = New CscTableModel
            oTableModel.Name = NewModelName
            Try
                m_oProject.TableModels.Add(oTableModel)
            Catch ex As Exception
                Me.Cursor = Cursors.Default
                MessageBox.Show(ex.Message, MsgBoxTitle)
                Return
            End Try

            ' The new row is appended without its column list. DisplayModelDialog, called below,
            ' rebuilds the grid and fills that cell.
            Me.ModelTree.AddItem(oTableModel.Name)

            ' Selects the appended row, because DisplayModelDialog opens the model at ListIndex.
            ' This relies on Add having appended the model as the last item.
            Me.ModelTree.Selected(Me.ModelTree.ListCount - 1) = True
            Me.ModelTree.ListIndex = Me.ModelTree.ListCount - 1
            EnableModelButtons(True)

            DisplayModelDialog()

            RaiseEvent Modified()
        End If
    End Sub

#End Region

#Region "Language package related control events"

    ''' <summary>
    ''' Unlike AddModel, this method makes the name unique after the user's input. For example, if
    ''' "English" and "English1" already exist, entering "English" adds "English2".
    ''' </summary>
    Private Sub AddLP()
        Dim NewLangName As String

        NewLangName = InputDialog.InputBox(ctlTableSettings_lng.Msg_Input_LPName, MsgBoxTitle, ctlTableSettings_lng.Default_LPName)

        If NewLangName Is Nothing OrElse NewLangName.Length = 0 Then
            Return
        End If

        NewLangName = GetNextUniqueLangName(NewLangName)
        Dim oLP As New CscLanguagePackage
        oLP.LanguageName = NewLangName
        m_oProject.LanguagePackages.Add(oLP)

        Dim Index As Integer = Me.LPTree.AddItem(NewLangName)
        ' A brand-new pack has no lines yet, so its quality cell shows the empty label.
        DisplayQuality(oLP, Index)
        Me.LPTree.Selected(Me.LPTree.ListCount - 1) = True
        Me.LPTree.ListIndex = Me.LPTree.ListCount - 1
        EnableLPButtons(True)

        ' Opens the training viewer on the new pack, which the preceding lines selected as the
        ' last row.
        DisplayLPDialog()
        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' Writes the quality label into column 1 of row r. A pack with no header or non-header lines
    ''' shows the empty label. Otherwise a Quality of exactly 1, 2 or 3 maps to bad, ok or good. Any
    ''' other value leaves the cell as it was, which is blank on a freshly added row.
    ''' </summary>
    Private Sub DisplayQuality(ByVal oLP As CscLanguagePackage, ByVal r As Integer)
        If oLP.HeaderLineCount + oLP.NonHeaderLineCount = 0 Then
            Me.LPTree.CellText(r, 1I) = ctlTableSettings_lng.empty
        Else
            Select Case oLP.Quality
                Case 1.0R
                    Me.LPTree.CellText(r, 1I) = ctlTableSettings_lng.bad
                Case 2.0R
                    Me.LPTree.CellText(r, 1I) = ctlTableSettings_lng.ok
                Case 3.0R
                    Me.LPTree.CellText(r, 1I) = ctlTableSettings_lng.good
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Returns LangName unchanged if it is free. Otherwise it appends the first free integer
    ''' suffix, starting at 1. For example, with "German" and "German1" taken, the result is
    ''' "German2".
    ''' </summary>
    Private Function GetNextUniqueLangName(ByVal LangName As String) As String
        Dim nt As Integer
        nt = 1
        If Not m_oProject.LanguagePackages.ItemExists(LangName) Then
            Return LangName
        Else
            While (m_oProject.LanguagePackages.ItemExists(LangName & nt.ToString))
                nt = nt + 1
            End While
            Return LangName & nt.ToString
        End If
    End Function

    ''' <summary>
    ''' Same rule as GetNextUniqueLangName, applied to table model names.
    ''' </summary>
    Private Function GetNextUniqueModelName(ByVal modelName As String) As String
        Dim nt As Integer
        nt = 1
        If Not m_oProject.TableModels.ItemExists(modelName) Then
            Return modelName
        End If

        While (m_oProject.TableModels.ItemExists(modelName & nt.ToString))
            nt = nt + 1
        End While
        Return modelName & nt.ToString
    End Function

    Private Sub ModelTree_ItemDblClick(ByVal sender As System.Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemDblClickEvent) Handles ModelTree.ItemDblClick
        DisplayModelDialog()
    End Sub

    Private Sub LPTree_ItemDblClick(ByVal sender As System.Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemDblClickEvent) Handles LPTree.ItemDblClick
        DisplayLPDialog()
    End Sub

    Private Sub ColumnTree_ItemDblClick(ByVal sender As System.Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemDblClickEvent) Handles ColumnTree.ItemDblClick
        DisplayLocalizationsDialog()
    End Sub

    ''' <summary>
    ''' Opens the settings dialog for the model at ModelTree.ListIndex, which assumes a model is
    ''' selected. Modified is raised only when Start returns True.
    ''' </summary>
    Private Sub DisplayModelDialog()
        Dim dlg As New dlgTableModelSettings

        Dim oModel As CscTableModel
        Dim cancel As Boolean

        oModel = m_oProject.TableModels.Item(Me.ModelTree.ListIndex)
        Me.Cursor = Cursors.Default

        cancel = False
        cancel = dlg.Start(New Galtarix.Shared.WPF.Dialogs.MetaWindowWinForms(Me.ParentForm), oModel, m_oProject, m_IOEM)
        dlg.Dispose()

        If cancel Then
            RaiseEvent Modified()
        End If
        ' ListIndex is read before UpdateModelTree clears the grid, so the same row is selected
        ' again after the column list is refreshed.
        UpdateModelTree(Me.ModelTree.ListIndex)
    End Sub

    Private Sub DisplayLPDialog()
        ' Uses the selected row as an index into LanguagePackages, which depends on the row order
        ' matching the collection order.
        StartTrainingViewer(m_oProject.LanguagePackages.Item(Me.LPTree.ListIndex))
    End Sub

    ''' <summary>
    ''' The selected column is found by the ID stored in the row's ItemDataTag, because row order in
    ''' ColumnTree differs from collection order.
    ''' </summary>
    Private Sub DisplayLocalizationsDialog()
        Dim oColumn As CscGlobalColumn = m_oProject.GlobalColumns.ItemByID(CInt(Me.ColumnTree.ItemDataTag(Me.ColumnTree.ListIndex)))
        Dim caption As String

        If m_IOEM.IsTotalAgility Then
            caption = String.Format(ctlTableSettings_lng.CAPTION_TotalAgility_DlgLocalizations, oColumn.ID)
        Else
            caption = String.Format(ctlTableSettings_lng.CAPTION_DlgLocalizations, oColumn.ID)
        End If

        Dim dlg As dlgLocalizations
        Dim cancel As Boolean

        dlg = New dlgLocalizations(m_IOEM.IsTotalAgility)
        ' The ShowHelp handler is attached only for the lifetime of this dialog. It is detached
        ' before Dispose, so the disposed dialog keeps no reference to this control.
        AddHandler dlg.ShowHelp, AddressOf ShowHelp

        Dim caption2 As String = ctlTableSettings_lng.PROPERTYNAME_HeaderCaption

        cancel = False
        cancel = dlg.Start(Me.ParentForm, m_oProject, oColumn.DisplayNameLocalizations, MsgBoxTitle, caption, caption2)

        RemoveHandler dlg.ShowHelp, AddressOf ShowHelp
        dlg.Dispose()

        If cancel Then
            RaiseEvent Modified()
        End If

        ' Both grids are rebuilt because a changed display name also appears in the model grid's
        ' column lists. Each grid keeps its current selection.
        UpdateColumnTree(Me.ColumnTree.ListIndex)
        UpdateModelTree(Me.ModelTree.ListIndex)
    End Sub

    ''' <summary>
    ''' Deletes the selected model after a Yes answer; No and Cancel both abort. The model is
    ''' removed from the project before the row is removed, so if RemoveByIndex throws, the grid
    ''' still matches the collection.
    ''' </summary>
    Private Sub DeleteModel()
        Dim index As Integer

        If Me.ModelTree.SelCount = 0 Then
            Return
        End If

        index = Me.ModelTree.ListIndex

        If MsgBox(String.Format(ctlTableSettings_lng.Delete_Model_, Me.ModelTree.CellText(index, 0I)), MsgBoxStyle.YesNoCancel, MsgBoxTitle) <> MsgBoxResult.Yes Then
            Return
        End If

        Try
            m_oProject.TableModels.RemoveByIndex(index)
        Catch ex As Exception
            MessageBox.Show(ex.Message, MsgBoxTitle)
            Return
        End Try

        Me.ModelTree.RemoveItem(index)
        If m_oProject.TableModels.Count = 0 Then
            EnableModelButtons(False)
        Else
            ' After a deletion, the selection moves to the last remaining row, not to a neighbour
            ' of the deleted one.
            Me.ModelTree.Selected(Me.ModelTree.ListCount - 1) = True
            Me.ModelTree.ListIndex = Me.ModelTree.ListCount - 1
        End If

        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' Same flow as DeleteModel, applied to the selected header pack.
    ''' </summary>
    Private Sub DeleteLP()
        Dim index As Integer

        If Me.LPTree.SelCount = 0 Then
            Return
        End If

        index = Me.LPTree.ListIndex

        If MsgBox(String.Format(ctlTableSettings_lng.Delete_LP_, Me.LPTree.CellText(index, 0I)), MsgBoxStyle.YesNoCancel, MsgBoxTitle) <> MsgBoxResult.Yes Then
            Return
        End If

        Try
            m_oProject.LanguagePackages.RemoveByIndex(index)
        Catch ex As Exception
            MessageBox.Show(ex.Message, MsgBoxTitle)
            Return
        End Try

        Me.LPTree.RemoveItem(index)
        If m_oProject.LanguagePackages.Count = 0 Then
            EnableLPButtons(False)
        Else
            Me.LPTree.Selected(Me.LPTree.ListCount - 1) = True
            Me.LPTree.ListIndex = Me.LPTree.ListCount - 1
        End If

        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' Imports a pack from a file chosen by the user, then renames it if its stored name is already
    ''' taken. A failure during import or renaming shows the error and adds nothing.
    ''' </summary>
    Private Sub ImportLP()
        Dim Filename As String
        Dim oLP As CscLanguagePackage
        Dim Index As Integer

        With Me.OpenFileDialog1
            .Title = ctlTableSettings_lng.Import_table_header_pack
            .Filter = ctlTableSettings_lng.FilterLP
            .FileName = "*.llp"
            .DefaultExt = "llp"
            .AddExtension = True
            If .ShowDialog(Me) = DialogResult.Cancel Then
                Return
            End If
            Filename = .FileName
        End With

        oLP = New CscLanguagePackage
        Try
            oLP.ImportFromFile(Filename)
            oLP.LanguageName = GetNextUniqueLangName(oLP.LanguageName)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, MsgBoxTitle)
            Return
        End Try

        ' The note about checking columns is shown before the pack is added and appended as the
        ' last row, which keeps row and collection index aligned.
        MsgBox(ctlTableSettings_lng.Check_Columns, MsgBoxStyle.Information, MsgBoxTitle)

        m_oProject.LanguagePackages.Add(oLP)
        Index = Me.LPTree.AddItem(oLP.LanguageName)
        DisplayQuality(oLP, Index)
        Me.LPTree.Selected(Me.LPTree.ListCount - 1) = True
        Me.LPTree.ListIndex = Me.LPTree.ListCount - 1
        EnableLPButtons(True)
        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' Exports the selected pack into a folder. The last folder used is read from the registry,
    ''' with "C:\" as the fallback.
    ''' </summary>
    Private Sub ExportLP()
        Dim LastPath As String
        Dim oLP As CscLanguagePackage
        Dim fname As String

        If Me.LPTree.ListIndex < 0 Then Return

        LastPath = RegistryAccessor.Instance.GetValue(RegRoot & "\\Settings", "LPExportFolder", "C:\")

        With Me.FolderBrowserDialog1
            .Description = ctlTableSettings_lng.Export_table_header_pack
            .SelectedPath = LastPath
            If .ShowDialog(Me) = DialogResult.Cancel Then
                Return
            End If
            LastPath = .SelectedPath
        End With

        oLP = m_oProject.LanguagePackages.Item(Me.LPTree.ListIndex)
        ' A backslash is inserted only when the folder does not already end in one. For example,
        ' "D:\out" and "English" give "D:\out\English.llp", and "D:\" gives "D:\English.llp".
        If LastPath.EndsWith("\") Then
            fname = LastPath & oLP.LanguageName & ".llp"
        Else
            fname = LastPath & "\" & oLP.LanguageName & ".llp"
        End If
        ' When that file already exists, only a Yes answer continues; No and Cancel both abort.
        If System.IO.File.Exists(fname) AndAlso MsgBox(String.Format(ctlTableSettings_lng.LLP_File_exists, fname), MsgBoxStyle.YesNoCancel, MsgBoxTitle) <> MsgBoxResult.Yes Then
            Return
        End If

        Try
            ' The folder is stored only after Save returns. A failing save leaves the stored
            ' folder unchanged and shows the message.
            oLP.Save(LastPath)
            RegistryAccessor.Instance.SetValue(RegRoot & "\\Settings", "LPExportFolder", LastPath)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, MsgBoxTitle)
        End Try
    End Sub

    Private Sub utmModels_BeforeApplicationMenuDropDown(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles utmModels.BeforeApplicationMenuDropDown
    End Sub

    Private Sub utmModels_BeforeToolbarListDropdown(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinToolbars.BeforeToolbarListDropdownEventArgs) Handles utmModels.BeforeToolbarListDropdown
        ' Cancelling this event stops the toolbar list from dropping down for the model toolbar.
        ' The column and header pack toolbars do the same.
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Dispatches by tool key. Keys that do not match any case are ignored.
    ''' </summary>
    Private Sub utmModels_ToolClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles utmModels.ToolClick
        Dim sKey As String
        sKey = e.Tool.Key
        Select Case sKey
        Case "Add"
            AddModel()
        Case "Delete"
            DeleteModel()
        Case "Properties"
            DisplayModelDialog()
        End Select
    End Sub

    ''' <summary>
    ''' Add is never disabled, so a new model can be created even when the list is empty.
    ''' </summary>
    Private Sub EnableModelButtons(ByVal bEnable As Boolean)
        utmModels.Tools("Delete").SharedProps.Enabled = bEnable
        utmModels.Tools("Properties").SharedProps.Enabled = bEnable
        utmModels.Tools("Import").SharedProps.Enabled = bEnable
        utmModels.Tools("Export").SharedProps.Enabled = bEnable
    End Sub

    Private Sub EnableLPButtons(ByVal bEnable As Boolean)
        utmLPs.Tools("Delete").SharedProps.Enabled = bEnable
        utmLPs.Tools("Properties").SharedProps.Enabled = bEnable
        utmLPs.Tools("Export").SharedProps.Enabled = bEnable
    End Sub

    Private Sub EnableColumnButtons(ByVal bEnable As Boolean)
        utmColumns.Tools("Delete").SharedProps.Enabled = bEnable
        utmColumns.Tools("Properties").SharedProps.Enabled = bEnable
    End Sub

    Private Sub utmColumns_BeforeToolbarListDropdown(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinToolbars.BeforeToolbarListDropdownEventArgs) Handles utmColumns.BeforeToolbarListDropdown
        e.Cancel = True
    End Sub

    Private Sub utmColumns_ToolClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles utmColumns.ToolClick
        Dim sKey As String
        sKey = e.Tool.Key
        Select Case sKey
        Case "Add"
            AddColumn()
        Case "Delete"
            DeleteColumn()
        Case "Properties"
            DisplayLocalizationsDialog()
        End Select
    End Sub

    ''' <summary>
    ''' Creates a new global column. Modified is raised before the grid is rebuilt.
    ''' UpdateColumnTree(-1) selects the last row, and DisplayLocalizationsDialog opens on that row,
    ''' so the new column is expected to show up last.
    ''' </summary>
    Private Sub AddColumn()
        Try
            m_oProject.GlobalColumns.Create()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MessageBox.Show(ex.Message, MsgBoxTitle)
            Return
        End Try

        RaiseEvent Modified()
        UpdateColumnTree(-1)
        DisplayLocalizationsDialog()
    End Sub

    Private Sub DeleteColumn()
        Dim lSelIndex As Integer
        If Me.ColumnTree.SelCount = 0 Then
            Return
        End If

        lSelIndex = Me.ColumnTree.ListIndex
        If MsgBox(String.Format(ctlTableSettings_lng.Delete_Column_, Me.ColumnTree.CellText(lSelIndex, 0I)), MsgBoxStyle.YesNoCancel, MsgBoxTitle) <> MsgBoxResult.Yes Then
            Return
        End If

        Try
            ' Removes the column by the ID kept in the row, not by row index.
            m_oProject.GlobalColumns.RemoveByID(CInt(Me.ColumnTree.ItemDataTag(lSelIndex)))
        Catch ex As Exception
            MessageBox.Show(ex.Message, MsgBoxTitle)
            Return
        End Try

        Me.ColumnTree.RemoveItem(lSelIndex)

        If m_oProject.GlobalColumns.Count = 0 Then
            EnableColumnButtons(False)
        Else
            Me.ColumnTree.Selected(Me.ColumnTree.ListCount - 1) = True
            Me.ColumnTree.ListIndex = Me.ColumnTree.ListCount - 1
        End If

        RaiseEvent Modified()

        ' The model grid is rebuilt because model column lists show global column names. With no
        ' index passed, its selection moves to the last model.
        UpdateModelTree()
    End Sub

    Private Sub utmLPs_BeforeToolbarListDropdown(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinToolbars.BeforeToolbarListDropdownEventArgs) Handles utmLPs.BeforeToolbarListDropdown
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Handles all five tools of the header pack toolbar. Import and Export are routed only here.
    ''' </summary>
    Private Sub utmLPs_ToolClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles utmLPs.ToolClick
        Select Case e.Tool.Key
        Case "Add"
            AddLP()
        Case "Delete"
            DeleteLP()
        Case "Properties"
            DisplayLPDialog()
        Case "Import"
            ImportLP()
        Case "Export"
            ExportLP()
        End Select
    End Sub

    ''' <summary>
    ''' Temporarily replaces the application's document viewer with a training viewer for oLP. The
    ''' old viewer is saved first, the new form takes the old viewer's position and size, and the
    ''' old viewer is hidden if it was visible.
    ''' </summary>
    Private Sub StartTrainingViewer(ByVal oLP As CscLanguagePackage)

        ' A form left over from an earlier run is reused; otherwise a new one is created.
        If m_oLPDocView Is Nothing Then
            m_oLPDocView = New frmLPDocView()
        End If

        ' Alten DocViewer merken
        m_oOldViewer = CType(Galtarix.Locator.modInfo.pApplicationWindow.GetViewerControl(), Galtarix.Locator.IDocumentViewer)

        ' Größe des neuen Dialogs wie von Old Viewer
        m_oLPDocView.Left = Galtarix.Locator.modInfo.pApplicationWindow.GetViewerProps().GetWindowLeft()
        m_oLPDocView.Top = Galtarix.Locator.modInfo.pApplicationWindow.GetViewerProps().GetWindowTop()
        m_oLPDocView.Width = Galtarix.Locator.modInfo.pApplicationWindow.GetViewerProps().GetWindowWidth()
        m_oLPDocView.Height = Galtarix.Locator.modInfo.pApplicationWindow.GetViewerProps().GetWindowHeight()

        ' Alten Dialog verstecken, wenn nötig
        If Galtarix.Locator.modInfo.pApplicationWindow.GetViewerProps.GetWindowVisible() Then
            Galtarix.Locator.modInfo.pApplicationWindow.GetViewerProps().SetWindowVisible(False)
        End If

        ' Neuen Dialog vorbereiten
        Galtarix.Locator.modInfo.pApplicationWindow.SetViewerControl(m_oLPDocView)

        ' Start returns True when the pack was changed. The old viewer must already be saved in
        ' m_oOldViewer at this point, because m_oLPDocView_Closing reads it when the form closes.
        If m_oLPDocView.Start(Me, oLP, m_oProject) Then
            RaiseEvent Modified()
        End If

        ' Größe des LP-Viewer als Old-Viewer verwenden
        Galtarix.Locator.modInfo.pApplicationWindow.GetViewerProps().SetWindowLeft(m_oLPDocView.Left)
        Galtarix.Locator.modInfo.pApplicationWindow.GetViewerProps().SetWindowTop(m_oLPDocView.Top)
        Galtarix.Locator.modInfo.pApplicationWindow.GetViewerProps().SetWindowWidth(m_oLPDocView.Width)
        Galtarix.Locator.modInfo.pApplicationWindow.GetViewerProps().SetWindowHeight(m_oLPDocView.Height)

        ' The form is disposed and the field cleared, so the next call creates a fresh form.
        m_oLPDocView.Dispose()
        m_oLPDocView = Nothing

        ' The grid is rebuilt to show the pack's new quality while keeping the same row selected.
        UpdateLPTree(Me.LPTree.ListIndex)
    End Sub

    Private Sub ctlTableSettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitToolbars()
    End Sub

    Private Sub m_oLPDocView_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles m_oLPDocView.Closing
        ' Puts back the viewer that StartTrainingViewer saved, before the training viewer goes
        ' away.
        Galtarix.Locator.modInfo.pApplicationWindow.SetViewerControl(CType(m_oOldViewer, Galtarix.Locator.IViewerControl))
    End Sub

    ''' <summary>
    ''' Applies the splitter colour again after a system colour change, using the same constant as
    ''' the constructor.
    ''' </summary>
    Private Sub ctlTableSettings_SystemColorsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SystemColorsChanged
        Splitter1.BackColor = modColorLabel.SPLITTER_BACK_COLOR
        Splitter2.BackColor = modColorLabel.SPLITTER_BACK_COLOR
    End Sub

#End Region

#Region "LP related control events"

    ''' <summary>
    ''' A second click on a row that is already selected starts inline editing of the name cell. The
    ''' other columns are not editable.
    ''' </summary>
    Private Sub LPTree_ItemClickAgain(ByVal sender As System.Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemClickAgainEvent) Handles LPTree.ItemClickAgain

        If e.index >= 0 And e.colNum = 0 Then
            LPTree.StartEdit(e.index, e.colNum)
        End If

    End Sub

    Private Sub ModelTree_ItemClickAgain(ByVal sender As System.Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemClickAgainEvent) Handles ModelTree.ItemClickAgain

        If e.index >= 0 And e.colNum = 0 Then
            ModelTree.StartEdit(e.index, e.colNum)
        End If

    End Sub

    ''' <summary>
    ''' Applies an inline rename to the model at the same index. Keeping the same name does nothing
    ''' and raises no event. A name that is already taken is rejected with a message, and e.cancel
    ''' reverts the cell.
    ''' </summary>
    Private Sub ModelTree_AfterEdit(ByVal sender As System.Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_AfterEditEvent) Handles ModelTree.AfterEdit
        Dim oModel As CscTableModel
        oModel = m_oProject.TableModels.Item(e.index)

        If oModel.Name = e.newString Then
            Exit Sub
        End If
        If Not m_oProject.TableModels.ItemExists(e.newString) Then
            ' The rename goes through the collection's Rename, given the old name, rather than
            ' setting Name directly.
            m_oProject.TableModels.Rename(oModel.Name, e.newString)
        Else
            MsgBox(ctlTableSettings_lng.A_model_with_this_name_already_exists_, MsgBoxStyle.Exclamation, MsgBoxTitle)
            e.cancel = True
            Exit Sub
        End If

        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' Same rule as ModelTree_AfterEdit, but the pack's LanguageName is set directly.
    ''' </summary>
    Private Sub LPTree_AfterEdit(ByVal sender As System.Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_AfterEditEvent) Handles LPTree.AfterEdit
        Dim lp As CscLanguagePackage
        lp = m_oProject.LanguagePackages.Item(e.index)

        If lp.LanguageName = e.newString Then
            Exit Sub
        End If
        If Not m_oProject.LanguagePackages.ItemExists(e.newString) Then
            lp.LanguageName = e.newString
        Else
            MsgBox(ctlTableSettings_lng.A_table_header_pack_with_this_name_already_exists_, MsgBoxStyle.Exclamation, MsgBoxTitle)
            e.cancel = True
            Exit Sub
        End If

        RaiseEvent Modified()
    End Sub

#End Region

    'Attach any event handlers here.
    Protected Overrides Sub OnCreateControl()
        ' ParentForm is used right after the base call, so this code needs the control to already
        ' sit on a form when it is created.
        MyBase.OnCreateControl()
        AddHandler ParentForm.FormClosed, AddressOf ParentForm_FormClosed
    End Sub

    Private Sub ParentForm_FormClosed(sender As Object, e As FormClosedEventArgs)
        ' The handler unsubscribes itself the first time the parent form closes.
        RemoveHandler ParentForm.FormClosed, AddressOf ParentForm_FormClosed
    End Sub

End Class
