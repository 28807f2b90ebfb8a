' Declares the value types passed in requests and results: key and mask tables, markers and
' location rules, operators, persistent data and training results, vocabularies, postal
' dictionaries, message maps and the request envelope. Many structures pair an enum field with a
' nested typeInfo structure whose Case members match the enum's values by name. The enum names the
' variant, and the matching Case member carries its data. Every Case member is stored at once, and
' copies share only arrays. Enums declared here number their values from zero in order, so an
' unset enum field reads as the first value.
Namespace A2iA

''' <summary>
''' Embeds a full Input by value. Each KeyDefinition therefore holds its own copy of every scalar
''' Input field and shares only the Input's arrays with the source.
''' </summary>
Friend Structure KeyDefinition
  Private index As UInteger
  Private doc As Input
  Private imageName As String
  Private label As String
End Structure

''' <summary>
''' Words is 0 and Digits is 1, so an unset field of this type reads as Words.
''' </summary>
Friend Enum PrintedLARType
  Words
  Digits
End Enum

''' <summary>
''' LARLines stays Nothing until assigned, so a result with no line list is not the same as one with
''' an empty list; probEmpty starts at zero.
''' </summary>
Friend Structure LARResultLocation
  Private LARLines() As CleanedImageResult

  Private decision As FieldDecision
  Private probEmpty As Single
End Structure

''' <summary>
''' The patterns are plain strings, so nothing here checks that they are valid regular expressions
''' before use.
''' </summary>
Friend Structure Line1RegexFilters
  Private account As String ' Extracts hyphen and account information
  Private sery As String ' Extracts sery information
  Private checkNumber As String ' Extracts checkNumber information
End Structure

''' <summary>
''' Has the same twelve members, with the same names and in the same order, as
''' Line1FieldsResultLocation, so the two can be matched member by member.
''' </summary>
Friend Structure Line1Results
  Private comp As CharactersResult
  Private bank As CharactersResult
  Private agency As CharactersResult
  Private dv As CharactersResult
  Private c1 As CharactersResult
  Private c1_complementary As CharactersResult
  Private account As CharactersResult
  Private account_complementary As CharactersResult
  Private c2 As CharactersResult
  Private sery As CharactersResult
  Private checkNumber As CharactersResult
  Private c3 As CharactersResult
End Structure

''' <summary>
''' If a member is added to this structure or to Line1Results but not to both, the pair no longer
''' matches one to one.
''' </summary>
Friend Structure Line1FieldsResultLocation
  Private comp As CleanedImageResult
  Private bank As CleanedImageResult
  Private agency As CleanedImageResult
  Private dv As CleanedImageResult
  Private c1 As CleanedImageResult
  Private c1_complementary As CleanedImageResult
  Private account As CleanedImageResult
  Private account_complementary As CleanedImageResult
  Private c2 As CleanedImageResult
  Private sery As CleanedImageResult
  Private checkNumber As CleanedImageResult
  Private c3 As CleanedImageResult
End Structure

''' <summary>
''' found defaults to False, so a MarkerLocation that was never filled in reads as not found, with
''' an all-zero box.
''' </summary>
Friend Structure MarkerLocation
  Private id As String
  Private found As Boolean 'Galtarix output
  Private box As Box
End Structure

''' <summary>
''' Each of the four Case members matches one LocationRuleType value by name and holds a markerId.
''' Because type defaults to LeftShift (0), an unset rule reads as a left shift.
''' </summary>
Friend Structure LocationRule
  Private type As LocationRuleType
  Private typeInfo As typeInfo_Type

  Private Structure typeInfo_Type
    Private CaseLeftShift As LeftShift_Type
    Private CaseRightShift As RightShift_Type
    Private CaseTopShift As TopShift_Type
    Private CaseBottomShift As BottomShift_Type

    Private Structure LeftShift_Type
      Private markerId As String
    End Structure

    Private Structure RightShift_Type
      Private markerId As String
    End Structure

    Private Structure TopShift_Type
      Private markerId As String
    End Structure

    Private Structure BottomShift_Type
      Private markerId As String
    End Structure
  End Structure
End Structure

Friend Structure Location
  ''' <summary>
  ''' Copying a Location shares this array, so changing a rule element through one copy changes it
  ''' for every copy.
  ''' </summary>
  Private rules() As LocationRule
End Structure

Friend Structure Operand
  Private name As String
End Structure

''' <summary>
''' Concatenation is 0 and Merge is 1, so an OperatorInput whose operatorType was never set reads as
''' Concatenation.
''' </summary>
Friend Enum OperatorType
  Concatenation
  Merge
End Enum

''' <summary>
''' threshold is unsigned and starts at zero. operands stays Nothing rather than empty until
''' assigned.
''' </summary>
Friend Structure OperatorInput
  Private id As String
  Private operatorType As OperatorType
  Private threshold As UInteger
  Private operands() As Operand
End Structure

''' <summary>
''' Embeds its OperatorInput by value, so the output holds its own id, type and threshold but shares
''' the operands array. fieldType names the field kind. The two Case members hold a score result and
''' a final list for amounts or for characters.
''' </summary>
Friend Structure OperatorOutput
  Private input As OperatorInput
  Private accepted As Boolean
  Private fieldType As FieldType
  Private fieldTypeInfo As fieldTypeInfo_Type

  Private Structure fieldTypeInfo_Type
    Private CaseAmount As Amount_Type
    Private CaseCharacters As Characters_Type

    Private Structure Amount_Type
      Private result As AmountScore
      Private finalList() As AmountProb
    End Structure

    Private Structure Characters_Type
      Private result As CharactersScore
      Private finalList() As CharactersProb
    End Structure
  End Structure
