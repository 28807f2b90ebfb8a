' Stand-in for the native engine's invoice evaluator type library wrapper (Galtarix.Cascade.InvoiceEvaluator),
' which no file of the suite holds: the advanced evaluator, its sub-fields, evaluation steps and input locator
' conditions, with only the members that callers use. The definition is kept as set; evaluating the input
' locators' alternatives is the native engine's work.

''' <summary>One input locator of an evaluation step and how it counts.</summary>
<ComImport, Guid("990A28AE-738E-3176-90B1-BB9F963AC3F2"), TypeLibType(TypeLibTypeFlags.FDual Or TypeLibTypeFlags.FDispatchable)>
Public Interface CscInvEvalEvalLoc
    ReadOnly Property Name As String
    Property Check As Boolean
    ''' <summary>A bit set: 4 generic, 2 specific, 1 rules based.</summary>
    Property ExtractionAlg As Integer
    Property InputThreshold As Double
End Interface

Public Class CscInvEvalEvalLocClass
    Implements CscInvEvalEvalLoc

    Friend Sub New(name As String)
        Me.Name = name
    End Sub

    Public ReadOnly Property Name As String Implements CscInvEvalEvalLoc.Name
    Public Overridable Property Check As Boolean Implements CscInvEvalEvalLoc.Check
    Public Overridable Property ExtractionAlg As Integer = 7 Implements CscInvEvalEvalLoc.ExtractionAlg
    Public Overridable Property InputThreshold As Double Implements CscInvEvalEvalLoc.InputThreshold
End Class

<ComImport, Guid("4DC1E3B7-7989-3AA4-A09F-36F1EBD4D7CB"), TypeLibType(TypeLibTypeFlags.FDual Or TypeLibTypeFlags.FDispatchable)>
Public Interface CscInvEvalEvalLocs
    ReadOnly Property Count As Integer
    Default ReadOnly Property Item(Index As Integer) As CscInvEvalEvalLoc
    Function ItemByIndex(Index As Integer) As CscInvEvalEvalLoc
    Function ItemByName(Name As String) As CscInvEvalEvalLoc
    Function ItemExists(Name As String) As Boolean
    Function Add(Name As String) As CscInvEvalEvalLoc
End Interface

Public Class CscInvEvalEvalLocsClass
    Implements CscInvEvalEvalLocs

    Private ReadOnly _locators As New List(Of CscInvEvalEvalLoc)

    Public Overridable ReadOnly Property Count As Integer Implements CscInvEvalEvalLocs.Count
        Get
            Return _locators.Count
        End Get
    End Property

    Default Public Overridable ReadOnly Property Item(Index As Integer) As CscInvEvalEvalLoc Implements CscInvEvalEvalLocs.Item
        Get
            Return _locators(Index)
        End Get
    End Property

    Public Overridable Function ItemByIndex(Index As Integer) As CscInvEvalEvalLoc Implements CscInvEvalEvalLocs.ItemByIndex
        Return _locators(Index)
    End Function

    Public Overridable Function ItemByName(Name As String) As CscInvEvalEvalLoc Implements CscInvEvalEvalLocs.ItemByName
        Return _locators.First(Function(l) l.Name = Name)
    End Function

    Public Overridable Function ItemExists(Name As String) As Boolean Implements CscInvEvalEvalLocs.ItemExists
        Return _locators.Any(Function(l) l.Name = Name)
    End Function

    Public Overridable Function Add(Name As String) As CscInvEvalEvalLoc Implements CscInvEvalEvalLocs.Add
        Dim locator As New CscInvEvalEvalLocClass(Name)
        _locators.Add(locator)
        Return locator
    End Function
End Class

<ComImport, Guid("16F61845-BF52-39CA-9225-7BD20661EE25"), TypeLibType(TypeLibTypeFlags.FDual Or TypeLibTypeFlags.FDispatchable)>
Public Interface ICscInvEvalEvalStep
    ReadOnly Property Index As Integer
    Property Use As Boolean
    Property OutputConf As Double
    Property OverwriteOutputConf As Boolean
    Property ToolTip As String
    ReadOnly Property Locators As CscInvEvalEvalLocs
