' Lets the user pick a runtime module, a script event, a close mode and a Rich or Thin module
' type, and remembers these choices as registry values under a Settings key. ShowDialog fills the
' three lists, hides controls when the OEM info reports IsTotalAgility, and restores the saved
' choices through LoadScriptProperties. It writes them back only when the dialog closes with OK.
' While the dialog is open, selection handlers keep the lists consistent: close modes are enabled
' only for the batch-closing events, and Batch_InteractiveClosing, Child and Parent are added or
' removed depending on whether the selected module counts as user-interactive.
' _scriptPropCloseMode and _scriptPropModuleType carry the current choices between the handlers
' and the save step.
Imports Galtarix.Cascade.Project
Imports Galtarix.OEM
Imports Galtarix.ProjectExtension
Imports Galtarix.Transformation.Shared.Registry

Public Class dlgScriptEvents

    Const sAPPINITIALIZESCRIPT As String = "Application_InitializeScript"
    Const sAPPINITIALIZEBATCH As String = "Application_InitializeBatch"
    Const sBATCHOPEN As String = "Batch_Open"
    Const sBATCHCLOSE As String = "Batch_Close"
    Const sBATCHINTERACTIVECLOSING As String = "Batch_InteractiveClosing"
    Const sAPPDEINITIALIZESCRIPT As String = "Application_DeinitializeScript"

    Const sFINAL As String = "Final"
    Const sSUSPEND As String = "Suspend"
    Const sERROR As String = "Error"
    Const sCHILD As String = "Child"
    Const sPARENT As String = "Parent"

    Private Const HELP_CONTEXT_ID As Integer = 70

    Private _closeModeAvailable As Boolean = False
    Private _scriptPropCloseMode As String = ""
    Private _scriptPropModuleType As String = "Rich"
    Private _oem As IOEM_ProjectBuilder
    ''' <summary>
    ''' Stays -1 when the short IsTotalAgility event list is built, and
    ''' HandleBatchInteractiveClosing then does nothing. Otherwise it holds the position where
    ''' Batch_InteractiveClosing is re-inserted after being removed.
    ''' </summary>
    Private _batchInteractiveClosingIndex As Integer = -1
    ''' <summary>
    ''' Position of Child in the full close-mode list, which is 3. Parent is always re-inserted
    ''' directly after it.
    ''' </summary>
    Private _closeModeChildIndex As Integer = -1

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The order matters: _oem must be set before the populate methods read it, and every list must
    ''' be filled before LoadScriptProperties checks stored values against the list contents.
    ''' </summary>
    Public Sub ShowDialog(ByVal ownerWnd As IWin32Window, ByVal oProject As CscProject, ByVal oOemInfo As IOEM_ProjectBuilder)
        _oem = oOemInfo

        If oOemInfo.IsTotalAgility Then
            AdjustControlsForBarracuda()
        End If
        PopulateModuleList(oProject)
        PopublateEventList()
        PopulateCloseModeList()

        LoadScriptProperties()
        OpenDialog(ownerWnd)
    End Sub

    ''' <summary>
    ''' Only an OK result saves anything, so Cancel leaves every registry value as it was.
    ''' </summary>
    Private Sub OpenDialog(ByVal ownerWnd As IWin32Window)

        If (ownerWnd IsNot Nothing) Then
            If (MyBase.ShowDialog(ownerWnd) = DialogResult.OK) Then
                SaveScriptProperties()
            End If
        Else
            If (MyBase.ShowDialog() = DialogResult.OK) Then
                SaveScriptProperties()
            End If
        End If

    End Sub

    Private Sub PopulateCloseModeList()


        lstCloseMode.Items.Clear()
        lstCloseMode.Items.Add(sFINAL)
        lstCloseMode.Items.Add(sSUSPEND)
        lstCloseMode.Items.Add(sERROR)
        ' Items.Add returns the new index, which is kept so Child and Parent can later go back to
        ' their original place.
        _closeModeChildIndex = lstCloseMode.Items.Add(sCHILD)
        lstCloseMode.Items.Add(sPARENT)


    End Sub

    Private Sub PopublateEventList()

        lstEvent.Items.Clear()

        If _oem.IsTotalAgility Then
            lstEvent.Items.Add(sAPPINITIALIZESCRIPT)
            lstEvent.Items.Add(sAPPDEINITIALIZESCRIPT)
        Else

            lstEvent.Items.Add(sAPPINITIALIZESCRIPT)
            lstEvent.Items.Add(sAPPINITIALIZEBATCH)
            lstEvent.Items.Add(sBATCHOPEN)
            lstEvent.Items.Add(sBATCHCLOSE)
            ' In this six-entry list the index is 4, just before Application_DeinitializeScript.
            _batchInteractiveClosingIndex = lstEvent.Items.Add(sBATCHINTERACTIVECLOSING)
            lstEvent.Items.Add(sAPPDEINITIALIZESCRIPT)
        End If

    End Sub

    Private Sub PopulateModuleList(ByVal oProject As CscProject)

        lstModule.Items.Clear()
        lstModule.Items.Add(_oem.RuntimeModuleServerInst1)
        If Not _oem.IsTotalAgility Then
            lstModule.Items.Add(_oem.RuntimeModuleDocumentReview)
            lstModule.Items.Add(_oem.RuntimeModuleServerInst2)
            lstModule.Items.Add(_oem.RuntimeModuleValidation)

            ' Numbering starts at 2 because the plain Validation entry stands for the first
            ' instance. A ValidationInstances value of 3 adds steps 2 and 3, and any value below 2
            ' adds nothing.
            For i As Integer = 2 To oProject.ValidationInstances
                lstModule.Items.Add(String.Format(_oem.RuntimeModuleValidationStepN, i.ToString()))
            Next

            lstModule.Items.Add(_oem.RuntimeModuleVerification)
        End If

    End Sub

    Private Sub AdjustControlsForBarracuda()
        Label1.Visible = False
        rbRich.Visible = False
        rbThin.Visible = False
        lstCloseMode.Visible = False
        lblCloseMode.Visible = False
    End Sub

    Private Sub dlgScriptEvents_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode

            Case Keys.F1
                InternalShowHelp()

        End Select

    End Sub

    Private Shared Sub InternalShowHelp()
        Call ProjectExtension.modMain.ShowHelp(HELP_CONTEXT_ID)
        Return
    End Sub

    Private Sub InternalUpdatePropCloseMode()

        ' Close modes apply only to Batch_Close and Batch_InteractiveClosing. When the selection
        ' is cleared, _scriptPropCloseMode is kept, because the close-mode handler ignores a
        ' Nothing selection, so the remembered mode comes back when the user switches to a closing
        ' event again.
        _closeModeAvailable = lstEvent.Text = sBATCHCLOSE Or lstEvent.Text = sBATCHINTERACTIVECLOSING

        lstCloseMode.Enabled = _closeModeAvailable
        lblCloseMode.Enabled = _closeModeAvailable

        If (_closeModeAvailable = True) Then
            lstCloseMode.SelectedItem = _scriptPropCloseMode
        Else
            lstCloseMode.SelectedItem = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Shared, so the value can be read without opening the dialog. An empty or missing registry
    ''' value falls back to Application_InitializeScript, and the stored name is not checked against
    ''' any list here.
    ''' </summary>
    Public Shared Function GetConfiguredEvent() As String

        Dim sEvent As String

        sEvent = RegistryAccessor.Instance.GetValue(RegRoot & "\\Settings", "ScriptPropEvent", "")
        If (Len(sEvent) > 0) Then
            Return sEvent
        End If

        Return sAPPINITIALIZESCRIPT

    End Function

    Private Sub LoadScriptProperties()

        'read property 'Module' from registry and check if it is part of the module listbox
        Dim sModule As String = RegistryAccessor.Instance.GetValue(RegRoot & "\\Settings", "ScriptPropModule", "")
        If Len(sModule) > 0 AndAlso lstModule.Items.Contains(sModule) Then
            lstModule.SelectedItem = sModule
        Else
            ' The first module is always added, so Items(0) exists.
            lstModule.SelectedItem = lstModule.Items(0)
        End If

        'read property 'Event' from registry and check if it is part of the event listbox
        Dim sEvent As String = GetConfiguredEvent()
        If Len(sEvent) > 0 AndAlso lstEvent.Items.Contains(sEvent) Then
            lstEvent.SelectedItem = sEvent
        Else
            ' Selecting an event fires lstEvent_SelectedIndexChanged before the close mode below
            ' has been read.
            lstEvent.SelectedItem = lstEvent.Items(0)
        End If

        'read property 'CloseMode' from registry and check if it is part of the close mode listbox
        Dim sCloseMode As String = RegistryAccessor.Instance.GetValue(RegRoot & "\\Settings", "ScriptPropCloseMode", "")
        If Len(sCloseMode) > 0 AndAlso lstCloseMode.Items.Contains(sCloseMode) Then
            _scriptPropCloseMode = sCloseMode
        Else
            ' With no valid stored value the mode falls back to Final, the first item.
            _scriptPropCloseMode = lstCloseMode.Items(0).ToString
        End If

        _scriptPropModuleType = RegistryAccessor.Instance.GetValue(RegRoot & "\\Settings", "ScriptPropModuleType", "Rich")
        ' Any stored value other than exactly "Rich" selects Thin.
        If (_scriptPropModuleType = "Rich") Then
            rbRich.Checked = True
        Else
            rbThin.Checked = True
        End If

        ' Runs again because the event selection above applied a close mode before
        ' _scriptPropCloseMode had been loaded.
        Call InternalUpdatePropCloseMode()

    End Sub

    Private Sub SaveScriptProperties()

        ' Empty texts are skipped, so the earlier stored values survive. The close mode is written
        ' only while the list has a selection, which means a closing event is chosen, and the
        ' remembered value is stored rather than the list text.
        If Len(lstModule.Text) > 0 Then RegistryAccessor.Instance.SetValue(RegRoot & "\\Settings", "ScriptPropModule", lstModule.Text)
        If Len(lstEvent.Text) > 0 Then RegistryAccessor.Instance.SetValue(RegRoot & "\\Settings", "ScriptPropEvent", lstEvent.Text)
        If Len(lstCloseMode.Text) > 0 Then RegistryAccessor.Instance.SetValue(RegRoot & "\\Settings", "ScriptPropCloseMode", _scriptPropCloseMode)
        RegistryAccessor.Instance.SetValue(RegRoot & "\\Settings", "ScriptPropModuleType", _scriptPropModuleType)

    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Call InternalShowHelp()
    End Sub

    Private Sub lstEvent_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstEvent.SelectedIndexChanged

        InternalUpdatePropCloseMode()
        HandleBatchInteractiveClosing()

    End Sub

    ''' <summary>
    ''' Ignoring Nothing keeps the remembered mode when InternalUpdatePropCloseMode clears the
    ''' selection.
    ''' </summary>
    Private Sub lstCloseMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstCloseMode.SelectedIndexChanged
        If (lstCloseMode.SelectedItem IsNot Nothing) Then
            _scriptPropCloseMode = lstCloseMode.Text
        End If
    End Sub

    Private Sub rbRich_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbRich.CheckedChanged
        If (rbRich.Checked = True) Then
            _scriptPropModuleType = "Rich"
        End If
    End Sub

    Private Sub rbThin_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbThin.CheckedChanged
        If (rbThin.Checked = True) Then
            _scriptPropModuleType = "Thin"
        End If
    End Sub

    Private Sub lstModule_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstModule.SelectedIndexChanged
        ' Module names beginning with the verification or validation text enable the type choice
        ' and restore the saved type. Every other module is forced to Rich, and the CheckedChanged
        ' handler then sets _scriptPropModuleType to "Rich", which OK saves.
        If lstModule.Text.StartsWith(m_IOEM.RuntimeModuleVerification) Or lstModule.Text.StartsWith(m_IOEM.RuntimeModuleValidation) Then
            rbRich.Enabled = True
            rbThin.Enabled = True
            Dim sModuleType As String = RegistryAccessor.Instance.GetValue(RegRoot & "\\Settings", "ScriptPropModuleType", "Rich")
            If sModuleType = "Rich" Then
                rbRich.Checked = True
            Else
                rbThin.Checked = True
            End If
        Else
            rbRich.Enabled = False
            rbThin.Enabled = False
            rbRich.Checked = True
        End If

        HandleBatchInteractiveClosing()
    End Sub

    ''' <summary>
    ''' Adds or removes the optional event and close-mode entries to match the current module, while
    ''' keeping the user's selections where they still exist.
    ''' </summary>
    Private Sub HandleBatchInteractiveClosing()
        If _batchInteractiveClosingIndex < 0 Then
            Return
        End If

        ' Captured before the list changes, because removing the selected item clears the
        ' selection.
        Dim selectedItem As Object = lstEvent.SelectedItem
        Dim selectedIndex As Integer = lstEvent.SelectedIndex

        If IsUserInteractiveModule() Then
            If Not lstEvent.Items.Contains(sBATCHINTERACTIVECLOSING) Then
                lstEvent.Items.Insert(_batchInteractiveClosingIndex, sBATCHINTERACTIVECLOSING)
            End If
        Else
            If lstEvent.Items.Contains(sBATCHINTERACTIVECLOSING) Then
                lstEvent.Items.Remove(sBATCHINTERACTIVECLOSING)
            End If
        End If

        If selectedItem IsNot Nothing AndAlso lstEvent.Items.Contains(selectedItem) Then
            lstEvent.SelectedItem = selectedItem
        Else
            ' If the selected event was removed, the same index now points to the next entry. For
            ' example, removing Batch_InteractiveClosing at index 4 moves the selection to
            ' Application_DeinitializeScript.
            lstEvent.SelectedIndex = selectedIndex
        End If

        lstEvent.TopIndex = lstEvent.SelectedIndex

        selectedItem = lstCloseMode.SelectedItem
        ' Child and Parent are not offered when an interactive module has Batch_InteractiveClosing
        ' selected.
        If IsUserInteractiveModule() AndAlso CType(lstEvent.SelectedItem, String) = sBATCHINTERACTIVECLOSING Then
            If lstCloseMode.Items.Contains(sCHILD) Then
                lstCloseMode.Items.Remove(sCHILD)
                lstCloseMode.Items.Remove(sPARENT)
            End If
        Else
            If Not lstCloseMode.Items.Contains(sCHILD) Then
                lstCloseMode.Items.Insert(_closeModeChildIndex, sCHILD)
                lstCloseMode.Items.Insert(_closeModeChildIndex + 1, sPARENT)
            End If
        End If

        ' A close mode that was removed, such as Child, falls back to Final, and having no
        ' selection stays that way.
        If selectedItem IsNot Nothing AndAlso lstCloseMode.Items.Contains(selectedItem) Then
            lstCloseMode.SelectedItem = selectedItem
        ElseIf selectedItem IsNot Nothing Then
            lstCloseMode.SelectedItem = sFINAL
        End If

        lstCloseMode.TopIndex = lstCloseMode.SelectedIndex
    End Sub

    ''' <summary>
    ''' Document review matches the module text exactly, while verification and validation match by
    ''' prefix, which covers names that start with that text.
    ''' </summary>
    Private Function IsUserInteractiveModule() As Boolean
        If lstModule.Text = m_IOEM.RuntimeModuleDocumentReview Or
            lstModule.Text.StartsWith(m_IOEM.RuntimeModuleVerification) Or
            lstModule.Text.StartsWith(m_IOEM.RuntimeModuleValidation) Then

            Return True
        End If

        Return False
    End Function

End Class