End Structure

''' <summary>
''' Keyword is 0 and Logo is 1, which lines up with the CaseKeyword and CaseLogo members of Marker.
''' </summary>
Friend Enum MarkerType
  Keyword
  Logo
End Enum

''' <summary>
''' Values run from 0 to 3 in the order LeftShift, RightShift, TopShift, BottomShift; reordering
''' them changes the number stored for each rule.
''' </summary>
Friend Enum LocationRuleType
  LeftShift
  RightShift
  TopShift
  BottomShift
End Enum

''' <summary>
''' markerType picks between the keyword text case and the logo image case. Both cases are stored in
''' every Marker, and seekingZone and inverted sit outside them, so they exist for either kind.
''' </summary>
Friend Structure Marker
  Private id As String 'Passed in to Galtarix
  Private markerType As MarkerType
  Private markerTypeInfo As markerTypeInfo_Type

  Private Structure markerTypeInfo_Type
    Private CaseKeyword As Keyword_Type
    Private CaseLogo As Logo_Type

    Private Structure Keyword_Type
      Private keyword As String
    End Structure

    Private Structure Logo_Type
      Private LogoImage As Image ' used only in Galtarix
    End Structure
  End Structure

  Private seekingZone As Box
  Private inverted As Boolean
End Structure

''' <summary>
''' Wraps a KeyDefinition, and through it a whole Input, so copying a ModelDefinition copies all
''' that nested scalar data.
''' </summary>
Friend Structure ModelDefinition
  Private model As KeyDefinition
  Private imageModelName As String ' name of the test image for this model
End Structure

Friend Structure ModelImageDefinition
  Private filename As String
  Private index As UInteger
End Structure

''' <summary>
''' Carries only an enable flag, which defaults to False.
''' </summary>
Friend Structure RIBAddressInput
  Private enable As Boolean
End Structure

''' <summary>
''' threshold and detailedThreshold are unsigned and default to zero. Each PossibleAnswers field
''' carries its own vocabulary source and its own keepAllAnswers flag.
''' </summary>
Friend Structure RIBInput
  Private enable As Boolean
  Private threshold As UInteger
  ' Optional
  Private detailedThreshold As UInteger ' only used at this stage in Galtarix
  Private possibleGuichet As PossibleAnswers
  Private possibleEtablissement As PossibleAnswers
End Structure

