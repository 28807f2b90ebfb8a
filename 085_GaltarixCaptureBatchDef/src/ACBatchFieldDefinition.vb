''' <summary>
''' A snapshot of one batch field definition. The element is not kept, which is why this class needs
''' no Dispose.
''' </summary>
Public Class ACBatchFieldDefinition

  ''' <summary>
  ''' Attribute keys used to look up values on the element; the constructor reads only Name,
  ''' Required and FieldTypeName, and the other keys are not read in this class.
  ''' </summary>
  Public Const ATTRIBVAL_NAME As [String] = "Name"
  Public Const ATTRIBVAL_REQUIRED As [String] = "Required"
  Public Const ATTRIBVAL_FIELDTYPENAME As [String] = "FieldTypeName"
  Public Const ATTRIBVAL_DEFAULTVALMACRO As [String] = "DefaultValMacro"
  Public Const ATTRIBVAL_DEFAULTVALACTUAL As [String] = "DefaultValActual"
  Public Const ATTRIBVAL_DISPLAYLABEL As [String] = "DisplayLabel"
  Public Const ATTRIBVAL_HIDDEN As [String] = "Hidden"
  Public Const ATTRIBVAL_PUBLISHEDBATCHDEFID As [String] = "PublishedBatchDefID"

  ''' <summary>
  ''' Element and collection names for this definition; neither is used within this class.
  ''' </summary>
  Public Const XML_NAME As String = "BatchFieldDefinition"
  Public Const XML_COLLECTION As String = "BatchFieldDefinitions"

  ''' <summary>
  ''' Each field is set once in the constructor and never changed afterwards, so the values stay
  ''' fixed whatever later happens to the element.
  ''' </summary>
  Private ReadOnly _name As String
  Private ReadOnly _required As Boolean
  Private ReadOnly _fieldTypeName As String

  Public Sub New(oBatchFieldDefinitionElement As DBLiteOpt.ACDataElement)
    MyBase.New()

    ' Name and FieldTypeName are copied exactly as the element returns them, with no trimming or
    ' checks.
    _name = oBatchFieldDefinitionElement.Item(ATTRIBVAL_NAME)
    ' True only when the attribute is exactly "1"; "0" or "true" give False.
    _required = oBatchFieldDefinitionElement.Item(ATTRIBVAL_REQUIRED).Equals("1")
    _fieldTypeName = oBatchFieldDefinitionElement.Item(ATTRIBVAL_FIELDTYPENAME)

    ' Logs the converted values, so Required appears as True or False rather than the raw
    ' attribute text.
    Galtarix.Mailroom.Logger.BatchLogger.LogDebug("ACBatchFieldDefinition", "CTOR",
      String.Format("Name: {0};Required: {1};FieldTypeName: {2}",
        _name, _required, _fieldTypeName))

  End Sub

  Public ReadOnly Property Name() As String
    Get
      Return _name
    End Get
  End Property

  Public ReadOnly Property Required() As Boolean
    Get
      Return _required
    End Get
  End Property

  Public ReadOnly Property FieldTypeName() As String
    Get
      Return _fieldTypeName
    End Get
  End Property
End Class
