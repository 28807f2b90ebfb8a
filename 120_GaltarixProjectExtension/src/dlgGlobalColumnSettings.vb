' A modal dialog for editing one global column's localized names, one row per language, in an
' Infragistics grid. Start copies the column's names into a private working list and fills the
' grid from it. The grid event handlers and the Add/Delete buttons then change the list and the
' grid rows together. The list is written back to the column only when the dialog closes with OK
' and passes validation. Start returns the change flag once the modal dialog has closed.
Imports Galtarix.Shared.Deployment
Imports Galtarix.Shared
Imports Infragistics.Win
Imports Galtarix.Cascade.Project
Imports System.Resources
Imports Infragistics.Win.UltraWinGrid


Public Class dlgGlobalColumnSettings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Working copy of one localized name: a name and a language ID (a culture name such as those
    ''' from CultureInfo). Both start as empty strings, which the validators treat as not yet filled
    ''' in.
    ''' </summary>
    Private Class ColEntry

        Public Sub New()
            ColName = ""
            ColLanguageID = ""
        End Sub


        Public Property Name() As String
            Get
                Return ColName
            End Get
            Set(ByVal value As String)
                ColName = value
            End Set
        End Property

        Public Property LanguageID() As String
            Get
                Return ColLanguageID
            End Get
            Set(ByVal value As String)
                ColLanguageID = value
            End Set
        End Property

        Private ColName As String
        Private ColLanguageID As String
    End Class

    Private m_bDuringLoad As Boolean
    ''' <summary>
    ''' Set by any name edit, language pick, add or delete. Start returns it, and a Cancel close
    ''' uses it to decide whether to ask for confirmation.
    ''' </summary>
    Private m_bChanged As Boolean = False
    ''' <summary>
    ''' Item i of this list always matches row i of UltraDataSource1, because rows are only added or
    ''' removed in both places at the same index. The handlers use the grid row index to reach the
    ''' entry, so the order must stay in step.
    ''' </summary>
    Private m_ArrColumn As New System.Collections.Generic.List(Of ColEntry)
    ''' <summary>
    ''' The column being edited. It is only written in the OK branch of the Closing handler.
    ''' </summary>
    Private m_oColumn As CscGlobalColumn

    ''' <summary>
    ''' Help context ID passed to modHelp.ShowHelp by InternalShowHelp.
    ''' </summary>
    Private nCONTEXTID As Integer = 2050

    Public Sub New()
        InitializeComponent()
        modColorLabel.RefreshUltraWinGrid(Grid)
    End Sub

    ''' <summary>
    ''' Fills the working list and the grid, sets the caption, then shows the dialog modally. All
    ''' committing happens in the Closing handler before ShowDialog returns.
    ''' </summary>
    Public Function Start(ByVal Owner As System.Windows.Forms.IWin32Window, ByVal oColumn As CscGlobalColumn) As Boolean

        m_oColumn = oColumn

        InitGrid()

        'get localizable names of column
        Dim i As Integer
        Dim oColEntry As ColEntry
        ' The names are copied into ColEntry objects, so edits in the grid do not reach the column
        ' until the OK close.
        For i = 0 To oColumn.LocalizableNames.Count - 1
            oColEntry = New ColEntry
            oColEntry.Name = oColumn.LocalizableNames.ItemByIndex(i).Name
            oColEntry.LanguageID = oColumn.LocalizableNames.ItemByIndex(i).LanguageID
            m_ArrColumn.Add(oColEntry)
        Next

        Dim sName As String
        ' The caption uses the name for the current application language if one exists. Otherwise
        ' it uses the first entry.
        If LanguageIDExists(m_ArrColumn, modMain.GetLanguage()) Then
            sName = GetColEntryById(m_ArrColumn, modMain.GetLanguage()).Name
        Else
            ' This requires the column to have at least one localizable name, or indexing entry 0
            ' throws.
            sName = m_ArrColumn(0).Name
        End If

        Me.Text = String.Format(dlgGlobalColumnSettingsResources.dlgGlobalColumnSettings_lng.Caption, sName)


        ' Stays true only while InitTree adds the initial rows.
        m_bDuringLoad = True

        InitTree()

        m_bDuringLoad = False

        Me.ShowDialog(Owner)

        Return m_bChanged

    End Function

    Private Sub InitGrid()
        ' Column 0 holds the language and column 1 the name. The handlers below test these column
        ' indexes.
        Grid.DisplayLayout.Bands(0).Columns(0).Header.Caption = dlgGlobalColumnSettingsResources.dlgGlobalColumnSettings_lng.Language
        Grid.DisplayLayout.Bands(0).Columns(1).Header.Caption = dlgGlobalColumnSettingsResources.dlgGlobalColumnSettings_lng.Name
    End Sub

    Private Sub InitTree()
        Dim i As Integer
        For i = 0 To m_ArrColumn.Count - 1
            AddLN2Grid(m_ArrColumn(i))
        Next
    End Sub

    ''' <summary>
    ''' The language is shown by its display name while the ColEntry keeps the ID. Grid.UpdateData
    ''' pushes the new row into the grid at once.
    ''' </summary>
    Private Sub AddLN2Grid(ByVal oCE As ColEntry)
        Dim arrStrings(1) As String
        arrStrings(0) = modMain.GetLangDisplayName(oCE.LanguageID)
        arrStrings(1) = oCE.Name
        UltraDataSource1.Rows.Add(arrStrings)
        Grid.UpdateData()
    End Sub

    ''' <summary>
    ''' The language drop-down is rebuilt each time a language cell is activated, so it always
    ''' leaves out languages already used by any row.
    ''' </summary>
    Private Sub Grid_AfterCellActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid.AfterCellActivate
        'ich muss die ganze Row markieren, sonst kann ich keine Shortcuts verwenden
        Grid.ActiveCell.Row.Selected = True
        'Value are the languages here
        If Grid.ActiveCell.Column.Index = 0 Then
            Grid.ActiveCell.ValueList = GetLanguageList()
        End If
    End Sub

    Private Sub Grid_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles Grid.InitializeLayout
        e.Layout.Bands(0).Columns(0).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
    End Sub

    ''' <summary>
    ''' Commits a name edit into the working list. A cancelled (Escape) edit just leaves edit mode.
    ''' Edits in the language column are handled by Grid_CellListSelect instead.
    ''' </summary>
    Private Sub Grid_BeforeExitEditMode(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeExitEditModeEventArgs) Handles Grid.BeforeExitEditMode
        'abort editing if requested (ESC key)
        If e.CancellingEditOperation = True Then
            Grid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
            Exit Sub
        End If

        Dim sName As String
        If Grid.ActiveCell.Column.Index = 1 Then
            If IsDBNull(Grid.ActiveCell.Value) = False Then
                ' If the text is unchanged, nothing is written and the change flag stays as it is.
                If Grid.ActiveCell.Value.ToString = Grid.ActiveCell.Text Then Exit Sub
            End If

            Try
                sName = Grid.ActiveCell.Text
                ' The row index is valid for m_ArrColumn because the list and the grid rows are
                ' kept in the same order.
                m_ArrColumn(Grid.ActiveCell.Row.Index).Name = sName
                m_bChanged = True
            Catch
                MessageBox.Show(Err.Description, "")
                ' Cancelling keeps the cell in edit mode after the error message.
                e.Cancel = True
            End Try
        End If
    End Sub

    Private Sub Grid_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Grid.KeyPress
        If Grid.ActiveCell Is Nothing = False Then
            If Grid.ActiveCell.Column.Index = 1 Then
                ' Enter in the name column leaves edit mode, which runs Grid_BeforeExitEditMode
                ' and stores the name.
                If e.KeyChar = ChrW(13) Then
                Grid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each item's data value is the culture name and its display text is the DisplayName.
    ''' Grid_CellListSelect maps the selected text back to the culture name.
    ''' </summary>
    Private Function GetLanguageList() As ValueList
        Dim oList As New ValueList

        Dim i As Integer
        For i = 0 To Globalization.CultureInfo.GetCultures(Globalization.CultureTypes.AllCultures).Length - 1
            Dim language As Globalization.CultureInfo = Globalization.CultureInfo.GetCultures(Globalization.CultureTypes.AllCultures)(i)
            ' Skips cultures already assigned to a row and the invariant culture, which is matched
            ' by its display text.
            If LanguageIDExists(m_ArrColumn, language.Name) = False And language.DisplayName <> "Invariant Language (Invariant Country)" Then
                oList.ValueListItems.Add(language.Name, language.DisplayName)
            End If
        Next
        oList.SortStyle = ValueListSortStyle.Ascending
        Return (oList)
    End Function

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        ' A new row cannot be added until every existing row has a language. This allows at most
        ' one row without a language at a time.
        If Not ValidateLanguages() Then
            MsgBox(dlgGlobalColumnSettingsResources.dlgGlobalColumnSettings_lng.err_UnassignedLanguage, MsgBoxStyle.Exclamation, modMain.oIApplication.MsgBoxTitle)
            Exit Sub
        End If

        Dim oCE As New ColEntry
        Try
            oCE.Name = ""
            oCE.LanguageID = ""
            m_ArrColumn.Add(oCE)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, modMain.oIApplication.MsgBoxTitle)
            Exit Sub
        End Try

        ' The empty entry is added to the list first, then to the grid, keeping both in the same
        ' order.
        AddLN2Grid(oCE)
        m_bChanged = True
    End Sub

    Private Sub dlgGlobalColumnSettings_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        Dim i As Integer
        Dim sLang As String
        Dim oLocalizableName As CscLocalizableName
        Select Case Me.DialogResult
            Case System.Windows.Forms.DialogResult.OK
                'commit change made to grid
                If Grid.ActiveCell Is Nothing = False Then
                    If Grid.ActiveCell.IsInEditMode Then
                        Grid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                    End If
                End If

                i = 0
                sLang = ""

                ' Any failed check cancels the close, so the user can correct the rows.
                If ValidateLanguages() = False Then
                    MsgBox(String.Format(dlgGlobalColumnSettingsResources.dlgGlobalColumnSettings_lng.err_UnassignedLanguage, i.ToString), MsgBoxStyle.Exclamation, modMain.oIApplication.MsgBoxTitle)
                    e.Cancel = True
                    Exit Sub
                End If

                If ValidateNames() = False Then
                    MsgBox(String.Format(dlgGlobalColumnSettingsResources.dlgGlobalColumnSettings_lng.err_MissingTranslation, modMain.GetLangDisplayName(sLang)), MsgBoxStyle.Exclamation, modMain.oIApplication.MsgBoxTitle)
                    e.Cancel = True
                    Exit Sub
                End If


                Try
                    ' Entry 0 overwrites the column's first name in place rather than being
                    ' removed and added again.
                    m_oColumn.LocalizableNames.ItemByIndex(0).LanguageID = m_ArrColumn(0).LanguageID
                    m_oColumn.LocalizableNames.ItemByIndex(0).Name = m_ArrColumn(0).Name
                Catch ex As Exception
                    MsgBox(ex.Message)
                    e.Cancel = True
                    Exit Sub
                End Try

                ' Index 1 is removed Count-1 times, leaving only the first name. For example, with
                ' 3 existing names this removes index 1 twice.
                For i = 1 To m_oColumn.LocalizableNames.Count - 1
                    m_oColumn.LocalizableNames.RemoveByIndex(1)
                Next

                ' Entries 1 and up are appended as new localizable names in list order. With 2
                ' list entries, this adds one name at index 1.
                For i = 1 To m_ArrColumn.Count - 1
                    oLocalizableName = New CscLocalizableNameClass()
                    m_oColumn.LocalizableNames.Add(oLocalizableName)
                    m_oColumn.LocalizableNames.ItemByIndex(i).LanguageID = m_ArrColumn(i).LanguageID
                    m_oColumn.LocalizableNames.ItemByIndex(i).Name = m_ArrColumn(i).Name
                Next
            Case System.Windows.Forms.DialogResult.Cancel
                ' With unsaved changes, only Yes lets the dialog close. No or Cancel keep it open.
                If m_bChanged Then
                    Dim res As MsgBoxResult
                    res = MsgBox(dlgGlobalColumnSettingsResources.dlgGlobalColumnSettings_lng.Cancel, MsgBoxStyle.YesNoCancel, modMain.oIApplication.MsgBoxTitle)
                    If res = MsgBoxResult.No Or res = MsgBoxResult.Cancel Then
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' False if any entry has an empty name, including a row added but never named.
    ''' </summary>
    Private Function ValidateNames() As Boolean
        Dim i As Integer
        For i = 0 To m_ArrColumn.Count - 1
            If m_ArrColumn(i).Name = "" Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' False if any entry has no language, as with a freshly added row.
    ''' </summary>
    Private Function ValidateLanguages() As Boolean

        Dim i As Integer
        For i = 0 To m_ArrColumn.Count - 1
            If m_ArrColumn(i).LanguageID = "" Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Stores the chosen language in the entry for that row. ValueList.GetValue maps the cell's
    ''' display text back to its culture name.
    ''' </summary>
    Private Sub Grid_CellListSelect(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles Grid.CellListSelect
        Dim list As Integer
        list = 0
        Dim cePointer As ColEntry = m_ArrColumn(e.Cell.Row.Index)
        Dim valueList = e.Cell.ValueList
        Dim selectedLanguage As String = e.Cell.Text
        cePointer.LanguageID = CStr(valueList.GetValue(selectedLanguage, list))
        m_bChanged = True
    End Sub

    Private Sub dlgGlobalColumnSettings_SystemColorsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SystemColorsChanged

        ' refresh UltraWinGrid
        modColorLabel.RefreshUltraWinGrid(Grid)

    End Sub

    ''' <summary>
    ''' Removes the active row from both the list and the grid. At least one entry must remain,
    ''' because the OK commit writes entry 0 over the column's first name.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If Grid.ActiveRow Is Nothing Then Exit Sub
        If m_ArrColumn.Count = 0 Then Exit Sub

        If m_ArrColumn.Count = 1 Then
            MsgBox(dlgGlobalColumnSettingsResources.dlgGlobalColumnSettings_lng.err_DelDefaultLanguage, MsgBoxStyle.Exclamation, modMain.oIApplication.MsgBoxTitle)
            Exit Sub
        End If

        Try
            m_ArrColumn.RemoveAt(Grid.ActiveRow.Index)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, modMain.oIApplication.MsgBoxTitle)
            Exit Sub
        End Try

        ' The same active row index is removed from the data source, keeping the grid aligned with
        ' m_ArrColumn.
        UltraDataSource1.Rows.RemoveAt(Grid.ActiveRow.Index)
        m_bChanged = True

    End Sub

    Private Sub dlgGlobalColumnSettings_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode <> Keys.F1 Then Exit Sub
        InternalShowHelp()
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub InternalShowHelp()
        ' Opens help for nCONTEXTID, passing the entry assembly and the application's message box
        ' title.
        Galtarix.Shared.modHelp.ShowHelp(0, nCONTEXTID, System.Reflection.Assembly.GetEntryAssembly(), modMain.oIApplication.MsgBoxTitle, "")
    End Sub

    Private Sub frmGlobalColumnSettings_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode <> Keys.F1 Then Exit Sub
        InternalShowHelp()
    End Sub

    ''' <summary>
    ''' The lookups below scan the list in order and act on the first match. An empty list gives
    ''' False or Nothing.
    ''' </summary>
    Private Function LanguageIDExists(ByVal collList As Generic.List(Of ColEntry), ByVal id As String) As Boolean
        Dim i As Integer
        For i = 0 To collList.Count - 1
            If TypeOf collList(i) Is ColEntry AndAlso collList(i).LanguageID = id Then Return True
        Next
        Return False
    End Function

    Private Function NameExists(ByVal collList As Generic.List(Of ColEntry), ByVal name As String) As Boolean
        Dim i As Integer
        For i = 0 To collList.Count - 1
            If TypeOf collList(i) Is ColEntry AndAlso collList(i).Name = name Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Returns Nothing when no entry has the given language ID.
    ''' </summary>
    Private Function GetColEntryById(ByVal collList As Generic.List(Of ColEntry), ByVal id As String) As ColEntry
        Dim i As Integer
        For i = 0 To collList.Count - 1
            If TypeOf collList(i) Is ColEntry AndAlso collList(i).LanguageID = id Then Return collList(i)
        Next
        Return Nothing
    End Function

    Private Function GetColEntryByName(ByVal collList As Generic.List(Of ColEntry), ByVal name As String) As ColEntry
        Dim i As Integer
        For i = 0 To collList.Count - 1
            If TypeOf collList(i) Is ColEntry AndAlso collList(i).Name = name Then Return collList(i)
        Next
        Return Nothing
    End Function

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

    End Sub


End Class
