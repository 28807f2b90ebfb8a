' ShowExportLocalizationDialog proposes a path in the text box and then shows the form modally.
' The browse button starts a save dialog at the current text and writes the chosen file back into
' it. The dialog closes with OK only through btnOK_Click, which uses the message box title stored
' by the same call.
Imports Galtarix.Cascade.Project
Imports System.Windows.Forms

''' <summary>
''' Asks for the file that a project language's localizations are exported to: the file name (offered beside the
''' project file, named after the project and the language), a browse button and OK/Cancel. Gives the file name on OK
''' and an empty string on Cancel.
''' </summary>
Public Class dlgExportLocalization
    Inherits Form

    Private ReadOnly lblFile As New Label() With {.Name = "lblFile", .Location = New Drawing.Point(12, 15), .AutoSize = True}
    Private ReadOnly txtFile As New TextBox() With {.Name = "txtFile", .Location = New Drawing.Point(12, 36), .Size = New Drawing.Size(330, 20)}
    Private ReadOnly btnBrowse As New Button() With {.Name = "btnBrowse", .Text = "...", .Location = New Drawing.Point(348, 34), .Size = New Drawing.Size(30, 23)}
    Private ReadOnly btnOK As New Button() With {.Name = "btnOK", .Text = "OK", .Location = New Drawing.Point(222, 72)}
    ''' <summary>
    ''' Cancel closes the form through its DialogResult alone, while OK has none, so btnOK_Click
    ''' decides whether the form may close.
    ''' </summary>
    Private ReadOnly btnCancel As New Button() With {.Name = "btnCancel", .Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Drawing.Point(303, 72)}
    Private m_sMsgBoxTitle As String = String.Empty

    Public Sub New()
        Text = dlgExportLocalization_lng.Caption
        lblFile.Text = dlgExportLocalization_lng.ExportFile
        ClientSize = New Drawing.Size(390, 107)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        AcceptButton = btnOK
        CancelButton = btnCancel
        Controls.AddRange(New Control() {lblFile, txtFile, btnBrowse, btnOK, btnCancel})
        AddHandler btnBrowse.Click, AddressOf btnBrowse_Click
        AddHandler btnOK.Click, AddressOf btnOK_Click
    End Sub

    Public Function ShowExportLocalizationDialog(ByVal oProject As CscProject, ByVal sMsgBoxTitle As String, ByVal sLanguageId As String, ByVal owner As IWin32Window) As String
        m_sMsgBoxTitle = sMsgBoxTitle
        Dim sFolder As String = String.Empty
        Dim sProjectName As String = "Project"
        ' Without a project file name the proposal is only the file name, for example
        ' "Project_de.xml", which Path.Combine leaves relative because the folder is empty.
        If Not String.IsNullOrEmpty(oProject.FileName) Then
            sFolder = IO.Path.GetDirectoryName(oProject.FileName)
            sProjectName = IO.Path.GetFileNameWithoutExtension(oProject.FileName)
        End If
        ' For a project file Invoices.xyz in folder D and language de, this gives
        ' D\Invoices_de.xml.
        txtFile.Text = IO.Path.Combine(sFolder, sProjectName & "_" & sLanguageId & ".xml")
        If ShowDialog(owner) <> DialogResult.OK Then Return String.Empty
        ' Returns the text as typed, so surrounding spaces survive even though the blank check
        ' trims.
        Return txtFile.Text
    End Function

    Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As EventArgs)
        Using dlg As New SaveFileDialog()
            dlg.Filter = dlgExportLocalization_lng.Filter
            dlg.FileName = txtFile.Text
            If dlg.ShowDialog(Me) = DialogResult.OK Then txtFile.Text = dlg.FileName
        End Using
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' A name of only spaces counts as empty, and the form stays open because DialogResult is
        ' left unset.
        If txtFile.Text.Trim().Length = 0 Then
            MessageBox.Show(dlgExportLocalization_lng.NoFile, m_sMsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            DialogResult = DialogResult.OK
        End If
    End Sub

End Class