''' <summary>
''' Holds the overall result and four component results, each with its own score and location.
''' </summary>
Friend Structure RIBResult
  Private result As StringScoreLocation
  Private codeBanque As StringScoreLocation
  Private codeGuichet As StringScoreLocation
  Private numeroDeCompte As StringScoreLocation
  Private cle As StringScoreLocation
End Structure

''' <summary>
''' The four parts are separate strings, each Nothing until set. This type is used both as a single
''' key in MaskKey and as array elements in MaskTable.
''' </summary>
Friend Structure MICR
  Private OnUs As String
  Private RTN As String
  Private AN As String
  Private TC As String
End Structure

''' <summary>
''' keyType picks between the string case and the MICR case. None is the zero value of KeyType, so
''' an unset MaskKey names no key type.
''' </summary>
Friend Structure MaskKey
  Private keyType As KeyType
  Private keyTypeInfo As keyTypeInfo_Type

  Private Structure keyTypeInfo_Type
    Private CaseString As String_Type
    Private CaseMICR As MICR_Type

    Private Structure String_Type
      Private stringVal As String
    End Structure

    Private Structure MICR_Type
      Private micr As MICR
    End Structure
  End Structure
End Structure

''' <summary>
''' The keys live in tKey, in either a string array or a MICR array, and keyType names which one
''' holds them. Nothing here ties the length of tIndexedDefinition to that of either key array. Each
''' indexed definition embeds a full Input.
''' </summary>
Friend Structure MaskTable
  Private globalValues As GlobalValues
  Private defaultDefinition As KeyDefinition
  Private tIndexedDefinition() As KeyDefinition
  Private keyType As KeyType
  Private tKey As tKey_Type
  Private persistentData() As PersistentData
  Private productName As String
  Private productVersion As String
  Private productRelease As String
  Private tblEncoding As CharactersEncoding

  Private Structure tKey_Type
    Private CaseString As String_Type
    Private CaseMICR As MICR_Type

    Private Structure String_Type
      Private tString() As String
    End Structure

    Private Structure MICR_Type
      Private tMICR() As MICR
    End Structure
  End Structure
End Structure

''' <summary>
''' type picks one typeInfo case. results and readyForRecognition have the same names and types as
''' fields of PersistentDataTrainResult.
''' </summary>
Friend Structure PersistentData
  Private Id As String
  Private type As PersistentDataType
  Private privatePersistent As Boolean

  ''' <summary>
  ''' Has seven Case members for eight PersistentDataType values; Identification has no case, so
  ''' data of that type carries nothing in typeInfo.
  ''' </summary>
  Private Structure typeInfo_Type
    Private CaseVocabulary As Vocabulary_Type
    Private CasePostalDictionary As PostalDictionary_Type
    Private CaseDocumentModel As DocumentModel_Type
    Private CaseAddressBook As AddressBook_Type
    Private CaseDocumentClassifier As DocumentClassifier_Type
    Private CaseSpecificPassport As SpecificPassport_Type
    Private CasePython As Python_Type

    Private Structure Vocabulary_Type
      Private vocabulary As PersistentVocabulary
    End Structure

    Private Structure PostalDictionary_Type
      Private dictionary As PostalDictionary
    End Structure

    Private Structure DocumentModel_Type
      Private model As DocumentModel
    End Structure

    Private Structure AddressBook_Type
      Private book As AddressBook
    End Structure

    Private Structure DocumentClassifier_Type
      Private classifier As DocumentClassifier
    End Structure

    Private Structure SpecificPassport_Type
      Private specificPassport As SpecificPassport
    End Structure

    Private Structure Python_Type
      Private scriptFilename As String
    End Structure
  End Structure

  Private typeInfo As typeInfo_Type 'only used in Galtarix

  Private configFolder As String 'Used for certain engines

  Private results() As PersistentResult 'Passed in to Galtarix
  Private readyForRecognition As Boolean 'Passed in to Galtarix
  Private edited As Boolean 'Galtarix ouput

  Private parameters As RequestParameters
End Structure

