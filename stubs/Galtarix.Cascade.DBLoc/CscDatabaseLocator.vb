' Stand-in for the native engine's database locator type library wrapper (Galtarix.Cascade.DBLoc), which no file
' of the suite holds: the database locator, its per-field and per-group settings and its subsets, with only the
' members that callers use. The settings are kept as set; the locator's fields, and the sub-fields that a locator
' definition takes from it, are those of its database (the columns of an associative search) in the definition's
' project, none where that has no such database. Searching the database is the native engine's work.

Public Enum CscDBLocFieldImportance
    cscDBLocImportanceVeryLow = 0
    cscDBLocImportanceLow = 1
    cscDBLocImportanceNormal = 2
    cscDBLocImportanceHigh = 3
    cscDBLocImportanceMustExist = 4
End Enum

Public Enum CscDBLocHitDistance
    cscDBLocDistanceSameLine = 0
    cscDBLocDistanceVeryClose = 1
    cscDBLocDistanceNear = 2
    cscDBLocDistanceMedium = 3
End Enum

<ComImport, Guid("8B3ECF2F-5BBC-3835-818B-D6D6CA9C3D46"), TypeLibType(TypeLibTypeFlags.FDual Or TypeLibTypeFlags.FDispatchable)>
Public Interface ICscDatabaseLocator
    Inherits ICscExtractionMethod
    Property DatabaseName As String
    Property OwnRecordsDBName As String
    ReadOnly Property FieldCount As Integer
    ReadOnly Property FieldName(Index As Integer) As String
    Property FieldGroupIndex(Index As Integer) As Integer
    Property FieldDistance(Index As Integer) As CscDBLocHitDistance
    Property FieldImportance(Index As Integer) As CscDBLocFieldImportance
    Property ReplaceFieldWithDBValues(Index As Integer) As Boolean
    Property GroupDistance(GroupIndex As Integer) As CscDBLocHitDistance
    Property MinConfidence As Double
    Property EmptyFieldPenalty As Double
    Property MaxAlternatives As Integer
    Property MaxNumeralConcatenationDistance As Double
    Property OptimizeForPrecision As Boolean
    ReadOnly Property Subsets As CscDBLocSubsets
End Interface

<ComImport, Guid("358614AE-452F-31D9-92A7-E7FCCF5C0623"), CoClass(GetType(CscDatabaseLocatorClass))>
Public Interface CscDatabaseLocator
    Inherits ICscDatabaseLocator
End Interface

Public Class CscDatabaseLocatorClass
    Inherits ExtractionMethod
    Implements CscDatabaseLocator

    Private ReadOnly _fieldGroups As New Dictionary(Of Integer, Integer)
    Private ReadOnly _fieldDistances As New Dictionary(Of Integer, CscDBLocHitDistance)
    Private ReadOnly _fieldImportances As New Dictionary(Of Integer, CscDBLocFieldImportance)
    Private ReadOnly _replaceFields As New Dictionary(Of Integer, Boolean)
    Private ReadOnly _groupDistances As New Dictionary(Of Integer, CscDBLocHitDistance)

    Public Sub New()
        MyBase.New("CscDatabaseLocator")
    End Sub

    ''' <summary>A field group: a sub-field for each field of its database.</summary>
    Public Overrides ReadOnly Property RequiredFieldType As CscExtractionFieldType
        Get
            Return CscExtractionFieldType.CscFieldTypeFieldGroup
        End Get
    End Property

    Public Overridable Property DatabaseName As String = String.Empty Implements ICscDatabaseLocator.DatabaseName
    Public Overridable Property OwnRecordsDBName As String = String.Empty Implements ICscDatabaseLocator.OwnRecordsDBName
    Public Overridable Property MinConfidence As Double Implements ICscDatabaseLocator.MinConfidence
    Public Overridable Property EmptyFieldPenalty As Double Implements ICscDatabaseLocator.EmptyFieldPenalty
    Public Overridable Property MaxAlternatives As Integer Implements ICscDatabaseLocator.MaxAlternatives
    Public Overridable Property MaxNumeralConcatenationDistance As Double Implements ICscDatabaseLocator.MaxNumeralConcatenationDistance
    Public Overridable Property OptimizeForPrecision As Boolean Implements ICscDatabaseLocator.OptimizeForPrecision
    Public Overridable ReadOnly Property Subsets As CscDBLocSubsets = New CscDBLocSubsetsClass() Implements ICscDatabaseLocator.Subsets

    Public Overrides ReadOnly Property SubFieldNames As IList(Of String)
        Get
            If Project Is Nothing OrElse DatabaseName = "" OrElse Not Project.Databases.ItemExists(DatabaseName) Then Return New List(Of String)
            Dim database = Project.Databases.ItemByName(DatabaseName)
            If database.DatabaseType = CscDatabaseType.cscDbTypeAss Then
                Return Enumerable.Range(0, database.AssociativeSearch.ColumnCount).Select(Function(i) database.AssociativeSearch.ColumnName(i)).ToList()
            End If
            Return Enumerable.Range(0, database.FieldCount).Select(Function(i) database.FieldName(i)).ToList()
        End Get
    End Property

    Public Overridable ReadOnly Property FieldCount As Integer Implements ICscDatabaseLocator.FieldCount
        Get
            Return SubFieldNames.Count
        End Get
    End Property

    Public Overridable ReadOnly Property FieldName(Index As Integer) As String Implements ICscDatabaseLocator.FieldName
        Get
            Return SubFieldNames(Index)
        End Get
    End Property

    ''' <summary>The group a field belongs to; -1 when it is in none.</summary>
    Public Overridable Property FieldGroupIndex(Index As Integer) As Integer Implements ICscDatabaseLocator.FieldGroupIndex
        Get
            Dim value As Integer
            Return If(_fieldGroups.TryGetValue(Index, value), value, -1)
        End Get
        Set(value As Integer)
            _fieldGroups(Index) = value
        End Set
    End Property

    Public Overridable Property FieldDistance(Index As Integer) As CscDBLocHitDistance Implements ICscDatabaseLocator.FieldDistance
        Get
            Dim value As CscDBLocHitDistance
            Return If(_fieldDistances.TryGetValue(Index, value), value, CscDBLocHitDistance.cscDBLocDistanceMedium)
        End Get
        Set(value As CscDBLocHitDistance)
            _fieldDistances(Index) = value
        End Set
    End Property

    Public Overridable Property FieldImportance(Index As Integer) As CscDBLocFieldImportance Implements ICscDatabaseLocator.FieldImportance
        Get
            Dim value As CscDBLocFieldImportance
            Return If(_fieldImportances.TryGetValue(Index, value), value, CscDBLocFieldImportance.cscDBLocImportanceNormal)
        End Get
        Set(value As CscDBLocFieldImportance)
            _fieldImportances(Index) = value
        End Set
    End Property

    Public Overridable Property ReplaceFieldWithDBValues(Index As Integer) As Boolean Implements ICscDatabaseLocator.ReplaceFieldWithDBValues
        Get
            Dim value As Boolean
            Return _replaceFields.TryGetValue(Index, value) AndAlso value
        End Get
        Set(value As Boolean)
            _replaceFields(Index) = value
        End Set
    End Property

    Public Overridable Property GroupDistance(GroupIndex As Integer) As CscDBLocHitDistance Implements ICscDatabaseLocator.GroupDistance
        Get
            Dim value As CscDBLocHitDistance
            Return If(_groupDistances.TryGetValue(GroupIndex, value), value, CscDBLocHitDistance.cscDBLocDistanceMedium)
        End Get
        Set(value As CscDBLocHitDistance)
            _groupDistances(GroupIndex) = value
        End Set
    End Property
