' A project settings tab that shows the project's languages in a grid and lets the user add,
' choose, delete and export them, and pick the design language from a combo. Loading copies the
' project's languages into both the grid rows of UltraDataSource1 and m_ProjectLanguages, and
' every later add, edit or delete changes both at the same index. Deleting a language and
' finishing a grid edit write to the project at once. A change in the design combo only updates
' m_sDesignLanguage and raises SettingsChanged until Save copies it into the project.
' m_bDuringLoad is set around loading so that the combo handler raises no change event while the
' controls are being filled.
Imports Galtarix.Cascade.Project
Imports Galtarix.Transformation.Shared.Registry

Public Class ctlLocalization
    Implements IProjectSettingsTabViewModel

    ''' <summary>
    ''' One project language, as an id and a display name; m_ProjectLanguages keeps one of these per
    ''' grid row, in row order.
    ''' </summary>
    Private Class LangEntry

        Private LangName As String
        Private LangID As String

        Public Sub New()
            LangName = ""
            LangID = ""
        End Sub

        Public Property Name() As String
            Get
                Return LangName
            End Get
            Set(ByVal Value As String)
                LangName = Value
            End Set
        End Property

        Public Property LanguageID() As String
            Get
                Return LangID
            End Get
            Set(ByVal Value As String)
                LangID = Value
            End Set
        End Property

    End Class

#Region "Variables"
    Private m_oProject As CscProject
    ''' <summary>
    ''' Set only while InitControlsFromProject runs; the combo handler and the end-of-edit handler
    ''' check it and skip raising events and saving.
    ''' </summary>
    Private m_bDuringLoad As Boolean = False
    ''' <summary>
    ''' Design language id held until Save copies it into the project; an empty string means the "no
    ''' translation" entry of the combo.
    ''' </summary>
    Private m_sDesignLanguage As String = ""
    ''' <summary>
    ''' Kept in step with UltraDataSource1.Rows, so item i describes row i; the edit handler indexes
    ''' it with ActiveRow.ListIndex, so both must be added to, removed from and rebuilt together.
    ''' </summary>
    Private m_ProjectLanguages As New List(Of LangEntry)

    ''' <summary>
    ''' Positions of the language name, id and installed flag, both in the three-element object
    ''' arrays added to UltraDataSource1 and in the grid band's columns.
    ''' </summary>
    Const nCOLLANGUAGE As Integer = 0
    Const nCOLLANGUAGEID As Integer = 1
    Const nCOLINSTALLED As Integer = 2
#End Region

#Region "New, Events, Initialize"

    Public Event SettingsChanged()
    Public Event SettingsChanged2()

    ''' <summary>
    ''' Loading runs with m_bDuringLoad set, so selecting the design language in the combo during
    ''' the fill raises no SettingsChanged.
    ''' </summary>
    Public Sub Initialize(ByVal project As CscProject, ByVal ioem As Galtarix.OEM.IOEM_ProjectBuilder, ByVal projectType As Galtarix.TransConf.Repository.Interface.ProjectType) Implements IProjectSettingsTabViewModel.Initialize
        ' Set the variables
        m_oProject = project

        ' Initialize controls with project values
        m_bDuringLoad = True
        InitControlsFromProject()
        m_bDuringLoad = False
    End Sub
