' Shows one locator test result as a three-column grid of field name, result text and confidence.
' FillResultGrid passes the field's first alternative to InitGrid, or calls ClearResultGrid when
' there is none. Both build a new one-table DataSet with localized headers and bind it to
' grdResult. InitGrid binds one blank row per field name, then writes values into the bound grid
' cells.
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.DBEvaluator
Imports System.Resources


Public Class ctlTestResult
    Private m_oResMgr As ResourceManager

    Public Sub New()
        MyBase.New()

        m_oResMgr = New ResourceManager("Galtarix.Locator.DatabaseEval.ctlTestResult_lng", GetType(ctlTestResult).Module.Assembly)
        InitializeComponent()
    End Sub

    Public Sub FillResultGrid( _
  ByVal arrFieldNames As String(), _
  ByVal oLocatorDef As CscLocatorDef, _
  ByVal oXDoc As CscXDocument, _
  ByVal oField As CscXDocField)

        ' When no locator definition is given, the grid keeps whatever it showed before.
        If oLocatorDef Is Nothing = False Then
            If oField.Alternatives.Count > 0 Then
                ' Only the first alternative is displayed.
                InitGrid(arrFieldNames, oField.Alternatives.ItemByIndex(0))
            Else
                ClearResultGrid()
            End If
        End If
    End Sub

    Public Sub ClearResultGrid()

        Dim ds As DataSet
        Dim cols As DataColumnCollection

        ds = New DataSet()
        ds.Tables.Add("T")
        cols = ds.Tables("T").Columns
        cols.Add(m_oResMgr.GetString("Field Name"))
        cols.Add(m_oResMgr.GetString("Result String"))
        cols.Add(m_oResMgr.GetString("Confidence"))

        grdResult.DataSource = ds
    End Sub

    Public Sub InitGrid( _
      ByVal arrFieldNames As String(), _
      ByVal oAlternative As CscXDocFieldAlternative)

        Dim ds As DataSet
        Dim cols As DataColumnCollection

        ' prepare ds 
        ds = New DataSet()
        ds.Tables.Add("T")
        cols = ds.Tables("T").Columns
        cols.Add(m_oResMgr.GetString("Field Name"))
        cols.Add(m_oResMgr.GetString("Result String"))
        cols.Add(m_oResMgr.GetString("Confidence"))

        'MIL-310 If no values exist (e.g. entry form)
        If arrFieldNames Is Nothing Then
            grdResult.DataSource = ds
            Exit Sub
        End If

        Dim rows As DataRowCollection
        Dim x As Int32
        ' The array has two slots, so each added row leaves the Confidence column empty.
        Dim somerow(1) As String

        rows = ds.Tables("T").Rows

        ' An empty array has upper bound -1, which gives a grid with headers and no rows.
        If arrFieldNames.GetUpperBound(0) > -1 Then
            For x = 0 To arrFieldNames.GetLength(0) - 1
                somerow(0) = ""
                somerow(1) = ""
                rows.Add(somerow)
            Next

        End If

        ' Binding must come first: the band columns and grdResult.Rows(x) exist only after it.
        grdResult.DataSource = ds
        'fill new data 
        grdResult.DisplayLayout.Bands(0).Columns(0).CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        grdResult.DisplayLayout.Bands(0).Columns(1).CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        grdResult.DisplayLayout.Bands(0).Columns(2).CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

        If arrFieldNames.GetUpperBound(0) > -1 Then
            For x = 0 To arrFieldNames.GetLength(0) - 1
                grdResult.Rows(x).Cells(0).Value = arrFieldNames(x)
                ' Subfields are matched to field names by position, so subfield x must exist for
                ' each name x.
                grdResult.Rows(x).Cells(1).Value = oAlternative.SubFields.ItemByIndex(x).Text
                ' For example, a confidence of 0.875 becomes 87.5 and is shown as "87.50%".
                grdResult.Rows(x).Cells(2).Value = String.Concat(String.Format("{0:n}", (oAlternative.SubFields.ItemByIndex(x).Confidence * 100)), "%") 'show percentage 
            Next
        End If
        ' Commits the cell values to the bound DataSet.
        grdResult.UpdateData()
    End Sub
 
   
End Class
