' Shows a modal designer for one folder definition and reports whether anything in it was changed.
' Start fills the shared dictionary, project and modified globals, hands the project and folder to
' the panel designer, and blocks in ShowDialog until the form closes. While it is open, designer
' events keep the caption in step with the active language and mark the form modified. Toolbar
' clicks and F1 open help, close the form or launch the script wizard for the same folder.
Imports Galtarix.Shared
Imports Galtarix.Cascade.Project
Imports Infragistics.Win.UltraWinToolbars


Public Class frmFolderValidationDesign

    Private Const CONTEXTID As Integer = 3000
    ''' <summary>
    ''' Cleared by Start and set only by the designer's Modified event; Start ORs it with
    ''' g_bModified to build its return value.
    ''' </summary>
    Private _modified As Boolean = False
    Private _cscFolderDef As CscFolderDef

    Private Sub LocalizeMenu()

        UltraToolbarsManager1.Tools("Help").SharedProps.Caption = My.Resources.frmFolderValidationDesign_lng.MenuHelp
        UltraToolbarsManager1.Tools("PopupMenuHelp").SharedProps.Caption = My.Resources.frmFolderValidationDesign_lng.PopupMenuHelp
        UltraToolbarsManager1.Tools("Help...").SharedProps.Caption = My.Resources.frmFolderValidationDesign_lng.Help___

        UltraToolbarsManager1.Tools("Window").SharedProps.Caption = My.Resources.frmFolderValidationDesign_lng.Window
        UltraToolbarsManager1.Tools("Close").SharedProps.Caption = My.Resources.frmFolderValidationDesign_lng.Close

        UltraToolbarsManager1.Tools("Tools").SharedProps.Caption = My.Resources.frmFolderValidationDesign_lng.MenuTools
        UltraToolbarsManager1.Tools("Script Wizard").SharedProps.Caption = My.Resources.frmFolderValidationDesign_lng.MenuScriptWizard

        'Define Accelerator Keys
        modToolbar.DefineAcceleratorKeys(UltraToolbarsManager1, "SOFTWARE\Galtarix\Transformation\4.0\Languages")
    End Sub

    ''' <summary>
    ''' Cancelling here stops the toolbar list dropdown from ever opening.
    ''' </summary>
    Private Sub UltraToolbarsManager1_BeforeToolbarListDropdown(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.BeforeToolbarListDropdownEventArgs) Handles UltraToolbarsManager1.BeforeToolbarListDropdown
        e.Cancel = True
    End Sub

    Private Sub UltraToolbarsManager1_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick

        Dim toolKey As String = e.Tool.Key


        Select Case toolKey
            Case "Help..."
                Me.InternalHelp()
            Case "Close"
                Me.Close()
            Case "Script Wizard"
                Me.ShowScriptWizard()

        End Select

    End Sub


    ''' <summary>
    ''' The globals are assigned before the Nothing check, so they are already replaced when the
    ''' exception is thrown. The project's ActiveLanguage is saved first and written back after the
    ''' dialog closes, because the designer can switch languages while it is open. The result is
    ''' True if either flag was set, and False only when both stay unset.
    ''' </summary>
    Public Function Start(ByVal cscProject As CscProject, ByVal cscFolderDef As CscFolderDef) As Boolean
        Dim sLangID As String

        g_Dictionaries = GetDictionaryNames(cscProject)
        g_oProject = cscProject
        g_bModified = False

        sLangID = cscProject.ActiveLanguage
        If cscFolderDef Is Nothing Then
            Throw New Exception("Invalid_argument: cscFolderDef must not be nothing")
        Else
            _modified = False
            _cscFolderDef = cscFolderDef
            Me.ctlFolderPanelDesigner1.SetFolder(cscProject, cscFolderDef)
            Me.InternalSetFormCaption(g_oProject.ActiveLanguage)
            Me.ShowDialog()
            cscProject.ActiveLanguage = sLangID
        End If

        Return Me._modified Or g_bModified 'g_bModified needed, for closing the script wizard gracefully

    End Function

    Private Sub ctlFolderPanelDesigner1_ActiveLanguageChanged(ByVal sNewActiveLanguageID As System.String) Handles ctlFolderPanelDesigner1.ActiveLanguageChanged
        Me.InternalSetFormCaption(sNewActiveLanguageID)
    End Sub

    Private Sub CtlFormDesigner1_Modified() Handles ctlFolderPanelDesigner1.Modified
        Me._modified = True
    End Sub

    ''' <summary>
    ''' An empty or Nothing ID gives just the formatted folder caption, while a culture name such as
    ''' "de-DE" appends " - " and that culture's display name; an unknown name makes GetCultureInfo
    ''' throw.
    ''' </summary>
    Private Sub InternalSetFormCaption(ByVal sLangID As String)
        Dim sDisplayName As String
        sDisplayName = String.Empty
        If String.IsNullOrEmpty(sLangID) = False Then
            sDisplayName = " - " & System.Globalization.CultureInfo.GetCultureInfo(sLangID).DisplayName
        End If
        Me.Text = String.Format(My.Resources.frmFolderValidationDesign_lng.CAPTION_Dialog, Me._cscFolderDef.Name) & sDisplayName
    End Sub

    Private Sub InternalHelp()
        Call modHelp.ShowWebHelp(CONTEXTID, "ProjectBuilder", Galtarix.Mailroom.Common.modMain.GetWebHelpRegistryPath(modMain._oem.RegSection), "HelpRootPath", modMain.m_sMsgBoxTitle)
    End Sub

    Private Sub ShowScriptWizard()
        dlgValidationScriptWizard.DisplayScriptWizardDialog(Me, Me._cscFolderDef)
    End Sub

    ''' <summary>
    ''' F1 opens the same help as the Help... menu item.
    ''' </summary>
    Private Sub frmFolderValidationDesign_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If (e.KeyCode = Keys.F1) Then
            Me.InternalHelp()
        End If
    End Sub

    ''' <summary>
    ''' Captions and accelerator keys are set on Load, so they are in place before the form is first
    ''' shown.
    ''' </summary>
    Private Sub frmValidationDesign_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.LocalizeMenu()
    End Sub
End Class
