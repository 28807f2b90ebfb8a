' Modal dialog that lets the user pick a validation instance, optionally only those initialized
' for one class. Start sets the prompt, fills the combo with one-based instance numbers, shows the
' form and returns the chosen zero-based index, or -1 on cancel.
Imports Cscp = Galtarix.Cascade.Project
Imports System.Resources

Public Class frmChooseInstance

    Private m_oResMgr As New ResourceManager("Galtarix.ProjectBuilder.frmChooseInstance_lng", GetType(frmChooseInstance).Module.Assembly)


    Public Sub New()
        MyBase.New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        '
        InitializeComponent()
    End Sub

    Public Function Start(ByVal ClassName As String, ByVal oProj As Cscp.CscProject) As Integer
        If ClassName = "" Then
            Label1.Text = m_oResMgr.GetString("DialogLabel_ChooseInstance")
        Else
            ' Substitutes the class name into the "_CLASS_" placeholder of the label's existing
            ' text.
            Label1.Text = Replace(Label1.Text, "_CLASS_", ClassName)
        End If

        FillCombo(oProj, ClassName)
        cmbInstances.Focus()
        If Me.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Items hold one-based numbers, so selecting 3 returns index 2.
            Return (CInt(Me.cmbInstances.SelectedItem) - 1)
        Else
            Return -1
        End If
    End Function

    Private Sub FillCombo(ByVal oProj As Cscp.CscProject, ByVal classname As String)
        Dim i As Integer
        For i = 0 To oProj.ValidationInstances - 1
            ' OrElse skips the ClassByName lookup when no class is given, so every instance is
            ' listed then.
            If classname = "" OrElse oProj.ClassByName(classname).LocalValidationForm(i).Initialized Then
                Me.cmbInstances.Items.Add(i + 1)
            End If
        Next
        ' Preselecting the first entry makes OK without a choice return the first listed instance.
        If Me.cmbInstances.Items.Count > 0 Then Me.cmbInstances.SelectedIndex = 0
    End Sub


    Private Sub frmChooseInstance_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = m_IOEM.MsgBoxTitle
    End Sub
End Class