End Interface

<ComImport, Guid("8DFB98FB-3FD8-399F-A89E-D1EB25DA97A2"), CoClass(GetType(CscInvEvalEvalStepClass))>
Public Interface CscInvEvalEvalStep
    Inherits ICscInvEvalEvalStep
End Interface

Public Class CscInvEvalEvalStepClass
    Implements CscInvEvalEvalStep

    Friend Owner As CscInvEvalEvalStepsClass

    ''' <summary>A new step holds one condition for each of the sub-field's three input locators, none checked.</summary>
    Public Sub New()
        For nInput As Integer = 1 To 3
            Locators.Add("Input" & nInput)
        Next
    End Sub

    Public Overridable ReadOnly Property Index As Integer Implements ICscInvEvalEvalStep.Index
        Get
            Return If(Owner Is Nothing, -1, Owner.IndexOf(Me))
        End Get
    End Property

    Public Overridable Property Use As Boolean = True Implements ICscInvEvalEvalStep.Use
    Public Overridable Property OutputConf As Double Implements ICscInvEvalEvalStep.OutputConf
    Public Overridable Property OverwriteOutputConf As Boolean Implements ICscInvEvalEvalStep.OverwriteOutputConf
    Public Overridable Property ToolTip As String = String.Empty Implements ICscInvEvalEvalStep.ToolTip
    Public Overridable ReadOnly Property Locators As CscInvEvalEvalLocs = New CscInvEvalEvalLocsClass() Implements ICscInvEvalEvalStep.Locators
End Class

<ComImport, Guid("3EF0170F-4093-334E-BA2F-9B9592AAFE36"), TypeLibType(TypeLibTypeFlags.FDual Or TypeLibTypeFlags.FDispatchable)>
Public Interface CscInvEvalEvalSteps
    ReadOnly Property Count As Integer
    Function ItemByIndex(Index As Integer) As CscInvEvalEvalStep
    Function Append(EvalStep As CscInvEvalEvalStep) As Integer
    Sub Remove(Index As Integer)
    Sub Move(FromIndex As Integer, ToIndex As Integer)
End Interface

Public Class CscInvEvalEvalStepsClass
    Implements CscInvEvalEvalSteps

    Private ReadOnly _steps As New List(Of CscInvEvalEvalStep)

    Public Overridable ReadOnly Property Count As Integer Implements CscInvEvalEvalSteps.Count
        Get
            Return _steps.Count
        End Get
    End Property

    Public Overridable Function ItemByIndex(Index As Integer) As CscInvEvalEvalStep Implements CscInvEvalEvalSteps.ItemByIndex
        Return _steps(Index)
    End Function

    Public Overridable Function Append(EvalStep As CscInvEvalEvalStep) As Integer Implements CscInvEvalEvalSteps.Append
        Dim managed = TryCast(EvalStep, CscInvEvalEvalStepClass)
        If managed IsNot Nothing Then managed.Owner = Me
        _steps.Add(EvalStep)
        Return _steps.Count - 1
    End Function

    Public Overridable Sub Remove(Index As Integer) Implements CscInvEvalEvalSteps.Remove
        _steps.RemoveAt(Index)
    End Sub

    Public Overridable Sub Move(FromIndex As Integer, ToIndex As Integer) Implements CscInvEvalEvalSteps.Move
        Dim moved = _steps(FromIndex)
        _steps.RemoveAt(FromIndex)
        _steps.Insert(ToIndex, moved)
    End Sub

    Friend Function IndexOf(EvalStep As CscInvEvalEvalStep) As Integer
        Return _steps.IndexOf(EvalStep)
    End Function
End Class

<ComImport, Guid("4C986FB5-1EEB-3EA9-9CB4-816972EEA61E"), TypeLibType(TypeLibTypeFlags.FDual Or TypeLibTypeFlags.FDispatchable)>
Public Interface ICscInvEvalSubField
    Property Name As String
    Property FormatterName As String
    ReadOnly Property InputLocatorCount As Integer
    Property InputLocName(Index As Integer) As String
    ReadOnly Property EvalSteps As CscInvEvalEvalSteps
End Interface

<ComImport, Guid("0AE0344F-9FDA-3263-89E4-89D7AAD31168"), CoClass(GetType(CscInvEvalSubFieldClass))>
Public Interface CscInvEvalSubField
    Inherits ICscInvEvalSubField
End Interface

''' <summary>A sub-field of the evaluator, its named input locators and its evaluation steps.</summary>
Public Class CscInvEvalSubFieldClass
    Implements CscInvEvalSubField

    Private ReadOnly _inputLocators As New List(Of String)

    Public Overridable Property Name As String = String.Empty Implements ICscInvEvalSubField.Name
    Public Overridable Property FormatterName As String = String.Empty Implements ICscInvEvalSubField.FormatterName
    Public Overridable ReadOnly Property EvalSteps As CscInvEvalEvalSteps = New CscInvEvalEvalStepsClass() Implements ICscInvEvalSubField.EvalSteps

    Public Overridable ReadOnly Property InputLocatorCount As Integer Implements ICscInvEvalSubField.InputLocatorCount
        Get
            Return _inputLocators.Count
        End Get
    End Property

    ''' <summary>Setting an index past the end adds input locators up to it.</summary>
    Public Overridable Property InputLocName(Index As Integer) As String Implements ICscInvEvalSubField.InputLocName
        Get
            Return If(Index < _inputLocators.Count, _inputLocators(Index), String.Empty)
        End Get
        Set(value As String)
            While _inputLocators.Count <= Index
                _inputLocators.Add(String.Empty)
            End While
            _inputLocators(Index) = value
        End Set
    End Property
End Class

<ComImport, Guid("34FF3C6D-314A-3EB9-85A0-248C6510DA11"), TypeLibType(TypeLibTypeFlags.FDual Or TypeLibTypeFlags.FDispatchable)>
Public Interface CscInvEvalSubFields
    ReadOnly Property Count As Integer
    Function ItemByIndex(Index As Integer) As CscInvEvalSubField
    Function ItemByName(Name As String) As CscInvEvalSubField
    Function Exists(Name As String) As Boolean
    Function Append(SubField As CscInvEvalSubField) As Integer
    Sub RemoveByName(Name As String)
    Sub Move(FromIndex As Integer, ToIndex As Integer)
End Interface

Public Class CscInvEvalSubFieldsClass
    Implements CscInvEvalSubFields

    Private ReadOnly _subFields As New List(Of CscInvEvalSubField)

    Public Overridable ReadOnly Property Count As Integer Implements CscInvEvalSubFields.Count
        Get
            Return _subFields.Count
        End Get
    End Property

    Public Overridable Function ItemByIndex(Index As Integer) As CscInvEvalSubField Implements CscInvEvalSubFields.ItemByIndex
        Return _subFields(Index)
    End Function

    Public Overridable Function ItemByName(Name As String) As CscInvEvalSubField Implements CscInvEvalSubFields.ItemByName
        Return _subFields.First(Function(s) s.Name = Name)
    End Function

    Public Overridable Function Exists(Name As String) As Boolean Implements CscInvEvalSubFields.Exists
        Return _subFields.Any(Function(s) s.Name = Name)
    End Function

    Public Overridable Function Append(SubField As CscInvEvalSubField) As Integer Implements CscInvEvalSubFields.Append
        _subFields.Add(SubField)
        Return _subFields.Count - 1
    End Function

    Public Overridable Sub RemoveByName(Name As String) Implements CscInvEvalSubFields.RemoveByName
        _subFields.RemoveAll(Function(s) s.Name = Name)
    End Sub

    Public Overridable Sub Move(FromIndex As Integer, ToIndex As Integer) Implements CscInvEvalSubFields.Move
        Dim moved = _subFields(FromIndex)
        _subFields.RemoveAt(FromIndex)
        _subFields.Insert(ToIndex, moved)
    End Sub
End Class

<ComImport, Guid("07481E78-3653-3457-A345-86AE17A722D1"), TypeLibType(TypeLibTypeFlags.FDual Or TypeLibTypeFlags.FDispatchable)>
Public Interface ICscInvoiceEvaluator
    Inherits ICscExtractionMethod
    ReadOnly Property SubFields As CscInvEvalSubFields
    ReadOnly Property PredefinedSubFieldsCount As Integer
    Function PredefinedSubFieldsItemByIndex(Index As Integer) As String
    ReadOnly Property CustomSubFieldsCount As Integer
    Function CustomSubFieldsItemByIndex(Index As Integer) As String
    Sub CustomSubFieldsAppend(SubFieldName As String)
    Sub CustomSubFieldsRemoveByIndex(Index As Integer)
End Interface

<ComImport, Guid("5A2383E4-44C0-3221-8198-86D29D30557D"), CoClass(GetType(CscInvoiceEvaluatorClass))>
Public Interface CscInvoiceEvaluator
    Inherits ICscInvoiceEvaluator
End Interface

''' <summary>Evaluates the input locators of each sub-field step by step. The names its sub-fields are chosen from
''' are the predefined ones, which it starts without here, and the custom ones that callers add.</summary>
Public Class CscInvoiceEvaluatorClass
    Inherits ExtractionMethod
    Implements CscInvoiceEvaluator

    Private ReadOnly _predefined As New List(Of String)
    Private ReadOnly _custom As New List(Of String)

    Public Sub New()
        MyBase.New("CscInvoiceEvaluator")
    End Sub

    Public Overridable ReadOnly Property SubFields As CscInvEvalSubFields = New CscInvEvalSubFieldsClass() Implements ICscInvoiceEvaluator.SubFields

    Public Overrides ReadOnly Property CanEvaluate As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Function GetInputLocatorCount(SubFieldIndex As Integer) As Integer
        Return SubFields.ItemByIndex(SubFieldIndex).InputLocatorCount
    End Function

    Public Overrides Function GetInputLocator(SubFieldIndex As Integer, InputLocatorIndex As Integer, ByRef InputLocatorSubFieldName As String) As String
        InputLocatorSubFieldName = String.Empty
        Return SubFields.ItemByIndex(SubFieldIndex).InputLocName(InputLocatorIndex)
    End Function

    Public Overridable ReadOnly Property PredefinedSubFieldsCount As Integer Implements ICscInvoiceEvaluator.PredefinedSubFieldsCount
        Get
            Return _predefined.Count
        End Get
    End Property

    Public Overridable Function PredefinedSubFieldsItemByIndex(Index As Integer) As String Implements ICscInvoiceEvaluator.PredefinedSubFieldsItemByIndex
        Return _predefined(Index)
    End Function

    Public Overridable ReadOnly Property CustomSubFieldsCount As Integer Implements ICscInvoiceEvaluator.CustomSubFieldsCount
        Get
            Return _custom.Count
        End Get
    End Property

    Public Overridable Function CustomSubFieldsItemByIndex(Index As Integer) As String Implements ICscInvoiceEvaluator.CustomSubFieldsItemByIndex
        Return _custom(Index)
    End Function

    Public Overridable Sub CustomSubFieldsAppend(SubFieldName As String) Implements ICscInvoiceEvaluator.CustomSubFieldsAppend
        _custom.Add(SubFieldName)
    End Sub

    Public Overridable Sub CustomSubFieldsRemoveByIndex(Index As Integer) Implements ICscInvoiceEvaluator.CustomSubFieldsRemoveByIndex
        _custom.RemoveAt(Index)
    End Sub
End Class
