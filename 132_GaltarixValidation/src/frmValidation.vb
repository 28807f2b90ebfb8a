' Hosts a validation control for one document: the form sets its caption from the document's class
' and hands the class and document to CtlValidation1. It then reacts to the control's events for
' class change, page change, a valid document and lookup help. The Previous and Next page buttons
' follow the stored document's page count, first in DisplayButtons and then on each PageChanged
' event, so ValidateDoc must set m_oXDoc before either path runs. Toolbar captions, accelerator
' keys and the overwrite status text come from the resource manager when the form loads.
Option Strict On
Option Explicit On 
Imports Galtarix.Cascade.Project2
Imports Galtarix.Cascade.XDoc2
Imports Galtarix.Shared
Imports Galtarix.Mailroom
Imports Infragistics.Win.UltraWinToolbars
Imports System.Resources
Public Class frmValidation
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Document under validation, set in ValidateDoc and read by the toolbar-button logic for its
    ''' page count.
    ''' </summary>
    Private m_oXDoc As Galtarix.Cascade.XDoc.CscXDocument

    ''' <summary>
    ''' Help context IDs passed to ShowCHMHelp: the first for this form's own help, the second when
    ''' the control raises DBLookupHelpCalled.
    ''' </summary>
    Private Const nCONTEXTID As Integer = 3002
    Private Const nCONTEXTID_DBLOOKUP As Integer = 3224

    Private m_oResMgr As ResourceManager = New ResourceManager("Galtarix.Validation.frmValidation_lng", GetType(frmValidation).Module.Assembly)

    ''' <summary>
    ''' Passed to InitForInstance in SetProject; nothing shown here changes it from -1.
    ''' </summary>
    Private m_InstanceID As Integer = -1

    Public Sub ValidateDoc(ByVal oClass As Galtarix.Cascade.Project.CscClass, ByVal oXDoc As Galtarix.Cascade.XDoc.CscXDocument)


        ' A null document returns at once, leaving m_oXDoc, the caption and the buttons as they
        ' were.
        If oXDoc Is Nothing Then
            Exit Sub
        End If


        ' Must be stored before DisplayButtons runs, because that method reads the page count
        ' through m_oXDoc.
        m_oXDoc = oXDoc

        ' Set form caption
        If oClass Is Nothing Then
            Me.Text = m_oResMgr.GetString("CaptionDocumentUnclassified")
        Else
            Me.Text = String.Format(m_oResMgr.GetString("CaptionValidationForClass"), oClass.Name)
        End If

        ' Enable toolbar buttons
        DisplayButtons()

        ' Layout is suspended on the form and then on the control, and resumed in the reverse
        ' order after the control has rebuilt itself from the class and document.
        Me.SuspendLayout()

        ' Hide controls from user view: We don't want him to see changes in control size
        CtlValidation1.Visible = False
        CtlValidation1.SuspendLayout()

        CtlValidation1.ValidateDoc(oClass, oXDoc)

        ' Show controls
        CtlValidation1.ResumeLayout()
        CtlValidation1.Visible = True

        Me.ResumeLayout()


        ' Goto 1st field
        If oXDoc.Valid Then
            ' The first argument is True only when the document is not yet valid; the page
            ' argument is 0 in both cases.
            CtlValidation1.FocusFirstField(False, 0)
        Else
            CtlValidation1.FocusFirstField(True, 0)
        End If
    End Sub

    ' Mailroom callback: New project installed
    Public Sub SetProject(ByVal oProject As Galtarix.Cascade.Project.CscProject)
        ' Hide controls from user view: We don't want him to see changes in control size
        Me.SuspendLayout()
        CtlValidation1.Visible = False
        CtlValidation1.SuspendLayout()
        ' Rebuilds the control for the newly installed project, hidden and with layout suspended
        ' as in ValidateDoc.
        CtlValidation1.InitForInstance(oProject, Me.m_InstanceID)

        ' Show controls
        CtlValidation1.ResumeLayout()
        CtlValidation1.Visible = True
        Me.ResumeLayout()

    End Sub

    Private Sub frmValidation_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Clears the control's state whenever the form is closing.
        CtlValidation1.Clear()
    End Sub

    Private Sub DisplayButtons()
        Dim oPrevToolBarButton As Infragistics.Win.UltraWinToolbars.ButtonTool
        Dim oNextToolBarButton As Infragistics.Win.UltraWinToolbars.ButtonTool

        oPrevToolBarButton = CType(UltraToolbarsManager1.Tools("Previous Page"), Infragistics.Win.UltraWinToolbars.ButtonTool)
        oNextToolBarButton = CType(UltraToolbarsManager1.Tools("Next Page"), Infragistics.Win.UltraWinToolbars.ButtonTool)

        oPrevToolBarButton.SharedProps.Enabled = False
        ' With zero or one page both buttons end up disabled; with 3 pages Next is enabled and
        ' Previous disabled.
        If m_oXDoc.CDoc.Pages.Count <= 1 Then
            oNextToolBarButton.SharedProps.Enabled = False
        Else
            oNextToolBarButton.SharedProps.Enabled = True
        End If

    End Sub

    Private Sub frmValidation_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Re-shows the first field each time the form is activated, but only once the control
        ' reports it is ready.
        If CtlValidation1.IsReadyToDisplay Then
            CtlValidation1.DisplayFirstField()
        End If
    End Sub

    Private Sub InternalShowHelp()
        modHelp.ShowCHMHelp(0, nCONTEXTID, System.Reflection.Assembly.GetEntryAssembly(), Main.m_sMsgBoxTitle, Main.m_sPrivateFolder)
    End Sub

    Private Sub frmValidation_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.F1 Then
            InternalShowHelp()
        ElseIf e.KeyCode = Keys.Insert Then
            ' Insert toggles the control's insert mode without consulting the keyboard state.
            CtlValidation1.InsertMode = Not CtlValidation1.InsertMode
        End If
    End Sub

    Private Sub CtlValidation1_ClassChanged(ByVal oClass As Galtarix.Cascade.Project.CscClass) Handles CtlValidation1.ClassChanged
        ' Reads oClass.Name directly, so the event is expected to carry a class.
        Me.Text = String.Format(m_oResMgr.GetString("CaptionValidationForClass"), oClass.Name)
    End Sub

    Private Sub CtlValidation1_PageChanged(ByVal PageIndex As Integer) Handles CtlValidation1.PageChanged
        Dim oPrevToolBarButton As Infragistics.Win.UltraWinToolbars.ButtonTool
        Dim oNextToolBarButton As Infragistics.Win.UltraWinToolbars.ButtonTool

        oPrevToolBarButton = CType(UltraToolbarsManager1.Tools("Previous Page"), Infragistics.Win.UltraWinToolbars.ButtonTool)
        oNextToolBarButton = CType(UltraToolbarsManager1.Tools("Next Page"), Infragistics.Win.UltraWinToolbars.ButtonTool)

        ' Both buttons are enabled first, then disabled at either end: with 4 pages, index 0
        ' disables Previous and index 3 disables Next; a single-page document (index 0, count 1)
        ' disables both.
        oPrevToolBarButton.SharedProps.Enabled = True
        oNextToolBarButton.SharedProps.Enabled = True

        If PageIndex = 0 Then
            oPrevToolBarButton.SharedProps.Enabled = False
        End If
        If PageIndex = (m_oXDoc.CDoc.Pages.Count - 1) Then
            oNextToolBarButton.SharedProps.Enabled = False
        End If

    End Sub


    Private Sub UltraToolbarsManager1_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick

        ' Tool keys are the same strings used to look up the tools in InitToolbar, DisplayButtons
        ' and PageChanged.
        Select Case e.Tool.Key
            Case "Close"
                Me.Close()

            Case "Previous Page"
                CtlValidation1.DisplayPreviousPage()

            Case "Next Page"
                CtlValidation1.DisplayNextPage()

            Case "Help"
                InternalShowHelp()
        End Select

    End Sub

    Private Sub InitToolbar()
        UltraToolbarsManager1.Tools("Close").SharedProps.Caption = m_oResMgr.GetString("TOOL_Close")
        UltraToolbarsManager1.Tools("Previous Page").SharedProps.Caption = m_oResMgr.GetString("TOOL_Previous Page")
        UltraToolbarsManager1.Tools("Next Page").SharedProps.Caption = m_oResMgr.GetString("TOOL_Next Page")
        UltraToolbarsManager1.Tools("Help").SharedProps.Caption = m_oResMgr.GetString("TOOL_Help")

        ' Accelerator keys are defined from the given registry path after the captions are set.
        modToolbar.DefineAcceleratorKeys(UltraToolbarsManager1, "SOFTWARE\Galtarix\Transformation\4.0\Languages")

        ' The same OVR string is used for both key states.
        UltraStatusBar1.Panels(0).KeyStateInfo.OnText = m_oResMgr.GetString("OVR")
        UltraStatusBar1.Panels(0).KeyStateInfo.OffText = m_oResMgr.GetString("OVR")
    End Sub

    Private Sub frmValidation_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitToolbar()
        ' Insert mode starts as the opposite of what Keyboard.InsertKeyPressed reports.
        CtlValidation1.InsertMode = Not Keyboard.InsertKeyPressed
    End Sub

    Private Sub CtlValidation1_DocumentValid() Handles CtlValidation1.DocumentValid
        ' Tells the user the document is valid, using the shared message box title.
        MsgBox(m_oResMgr.GetString("Doc valid"), MsgBoxStyle.OkOnly, Main.m_sMsgBoxTitle)
    End Sub

    Private Sub frmValidation_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Select Case e.KeyChar
            Case ControlChars.Tab

        End Select
    End Sub


    Private Sub CtlValidation1_DBLookupHelpCalled(HelpID As Integer) Handles CtlValidation1.DBLookupHelpCalled
        modHelp.ShowCHMHelp(0, nCONTEXTID_DBLOOKUP, System.Reflection.Assembly.GetEntryAssembly(), Main.m_sMsgBoxTitle, Main.m_sPrivateFolder)
    End Sub

    Public Event NextDocPlease()
End Class
