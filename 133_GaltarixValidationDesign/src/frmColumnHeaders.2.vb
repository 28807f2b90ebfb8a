' Lets the user edit the value of each linking column header in a grid dialog. The caller must
' pass the header array through SetColumnHeaders before the form loads. Load copies each header's
' name and value into a two-column table bound to the grid. Closing with OK writes the cells back
' into the same array objects by row position. The collection overload only stores the collection
' for the ColumnHeaders property to return.
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinGrid
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.Project.DataObjects
Imports Galtarix.Shared.BaseDialogs
Imports Microsoft.VisualBasic
Imports Galtarix.Validation.Design.My.Resources

Public Class frmColumnHeaders
    Private m_objColumnHeaderList As DBLinkingColumnHeader()
    Private m_objColumnHeaders As DBLinkingColumnHeaders

    ''' <summary>
    ''' Column positions in each row array and grid row; COLVALUE (1) also sets the row array's
    ''' upper bound.
    ''' </summary>
    Private Enum COLHEADERS
        COLNAME
        COLVALUE
    End Enum

    Private Sub UltraGridLMDBTablesAndViews_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles UltraGridColumnHeaders.InitializeLayout
        With UltraGridColumnHeaders.DisplayLayout.Bands(0)
            .Columns("Name").Width = 320
            .Columns("Value").Width = 446
            ' Names are read-only, so only the Value column holds user edits.
            .Columns("Name").CellActivation = Activation.NoEdit
            .Columns("Name").MaxLines = 2
            .Columns("Value").MaxLines = 2
        End With
    End Sub

    Private Sub frmColumnHeaders_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim tableColumnHeaders As New DataTable("ColumnHeaders")

        Dim columnHeaders As String()
        ' Indexing element 0 needs a non-empty array, set before Load.
        columnHeaders = m_objColumnHeaderList(0).LanguageItems

        Dim m_objDataTable As New DataTable("Headers")

        tableColumnHeaders.Columns.Add(frmColumnHeaders_lng.ColName)
        tableColumnHeaders.Columns.Add(frmColumnHeaders_lng.ColValue)

        For Each columnHeader As DBLinkingColumnHeader In m_objColumnHeaderList
            Dim objRecord As Array
            ' Upper bound 1 gives two slots, name then value.
            objRecord = New String(COLHEADERS.COLVALUE) {}

            objRecord(COLHEADERS.COLNAME) = columnHeader.Name
            objRecord(COLHEADERS.COLVALUE) = columnHeader.Value

            tableColumnHeaders.Rows.Add(CType(objRecord, String()))
        Next

        UltraGridColumnHeaders.DataSource = tableColumnHeaders
    End Sub

    Private Sub frmColumnHeaders_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If (Me.DialogResult = DialogResult.OK) Then
            ' Grid row i maps to array element i, so the grid must keep the array's order.
            For rowIndex As Integer = 0 To UltraGridColumnHeaders.Rows.Count - 1
                m_objColumnHeaderList(rowIndex).Name = UltraGridColumnHeaders.Rows(rowIndex).Cells(COLHEADERS.COLNAME).Value.ToString()
                m_objColumnHeaderList(rowIndex).Value = UltraGridColumnHeaders.Rows(rowIndex).Cells(COLHEADERS.COLVALUE).Value.ToString()
            Next
        End If
    End Sub

    Friend ReadOnly Property ColumnHeaders() As DBLinkingColumnHeaders
        Get
            ' Returns only what the collection overload stored; grid edits never touch it.
            Return Me.m_objColumnHeaders
        End Get
    End Property

    Public Sub SetColumnHeaders(ByVal columnHeadersList As DBLinkingColumnHeader())
        m_objColumnHeaderList = columnHeadersList
    End Sub

    Public Sub SetColumnHeaders(ByVal columnHeadersList As DBLinkingColumnHeaders)
        m_objColumnHeaders = columnHeadersList
    End Sub
End Class
