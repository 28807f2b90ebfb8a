' Declares enums for image formats, key kinds, print types and document options. Each one numbers
' its values from zero in order, so an unset field of any of them reads as its first value.
Imports Galtarix.Locator

Namespace A2iA

#Region "Internal types"

  ''' <summary>
  ''' Byte is bracketed because it is a keyword, and at 0 it is what an unset format reads as. Tiff
  ''' is 1 here but 0 in OutputFormat.
  ''' </summary>
  Friend Enum InputFormat
    [Byte]
    Tiff
    Bmp
    Jpeg
    JP2
    Png
    Pdf
  End Enum

  Friend Enum InternalProcessing
    Soge
  End Enum

  ''' <summary>
  ''' None is 0, so an unset key type means no key.
  ''' </summary>
  Friend Enum KeyType
    None
    [String]
    MICR
  End Enum

  Friend Enum PrintedOCRType
    Generic
    Fixed
    Proportional
    CMC7
    MICR
    A
    B
    A_Ext
    B_Ext
    A2iA_7B
    Stamp
  End Enum

  Friend Enum PayeeNameLines
    AutoFindMulti
    AutoFindFirst
    AutoFindTwoFirst
    AutoFindThreeFirst
    FirstOnly
    FirstTwoOnly
    FirstThreeOnly
    FirstFourOnly
    WholeBlock
  End Enum

  Friend Enum LarCallPolicy
    Auto
    LarCallThreshold
  End Enum

  ''' <summary>
  ''' UpsideDownFromMICR is 0, so an unset field reads as that value rather than as None.
  ''' </summary>
  Friend Enum OrientationCorrection
    UpsideDownFromMICR
    AutoCorrect
    None
  End Enum

  Friend Enum MonthFormat
    Numerical
    Word
  End Enum

  ''' <summary>
  ''' Yes is 0, so an unset field reads as Yes, not AutoDetect.
  ''' </summary>
  Friend Enum InvertedText
    Yes
    No
    AutoDetect
  End Enum

  Friend Enum MultipleTicks
    Yes
    No
    SingleMandatory
  End Enum

  Friend Enum PaymentDocumentType
    Check
    PersonalCheck
    BusinessCheck
    MoneyOrder
    DepositTicket
    CashInOutTicket
    TravellersCheck
    SaveBond
    PAD
    CashiersCheck
    BankDraft
  End Enum

#End Region

End Namespace
