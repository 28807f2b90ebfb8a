' Shows a modal property dialog for a structure method, where the user picks whether it runs for
' documents or for folders and gets a matching validation script template to select, copy or open
' in the script window. Display builds the dialog and captions it, then ShowDlg fills the event
' combo while m_bInitializing is set, so the combo's selection events skip their work during
' setup. Combo changes write the event type straight into the structure method and rebuild the
' template. On Cancel the old event type is put back. The resource class at the end supplies the
' localized Document and Folder captions.
Imports Galtarix.Cascade.Project
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors

Public Class dlgStructureMethod

    ''' <summary>
    ''' The structure method being edited; the combo handlers change its ScriptEventType directly,
    ''' not a copy.
    ''' </summary>
    Private m_oStructureMethod As CscStructureMethod
    ''' <summary>
    ''' True only while ShowDlg fills the combo, so the selection events raised by setting
    ''' SelectedIndex neither write back nor mark the dialog as changed.
    ''' </summary>
    Private m_bInitializing As Boolean = False
    ''' <summary>
    ''' Set only in SelectionChangeCommitted, so only a user's choice makes ShowDlg return True.
    ''' </summary>
    Private m_bModified As Boolean = False
    Private m_oProject As CscProject
    Private HELP_CONTEXT_ID As Integer = 3201

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

    ''' <summary>
    ''' Creates a fresh dialog, captions it with the method's type name and name, and disposes it
    ''' once ShowDlg returns. The result is passed on unchanged.
    ''' </summary>
    Public Shared Function Display(ByVal oStructureMethod As CscStructureMethod, ByVal oProject As CscProject, ByVal oParent As IWin32Window) As Boolean
        Dim oDialog As dlgStructureMethod
        oDialog = New dlgStructureMethod
        oDialog.Text = ProjectExt.PropertyDlgCaption(oStructureMethod.TypeDisplayName, oStructureMethod.Name)
        Display = oDialog.ShowDlg(oStructureMethod, oProject, oParent)
        oDialog.Dispose()
    End Function

    Public Function ShowDlg(ByVal oStructureMethod As CscStructureMethod, _
                            ByVal oProject As CscProject, ByVal oParent As IWin32Window) As Boolean

        ' Saved so that Cancel can undo event type changes made while the dialog was open.
        Dim eOldEventType As CscScriptStructureMethodEventType = oStructureMethod.ScriptEventType
        m_bInitializing = True
        m_oStructureMethod = oStructureMethod
        m_oProject = oProject
        With Me.cmbEventType
            .Items.Clear()
            .Items.Add(Galtarix.Cascade.Project.CscScriptStructureMethodEventType.ScriptSMEVENT_DOCUMENT, dlgStructureMethod_lng.Document)
            .Items.Add(Galtarix.Cascade.Project.CscScriptStructureMethodEventType.ScriptSMEVENT_FOLDER, dlgStructureMethod_lng.Folder)
            ' Uses the event type's numeric value as the list position, so it relies on the two
            ' items being added in the same order as the enum values.
            .SelectedIndex = m_oStructureMethod.ScriptEventType
        End With
        UpdateScriptCode()
        m_bInitializing = False

        ' Show dialog box
        If ShowDialog(oParent) = Windows.Forms.DialogResult.OK Then
            ' With OK but no committed selection, the result is False. Any change from
            ' SelectionChanged alone is kept, because the old value is restored only on Cancel.
            If m_bModified Then
                ShowDlg = True
            Else
                ShowDlg = False
            End If
        Else
            ShowDlg = False
            ' The combo handlers already wrote to the object, so cancelling must write the saved
            ' value back.
            m_oStructureMethod.ScriptEventType = eOldEventType
        End If

    End Function


    Private Function IntCompare(ByVal x As Integer, ByVal y As Integer) As Integer

        If x > y Then
            IntCompare = -1
        ElseIf x = y Then
            IntCompare = 0
        Else
            IntCompare = 1
        End If

    End Function


    Private Sub btnScript_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnScript.Click

        Galtarix.Locator.modInfo.pApplicationWindow.ShowScriptWindow("")

    End Sub

    ''' <summary>
    ''' F1 opens the same help topic as the Help button.
    ''' </summary>
    Private Sub dlgMultiFieldScriptValidation_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim eKeyCode As Integer = eventArgs.KeyCode

        If eKeyCode = System.Windows.Forms.Keys.F1 Then InternalShowHelp()

    End Sub


    Private Sub btnHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnHelp.Click

        InternalShowHelp()

    End Sub

    ''' <summary>
    ''' Shared by the F1 key and the Help button, so both open the topic for HELP_CONTEXT_ID.
    ''' </summary>
    Private Sub InternalShowHelp()

        modMain.ShowHelp(HELP_CONTEXT_ID)

    End Sub


    ''' <summary>
    ''' Builds the template text from the current event type and method name. For a method named
    ''' Check with the document event, the first line is "Private Sub Check_ValidateDocument(...)".
    ''' The document template loops over the document's pages, and the folder template loops over
    ''' the folder's DocInfos.
    ''' </summary>
    Private Sub UpdateScriptCode()

        Dim sTemp As String
        ' Any event type other than the document event gets the folder template.
        If m_oStructureMethod.ScriptEventType = CscScriptStructureMethodEventType.ScriptSMEVENT_DOCUMENT Then
            sTemp = "Private Sub " & m_oStructureMethod.Name & "_ValidateDocument(ByVal pXDocInfo As CASCADELib.CscXDocInfo, ByRef FailureDescription As String, " & _
                    "ByRef StructureCorrect As Boolean)" & vbNewLine
            sTemp = sTemp & "    " & "Dim Index As Long" & vbNewLine
            sTemp = sTemp & "    " & "Dim bCorrect As Boolean" & vbNewLine
            sTemp = sTemp & vbNewLine
            sTemp = sTemp & "    " & "bCorrect = True" & vbNewLine
            sTemp = sTemp & "    " & "For Index = 0 To pXDocInfo.PageCount - 1" & vbNewLine
            sTemp = sTemp & "        " & "' Do something here and set bCorrect = False if structure is incorrect" & vbNewLine
            sTemp = sTemp & "    " & "Next" & vbNewLine
            sTemp = sTemp & "    " & "If Not bCorrect Then" & vbNewLine
            sTemp = sTemp & "        " & "FailureDescription = ""The document structure is not correct!""" & vbNewLine
            sTemp = sTemp & "    " & "End If" & vbNewLine
            sTemp = sTemp & "    " & "StructureCorrect = bCorrect" & vbNewLine
            sTemp = sTemp & "End Sub" & vbNewLine & vbNewLine
        Else
            sTemp = "Private Sub " & m_oStructureMethod.Name & "_ValidateFolder(ByVal pXFolder As CASCADELib.CscXFolder, ByRef FailureDescription As String, " & _
                    "ByRef StructureCorrect As Boolean)" & vbNewLine
            sTemp = sTemp & "    " & "Dim Index As Long" & vbNewLine
            sTemp = sTemp & "    " & "Dim bCorrect As Boolean" & vbNewLine
            sTemp = sTemp & vbNewLine
            sTemp = sTemp & "    " & "bCorrect = True" & vbNewLine
            sTemp = sTemp & "    " & "For Index = 0 To pXFolder.DocInfos.Count - 1" & vbNewLine
            sTemp = sTemp & "        " & "' Do something here and set bCorrect = False if structure is incorrect" & vbNewLine
            sTemp = sTemp & "    " & "Next" & vbNewLine
            sTemp = sTemp & "    " & "If Not bCorrect Then" & vbNewLine
            sTemp = sTemp & "        " & "FailureDescription = ""The batch/folder structure is not correct!""" & vbNewLine
            sTemp = sTemp & "    " & "End If" & vbNewLine
            sTemp = sTemp & "    " & "StructureCorrect = bCorrect" & vbNewLine
            sTemp = sTemp & "End Sub" & vbNewLine & vbNewLine
        End If
        ' Replaces the whole text, so any edits the user made in the box are lost on every type
        ' change.
        txtScriptCode.Text = sTemp

    End Sub

    Private Sub dlgMultiFieldScriptValidation_SystemColorsChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.SystemColorsChanged

    End Sub

    Private Sub btnSelectAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSelectAll.Click

        txtScriptCode.SelectAll()

    End Sub


    Private Sub btnCopyToClipboard_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCopyToClipboard.Click

        ' Copies only the current selection, so nothing from the template is copied unless some of
        ' it is selected, for example with Select All. The True argument keeps the data on the
        ' clipboard after the application exits.
        System.Windows.Forms.Clipboard.SetDataObject(txtScriptCode.SelectedText, True)

    End Sub

    ''' <summary>
    ''' Keeps the object and the template in step with the combo, but does not count as a
    ''' modification.
    ''' </summary>
    Private Sub cmbEventType_SelectionChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles cmbEventType.SelectionChanged
        If Not m_bInitializing Then
            m_oStructureMethod.ScriptEventType = cmbEventType.SelectedItem.DataValue
            UpdateScriptCode()
        End If
    End Sub

    ''' <summary>
    ''' Same work as SelectionChanged, but it also marks the dialog as modified so that OK reports a
    ''' change.
    ''' </summary>
    Private Sub cmbEventType_SelectionChangeCommitted(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmbEventType.SelectionChangeCommitted

        If Not m_bInitializing Then
            m_oStructureMethod.ScriptEventType = cmbEventType.SelectedItem.DataValue
            UpdateScriptCode()
            m_bModified = True

        End If
    End Sub

End Class

<System.CodeDom.Compiler.GeneratedCode("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"), _
 System.Diagnostics.DebuggerNonUserCode()> _
Friend Class dlgStructureMethod_lng

    ''' <summary>
    ''' Created on first use by the ResourceManager property and then reused.
    ''' </summary>
    Private Shared resourceMan As System.Resources.ResourceManager

    ''' <summary>
    ''' When left at Nothing, GetString falls back to the current UI culture.
    ''' </summary>
    Private Shared resourceCulture As System.Globalization.CultureInfo

    Friend Sub New()
        MyBase.New()
    End Sub

    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared ReadOnly Property ResourceManager() As System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                resourceMan = New System.Resources.ResourceManager("Galtarix.ProjectExtension.dlgStructureMethod_lng", GetType(dlgStructureMethod_lng).Assembly)
            End If
            Return resourceMan
        End Get
    End Property

    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared Property Culture() As System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set(ByVal value As System.Globalization.CultureInfo)
            resourceCulture = value
        End Set
    End Property

    ''' <summary>
    ''' Caption of the document item in the event type combo.
    ''' </summary>
    Friend Shared ReadOnly Property Document() As String
        Get
            Return ResourceManager.GetString("Document", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' Caption of the folder item in the event type combo.
    ''' </summary>
    Friend Shared ReadOnly Property Folder() As String
        Get
            Return ResourceManager.GetString("Folder", resourceCulture)
        End Get
    End Property
End Class
