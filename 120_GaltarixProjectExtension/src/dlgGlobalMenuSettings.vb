' Dialog for editing the per-language names of a menu or function item, one grid row per language.
' Start takes the caller's list, keeps a copy as the snapshot, ensures at least one entry exists,
' fills the grid from the list and shows the dialog modally. Grid and button handlers write
' straight into m_localizations by row index, so grid rows and list entries must stay in the same
' order; add and delete change both. On OK, closing is blocked until every entry has a language
' and a name. On Cancel after edits, the user is asked whether to restore the snapshot. Row 0
' holds the default language, which cannot be deleted or changed.
Option Strict On
Option Explicit On
Imports System.Windows.Forms
Imports Galtarix.Shared.modHelp
Imports Galtarix.Shared
Imports Microsoft.Win32
Public Class dlgGlobalMenuSettings

#Region " Of Where to get - reads get text"

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        RefreshUltraWinGrid(Grid)
    End Sub

    ''' <summary>
    ''' Gives the list as it stands after the dialog; this may be a different list object than the
    ''' one passed to Start if an empty list was replaced or a cancel restored the snapshot.
    ''' </summary>
    Public ReadOnly Property LocalizationItemsList() As List(Of [Shared].Localization)
        Get
            Return m_localizations
        End Get
    End Property

    ''' <summary>
    ''' Chooses which caption resources Start uses for the window title and label.
    ''' </summary>
    Public Enum ItemType
        menu
        func
    End Enum

#Region "Private members"

    Private m_bDuringLoad As Boolean
    Private m_bChanged As Boolean = False
    ''' <summary>
    ''' The working list. Grid row i always edits entry i of this list.
    ''' </summary>
    Private m_localizations As List(Of [Shared].Localization) = New List(Of [Shared].Localization)
    ''' <summary>
    ''' Snapshot taken in Start and copied back when the user cancels and discards changes.
    ''' </summary>
    Private m_localizations_original As List(Of [Shared].Localization) = New List(Of [Shared].Localization)
    Private nCONTEXTID As Integer = 3350
    Private Const DEFAULT_LANGUAGE_KEY As String = "en-US"
#End Region

#Region "Start method"
    ''' <summary>
    ''' Returns True if any edit was made while the dialog was open (name, language, add or delete),
    ''' even if a cancel later restored the snapshot. The list is assigned by reference, so edits
    ''' change the caller's own list unless SetLocalizationItemsList replaces it.
    ''' </summary>
    Public Overloads Function Start(ByVal Owner As IWin32Window, ByVal localizations As List(Of [Shared].Localization), ByVal itemType As ItemType, Optional ByVal defaultItemName As String = "") As Boolean
        Dim itemDefaultName As String
        Grid.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.Select
        Grid.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        m_localizations = localizations
        ' Snapshot taken before the list is padded, so an empty input gives an empty snapshot, and
        ' Nothing gives Nothing.
        m_localizations_original = CloneLocalizations(m_localizations)
        SetLocalizationItemsList(defaultItemName)
        ' Index 0 is safe here because SetLocalizationItemsList guarantees at least one entry.
        itemDefaultName = m_localizations(0).Name

        If itemType = dlgGlobalMenuSettings.ItemType.func Then
            Me.Text = String.Format(dlgGlobalMenuSettingsResources.dlgGlobalMenuSettings_lng.FuncCaption, itemDefaultName)
            ulbCaption.Text = dlgGlobalMenuSettingsResources.dlgGlobalMenuSettings_lng.labelFuncCaption
        Else
            Me.Text = String.Format(dlgGlobalMenuSettingsResources.dlgGlobalMenuSettings_lng.MenuCaption, itemDefaultName)
            ulbCaption.Text = dlgGlobalMenuSettingsResources.dlgGlobalMenuSettings_lng.labelMenuCaption
        End If

        m_bDuringLoad = True
        SetColumns()

        InitGrid()
        m_bDuringLoad = False

        Me.ShowDialog(Owner)
        Return m_bChanged
    End Function

    ''' <summary>
    ''' Copies only Name and Language into new objects, so later edits to the working entries do not
    ''' reach the snapshot.
    ''' </summary>
    Private Function CloneLocalizations(ByVal localizations As List(Of [Shared].Localization)) As List(Of [Shared].Localization)
        If localizations Is Nothing Then
            Return Nothing
        End If
        Dim clonedLocalizations As List(Of [Shared].Localization) = New List(Of [Shared].Localization)(localizations.Count)
        For Each localization As [Shared].Localization In localizations
            Dim clonedLocalization As New [Shared].Localization
            clonedLocalization.Name = localization.Name
            clonedLocalization.Language = localization.Language
            clonedLocalizations.Add(clonedLocalization)
        Next
        Return clonedLocalizations
    End Function

    ''' <summary>
    ''' Creates a new one-entry list (en-US, with the given name) when the list is Nothing or empty;
    ''' otherwise the list is left as is.
    ''' </summary>
    Private Sub SetLocalizationItemsList(Optional ByVal defaultValue As String = "")

        'If menu is empty, add default localization with default item name
        If (m_localizations Is Nothing) OrElse (m_localizations.Count <= 0) Then
            m_localizations = New List(Of [Shared].Localization)
            Dim defaultLocalization As New [Shared].Localization
            defaultLocalization.Language = DEFAULT_LANGUAGE_KEY
            defaultLocalization.Name = defaultValue
            m_localizations.Add(defaultLocalization)
        End If

    End Sub

    Private Sub SetColumns()
        Grid.DisplayLayout.Bands(0).Columns(0).Header.Caption = dlgGlobalMenuSettingsResources.dlgGlobalMenuSettings_lng.Language
        Grid.DisplayLayout.Bands(0).Columns(1).Header.Caption = dlgGlobalMenuSettingsResources.dlgGlobalMenuSettings_lng.Name
    End Sub
