''' <summary>
''' Records a conflict on one field between two documents, together with its resolution state and
''' the locator, field and virtual class it concerns. Setting either document also caches that
''' document's ID. Equality is built on those cached IDs, the virtual class and the locator
''' sub-field name.
''' </summary>
Public Class FieldConflict
  Implements IEquatable(Of FieldConflict)

  Public State As ConflictResolution.ConflictState
  Public ReadOnly Property Resolved As Boolean
    Get
      ' Any nonzero ConflictState value counts as resolved; only the zero value reads as
      ' unresolved.
      Return CBool(State)
    End Get
  End Property
  Public ResolvedByDeletion As Boolean = False
  Private _leftDocument As Galtarix.Transformation.Interfaces.IDocument
  Private _rightDocument As Galtarix.Transformation.Interfaces.IDocument
  Private _leftDocumentId As Long
  Private _rightDocumentId As Long

  Public Property LeftDocument As Galtarix.Transformation.Interfaces.IDocument
    Get
      Return Me._leftDocument
    End Get

    Set(value As Galtarix.Transformation.Interfaces.IDocument)
      Me._leftDocument = value
      ' The ID is copied when the document is assigned, so LeftDocumentId keeps the value read at
      ' that moment.
      Me._leftDocumentId = Me._leftDocument.ID
    End Set
  End Property

  Public Property RightDocument As Galtarix.Transformation.Interfaces.IDocument
    Get
      Return Me._rightDocument
    End Get

    Set(value As Galtarix.Transformation.Interfaces.IDocument)
      Me._rightDocument = value
      Me._rightDocumentId = Me._rightDocument.ID
    End Set
  End Property

  Public ReadOnly Property LeftDocumentId As Long
    Get
      Return Me._leftDocumentId
    End Get
  End Property

  Public ReadOnly Property RightDocumentId As Long
    Get
      Return Me._rightDocumentId
    End Get
  End Property

  Public Overloads Function Equals(other As FieldConflict) As Boolean Implements IEquatable(Of FieldConflict).Equals
    If other Is Nothing Then Return False
    Dim isVirtualClassEqual As Boolean

    ' An index of -1 on either side makes the comparison fall back to the GUIDs; for example,
    ' indices 3 and -1 are judged by VirtualClassGuid alone.
    If Me.VirtualClassIndex <> -1 AndAlso other.VirtualClassIndex <> -1 Then
      isVirtualClassEqual = Me.VirtualClassIndex = other.VirtualClassIndex
    Else
      isVirtualClassEqual = Me.VirtualClassGuid = other.VirtualClassGuid
    End If

    ' The comparison is ordinal and case-sensitive, and LocatorName and FieldName take no part in
    ' equality.
    Dim isFieldNameEqual As Boolean = String.CompareOrdinal(Me.LocatorSubFieldName, other.LocatorSubFieldName) = 0
    Dim leftMatchesLeft As Boolean = Me.LeftDocumentId = other.LeftDocumentId
    Dim leftMatchesRight As Boolean = Me.LeftDocumentId = other.RightDocumentId
    Dim rightMatchesLeft As Boolean = Me.RightDocumentId = other.LeftDocumentId
    Dim rightMatchesRight As Boolean = Me.RightDocumentId = other.RightDocumentId
    ' The document IDs are compared as an unordered pair, so left 5/right 9 equals left 9/right 5.
    Return (isVirtualClassEqual) AndAlso (isFieldNameEqual) AndAlso (
        (leftMatchesLeft AndAlso rightMatchesRight) Or (
        leftMatchesRight AndAlso rightMatchesLeft))
  End Function

  Public LocatorName As String
  Public LocatorSubFieldName As String
  Public FieldName As String
  Public VirtualClassGuid As String
  Public VirtualClassIndex As Integer
End Class
