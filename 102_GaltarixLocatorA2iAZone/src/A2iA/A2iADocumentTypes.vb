' Enumerations for the A2iA image, request and result structures: where an image comes from, a
' long list of error codes, per-field decisions, document, field and identity document kinds,
' orientations and smaller option sets. No member has an explicit value, so each takes its
' position from 0 in declaration order. A field of one of these types that is never assigned
' therefore reads as the first member. Several of them are field types in the structures of
' A2iADocumentTypesXX.vb.
Imports System.Windows.Forms
Imports Galtarix.Locator
Imports Galtarix.Locator.A2iAZone.A2iA

Namespace A2iA

	''' <summary>
	''' The three members, 0 to 2, share their names with the three Case fields of
	''' Image.imageSourceTypeInfo_Type. Those fields carry, in the same order, a file name, a byte
	''' buffer, or a shared-memory name with a size and an offset.
	''' </summary>
	Friend Enum ImageSourceType
		File
		Memory
		SharedMemory
	End Enum

	''' <summary>
	''' Members run from BadVersion = 0 to BadVocabulary = 154 in declaration order. For example,
	''' Exception = 14, Memory = 15, Unknown = 30, Fail = 64 and NotOk = 101. Inserting or
	''' reordering a member renumbers every member after it.
	''' </summary>
	Friend Enum Err
		BadVersion
		BadPlatform
		BadType
		BadParameters
		BadIdentifier
		Limits
		BadValue
		OneSessionOnly
		SingleRequestOnly
		UninitializedSpecifications
		Comm
		CreateProcess
		NoRequest
		NoAnsw
		Exception
		Memory
		NoProcess
		CreateThread
		BadImageFormat
		BadValue_TransportModel
		BadValue_Resolution
		BadValue_DocumentType
		BadValue_Country
		BadValue_Currency
		Dongle
		Brake
		BadValue_LevelCount
		Load
		Dump
		BadArrays
		Unknown
		OncePerProcess
		Kill
		NoValue_ImageDimensions
		BadValue_Origin
		SuspendThread
		BadValue_Orientation
		BadValue_FieldType
		BadValue_WriteType
		BadValue_FontType
		BadValue_KeyType
		DifferentKeyType
		BadValue_Unit
		OpenFile
		BadParameterFiles
		BadValue_InputFormat
		BadValue_ImageSourceType
		BadValue_ImageSize
		BadValue_currencySignLocator
		BadRegex
		Duplicate
		BadValue_ImageOrientation
		BabValue_ImageCleanStrip
		BadValue_CleanZoneType
		BadValue_CharacterFieldType
		BadValue_InvalidFieldLength
		BadValue_OperatorType
		OperandNotDefined
		RecursiveOperator
		BadValue_InternalProcessing
		BadNumberOfOperands
		BadType_Operand
		BadFieldId
		BadValue_Optimisation
		Fail
		No_Vocabulary
		BadNumberOfLocationRules
		DuplicateIds
		BadValue_MarkerType
		BadValue_LocationRuleType
		BadValue_HandwritingStyle
		UnexpectedVocabulary
		BadMarkerInLocationRule
		BadPersistentDataType
		BadValue_AcceptPostDated
		BadValue_SpaceDetection
		BadValue_FieldImageQuality
		BadValue_PrintedOCRType
		BadVocabulary_Cursive
		BadVocabulary_Printed
		BadValue_NumberOfWords
		BadIdentification
		Obsolete
		WrongDLLPath
		PostalDictionaryNotFound
		PostalDictionaryLoadError
		HWWordVerificationNotImpl
		NotAvailable_RLMC
		BadActionType
		InvalidRegularExpression
		BadValue_PayeeNameLines
		NoAddressBookFormat
		NoPostalDictionary
		NoAddressBook
		WrongAddressBook
		OnlyOneWord
		RAD_Mismatch
		OnlyAmountsInMoneyOrders
		PersistentNotReady
		PostalDictionaryOutOfDate
		RAD_BadVersion
		NotOk
		NoStatus
		Initializing
		InitializingDongle
		InitializingPersistent
		DestrConnection
		ComServer
		BusySocket
		NoServer
		UnknownServer
		CreateSocket
		BindSocket
		SelectSocket
		ReceiveData
		CloseServer
		TimeoutRecvData
		TimeoutConnect
		TimeoutRequest
		SetupDistPort
		BadNet
		AccessDenied
		BadVersionNW
		BadParameterFilesNW
		MemoryNW
		WrongProtocol
		BadEventLog
		DongleGlobal
		ChannelTimeout
		BadValue_CBills
		BadValue_LarCallPolicy
		BadValue_LarCallThreshold
		NotAvailable_PrintedLAR
		NotAvailable_HWLAR
		NotAvailable_CheckDate
		NotAvailable_CheckAddress
		NotAvailable_CheckPayeeName
		NotAvailable_CheckSignature
		NotAvailable_CheckCodeline
		NotAvailable_CheckNumber
		NotAvailable_CheckMemoline
		NotAvailable_FontTypeAutoDetect
		NotAvailable_ImageQuality
		NotAvailable_CheckPayeeAddress
		NotAvailable
		WriteFile
		WrongKeyType
		KeyNotFound
		TableDef_NotEmpty
		A2iARCPgNotFound
		PageOutOfRange
		BadValue_WritingPeriod
		CustomAddress_SemanticError
		Database
		BadVocabulary
	End Enum

	''' <summary>
	''' Handwritten is 0 and NotFound is 3. A decision field that is never set, such as
	''' FieldOutput.decision or the decision members of FieldsResultLocation, therefore reads as
	''' Handwritten.
	''' </summary>
	Friend Enum FieldDecision
		Handwritten
		Printed
		Empty
		NotFound
	End Enum

	Friend Enum DocumentType
		Check
		Custom
		SingleField
		DepositTicket
		NoProcess
		DongleQuery
		AutoDefine
		CheckStockTrain
		CheckStockTest
		Specific
		Transaction
	End Enum

	Friend Enum IQAOptimisation
		MaximizeSpeed
		MaximizeAccuracy
	End Enum

	Friend Enum IdentityDocumentType
		IdentityCardFront
		Passport
		Visa
		ResidencePermit
	End Enum

	Friend Enum Gender
		Female
		Male
	End Enum

	''' <summary>
	''' Yes is 0, No is 1 and BestGuess is 2, so an unset value reads as Yes.
	''' </summary>
	Friend Enum EndorsementCleaning
		Yes
		No
		BestGuess
	End Enum

	''' <summary>
	''' Values 0 to 3 name a horizontal direction first and values 4 to 7 a vertical direction
	''' first. LeftRight_TopBottom, value 0, is what an unset Image.imageOrientation holds.
	''' </summary>
	Friend Enum ImageOrientation
		LeftRight_TopBottom
		RightLeft_TopBottom
		RightLeft_BottomTop
		LeftRight_BottomTop
		TopBottom_LeftRight
		TopBottom_RightLeft
		BottomTop_RightLeft
		BottomTop_LeftRight
	End Enum

	Friend Enum ImageQuality
		Standard
		NoNoise
	End Enum

	''' <summary>
	''' There are 16 members, from Amount = 0 to Barcode = 15, and Date is in brackets because it is
	''' a Visual Basic keyword. FieldOutput has a Case field for every member, but FieldInput has
	''' none for Address, ZIP, PhoneNumber, CreditCardNumber or Time.
	''' </summary>
	Friend Enum FieldType
		Amount
		Characters
		CheckBox
		HWDetecting
		Word
		[Date]
		Address
		LitteralAmount
		CustomAddress
		ZIP
		PhoneNumber
		RIB
		CreditCardNumber
		SocialSecurityNumber
		Time
		Barcode
	End Enum

	Friend Enum HandwritingStyle
		SeparatedProportional
		SeparatedFixed
		HandPrinted
		Cursive
		Regular
	End Enum

	Friend Enum DocumentClassifierType
		StructuredDocs
		AllDocs
	End Enum

End Namespace
