Public Enum ACBarcodeOrientation
    ACBarcodeOriUnknown = 0
    ACBarcodeOriLeftToRight = 1
    ACBarcodeOriDownToTop = 2
    ACBarcodeOriRightToLeft = 3
    ACBarcodeOriTopToDown = 4
End Enum

''' <summary>
''' Value 3 is chosen over 2 only when the runtime reports full barcode coordinate support.
''' </summary>
Public Enum ACBarcodeSource
    AcBarcodeSrcUnknown = 0         'Unknown barcode source
    AcBarcodeSrcFineReader = 1      'FineReader barcode
    AcBarcodeSrcEbcFromKc = 2       'EBC barcode from KC
    AcBarcodeSrcEbcFromKcVersion11Sp1AndAbove = 3       'EBC barcode from KC version 11.0 SP1 and above
End Enum

''' <summary>
''' Each type is a distinct bit. Autodetect, &amp;H7FFFFF, sets every bit up to &amp;H400000 but
''' excludes the two Check values at &amp;H800000 and &amp;H1000000.
''' </summary>
Public Enum ACBarcodeTypes
    ACBarcodeTypeUnknown = 0                    'Unknown barcode type
    ACBarcodeTypeCode39 = &H1                   'Code 39 barcode
    ACBarcodeTypeCheck_Code39 = &H800000        'Code 39 from KC     -- This is not supported by CSC it is amrerican expr not supported by both
    ACBarcodeTypeInterleaved25 = &H2            'Interleaved 2 of 5 barcode -- Not Supported this is not supported by CSC mapping with ACbarcode type check interleaved 25
    ACBarcodeTypeCheck_Interleaved25 = &H1000000 'Interleaved 2 of 5 from KC
    ACBarcodeTypeEAN13 = &H4                    'EAN-13 barcode
    ACBarcodeTypeCode128 = &H8                  'Code 128 barcode
    ACBarcodeTypeEAN8 = &H10                    'EAN-8 barcode - Not Suported
    ACBarcodeTypePDF417 = &H20                  'PDF-417 barcode
    ACBarcodeTypeCodabar = &H40                 'codabar
    ACBarcodeTypeUPCE = &H80                    'UPC-E barcode
    ACBarcodeTypeIndustrial25 = &H100           'industrial 2 of 5 barcode
    ACBarcodeTypeIATA25 = &H200                 'IATA 2 of 5 barcode - this barcode is not supported
    ACBarcodeTypeMatrix25 = &H400               'matrix 2 of 5 barcode  - not supported
    ACBarcodeTypeCode93 = &H800                 'code 93 barcode
    ACBarcodeTypePostNet = &H1000               'POSTNET barcode
    ACBarcodeTypeUCC128 = &H2000                'UCC/EAN 128 barcode - Not suported
    ACBarcodeTypePatch = &H4000                 'Brazilian postal 'Patch' barcode - Not Suported
    ACBarcodeTypeAztec = &H8000                 'Aztec code
    ACBarcodeTypeDataMatrix = &H10000           'Data Matrix
    ACBarcodeTypeQRCode = &H20000               'QR code
    ACBarcodeTypeUPCA = &H40000                 'UPC-A barcode
    ACBarcodeTypeMaxiCode = &H80000             'MaxiCode barcode
    ACBarcodeTypeCode32 = &H100000              'Code 32 barcode - Not suported
    ACBarcodeTypeFullAscii = &H200000           'Full ASCII 3-of-9 barcode - Not Suported
    ACBarcodeTypeIntelligentMail = &H400000     'Intelligent Mail barcode - Not suported
    ACBarcodeTypeAutodetect = &H7FFFFF          'Automatic barcode type detection - Not suported
End Enum

''' <summary>
''' Also single bits, but with a different numbering from ACBarcodeTypes; convert through
''' ConvertEbcBarCodeTypeToCscBarcodeType.
''' </summary>
Public Enum EBCBarcodeType          'maps with galtarix.core.Barcode3.Type enum
    EBCBarcodeTypeNone = 0
    EBCBarcodeTypeCode39 = 1
    EBCBarcodeTypeInterleaved25 = 2
    EBCBarcodeTypeCode128 = 4
    EBCBarcodeTypeEAN = 8
    EBCBarcodeTypeUPCA = 16
    EBCBarcodeTypeUPCE = 32
    EBCBarcodeTypeCodabar = 64
    EBCBarcodeTypeCode93 = 128
    EBCBarcodeTypePostNet = 256
    EBCBarcodeTypeLinear25 = 512
    EBCBarcodeTypeAztec = 1024
    EBCBarcodeTypePDF417 = 2048
    EBCBarcodeTypeDataMatrix = 4096
    EBCBarcodeTypeMaxiCode = 8192
    EBCBarcodeTypeQRCode = 16384
End Enum

''' <summary>
''' A barcode that the capture host read on a page: its type, source, orientation, position on the page, size in
''' pixels and text (made by EBCBarcodeReader.CreateACBarcode from the page's custom storage strings).
''' </summary>
Public Class ACBarcode
    Public Property BarcodeType As ACBarcodeTypes
    Public Property BarcodeSource As ACBarcodeSource
    Public Property Orientation As ACBarcodeOrientation
    Public Property IndexOnPage As Integer
    Public Property PageIndex As Integer
    Public Property Text As String
    Public Property Left As Integer
    Public Property Top As Integer
    Public Property Height As Integer
    Public Property Width As Integer
End Class
