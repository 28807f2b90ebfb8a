Imports Galtarix.Cascade.Project
Imports System.Windows.Forms

''' <summary>
''' Modal dialog that asks for the name and type of a new field formatter and returns a new formatter of the chosen
''' type (Nothing on Cancel); the formatters' settings dialog opens on it afterwards. The types are those whose
''' settings dialogs the formatter page opens: amount, date, percentage, number and script.
''' </summary>
Public Class dlgNewFormatter
    Inherits Form

    Private ReadOnly lblName As New Label() With {.Name = "lblName", .Location = New Drawing.Point(12, 15), .AutoSize = True}
    Private ReadOnly txtName As New TextBox() With {.Name = "txtName", .Location = New Drawing.Point(100, 12), .Size = New Drawing.Size(220, 20)}
    Private ReadOnly grpType As New GroupBox() With {.Name = "grpType", .Location = New Drawing.Point(12, 44), .Size = New Drawing.Size(308, 150)}
    Private ReadOnly lstType As New ListBox() With {.Name = "lstType", .Dock = DockStyle.Fill, .IntegralHeight = False}
    Private ReadOnly btnOK As New Button() With {.Name = "btnOK", .Text = "OK", .DialogResult = DialogResult.OK, .Location = New Drawing.Point(164, 204)}
    Private ReadOnly btnCancel As New Button() With {.Name = "btnCancel", .Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Drawing.Point(245, 204)}
    Private ReadOnly m_Formatters As New List(Of ICscFieldFormatter)

    Public Sub New()
        Text = dlgNewFormatter_lng.Caption
        lblName.Text = dlgNewFormatter_lng.FormatterName
        grpType.Text = dlgNewFormatter_lng.FormatterType
        ClientSize = New Drawing.Size(332, 239)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        AcceptButton = btnOK
        CancelButton = btnCancel
        grpType.Controls.Add(lstType)
        Controls.AddRange(New Control() {lblName, txtName, grpType, btnOK, btnCancel})
    End Sub

    Shared Function DisplayNewFormatterDlg(ByVal MyParent As IWin32Window, ByRef NewName As String, ByRef NewType As String) As ICscFieldFormatter
        Using dlg As New dlgNewFormatter
            Return dlg.ShowNewFormatterDlg(MyParent, NewName, NewType)
        End Using
    End Function

    ''' <summary>
    ''' Offers the name and the types (NewType preselected, else the first); on OK gives back the name and type
    ''' chosen and a new formatter of that type.
    ''' </summary>
    Public Function ShowNewFormatterDlg(ByVal MyParent As IWin32Window, ByRef NewName As String, ByRef NewType As String) As ICscFieldFormatter
        m_Formatters.Clear()
        m_Formatters.Add(New CscAmountFormatter)
        m_Formatters.Add(New CscDateFormatter)
        m_Formatters.Add(New CscPercentageFormatter)
        m_Formatters.Add(New CscNumberFormatter)
        m_Formatters.Add(New CscScriptFormatter)

        txtName.Text = NewName
        lstType.Items.Clear()
        For Each formatter As ICscFieldFormatter In m_Formatters
            lstType.Items.Add(formatter.TypeDisplayName)
            If formatter.TypeName = NewType Then lstType.SelectedIndex = lstType.Items.Count - 1
        Next
        If lstType.SelectedIndex < 0 Then lstType.SelectedIndex = 0

        If ShowDialog(MyParent) <> DialogResult.OK Then Return Nothing

        Dim chosen As ICscFieldFormatter = m_Formatters(lstType.SelectedIndex)
        NewName = txtName.Text
        NewType = chosen.TypeName
        Return chosen
    End Function

End Class
