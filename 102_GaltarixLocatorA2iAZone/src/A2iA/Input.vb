' Declares the request payload for one document. It carries the name, label and parameter strings,
' the main image with any extra pages, preprocessing and conversion settings, markers, the
' document type with its per-type details, and encodings. Input is a structure, so assigning it
' copies the value. Its arrays and other reference fields stay shared between copies, so changing
' an element through one copy shows in the others. Array and string fields start as Nothing, not
' empty.
Namespace A2iA

Friend Structure Input
  Private documentName As String
  Private labelString As String
  Private paramString As String
  Private verbose As Boolean
  Private verboseDetails As VerboseDetails
  Private preprocessOnly As Boolean

  Private imagePreprocessing As ImagePreprocessing
  Private originalImageConversion As ImageConversion
  ''' <summary>
  ''' Holds one ImagePreprocessing per page, but nothing here ties its length to additionalPages, so
  ''' code that reads both must check each bound.
  ''' </summary>
  Private detailedPagesPreprocessing() As ImagePreprocessing

  Private image As Image
  Private additionalPages() As Image

  Private internalProcessing As InternalProcessing

  Private markers() As Marker

  Private documentType As DocumentType
  Private internalParameterFile As String
  Private modelPersistence As DataPersistence

  ''' <summary>
  ''' Pairs a request case that holds a full DocumentModel with a persistent case that names a
  ''' stored model by modelId. Both members are stored side by side, because structure fields never
  ''' overlap.
  ''' </summary>
  Private Structure modelPersistenceInfo_Type
    Private CaseRequest As Request_Type
    Private CasePersistent As Persistent_Type

    Private Structure Request_Type
      Private model As DocumentModel
    End Structure

    Private Structure Persistent_Type
      Private modelId As String
    End Structure
  End Structure

  Private modelPersistenceInfo As modelPersistenceInfo_Type ' only used in Galtarix for document type model

  Private documentTypeInfo As documentTypeInfo_Type

  ''' <summary>
  ''' All nine Case members are stored in every Input at once, so each case added here makes every
  ''' Input and every structure embedding it larger.
  ''' </summary>
  Private Structure documentTypeInfo_Type
    Private CaseCheck As Check_Type
    Private CaseCustom As Custom_Type
    Private CaseSingleField As SingleField_Type
    Private CaseDepositTicket As DepositTicket_Type
    Private CaseAutoDefine As AutoDefine_Type
    Private CaseCheckStockTrain As CheckStockTrain_Type
    Private CaseCheckStockTest As CheckStockTest_Type
    Private CaseSpecific As Specific_Type
    Private CaseTransaction As Transaction_Type

    Private Structure Check_Type
      Private check As CheckInput
      Private custom As CustomInput
    End Structure

    Private Structure Custom_Type
      Private custom As CustomInput
    End Structure

    Private Structure SingleField_Type
      Private field As FieldInput
    End Structure

    Private Structure DepositTicket_Type
      Private depositTicket As DepositTicketInput
    End Structure

    Private Structure AutoDefine_Type
      Private documentClassifier As String
      Private classificationThreshold As UInteger
      Private processRequest As AutoDefineProcess
      Private modelToProcess As String
    End Structure

    Private Structure CheckStockTrain_Type
      Private descr As CheckStockDescr
    End Structure

    Private Structure CheckStockTest_Type
      Private descr As CheckStockDescr
    End Structure

    Private Structure Specific_Type
      Private specificInput As SpecificInput
    End Structure

    Private Structure Transaction_Type
      Private transactionInput As TransactionInput
    End Structure
  End Structure

  Private imageQuality As ImageQualityInput ' only used in Galtarix

  Private configFolder As String

  ''' <summary>
  ''' This value is unsigned, so it can never be negative, and a new Input starts it at zero.
  ''' </summary>
  Private availableTime As UInteger

  Private AccumulateTransaction As Boolean

  Private parameters As RequestParameters

  Private encoding As CharactersEncoding
  Private outputEncoding As CharactersEncoding
End Structure

End Namespace
