Imports Galtarix.Cascade.Project
Imports Galtarix.ProjectExtension

''' <summary>
''' The project settings: a tab for each settings page of the project extension (general, document separation,
''' structure methods, cleanup profiles, countries, localization, databases, dictionaries, formatting,
''' validation, tables). OK saves every page.
''' </summary>
Public Class dlgProjectSettings
    Inherits System.Windows.Forms.Form

    Private ReadOnly Tabs As New TabControl With {.Dock = DockStyle.Fill}
    Private ReadOnly ButtonPanel As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 36}
    Private ReadOnly btnOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
    Private ReadOnly btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
    Private ReadOnly Pages As New List(Of IProjectSettingsTabViewModel)

    Public Sub New()
        Size = New Size(820, 620)
        StartPosition = FormStartPosition.CenterParent
        Text = "Project Settings"
        ButtonPanel.Controls.AddRange(New Control() {btnCancel, btnOK})
        Controls.Add(Tabs)
        Controls.Add(ButtonPanel)
        AcceptButton = btnOK
        CancelButton = btnCancel
    End Sub

    ''' <summary>
    ''' Shows the settings of the project, starting on the tab of the name given (General, Databases, Formatting, ...;
    ''' the first tab where the dialog has no tab of that name); OK saves them. The pages change the project itself,
    ''' so documents need no update here (bAllowUpdateDocuments stays False).
    ''' </summary>
    Public Function ShowOptionsDialog(ByVal oProject As CscProject, ByVal ViewOptions As Collection, ByVal oParent As Object, ByVal nStartTab As String, ByVal oXDoc As Galtarix.Cascade.XDoc.CscXDocument, ByVal oMenuCustomization As Object, ByRef bAllowUpdateDocuments As Boolean) As DialogResult
        AddPage("General", My.Resources.dlgProjectSettings_lng.TabGeneral, New ctlProjectGeneral, oProject)
        AddPage("DocumentSeparation", My.Resources.dlgProjectSettings_lng.TabDocumentSeparation, New ctlDocumentSeparation, oProject)
        AddPage("Classification", My.Resources.dlgProjectSettings_lng.TabClassification, New ctlStructureMethods, oProject)
        AddPage("CleanupProfiles", My.Resources.dlgProjectSettings_lng.TabCleanupProfiles, New ctlImageCleanupProfiles, oProject)
        AddPage("CountrySettings", My.Resources.dlgProjectSettings_lng.TabCountrySettings, New ctlCountrySpecificSettings, oProject)
        AddPage("Localization", My.Resources.dlgProjectSettings_lng.TabLocalization, New ctlLocalization, oProject)
        AddPage("Databases", My.Resources.dlgProjectSettings_lng.TabDatabases, New ctlDatabaseOptions, oProject)
        AddPage("Dictionaries", My.Resources.dlgProjectSettings_lng.TabDictionaries, New ctlDictionaryOptions, oProject)
        AddPage("Formatting", My.Resources.dlgProjectSettings_lng.TabFormatting, New ctlFieldFormatter, oProject)
        AddPage("Validation", My.Resources.dlgProjectSettings_lng.TabValidation, New ctlValidationMethods, oProject)
        AddPage("Tables", My.Resources.dlgProjectSettings_lng.TabTables, New ctlTableSettings, oProject)
        If Tabs.TabPages.ContainsKey(nStartTab) Then Tabs.SelectedTab = Tabs.TabPages(nStartTab)
        bAllowUpdateDocuments = False
        Dim eResult As DialogResult = ShowDialog()
        If eResult = DialogResult.OK Then
            For Each oPage As IProjectSettingsTabViewModel In Pages
                oPage.Save()
            Next
        End If
        Return eResult
    End Function

    Private Sub AddPage(ByVal sName As String, ByVal sCaption As String, ByVal oControl As Control, ByVal oProject As CscProject)
        Dim oTab As New TabPage(sCaption) With {.Name = sName}
        oControl.Dock = DockStyle.Fill
        oTab.Controls.Add(oControl)
        Tabs.TabPages.Add(oTab)
        Dim oPage As IProjectSettingsTabViewModel = CType(oControl, IProjectSettingsTabViewModel)
        oPage.Initialize(oProject, m_IOEM, Galtarix.TransConf.Repository.Interface.ProjectType.StandardKtmProject)
        Pages.Add(oPage)
    End Sub

End Class
