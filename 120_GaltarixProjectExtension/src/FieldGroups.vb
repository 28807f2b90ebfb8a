Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Project

''' <summary>
''' The field groups of a class as the document editor shows them: one FieldGroup per group name of
''' the class's fields, in the order of their first field, each holding its fields in class order.
''' The groups report their changes here (FieldGroup.SetParent), and the changes are raised on to the
''' panel that shows them (ctlFieldGroups).
''' </summary>
Public Class FieldGroups

    Public Event FieldDeleted(ByVal sGroupName As String, ByVal sFieldName As String)
    Public Event FieldGroupDeleted(ByVal sName As String)
    Public Event FieldGroupInserted(ByVal oFieldGroup As FieldGroup)
    Public Event FieldGroupMoved()
    Public Event FieldGroupRenamed(ByVal sOldName As String, ByVal sNewName As String)
    Public Event FieldInserted(ByVal sGroupName As String, ByVal oField As Field)
    Public Event FieldMoved(ByVal sGroupName As String)
    Public Event FieldRenamed(ByVal sGroupName As String, ByVal sOldName As String, ByVal sNewName As String)

    ''' <summary>The groups, 1-based and keyed by name.</summary>
    Private m_Groups As CscCollection = New CscCollection()

    ''' <summary>Only trainable fields can be edited when this is set.</summary>
    Public Property OnlyTrainableFields As Boolean

    ''' <summary>
    ''' Builds the groups from the class's field definitions; a field without a group name goes to the
    ''' group with the empty name.
    ''' </summary>
    Public Sub InitFieldGroups(ByVal oProj As CscProject, ByVal oClass As CscClass, ByVal oXDoc As CscXDocument)
        m_Groups = New CscCollection()
        For i As Integer = 0 To oClass.Fields.Count - 1
            Dim oFieldDef As CscFieldDef = oClass.Fields.ItemByIndex(i)
            Dim sGroupName As String = If(oFieldDef.GroupName, "")
            Dim oGroup As FieldGroup = GetGroup(sGroupName)
            If oGroup Is Nothing Then
                oGroup = New FieldGroup()
                oGroup.SetParent(Me)
                oGroup.Name = sGroupName
                oGroup.XDoc = oXDoc
                oGroup.SetBaseClass(oProj, oClass)
                oGroup.InternalIndex = m_Groups.Add(oGroup, sGroupName)
            End If
            Dim oField As New Field()
            oField.Name = oFieldDef.Name
            oField.FieldDef = oFieldDef
            oGroup.AddField(oField)
        Next
    End Sub

    Public Function GetGroups() As CscCollection
        Return m_Groups
    End Function

    ''' <summary>The groups in the order they are shown.</summary>
    Public ReadOnly Property v As CscCollection
        Get
            Return m_Groups
        End Get
    End Property

    Private Function GetGroup(ByVal sName As String) As FieldGroup
        For i As Integer = 1 To m_Groups.Count
            Dim oGroup As FieldGroup = CType(m_Groups.ItemByIndex(i), FieldGroup)
            If oGroup.Name = sName Then Return oGroup
        Next
        Return Nothing
    End Function

    Public Function FieldGroupNameExists(ByVal sName As String) As Boolean
        Return GetGroup(sName) IsNot Nothing
    End Function

    ''' <summary>
    ''' True when no field of the class can be edited in the editor: none is shown in the training
    ''' dialog (or, with OnlyTrainableFields, none of those is trainable).
    ''' </summary>
    Public Function AllFieldsDisabled() As Boolean
        For i As Integer = 1 To m_Groups.Count
            Dim oGroup As FieldGroup = CType(m_Groups.ItemByIndex(i), FieldGroup)
            For j As Integer = 1 To oGroup.Fields.Count
                Dim oField As Field = CType(oGroup.Fields.ItemByIndex(j), Field)
                If oField.FieldDef.ShowInTrainingDialog AndAlso (oField.Trainable OrElse Not OnlyTrainableFields) Then Return False
            Next
        Next
        Return True
    End Function

    Friend Sub OnFieldGroupRenamed(ByVal sOldName As String, ByVal sNewName As String)
        Dim oGroup As FieldGroup = GetGroup(sOldName)
        Dim oGroups As New CscCollection()
        For i As Integer = 1 To m_Groups.Count
            Dim oItem As FieldGroup = CType(m_Groups.ItemByIndex(i), FieldGroup)
            If oItem Is oGroup Then oItem.Name = sNewName
            oItem.InternalIndex = oGroups.Add(oItem, oItem.Name)
        Next
        m_Groups = oGroups
        RaiseEvent FieldGroupRenamed(sOldName, sNewName)
    End Sub

    ''' <summary>False when no group has this name.</summary>
    Friend Function OnFieldGroupDeleted(ByVal sName As String) As Boolean
        If Not FieldGroupNameExists(sName) Then Return False
        m_Groups.Remove(sName)
        RaiseEvent FieldGroupDeleted(sName)
        Return True
    End Function

    Friend Sub OnFieldInserted(ByVal sGroupName As String, ByVal oField As Field)
        RaiseEvent FieldInserted(sGroupName, oField)
    End Sub

    Friend Sub OnFieldDeleted(ByVal sGroupName As String, ByVal sFieldName As String)
        RaiseEvent FieldDeleted(sGroupName, sFieldName)
    End Sub

    Friend Sub OnFieldRenamed(ByVal sGroupName As String, ByVal sOldName As String, ByVal sNewName As String)
        RaiseEvent FieldRenamed(sGroupName, sOldName, sNewName)
    End Sub

    Friend Sub OnFieldMoved(ByVal sGroupName As String)
        RaiseEvent FieldMoved(sGroupName)
    End Sub
End Class
