' Declares the value types and enumerations that describe recognition requests and their results:
' request kinds, per-request outputs, word and vocabulary settings, transaction items,
' document-specific inputs and outputs, and scanner model choices. The file holds no logic, and
' every structure keeps its fields Private and declares no members. Several structures pair an
' enum field with a nested *_Type structure whose Case-prefixed fields are named after that enum's
' members, so the Case field tied to an instance is found by matching names. These are Visual
' Basic structures, not unions, so every Case field is stored at once and copying an instance
' copies all of them, while array fields copy only their references. New instances are
' zero-filled: numbers are 0, Booleans False, strings and arrays Nothing, and each enum field
' holds its first member.
Namespace A2iA

    ''' <summary>
    ''' The status fields at this level exist for every request type, and the Case field in typeInfo
    ''' whose name matches type carries the type-specific part; for example, type = ICRStatus (value
    ''' 9) goes with CaseICRStatus, holding a Single progress value and its text.
    ''' </summary>
    Structure RequestOutput
        Private type As RequestType
        Private typeInfo As typeInfo_Type
        Private status As Err
        Private statusContext As String
        Private detailedStatusContext As String

        ''' <summary>
        ''' Holds 24 Case fields for the 26 RequestType members: PersistentDataFreeAll and
        ''' TerminateProcess have none, so those types carry only the outer status fields. Field
        ''' order here does not follow the enum (LogEvent comes before InitDongleServer here, after
        ''' it in the enum), so cases match by name, not position.
        ''' </summary>
        Private Structure typeInfo_Type
            Private CaseICR As ICR_Type
            Private CasePersistentDataLoad As PersistentDataLoad_Type
            Private CasePersistentDataFree As PersistentDataFree_Type
            Private CasePersistentDataTrain As PersistentDataTrain_Type
            Private CasePDALoad As PDALoad_Type
            Private CaseLogEvent As LogEvent_Type
            Private CaseInitDongleServer As InitDongleServer_Type
            Private CaseICRStatus As ICRStatus_Type
            Private CaseIsAlive As IsAlive_Type
            Private CaseIsPersistentLoaded As IsPersistentLoaded_Type
            Private CasePagePreClassif As PagePreClassif_Type
            Private CasePageClassifierTraining As PageClassifierTraining_Type
            Private CasePageClassifyAndExtract As PageClassifyAndExtract_Type
            Private CasePageMultiClassifyFromIRDB As PageMultiClassifyFromIRDB_Type
            Private CasePageConsolidatedExtraction As PageConsolidatedExtraction_Type
            Private CasePagePreClassifFromIRDB As PagePreClassifFromIRDB_Type
            Private CaseCollectionPreClassif As CollectionPreClassif_Type
            Private CaseCollectionPreClassifFromIRDB As CollectionPreClassifFromIRDB_Type
            Private CaseCollectionClassifierTraining As CollectionClassifierTraining_Type
            Private CaseCollectionMultiClassifyFromIRDB As CollectionMultiClassifyFromIRDB_Type
            Private CaseCollectionClassifyAndExtract As CollectionClassifyAndExtract_Type
            Private CaseAutoDefinePreClassif As AutoDefinePreClassif_Type
            Private CaseAutoDefineClassifierTraining As AutoDefineClassifierTraining_Type
            Private CaseAutoDefineClassifyAndExtract As AutoDefineClassifyAndExtract_Type

            ''' <summary>
            ''' Only the Page and Collection classifier-training cases hold a
            ''' PersistentDataTrainResult; AutoDefineClassifierTraining_Type holds an Output, like
            ''' the other Page, Collection, AutoDefine and ICR cases.
            ''' </summary>
            Private Structure CollectionClassifierTraining_Type
                Private output As PersistentDataTrainResult
            End Structure
            Private Structure CollectionClassifyAndExtract_Type
                Private output As Output
            End Structure
            Private Structure CollectionMultiClassifyFromIRDB_Type
                Private output As Output
            End Structure
            Private Structure CollectionPreClassif_Type
                Private output As Output
            End Structure
            Private Structure ICR_Type
                Private output As Output
            End Structure
            Private Structure AutoDefineClassifierTraining_Type
                Private output As Output
            End Structure
            Private Structure AutoDefineClassifyAndExtract_Type
                Private output As Output
            End Structure
            Private Structure AutoDefinePreClassif_Type
                Private output As Output
            End Structure
            Private Structure CollectionPreClassifFromIRDB_Type
                Private output As Output
            End Structure
            ''' <summary>
            ''' progressStatus is a Single with no range kept here, and progressStatusDesc is
            ''' Nothing until assigned.
            ''' </summary>
            Private Structure ICRStatus_Type
                Private progressStatus As Single
                Private progressStatusDesc As String
            End Structure
            ''' <summary>
            ''' Repeats the outer status and statusContext pair, so a request of this type has two
            ''' such pairs in separate storage that this code does not keep in step.
            ''' </summary>
            Private Structure InitDongleServer_Type
                Private status As Err
                Private statusContext As String
            End Structure
            Private Structure IsAlive_Type
                Private alive As Boolean
            End Structure
            Private Structure IsPersistentLoaded_Type
                Private isPersistentLoaded As Boolean
            End Structure
            Private Structure LogEvent_Type
                Private flagLogEvent As Boolean
            End Structure
            Private Structure PDALoad_Type
                Private status As Err
            End Structure
            Private Structure PageClassifierTraining_Type
                Private output As PersistentDataTrainResult
            End Structure
            Private Structure PageClassifyAndExtract_Type
                Private output As Output
            End Structure
            Private Structure PageConsolidatedExtraction_Type
                Private output As Output
            End Structure
            Private Structure PageMultiClassifyFromIRDB_Type
                Private output As Output
            End Structure
            Private Structure PagePreClassifFromIRDB_Type
                Private output As Output
            End Structure
            Private Structure PagePreClassif_Type
                Private output As Output
            End Structure
            Private Structure PersistentDataFree_Type
                Private status As Err
            End Structure
            ''' <summary>
            ''' Mirrors all three outer status fields, again as separate copies.
            ''' </summary>
            Private Structure PersistentDataLoad_Type
                Private status As Err
                Private statusContext As String
                Private detailedStatusContext As String
            End Structure
            ''' <summary>
            ''' Named result rather than output, unlike the training cases above that hold the same
            ''' type.
            ''' </summary>
            Private Structure PersistentDataTrain_Type
                Private result As PersistentDataTrainResult
            End Structure
        End Structure
    End Structure

    Structure RequestParameters
        Private keys As RequestDictionary
    End Structure

    ''' <summary>
    ''' Five independent Boolean switches, all False in a default instance.
    ''' </summary>
    Structure VerboseDetails
        Private preprocessedImage As Boolean
        Private extractedImages As Boolean
        Private characterResults As Boolean
        Private wordResults As Boolean
        Private originalWords As Boolean
    End Structure

    ''' <summary>
    ''' Members take implicit values 0 through 25 in declaration order, so ICR is 0 and the default,
    ''' PagePreClassif is 12 and AutoDefineClassifyAndExtract is 25. Inserting a member anywhere but
    ''' the end shifts every later value, which matters wherever these values are stored or
    ''' exchanged as integers.
    ''' </summary>
    Enum RequestType
        ICR
        PersistentDataLoad
        PersistentDataFree
        PersistentDataFreeAll
        PersistentDataTrain
        PDALoad
        InitDongleServer
        LogEvent
        TerminateProcess
        ICRStatus
        IsAlive
        IsPersistentLoaded
        PagePreClassif
        PageClassifierTraining
        PageClassifyAndExtract
        PageMultiClassifyFromIRDB
        PageConsolidatedExtraction
        PagePreClassifFromIRDB
        CollectionPreClassif
        CollectionPreClassifFromIRDB
        CollectionClassifierTraining
        CollectionClassifyAndExtract
        CollectionMultiClassifyFromIRDB
        AutoDefinePreClassif
        AutoDefineClassifierTraining
        AutoDefineClassifyAndExtract
    End Enum

    ''' <summary>
    ''' Three members valued 0 to 2, and the first is the default.
    ''' </summary>
    Enum SQLServer
        MSSQL
        MySQL
        A2iA
    End Enum

    ''' <summary>
    ''' Confidence is a Single here, while StringScoreLocation and the *Score types rate results
    ''' with an unsigned integer score, so the two kinds of rating carry different types.
    ''' </summary>
    Structure StringProb
        Private reco As String
        Private confidence As Single
    End Structure

    ''' <summary>
    ''' Adds an accepted flag and a CleanedImageResult to the reco-and-score pair.
    ''' </summary>
    Structure StringScoreLocation
        Private reco As String
        Private score As UInt32
        Private accepted As Boolean
        Private extractedImage As CleanedImageResult
    End Structure

    Enum SubValueType
        FirstName
        LastName
        MiddleInitial
        Suffix
        Civility
        Name
        City
        State
        Zip
        Street
        HouseNumber
        StreetAddress
        CityState
        CityZip
        CityStateZip
        PostalAddress
    End Enum

    ''' <summary>
    ''' Has one member, IRDB with value 0, so every default TranscriptionSource is IRDB.
    ''' </summary>
    Enum TranscriptionSource
        IRDB
    End Enum

    ''' <summary>
    ''' Hour, minute and second are separate UInt32 fields with no range kept here; a default Time
    ''' is 0, 0, 0, and nothing here stops, for example, minute = 75.
    ''' </summary>
    Structure Time
        Private hour As UInt32
        Private minute As UInt32
        Private second As UInt32
    End Structure

    Structure TimeProb
        Private reco As Time
        Private prob As Single
    End Structure

    ''' <summary>
    ''' The prob array is Nothing in a new instance, not empty, so code reading it must allow for
    ''' Nothing.
    ''' </summary>
    Structure TimeResult
        Private result As TimeScore
        Private prob As TimeProb()
    End Structure

    Structure TimeScore
        Private reco As Time
        Private score As UInt32
    End Structure

    ''' <summary>
    ''' SearchByTemplate (0) is the default, and AutoDefine is 3.
    ''' </summary>
    Enum TrainingAlgo
        SearchByTemplate
        ActiveLearning
        Clustering
        AutoDefine
    End Enum

    ''' <summary>
    ''' threshold sits beside the useExplicitThreshold flag, and a default instance has the flag
    ''' False and threshold 0. Sum is a single TransactionItem while terms is an array, Nothing
    ''' until assigned.
    ''' </summary>
    Structure TransactionInput
        Private deactivateAutobalancing As Boolean
        Private useExplicitThreshold As Boolean
        Private threshold As UInt32
        Private Sum As TransactionItem
        Private terms As TransactionItem()
    End Structure

    ''' <summary>
    ''' outputBuffer is a Byte array, so copying a TransactionItem copies the reference and both
    ''' copies share the same bytes.
    ''' </summary>
    Structure TransactionItem
        Private outputBuffer As Byte()
        Private fieldId As String
    End Structure

    ''' <summary>
    ''' Unlike TransactionInput, Sum here is an array of Output rather than a single item; both
    ''' arrays are Nothing in a new instance.
    ''' </summary>
    Structure TransactionOutput
        Private terms As Output()
        Private Sum As Output()
        Private score As UInt32
    End Structure

    ''' <summary>
    ''' Four unsigned values, all 0 by default; UInt32 rules out negative sizes or offsets.
    ''' </summary>
    Structure StreakValues
        Private streakMinPixelHeight As UInt32
        Private streakMinPixelWidth As UInt32
        Private streakPixelOffset As UInt32
        Private streakDarkness As UInt32
    End Structure

    ''' <summary>
    ''' Carries two discriminator pairs: vocabFormat goes with the Case fields of vocabFormatInfo,
    ''' and wordProcess goes with those of wordProcessInfo.
    ''' </summary>
    Structure WordInput
        Private vocabFormat As VocabFormat
        Private vocabFormatInfo As vocabFormatInfo_Type
        Private wordProcess As WordProcess
        Private wordProcessInfo As wordProcessInfo_Type
        Private keepAllAnswers As Boolean

        Private verification As Boolean

        Private aliases As Boolean
        Private charactersType As CharacterFieldType
        Private alphabet As Alphabet

        Private coeffsFileName As String

        ''' <summary>
        ''' Has Cases for Simple, File, SingleString and Persistent but none for VocabFormat.None,
        ''' the default (0), so a default WordInput names no vocabulary source.
        ''' </summary>
        Private Structure vocabFormatInfo_Type
            Private CaseSimple As Simple_Type
            Private CaseFile As File_Type
            Private CaseSingleString As SingleString_Type
            Private CasePersistent As Persistent_Type

            Private Structure File_Type
                Private encoding As CharactersEncoding
                Private fileName As String
            End Structure
            Private Structure Persistent_Type
                Private vocabularyId As String
            End Structure
            ''' <summary>
            ''' Lists vocabulary as a VocabItem array, where SingleString_Type keeps all words in
            ''' one String.
            ''' </summary>
            Private Structure Simple_Type
                Private names As VocabItem()
            End Structure
            Private Structure SingleString_Type
                Private words As String
            End Structure

        End Structure

        ''' <summary>
        ''' Only NWordsPerField has a Case; OneWordPerField, the default (0) member of WordProcess,
        ''' has no Case field.
        ''' </summary>
        Private Structure wordProcessInfo_Type
            Private CaseNWordsPerField As NWordsPerField_Type

            ''' <summary>
            ''' Both bounds are UInt32 and default to 0, and nothing here keeps minNumberOfWords at
            ''' or below maxNumberOfWords.
            ''' </summary>
            Private Structure NWordsPerField_Type
                Private maxNumberOfWords As UInt32
                Private minNumberOfWords As UInt32
            End Structure
        End Structure
    End Structure

    Enum WordProcess
        OneWordPerField
        NWordsPerField
    End Enum

    Structure WordProb
        Private words As SingleWord()
        Private prob As Single
    End Structure

    ''' <summary>
    ''' Holds the best WordScore plus a finalList of WordProb alternatives and the word images, and
    ''' both arrays are Nothing until assigned.
    ''' </summary>
    Structure WordResult
        Private result As WordScore
        Private finalList As WordProb()
        Private wordImages As CleanedImageResult()
    End Structure

    Structure WordScore
        Private reco As String
        Private score As UInt32
        Private words As SingleWord()
    End Structure

    ''' <summary>
    ''' itemIndex and imageIndex are unsigned, so 0 is both their default and the first position of
    ''' a zero-based array; an unset index cannot be told from index 0 by value alone.
    ''' </summary>
    Structure SingleWord
        Private reco As String
        Private itemIndex As UInt32
        Private imageIndex As UInt32
        Private originals As DicoWord()
    End Structure

    ''' <summary>
    ''' Has the same three fields as SingleCharacterScore (reco, score, box), but the two are
    ''' distinct types, so one cannot be assigned to the other.
    ''' </summary>
    Structure SingleWordScore
        Private reco As String
        Private score As UInt32
        Private box As Box

    End Structure

    Structure SingleCharacterScore
        Private reco As String
        Private score As UInt32
        Private box As Box
    End Structure

    ''' <summary>
    ''' Yes is 0 and therefore the default, and AutoDetect is 2; ToRecognize below likewise defaults
    ''' to Yes.
    ''' </summary>
    Enum ReverseValue
        Yes
        No
        AutoDetect
    End Enum

    Enum ToRecognize
        Yes
        No
        WithDetection
    End Enum

    ''' <summary>
    ''' Handwritten (0) is the default, not AutoDetect.
    ''' </summary>
    Enum WriteType
        Handwritten
        Printed
        AutoDetect
    End Enum

    Enum WritingPeriod
        Contemporary
        MidNineteenthEarlyTwentieth
    End Enum

    ''' <summary>
    ''' Meters is 0, Millimetres 1, Pixels 2 and Inches 3, so a default Unit is Meters.
    ''' </summary>
    Enum Unit
        Meters
        Millimetres
        Pixels
        Inches
    End Enum

    ''' <summary>
    ''' FourDigits is 0 and the default.
    ''' </summary>
    Enum YearFormat
        FourDigits
        TwoDigits
    End Enum

    Enum US_Check_Kind
        Personal
        Business
    End Enum

    ''' <summary>
    ''' Combines a name, an unsigned index and a ModelImageDefinition array, which is Nothing in a
    ''' new instance.
    ''' </summary>
    Structure SimpleModelDefinition
        Private name As String
        Private index As UInt32

        Private filenames As ModelImageDefinition()
    End Structure

    Structure VocabItem
        Private item As String
    End Structure

    Enum VocabFormat
        None
        Simple
        File
        SingleString
        Persistent
    End Enum
    '############################################################################
    'Specific dictionaries
    '############################################################################

    Structure SpecificPassport
        Private book As AddressBook
    End Structure

    ''' <summary>
    ''' Pairs subType with subTypeInfo, whose five Case fields cover every SpecificDocumentSubType
    ''' member; a default instance has subType RIB (0).
    ''' </summary>
    Structure SpecificInput

        Private country As Country
        Private optimisation As Optimisation
        Private subType As SpecificDocumentSubType
        Private subTypeInfo As subTypeInfo_Type

        ''' <summary>
        ''' Case order differs from both the enum and SpecificOutput (AutorisationDePrelevement
        ''' comes first here, RIB first there), so cases correspond by name only.
        ''' </summary>
        Private Structure subTypeInfo_Type
            Private CaseAutorisationDePrelevement As AutorisationDePrelevement_Type
            Private CaseRIB As RIB_Type
            Private CasePassport As Passport_Type
            Private CaseGiro As Giro_Type
            Private CaseBorLcr As BorLcr_Type

            Private Structure Giro_Type
                Private giro As GiroInput
            End Structure
            Private Structure RIB_Type
                Private RIB As RIBInput
                Private IBAN As FeatureInput
                Private address As FeatureInput
                Private postalDictionary As String
            End Structure
            ''' <summary>
            ''' Combines RIB data, four FeatureInput fields, a postal dictionary name and a full
            ''' WordInput for names.
            ''' </summary>
            Private Structure AutorisationDePrelevement_Type
                Private RIB As RIBInput
                Private address As FeatureInput
                Private name As FeatureInput
                Private [date] As FeatureInput
                Private numeroNationalDEmetteur As FeatureInput
                Private postalDictionary As String
                Private nameVocabulary As WordInput
            End Structure
            Private Structure BorLcr_Type
                Private globalEnabling As Boolean
                Private amount As FeatureInput
                Private [date] As FeatureInput
                Private RIB As RIBInput
                Private reference As FeatureInput
            End Structure
            ''' <summary>
            ''' GlobalEnabling sits beside eight FeatureInput fields, one per passport field, and
            ''' BorLcr_Type has the same pattern with globalEnabling.
            ''' </summary>
            Private Structure Passport_Type
                Private persistentPassportId As String
                Private GlobalEnabling As Boolean
                Private Name As FeatureInput
                Private FirstName As FeatureInput
                Private LastName As FeatureInput
                Private Gender As FeatureInput
                Private BirthDate As FeatureInput
                Private PlaceOfBirth As FeatureInput
                Private IssueDate As FeatureInput
                Private ValidUntil As FeatureInput

            End Structure

        End Structure

    End Structure

    Enum SpecificDocumentSubType
        RIB
        Passport
        AutorisationDePrelevement
        Giro
        BorLcr
    End Enum

    ''' <summary>
    ''' Mirrors SpecificInput case by case: each RIBInput becomes a RIBResult, most FeatureInput
    ''' fields become a *ScoreLocation, and address becomes an Address, while the switches,
    ''' dictionary names, persistent id and name vocabulary of the input have no output counterpart.
    ''' </summary>
    Structure SpecificOutput
        Private subType As SpecificDocumentSubType
        Private subTypeInfo As subTypeInfo_Type

        Private Structure subTypeInfo_Type
            Private CaseRIB As RIB_Type
            Private CaseAutorisationDePrelevement As AutorisationDePrelevement_Type
            Private CasePassport As Passport_Type
            Private CaseGiro As Giro_Type
            Private CaseBorLcr As BorLcr_Type

            Private Structure Giro_Type
                Private giro As GiroOutput
            End Structure
            ''' <summary>
            ''' Keeps the address as an Address plus a separate CleanedImageResult, where
            ''' AutorisationDePrelevement_Type keeps only the Address.
            ''' </summary>
            Private Structure RIB_Type
                Private RIB As RIBResult
                Private IBAN As StringScoreLocation
                Private address As Address
                Private addressLocation As CleanedImageResult

            End Structure
            Private Structure AutorisationDePrelevement_Type
                Private RIB As RIBResult
                Private address As Address
                Private [date] As DateScoreLocation
                Private NumeroNationalDEmetteur As StringScoreLocation
                Private name As StringScoreLocation
            End Structure
            Private Structure BorLcr_Type
                Private amount As AmountScoreLocation
                Private [date] As DateScoreLocation
                Private RIB As RIBResult
                Private reference As StringScoreLocation
            End Structure
            ''' <summary>
            ''' Gender uses GenderScoreLocation and the three dates use DateScoreLocation, while the
            ''' other four fields are StringScoreLocation.
            ''' </summary>
            Private Structure Passport_Type
                Private Name As StringScoreLocation
                Private FirstName As StringScoreLocation
                Private LastName As StringScoreLocation
                Private Gender As GenderScoreLocation
                Private BirthDate As DateScoreLocation
                Private PlaceOfBirth As StringScoreLocation
                Private IssueDate As DateScoreLocation
                Private ValidUntil As DateScoreLocation


            End Structure

        End Structure

    End Structure

    ''' <summary>
    ''' Fourteen members valued 0 through 13; Generic is 0 and the default.
    ''' </summary>
    Enum TransportModel
        Generic
        Unisys_DP500
        NCR_7780
        BANCTEC
        SEAC
        JMD
        CTS_ATHIC
        CTS_A2IA
        BANCTEC_UT
        PANINI_S1
        VIPS
        Diebold
        Standard_Register
        Brazil_Special
    End Enum

End Namespace