#End Region

#Region "Grid initializing and handling"
    Private Sub InitGrid()
        Dim i As Integer
        ' Rows are appended in list order, which sets up the row index equals list index rule the
        ' handlers rely on.
        For i = 0 To m_localizations.Count - 1
            AddRow2Grid(m_localizations(i))
        Next
    End Sub

    Private Sub AddRow2Grid(ByVal oCE As [Shared].Localization)
        ' Column 0 shows the display name of the language; the ID itself is recovered later from
        ' the value list in Grid_CellListSelect.
        Dim aData(1) As String
        aData(0) = modMain.GetLangDisplayName(oCE.Language)
        aData(1) = oCE.Name
        UltraDataSource1.Rows.Add(aData)
        Grid.UpdateData()
        ' Makes the newly added row active, so after btnAdd the cursor sits on the new empty row.
        Grid.ActiveRow = Grid.Rows(Grid.Rows.Count - 1)
    End Sub

    ''' <summary>
    ''' Builds the language dropdown for the active cell. It needs Grid.ActiveCell to be set, which
    ''' holds when it is called from AfterCellActivate. An ID is offered if it is the cell's current
    ''' language, or if no entry uses it yet and its display name is not the invariant-culture text.
    ''' Example: entries en-US and de-DE with the German row active gives de-DE plus all unused IDs,
    ''' but not en-US.
    ''' </summary>
    Private Function GetLanguageList() As Infragistics.Win.ValueList
        Dim langID As String
        Dim langDisplayName As String
        Dim functionReturnValue As Infragistics.Win.ValueList = New Infragistics.Win.ValueList
        Dim ktmLanguages As ArrayList = Me.GetKtmGlobalCultures()
        For j As Integer = 0 To ktmLanguages.Count - 1
            langID = CType(ktmLanguages.Item(j), String)
            langDisplayName = modMain.GetLangDisplayName(langID)
            If Grid.ActiveCell.Text.Equals(langDisplayName) OrElse (Not Me.LanguageIDExists(m_localizations, langID) And Not langDisplayName = "Invariant Language (Invariant Country)") Then
                functionReturnValue.ValueListItems.Add(langID, langDisplayName)
            End If
        Next

        functionReturnValue.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        Return functionReturnValue
    End Function

    ''' <summary>
    ''' Merges the ten built-in IDs with the registry value names, skipping duplicates. If the key
    ''' is absent, only the ten defaults are returned. Each call returns a new list.
    ''' </summary>
    Private Function GetKtmGlobalCultures() As ArrayList
        Dim i As Integer
        Dim globalLanguages As String()
        Dim defaultLanguages As ArrayList
        Dim ktmLanguage As String = String.Empty

        defaultLanguages = Me.GetKtmDefaultCultures()
        globalLanguages = Me.GetKtmInstalledCultures()
        If Not globalLanguages Is Nothing Then
            For i = 0 To globalLanguages.Length - 1
                ktmLanguage = globalLanguages(i)
                If Not defaultLanguages.Contains(ktmLanguage) Then
                    defaultLanguages.Add(ktmLanguage)
                End If
            Next
        End If
        Return defaultLanguages
    End Function

    Private Function GetKtmDefaultCultures() As ArrayList
        Dim languages As ArrayList = New ArrayList
        languages.Add(DEFAULT_LANGUAGE_KEY) 'en-US
        languages.Add("en-GB")
        languages.Add("de-DE")
        languages.Add("zh-Hans")
        languages.Add("fr-FR")
        languages.Add("it-IT")
        languages.Add("ja-JP")
        languages.Add("pt-BR")
        languages.Add("ru-RU")
        languages.Add("es-ES")

        Return languages
    End Function

    ''' <summary>
    ''' Opens the key read-only under HKEY_LOCAL_MACHINE and treats its value names, not their data,
    ''' as culture IDs. Returns Nothing when the key is missing or has no values.
    ''' </summary>
    Private Function GetKtmInstalledCultures() As String()
        Dim ktmLanguagesKey As RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Galtarix\Transformation\4.0\Languages", False)

        If (Not ((ktmLanguagesKey Is Nothing))) AndAlso (ktmLanguagesKey.ValueCount > 0) Then
            Return ktmLanguagesKey.GetValueNames()
        End If

        Return Nothing
    End Function

    Private Function LanguageIDExists(ByVal menuList As List(Of [Shared].Localization), ByVal id As String) As Boolean
        Dim i As Integer
        For i = 0 To menuList.Count - 1
            ' Entries that are Nothing fail the TypeOf test and are skipped instead of throwing.
            If Not (TypeOf menuList.Item(i) Is [Shared].Localization) Then
                Continue For
            End If
            If menuList.Item(i).Language = id Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Same scan as LanguageIDExists but returns the first matching entry, or Nothing.
    ''' </summary>
    Private Function GetMenuEntryById(ByVal menuList As List(Of [Shared].Localization), ByVal id As String) As [Shared].Localization
        Dim i As Integer
        For i = 0 To menuList.Count - 1
            If Not (TypeOf menuList.Item(i) Is [Shared].Localization) Then
                Continue For
            End If
            If menuList.Item(i).Language = id Then
                Return menuList.Item(i)
            End If
        Next
        Return Nothing
    End Function

    Private Function ValidateNames() As Boolean
        Dim i As Integer

        For i = 0 To m_localizations.Count - 1
            ' VB string equality treats Nothing as "", so both an unset and an empty name fail
            ' here.
            If m_localizations.Item(i).Name = "" Then
                Return False
            End If
        Next

        Return True
    End Function

    Private Function ValidateLanguages() As Boolean
        Dim i As Integer

        For Each localization As [Shared].Localization In m_localizations
            ' Rows added by btnAdd start with Language "" and fail this check until a language is
            ' picked.
            If localization.Language = "" Then
                Return False
            End If
        Next

        Return True
    End Function