End Class

''' <summary>A subset of the database fields that a hit must hold: all of them, or the enabled ones.</summary>
<ComImport, Guid("44812A9F-1EF0-3B9B-BFAB-8BD9A36D261A"), TypeLibType(TypeLibTypeFlags.FDual Or TypeLibTypeFlags.FDispatchable)>
Public Interface ICscDBLocSubset
    Property FieldCount As Integer
    Property AllMustExist As Boolean
    Property Enabled(FieldIndex As Integer) As Boolean
End Interface

<ComImport, Guid("A9CFD9C6-2805-322E-91DB-D4D0B44C0348"), CoClass(GetType(CscDBLocSubsetClass))>
Public Interface CscDBLocSubset
    Inherits ICscDBLocSubset
End Interface

Public Class CscDBLocSubsetClass
    Implements CscDBLocSubset

    Private _enabled As New List(Of Boolean)

    Public Overridable Property AllMustExist As Boolean Implements ICscDBLocSubset.AllMustExist

    ''' <summary>Setting the count keeps the flags of the fields that remain; new fields are disabled.</summary>
    Public Overridable Property FieldCount As Integer Implements ICscDBLocSubset.FieldCount
        Get
            Return _enabled.Count
        End Get
        Set(value As Integer)
            _enabled = _enabled.Take(value).Concat(Enumerable.Repeat(False, Math.Max(0, value - _enabled.Count))).ToList()
        End Set
    End Property

    Public Overridable Property Enabled(FieldIndex As Integer) As Boolean Implements ICscDBLocSubset.Enabled
        Get
            Return _enabled(FieldIndex)
        End Get
        Set(value As Boolean)
            _enabled(FieldIndex) = value
        End Set
    End Property
End Class

<ComImport, Guid("7D1DBBEF-0CEB-3636-969E-EBFBD9A83A2E"), TypeLibType(TypeLibTypeFlags.FDual Or TypeLibTypeFlags.FDispatchable)>
Public Interface CscDBLocSubsets
    ReadOnly Property Count As Integer
    Default ReadOnly Property Item(Index As Integer) As CscDBLocSubset
    ''' <summary>The number of database fields; set on every subset.</summary>
    Property FieldCount As Integer
    Function Append(Subset As CscDBLocSubset) As Integer
    Sub Remove(Index As Integer)
End Interface

Public Class CscDBLocSubsetsClass
    Implements CscDBLocSubsets

    Private ReadOnly _subsets As New List(Of CscDBLocSubset)
    Private _fieldCount As Integer

    Public Overridable ReadOnly Property Count As Integer Implements CscDBLocSubsets.Count
        Get
            Return _subsets.Count
        End Get
    End Property

    Default Public Overridable ReadOnly Property Item(Index As Integer) As CscDBLocSubset Implements CscDBLocSubsets.Item
        Get
            Return _subsets(Index)
        End Get
    End Property

    Public Overridable Property FieldCount As Integer Implements CscDBLocSubsets.FieldCount
        Get
            Return _fieldCount
        End Get
        Set(value As Integer)
            _fieldCount = value
            For Each subset In _subsets
                subset.FieldCount = value
            Next
        End Set
    End Property

    Public Overridable Function Append(Subset As CscDBLocSubset) As Integer Implements CscDBLocSubsets.Append
        _subsets.Add(Subset)
        Return _subsets.Count - 1
    End Function

    Public Overridable Sub Remove(Index As Integer) Implements CscDBLocSubsets.Remove
        _subsets.RemoveAt(Index)
    End Sub
End Class
