' Wraps one table row element and loads the IndexField children of its IndexFields child into a
' list sorted by field name. Fields are found by column name through the default property, or by
' 0-based position in that name order.
Imports Galtarix.Capture.BatchDef
Imports Galtarix.Capture.SDK.Data

Imports Galtarix.Mailroom.Logger
Public Class ACTableRow

#Region " Constants "

    Public Const XML_Collection As String = "TableRows" ' table rows collection name
    Public Const XML_Name As String = "TableRow" ' table row element name
#End Region

    Public Sub New(ByVal oTableRowElement As IACDataElement)
        BatchLogger.LogDebug("ACTableRow", "CTOR", "Initialize KC table row", MethodStartEnd.Start)

        m_DataElement = oTableRowElement

        ' Keyed by field name, so positions follow name order, not element order.
        m_hIndexFields = New DiagnosticSortedList(Of String, ACIndexField)()

        Dim cElements As IACDataElementCollection = m_DataElement.FindChildElementByName("IndexFields").FindChildElementsByName("IndexField")

        If Not cElements Is Nothing Then
            Dim tcElement As IACDataElement
            Dim oIndexField As ACIndexField

            For i As Integer = 1 To cElements.Count

                tcElement = cElements.Item(i)

                oIndexField = New ACIndexField(tcElement)
                m_hIndexFields.Add(oIndexField.Name, oIndexField)
            Next
            BatchLogger.LogDebug("ACTableRow", "CTOR", "Initialize KC table row", MethodStartEnd.End)

        End If
    End Sub

    ''' <summary>
    ''' Reads the indexfield with the Name colName
    ''' </summary>
    Default Public ReadOnly Property ColumnByName(ByVal colName As String) As ACIndexField
        Get

            ' An unknown column gives Nothing rather than an exception, and ACTable.SetCellValue
            ' treats that as cell not found.
            If m_hIndexFields.ContainsKey(colName) Then
                Return m_hIndexFields.Item(colName)
            End If

            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ACDataElement() As IACDataElement
        Get
            Return m_DataElement
        End Get
    End Property

    ''' <summary>
    ''' Returns the number of Indexfields of the Row
    ''' </summary>
    Public ReadOnly Property IndexFieldCount() As Integer
        Get
            ' ACTable.DeleteRow iterates from 0 to this count - 1 when resetting the first row.
            Return m_hIndexFields.Count
        End Get
    End Property

    ''' <summary>       
    ''' Retrieves an Indexfield 
    ''' </summary>
    ''' <param name="Index">
    '''     Index of the indexfield -> (Rowid - 1)
    ''' </param>
    Public Function GetFieldByIndex(ByVal Index As Integer) As ACIndexField
        BatchLogger.LogDebug("ACTableRow", "GetFieldByIndex", "Get field by index")
        ' Index is 0-based in name-sorted order: with fields Total and Amount, index 0 is Amount.
        ' An index outside 0 to IndexFieldCount - 1 makes the Values list throw.
        Return m_hIndexFields.Values.Item(Index)
    End Function

#Region " Member Vars "

    Private m_DataElement As IACDataElement
    Private m_hIndexFields As SortedList(Of String, ACIndexField)

#End Region

End Class
