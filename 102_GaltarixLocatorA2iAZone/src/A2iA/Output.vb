' Declares the result of processing one document. It embeds the Input by value, then adds the
' status with its context text, timings, preprocessed pages, orientation correction, statistics,
' marker locations, per-document-kind results, quality and classification results, and a byte
' buffer. Copying an Output copies the embedded Input's scalar fields but shares every array.
Namespace A2iA

Friend Structure Output

  Private input As Input
  Private convertedOriginalImage As Image ' only used in Galtarix

  ' Process status
  Private status As Err
  Private statusContext As String
  Private detailedStatusContext As String

  ''' <summary>
  ''' Both timing fields are unsigned, so neither can go negative, and both stay zero until set.
  ''' </summary>
  Private millisec_delay As UInteger
  Private process_time As UInteger

  Private preprocessedImage As Image
  ''' <summary>
  ''' Nothing ties this array's length to the embedded input's additionalPages, so pairing pages by
  ''' index needs both bounds checked.
  ''' </summary>
  Private additionalPreprocessedPages() As Image
  Private orientationCorrection As Single

  ' statistics
  Private hostName As String
  Private clickCount As UInteger

  Private markersLocation() As MarkerLocation

  Private documentTypeInfo As documentTypeInfo_Type

  ''' <summary>
  ''' Stores every case at once, like the matching structure in Input. Here DongleQuery takes the
  ''' place of AutoDefine in Input, so the two case lists do not match one to one.
  ''' </summary>
  Private Structure documentTypeInfo_Type
    Private CaseCheck As Check_Type
    Private CaseCustom As Custom_Type
    Private CaseSingleField As SingleField_Type
    Private CaseDepositTicket As DepositTicket_Type
    Private CaseDongleQuery As DongleQuery_Type
    Private CaseCheckStockTrain As CheckStockTrain_Type
    Private CaseCheckStockTest As CheckStockTest_Type
    Private CaseSpecific As Specific_Type
    Private CaseTransaction As Transaction_Type

    Private Structure Check_Type
      Private check As CheckOutput
      Private custom As CustomOutput
    End Structure

    Private Structure Custom_Type
      Private custom As CustomOutput
    End Structure

    Private Structure SingleField_Type
      Private field As FieldOutput
    End Structure

    Private Structure DepositTicket_Type
      Private depositTicket As DepositTicketOutput
    End Structure

    Private Structure DongleQuery_Type
      Private result As DongleQueryOutput
    End Structure

    Private Structure CheckStockTrain_Type
      Private CIR() As Byte ' output binary
    End Structure

    Private Structure CheckStockTest_Type
      Private result As CheckStockTestResult
    End Structure

    Private Structure Specific_Type
      Private specificOutput As SpecificOutput
    End Structure

    Private Structure Transaction_Type
      Private transactionOutput As TransactionOutput
    End Structure
  End Structure

  Private imageQuality As ImageQualityResults ' only used in Galtarix

  Private classificationResults As ClassificationResults ' only used in Galtarix

  ''' <summary>
  ''' Stays Nothing until assigned, which differs from an empty buffer.
  ''' </summary>
  Private OutputResult() As Byte ' to attache to the output result
End Structure

End Namespace
