' Stand-in for the part of the native engine's locators that every locator type library shares: the extraction
' method interface (Galtarix.Cascade.Project.ICscExtractionMethod) that a locator definition holds. Compiled into
' each Visual Basic locator stand-in (InvoiceLoc, DBLoc, InvoiceEvaluator) in its own namespace; a locator only
' says what differs from these plain answers.
Public MustInherit Class ExtractionMethod
    Implements ICscExtractionMethod

    Private ReadOnly _name As String
    Private _tableModelName As String = String.Empty

    Protected Sub New(name As String)
        _name = name
    End Sub

    Public Overridable ReadOnly Property Name As String Implements ICscExtractionMethod.Name
        Get
            Return _name
        End Get
    End Property

    Public Overridable ReadOnly Property DisplayName As String Implements ICscExtractionMethod.DisplayName
        Get
            Return _name
        End Get
    End Property

    Public Overridable ReadOnly Property Description As String Implements ICscExtractionMethod.Description
        Get
            Return String.Empty
        End Get
    End Property

    Public Overridable ReadOnly Property RequiredFieldType As CscExtractionFieldType Implements ICscExtractionMethod.RequiredFieldType
        Get
            Return CscExtractionFieldType.CscFieldTypeSimpleField
        End Get
    End Property

    Public Overridable Function SupportTraining(SubFieldIndex As Integer) As Boolean Implements ICscExtractionMethod.SupportTraining
        Return False
    End Function

    Public Overridable ReadOnly Property CanLocate As Boolean Implements ICscExtractionMethod.CanLocate
        Get
            Return True
        End Get
    End Property

    Public Overridable ReadOnly Property CanExtract As Boolean Implements ICscExtractionMethod.CanExtract
        Get
            Return True
        End Get
    End Property

    Public Overridable ReadOnly Property CanEvaluate As Boolean Implements ICscExtractionMethod.CanEvaluate
        Get
            Return False
        End Get
    End Property

    Public Overridable Function ValidateDefinition(ByRef pErrorMessage As String) As Boolean Implements ICscExtractionMethod.ValidateDefinition
        pErrorMessage = String.Empty
        Return True
    End Function

    Public Overridable ReadOnly Property ConfigDll As String Implements ICscExtractionMethod.ConfigDll
        Get
            Return String.Empty
        End Get
    End Property

    Public Overridable ReadOnly Property ConfigClass As String Implements ICscExtractionMethod.ConfigClass
        Get
            Return String.Empty
        End Get
    End Property

    Public Overridable ReadOnly Property DisplayIcon(Valid As Boolean) As IntPtr Implements ICscExtractionMethod.DisplayIcon
        Get
            Return IntPtr.Zero
        End Get
    End Property

    Public Overridable Function GetInputLocatorCount(SubFieldIndex As Integer) As Integer Implements ICscExtractionMethod.GetInputLocatorCount
        Return 0
    End Function

    Public Overridable Function GetInputLocator(SubFieldIndex As Integer, InputLocatorIndex As Integer, ByRef InputLocatorSubFieldName As String) As String Implements ICscExtractionMethod.GetInputLocator
        Throw New ArgumentOutOfRangeException(NameOf(InputLocatorIndex))
    End Function

    Public Overridable Function SupportCharacterInfo() As Boolean Implements ICscExtractionMethod.SupportCharacterInfo
        Return False
    End Function

    Public Overridable Function GetSubTypeName() As String Implements ICscExtractionMethod.GetSubTypeName
        Return String.Empty
    End Function

    Public Overridable Property TableModelName As String Implements ICscExtractionMethod.TableModelName
        Get
            Return _tableModelName
        End Get
        Set(value As String)
            _tableModelName = value
        End Set
    End Property

    Public Overridable Function SupportRules(SubFieldIndex As Integer) As Boolean Implements ICscExtractionMethod.SupportRules
        Return False
    End Function

    Public Overridable ReadOnly Property IsDeprecated As Boolean Implements ICscExtractionMethod.IsDeprecated
        Get
            Return False
        End Get
    End Property
End Class