''' <summary>
''' The two cases have the same shape, a words file name plus a VocabItem array, and differ only in
''' which action type selects them.
''' </summary>
Friend Structure PersistentDataAction
  Private Id As String
  Private type As ActionType

  Private Structure typeInfo_Type
    Private CaseAddToVocabulary As AddToVocabulary_Type
    Private CaseRemoveFromVocabulary As RemoveFromVocabulary_Type

    Private Structure AddToVocabulary_Type
      Private fileWords As String
      Private words() As VocabItem
    End Structure

    Private Structure RemoveFromVocabulary_Type
      Private fileWords As String
      Private words() As VocabItem
    End Structure
  End Structure

  Private typeInfo As typeInfo_Type
End Structure

''' <summary>
''' status is an Err value, with two context strings beside it. process_time is unsigned and starts
''' at zero.
''' </summary>
Friend Structure PersistentDataTrainResult
  Private status As Err
  Private statusContext As String
  Private detailedStatusContext As String
  Private results() As PersistentResult
  Private readyForRecognition As Boolean
  Private process_time As UInteger
End Structure

''' <summary>
''' Values run from Vocabulary at 0 to Python at 7. Identification, at 2, has no typeInfo case in
''' PersistentData, so these numbers do not line up with the order of the Case members there.
''' </summary>
Friend Enum PersistentDataType
  Vocabulary
  PostalDictionary
  Identification
  DocumentModel
  AddressBook
  DocumentClassifier
  SpecificPassport
  Python
End Enum

''' <summary>
''' Only DocumentClassifier and DocumentModel have Case members here, holding trained models and a
''' cleaned image; results of other types carry just type and Id.
''' </summary>
Friend Structure PersistentResult
  Private type As PersistentDataType
  Private Id As String
  Private typeInfo As typeInfo_Type

  Private Structure typeInfo_Type
    Private CaseDocumentClassifier As DocumentClassifier_Type
    Private CaseDocumentModel As DocumentModel_Type

    Private Structure DocumentClassifier_Type
      Private trainedModels() As SimpleModelDefinition
    End Structure

    Private Structure DocumentModel_Type
      Private cleanedImage As Image
    End Structure
  End Structure
End Structure

''' <summary>
''' type picks among a VocabItem array, a file name with its encoding, and a single string of names.
''' The fields outside typeInfo exist for every case.
''' </summary>
Friend Structure PersistentVocabulary
  Private type As PersistentVocabularyType
  Private coeffsFileName As String
  Private writeType As WriteType
  Private handwritingStyle As HandwritingStyle
  Private country As Country
  Private aliases As Boolean
  Private typeInfo As typeInfo_Type
  Private extendedAliases As Boolean

  Private Structure typeInfo_Type
    Private CaseSimple As Simple_Type
    Private CaseFile As File_Type
    Private CaseSingleString As SingleString_Type

    Private Structure Simple_Type
      Private names() As VocabItem
    End Structure

    Private Structure File_Type
      Private encoding As CharactersEncoding
      Private fileName As String
    End Structure

    Private Structure SingleString_Type
      Private names As String
    End Structure
  End Structure
End Structure

