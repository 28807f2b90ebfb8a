' Asks for a new class name, a locator name and one of the project's table models, and hands them
' back through the ByRef parameters of Start. Start checks its input, fills the model list and
' shows the form modally. The OK button's handler checks the class name against m_Project, which
' Start must have set first, and closes the form only when the name passes. On OK the trimmed
' names and the chosen model are written back, and the locator range gets the locator name.
Imports Galtarix.Cascade.Project

''' <summary>
''' Creates a class with a table locator from a document that holds a table: asks the class name, the locator name
''' and the table model. The caller (frmMain) then creates the class and the locator.
''' </summary>
Public Class dlgTableCreationWizard
    Inherits System.Windows.Forms.Form

    Private ReadOnly Layout As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2, .RowCount = 3}
    Private ReadOnly txtClassName As New TextBox With {.Dock = DockStyle.Fill}
    Private ReadOnly txtLocatorName As New TextBox With {.Dock = DockStyle.Fill}
    ''' <summary>
    ''' DropDownList allows only the project's model names, so once Start has set index 0 the
    ''' selected item is one of them.
    ''' </summary>
    Private ReadOnly cmbTableModel As New ComboBox With {.Dock = DockStyle.Fill, .DropDownStyle = ComboBoxStyle.DropDownList}
    Private ReadOnly ButtonPanel As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 36}
    Private ReadOnly btnOK As New Button With {.Text = "OK"}
    ''' <summary>
    ''' Only Cancel carries a DialogResult; OK closes the form only through btnOK_Click, after the
    ''' class name passes.
    ''' </summary>
    Private ReadOnly btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
    Private m_Project As CscProject

    Public Sub New()
        Size = New Size(420, 180)
        StartPosition = FormStartPosition.CenterParent
        Text = My.Resources.dlgTableCreationWizard_lng.caption
        Layout.Controls.Add(New Label With {.Text = My.Resources.dlgTableCreationWizard_lng.Base_Class, .AutoSize = True}, 0, 0)
        Layout.Controls.Add(txtClassName, 1, 0)
        Layout.Controls.Add(New Label With {.Text = "Locator", .AutoSize = True}, 0, 1)
        Layout.Controls.Add(txtLocatorName, 1, 1)
        Layout.Controls.Add(New Label With {.Text = "Table", .AutoSize = True}, 0, 2)
        Layout.Controls.Add(cmbTableModel, 1, 2)
        ' With right-to-left flow the first control added is rightmost: Cancel sits at the right
        ' edge and OK to its left.
        ButtonPanel.Controls.AddRange(New Control() {btnCancel, btnOK})
        Controls.Add(Layout)
        ' Docking runs from the last added control, so ButtonPanel takes the bottom first and
        ' Layout fills the rest.
        Controls.Add(ButtonPanel)
        AcceptButton = btnOK
        CancelButton = btnCancel
        AddHandler btnOK.Click, AddressOf btnOK_Click
    End Sub

    ''' <summary>
    ''' Asks for the class, the table locator and the table model of the document's table; OK gives them back.
    ''' A document without a table is refused with a message.
    ''' </summary>
    Public Function Start(ByVal oParent As Object, ByVal oProject As CscProject, ByVal oXDoc As Galtarix.Cascade.XDoc.CscXDocument, ByRef sClassName As String, ByRef sLocatorName As String, ByRef sLocatorRange As String, ByRef sTableModel As String, ByVal bReadOnly As Boolean) As DialogResult
        ' Kept for btnOK_Click, which looks up existing class names in it.
        m_Project = oProject
        If oXDoc Is Nothing Then
            MessageBox.Show(My.Resources.dlgTableCreationWizard_lng.NoXDoc, Text)
            Return DialogResult.Cancel
        End If
        For i As Integer = 0 To oProject.TableModels.Count - 1
            cmbTableModel.Items.Add(oProject.TableModels(i).Name)
        Next
        ' A project with no table models is refused, because there would be nothing to choose.
        If cmbTableModel.Items.Count = 0 Then
            MessageBox.Show(My.Resources.dlgTableCreationWizard_lng.NoTable, Text)
            Return DialogResult.Cancel
        End If
        cmbTableModel.SelectedIndex = 0
        txtClassName.Text = My.Resources.dlgTableCreationWizard_lng._new
        txtLocatorName.Text = "TableLocator"
        ' Returns OK only after btnOK_Click accepts the name; Cancel comes from the button or
        ' Escape.
        Dim eResult As DialogResult = ShowDialog()
        If eResult = DialogResult.OK Then
            ' The ByRef outputs are written only on OK; on Cancel the caller's values stay as they
            ' were.
            sClassName = txtClassName.Text.Trim()
            sLocatorName = txtLocatorName.Text.Trim()
            sLocatorRange = sLocatorName
            sTableModel = CStr(cmbTableModel.SelectedItem)
        End If
        Return eResult
    End Function

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Refuses an empty or blank name and any name that ClassByName already finds; for example,
        ' "  Invoice " is checked as "Invoice".
        If txtClassName.Text.Trim().Length = 0 OrElse m_Project.ClassByName(txtClassName.Text.Trim()) IsNot Nothing Then
            MessageBox.Show(My.Resources.dlgTableCreationWizard_lng.InvalidClassName, Text)
            Exit Sub
        End If
        ' Setting DialogResult on a modal form closes it and makes ShowDialog return OK.
        DialogResult = DialogResult.OK
    End Sub

End Class
