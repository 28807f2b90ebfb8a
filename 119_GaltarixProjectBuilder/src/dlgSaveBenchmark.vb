' Start only stores the folder, benchmark type and result matrix and then shows the dialog; all
' the work happens in the OK handler. The handler checks the name, builds name.xml in that folder
' and asks before overwriting an existing file. It then writes one Benchmark element whose
' attributes hold the name, type, master flag and save time, and whose child elements copy the
' matrix figures. FileName is set, and the dialog closed with OK, only after the file has been
' written.
Imports System.Xml.Linq
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.Stat

''' <summary>
''' Saves the figures of a classification benchmark (the result matrix's precision, recall, document counts and
''' thresholds) under a name, as an XML file in the benchmarks folder; FileName is the file written.
''' </summary>
Public Class dlgSaveBenchmark
    Inherits System.Windows.Forms.Form

    Private ReadOnly txtName As New TextBox With {.Dock = DockStyle.Top}
    Private ReadOnly chkMaster As New CheckBox With {.Dock = DockStyle.Top}
    Private ReadOnly ButtonPanel As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 36}
    ''' <summary>
    ''' OK carries no DialogResult, so the form stays open until btnOK_Click sets one after a
    ''' successful save.
    ''' </summary>
    Private ReadOnly btnOK As New Button With {.Text = "OK"}
    Private ReadOnly btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
    Private m_Path As String
    Private m_Matrix As AxCscErrorMatrix
    Private m_Type As clsBenchmarkCommon.BenchmarkType

    Public Sub New()
        Size = New Size(360, 140)
        StartPosition = FormStartPosition.CenterParent
        Text = "Save Benchmark"
        chkMaster.Text = My.Resources.dlgSaveBenchmark_lng.IsMaster
        ButtonPanel.Controls.AddRange(New Control() {btnCancel, btnOK})
        Controls.Add(chkMaster)
        Controls.Add(txtName)
        Controls.Add(ButtonPanel)
        AcceptButton = btnOK
        CancelButton = btnCancel
        AddHandler btnOK.Click, AddressOf btnOK_Click
    End Sub

    ''' <summary>The file the benchmark was saved in.</summary>
    Public Property FileName As String

    Public Function Start(ByVal oProject As CscProject, ByVal oRootDoc As CscDocNode, ByVal sBenchmarksPath As String, ByVal eType As clsBenchmarkCommon.BenchmarkType, ByVal oMatrix As AxCscErrorMatrix) As DialogResult
        m_Path = sBenchmarksPath
        m_Matrix = oMatrix
        m_Type = eType
        Return ShowDialog()
    End Function

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim sName As String = txtName.Text.Trim()
        Dim sCleaned As String = ""
        ' Leading and trailing blanks are trimmed first. An empty name, or one in which
        ' ContainsChar finds a character of NoCharsForFilename, is refused and the dialog stays
        ' open; sCleaned is not used afterwards.
        If sName.Length = 0 OrElse ContainsChar(sName, NoCharsForFilename, sCleaned) Then
            MessageBox.Show(My.Resources.dlgSaveBenchmark_lng.InvalidName, Text)
            Exit Sub
        End If
        Dim sFile As String = IO.Path.Combine(m_Path, sName & ".xml")
        ' Answering No leaves the dialog open so another name can be entered.
        If IO.File.Exists(sFile) AndAlso MessageBox.Show(My.Resources.dlgSaveBenchmark_lng.Exists, Text, MessageBoxButtons.YesNo) <> DialogResult.Yes Then Exit Sub
        Try
            ' CreateDirectory does nothing when the folder already exists and otherwise also
            ' creates any missing parent folders.
            IO.Directory.CreateDirectory(m_Path)
            ' "s" is the sortable, culture-independent date-time pattern; Precision, Recall and
            ' AbsoluteThreshold are the elements dlgCompareClassBenchmarks reads back.
            Dim oBenchmark As New XElement("Benchmark",
                New XAttribute("Name", sName), New XAttribute("Type", m_Type.ToString()), New XAttribute("IsMaster", chkMaster.Checked),
                New XAttribute("Date", DateTime.Now.ToString("s")),
                New XElement("Precision", m_Matrix.Precision), New XElement("Recall", m_Matrix.Recall),
                New XElement("DocumentCount", m_Matrix.DocumentCount), New XElement("CorrectDocuments", m_Matrix.CorrectDocuments),
                New XElement("IncorrectDocuments", m_Matrix.IncorrectDocuments), New XElement("UnclassifiedDocuments", m_Matrix.UnclassifiedDocuments),
                New XElement("AbsoluteThreshold", m_Matrix.AbsoluteThreshold), New XElement("RelativeThreshold", m_Matrix.RelativeThreshold))
            oBenchmark.Save(sFile)
        Catch ex As Exception
            ' A failed write keeps the dialog open and leaves FileName unchanged.
            MessageBox.Show(My.Resources.dlgSaveBenchmark_lng.ErrorSavingBenchmark & " " & ex.Message, Text)
            Exit Sub
        End Try
        FileName = sFile
        DialogResult = DialogResult.OK
    End Sub

End Class
