' Wraps a table data element and keeps a list of row wrappers parallel to the TableRow children of
' its TableRows container. The constructor loads the existing rows. SetCellValue grows the table
' one row at a time through AddRow and returns the bulk-update attributes for a cell. DeleteRow
' and Clear remove elements and list entries together so the two stay aligned. The first row is
' never removed: DeleteRow resets its fields instead, and Clear keeps it. DeleteRow and
' SetCellValue take 1-based row numbers, matching the element collection, while the list itself is
' 0-based.
Imports Galtarix.Capture.SDK.Data

Imports Galtarix.Mailroom.Logger
Public Class ACTable

#Region " Constants "

    Public Const XML_Collection As String = "Tables"
    Public Const XML_Name As String = "Table"
    Public Const ATTRIBVAL_NAME As String = "Name"
    Public Const XML_Collection_TableRows As String = "TableRows"
    Public Const XML_Name_TableRow As String = "TableRow"
#End Region

    Public Sub New(ByVal oTableElement As IACDataElement)
        BatchLogger.LogDebug("ACTable", "CTOR", "Initialize table element", MethodStartEnd.Start)

        m_oTableElement = oTableElement

        m_Name = m_oTableElement.AttributeValue(ACTable.ATTRIBVAL_NAME)

        m_vRows = New List(Of ACTableRow)

        ' If the TableRows lookup throws, the error is logged and construction stops with an empty
        ' row list and no rows container; AddRow creates the container later.
        Try
            m_oTableRowsElement = m_oTableElement.FindChildElementByName(XML_Collection_TableRows)

        Catch ex As Exception
            BatchLogger.LogError("ACTable", "CTOR", [String].Format("Error: {0}", ex.Message))
            Exit Sub
        End Try

        Dim cElements As IACDataElementCollection = m_oTableRowsElement.FindChildElementsByName(XML_Name_TableRow)

        If cElements IsNot Nothing Then

            ' The element collection is 1-based, so element i becomes list entry i - 1.
            For i As Integer = 1 To cElements.Count

                Dim tcElement As IACDataElement = cElements.Item(i)
                Dim oACTableRow As New ACTableRow(tcElement)
                m_vRows.Add(oACTableRow)

            Next

        End If

        BatchLogger.LogDebug("ACTable", "CTOR", "Initialize table element", MethodStartEnd.End)
    End Sub

    ''' <summary>Name of the table</summary>
    Public ReadOnly Property Name() As String
        Get
            Return m_Name
        End Get
    End Property

    ''' <summary>Returns the number of Rows of the Table</summary>
    Public ReadOnly Property RowCount() As Integer
        Get
            Return m_vRows.Count
        End Get
    End Property

    ''' <summary>
    ''' Retrieves a Tablerow
    ''' </summary>
    Public Function GetRow(ByVal Index As Integer) As ACTableRow
        ' Index goes straight to the 0-based list, so GetRow(0) is the first row, unlike the
        ' 1-based row numbers of DeleteRow and SetCellValue.
        Return m_vRows.Item(Index)
    End Function


    ''' <summary>
    ''' Deletes the Row with the Rowindex nRowndex
    ''' </summary>
    ''' <remarks>
    ''' If the first row should be delete the values of the IndexFields are overwritten.
    ''' The names won't change
    ''' </remarks>
    Public Sub DeleteRow(ByVal nRowIdx As Integer)
        BatchLogger.LogDebug("ACTable", "DeleteRow", [String].Format("Deleting row with row index: {0}", nRowIdx), MethodStartEnd.Start)

        ' Row 1 stays in place: its element and list entry are kept, and only its field contents
        ' are reset below.
        If nRowIdx = 1 Then

            BatchLogger.LogDebug("ACTable", "DeleteRow", "Deleting row with row index = 1")

            Dim oACTableRow As ACTableRow = m_vRows.Item(nRowIdx - 1)

            For j As Integer = 0 To oACTableRow.IndexFieldCount - 1
                Dim oIndexField As ACIndexField = oACTableRow.GetFieldByIndex(j)

                If Not oIndexField Is Nothing Then
                    'We can only overwrite the value of a indexfield. We can't delete the first and second row
                    '1. Row = RowIdx (1-based)

                    oIndexField.Value = ""
                    oIndexField.PageNumber = 1
                    oIndexField.Confidence = 0
                    oIndexField.AutoIndexed = False
                    oIndexField.SetZoneLeft(0, 200)
                    oIndexField.SetZoneTop(0, 200)
                    oIndexField.SetZoneWidth(0, 200)
                    oIndexField.SetZoneHeight(0, 200)
                    oIndexField.Valid = Nothing
                End If
            Next
        Else
            ' Deletes element nRowIdx of the 1-based collection and list entry nRowIdx - 1; for
            ' example, row 3 removes cElements.Item(3) and m_vRows(2), keeping both in step.
            Dim cElements As IACDataElementCollection = m_oTableRowsElement.FindChildElementsByName(XML_Name_TableRow)

            If Not cElements Is Nothing Then
                cElements.Item(nRowIdx).Delete()
            End If

            m_vRows.RemoveAt(nRowIdx - 1)
        End If
        BatchLogger.LogDebug("ACTable", "DeleteRow", "Deleting row", MethodStartEnd.End)
    End Sub


    ''' <summary>
    ''' Delete all TableRows
    ''' </summary>
    ''' <remarks>The First row remains in the list</remarks>
    Public Sub Clear()
        BatchLogger.LogDebug("ACTable", "Clear", "Clear row elements", MethodStartEnd.Start)

        Dim cElements As IACDataElementCollection = Nothing
        If m_oTableRowsElement IsNot Nothing Then
            cElements = m_oTableRowsElement.FindChildElementsByName(XML_Name_TableRow)
        End If

        If cElements IsNot Nothing Then

            ' Walks backwards so each deletion leaves the lower, still unvisited indices
            ' unchanged. With 4 rows it removes 4, 3 and 2 and leaves the list holding only row 1.
            For i As Integer = cElements.Count To 2 Step -1
                cElements.Item(i).Delete()
                m_vRows.RemoveAt(i - 1)
            Next

        End If

        BatchLogger.LogDebug("ACTable", "Clear", "Clear row elements", MethodStartEnd.End)

    End Sub

    Public Function SetCellValue(RowID As Integer, ColName As String, Value As String, PageNumber As Integer, Confidence As Integer, AutoIndexed As Boolean, ZoneLeft As Integer, ZoneTop As Integer, ZoneWidth As Integer, ZoneHeight As Integer, XRes As Integer, YRes As Integer, valid As Boolean, ByRef cellFound As Boolean, userChanged As Boolean) As IAttributeValueColl
        BatchLogger.LogDebug("ACTable", "SetCellValue", [String].Format("Sets the given values to the Capture cell for rowId: {0}, Value: {1}, ColName: {2}, PageNumber: {3}, userChanged: {4}", RowID, Value, ColName, PageNumber, userChanged), MethodStartEnd.Start)

        ' A RowID exactly one past the last row appends a row first. With 2 rows, RowID 3 adds a
        ' third row and then addresses list entry 2, while RowID 5 adds nothing and falls through
        ' to return Nothing.
        If RowID = m_vRows.Count + 1 Then
            AddRow()
        End If

        ' Nothing is returned both when the row is out of range and when the column is missing.
        ' cellFound is True only when the named column exists in the row.
        cellFound = False
        If RowID <= m_vRows.Count Then

            Dim oField As ACIndexField = m_vRows.Item(RowID - 1).ColumnByName(ColName)

            If Not oField Is Nothing Then
                cellFound = True
                'The cell was found
                BatchLogger.LogDebug("ACTable", "SetCellValue", [String].Format("Updating the cells with value: {0}", Value))
                ' The collection built by the field's CreateFieldForBulkUpdate goes back to the
                ' caller as it is, with the table name and row number passed in alongside the cell
                ' data.
                Dim vAttributeColl As IAttributeValueColl = oField.CreateFieldForBulkUpdate(Name, RowID, ColName, Value, _
                       PageNumber, Confidence, AutoIndexed, _
                       ZoneLeft, ZoneTop, ZoneWidth, ZoneHeight, XRes, YRes, valid, userChanged)
                Return vAttributeColl
            End If
        End If

        BatchLogger.LogDebug("ACTable", "SetCellValue", "Sets the given values to the Capture cell", MethodStartEnd.End)
        Return Nothing
    End Function

    Private Sub AddRow()
        BatchLogger.LogDebug("ACTable", "AddRow", "Adding new row", MethodStartEnd.Start)

        ' Creates the TableRows container on demand, for example when the constructor found none.
        If m_oTableRowsElement Is Nothing Then
            m_oTableRowsElement = m_oTableElement.CreateChildElement(XML_Collection_TableRows)
        End If
        BatchLogger.LogInformation("ACTable", "AddRow", "Create child element", MethodStartEnd.Start)
        Dim tRowElement As IACDataElement = m_oTableRowsElement.CreateChildElement(XML_Name_TableRow)
        BatchLogger.LogInformation("ACTable", "AddRow", [String].Format("Created child element: {0}", tRowElement.ElementName), MethodStartEnd.End)

        ' Appending keeps m_vRows.Count in step with the number of TableRow elements.
        Dim oACRow As New ACTableRow(tRowElement)
        m_vRows.Add(oACRow)

        BatchLogger.LogDebug("ACTable", "AddRow", "Adding new row", MethodStartEnd.End)
    End Sub

#Region " Member Vars "

    ''' Pointer to the Tableelement
    Private m_oTableElement As IACDataElement

    ''' Pointer to the Rowelement
    Private m_oTableRowsElement As IACDataElement

    ''' Name of the Table
    Private m_Name As String

    ''' Holds all the rows
    Private m_vRows As List(Of ACTableRow)

#End Region

End Class