#End Region

#Region "Grid events"
    Private Sub InternalShowHelp()
        Galtarix.Shared.modHelp.ShowHelp(0, nCONTEXTID, Reflection.Assembly.GetEntryAssembly, oIApplication.MsgBoxTitle, "")
    End Sub

    Private Sub Grid_AfterCellActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid.AfterCellActivate

        ' Selects the whole row of the clicked cell.
        Grid.ActiveCell.Row.Selected = True

        If (Grid.ActiveCell.Column.Index = 0) Then
            ' Rebuilt on every activation so the list reflects the languages already taken by
            ' other rows.
            Grid.ActiveCell.ValueList = GetLanguageList()
        End If
    End Sub

    Private Sub Grid_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles Grid.InitializeLayout
        ' DropDownList style restricts the language cell to values from its value list, so no free
        ' text can be typed.
        e.Layout.Bands(0).Columns(0).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
    End Sub


    Private Sub Grid_BeforeExitEditMode(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeExitEditModeEventArgs) Handles Grid.BeforeExitEditMode

        ' A cancelled edit leaves the list untouched and just leaves edit mode.
        If (e.CancellingEditOperation) Then
            Grid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode)
            Exit Sub
        End If

        If Grid.ActiveCell.Column.Index = 1 Then
            'if no change do nothing
            If Not IsDBNull(Grid.ActiveCell.Value) AndAlso (Grid.ActiveCell.Value.ToString() = Grid.ActiveCell.Text) Then
                Exit Sub
            End If
            Try
                ' Writes the typed name into the list entry at the same row index.
                m_localizations(Grid.ActiveCell.Row.Index).Name = Grid.ActiveCell.Text
                m_bChanged = True
            Catch
                MessageBox.Show(Err.Description, "")
                ' On failure, the cell stays in edit mode after the error text from the VB Err
                ' object is shown.
                e.Cancel = True
            End Try
        End If

    End Sub

    Private Sub Grid_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Grid.KeyPress
        If Not Grid.ActiveCell Is Nothing Then
            ' Tab on the name cell of the last row moves focus out of the grid to the form control
            ' with the next TabIndex. If there is none, focus wraps to the control with TabIndex
            ' 0. Only direct children of the form are scanned.
            If e.KeyChar = ChrW(Keys.Tab) And Grid.ActiveCell.Row.Equals(Grid.Rows(Grid.Rows.Count - 1)) And Grid.ActiveCell.Column.Index = 1 Then
                Dim oNextControl As Control = Nothing
                Dim oFirstControl As Control = Nothing

                For Each llControl As Control In Me.Controls
                    If (llControl.TabIndex = 0) Then
                        oFirstControl = llControl
                    End If
                    If (llControl.TabIndex = Me.ActiveControl.TabIndex + 1) Then
                        oNextControl = llControl
                        Exit For
                    End If
                Next

                If Not (oNextControl Is Nothing) Then
                    oNextControl.Focus()
                Else
                    oFirstControl.Focus()
                End If
            End If

            ' Enter commits the name edit, which runs Grid_BeforeExitEditMode and stores the name.
            If Grid.ActiveCell.Column.Index = 1 AndAlso e.KeyChar = Chr(Keys.Enter) Then
                Grid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Maps the chosen display text back to its ID through the cell's value list and stores that ID
    ''' as the entry's Language. The index argument is only an output for GetValue.
    ''' </summary>
    Private Sub Grid_CellListSelect(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles Grid.CellListSelect

        Dim l As [Shared].Localization = m_localizations(e.Cell.Row.Index)
        Dim vL As Infragistics.Win.IValueList = e.Cell.ValueList
        Dim sText As String = e.Cell.Text
        Dim index As Integer = 0
        l.Language = CType(vL.GetValue(sText, index), String)
        m_bChanged = True

    End Sub
#End Region

#Region "Dialog events"
    Private Sub dlgGlobalMenuSettings_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Select Case Me.DialogResult

            Case DialogResult.OK
                Dim nIdx As Integer = 0
                Dim sLang As String = ""

                ' A pending edit is committed first, so a typed name reaches the list before it is
                ' validated.
                If Not (Grid.ActiveCell Is Nothing) Then
                    If Grid.ActiveCell.IsInEditMode Then
                        Grid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode)
                    End If
                End If

                ' Languages are checked before names; either failure cancels the close and keeps
                ' the dialog open.
                If Not ValidateLanguages() Then
                    MsgBox(String.Format(dlgGlobalMenuSettingsResources.dlgGlobalMenuSettings_lng.err_UnassignedLanguage, nIdx.ToString()), MsgBoxStyle.Exclamation, oIApplication.MsgBoxTitle)
                    e.Cancel = True
                    Exit Sub
                End If

                If Not ValidateNames() Then
                    MsgBox(String.Format(dlgGlobalMenuSettingsResources.dlgGlobalMenuSettings_lng.err_MissingTranslation, modMain.GetLangDisplayName(sLang)), MsgBoxStyle.Exclamation, oIApplication.MsgBoxTitle)
                    e.Cancel = True
                    Exit Sub
                End If

            Case DialogResult.Cancel

                'If user abort dialog ask if changes should
                'be ignored (default answer "Yes")
                If m_bChanged Then
                    Select Case MsgBox(dlgGlobalMenuSettingsResources.dlgGlobalMenuSettings_lng.Cancel, MsgBoxStyle.YesNoCancel, oIApplication.MsgBoxTitle)
                        Case MsgBoxResult.No, MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            m_localizations = CloneLocalizations(m_localizations_original)
                    End Select
                End If
        End Select

    End Sub

    Private Sub dlgGlobalMenuSettings_SystemColorsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SystemColorsChanged
        ' Reapplies the grid refresh from the constructor when system colors change.
        RefreshUltraWinGrid(Grid)
    End Sub

    Private Sub dlgGlobalMenuSettings_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub
