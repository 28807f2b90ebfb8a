' Lists every file in the benchmarks folder that matches clsBenchmarkCommon.BenchmarkFilePattern
' in both drop-downs. Whenever either selection changes, it reloads both chosen files as XML and
' rebuilds the grid. Each row reads one element by name from both files and shows the two values
' and the second minus the first. The elements it reads (Precision, Recall, AbsoluteThreshold) are
' the ones dlgSaveBenchmark writes.
Imports System.Xml.Linq
''' <summary>
''' Compares two saved classification benchmarks of a folder: their precision, recall and thresholds side by side,
''' with the difference.
''' </summary>
Public Class dlgCompareClassBenchmarks
    Inherits System.Windows.Forms.Form

    Private ReadOnly cmbBenchmark1 As New ComboBox With {.Dock = DockStyle.Top, .DropDownStyle = ComboBoxStyle.DropDownList}
    Private ReadOnly cmbBenchmark2 As New ComboBox With {.Dock = DockStyle.Top, .DropDownStyle = ComboBoxStyle.DropDownList}
    Private ReadOnly Grid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False}

    Public Sub New(ByVal sBenchmarksPath As String)
        Size = New Size(560, 300)
        StartPosition = FormStartPosition.CenterParent
        Text = "Compare Benchmarks"
        Grid.Columns.Add("Value", dlgCompareClassBenchmarks_lng.Grid1_Column_Value)
        Grid.Columns.Add("Benchmark1", dlgCompareClassBenchmarks_lng.Grid1_Column_Benchmark1)
        Grid.Columns.Add("Benchmark2", dlgCompareClassBenchmarks_lng.Grid1_Column_Benchmark2)
        Grid.Columns.Add("Difference", dlgCompareClassBenchmarks_lng.Grid1_Column_Difference)
        Grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        Controls.Add(Grid)
        ' Docking lays out the last-added control first, so cmbBenchmark1 ends up at the very top,
        ' cmbBenchmark2 below it, and the grid fills what remains.
        Controls.Add(cmbBenchmark2)
        Controls.Add(cmbBenchmark1)
        For Each sFile As String In IO.Directory.GetFiles(sBenchmarksPath, clsBenchmarkCommon.BenchmarkFilePattern)
            cmbBenchmark1.Items.Add(sFile)
            cmbBenchmark2.Items.Add(sFile)
        Next
        AddHandler cmbBenchmark1.SelectedIndexChanged, Sub(sender, e) ShowComparison()
        AddHandler cmbBenchmark2.SelectedIndexChanged, Sub(sender, e) ShowComparison()
        ' The handlers are already attached, so setting the first index runs ShowComparison while
        ' the second box is still at -1 and it exits; setting the second index then fills the
        ' grid. With fewer than two files nothing is selected and the grid stays empty.
        If cmbBenchmark1.Items.Count > 1 Then
            cmbBenchmark1.SelectedIndex = 0
            cmbBenchmark2.SelectedIndex = 1
        End If
    End Sub

    Private Sub ShowComparison()
        Grid.Rows.Clear()
        If cmbBenchmark1.SelectedIndex < 0 OrElse cmbBenchmark2.SelectedIndex < 0 Then Exit Sub
        ' Both files are read again on every selection change; nothing is kept between
        ' comparisons.
        Dim oBenchmark1 As XElement = XElement.Load(CStr(cmbBenchmark1.SelectedItem))
        Dim oBenchmark2 As XElement = XElement.Load(CStr(cmbBenchmark2.SelectedItem))
        AddRow(dlgCompareClassBenchmarks_lng.Grid1_Item_Precision, oBenchmark1, oBenchmark2, "Precision")
        AddRow(dlgCompareClassBenchmarks_lng.Grid1_Item_Recall, oBenchmark1, oBenchmark2, "Recall")
        AddRow(dlgCompareClassBenchmarks_lng.Grid1_Item_ThresholdSettings, oBenchmark1, oBenchmark2, "AbsoluteThreshold")
    End Sub

    Private Sub AddRow(ByVal sCaption As String, ByVal oBenchmark1 As XElement, ByVal oBenchmark2 As XElement, ByVal sElement As String)
        Dim dValue1 As Double = CDbl(oBenchmark1.Element(sElement))
        Dim dValue2 As Double = CDbl(oBenchmark2.Element(sElement))
        ' The third format section covers zero: values 0.912 and 0.875 give "-0.037", the reverse
        ' order gives "+0.037", and equal values give "0.000".
        Grid.Rows.Add(sCaption, dValue1.ToString("0.000"), dValue2.ToString("0.000"), (dValue2 - dValue1).ToString("+0.000;-0.000;0.000"))
    End Sub

End Class
