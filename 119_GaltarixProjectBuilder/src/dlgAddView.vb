' Modal dialog that collects the settings for a new view of a CscProject and writes them into a
' caller-supplied clsViewOptions object. DisplayDialog stores the options and project, fills the
' controls from the options and the registry through InitDialog, then shows the form modally.
' OKButton_Click validates the input, copies the control state back into the options, sets
' m_bOKPressed and hides the form, which ends ShowDialog. Cancel only hides the form. The registry
' keeps the last learnset path and the last classifier index between uses, and the checkbox,
' option and combo handlers enable or disable the controls that depend on them.
Option Strict Off
Option Explicit On

Imports System.IO
Imports Galtarix.Cascade.Project
Imports Galtarix.Locator.modInfo
Imports Galtarix.Shared.dlgErrorMessage
Imports Galtarix.Transformation.Shared.Registry

Friend Class dlgAddView
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Same object the caller passed in; it is read in InitDialog and written only in
    ''' OKButton_Click, so a cancelled dialog leaves it unchanged.
    ''' </summary>
    Private m_ViewOptions As clsViewOptions
	''' <summary>
	''' Reset on each DisplayDialog call and set true only after OK validation succeeds; it becomes
	''' DisplayDialog's result.
	''' </summary>
	Private m_bOKPressed As Boolean
    ''' <summary>
    ''' ViewTypes is indexed from 0, matching the classifier combo positions, while Views is indexed
    ''' from 1.
    ''' </summary>
    Private m_Project As CscProject
    Private Const HELP_CONTEXT_ID As Integer = 10


    ''' <summary>
    ''' An empty result means the browser was cancelled, so the current path text is kept.
    ''' </summary>
    Private Sub btnSelExistingLSPath_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSelExistingLSPath.Click
        Dim sPath As String
        sPath = BrowseForFolder(My.Resources.dlgAddView_lng.DialogTitle_SelectPath, txtExistingLSPath.Text)
        If Len(sPath) > 0 Then
            txtExistingLSPath.Text = sPath
        End If
    End Sub


    ''' <summary>
    ''' Hiding rather than closing ends ShowDialog and returns control to DisplayDialog with
    ''' m_bOKPressed still false.
    ''' </summary>
    Private Sub CancelButton_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelButton_Renamed.Click
        Me.Hide()
    End Sub


    ''' <summary>
    ''' CheckState 1 is Checked; the path, browse button, filemask and add-classes controls only
    ''' apply when an existing learnset is used.
    ''' </summary>
    Private Sub chkUseExLearnset_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkUseExLearnset.CheckStateChanged
        If chkUseExLearnset.CheckState = 1 Then
            txtExistingLSPath.Enabled = True
            btnSelExistingLSPath.Enabled = True
            txtFilemask.Enabled = True
            chkCreateAddClasses.Enabled = True
        Else
            txtExistingLSPath.Enabled = False
            btnSelExistingLSPath.Enabled = False
            txtFilemask.Enabled = False
            chkCreateAddClasses.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Order matters: the classifier combo must be filled before UpdateDocType reads its selection,
    ''' and UpdateDocType may set a default filemask that a stored non-empty filemask then
    ''' overrides.
    ''' </summary>
    Private Sub InitDialog()

        txtViewName.Text = m_ViewOptions.ViewName

        InitClassifierComboBox(m_Project)
        UpdateDocType()

        If Len(m_ViewOptions.ExistingLearnsetPath) > 0 Then
            txtExistingLSPath.Text = m_ViewOptions.ExistingLearnsetPath
        Else
            ' Falls back to the path saved under ExLearnsetPath the last time OK was accepted.
            txtExistingLSPath.Text = RegistryAccessor.Instance.GetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, "ExLearnsetPath", "")
        End If

        If Len(m_ViewOptions.ExistingLearnsetFilemask) > 0 Then
            txtFilemask.Text = m_ViewOptions.ExistingLearnsetFilemask
        End If

        If m_ViewOptions.bUseExistingLearnset Then
            chkUseExLearnset.CheckState = 1
        Else
            chkUseExLearnset.CheckState = 0
        End If
        ' Setting CheckState to its current value raises no change event, so the handler is called
        ' directly to sync the dependent controls.
        chkUseExLearnset_CheckStateChanged(chkUseExLearnset, New System.EventArgs())

        If m_ViewOptions.bCreateAddClasses Then
            chkCreateAddClasses.CheckState = 1
        Else
            chkCreateAddClasses.CheckState = 0
        End If

        Select Case m_ViewOptions.LearnsetManagement
            Case clsViewOptions.eLSManagement.eLSMCopy
                optCopyDocs0.Checked = True
            Case clsViewOptions.eLSManagement.eLSMReference
                optCopyDocs1.Checked = True
            Case clsViewOptions.eLSManagement.eLSMShareWithExView
                optCopyDocs2.Checked = True
        End Select
        ' Sharing a learnset needs at least one existing view to share with.
        If m_Project.Views.Count = 0 Then optCopyDocs2.Enabled = False
        InitViewComboBox()

        ' Called directly so that cmbViewNames starts with the enabled state that matches the
        ' selected option; the handler ignores its sender.
        optCopyDocs_CheckedChanged(optCopyDocs0, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' List position p holds the name of Views.Item(p + 1), the mapping OKButton_Click relies on.
    ''' </summary>
    Private Sub InitViewComboBox()
        cmbViewNames.Items.Clear()
        Dim I As Integer
        For I = 1 To m_Project.Views.Count
            cmbViewNames.Items.Add(m_Project.Views.Item(I).Name)
        Next I

        If m_Project.Views.Count > 0 Then
            cmbViewNames.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Tag "Asci" gives the text label and mask "txt", and "Tiff" gives the image label and mask
    ''' "tif"; any other tag leaves the doc type blank and the filemask unchanged.
    ''' </summary>
    Private Sub UpdateDocType()
        txtDocType.Text = ""
        Dim iIndex As Integer
        iIndex = cmbClassifierComboBox.SelectedIndex
        If iIndex < 0 Then Exit Sub
        Select Case m_Project.ViewTypes.ExternalRepTag(iIndex)
            Case "Asci"
                txtDocType.Text = My.Resources.dlgAddView_lng.LabelText
                txtFilemask.Text = "txt"
            Case "Tiff"
                txtDocType.Text = My.Resources.dlgAddView_lng.LabelImage
                txtFilemask.Text = "tif"
        End Select
    End Sub

    ''' <summary>
    ''' Duplicate names are rejected with a message and focus returns to the name box so the user
    ''' can edit it.
    ''' </summary>
    Private Function CheckViewName() As Boolean
        If m_Project.Views.ItemNameExists((txtViewName.Text)) Then
            MessageBox.Show(My.Resources.dlgAddView_lng.Msg_Error_View_Exists, m_IOEM.MsgBoxTitle)
            txtViewName.Focus()
            CheckViewName = False
        Else
            CheckViewName = True
        End If
    End Function


    ''' <summary>
    ''' The form is hidden, not disposed, while ShowDialog returns, so txtExistingLSPath can still
    ''' be read here; the path is saved only when OK was accepted.
    ''' </summary>
    Public Function DisplayDialog(ByRef ViewOptions As clsViewOptions, ByRef Project As CscProject) As Boolean
        m_ViewOptions = ViewOptions
        m_Project = Project
        m_bOKPressed = False

        InitDialog()
        Me.ShowDialog()

        DisplayDialog = m_bOKPressed

        If m_bOKPressed Then
            RegistryAccessor.Instance.SetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, "ExLearnsetPath", txtExistingLSPath.Text)
        End If

        Me.Close()
    End Function


    ''' <summary>
    ''' Fills the list only once per form instance; a later call keeps the existing items and
    ''' selection.
    ''' </summary>
    Private Sub InitClassifierComboBox(ByRef Project As CscProject)
        Dim i As Integer
        If cmbClassifierComboBox.Items.Count > 0 Then
            Exit Sub
        End If
        cmbClassifierComboBox.Items.Clear()
        Dim iCount As Integer = Project.ViewTypes.Count - 1
        For i = 0 To iCount
            cmbClassifierComboBox.Items.Add(Project.ViewTypes.DisplayName(i))
        Next
        cmbClassifierComboBox.SelectedIndex = 0
        ' Index 0 is selected first so a failing restore still leaves a valid choice; e.g. a
        ' stored "5" with three view types throws on assignment, the error is swallowed and index
        ' 0 remains. The default "2" likewise falls back to 0 when fewer than three types exist.
        On Error Resume Next
        Dim Setting As Integer
        Setting = CInt(RegistryAccessor.Instance.GetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, "LastClassifierUsed", "2"))
        cmbClassifierComboBox.SelectedIndex = Setting
    End Sub

    ''' <summary>
    ''' Instruction classifiers have no learnset, so the learnset controls are disabled; their
    ''' checked states are left as they are.
    ''' </summary>
    Private Sub cmbClassifierComboBox_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbClassifierComboBox.SelectionChanged
        UpdateDocType()
        Dim iIndex As Integer
        iIndex = cmbClassifierComboBox.SelectedIndex

        If iIndex >= 0 Then
            If m_Project.ViewTypes.Name(iIndex) = "InstructionClassifier" Then
                chkUseExLearnset.Enabled = False
                optCopyDocs0.Enabled = False
                optCopyDocs1.Enabled = False
                optCopyDocs2.Enabled = False
                Exit Sub
            End If
        End If
        chkUseExLearnset.Enabled = True
        optCopyDocs0.Enabled = True
        optCopyDocs1.Enabled = True
        ' The share option is only usable when the project already has views.
        optCopyDocs2.Enabled = m_Project.Views.Count > 0
    End Sub

    ''' <summary>
    ''' Validation runs name first, then the learnset path only when the checkbox is ticked; any
    ''' failure exits with the dialog still open and m_bOKPressed false.
    ''' </summary>
    Private Sub OKButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OKButton.Click
        Try
            If Not CheckViewName() Then Exit Sub

            If chkUseExLearnset.Checked Then
                If Len(txtExistingLSPath.Text) = 0 Then
                    MessageBox.Show(My.Resources.dlgAddView_lng.Msg_Error_NoLearnsetPathSpecified, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
                If Not Directory.Exists(txtExistingLSPath.Text) Then
                    MessageBox.Show(My.Resources.dlgAddView_lng.Msg_Error_SpecifiedLearnsetPathNotValid, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
            End If

            m_ViewOptions.ViewName = txtViewName.Text
            If cmbClassifierComboBox.SelectedIndex >= 0 Then
                m_ViewOptions.ClassifierType = m_Project.ViewTypes.Name(cmbClassifierComboBox.SelectedIndex)
                m_ViewOptions.ClassifierDocType = m_Project.ViewTypes.ExternalRepTag(cmbClassifierComboBox.SelectedIndex)
                RegistryAccessor.Instance.SetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, "LastClassifierUsed", CStr(cmbClassifierComboBox.SelectedIndex))
                ' Tests the displayed combo text "Instruction Classifier", whereas the selection
                ' handler tests the internal name "InstructionClassifier".
                If cmbClassifierComboBox.Text = "Instruction Classifier" Then
                    m_ViewOptions.bSupportLearnset = False
                    m_ViewOptions.bSupportInstructions = True
                Else
                    m_ViewOptions.bSupportLearnset = True
                    m_ViewOptions.bSupportInstructions = False
                End If
            End If
            If chkUseExLearnset.CheckState = 1 Then
                m_ViewOptions.bUseExistingLearnset = True
            Else
                m_ViewOptions.bUseExistingLearnset = False
            End If
            m_ViewOptions.ExistingLearnsetPath = txtExistingLSPath.Text
            m_ViewOptions.ExistingLearnsetFilemask = txtFilemask.Text
            If chkCreateAddClasses.CheckState = 1 Then
                m_ViewOptions.bCreateAddClasses = True
            Else
                m_ViewOptions.bCreateAddClasses = False
            End If
            ' Without learnset support the management mode is forced to Empty, whatever option is
            ' checked.
            If Not m_ViewOptions.bSupportLearnset Then
                m_ViewOptions.LearnsetManagement = clsViewOptions.eLSManagement.eLSMEmpty
            Else
                If optCopyDocs0.Checked Then m_ViewOptions.LearnsetManagement = clsViewOptions.eLSManagement.eLSMCopy
                If optCopyDocs1.Checked Then m_ViewOptions.LearnsetManagement = clsViewOptions.eLSManagement.eLSMReference
                If optCopyDocs2.Checked Then m_ViewOptions.LearnsetManagement = clsViewOptions.eLSManagement.eLSMShareWithExView
            End If
            ' Adds 1 to turn the 0-based list index into the 1-based Views index, e.g. the first
            ' entry (0) maps to Views.Item(1); it is stored whenever a view is selected, even if
            ' sharing was not chosen.
            If cmbViewNames.SelectedIndex >= 0 Then
                m_ViewOptions.LearnsetSharedView = m_Project.Views.Item(cmbViewNames.SelectedIndex + 1).Name
            End If

            m_bOKPressed = True
            Me.Hide()
        Catch exc As Exception
            ' On any exception the cursor is restored and the error is shown; the dialog stays
            ' open and OK is not recorded.
            Me.Cursor = System.Windows.Forms.Cursors.Default
            ShowErrorEx(exc, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' InStr returns a 1-based position or 0, so a positive result means the key is in the list,
    ''' and setting Handled drops the keystroke; pasted text does not raise KeyPress and is not
    ''' filtered here.
    ''' </summary>
    Private Sub txtViewName_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtViewName.KeyPress
        ' disable invalid filename characters
        If InStr("/\:*?<>""|", CStr(e.KeyChar)) > 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Keeps OK unavailable while the view name is empty, so an empty name never reaches
    ''' CheckViewName.
    ''' </summary>
    Private Sub txtViewName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtViewName.TextChanged
        If (Len(txtViewName.Text) = 0) Then
            OKButton.Enabled = False
        Else
            OKButton.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Returns an empty string on Cancel, which the browse button handler treats as no change.
    ''' </summary>
    Private Function BrowseForFolder(ByVal Title As String, ByVal StartPath As String) As String

        FolderBrowserDialog1.Description = Title
        FolderBrowserDialog1.SelectedPath = StartPath
        If FolderBrowserDialog1.ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then
            BrowseForFolder = ""
            Exit Function
        End If
        BrowseForFolder = FolderBrowserDialog1.SelectedPath

    End Function

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub


    ''' <summary>
    ''' Shared because it uses only the constant; both the Help button and F1 reach it.
    ''' </summary>
    Private Shared Sub InternalShowHelp()
        Galtarix.ProjectExtension.modMain.ShowHelp(HELP_CONTEXT_ID)
    End Sub

    Private Sub dlgAddView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

    ''' <summary>
    ''' One handler serves all three options; the view list is enabled only for the
    ''' share-with-existing-view option.
    ''' </summary>
    Private Sub optCopyDocs_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCopyDocs2.CheckedChanged, optCopyDocs1.CheckedChanged, optCopyDocs0.CheckedChanged
        If optCopyDocs0.Checked = True OrElse optCopyDocs1.Checked = True Then
            cmbViewNames.Enabled = False
        Else
            cmbViewNames.Enabled = True
        End If
    End Sub
End Class