#End Region

#Region "Button Code"
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click

        ' Allows only one row without a language at a time, since a new row cannot be added until
        ' the previous one has a language.
        If Not ValidateLanguages() Then
            MsgBox(dlgGlobalMenuSettingsResources.dlgGlobalMenuSettings_lng.err_UnassignedLanguage, MsgBoxStyle.Exclamation, oIApplication.MsgBoxTitle)
            Exit Sub
        End If

        ' Stops adding once every available culture has a row. Example: 10 defaults plus 2 extra
        ' registry names allows 12 rows.
        If Grid.Rows.Count = GetKtmGlobalCultures().Count Then
            MsgBox(dlgGlobalMenuSettingsResources.dlgGlobalMenuSettings_lng.err_NoMoreLng, MsgBoxStyle.Exclamation, oIApplication.MsgBoxTitle)
            Exit Sub
        End If

        Dim oL As New [Shared].Localization
        Try
            oL.Name = ""
            oL.Language = ""
            ' The entry is added to the list before the grid row, keeping list and grid indices
            ' aligned.
            m_localizations.Add(oL)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, oIApplication.MsgBoxTitle)
            Exit Sub
        End Try

        AddRow2Grid(oL)
        m_bChanged = True
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click

        If Grid.ActiveRow Is Nothing Then
            Exit Sub
        End If

        If m_localizations.Count = 0 Then
            Exit Sub
        End If

        ' Row 0 is the default language and the last remaining entry is kept, so neither can be
        ' deleted.
        If m_localizations.Count = 1 Or Grid.ActiveRow.Index = 0 Then
            MsgBox(dlgGlobalMenuSettingsResources.dlgGlobalMenuSettings_lng.err_DelDefaultLanguage, MsgBoxStyle.Exclamation, oIApplication.MsgBoxTitle)
            Exit Sub
        End If

        ' The index is saved before removal so the selection can be restored afterwards.
        Dim index As Integer = Grid.ActiveRow.Index
        Try
            m_localizations.RemoveAt(Grid.ActiveRow.Index)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, oIApplication.MsgBoxTitle)
            Exit Sub
        End Try

        UltraDataSource1.Rows.RemoveAt(Grid.ActiveRow.Index)
        ' If the last row was removed, the selection moves to the new last row. Example: 3 rows,
        ' delete index 2, index becomes 1.
        If Grid.Rows.Count - 1 < index Then
            index = Grid.Rows.Count - 1
        End If

        Grid.ActiveRow = Grid.Rows(index)
        m_bChanged = True
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

#End Region

    Private Sub Grid_BeforeCellListDropDown(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles Grid.BeforeCellListDropDown
        ' Together with Grid_InitializeRow, this keeps the default language in row 0 from being
        ' changed.
        If e.Cell.Row.Index = 0 Then
            e.Cancel = True
        End If
    End Sub

    Private Sub Grid_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles Grid.InitializeRow
        If e.Row.Index = 0 Then
            ' Disables the language cell of row 0 so it cannot be activated or edited.
            e.Row.Cells(0).Activation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        End If
    End Sub

#End Region

End Class
