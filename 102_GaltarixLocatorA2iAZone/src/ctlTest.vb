' Shows the subfields of a field's first alternative in a three-column grid (name, confidence,
' value) and keeps a document viewer's highlight in step with the selected row. DisplayAlternative
' stores the viewer and field, rebuilds the grid with InitTreeGrid, fills it with FillAlternative,
' then highlights. InitTreeGrid clears m_bHaveResult and FillAlternative sets it. The caret
' handler reads the flag before it moves the viewer, so caret moves do nothing until a fill has
' produced a result.
Imports System.Resources
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc

Public Class ctlTest
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Supplies the localized column headers read in InitTreeGrid.
    ''' </summary>
    Private m_ResMgr As New ResourceManager("Galtarix.Locator.A2iAZone.ctlTest_lng", GetType(ctlTest).Module.Assembly)
    Private m_Field As CscXDocField
    Private m_Viewer As IDocumentViewer
    Private m_LocDef As CscLocatorDef
    ''' <summary>
    ''' True only after FillAlternative found at least one alternative. InitTreeGrid resets it.
    ''' </summary>
    Private m_bHaveResult As Boolean


    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' WinForms rejects a transparent BackColor unless SupportsTransparentBackColor is set
        ' first, so this style must come before the next line.
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
        Me.BackColor = Color.Transparent

    End Sub

    ''' <summary>
    ''' Keeps m_Viewer but drops the field, so DoHighlight does nothing until DisplayAlternative
    ''' supplies a new field.
    ''' </summary>
    Public Sub Clear(ByVal LocatorDef As CscLocatorDef)
        m_Field = Nothing
        InitTreeGrid(LocatorDef)
    End Sub

    Public Sub DisplayAlternative(ByVal Viewer As IDocumentViewer, ByVal LocatorDef As CscLocatorDef, ByVal Field As CscXDocField)
        m_Viewer = Viewer
        m_Field = Field
        InitTreeGrid(LocatorDef)
        FillAlternative(Field, LocatorDef)
        ' With a result, alternative 0 is highlighted with subfield -1. Otherwise the alternative
        ' index is also -1.
        If m_bHaveResult Then
            DoHighlight(0, -1, False)
        Else
            DoHighlight(-1, -1, False)
        End If
    End Sub

    ''' <summary>
    ''' Exits unless both a viewer and a field are set. The page stays -1 unless bGotoPage is set
    ''' and AltIndex is below the alternative count.
    ''' </summary>
    Private Sub DoHighlight(ByVal AltIndex As Integer, ByVal SubFieldIndex As Integer, ByVal bGotoPage As Boolean)
        If m_Viewer Is Nothing Then Exit Sub
        If m_Field Is Nothing Then Exit Sub

        m_Viewer.HighlightMode = eHighlightMode.ehlSingleAlternative
        m_Viewer.CurrentLocatorIndex = m_Field.Index
        m_Viewer.CurrentAlternativeIndex = AltIndex
        m_Viewer.CurrentAlternativeSubFieldIndex = SubFieldIndex
        m_Viewer.ShowAllAlternatives = False
        Dim nPage As Integer = -1
        If bGotoPage Then
            If AltIndex < m_Field.Alternatives.Count Then
                nPage = m_Field.Alternatives.ItemByIndex(AltIndex).PageIndex
            End If
        End If
        m_Viewer.DisplayXDocPage(nPage, False)
    End Sub

    Private Sub InitTreeGrid(ByVal LocatorDef As CscLocatorDef)
        TreeAlternative.Clear()
        m_bHaveResult = False
        If LocatorDef Is Nothing Then Exit Sub

        TreeAlternative.NoFocusStyle = Galtarix.Memphis.TreeGrid.NoFocusStyleConstants.mpsNoFocusRectangle
        TreeAlternative.RowColText = " "
        TreeAlternative.ItemStyle = Galtarix.Memphis.TreeGrid.ItemStyleConstants.mpsOneLineItems
        TreeAlternative.ItemLines = 5
        TreeAlternative.Columns = 3
        ' All three widths come from column 0's optimal width plus fixed offsets. An optimal width
        ' of 100 gives 175, 150 and 350.
        TreeAlternative.ColumnWidth(0) = TreeAlternative.CalcOptimalColumnWidth(0) + 75
        TreeAlternative.ColumnWidth(1) = TreeAlternative.CalcOptimalColumnWidth(0) + 50
        TreeAlternative.ColumnWidth(2) = TreeAlternative.CalcOptimalColumnWidth(0) + 250

        TreeAlternative.ColumnText(0) = m_ResMgr.GetString("Name")
        TreeAlternative.ColumnText(1) = m_ResMgr.GetString("Confidence")
        TreeAlternative.ColumnText(2) = m_ResMgr.GetString("Value")

        TreeAlternative.OpenEnded = True
        TreeAlternative.ColumnTextStyle(2) = Galtarix.Memphis.TreeGrid.TextStyleConstants.mpsTextNormal Or Galtarix.Memphis.TreeGrid.TextStyleConstants.mpsTextWordWrap

        ' The scroll extent is the sum of the column widths, 675 in the example above.
        Dim nWidth As Integer = 0
        For i As Integer = 0 To TreeAlternative.Columns - 1
            nWidth += TreeAlternative.ColumnWidth(i)
        Next
        TreeAlternative.HorizontalExtent = nWidth
    End Sub

    Private Sub FillAlternative(ByVal Field As CscXDocField, ByVal LocDef As CscLocatorDef)
        If LocDef Is Nothing Then Exit Sub
        Dim nAltCount As Integer = Field.Alternatives.Count
        ' Only the first alternative is ever listed.
        If nAltCount > 1 Then nAltCount = 1
        For nAlt As Integer = 0 To nAltCount - 1
            Dim Alternative As CscXDocFieldAlternative = Field.Alternatives.ItemByIndex(nAlt)

            Dim nCount As Integer = Alternative.SubFields.Count
            ' Rows are capped at the locator's subfield count. Seven subfields against a
            ' definition of five gives five rows.
            If nCount > LocDef.SubFieldCount() Then nCount = LocDef.SubFieldCount()
            For nSubField As Integer = 0 To nCount - 1
                Dim idx As Integer = TreeAlternative.AddItem(Alternative.SubFields.ItemByIndex(nSubField).Name)
                ' Confidence is scaled to a percentage: 0.8765 becomes "87.65 %", with the current
                ' culture's decimal separator.
                TreeAlternative.CellText(idx, 1) = (Alternative.SubFields.ItemByIndex(nSubField).Confidence * 100).ToString("0.00") & " %"
                TreeAlternative.CellText(idx, 2) = Alternative.SubFields.ItemByIndex(nSubField).Text
            Next
        Next
        ' Set whenever an alternative exists, even if it added no rows.
        If nAltCount > 0 Then
            m_bHaveResult = True
        End If
        TreeAlternative.MakeRowHeaderOptimal()
    End Sub

    ''' <summary>
    ''' The grid was cleared and filled in subfield order, so the caret row index is used directly
    ''' as the subfield index of alternative 0.
    ''' </summary>
    Private Sub TreeAlternative_CaretChange(ByVal sender As Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_CaretChangeEvent) Handles TreeAlternative.CaretChange
        If m_bHaveResult Then
            DoHighlight(0, e.index, True)
        End If
    End Sub
End Class
