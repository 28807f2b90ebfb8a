Imports Galtarix.Cascade.LineItemMatchingLocator
Imports Galtarix.Cascade.Project
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

''' <summary>
''' The Database tab of the line item matching locator: the project database that holds the orders whose positions the
''' line items are matched with, and the column of that database that holds each content of a position, then each
''' further column of the locator's table model. Each change goes to the locator at once and raises Modified.
''' </summary>
Public Class ctlDatabase

    Private m_oProject As CscProject
    Private m_oLIMLoc As CscLineItemMatchingLocator
    Private m_bLoading As Boolean

    Public Event Modified()

    ''' <summary>One row of the mapping grid: a content of an order position, or a further column of the table
    ''' model, and the database column that holds it.</summary>
    Public Class MappingRow
        Friend ContentType As CscContentType
        Public Property Content As String
        Public Property DBColumn As String
        Public Property Additional As Boolean
    End Class

    Public Sub Init(ByVal oProject As CscProject, ByVal oClass As CscClass, ByVal oLocatorDef As CscLocatorDef)
        m_bLoading = True
        m_oProject = oProject
        m_oLIMLoc = oLocatorDef.LocatorMethod

        ' The first entry stands for no database; it keeps an empty name.
        cmbDatabase.Items.Clear()
        cmbDatabase.Items.Add(String.Empty, My.Resources.ctlDatabase_lng.Default_none)
        For i As Integer = 0 To m_oProject.Databases.Count - 1
            cmbDatabase.Items.Add(m_oProject.Databases(i).Name, m_oProject.Databases(i).Name)
        Next
        cmbDatabase.Value = m_oLIMLoc.DatabaseName
        CheckDatabase()
        UltraToolTipManager1.SetUltraToolTip(cmbDatabase, GetToolTipInfo(My.Resources.ctlDatabase_lng.Tooltip_DatabaseInfo))

        UpdateDBAddColMappingGrid()
        m_bLoading = False
    End Sub

    ''' <summary>
    ''' Fills the mapping grid anew: a row per content of an order position, then a row per column of the locator's
    ''' table model (the additional columns), each with the database column the locator keeps for it.
    ''' </summary>
    Public Sub UpdateDBAddColMappingGrid()
        Dim rows As New List(Of MappingRow)
        For Each content As CscContentType In [Enum].GetValues(GetType(CscContentType))
            rows.Add(New MappingRow With {.ContentType = content, .Content = m_oLIMLoc.GetContentTypeLocalized(content), .DBColumn = m_oLIMLoc.GetDBColName(content)})
        Next
        For i As Integer = 0 To m_oProject.TableModels.Count - 1
            If m_oProject.TableModels(i).Name = m_oLIMLoc.TableModel Then
                Dim columns As CscModelColumns = m_oProject.TableModels(i).ModelColumns
                For nColumn As Integer = 0 To columns.Count - 1
                    Dim sColumn As String = columns.ItemByIndex(nColumn).GlobalColumnID.ToString()
                    rows.Add(New MappingRow With {.Content = sColumn, .DBColumn = m_oLIMLoc.GetAdditionalDBColName(sColumn), .Additional = True})
                Next
            End If
        Next
        gridMapping.DataSource = rows
    End Sub

    ''' <summary>A database that the project no longer holds is marked.</summary>
    Private Sub CheckDatabase()
        Dim bKnown As Boolean = String.IsNullOrEmpty(m_oLIMLoc.DatabaseName)
        For i As Integer = 0 To m_oProject.Databases.Count - 1
            If m_oProject.Databases(i).Name = m_oLIMLoc.DatabaseName Then bKnown = True
        Next
        ErrorProvider1.SetError(cmbDatabase, If(bKnown, String.Empty, My.Resources.ctlDatabase_lng.Error_DatabaseInvalid))
    End Sub

    Private Sub cmbDatabase_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbDatabase.ValueChanged
        If Not m_bLoading Then
            m_oLIMLoc.DatabaseName = CStr(cmbDatabase.Value)
            CheckDatabase()
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub gridMapping_InitializeLayout(ByVal sender As Object, ByVal e As InitializeLayoutEventArgs) Handles gridMapping.InitializeLayout
        e.Layout.Bands(0).Columns("Content").Header.Caption = My.Resources.ctlDatabase_lng.DBMapping_ColContent
        e.Layout.Bands(0).Columns("DBColumn").Header.Caption = My.Resources.ctlDatabase_lng.DBMapping_ColDBColumn
        e.Layout.Bands(0).Columns("Additional").Header.Caption = My.Resources.ctlDatabase_lng.DBMapping_ColAdditional
        e.Layout.Bands(0).Columns("Content").CellActivation = Activation.NoEdit
        e.Layout.Bands(0).Columns("Additional").CellActivation = Activation.NoEdit
    End Sub

    Private Sub gridMapping_AfterCellUpdate(ByVal sender As Object, ByVal e As CellEventArgs) Handles gridMapping.AfterCellUpdate
        If m_bLoading Then Exit Sub
        Dim row As MappingRow = CType(e.Cell.Row.ListObject, MappingRow)
        If row.Additional Then
            m_oLIMLoc.SetAdditionalDBColName(row.Content, row.DBColumn)
        Else
            m_oLIMLoc.SetDBColName(row.ContentType, row.DBColumn)
        End If
        RaiseEvent Modified()
    End Sub

    Private Shared Function GetToolTipInfo(ByVal sText As String) As UltraWinToolTip.UltraToolTipInfo
        Dim info As New UltraWinToolTip.UltraToolTipInfo()
        info.ToolTipTextFormatted = sText
        Return info
    End Function

End Class