''' <summary>
''' Simple is 0, so an unset vocabulary reads as the Simple case with its names array still Nothing.
''' </summary>
Friend Enum PersistentVocabularyType
  Simple
  File
  SingleString
End Enum

''' <summary>
''' Has the same three cases as PersistentVocabulary, plus Persistent, which refers to a vocabulary
''' by vocabularyId instead of carrying words; vocabFormat picks the case.
''' </summary>
Friend Structure PossibleAnswers
  Private vocabFormat As VocabFormat
  Private vocabFormatInfo As vocabFormatInfo_Type
  Private keepAllAnswers As Boolean

  Private Structure vocabFormatInfo_Type
    Private CaseSimple As Simple_Type
    Private CaseFile As File_Type
    Private CaseSingleString As SingleString_Type
    Private CasePersistent As Persistent_Type

    Private Structure Simple_Type
      Private names() As VocabItem
    End Structure

    Private Structure File_Type
      Private encoding As CharactersEncoding
      Private fileName As String
    End Structure

    Private Structure SingleString_Type
      Private words As String
    End Structure

    Private Structure Persistent_Type
      Private vocabularyId As String
    End Structure
  End Structure
End Structure

''' <summary>
''' vendor picks one of four vendorInfo cases. Three of the seven PostalVendor values have no case,
''' so for them only country, dllPath and dataPath hold data.
''' </summary>
Friend Structure PostalDictionary
  Private country As Country
  Private dllPath As String
  Private dataPath As String
  Private vendor As PostalVendor
  Private vendorInfo As vendorInfo_Type

  Private Structure vendorInfo_Type
    Private CaseMediaPost As MediaPost_Type
    Private CaseFirstLogicUS As FirstLogicUS_Type
    Private CaseUSPS As USPS_Type
    Private CaseDeutschePost As DeutschePost_Type

    Private Structure MediaPost_Type
      Private cityZipFilename As String
      Private cityZipStreetFilename As String
      Private houseFilename As String
    End Structure

    Private Structure FirstLogicUS_Type
      Private pathDLL As String
      Private cityZipStateFilename As String
      Private zipStreetFilename As String
    End Structure

    ''' <summary>
    ''' Has the same five fields as the case that follows it, but is a distinct type, so a value
    ''' cannot be assigned across the two without copying field by field.
    ''' </summary>
    Private Structure USPS_Type
      Private serverName As String
      Private userName As String
      Private password As String
      Private databaseName As String
      Private SQLServer As SQLServer
    End Structure

    Private Structure DeutschePost_Type
      Private serverName As String
      Private userName As String
      Private password As String
      Private databaseName As String
      Private SQLServer As SQLServer
    End Structure
  End Structure
End Structure

''' <summary>
''' Seven values numbered 0 to 6; only the first four have a matching case in PostalDictionary.
''' </summary>
Friend Enum PostalVendor
  MediaPost
  FirstLogicUS
  USPS
  DeutschePost
  SynaxioFR
  AVINC
  Custom
End Enum

''' <summary>
''' The type and member names are plain strings, so nothing here checks that they exist.
''' </summary>
Friend Structure NodeVisibility
  Private type As String
  Private member As String
  Private value As Boolean
End Structure

''' <summary>
''' Carried inside the Initialize case of MessageMap; its array stays Nothing until set.
''' </summary>
Friend Structure MessageMapInitializeParam
  Private nodeVisibility() As NodeVisibility
End Structure

''' <summary>
''' Eight values numbered 0 to 7, with ReadyToBeInitialized first; only Initialize, Load and Save
''' have data cases in MessageMap.
''' </summary>
Friend Enum MessageType
  ReadyToBeInitialized
  Initialize
  ReadyToReceiveData
  Load
  Save
  NotifyReset
  Close
  StopChild
End Enum

''' <summary>
''' Load and Save each embed a whole MaskTable by value. Copying a MessageMap therefore duplicates
''' the tables' scalar fields, such as the product strings, while sharing their arrays.
''' </summary>
Friend Structure MessageMap
  Private messageType As MessageType
  Private recursive As Boolean
  Private messageTypeInfo As messageTypeInfo_Type

  Private Structure messageTypeInfo_Type
    Private CaseInitialize As Initialize_Type
    Private CaseLoad As Load_Type
    Private CaseSave As Save_Type

    Private Structure Initialize_Type
      Private EngineFolder As String 'Passed in to Galtarix engine (used only for certain engines (Chinese, Kanji)
      Private altA2iARCPg As String 'Passed in to Galtarix engine
      Private dongleServer As String 'Passed into Galtarix engine
      Private disableInput As Boolean ' Used only for unittest
      Private helpFile As String 'Passed in to Galtarix engine
      Private messageMapInitializeParam As MessageMapInitializeParam
    End Structure

    Private Structure Load_Type
      Private TBL As MaskTable
      Private tblPath As String
      Private objectPath As String ' Used by tools to put objects in Locator project file
    End Structure

    Private Structure Save_Type
      Private TBL As MaskTable
    End Structure
  End Structure

End Structure

