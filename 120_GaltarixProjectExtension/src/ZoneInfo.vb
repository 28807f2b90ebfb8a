''' <summary>
''' What the document editor knows about a word zone of the shown page: the field the word belongs to
''' and the fields that have it as a keyword. The editor keeps one per word zone, in zone order.
''' </summary>
Friend Class ZoneInfo

    Private ReadOnly m_ZoneIndex As Integer

    Public Sub New(ByVal zoneIndex As Integer)
        m_ZoneIndex = zoneIndex
    End Sub

    Public ReadOnly Property ZoneIndex As Integer
        Get
            Return m_ZoneIndex
        End Get
    End Property

    ''' <summary>The field that holds the word; empty when none does.</summary>
    Public Property FieldName As String = ""

    ''' <summary>One entry per field that has the word as a keyword.</summary>
    Public ReadOnly Property KeyWordInfos As New List(Of KeyWordInfo)

    Public ReadOnly Property IsKeyWord As Boolean
        Get
            Return KeyWordInfos.Count > 0
        End Get
    End Property

    Public Function IsKeyWordOfField(ByVal sFieldName As String) As Boolean
        Return KeyWordInfos.Exists(Function(k) k.FieldName = sFieldName)
    End Function

    Public Sub RemoveKeyWordInfoOfField(ByVal sFieldName As String)
        KeyWordInfos.RemoveAll(Function(k) k.FieldName = sFieldName)
    End Sub

    ''' <summary>
    ''' The tool tip of a keyword: the word and the fields it is a keyword of.
    ''' </summary>
    Public Function GetKeyWordToolTip(ByVal sText As String) As String
        Dim fields As String = String.Join(", ", KeyWordInfos.Select(Function(k) k.FieldName).Distinct())
        Return String.Format(ctlDocEditor_lng.TooltipKeywordInfo, sText, fields)
    End Function
End Class

''' <summary>
''' A word's being a keyword of a field.
''' </summary>
Friend Class KeyWordInfo

    Public Sub New(ByVal sFieldName As String)
        FieldName = sFieldName
    End Sub

    Public ReadOnly Property FieldName As String
End Class