#End Region

    ''' <summary>
    ''' Replaces the project's languages with every entry whose id is not empty, in list order, so
    ''' placeholder rows from btnAdd are dropped. It then sets both DesignLanguage and
    ''' ActiveLanguage to the held design language.
    ''' </summary>
    Public Sub Save() Implements IProjectSettingsTabViewModel.Save
        ' Save the new values
        m_oProject.ClearLanguages()

        Dim i As Integer
        For i = 0 To m_ProjectLanguages.Count - 1
            If m_ProjectLanguages.Item(i).LanguageID <> "" Then
                m_oProject.AddLanguage(m_ProjectLanguages.Item(i).LanguageID)
            End If
        Next i

        m_oProject.DesignLanguage = m_sDesignLanguage
        m_oProject.ActiveLanguage = m_sDesignLanguage
    End Sub

    Public Function AreChangesIrreversible() As Boolean Implements IProjectSettingsTabViewModel.AreChangesIrreversible
        Return False
    End Function

    ''' <summary>
    ''' Reloads the grid, list and combo from the project, with the same load flag as Initialize.
    ''' </summary>
    Public Sub RefreshControlItems()
        ' Initialize controls with project values
        m_bDuringLoad = True
        InitControlsFromProject()
        m_bDuringLoad = False
    End Sub

    ''' <summary>
    ''' Rebuilds the grid rows and m_ProjectLanguages from the project. An empty id shows NotDefined
    ''' in the grid. The list entry's name, however, always comes from GetLangDisplayName, and that
    ''' name is what the design combo shows.
    ''' </summary>
    Private Sub InitControlsFromProject()
        ' Fill grid with languages
        Dim sLngId As String
        Dim sLngName As String
        Dim i As Integer
        Dim o As Object()

        ' Clear grid content
        UltraDataSource1.Rows.Clear()
        m_ProjectLanguages.Clear()

        ' Three slots, indexed by the column constants; the same array is filled again for each
        ' language.
        ReDim o(2)
        For i = 0 To m_oProject.LanguagesCount - 1
            sLngId = m_oProject.GetLanguage(i)
            If sLngId = "" Then
                sLngName = ctlLocalization_lng.NotDefined
            Else
                sLngName = GetLangDisplayName(sLngId)
            End If
            o(nCOLLANGUAGE) = sLngName
            o(nCOLLANGUAGEID) = sLngId
            If IsInstalled(sLngId) Then
                o(nCOLINSTALLED) = True
            Else
                o(nCOLINSTALLED) = False
            End If
            UltraDataSource1.Rows.Add(o)

            ' Load project languages into private collection that follow project settings
            Dim sLang As New LangEntry
            sLang.LanguageID = sLngId
            sLang.Name = GetLangDisplayName(sLngId)
            m_ProjectLanguages.Add(sLang)
        Next i

        gridProjectLanguages.UpdateData()

        ' Set Design Language
        m_sDesignLanguage = m_oProject.DesignLanguage
        ' Called with Nothing only to set the Delete and Export buttons for the current selection
        ' after the rows were replaced.
        gridProjectLanguages_AfterSelectChange(gridProjectLanguages, Nothing)

        ' Fill design language combo
        InitDesignLanguageCombo()
    End Sub

    ''' <summary>
    ''' Fills the combo with a first item that has an empty id and the NoTranslation text, then one
    ''' item per language whose id is not empty. The held design language is found by its display
    ''' text, not its id: LanguageNameByIdentifier turns the id into the culture's DisplayName, or
    ''' NoTranslation when empty, and FindStringExact must match an item's text. If no text matches,
    ''' lIndex is -1 and SelectedIndex is not set.
    ''' </summary>
    Private Sub InitDesignLanguageCombo()

        uceDesignLanguage.Items.Clear()
        Dim sDisplayName As String = ctlLocalization_lng.NoTranslation
        Dim sLanguageId As String = String.Empty
        uceDesignLanguage.Items.Add(sLanguageId, sDisplayName)

        Dim i As Integer
        For i = 0 To m_ProjectLanguages.Count - 1
            If m_ProjectLanguages.Item(i).LanguageID <> "" Then
                sDisplayName = m_ProjectLanguages.Item(i).Name
                sLanguageId = m_ProjectLanguages.Item(i).LanguageID

                uceDesignLanguage.Items.Add(sLanguageId, sDisplayName)
            End If
        Next

        ' Set the Combo with Design Language
        Dim lIndex As Integer = uceDesignLanguage.FindStringExact(LanguageNameByIdentifier(m_sDesignLanguage))
        If lIndex >= 0 Then
            uceDesignLanguage.SelectedIndex = lIndex
        End If

    End Sub

    ''' <summary>
    ''' True when any value returned by RegistryAccessor for the languages key under LocalMachine
    ''' equals the id.
    ''' </summary>
    Private Shared Function IsInstalled(ByVal languageId As String) As Boolean
        Return RegistryAccessor.Instance.GetValues(eRegistryRoot.LocalMachine, _
          "Software\Galtarix\Transformation\4.0\Languages").Any(Function(language) language = languageId)
    End Function

    ''' <summary>
    ''' Ignores events during loading and while nothing is selected. It raises SettingsChanged only
    ''' when the selected item's DataValue differs from the held id. The project itself changes only
    ''' in Save.
    ''' </summary>
    Private Sub uceDesignLanguage_SelectionChanged(ByVal sender As Object _
                                                   , ByVal e As EventArgs) Handles uceDesignLanguage.SelectionChanged
        If (m_bDuringLoad) Then
            Return
        End If
        If (uceDesignLanguage.SelectedItem Is Nothing) Then
            Return
        End If
        If (m_sDesignLanguage <> uceDesignLanguage.SelectedItem.DataValue.ToString()) Then
            m_sDesignLanguage = uceDesignLanguage.SelectedItem.DataValue.ToString()
            RaiseEvent SettingsChanged()
        End If
    End Sub

    ''' <summary>
    ''' With one selected row, the export dialog is shown for that row's id and the returned file
    ''' name is passed to ExportLocalizations. With several rows, after the user confirms with OK,
    ''' ExportLocalizations2 is called once per row's id and no dialog is shown. With no rows
    ''' selected, nothing happens.
    ''' </summary>
    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        Dim sFileName As String
        Dim sLangId As String

        If gridProjectLanguages.Selected.Rows.Count = 1 Then
            Dim dlg As New dlgExportLocalization
            sLangId = gridProjectLanguages.Selected.Rows(0).Cells(nCOLLANGUAGEID).Text
            sFileName = dlg.ShowExportLocalizationDialog(m_oProject, MsgBoxTitle, sLangId, Me)
            dlg.Dispose()
            m_oProject.ExportLocalizations(sLangId, sFileName)
        ElseIf gridProjectLanguages.Selected.Rows.Count > 1 Then
            If System.Windows.Forms.MessageBox.Show(ctlLocalization_lng.QuestionExportSeveralLanguages,
                            MsgBoxTitle, MessageBoxButtons.OKCancel,
                            MessageBoxIcon.Information) = DialogResult.OK Then
                For i As Integer = 0 To gridProjectLanguages.Selected.Rows.Count - 1
                    sLangId = gridProjectLanguages.Selected.Rows.Item(i).Cells(nCOLLANGUAGEID).Text
                    m_oProject.ExportLocalizations2(sLangId)
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Appends a placeholder row and a matching entry, both with an empty id and the NotDefined
    ''' name. Save skips it until a language is picked for it in the grid.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        ' Add a new language
        Dim o As Object()

        ReDim o(2)
        o(nCOLLANGUAGE) = ctlLocalization_lng.NotDefined
        o(nCOLLANGUAGEID) = ""
        o(nCOLINSTALLED) = False
        UltraDataSource1.Rows.Add(o)
        Dim e1 As New LangEntry
        e1.Name = ctlLocalization_lng.NotDefined
        e1.LanguageID = ""
        m_ProjectLanguages.Add(e1)

        gridProjectLanguages.UpdateData()

    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnDelete.Click

        ' Returns without deleting when no row is active, even if rows are selected.
        If gridProjectLanguages.ActiveRow Is Nothing Then Return
        If gridProjectLanguages.Rows.Count = 0 Then Return

        ' Row indexes of the selection; InternalDeleteLanguage uses them both for the grid data
        ' source and for m_ProjectLanguages.
        Dim nRowIndexes As New List(Of Integer)

        For i As Integer = 0 To gridProjectLanguages.Selected.Rows.Count - 1
            nRowIndexes.Add(gridProjectLanguages.Selected.Rows(i).Index)
        Next
        InternalDeleteLanguage(nRowIndexes)

        ' Disables Delete once the deletion leaves no selection.
        If gridProjectLanguages.Selected.Rows.Count = 0 Then
            btnDelete.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Asks once for confirmation, naming the language when only one index is given. It then
    ''' removes each language from the project's localizations and languages, from
    ''' m_ProjectLanguages and from the grid rows. Because these calls reach the project at once,
    ''' deletion does not wait for Save.
    ''' </summary>
    Private Sub InternalDeleteLanguage(ByVal nRowIndexes As List(Of Integer))
        Dim l As LangEntry

        Dim sMsg As String = String.Empty
        If nRowIndexes.Count < 1 Then Return
        If nRowIndexes.Count = 1 Then
            Dim entry As LangEntry = m_ProjectLanguages.Item(nRowIndexes(0))
            sMsg = String.Format(ctlLocalization_lng.QuestionDeleteLanguage, entry.Name)
        Else
            sMsg = ctlLocalization_lng.QuestionDeleteLanguages
        End If
        If MessageBox.Show(sMsg,
                           MsgBoxTitle, MessageBoxButtons.OKCancel, _
                           MessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel Then Exit Sub

        ' Sorting and walking from the last index removes higher rows first, so lower indexes
        ' still point at the same entries. For example, {3, 1} becomes {1, 3}: row 3 goes first,
        ' then row 1. Removing row 1 first would shift the old row 3 to index 2.
        nRowIndexes.Sort()
        Dim i As Integer
        Try
            For i = nRowIndexes.Count - 1 To 0 Step -1
                l = m_ProjectLanguages.Item(nRowIndexes(i))
                m_oProject.ClearLocalizations(l.LanguageID)
                m_oProject.DeleteLanguage(l.LanguageID)
                m_ProjectLanguages.RemoveAt(nRowIndexes(i))
                UltraDataSource1.Rows.RemoveAt(nRowIndexes(i))

                ' Deleting the design language resets it to empty in both the project and the held
                ' field, so the combo falls back to the NoTranslation entry.
                If m_sDesignLanguage = l.LanguageID Then
                    m_oProject.DesignLanguage = String.Empty
                    m_oProject.ActiveLanguage = String.Empty
                    m_sDesignLanguage = String.Empty
                End If
            Next i
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, MsgBoxTitle)
            Exit Sub
        End Try

        gridProjectLanguages.UpdateData()

        ' Fill design language combo
        InitDesignLanguageCombo()

        RaiseEvent SettingsChanged()
        RaiseEvent SettingsChanged2()
    End Sub

    Private Sub gridProjectLanguages_AfterSelectChange(ByVal sender As Object, ByVal e As _
            Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles gridProjectLanguages.AfterSelectChange
        ' Delete and Export are enabled whenever at least one row is selected.
        btnDelete.Enabled = gridProjectLanguages.Selected.Rows.Count > 0
        btnUpdate.Enabled = gridProjectLanguages.Selected.Rows.Count > 0
    End Sub

    Private Sub gridProjectLanguages_BeforeExitEditMode(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeExitEditModeEventArgs) Handles gridProjectLanguages.BeforeExitEditMode

        'Save only if canceled operation is not involved
        If e.CancellingEditOperation Then Exit Sub

        'Return if grid itself is empty
        If Me.gridProjectLanguages.ActiveCell Is Nothing Then Exit Sub

        If Me.gridProjectLanguages.ActiveCell.Text Is Nothing OrElse _
            Me.gridProjectLanguages.ActiveCell.Text = "" Then Exit Sub

        ' Goes on only when the text differs from the cell's original value, or when the row still
        ' has no language id.
        If Not (Me.gridProjectLanguages.ActiveCell.OriginalValue.ToString <> _
            Me.gridProjectLanguages.ActiveCell.Text.ToString OrElse _
            String.IsNullOrEmpty(gridProjectLanguages.ActiveRow.Cells(nCOLLANGUAGEID).Text)) Then Exit Sub

        ' Replacing a real language, one whose original text is not NotDefined, needs
        ' confirmation. Cancel sets e.Cancel, so the cell stays in edit mode with the chosen text.
        If Me.gridProjectLanguages.ActiveCell.OriginalValue.ToString <> ctlLocalization_lng.NotDefined AndAlso Me.gridProjectLanguages.ActiveCell.OriginalValue.ToString <> Me.gridProjectLanguages.ActiveCell.Text.ToString Then
            If MessageBox.Show(ctlLocalization_lng.QuestionOverwriteLanguage,
                               MsgBoxTitle, MessageBoxButtons.OKCancel,
                               MessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel Then
                e.Cancel = True
                Exit Sub
            End If
        End If

        ' The value list is the one set in AfterCellActivate; GetValue maps the chosen display
        ' text back to the culture name stored as its value.
        Dim valuelist As Infragistics.Win.IValueList = Me.gridProjectLanguages.ActiveCell.ValueList
        Dim index As Integer = 0
        Dim newLanguageId As String = CType(valuelist.GetValue(Me.gridProjectLanguages.ActiveCell.Text, index), String)
        ' ListIndex is the row's position in UltraDataSource1, which is also the index of its
        ' entry in m_ProjectLanguages.
        Dim nRowIndex As Integer = gridProjectLanguages.ActiveRow.ListIndex

        m_ProjectLanguages.Item(nRowIndex).LanguageID = newLanguageId
        m_ProjectLanguages.Item(nRowIndex).Name = GetLangDisplayName(newLanguageId)

        ' Only the id and installed cells are written here; the language cell keeps the text
        ' chosen in the drop-down.
        UltraDataSource1.Rows(nRowIndex)(nCOLLANGUAGEID) = newLanguageId
        If IsInstalled(newLanguageId) Then
            UltraDataSource1.Rows(nRowIndex)(nCOLINSTALLED) = True
        Else
            UltraDataSource1.Rows(nRowIndex)(nCOLINSTALLED) = False
        End If

        gridProjectLanguages.UpdateData()

        ' Fill design language combo
        InitDesignLanguageCombo()

        If m_bDuringLoad Then Exit Sub

        ' Unlike the design combo, an edited language is written into the project at once through
        ' Save, before both change events are raised.
        Save()
        RaiseEvent SettingsChanged()
        RaiseEvent SettingsChanged2()
    End Sub

    Private Sub gridProjectLanguages_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridProjectLanguages.KeyPress
        If Me.gridProjectLanguages.ActiveCell Is Nothing Then Exit Sub
        ' Enter in the language column moves to the same column in the next row, as if Tab were
        ' pressed.
        If Me.gridProjectLanguages.ActiveCell.Column.Index = nCOLLANGUAGE AndAlso e.KeyChar = ChrW(Keys.Enter) Then
            Me.gridProjectLanguages.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextRowCellByTab, False, False)
        End If
    End Sub

    Private Sub gridProjectLanguages_BeforeRowsDeleted(ByVal sender As System.Object, _
                                                       ByVal e As Infragistics.Win.UltraWinGrid.BeforeRowsDeletedEventArgs) _
         Handles gridProjectLanguages.BeforeRowsDeleted

        ' Rows the grid itself is about to delete are sent through the same confirmed deletion
        ' path as the Delete button.
        Dim nRowIndexes As New List(Of Integer)

        For i As Integer = 0 To e.Rows.Length - 1
            nRowIndexes.Add(e.Rows(i).Index)
        Next
        ' InternalDeleteLanguage removes the rows from UltraDataSource1 itself, so the grid's own
        ' deletion does not go ahead.
        e.Cancel = True
        InternalDeleteLanguage(nRowIndexes)
    End Sub

    Private Sub gridProjectLanguages_AfterCellActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridProjectLanguages.AfterCellActivate
        ' A fresh value list is built each time a language cell is activated, passing the row's
        ' current id so that its own language stays selectable.
        If gridProjectLanguages.ActiveCell.Column.Index = nCOLLANGUAGE Then
            Dim sLangID As String = gridProjectLanguages.ActiveRow.Cells.Item(nCOLLANGUAGEID).Text
            Me.gridProjectLanguages.ActiveCell.ValueList = CType(GetLanguageList(sLangID), Infragistics.Win.IValueList)
        End If
    End Sub

    ''' <summary>
    ''' Adds a NotDefined item with an empty value only when the row has no id yet. Every culture is
    ''' listed unless another project row already uses its name, except the row's own current
    ''' language. A culture is also dropped when its DisplayName equals the invariant culture's
    ''' DisplayName. Items are sorted by display text in ascending order.
    ''' </summary>
    Private Function GetLanguageList(ByVal sCurrentLangID As String) As Infragistics.Win.ValueList
        Dim languageList As New Infragistics.Win.ValueList
        If sCurrentLangID = "" Then
            languageList.ValueListItems.Add(sCurrentLangID, ctlLocalization_lng.NotDefined)
        End If
        Dim i As Integer
        For i = 0 To System.Globalization.CultureInfo.GetCultures(Globalization.CultureTypes.AllCultures).Length - 1
            Dim languageDescriptor As System.Globalization.CultureInfo = System.Globalization.CultureInfo.GetCultures(Globalization.CultureTypes.AllCultures)(i)
            If (Not LanguageIDExists(m_ProjectLanguages, languageDescriptor.Name) Or languageDescriptor.Name = sCurrentLangID) _
                And languageDescriptor.DisplayName <> Globalization.CultureInfo.GetCultureInfo("").DisplayName Then
                languageList.ValueListItems.Add(languageDescriptor.Name, languageDescriptor.DisplayName)
            End If
        Next

        languageList.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        Return languageList
    End Function

    ''' <summary>
    ''' Linear search by exact id; entries that are Nothing fail the TypeOf test and are skipped.
    ''' </summary>
    Private Function LanguageIDExists(ByVal collList As List(Of LangEntry), ByVal id As String) As Boolean
        For i As Integer = 0 To collList.Count - 1
            If TypeOf collList.Item(i) Is LangEntry AndAlso collList.Item(i).LanguageID = id Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Empty or Nothing maps to NoTranslation. Any other id goes to CultureInfo.GetCultureInfo,
    ''' which throws CultureNotFoundException for an unknown culture name.
    ''' </summary>
    Private Function LanguageNameByIdentifier(ByVal sLangID As String) As String

        If String.IsNullOrEmpty(sLangID) Then
            Return ctlLocalization_lng.NoTranslation
        Else
            Return System.Globalization.CultureInfo.GetCultureInfo(sLangID).DisplayName
        End If

    End Function

    Private Sub gridProjectLanguages_InitializeLayout(ByVal sender As Object, _
            ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles gridProjectLanguages.InitializeLayout

        ' Only the language column can be edited, as a drop-down. The id and installed columns are
        ' display-only and skipped by Tab, and clicking a header selects the column.
        e.Layout.Bands(0).Columns(nCOLLANGUAGE).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        e.Layout.Bands(0).Columns(nCOLLANGUAGEID).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Edit
        e.Layout.Bands(0).Columns(nCOLINSTALLED).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox

        e.Layout.Bands(0).Columns(nCOLLANGUAGE).TabStop = True
        e.Layout.Bands(0).Columns(nCOLLANGUAGEID).TabStop = False
        e.Layout.Bands(0).Columns(nCOLINSTALLED).TabStop = False
        e.Layout.Bands(0).Columns(nCOLLANGUAGE).CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
        e.Layout.Bands(0).Columns(nCOLLANGUAGEID).CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        e.Layout.Bands(0).Columns(nCOLINSTALLED).CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit

        e.Layout.Bands(0).Columns(nCOLLANGUAGE).Header.Caption = ctlLocalization_lng.Language
        e.Layout.Bands(0).Columns(nCOLLANGUAGEID).Header.Caption = ctlLocalization_lng.LanguageID
        e.Layout.Bands(0).Columns(nCOLINSTALLED).Header.Caption = ctlLocalization_lng.Installed

        e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.Select

    End Sub

    ' handles Change SystemColors event
    Private Sub ctlLocalization_SystemColorsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SystemColorsChanged
        ' Reapplies grid colors when the system colors change.
        Call modColorLabel.RefreshUltraWinGrid(gridProjectLanguages)
    End Sub

End Class
