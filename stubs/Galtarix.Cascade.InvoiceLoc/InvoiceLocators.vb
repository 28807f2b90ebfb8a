' Stand-in for the native engine's invoice locator type library wrapper (Galtarix.Cascade.InvoiceLoc), which no
' file of the suite holds: the amount, invoice date and order group locators and the trainable group locator,
' with only the members that callers use. Their settings and sub-fields are kept as set; locating and training
' are the native engine's work. Their knowledge bases are the trainable locators' (stubs/Galtarix.Cascade.TableLoc),
' whose licences cannot be activated here.

Public Enum CscIGLTrainingType
    csIGLStandardTraining = 0
    CscIGLTT_Generalized = 1
    cscEDTrainTypeSpecific = 2
    igtSpecific = cscEDTrainTypeSpecific
End Enum

''' <summary>The members that the invoice locators share: confidences, training and knowledge bases.</summary>
<ComImport, Guid("1BEF4FA5-96C8-355F-82F7-9466049A22A3"), TypeLibType(TypeLibTypeFlags.FDual Or TypeLibTypeFlags.FDispatchable)>
Public Interface ICscInvoiceExtraction
    Inherits ICscTrainableExtractionMethod
    Property MinConfidence As Double
    Property SearchConfidence As Double
    Property EvalConfidence As Double
    Property TrainingType As CscIGLTrainingType
    Property WeakKeywordDictionary As String
End Interface

Public MustInherit Class InvoiceExtraction
    Inherits TrainableExtractionMethod
    Implements ICscInvoiceExtraction

    Protected Sub New(name As String)
        MyBase.New(name)
    End Sub

    Public Overridable Property MinConfidence As Double Implements ICscInvoiceExtraction.MinConfidence
    Public Overridable Property SearchConfidence As Double Implements ICscInvoiceExtraction.SearchConfidence
    Public Overridable Property EvalConfidence As Double Implements ICscInvoiceExtraction.EvalConfidence
    Public Overridable Property TrainingType As CscIGLTrainingType Implements ICscInvoiceExtraction.TrainingType
    Public Overridable Property WeakKeywordDictionary As String = String.Empty Implements ICscInvoiceExtraction.WeakKeywordDictionary
End Class

<ComImport, Guid("C900FD7F-AC51-36C9-90FB-934DF87A6255"), TypeLibType(TypeLibTypeFlags.FDual Or TypeLibTypeFlags.FDispatchable)>
Public Interface CscCurrency
    ReadOnly Property Abbreviation As String
    ReadOnly Property Result As String
End Interface

Public Class CscCurrencyClass
    Implements CscCurrency

    Friend Sub New(abbreviation As String, result As String)
        Me.Abbreviation = abbreviation
        Me.Result = result
    End Sub

    Public ReadOnly Property Abbreviation As String Implements CscCurrency.Abbreviation
    Public ReadOnly Property Result As String Implements CscCurrency.Result
End Class

<ComImport, Guid("2723A101-C8BB-345B-A56D-505C98BA3C3E"), TypeLibType(TypeLibTypeFlags.FDual Or TypeLibTypeFlags.FDispatchable)>
Public Interface ICscGerAmountExtraction
    Inherits ICscInvoiceExtraction
    Property AmountFormat As CscAmountFormatType
    Property AmountFormatter As String
    Property PercentageFormatter As String
    Property DecimalPlacesAmounts As Integer
    Property DecimalPlacesTaxRates As Integer
    Property KeepNegativeSigns As Boolean
    Property UseAutoAmountLocation As Boolean
    Property ValidationMethod As String
    Property ValidationField(Index As Integer) As String
    Sub AddCurrency(Abbreviation As String, Result As String)
    Sub RemoveCurrency(Index As Integer)
    Function GetCurrencyCount() As Integer
    Function GetCurrency(Index As Integer) As CscCurrency
    Sub AddGeoID(GeoID As Integer)
    Sub ClearGeoIDs()
    Function GetGeoIDCount() As Integer
    Function GetGeoID(Index As Integer) As Integer
    Property ITA_Enabled As Boolean
    Property ITA_ConfMin As Double
    Property ITA_TextInvoice As String
    Property ITA_TextCredit As String
    Property ITA_TextUnknown As String
    ReadOnly Property ITA_KeywordCount As Integer
    Sub ITA_KeywordAppend(Keyword As String, Weight As Integer, TypeId As Integer)
    Sub ITA_KeywordGet(Index As Integer, ByRef Keyword As String, ByRef Weight As Integer, ByRef TypeId As Integer)
    Sub ITA_KeywordClear()
End Interface

<ComImport, Guid("379A5827-C5DE-3785-9D0E-57EC7F9E02F7"), CoClass(GetType(CscGerAmountExtractionClass))>
Public Interface CscGerAmountExtraction
    Inherits ICscGerAmountExtraction
End Interface

''' <summary>Finds the amounts of an invoice (net, tax, total) and its invoice type.</summary>
Public Class CscGerAmountExtractionClass
    Inherits InvoiceExtraction
    Implements CscGerAmountExtraction

    Private ReadOnly _validationFields As New Dictionary(Of Integer, String)
    Private ReadOnly _currencies As New List(Of CscCurrency)
    Private ReadOnly _geoIds As New List(Of Integer)
    Private ReadOnly _keywords As New List(Of Tuple(Of String, Integer, Integer))

    Public Sub New()
        MyBase.New("CscGerAmountExtraction")
    End Sub

    ''' <summary>
    ''' The amounts that the locator finds, as its sub-fields: the fields of the invoice validation (the engine
    ''' stand-in's), named and ordered as it gives them, which the amount validation page pairs with them by position.
    ''' </summary>
    Public Overrides ReadOnly Property SubFieldNames As IList(Of String)
        Get
            Dim validation As New CscInvoiceValidation()
            Return Enumerable.Range(0, validation.FieldCount).Select(Function(i) validation.FieldName(i)).ToList()
        End Get
    End Property

    Public Overridable Property AmountFormat As CscAmountFormatType Implements ICscGerAmountExtraction.AmountFormat
    Public Overridable Property AmountFormatter As String = String.Empty Implements ICscGerAmountExtraction.AmountFormatter
    Public Overridable Property PercentageFormatter As String = String.Empty Implements ICscGerAmountExtraction.PercentageFormatter
    Public Overridable Property DecimalPlacesAmounts As Integer Implements ICscGerAmountExtraction.DecimalPlacesAmounts
    Public Overridable Property DecimalPlacesTaxRates As Integer Implements ICscGerAmountExtraction.DecimalPlacesTaxRates
    Public Overridable Property KeepNegativeSigns As Boolean Implements ICscGerAmountExtraction.KeepNegativeSigns
    Public Overridable Property UseAutoAmountLocation As Boolean Implements ICscGerAmountExtraction.UseAutoAmountLocation
    Public Overridable Property ValidationMethod As String = String.Empty Implements ICscGerAmountExtraction.ValidationMethod
    Public Overridable Property ITA_Enabled As Boolean Implements ICscGerAmountExtraction.ITA_Enabled
    Public Overridable Property ITA_ConfMin As Double Implements ICscGerAmountExtraction.ITA_ConfMin
    Public Overridable Property ITA_TextInvoice As String = String.Empty Implements ICscGerAmountExtraction.ITA_TextInvoice
    Public Overridable Property ITA_TextCredit As String = String.Empty Implements ICscGerAmountExtraction.ITA_TextCredit
    Public Overridable Property ITA_TextUnknown As String = String.Empty Implements ICscGerAmountExtraction.ITA_TextUnknown

    Public Overridable Property ValidationField(Index As Integer) As String Implements ICscGerAmountExtraction.ValidationField
        Get
            Dim value As String = Nothing
            Return If(_validationFields.TryGetValue(Index, value), value, String.Empty)
        End Get
        Set(value As String)
            _validationFields(Index) = value
        End Set
    End Property

    Public Overridable Sub AddCurrency(Abbreviation As String, Result As String) Implements ICscGerAmountExtraction.AddCurrency
        _currencies.Add(New CscCurrencyClass(Abbreviation, Result))
    End Sub

    Public Overridable Sub RemoveCurrency(Index As Integer) Implements ICscGerAmountExtraction.RemoveCurrency
        _currencies.RemoveAt(Index)
    End Sub

    Public Overridable Function GetCurrencyCount() As Integer Implements ICscGerAmountExtraction.GetCurrencyCount
        Return _currencies.Count
    End Function

    Public Overridable Function GetCurrency(Index As Integer) As CscCurrency Implements ICscGerAmountExtraction.GetCurrency
        Return _currencies(Index)
    End Function

    Public Overridable Sub AddGeoID(GeoID As Integer) Implements ICscGerAmountExtraction.AddGeoID
        _geoIds.Add(GeoID)
    End Sub

    Public Overridable Sub ClearGeoIDs() Implements ICscGerAmountExtraction.ClearGeoIDs
        _geoIds.Clear()
    End Sub

    Public Overridable Function GetGeoIDCount() As Integer Implements ICscGerAmountExtraction.GetGeoIDCount
        Return _geoIds.Count
    End Function

    Public Overridable Function GetGeoID(Index As Integer) As Integer Implements ICscGerAmountExtraction.GetGeoID
        Return _geoIds(Index)
    End Function

    Public Overridable ReadOnly Property ITA_KeywordCount As Integer Implements ICscGerAmountExtraction.ITA_KeywordCount
        Get
            Return _keywords.Count
        End Get
    End Property

    Public Overridable Sub ITA_KeywordAppend(Keyword As String, Weight As Integer, TypeId As Integer) Implements ICscGerAmountExtraction.ITA_KeywordAppend
        _keywords.Add(Tuple.Create(Keyword, Weight, TypeId))
    End Sub

    Public Overridable Sub ITA_KeywordGet(Index As Integer, ByRef Keyword As String, ByRef Weight As Integer, ByRef TypeId As Integer) Implements ICscGerAmountExtraction.ITA_KeywordGet
        Keyword = _keywords(Index).Item1
        Weight = _keywords(Index).Item2
        TypeId = _keywords(Index).Item3
    End Sub

    Public Overridable Sub ITA_KeywordClear() Implements ICscGerAmountExtraction.ITA_KeywordClear
        _keywords.Clear()
    End Sub
End Class

''' <summary>The date format that the invoice date and order locators read dates in.</summary>
<ComImport, Guid("D4F59A6C-3D62-36DB-B8E9-E8C672644B82"), TypeLibType(TypeLibTypeFlags.FDual Or TypeLibTypeFlags.FDispatchable)>
Public Interface ICscDateExtraction
    Inherits ICscInvoiceExtraction
    Property DateFormatType As CscDateFormatType
    Property DateFormatDelimiter As CscDateFormatDelimiter
    Property DateFormatterName As String
End Interface

<ComImport, Guid("7F383604-40EC-391F-A1EB-5A868AB50A6D"), TypeLibType(TypeLibTypeFlags.FDual Or TypeLibTypeFlags.FDispatchable)>
Public Interface ICscGerDatesExtraction
    Inherits ICscDateExtraction
    Property ValidationMethodInvDate As String
    Property ValidationMethodInvNumber As String
    Property ValidationMethodCustID As String
    Property ValidationMethodVATID As String
End Interface

<ComImport, Guid("A61A68C2-F560-34B6-BB44-CD80723E3595"), CoClass(GetType(CscGerDatesExtractionClass))>
Public Interface CscGerDatesExtraction
    Inherits ICscGerDatesExtraction
End Interface

''' <summary>Finds invoice date, invoice number, customer id and VAT id.</summary>
Public Class CscGerDatesExtractionClass
    Inherits InvoiceExtraction
    Implements CscGerDatesExtraction

    Public Sub New()
        MyBase.New("CscGerDatesExtraction")
    End Sub

    Public Overridable Property DateFormatType As CscDateFormatType Implements ICscDateExtraction.DateFormatType
    Public Overridable Property DateFormatDelimiter As CscDateFormatDelimiter Implements ICscDateExtraction.DateFormatDelimiter
    Public Overridable Property DateFormatterName As String = String.Empty Implements ICscDateExtraction.DateFormatterName
    Public Overridable Property ValidationMethodInvDate As String = String.Empty Implements ICscGerDatesExtraction.ValidationMethodInvDate
    Public Overridable Property ValidationMethodInvNumber As String = String.Empty Implements ICscGerDatesExtraction.ValidationMethodInvNumber
    Public Overridable Property ValidationMethodCustID As String = String.Empty Implements ICscGerDatesExtraction.ValidationMethodCustID
    Public Overridable Property ValidationMethodVATID As String = String.Empty Implements ICscGerDatesExtraction.ValidationMethodVATID
End Class

<ComImport, Guid("9E40F033-40CB-3D55-9EFB-850CF7CF27EB"), TypeLibType(TypeLibTypeFlags.FDual Or TypeLibTypeFlags.FDispatchable)>
Public Interface ICscGerOrderExtraction
    Inherits ICscDateExtraction
    Property ValidationMethodOrderDate As String
    Property ValidationMethodOrderNumber As String
End Interface

<ComImport, Guid("9E80ACB4-5F19-33A1-97A5-4279791E1B25"), CoClass(GetType(CscGerOrderExtractionClass))>
Public Interface CscGerOrderExtraction
    Inherits ICscGerOrderExtraction
End Interface

''' <summary>Finds order number and order date.</summary>
Public Class CscGerOrderExtractionClass
    Inherits InvoiceExtraction
    Implements CscGerOrderExtraction

    Public Sub New()
        MyBase.New("CscGerOrderExtraction")
    End Sub

    Public Overridable Property DateFormatType As CscDateFormatType Implements ICscDateExtraction.DateFormatType
    Public Overridable Property DateFormatDelimiter As CscDateFormatDelimiter Implements ICscDateExtraction.DateFormatDelimiter
    Public Overridable Property DateFormatterName As String = String.Empty Implements ICscDateExtraction.DateFormatterName
    Public Overridable Property ValidationMethodOrderDate As String = String.Empty Implements ICscGerOrderExtraction.ValidationMethodOrderDate
    Public Overridable Property ValidationMethodOrderNumber As String = String.Empty Implements ICscGerOrderExtraction.ValidationMethodOrderNumber
End Class

<ComImport, Guid("9B47856F-DF4F-34BF-B638-9E02E08E50AD"), TypeLibType(TypeLibTypeFlags.FDual Or TypeLibTypeFlags.FDispatchable)>
Public Interface ICscGeneralGroupLocator
    Inherits ICscInvoiceExtraction
    ReadOnly Property SubFieldCount As Integer
    ReadOnly Property SubFieldName(Index As Integer) As String
    Property FormatterName(Index As Integer) As String
    Property ValidationMethodName(Index As Integer) As String
    Function SubFieldNameExists(Name As String) As Boolean
    Sub AddSubField(Name As String)
    Sub DeleteSubFieldByIndex(Index As Integer)
    Sub RenameSubField(OldName As String, NewName As String)
    Sub MoveSubField(FromIndex As Integer, ToIndex As Integer)
End Interface

<ComImport, Guid("8F790DC5-7F1D-3857-B5C5-B3E16C8AAB48"), CoClass(GetType(CscGeneralGroupLocatorClass))>
Public Interface CscGeneralGroupLocator
    Inherits ICscGeneralGroupLocator
End Interface

''' <summary>The trainable group locator: a group of named sub-fields, each with a formatter and a validation method.</summary>
Public Class CscGeneralGroupLocatorClass
    Inherits InvoiceExtraction
    Implements CscGeneralGroupLocator

    Private Class SubField
        Public Name As String
        Public Formatter As String = String.Empty
        Public ValidationMethod As String = String.Empty
    End Class

    ' A new locator holds one sub-field.
    Private ReadOnly _subFields As New List(Of SubField) From {New SubField With {.Name = "SubField0"}}

    Public Sub New()
        MyBase.New("CscGeneralGroupLocator")
    End Sub

    Public Overrides ReadOnly Property RequiredFieldType As CscExtractionFieldType
        Get
            Return CscExtractionFieldType.CscFieldTypeFieldGroup
        End Get
    End Property

    Public Overridable ReadOnly Property SubFieldCount As Integer Implements ICscGeneralGroupLocator.SubFieldCount
        Get
            Return _subFields.Count
        End Get
    End Property

    Public Overridable ReadOnly Property SubFieldName(Index As Integer) As String Implements ICscGeneralGroupLocator.SubFieldName
        Get
            Return _subFields(Index).Name
        End Get
    End Property

    Public Overridable Property FormatterName(Index As Integer) As String Implements ICscGeneralGroupLocator.FormatterName
        Get
            Return _subFields(Index).Formatter
        End Get
        Set(value As String)
            _subFields(Index).Formatter = value
        End Set
    End Property

    Public Overridable Property ValidationMethodName(Index As Integer) As String Implements ICscGeneralGroupLocator.ValidationMethodName
        Get
            Return _subFields(Index).ValidationMethod
        End Get
        Set(value As String)
            _subFields(Index).ValidationMethod = value
        End Set
    End Property

    Public Overridable Function SubFieldNameExists(Name As String) As Boolean Implements ICscGeneralGroupLocator.SubFieldNameExists
        Return _subFields.Any(Function(s) s.Name = Name)
    End Function

    Public Overridable Sub AddSubField(Name As String) Implements ICscGeneralGroupLocator.AddSubField
        _subFields.Add(New SubField With {.Name = Name})
    End Sub

    Public Overridable Sub DeleteSubFieldByIndex(Index As Integer) Implements ICscGeneralGroupLocator.DeleteSubFieldByIndex
        _subFields.RemoveAt(Index)
    End Sub

    Public Overridable Sub RenameSubField(OldName As String, NewName As String) Implements ICscGeneralGroupLocator.RenameSubField
        _subFields.First(Function(s) s.Name = OldName).Name = NewName
    End Sub

    Public Overridable Sub MoveSubField(FromIndex As Integer, ToIndex As Integer) Implements ICscGeneralGroupLocator.MoveSubField
        Dim moved = _subFields(FromIndex)
        _subFields.RemoveAt(FromIndex)
        _subFields.Insert(ToIndex, moved)
    End Sub
End Class