''' <summary>
''' High is 0, so an unset priority reads as High, not Normal, which is 2.
''' </summary>
Friend Enum PriorityType
  High
  Idle
  Normal
  RealTime
End Enum

''' <summary>
''' MaximizeSpeed is 0, so it is the value of an unset field.
''' </summary>
Friend Enum Optimisation
  MaximizeSpeed
  MaximizeAccuracy
  OptimizeBinarization
End Enum

''' <summary>
''' String is bracketed because it is a keyword; it is the only value, 0.
''' </summary>
Friend Enum RequestDictionaryType
  [String]
End Enum

''' <summary>
''' With only one dictionary type, the single case holds a key array that is Nothing until set.
''' </summary>
Friend Structure RequestDictionary
  Private dictionaryType As RequestDictionaryType
  Private dictionaryTypeInfo As dictionaryTypeInfo_Type

  Private Structure dictionaryTypeInfo_Type
    Private CaseString As String_Type

    Private Structure String_Type
      Private key() As String
    End Structure
  End Structure
End Structure

''' <summary>
''' typeInfo has twenty-three Case members, all stored at once. Thirteen embed a full Input and four
''' embed a PersistentData by value, so one RequestInput holds thirteen separate Input copies, and
''' filling one leaves the others untouched.
''' </summary>
Friend Structure RequestInput
  Private type As RequestType
  Private typeInfo As typeInfo_Type

  Private Structure typeInfo_Type
    Private CaseICR As ICR_Type
    Private CasePersistentDataLoad As PersistentDataLoad_Type
    Private CaseIsPersistentLoaded As IsPersistentLoaded_Type
    Private CasePersistentDataFree As PersistentDataFree_Type
    Private CasePersistentDataTrain As PersistentDataTrain_Type
    Private CasePDALoad As PDALoad_Type
    Private CaseLogEvent As LogEvent_Type
    Private CaseInitDongleServer As InitDongleServer_Type
    Private CaseTerminateProcess As TerminateProcess_Type
    Private CasePagePreClassif As PagePreClassif_Type
    Private CasePageClassifierTraining As PageClassifierTraining_Type
    Private CasePageClassifyAndExtract As PageClassifyAndExtract_Type
    Private CasePageMultiClassifyFromIRDB As PageMultiClassifyFromIRDB_Type
    Private CasePageConsolidatedExtraction As PageConsolidatedExtraction_Type
    Private CasePagePreClassifFromIRDB As PagePreClassifFromIRDB_Type
    Private CaseCollectionPreClassif As CollectionPreClassif_Type
    Private CaseCollectionPreClassifFromIRDB As CollectionPreClassifFromIRDB_Type
    Private CaseCollectionClassifierTraining As CollectionClassifierTraining_Type
    Private CaseCollectionClassifyAndExtract As CollectionClassifyAndExtract_Type
    Private CaseCollectionMultiClassifyFromIRDB As CollectionMultiClassifyFromIRDB_Type
    Private CaseAutoDefinePreClassif As AutoDefinePreClassif_Type
    Private CaseAutoDefineClassifierTraining As AutoDefineClassifierTraining_Type
    Private CaseAutoDefineClassifyAndExtract As AutoDefineClassifyAndExtract_Type

    Private Structure ICR_Type
      Private input As Input
    End Structure

    Private Structure PersistentDataLoad_Type
      Private data As PersistentData
    End Structure

    Private Structure IsPersistentLoaded_Type
      Private id As String
    End Structure

    Private Structure PersistentDataFree_Type
      Private id As String
    End Structure

    Private Structure PersistentDataTrain_Type
      Private data As PersistentData
    End Structure

    Private Structure PDALoad_Type
      Private data As PersistentDataAction
    End Structure

    Private Structure LogEvent_Type
      Private flagLogEvent As Boolean
    End Structure

    Private Structure InitDongleServer_Type
      Private dongleServers() As DongleServer
    End Structure

    Private Structure TerminateProcess_Type
      Private status As Err
    End Structure

    Private Structure PagePreClassif_Type
      Private input As Input
    End Structure

    ''' <summary>
    ''' Only Clustering has extra data, NbClusters, which is unsigned and zero by default.
    ''' </summary>
    Private Structure PageClassifierTraining_Type
      Private data As PersistentData
      Private trainingAlgo As TrainingAlgo
      Private trainingAlgoInfo As trainingAlgoInfo_Type

      Private Structure trainingAlgoInfo_Type
        Private CaseClustering As Clustering_Type

        Private Structure Clustering_Type
          Private NbClusters As UInteger
        End Structure
      End Structure
    End Structure

    Private Structure PageClassifyAndExtract_Type
      Private input As Input
      Private mustExtract As Boolean
      Private transcriptionSource As TranscriptionSource
      Private classifyAlgo As ClassifyAlgo
    End Structure

    Private Structure PageMultiClassifyFromIRDB_Type
      Private input As Input
      Private classifyAlgo As ClassifyAlgo
    End Structure

    Private Structure PageConsolidatedExtraction_Type
      Private input As Input
    End Structure

    Private Structure PagePreClassifFromIRDB_Type
      Private input As Input
    End Structure

    Private Structure CollectionPreClassif_Type
      Private input As Input
    End Structure

    Private Structure CollectionPreClassifFromIRDB_Type
      Private input As Input
    End Structure

    ''' <summary>
    ''' Has the same shape as PageClassifierTraining_Type but is a separate nested type, so values
    ''' cannot be assigned between the two directly.
    ''' </summary>
    Private Structure CollectionClassifierTraining_Type
      Private data As PersistentData
      Private trainingAlgo As TrainingAlgo
      Private trainingAlgoInfo As trainingAlgoInfo_Type

      Private Structure trainingAlgoInfo_Type
        Private CaseClustering As Clustering_Type

        Private Structure Clustering_Type
          Private NbClusters As UInteger
        End Structure
      End Structure
    End Structure

    ''' <summary>
    ''' Has the same fields as PageClassifyAndExtract_Type, but is a separate type, so values must
    ''' be copied field by field.
    ''' </summary>
    Private Structure CollectionClassifyAndExtract_Type
      Private input As Input
      Private mustExtract As Boolean
      Private transcriptionSource As TranscriptionSource
      Private classifyAlgo As ClassifyAlgo
    End Structure

    Private Structure CollectionMultiClassifyFromIRDB_Type
      Private input As Input
      Private classifyAlgo As ClassifyAlgo
    End Structure

    Private Structure AutoDefinePreClassif_Type
      Private input As Input
    End Structure

    Private Structure AutoDefineClassifierTraining_Type
      Private input As Input
    End Structure

    Private Structure AutoDefineClassifyAndExtract_Type
      Private input As Input
    End Structure
  End Structure
