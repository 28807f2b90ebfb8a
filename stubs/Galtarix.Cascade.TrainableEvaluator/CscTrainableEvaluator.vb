' Stand-in for the native engine's trainable evaluator type library wrapper (Galtarix.Cascade.TrainableEvaluator), which
' no file of the suite holds: the evaluator of sub-fields that each take an image-only input locator and a micro-layout,
' with only the members that callers use. The sub-fields, their input locators and micro-layouts are kept as set; a
' sub-field's name is unique, and a definition is valid when each sub-field has its input locator. Learning where a sub-field stands is the native engine's training: each sub-field takes
' the best alternative of its input locator.

Public Enum CscMicrolayout
    ML_TABLE_BASED = 0
    ML_LEFT_TOP_ORIENTED = 1
    ML_SYMMETRIC = 2
    ML_LINE_ORIENTED = 3
End Enum

<ComImport, Guid("5B364F64-A130-4533-AFDE-B99FB0991594"), TypeLibType(TypeLibTypeFlags.FDual Or TypeLibTypeFlags.FDispatchable)>
Public Interface ICscTrainableEvaluator
    Inherits ICscExtractionMethod
    ReadOnly Property SubFieldCount As Integer
    ReadOnly Property SubFieldName(Index As Integer) As String
    Property InputLocatorName(Index As Integer) As String
    Property MicroLayout(Index As Integer) As CscMicrolayout
    Function SubFieldNameExists(Name As String) As Boolean
    Sub AddSubField(Name As String)
    Sub RenameSubField(OldName As String, NewName As String)
    Sub DeleteSubFieldByIndex(Index As Integer)
    Sub MoveSubField(FromIndex As Integer, ToIndex As Integer)
End Interface

<ComImport, Guid("35C1063D-96EB-40ED-8E20-EA8A735565CA"), CoClass(GetType(CscTrainableEvaluatorClass))>
Public Interface CscTrainableEvaluator
    Inherits ICscTrainableEvaluator
End Interface

Public Class CscTrainableEvaluatorClass
    Inherits ExtractionMethod
    Implements CscTrainableEvaluator

    Private Class SubField
        Public Name As String
        Public InputLocator As String = String.Empty
        Public Layout As CscMicrolayout = CscMicrolayout.ML_TABLE_BASED
    End Class

    Private ReadOnly _subFields As New List(Of SubField)

    Public Sub New()
        MyBase.New("CscTrainableEvaluator")
    End Sub

    Public Overrides ReadOnly Property CanEvaluate As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property SubFieldNames As IList(Of String)
        Get
            Return _subFields.Select(Function(s) s.Name).ToList()
        End Get
    End Property

    Public Overridable ReadOnly Property SubFieldCount As Integer Implements ICscTrainableEvaluator.SubFieldCount
        Get
            Return _subFields.Count
        End Get
    End Property

    Public Overridable ReadOnly Property SubFieldName(Index As Integer) As String Implements ICscTrainableEvaluator.SubFieldName
        Get
            Return _subFields(Index).Name
        End Get
    End Property

    Public Overridable Property InputLocatorName(Index As Integer) As String Implements ICscTrainableEvaluator.InputLocatorName
        Get
            Return _subFields(Index).InputLocator
        End Get
        Set(value As String)
            _subFields(Index).InputLocator = If(value, String.Empty)
        End Set
    End Property

    Public Overridable Property MicroLayout(Index As Integer) As CscMicrolayout Implements ICscTrainableEvaluator.MicroLayout
        Get
            Return _subFields(Index).Layout
        End Get
        Set(value As CscMicrolayout)
            _subFields(Index).Layout = value
        End Set
    End Property

    Public Overridable Function SubFieldNameExists(Name As String) As Boolean Implements ICscTrainableEvaluator.SubFieldNameExists
        Return _subFields.Any(Function(s) String.Equals(s.Name, Name, StringComparison.OrdinalIgnoreCase))
    End Function

    Public Overridable Sub AddSubField(Name As String) Implements ICscTrainableEvaluator.AddSubField
        If SubFieldNameExists(Name) Then Throw New ArgumentException("A sub-field named " & Name & " exists already.")
        _subFields.Add(New SubField With {.Name = Name})
    End Sub

    ''' <summary>Renames a sub-field; a name that another sub-field has already is refused.</summary>
    Public Overridable Sub RenameSubField(OldName As String, NewName As String) Implements ICscTrainableEvaluator.RenameSubField
        If Not String.Equals(OldName, NewName, StringComparison.OrdinalIgnoreCase) AndAlso SubFieldNameExists(NewName) Then
            Throw New ArgumentException("A sub-field named " & NewName & " exists already.")
        End If
        _subFields.First(Function(s) s.Name = OldName).Name = NewName
    End Sub

    Public Overridable Sub DeleteSubFieldByIndex(Index As Integer) Implements ICscTrainableEvaluator.DeleteSubFieldByIndex
        _subFields.RemoveAt(Index)
    End Sub

    Public Overridable Sub MoveSubField(FromIndex As Integer, ToIndex As Integer) Implements ICscTrainableEvaluator.MoveSubField
        Dim moved = _subFields(FromIndex)
        _subFields.RemoveAt(FromIndex)
        _subFields.Insert(ToIndex, moved)
    End Sub

    Public Overrides Function ValidateDefinition(ByRef pErrorMessage As String) As Boolean
        Dim unassigned = _subFields.FirstOrDefault(Function(s) s.InputLocator.Length = 0)
        pErrorMessage = If(unassigned Is Nothing, String.Empty, "The sub-field " & unassigned.Name & " has no input locator.")
        Return unassigned Is Nothing
    End Function

    Public Overrides Function GetInputLocatorCount(SubFieldIndex As Integer) As Integer
        Return If(SubFieldIndex < _subFields.Count AndAlso _subFields(SubFieldIndex).InputLocator.Length > 0, 1, 0)
    End Function

    Public Overrides Function GetInputLocator(SubFieldIndex As Integer, InputLocatorIndex As Integer, ByRef InputLocatorSubFieldName As String) As String
        InputLocatorSubFieldName = String.Empty
        Return _subFields(SubFieldIndex).InputLocator
    End Function

    Public Overrides Function EvaluateSubFields(document As CscXDocument) As IEnumerable(Of KeyValuePair(Of String, CscXDocFieldAlternative))
        Return _subFields.Select(Function(s) New KeyValuePair(Of String, CscXDocFieldAlternative)(s.Name, AlternativesOf(document, s.InputLocator).FirstOrDefault())).ToList()
    End Function
End Class
