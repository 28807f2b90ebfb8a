' Lets the user edit hotkey assignments and optional custom menu entries for a project through an
' embedded grid, while keeping a list of localizations matched to each custom menu or tool name by
' its Default text. The host sets Project, ProjectPath and CustomMenuLocalizations before use,
' then reads Changed and ChangedIrreversible afterwards. Buttons import, export or reset the grid
' data, add or delete custom entries, or open a localization dialog; a Default text renamed there
' is written back into the grid. The custom-menu checkbox turns the related buttons on or off, but
' its CheckedChanged handler does nothing until Load has cleared m_bDuringLoad.
Imports Galtarix.Cascade.Project

Public Class ctlCustomizeHotkeys

#Region "Private Variables"
    Private m_projectPath As String = String.Empty
    Private m_project As CscProject

    Private m_Changed As Boolean = False
    Private m_ChangedIrreversible As Boolean = False
    ''' <summary>
    ''' Entries are matched by their Default text. The list is read, added to and cleared here
    ''' without ever being created, so the host must assign it before any custom-menu action runs.
    ''' </summary>
    Private m_CustomMenuLocalizations As List(Of CscLocalizations)

    Private m_selectedname As String = ""
    Private m_customname As String = ""

#Region "Once-only settings"
    Public Property CustomMenuLocalizations() As List(Of CscLocalizations)
        Get
            Return m_CustomMenuLocalizations
        End Get
        Set(ByVal value As List(Of CscLocalizations))
            m_CustomMenuLocalizations = value
        End Set
    End Property

    ''' <summary>
    ''' Maps straight onto the checkbox. Setting it from code leaves m_Changed alone, because only a
    ''' click on the box counts as a change.
    ''' </summary>
    Public Property AllowCustomKeycodes() As Boolean
        Get
            Return chkAllowCustomize.Checked
        End Get
        Set(ByVal value As Boolean)
            chkAllowCustomize.Checked = value
        End Set
    End Property

    Public WriteOnly Property ProjectPath() As String
        Set(ByVal Value As String)
            m_projectPath = Value
        End Set
    End Property

    Public WriteOnly Property Project() As CscProject
        Set(ByVal Value As CscProject)
            m_project = Value
        End Set
    End Property

#End Region

#Region "Flags to Indicate Changes"

    Public ReadOnly Property Changed() As Boolean
        Get
            Return m_Changed
        End Get
    End Property

    Public ReadOnly Property ChangedIrreversible() As Boolean
        Get
            Return m_ChangedIrreversible
        End Get
    End Property

    Public Event DeactivateCancelButton()

    ''' <summary>
    ''' Import and reset replace data in ways Cancel cannot undo, so besides setting both flags this
    ''' raises an event that lets the host disable its Cancel button.
    ''' </summary>
    Private Sub SetChangedIrreversible()
        m_ChangedIrreversible = True
        m_Changed = True
        RaiseEvent DeactivateCancelButton()
    End Sub