End Structure

#Region "OCR"

''' <summary>
''' Standard is 0, the value of an unset field.
''' </summary>
Friend Enum OCREngineType
  Standard
  OCR1
End Enum

#End Region

#Region "LAR"

''' <summary>
''' Tiff is 0 here but 1 in InputFormat, so casting OutputFormat.Tiff to InputFormat yields Byte
''' instead of Tiff.
''' </summary>
Friend Enum OutputFormat
  Tiff
  Bmp
  Jpeg
End Enum

#End Region

#Region "Markers"

''' <summary>
''' The explicit Integer matches the default underlying type. Values run from TopLeft at 0 to Marker
''' at 8, and Marker is the only value that names neither a corner nor a side.
''' </summary>
Friend Enum Origin As Integer
  TopLeft
  BotLeft
  TopRight
  BotRight
  Top
  Bottom
  Left
  Right
  Marker
End Enum

''' <summary>
''' LeftRight is 0, so an unset orientation reads as LeftRight.
''' </summary>
Friend Enum Orientation
  LeftRight
  TopDown
  RightLeft
  BottomUp
End Enum

#End Region

#Region "Document classifier"
''' <summary>
''' ClassifyAndProcess is 0, so an unset value reads as ClassifyAndProcess rather than either
''' single-step value.
''' </summary>
Friend Enum PageProcess
  ClassifyAndProcess
  ClassifyOnly
  ProcessOnly
End Enum

#End Region

End Namespace
