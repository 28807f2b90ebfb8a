Imports Galtarix.Validation

''' <summary>
''' One column of the designer's document list (BatchViewFields.xml beside the project, written by
''' FieldChooser): its field name, whether it is shown, its width and type, whether it is locked (always shown
''' and not movable) and whether it is one of the fixed columns that every project has.
''' </summary>
Public Class FieldRenderer
    Public Property Name As String
    Public Property Lock As Boolean
    Public Property Show As Boolean
    Public Property Width As Integer
    Public Property Type As ColumnType
    Public Property Fixed As Boolean

    Public Sub New()
    End Sub

    ''' <summary>
    ''' A project field's column: shown, 100 wide, text.
    ''' </summary>
    Public Sub New(ByVal sName As String)
        Me.New(sName, False, True, 100, ColumnType.None, False)
    End Sub

    Public Sub New(ByVal oOther As FieldRenderer)
        Me.New(oOther.Name, oOther.Lock, oOther.Show, oOther.Width, oOther.Type, oOther.Fixed)
    End Sub

    Public Sub New(ByVal sName As String, ByVal bLock As Boolean, ByVal bShow As Boolean, ByVal nWidth As Integer, ByVal eType As ColumnType, ByVal bFixed As Boolean)
        Name = sName
        Lock = bLock
        Show = bShow
        Width = nWidth
        Type = eType
        Fixed = bFixed
    End Sub
End Class