#End Region
    ''' <summary>
    ''' The setter calls SetCustomMenuControlsStatus itself because the CheckedChanged handler is
    ''' suppressed before Load. After Load the status is applied twice, but the second pass finds
    ''' the localization entries already present and adds none.
    ''' </summary>
    Public Property AllowCustomMenu() As Boolean
        Get
            Return chkCustomMenu.Checked
        End Get
        Set(ByVal Value As Boolean)
            chkCustomMenu.Checked = Value
            SetCustomMenuControlsStatus(Value)
        End Set
    End Property

#End Region

#Region "Button Handlers"

    'Gibt eine Musterdatei aus
    'Importiert eine schon an dieser Stelle aufbereitete Datei
    'Initialisiert mit Standardvorgaben

    Private Sub ImportFromFile()
        With openSettingFileDialog
            .Title = ctlCustomizeHotkeys_lng.ImportHotkeySettingsFile
            .Filter = ctlCustomizeHotkeys_lng.HotkeysSettingsFiles
            If .ShowDialog() = DialogResult.OK Then
                Dim bForceReset As Boolean = False
                Dim lst As List(Of Galtarix.Shared.CustomKeyCodeUIRow)
                lst = CtlCustomizeHotkeysGrid1.ImportUIRowDataFromXmlFile(m_project, .FileName, True, bForceReset)
                If Not (lst Is Nothing) Then
                    CtlCustomizeHotkeysGrid1.DataSource = lst
                    If Not bForceReset Then
                        m_CustomMenuLocalizations = CtlCustomizeHotkeysGrid1.ImportedMenuLocalizations
                        If CtlCustomizeHotkeysGrid1.ImportIrreversible Then
                            SetChangedIrreversible()
                        Else : m_Changed = True
                        End If
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' A default file name is filled in only when the dialog has none, so a name chosen earlier is
    ''' offered again on the next export. The custom-menu checkbox state is passed along with the
    ''' grid rows.
    ''' </summary>
    Private Sub ExportToFile()
        With saveSettingFileDialog
            .Title = ctlCustomizeHotkeys_lng.ExportHotkeySettingsFile
            .Filter = ctlCustomizeHotkeys_lng.HotkeysSettingsFiles
            .OverwritePrompt = True
            If .FileName.Equals(String.Empty) Then
                .FileName = ctlCustomizeHotkeys_lng.DefaultHotkeyFileName
            End If
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                CtlCustomizeHotkeysGrid1.SaveUIRowDataListToFile(.FileName, chkCustomMenu.Checked, True)
            End If
        End With
    End Sub

    ''' <summary>
    ''' The prompt wording depends on whether custom menus are on. On Yes the grid gets the default
    ''' rows, custom menus are switched off, every localization is dropped and the change is marked
    ''' irreversible.
    ''' </summary>
    Private Sub ResetToDefaultValues()
        Dim ret As DialogResult
        If chkCustomMenu.Checked Then
            ret = MessageBox.Show(ctlCustomizeHotkeys_lng.ResetCustomMenusShortcutsHotkeys, MsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        Else : ret = MessageBox.Show(ctlCustomizeHotkeys_lng.ResetShortcutsHotkeys, MsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        End If
        If ret = DialogResult.Yes Then
            CtlCustomizeHotkeysGrid1.DataSource = Galtarix.Shared.ctlCustomizeHotkeysGrid.GetUIRowDefaultDataList
            ' After Load, unchecking the box raises CheckedChanged, which disables the custom-menu
            ' buttons.
            chkCustomMenu.Checked = False
            m_CustomMenuLocalizations.Clear()
            SetChangedIrreversible()
        End If
    End Sub

#End Region

#Region "Checkbox Handlers"

    ''' <summary>
    ''' Delete and command localization are enabled only when the selected row is a custom one.
    ''' Enabling also relies on the grid's FirstCustomItem being available.
    ''' </summary>
    Private Sub SetCustomMenuControlsStatus(ByVal enabled As Boolean)
        CtlCustomizeHotkeysGrid1.CustomMenuesEnabled() = enabled
        btnMenuLocalizations.Enabled = enabled
        btnAdd.Enabled = enabled
        If enabled Then
            If CtlCustomizeHotkeysGrid1.SelectedItem Is Nothing Then
                btnDelete.Enabled = False
                btnCommandLocalizations.Enabled = False
            ElseIf CtlCustomizeHotkeysGrid1.SelectedItem.IsCustom Then
                btnDelete.Enabled = True
                btnCommandLocalizations.Enabled = True
            Else
                btnDelete.Enabled = False
                btnCommandLocalizations.Enabled = False
            End If

            ' Makes sure localizations exist for the first custom item's menu name and tool name.
            ' For example, if MenuName is "X" and no entry has Default "X", a new entry with
            ' Default "X" is appended, and a later call finds it and adds nothing.
            Dim Name As String = CtlCustomizeHotkeysGrid1.FirstCustomItem.MenuName
            Dim cscLocal As CscLocalizations = InternalFindLocalizations(Name)
            If cscLocal Is Nothing Then
                cscLocal = New CscLocalizations
                cscLocal.Default = Name
                m_CustomMenuLocalizations.Add(cscLocal)
            End If

            Name = CtlCustomizeHotkeysGrid1.FirstCustomItem.ToolName
            cscLocal = InternalFindLocalizations(Name)
            If cscLocal Is Nothing Then
                cscLocal = New CscLocalizations
                cscLocal.Default = Name
                m_CustomMenuLocalizations.Add(cscLocal)
            End If
        Else
            btnDelete.Enabled = enabled
            btnCommandLocalizations.Enabled = enabled
        End If
        lblMenu.Enabled = enabled
        lblCommand.Enabled = enabled
    End Sub

#End Region

#Region "Event Handlers"


    Private Sub btnImport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnImport.Click
        ImportFromFile()
    End Sub

    Private Sub btnExport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExport.Click
        ExportToFile()
    End Sub

    Private Sub btnReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReset.Click
        ResetToDefaultValues()
    End Sub

    Private Sub chkAllowCustomize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAllowCustomize.Click
        m_Changed = True
    End Sub

    ''' <summary>
    ''' Any shortcut edit in the grid marks the control as changed.
    ''' </summary>
    Private Sub CtlCustomizeHotkeysGrid1_ShortcutsChanged() Handles CtlCustomizeHotkeysGrid1.ShortcutsChanged
        m_Changed = True
    End Sub

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdd.Click
        AddCustomSubMenu()
    End Sub

    ''' <summary>
    ''' The grid removes the selected custom entry and returns its name, and the first localization
    ''' with that Default is removed. Exit For is required because RemoveAt shifts the later items
    ''' while the loop bound was fixed at the start. If no entry matches, the list is left as it
    ''' was, but the change is still flagged.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDelete.Click
        Dim s As String = CtlCustomizeHotkeysGrid1.RemoveCustomMenu()
        Dim intLoop As Integer
        For intLoop = 0 To ( _
                           m_CustomMenuLocalizations.Count - 1)
            If m_CustomMenuLocalizations.Item(intLoop).Default = s Then
                m_CustomMenuLocalizations.RemoveAt(intLoop)
                Exit For
            End If
        Next intLoop
        m_Changed = True
    End Sub


    ''' <summary>
    ''' The grid creates the entry and returns its default name. A localization with that Default is
    ''' appended without first looking for an existing one.
    ''' </summary>
    Private Sub AddCustomSubMenu()

        Dim sDefault As String = CtlCustomizeHotkeysGrid1.AddNewCustomMenu()
        Dim NewCscLocalization As CscLocalizations = New CscLocalizations
        NewCscLocalization.Default = sDefault
        m_CustomMenuLocalizations.Add(NewCscLocalization)
        m_Changed = True
    End Sub

#End Region

#Region "Localizations"

    ''' <summary>
    ''' The title is formatted from CommandKey, and the dialog is owned by this control. Help
    ''' requests are forwarded to ShowHelp only while the dialog is open; after it closes the
    ''' handler is removed and the dialog disposed. m_Changed is set only when Start returns True.
    ''' Callers compare the Default afterwards, since the dialog may change it.
    ''' </summary>
    Private Sub EditLocalizations(ByVal CommandKey As String, ByVal Localizations As CscLocalizations)

        Dim Title As String = String.Format(ctlCustomizeHotkeys_lng.Title_Localizations, CommandKey)
        Dim Field As String = ctlCustomizeHotkeys_lng.Localizations_Caption_Property

        Dim Dlg As New dlgLocalizations
        AddHandler Dlg.ShowHelp, AddressOf ShowHelp
        If Dlg.Start(Me, m_project, Localizations, MsgBoxTitle, Title, Field) Then
            m_Changed = True
        End If
        RemoveHandler Dlg.ShowHelp, AddressOf ShowHelp
        Dlg.Dispose()
    End Sub

#End Region

#Region "Command Tree"

    ''' <summary>
    ''' Selection changes update the buttons and stored names only while custom menus are allowed.
    ''' </summary>
    Private Sub CtlCustomizeHotkeysGrid1_SelectedItemChanged(ByVal newSelectedRow As Galtarix.Shared.CustomKeyCodeUIRow) Handles CtlCustomizeHotkeysGrid1.SelectedItemChanged
        If AllowCustomMenu Then
            btnDelete.Enabled = newSelectedRow.IsCustom
            btnCommandLocalizations.Enabled = newSelectedRow.IsCustom
            m_selectedname = newSelectedRow.ToolName
            m_customname = newSelectedRow.MenuName
        End If
    End Sub


    ''' <summary>
    ''' Looks up the selected row's tool name and creates a localization for it if none exists. If
    ''' the dialog changes the Default, for example from "A" to "B", the grid's tool is renamed to
    ''' "B" so that later lookups still find this entry.
    ''' </summary>
    Private Sub btnCommandLocalizations_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCommandLocalizations.Click
        Dim Name As String = CtlCustomizeHotkeysGrid1.SelectedItem.ToolName
        Dim cscLocal As CscLocalizations = InternalFindLocalizations(Name)
        If cscLocal Is Nothing Then
            cscLocal = New CscLocalizations
            cscLocal.Default = Name
            m_CustomMenuLocalizations.Add(cscLocal)
        End If

        EditLocalizations(Name, cscLocal)
        If Name <> cscLocal.Default Then
            CtlCustomizeHotkeysGrid1.RenameCustomMenu(Galtarix.Shared.ctlCustomizeHotkeysGrid.eRenamedItem.eTool, cscLocal.Default)
        End If
    End Sub

    ''' <summary>
    ''' Works like the command case, but uses the first custom item's menu name and renames the
    ''' grid's menu entry.
    ''' </summary>
    Private Sub btnMenuLocalizations_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnMenuLocalizations.Click

        Dim Name As String = CtlCustomizeHotkeysGrid1.FirstCustomItem.MenuName
        Dim cscLocal As CscLocalizations = InternalFindLocalizations(Name)
        If cscLocal Is Nothing Then
            cscLocal = New CscLocalizations
            cscLocal.Default = Name
            m_CustomMenuLocalizations.Add(cscLocal)
        End If

        EditLocalizations(Name, cscLocal)
        If Name <> cscLocal.Default Then
            CtlCustomizeHotkeysGrid1.RenameCustomMenu(Galtarix.Shared.ctlCustomizeHotkeysGrid.eRenamedItem.eMenu, cscLocal.Default)
        End If
    End Sub

    ''' <summary>
    ''' Searches linearly and returns the first entry whose Default equals sName, or Nothing when
    ''' nothing matches or the list is empty.
    ''' </summary>
    Private Function InternalFindLocalizations(ByVal sName As String) As CscLocalizations
        Dim intLoop As Integer
        For intLoop = 0 To (m_CustomMenuLocalizations.Count - 1)
            If m_CustomMenuLocalizations.Item(intLoop).Default = sName Then
                Return m_CustomMenuLocalizations.Item(intLoop)
            End If
        Next intLoop
        Return Nothing
    End Function

#End Region

#Region "Flags to Indicate Changes"
    ''' <summary>
    ''' Skipped until Load runs, so checkbox changes made during setup do not reconfigure the
    ''' controls or add localization entries.
    ''' </summary>
    Private Sub chkCustomMenu_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCustomMenu.CheckedChanged
        If Not m_bDuringLoad Then
            SetCustomMenuControlsStatus(chkCustomMenu.Checked)
        End If
    End Sub

    ''' <summary>
    ''' Click handles only the change flag, so programmatic changes to Checked do not mark the
    ''' control as changed through this path.
    ''' </summary>
    Private Sub chkCustomMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCustomMenu.Click
        m_Changed = True
    End Sub
#End Region

#Region "Initialization"

    ''' <summary>
    ''' Starts True and is cleared by the Load handler below, which gates
    ''' chkCustomMenu_CheckedChanged.
    ''' </summary>
    Private m_bDuringLoad As Boolean = True
    Private Sub ctlCustomizeHotkeys_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        m_bDuringLoad = False
    End Sub

#End Region

End Class
