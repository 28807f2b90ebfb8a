Imports Galtarix.Cascade.Project
Imports Galtarix.ProjectExtension

''' <summary>
''' The project settings: a tab for each settings page of the project extension (general, document separation,
''' structure methods, cleanup and recognition profiles, countries, localization, databases, dictionaries,
''' formatting, validation, tables). OK saves every page, unless a page refuses its settings; Changed tells whether a
''' page changed something.
''' </summary>
Public Class dlgProjectSettings
    Inherits System.Windows.Forms.Form

    Private ReadOnly Tabs As New TabControl With {.Dock = DockStyle.Fill}
    Private ReadOnly ButtonPanel As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 36}
    Private WithEvents btnOK As New Button With {.Text = "OK"}
    Private ReadOnly btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
    Private ReadOnly Pages As New List(Of IProjectSettingsTabViewModel)
    Private m_bChanged As Boolean

    ''' <summary>Whether a page raised SettingsChanged or Modified (something changed, kept with OK).</summary>
    Public ReadOnly Property Changed() As Boolean
        Get
            Return m_bChanged
        End Get
    End Property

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
    ''' Shows the settings of the project, starting on the tab of the name given; OK saves them. The pages change the
    ''' project itself, so documents need no update here (bAllowUpdateDocuments stays False).
    ''' </summary>
    Public Function ShowOptionsDialog(ByVal oProject As CscProject, ByVal ViewOptions As Collection, ByVal oParent As Object, ByVal sStartTab As String, ByVal oXDoc As Galtarix.Cascade.XDoc.CscXDocument, ByRef oMenuCustomization As Object, ByRef bAllowUpdateDocuments As Boolean) As DialogResult
        AddPage("General", My.Resources.dlgProjectSettings_lng.TabGeneral, New ctlProjectGeneral, oProject)
        AddPage("DocumentSeparation", My.Resources.dlgProjectSettings_lng.TabDocumentSeparation, New ctlDocumentSeparation, oProject)
        ' The document review page edits the main window's hotkeys and custom menus; OK hands them back for the project's save.
        Dim oDocReview As New ctlStructureMethods With {.MenuCustomisation = oMenuCustomization}
        AddPage("DocReview", My.Resources.dlgProjectSettings_lng.TabClassification, oDocReview, oProject)
        AddPage("CleanupProfiles", My.Resources.dlgProjectSettings_lng.TabCleanupProfiles, New ctlImageCleanupProfiles, oProject)
        AddPage("RecogProfiles", My.Resources.dlgProjectSettings_lng.TabRecogProfiles, New ctlProfiles, oProject)
        AddPage("CountrySettings", My.Resources.dlgProjectSettings_lng.TabCountrySettings, New ctlCountrySpecificSettings, oProject)
        AddPage("Localization", My.Resources.dlgProjectSettings_lng.TabLocalization, New ctlLocalization, oProject)
        AddPage("Databases", My.Resources.dlgProjectSettings_lng.TabDatabases, New ctlDatabaseOptions, oProject)
        AddPage("Dictionaries", My.Resources.dlgProjectSettings_lng.TabDictionaries, New ctlDictionaryOptions, oProject)
        AddPage("Formatting", My.Resources.dlgProjectSettings_lng.TabFormatting, New ctlFieldFormatter, oProject)
        AddPage("Validation", My.Resources.dlgProjectSettings_lng.TabValidation, New ctlValidationMethods, oProject)
        AddPage("Tables", My.Resources.dlgProjectSettings_lng.TabTables, New ctlTableSettings, oProject)
        ' The designer names the tab to start on ("Formatting", "RecogProfiles", ...); another name starts on the first.
        If Tabs.TabPages.ContainsKey(sStartTab) Then Tabs.SelectedTab = Tabs.TabPages(sStartTab)
        bAllowUpdateDocuments = False
        Dim eResult As DialogResult = ShowDialog()
        If eResult = DialogResult.OK Then
            For Each oPage As IProjectSettingsTabViewModel In Pages
                oPage.Save()
            Next
            oMenuCustomization = oDocReview.MenuCustomisation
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
        ' Each page has its own SettingsChanged event (of its own delegate type), raised when the user changes something;
        ' the country and table pages raise Modified instead.
        Dim oEvent As Reflection.EventInfo = If(oControl.GetType().GetEvent("SettingsChanged"), oControl.GetType().GetEvent("Modified"))
        If oEvent IsNot Nothing Then oEvent.AddEventHandler(oControl, [Delegate].CreateDelegate(oEvent.EventHandlerType, Me, "Page_SettingsChanged"))
    End Sub

    Private Sub Page_SettingsChanged()
        m_bChanged = True
    End Sub

    ''' <summary>OK: a page that refuses its settings (the General page's path check) keeps the dialog open on it, with its message.</summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        For Each oTab As TabPage In Tabs.TabPages
            Dim oGeneral As ctlProjectGeneral = TryCast(oTab.Controls(0), ctlProjectGeneral)
            If oGeneral IsNot Nothing AndAlso Not oGeneral.CanClose() Then
                Tabs.SelectedTab = oTab
                Exit Sub
            End If
        Next
        DialogResult = DialogResult.OK
    End Sub

End Class
