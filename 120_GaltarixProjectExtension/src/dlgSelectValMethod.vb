' Shows a modal dialog that lists the project's single-field validation methods in a combo box and
' returns the chosen name, or an empty string when the dialog is not closed with OK.
' ShowSelectDialog creates the form, clears the shared modified flag and hands off to
' DisplaySelectDialog, which fills the combo and shows the form. The flag is then copied into the
' caller's ByRef argument. While the dialog is open, the configuration button opens the validation
' methods dialog, refills the combo and restores the previous selection by exact name.
Imports Galtarix
Imports Galtarix.Cascade

Public Class dlgSelectValMethod

    ''' <summary>
    ''' Shared; ShowSelectDialog clears it before each dialog, and btnConfig_Click sets it
    ''' when any visit to the configuration modifies the project.
    ''' </summary>
    Private Shared m_bProjectModified As Boolean = False
    Private m_oProject As Galtarix.Cascade.Project.CscProject
    Private m_bDuringLoad As Boolean
    Private HELP_CONTEXT_ID As Integer = 2024

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Shared Function ShowSelectDialog(ByVal oProject As Galtarix.Cascade.Project.CscProject, ByVal oParent As Galtarix.Shared.WPF.Services.IMetaWindow, ByRef bModified As Boolean) As String
        Dim dlg As New dlgSelectValMethod
        m_bProjectModified = False
        Dim sRes As String = dlg.DisplaySelectDialog(oProject, oParent)

        ' The flag is copied regardless of the dialog result, so changes made through the
        ' configuration button are reported even when the user cancels.
        bModified = m_bProjectModified

        dlg.Dispose()

        Return sRes
    End Function

    Private Function DisplaySelectDialog(ByVal oProject As Galtarix.Cascade.Project.CscProject, ByVal oParent As Galtarix.Shared.WPF.Services.IMetaWindow) As String
        m_bDuringLoad = True
        m_oProject = oProject

        InitializeValMethods()

        m_bDuringLoad = False

        oParent.SetOwnerForm(Me)

        If Me.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Return cmbValMethods.Text
        End If
        Return ""
    End Function

    Private Sub InitializeValMethods()
        Dim i As Integer
        Dim oValMethod As Galtarix.Cascade.Project.CscValidationMethod
        Dim c As Integer = m_oProject.ValidationMethods.Count()

        cmbValMethods.Items.Clear()

        ' With zero methods the loop does not run, and the combo stays empty with no selection.
        For i = 0 To c - 1 Step 1
            oValMethod = m_oProject.ValidationMethods.Item(i)

            '-- Only add single field methods to the combo --'
            If oValMethod.IsSingleFieldMethod Then
                cmbValMethods.Items.Add(oValMethod.Name)
            End If
        Next i

        '-- Select the first item --'
        If cmbValMethods.Items.Count > 0 Then cmbValMethods.SelectedIndex = 0
    End Sub

    Private Sub btnConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfig.Click
        ' The dialog call comes before OrElse so it always runs; with the flag first, a true flag
        ' would short-circuit and skip the dialog.
        m_bProjectModified = Galtarix.Locator.modInfo.pApplicationWindow.ShowValidationMethodsDialog() OrElse m_bProjectModified

        '-- Save the method name before updating items --'
        Dim sMethodName As String
        sMethodName = cmbValMethods.Text

        '-- Update the items --'
        InitializeValMethods()

        '-- Setup the selected index --'
        Dim i As Integer
        ' If the saved name is gone after the refresh, this returns -1 and the first item chosen
        ' by InitializeValMethods stays selected.
        i = cmbValMethods.FindStringExact(sMethodName)

        If i > -1 Then
            cmbValMethods.SelectedIndex = i
        End If
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub InternalShowHelp()
        modMain.ShowHelp(HELP_CONTEXT_ID)
    End Sub

    ''' <summary>
    ''' F1 opens the same help context as the help button.
    ''' </summary>
    Private Sub dlgSelectValMethod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Windows.Forms.Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub
End Class
