' Value structures that describe an A2iA recognition request and its results: how an image is
' supplied and preprocessed, how each field is located and typed, what comes back per field, and
' the image-quality thresholds beside the measurements and flags that share their names. Every
' member is a private field, so each type is plain data with no behaviour of its own. Structures
' nest by value: Image inside DocumentModel, ImagePreprocessing inside
' DocumentClassifierParameters and DocumentModel, FieldInfo inside FieldInput, and FieldInput
' inside FieldOutput. Assigning an outer value therefore copies the inner ones too, while arrays
' and strings inside still refer to the same objects. The CaseX fields of each nested info type
' all exist side by side rather than overlapping.
Imports System.Windows.Forms
Imports Galtarix.Locator
Imports Galtarix.Locator.A2iAZone.A2iA

Namespace A2iA


#Region "Image definition"


	''' <summary>
	''' Holds an array of per-character scores plus one overall unsigned score that starts at 0.
	''' FieldOutput keeps an array of these, and FieldsCharacterResults keeps two arrays of them,
	''' one for payeeName and one for codeline.
	''' </summary>
	Friend Structure DetailedCharacterResults
		Private characters As SingleCharacterScore()
		Private score As UInteger
	End Structure

	Friend Structure DetailedWordResults
		Private words As SingleWordScore()
	End Structure

	''' <summary>
	''' Both strings and both arrays are Nothing in a new value. intermediateResults has the same
	''' element type, CustomOutput, as DevOutput.results.
	''' </summary>
	Friend Structure DevInput
		Private gaFile As String
		Private pythonFile As String
		Private input As CustomInput()
		Private intermediateResults As CustomOutput()
	End Structure

	Friend Structure DevOutput
		Private results As CustomOutput()
	End Structure

	Friend Structure DicoWord
		Private word As String
		Private index As UInteger
	End Structure


	''' <summary>
	''' models is an array of ModelDefinition, while reject is a single ModelDefinition held apart
	''' from it. classificationThreshold is unsigned, so it cannot go below 0. The three IRDB
	''' strings are separate members that start as Nothing.
	''' </summary>
	Friend Structure DocumentClassifier
		Private documentClassifierType As DocumentClassifierType
		Private parameters As DocumentClassifierParameters
		Private models As ModelDefinition()
		Private reject As ModelDefinition
		Private classificationThreshold As UInteger
		Private importedRAD As [Boolean]
		Private IRDBRun As String
		Private IRDBBuild As String
		Private IRDBTemp As String
	End Structure

	''' <summary>
	''' Combines an ImagePreprocessing value declared in this file with a KeyDefinition. Both travel
	''' by value with the enclosing DocumentClassifier.
	''' </summary>
	Friend Structure DocumentClassifierParameters
		Private preprocessing As ImagePreprocessing
		Private preprocessingAndExtraction As KeyDefinition
	End Structure

	''' <summary>
	''' Image here resolves to the Image structure of this namespace, because names in the
	''' containing namespace are found before imported ones. modelImage and every element of
	''' sampleImages therefore carry their own orientation, format, source and resolution fields.
	''' </summary>
	Friend Structure DocumentModel
		Private parameterFile As String
		Private modelImage As Image
		Private modelFolder As String
		Private sampleImages As Image()
		Private imagePreprocessing As ImagePreprocessing
		Private useGuideMarks As [Boolean]
	End Structure

	''' <summary>
	''' Five unsigned counters that all start at 0; being UInteger, none of them can hold a negative
	''' value.
	''' </summary>
	Friend Structure DongleQueryOutput
		Private DocsHour As UInteger
		Private DocsRemaining As UInteger
		Private DocsUsed As UInteger
		Private DaysRemaining As UInteger
		Private DaysUsed As UInteger
	End Structure

	Friend Structure DongleServer
		Private name As String
	End Structure

	''' <summary>
	''' An on/off switch with an unsigned threshold. GiroInput uses one for each of its five
	''' features: amount, date, beneficiaryAccount, originatorAccount and communication. GiroOutput
	''' has a result member of the same name for each of those five.
	''' </summary>
	Friend Structure FeatureInput
		Private enable As [Boolean]
		Private threshold As UInteger
	End Structure


	''' <summary>
	''' Every Boolean here starts False, and every enumeration starts at its first member. For
	''' example, fieldImageQuality starts at ImageQuality.Standard and handwritingStyle at
	''' HandwritingStyle.SeparatedProportional. maxChar and minChar are unsigned, so both start at
	''' 0.
	''' </summary>
	Friend Structure FieldInfo
		Private country As Country
		Private writeType As WriteType
		Private handwritingStyle As HandwritingStyle
		Private writingPeriod As WritingPeriod
		Private printedOCRType As PrintedOCRType
		Private defineFontSize As DefineFontSize
		Private fontSize As UInteger
		Private orientation As Orientation
		Private maxChar As UInteger
		Private minChar As UInteger
		Private cleaningDeactivated As [Boolean]
		Private boxingType As BoxingType
		Private fieldImageQuality As ImageQuality
		Private printedTextPresent As [Boolean]
		Private sideObjectsPresent As [Boolean]
		Private holesInCharacters As [Boolean]
		Private preconfiguredParameters As String
		Private invertedText As InvertedText
		Private regexpFilter As String
		Private disableRegexp As [Boolean]
		Private controlType As ControlType
		Private acceptEmptyResults As [Boolean]
	End Structure

	''' <summary>
	''' fieldType holds one FieldType member, and fieldTypeInfo has a Case field for 11 of the 16
	''' members. All 11 cases exist in every FieldInput at once, so filling CaseDate leaves
	''' CaseAmount as it was.
	''' </summary>
	Friend Structure FieldInput
		Private Id As String
		Private box As Box
		Private location As Location
		Private looseLocation As [Boolean]
		Private fieldType As FieldType
		Private fieldInfo As FieldInfo
		Private optimisation As Optimisation
		Private threshold As UInteger
		Private internalParameterFile As String
		Private fieldTypeInfo As fieldTypeInfo_Type

		''' <summary>
		''' This nested type is private to FieldInput. It is a different type from the
		''' fieldTypeInfo_Type in FieldOutput, as are its inner Amount_Type, Date_Type and others,
		''' so values cannot be assigned from one side to the other.
		''' </summary>
		Private Structure fieldTypeInfo_Type
			Private CaseAmount As Amount_Type
			Private CaseCharacters As Characters_Type
			Private CaseWord As Word_Type
			Private CaseSocialSecurityNumber As SocialSecurityNumber_Type
			Private CaseDate As Date_Type
			Private CaseCheckBox As CheckBox_Type
			Private CaseHWDetecting As HWDetecting_Type
			Private CaseCustomAddress As CustomAddress_Type
			Private CaseLitteralAmount As LitteralAmount_Type
			Private CaseRIB As RIB_Type
			Private CaseBarcode As Barcode_Type

			''' <summary>
			''' Input-side amount settings: currency, a currencySignLocator switch, a shift rule,
			''' cent presence and a cent box. The Amount_Type inside FieldOutput instead holds a
			''' score and three AmountProb lists.
			''' </summary>
			Private Structure Amount_Type
				Private currency As Currency
				Private currencySignLocator As [Boolean]
				Private amountShiftRelativeToCurrencySign As LocationRuleType
				Private centPresence As CentPresence
				Private centPos As Box
			End Structure

			Private Structure Characters_Type
				Private charactersType As CharacterFieldType
				Private spaceDetection As [Boolean]
			End Structure

			Private Structure Word_Type
				Private wordInput As WordInput
			End Structure

			Private Structure SocialSecurityNumber_Type
				Private possibleAnswers As PossibleAnswers
			End Structure

			''' <summary>
			''' Offers two ways to give a format: the typed format with monthFormat and yearFormat,
			''' and the separate dateFormat string. pivotYear is paired with the definePivotYear
			''' switch, which starts False.
			''' </summary>
			Private Structure Date_Type
				Private definePivotYear As [Boolean]
				Private pivotYear As UInteger
				Private acceptPostDated As [Boolean]
				Private referenceDate As [Date]
				Private format As DateFormat
				Private monthFormat As MonthFormat
				Private yearFormat As YearFormat
				Private minimum As [Date]
				Private maximum As [Date]
				Private dateFormat As String
			End Structure

			''' <summary>
			''' Three unsigned counts, count, count_cols and count_lines, all starting at 0.
			''' FieldOutput's CheckBox_Type reports back a BooleanScore with tickCount, index and
			''' lineResults.
			''' </summary>
			Private Structure CheckBox_Type
				Private isPrintedBox As [Boolean]
				Private type As CheckBoxType
				Private count As UInteger
				Private count_cols As UInteger
				Private count_lines As UInteger
				Private multipleTicks As MultipleTicks
				Private size As CheckBoxSize
				Private spacing As CheckBoxSpacing
			End Structure

			Private Structure HWDetecting_Type
				Private signatureDetection As [Boolean]
			End Structure

			Private Structure CustomAddress_Type
				Private address As CustomAddressInput
			End Structure

			Private Structure LitteralAmount_Type
				Private printedLARType As PrintedLARType
			End Structure

			Private Structure RIB_Type
				Private detailedThreshold As UInteger
			End Structure

			Private Structure Barcode_Type
				Private barcodeType As BarcodeType
			End Structure
		End Structure
	End Structure

	''' <summary>
	''' Holds a full copy of the FieldInput it answers, since FieldInput is a structure. Alongside
	''' it are the accepted switch, the extracted image, a decision that defaults to Handwritten,
	''' per-character details and a raw byte array.
	''' </summary>
	Friend Structure FieldOutput
		Private input As FieldInput
		Private accepted As [Boolean]
		Private fieldTypeInfo As fieldTypeInfo_Type
		Private extractedField As CleanedImageResult
		Private modelCleaned As [Boolean]
		Private decision As FieldDecision
		Private detailedCharacterResults As DetailedCharacterResults()
		Private internalResults As Byte()

		''' <summary>
		''' Its 16 Case fields match the 16 FieldType members one for one, against 11 on the input
		''' side. Six of them, Characters, ZIP, PhoneNumber, CreditCardNumber, SocialSecurityNumber
		''' and Barcode, have the same CharactersScore plus CharactersProb() layout yet are distinct
		''' types.
		''' </summary>
		Private Structure fieldTypeInfo_Type
			Private CaseAmount As Amount_Type
			Private CaseCharacters As Characters_Type
			Private CaseWord As Word_Type
			Private CaseHWDetecting As HWDetecting_Type
			Private CaseDate As Date_Type
			Private CaseCheckBox As CheckBox_Type
			Private CaseAddress As Address_Type
			Private CaseCustomAddress As CustomAddress_Type
			Private CaseLitteralAmount As LitteralAmount_Type
			Private CaseZIP As ZIP_Type
			Private CasePhoneNumber As PhoneNumber_Type
			Private CaseRIB As RIB_Type
			Private CaseCreditCardNumber As CreditCardNumber_Type
			Private CaseSocialSecurityNumber As SocialSecurityNumber_Type
			Private CaseTime As Time_Type
			Private CaseBarcode As Barcode_Type

			Private Structure Amount_Type
				Private result As AmountScore
				Private finalList As AmountProb()
				Private roundList As AmountProb()
				Private fractionalList As AmountProb()
			End Structure

			Private Structure Characters_Type
				Private result As CharactersScore
				Private finalList As CharactersProb()
			End Structure

			Private Structure Word_Type
				Private word As WordResult
			End Structure

			Private Structure HWDetecting_Type
				Private result As BooleanScore
			End Structure

			Private Structure Date_Type
				Private [date] As DateResult
			End Structure

			''' <summary>
			''' Shares BooleanScore as its result with HWDetecting_Type and adds tickCount, index
			''' and per-line results. The two unsigned counters start at 0, and lineResults starts
			''' as Nothing.
			''' </summary>
			Private Structure CheckBox_Type
				Private result As BooleanScore
				Private tickCount As UInteger
				Private index As UInteger
				Private lineResults As CheckBoxLineResult()
			End Structure

			Private Structure Address_Type
				Private result As Address
			End Structure

			Private Structure CustomAddress_Type
				Private address As CustomAddressOutput
			End Structure

			''' <summary>
			''' Begins with the same four members as Amount_Type and adds detailedWordResults. The
			''' two stay separate types, so one cannot be assigned to the other.
			''' </summary>
			Private Structure LitteralAmount_Type
				Private result As AmountScore
				Private finalList As AmountProb()
				Private roundList As AmountProb()
				Private fractionalList As AmountProb()
				Private detailedWordResults As DetailedWordResults()
			End Structure

			Private Structure ZIP_Type
				Private result As CharactersScore
				Private finalList As CharactersProb()
			End Structure

			Private Structure PhoneNumber_Type
				Private result As CharactersScore
				Private finalList As CharactersProb()
			End Structure

			Private Structure RIB_Type
				Private result As RIBResult
			End Structure

			Private Structure CreditCardNumber_Type
				Private result As CharactersScore
				Private finalList As CharactersProb()
			End Structure

			Private Structure SocialSecurityNumber_Type
				Private result As CharactersScore
				Private finalList As CharactersProb()
			End Structure

			Private Structure Time_Type
				Private time As TimeResult
			End Structure

			Private Structure Barcode_Type
				Private result As CharactersScore
				Private finalList As CharactersProb()
			End Structure
		End Structure
	End Structure

	Friend Structure FieldsCharacterResults
		Private payeeName As DetailedCharacterResults()
		Private codeline As DetailedCharacterResults()
	End Structure


	''' <summary>
	''' Pairs most extracted images with a FieldDecision. signatureImage and the cpfCnpjImages array
	''' have no decision. Only the date and payee name also carry a Single probability of being
	''' empty. A decision that is never set reads as Handwritten.
	''' </summary>
	Friend Structure FieldsResultLocation
		Private dateImage As CleanedImageResult
		Private dateDecision As FieldDecision
		Private probDateEmpty As Single
		Private addressImage As CleanedImageResult
		Private addressDecision As FieldDecision
		Private payeeAddressImage As CleanedImageResult
		Private payeeAddressDecision As FieldDecision
		Private signatureImage As CleanedImageResult
		Private payeeNameImage As CleanedImageResult
		Private payeeNameDecision As FieldDecision
		Private probPayeeNameEmpty As Single
		Private codelineImage As CleanedImageResult
		Private codelineDecision As FieldDecision
		Private rlmcImage As CleanedImageResult
		Private rlmcDecision As FieldDecision
		Private checkNumberImage As CleanedImageResult
		Private checkNumberDecision As FieldDecision
		Private memolineImage As CleanedImageResult
		Private memolineDecision As FieldDecision
		Private bankBranchImage As CleanedImageResult
		Private bankBranchDecision As FieldDecision
		Private accountNumberImage As CleanedImageResult
		Private accountNumberDecision As FieldDecision
		Private cpfCnpjImages As CleanedImageResult()
		Private rearAccountNumberImage As CleanedImageResult
		Private rearAccountNumberDecision As FieldDecision
		Private boaDateImage As CleanedImageResult
		Private boaDateDecision As FieldDecision
		Private securityCode1Image As CleanedImageResult
		Private securityCode1Decision As FieldDecision
		Private securityCode2Image As CleanedImageResult
		Private securityCode2Decision As FieldDecision
		Private line1Images As Line1FieldsResultLocation
	End Structure

	Friend Structure GenderScoreLocation
		Private reco As Gender
		Private score As UInteger
		Private extractedImage As CleanedImageResult
	End Structure

	''' <summary>
	''' Repeats eight FieldInfo settings next to a box and a location: writeType, handwritingStyle,
	''' printedOCRType, orientation, maxChar, minChar, boxingType and cleaningDeactivated. It adds
	''' maxLines, minLines and a lineBoxes array that is Nothing until assigned.
	''' </summary>
	Friend Structure GeometricFieldInput
		Private box As Box
		Private location As Location
		Private writeType As WriteType
		Private handwritingStyle As HandwritingStyle
		Private printedOCRType As PrintedOCRType
		Private orientation As Orientation
		Private maxChar As UInteger
		Private minChar As UInteger
		Private boxingType As BoxingType
		Private cleaningDeactivated As [Boolean]
		Private maxLines As UInteger
		Private minLines As UInteger
		Private lineBoxes As Box()
	End Structure

	''' <summary>
	''' referenceDate, minimumDate and maximumDate sit at this level rather than in the date
	''' FeatureInput, which holds only enable and threshold.
	''' </summary>
	Friend Structure GiroInput
		Private currency As Currency
		Private writeType As WriteType
		Private amount As FeatureInput
		Private [date] As FeatureInput
		Private referenceDate As [Date]
		Private minimumDate As [Date]
		Private maximumDate As [Date]
		Private beneficiaryAccount As FeatureInput
		Private originatorAccount As FeatureInput
		Private communication As FeatureInput
	End Structure


	Friend Structure GiroOutput
		Private amount As AmountScoreLocation
		Private [date] As DateScoreLocation
		Private beneficiaryAccount As StringScoreLocation
		Private originatorAccount As StringScoreLocation
		Private communication As StringScoreLocation
	End Structure

	''' <summary>
	''' useVocabularyHWR and useVocabularyPRN are independent switches, both False by default.
	''' inputEncoding and outputEncoding are separate members, so the two can differ.
	''' </summary>
	Friend Structure GlobalValues
		Private country As Country
		Private currency As Currency
		Private useVocabularyHWR As [Boolean]
		Private useVocabularyPRN As [Boolean]
		Private optimisation As Optimisation
		Private dataExtractionThreshold As UInteger
		Private inputEncoding As CharactersEncoding
		Private outputEncoding As CharactersEncoding
	End Structure

	Friend Structure GuideMark
		Private box As Box
	End Structure

	''' <summary>
	''' inputFormatInfo holds Tiff and Pdf cases, each with its own pageIndex, so a page index set
	''' in CaseTiff is not seen in CasePdf. imageSourceTypeInfo holds File, Memory and SharedMemory
	''' cases matching the three ImageSourceType members. One resolution_Dpi sits beside separate X
	''' and Y values, all unsigned and 0 by default.
	''' </summary>
	Friend Structure Image
		Private imageOrientation As ImageOrientation
		Private imageSourceType As ImageSourceType
		Private inputFormat As InputFormat
		Private inputFormatInfo As inputFormatInfo_Type
		Private transportModel As TransportModel
		Private readResolutionFromImageHeader As [Boolean]
		Private resolution_Dpi As UInteger
		Private X_resolution_Dpi As UInteger
		Private Y_resolution_Dpi As UInteger
		Private levelCount As UInteger
		Private rowSize As UInteger
		Private colSize As UInteger
		Private imageSourceTypeInfo As imageSourceTypeInfo_Type
		Private imageId As String

		Private Structure inputFormatInfo_Type
			Private CaseTiff As Tiff_Type
			Private CasePdf As Pdf_Type

			Private Structure Tiff_Type
				Private pageIndex As UInteger
			End Structure

			Private Structure Pdf_Type
				Private pageIndex As UInteger
			End Structure
		End Structure

		Private Structure imageSourceTypeInfo_Type
			Private CaseFile As File_Type
			Private CaseMemory As Memory_Type
			Private CaseSharedMemory As SharedMemory_Type

			Private Structure File_Type
				Private fileName As String
			End Structure

			Private Structure Memory_Type
				Private buffer As Byte()
			End Structure

			Private Structure SharedMemory_Type
				Private sharedMemoryName As String
				Private imageSize As UInteger
				Private offset As UInteger
			End Structure
		End Structure
	End Structure

	''' <summary>
	''' Two switches, enableImageConversion and stopAfterConversion, both start False. They come
	''' with an output format, a source type and a single File case holding a file name.
	''' </summary>
	Friend Structure ImageConversion
		Private enableImageConversion As [Boolean]
		Private stopAfterConversion As [Boolean]
		Private outputFormat As OutputFormat
		Private imageSourceType As ImageSourceType
		Private imageSourceTypeInfo As imageSourceTypeInfo_Type

		Private Structure imageSourceTypeInfo_Type
			Private CaseFile As File_Type

			Private Structure File_Type
				Private fileName As String
			End Structure
		End Structure
	End Structure


	''' <summary>
	''' Holds four CleanStrip values, one per image edge, then several switches and a Single
	''' binarControl. cropInfo has one case, CaseYes, whose left, top, right and bottom values are
	''' unsigned, so none of them can be negative.
	''' </summary>
	Friend Structure ImagePreprocessing
		Private TopClean As CleanStrip
		Private LeftClean As CleanStrip
		Private RightClean As CleanStrip
		Private BottomClean As CleanStrip
		Private reverseValues As ReverseValue
		Private orientationCorrection As OrientationCorrection
		Private modelRegistration As [Boolean]
		Private crop As [Boolean]
		Private cropInfo As cropInfo_Type
		Private extractIRD As [Boolean]
		Private binarControl As Single
		Private skewCorrection As [Boolean]
		Private horizontalStreakRemoval As [Boolean]
		Private rejectSkewedDocument As [Boolean]

		Private Structure cropInfo_Type
			Private CaseYes As Yes_Type

			Private Structure Yes_Type
				Private left As UInteger
				Private top As UInteger
				Private right As UInteger
				Private bottom As UInteger
			End Structure
		End Structure
	End Structure

	''' <summary>
	''' Holds 30 check settings. Fourteen checks come as front and rear pairs sharing one settings
	''' type, and frontRearImageDimensionMismatch and carbonStrip appear once. Each settings type
	''' begins with its own enable switch, which is False by default.
	''' </summary>
	Friend Structure ImageQualityInput
		Private enable As [Boolean]
		Private optimisation As IQAOptimisation
		Private reverseValues As ReverseValue
		Private compressedImageSize As UInteger
		Private compressedRearImageSize As UInteger
		Private undersizeImage As ImageQuality_UndersizeImage
		Private undersizeRearImage As ImageQuality_UndersizeImage
		Private foldedOrTornDocumentCorners As ImageQuality_FoldedOrTornDocumentCorners
		Private foldedOrTornRearDocumentCorners As ImageQuality_FoldedOrTornDocumentCorners
		Private foldedOrTornDocumentEdges As ImageQuality_FoldedOrTornDocumentEdges
		Private foldedOrTornRearDocumentEdges As ImageQuality_FoldedOrTornDocumentEdges
		Private documentFramingError As ImageQuality_DocumentFramingError
		Private rearDocumentFramingError As ImageQuality_DocumentFramingError
		Private documentSkew As ImageQuality_DocumentSkew
		Private rearDocumentSkew As ImageQuality_DocumentSkew
		Private oversizeImage As ImageQuality_OversizeImage
		Private oversizeRearImage As ImageQuality_OversizeImage
		Private piggybackDocument As ImageQuality_PiggybackDocument
		Private piggybackRearDocument As ImageQuality_PiggybackDocument
		Private imageTooLight As ImageQuality_ImageTooLight
		Private rearImageTooLight As ImageQuality_ImageTooLight
		Private imageTooDark As ImageQuality_ImageTooDark
		Private rearImageTooDark As ImageQuality_ImageTooDark
		Private horizontalStreaks As ImageQuality_HorizontalStreaks
		Private rearHorizontalStreaks As ImageQuality_HorizontalStreaks
		Private belowMinimumCompressedFrontImageSize As ImageQuality_BelowMinimumCompressedImageSize
		Private aboveMaximumCompressedFrontImageSize As ImageQuality_AboveMaximumCompressedImageSize
		Private belowMinimumCompressedRearImageSize As ImageQuality_BelowMinimumCompressedImageSize
		Private aboveMaximumCompressedRearImageSize As ImageQuality_AboveMaximumCompressedImageSize
		Private spotNoise As ImageQuality_SpotNoise
		Private rearSpotNoise As ImageQuality_SpotNoise
		Private frontRearImageDimensionMismatch As ImageQuality_FrontRearImageDimensionMismatch
		Private carbonStrip As ImageQuality_CarbonStrip
		Private outOfFocus As ImageQuality_OutOfFocus
		Private rearOutOfFocus As ImageQuality_OutOfFocus
	End Structure

	''' <summary>
	''' Has one unsigned flag for each of the 30 checks in ImageQualityInput, named after the check
	''' with a Flag suffix. It also holds the measured ImageQualityValues for the front and the
	''' rear. The flags are UInteger rather than Boolean, so each holds a number.
	''' </summary>
	Friend Structure ImageQualityResults
		Private values As ImageQualityValues
		Private rearValues As ImageQualityValues
		Private undersizeImageFlag As UInteger
		Private undersizeRearImageFlag As UInteger
		Private foldedOrTornDocumentCornersFlag As UInteger
		Private foldedOrTornRearDocumentCornersFlag As UInteger
		Private foldedOrTornDocumentEdgesFlag As UInteger
		Private foldedOrTornRearDocumentEdgesFlag As UInteger
		Private documentFramingErrorFlag As UInteger
		Private rearDocumentFramingErrorFlag As UInteger
		Private documentSkewFlag As UInteger
		Private rearDocumentSkewFlag As UInteger
		Private oversizeImageFlag As UInteger
		Private oversizeRearImageFlag As UInteger
		Private piggybackDocumentFlag As UInteger
		Private piggybackRearDocumentFlag As UInteger
		Private imageTooLightFlag As UInteger
		Private rearImageTooLightFlag As UInteger
		Private imageTooDarkFlag As UInteger
		Private rearImageTooDarkFlag As UInteger
		Private horizontalStreaksFlag As UInteger
		Private rearHorizontalStreaksFlag As UInteger
		Private belowMinimumCompressedFrontImageSizeFlag As UInteger
		Private aboveMaximumCompressedFrontImageSizeFlag As UInteger
		Private belowMinimumCompressedRearImageSizeFlag As UInteger
		Private aboveMaximumCompressedRearImageSizeFlag As UInteger
		Private spotNoiseFlag As UInteger
		Private rearSpotNoiseFlag As UInteger
		Private frontRearImageDimensionMismatchFlag As UInteger
		Private carbonStripFlag As UInteger
		Private outOfFocusFlag As UInteger
		Private rearOutOfFocusFlag As UInteger
	End Structure

	''' <summary>
	''' Measurements whose names match the thresholds of the ImageQuality_* settings. For example,
	''' the eight corner width and height values pair with the eight limits of the folded-or-torn
	''' corners check. documentSkewAngle is the only Integer and can be negative, like the skew
	''' thresholds. imageFocusScore is a Single, like minimumImageFocusScore.
	''' </summary>
	Friend Structure ImageQualityValues
		Private imageWidth As UInteger
		Private imageHeight As UInteger
		Private topleftCornerWidth As UInteger
		Private topleftCornerHeight As UInteger
		Private bottomleftCornerWidth As UInteger
		Private bottomleftCornerHeight As UInteger
		Private toprightCornerWidth As UInteger
		Private toprightCornerHeight As UInteger
		Private bottomrightCornerWidth As UInteger
		Private bottomrightCornerHeight As UInteger
		Private topEdgeTearWidth As UInteger
		Private topEdgeTearHeight As UInteger
		Private rightEdgeTearWidth As UInteger
		Private rightEdgeTearHeight As UInteger
		Private bottomEdgeTearWidth As UInteger
		Private bottomEdgeTearHeight As UInteger
		Private leftEdgeTearWidth As UInteger
		Private leftEdgeTearHeight As UInteger
		Private additionalLeftScanLinesWidth As UInteger
		Private additionalTopScanLinesHeight As UInteger
		Private additionalRightScanLinesWidth As UInteger
		Private additionalBottomScanLinesHeight As UInteger
		Private documentSkewAngle As Integer
		Private percentBlackPixels As UInteger
		Private percentAverageImageBrightness As UInteger
		Private percentAverageImageContrast As UInteger
		Private blackStreakCount As UInteger
		Private blackStreakMaxHeight As UInteger
		Private grayLevelStreakCount As UInteger
		Private grayLevelStreakMaxHeight As UInteger
		Private streakValues As StreakValues()
		Private averageSpotNoiseGroupingsPerSquareInch As UInteger
		Private frontRearWidthDifference As UInteger
		Private frontRearHeightDifference As UInteger
		Private carbonStripHeight As UInteger
		Private imageFocusScore As Single
		Private compressedFrontImageSize As UInteger
		Private compressedRearImageSize As UInteger
	End Structure

	''' <summary>
	''' Separate limits for bitonal and gray-level images.
	''' ImageQuality_BelowMinimumCompressedImageSize has the matching pair of minimums.
	''' </summary>
	Friend Structure ImageQuality_AboveMaximumCompressedImageSize
		Private enable As [Boolean]
		Private maximumBitonalCompressedImageSize As UInteger
		Private maximumGrayLevelCompressedImageSize As UInteger
	End Structure

	Friend Structure ImageQuality_BelowMinimumCompressedImageSize
		Private enable As [Boolean]
		Private minimumBitonalCompressedImageSize As UInteger
		Private minimumGrayLevelCompressedImageSize As UInteger
	End Structure

	Friend Structure ImageQuality_CarbonStrip
		Private enable As [Boolean]
		Private minimumCarbonStripHeight As UInteger
	End Structure

	''' <summary>
	''' Four limits: a width for the left and right sides and a height for the top and bottom. They
	''' match the four additional scan-line measurements in ImageQualityValues.
	''' </summary>
	Friend Structure ImageQuality_DocumentFramingError
		Private enable As [Boolean]
		Private maximumAdditionalLeftScanLinesWidth As UInteger
		Private maximumAdditionalTopScanLinesHeight As UInteger
		Private maximumAdditionalRightScanLinesWidth As UInteger
		Private maximumAdditionalBottomScanLinesHeight As UInteger
	End Structure

	''' <summary>
	''' Holds two signed thresholds, the only Integer limits among these settings, so either one can
	''' hold a negative angle.
	''' </summary>
	Friend Structure ImageQuality_DocumentSkew
		Private enable As [Boolean]
		Private positiveDocumentSkewAngle As Integer
		Private negativeDocumentSkewAngle As Integer
	End Structure

	Friend Structure ImageQuality_FoldedOrTornDocumentCorners
		Private enable As [Boolean]
		Private maximumTopLeftCornerFoldTearWidthThreshold As UInteger
		Private maximumTopLeftCornerFoldTearHeightThreshold As UInteger
		Private maximumBottomLeftCornerFoldTearWidthThreshold As UInteger
		Private maximumBottomLeftCornerFoldTearHeightThreshold As UInteger
		Private maximumTopRightCornerFoldTearWidthThreshold As UInteger
		Private maximumTopRightCornerFoldTearHeightThreshold As UInteger
		Private maximumBottomRightCornerFoldTearWidthThreshold As UInteger
		Private maximumBottomRightCornerFoldTearHeightThreshold As UInteger
	End Structure

	''' <summary>
	''' Width and height limits for each of the four edges, eight in all. They match the eight
	''' edge-tear measurements in ImageQualityValues.
	''' </summary>
	Friend Structure ImageQuality_FoldedOrTornDocumentEdges
		Private enable As [Boolean]
		Private maximumTopEdgeWidth As UInteger
		Private maximumTopEdgeHeight As UInteger
		Private maximumRightEdgeWidth As UInteger
		Private maximumRightEdgeHeight As UInteger
		Private maximumBottomEdgeWidth As UInteger
		Private maximumBottomEdgeHeight As UInteger
		Private maximumLeftEdgeWidth As UInteger
		Private maximumLeftEdgeHeight As UInteger
	End Structure

	''' <summary>
	''' Its two fields have the same names as the measured differences in ImageQualityValues. Here
	''' they belong to the check settings, are unsigned and start at 0.
	''' </summary>
	Friend Structure ImageQuality_FrontRearImageDimensionMismatch
		Private enable As [Boolean]
		Private frontRearWidthDifference As UInteger
		Private frontRearHeightDifference As UInteger
	End Structure

	''' <summary>
	''' Splits the limits between black and gray-level streaks, each with a maximum count and a
	''' maximum height. It adds a detection height, a black-streak percentage and a contrast
	''' threshold, all unsigned.
	''' </summary>
	Friend Structure ImageQuality_HorizontalStreaks
		Private enable As [Boolean]
		Private maximumStreakHeightToBeDetectedThreshold As UInteger
		Private maxBlackStreakCount As UInteger
		Private maxBlackStreakMaxHeight As UInteger
		Private blackStreakPercentageThreshold As UInteger
		Private maxGrayLevelStreakCount As UInteger
		Private maxGrayLevelStreakMaxHeight As UInteger
		Private streakContrastThreshold As UInteger
	End Structure

	''' <summary>
	''' Caps the black-pixel percentage and sets a floor on brightness. ImageQuality_ImageTooLight
	''' reverses both and adds a contrast minimum. All of these are whole-number percentages held as
	''' UInteger.
	''' </summary>
	Friend Structure ImageQuality_ImageTooDark
		Private enable As [Boolean]
		Private maximumPercentBlackPixels As UInteger
		Private minimumPercentBrightness As UInteger
	End Structure

	Friend Structure ImageQuality_ImageTooLight
		Private enable As [Boolean]
		Private minimumPercentBlackPixels As UInteger
		Private maximumPercentBrightness As UInteger
		Private minimumPercentContrast As UInteger
	End Structure

	Friend Structure ImageQuality_OutOfFocus
		Private enable As [Boolean]
		Private minimumImageFocusScore As Single
	End Structure

	Friend Structure ImageQuality_OversizeImage
		Private enable As [Boolean]
		Private maximumImageWidthThreshold As UInteger
		Private maximumImageHeightThreshold As UInteger
	End Structure

	''' <summary>
	''' Besides enable, it has a second switch, enableThreshold, for its Single threshold; both
	''' start False.
	''' </summary>
	Friend Structure ImageQuality_PiggybackDocument
		Private enable As [Boolean]
		Private enableThreshold As [Boolean]
		Private threshold As Single
	End Structure

	Friend Structure ImageQuality_SpotNoise
		Private enable As [Boolean]
		Private maximumAverageSpotNoiseGroupingsPerSquareInch As UInteger
	End Structure

	''' <summary>
	''' Minimum width and height, mirroring the maximums of ImageQuality_OversizeImage; both are
	''' unsigned and start at 0.
	''' </summary>
	Friend Structure ImageQuality_UndersizeImage
		Private enable As [Boolean]
		Private minimumImageWidthThreshold As UInteger
		Private minimumImageHeightThreshold As UInteger
	End Structure

#End Region

End Namespace
