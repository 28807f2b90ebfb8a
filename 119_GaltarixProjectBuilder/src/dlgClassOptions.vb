Imports Galtarix.Cascade.Project
Imports Galtarix.Shared


Public Class dlgClassOptions

    ' This dialog needed to become a modless dialog (it is since used by
    ' class options command which was moved out of project properties dialog).
    ' It was decided that we should not convert this dialog to a modless one
    ' to avoid getting undesirable results when it comes to validating project
    ' properties and class pages at run time. The "OK" and "Cancel" buttons of
    ' this properties form/dialog did basically call the OK and Cancel buttons
    ' of the project properties dialog and therefore a modless dialog would
    ' have caused either a bloated code or we would end up doing the save/cancel
    ' functionality twice which in either case would cause additional testing
    ' and potentially additional maintenance.

    Private Const GENRAL_TAB_INDEX As Integer = 0
    ''' <summary>
    ''' Must match the tab order in the tab control, with General first and Advanced second.
    ''' </summary>
    Private Const ADVANCED_TAB_INDEX As Integer = 1

    Private Const nCONTEXTID_GeneralTab As Integer = 11
    Private Const nCONTEXTID_AdvancedTab As Integer = 13

    Private m_bLoading As Boolean
    Private m_bModified As Boolean


    Public Sub ShowClassOptionsDialog(ByVal DocClass As CscClass, ByVal Project As CscProject, ByVal owner As System.Windows.Forms.IWin32Window)

        If (DocClass Is Nothing Or Project Is Nothing) Then
            Throw New Exception("Invalid argument")
        End If

        'Load form values from the project object
        m_bLoading = True
        CtlClassOptions1.InitializeControlItems(Project, DocClass, CtlClassAdvancedOptions1)
        CtlClassAdvancedOptions1.InitializeControlItems(Project, DocClass)
        m_bLoading = False
        ' Reset after loading so that only the user's edits count.
        m_bModified = False

        ' Changes are saved only when the user closes with OK after at least one edit. Cancel, or
        ' OK with nothing changed, leaves the class untouched and the project unmarked.
        If ShowDialog(owner) = System.Windows.Forms.DialogResult.OK And m_bModified Then
            Me.CtlClassOptions1.SaveChanges()
            Me.CtlClassAdvancedOptions1.SaveChanges()

            'Just in case a modified is missed
            modMain.pfrmMain.ProjectModified()
        End If

    End Sub

    Private Sub CtlClassOptions1_SettingsChanged() Handles CtlClassOptions1.SettingsChanged, _
                                                          CtlClassAdvancedOptions1.SettingsChanged

        ' Initialization also raises SettingsChanged, so without this guard opening the dialog
        ' would mark it modified.
        If m_bLoading Then
            Return
        End If

        ' The asterisk is appended once, however many edits follow.
        If Not m_bModified Then
            m_bModified = True
            Me.Text &= "*"
        End If

    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click

        InternalShowHelp()

    End Sub

    Private Sub InternalShowHelp()
        ' Display help.
        Dim iContext As Integer

        ' Figure out which tab is active
        Select Case Me.tabControl.SelectedTab.Index

            ' A tab matching neither index leaves iContext at 0.
            Case GENRAL_TAB_INDEX
                iContext = nCONTEXTID_GeneralTab
            Case ADVANCED_TAB_INDEX
                iContext = nCONTEXTID_AdvancedTab

        End Select

        ShowWebHelp(iContext, "ProjectBuilder", Galtarix.Mailroom.Common.modMain.GetWebHelpRegistryPath(modMain.m_IOEM.RegSection), "HelpRootPath", modMain.m_IOEM.MsgBoxTitle)

    End Sub


    Private Sub dlgClassOptions_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        ' KeyPreview is on for the form, so F1 reaches here even when a child control has focus.
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If

    End Sub

End Class
