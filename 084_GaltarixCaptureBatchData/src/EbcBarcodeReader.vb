' Turns barcode data that the capture host stored as strings for a page into ACBarcode objects.
' The constructor fills a per-instance table of standard barcode sizes, in pixels at 300 dpi,
' keyed by barcode type. CreateACBarcode first converts the host's numeric type code to an
' ACBarcodeTypes value through ConvertEbcBarCodeTypeToCscBarcodeType. It then uses that table to
' size the barcode when the stored height or width is empty. The table must be filled before
' CreateACBarcode runs, and the constructor does that.
Imports System.Collections.Generic

''' <summary>
''' This work around barcode class is only for 11.0 version. This is converting old KC +EBC barcode information to new KC+CSC barcode reading info.
''' This module should be removed when KC + CSC support is added in KC version 11.0
''' </summary>
Public Class EBCBarcodeReader
    ''' <summary>
    ''' Standard size for each barcode type, filled once by the constructor; CreateACBarcode scales
    ''' these 300 dpi sizes to the page resolution.
    ''' </summary>
    Friend barcodeHeightAndWidth As Dictionary(Of ACBarcodeTypes, ACBarcodeStandardDimensions) = New Dictionary(Of ACBarcodeTypes, ACBarcodeStandardDimensions)
    Public Sub New()
        CreateStandardHeightAndWidthForBarcode()
    End Sub
    ''' <summary>
    ''' Uses Dictionary.Add, so a second call on the same instance throws on the duplicate keys. The
    ''' table covers exactly the fifteen types the conversion below can return besides Unknown, so
    ''' every recognized type has a size.
    ''' </summary>
    Friend Sub CreateStandardHeightAndWidthForBarcode()
        barcodeHeightAndWidth.Add(ACBarcodeTypes.ACBarcodeTypeCode39, New ACBarcodeStandardDimensions With {.Height = 108, .Width = 778})
        ' Keyed by the check variant of Interleaved 2 of 5 because the conversion maps the host's
        ' Interleaved25 code to that variant.
        barcodeHeightAndWidth.Add(ACBarcodeTypes.ACBarcodeTypeCheck_Interleaved25, New ACBarcodeStandardDimensions With {.Height = 330, .Width = 546})
        barcodeHeightAndWidth.Add(ACBarcodeTypes.ACBarcodeTypeCode128, New ACBarcodeStandardDimensions With {.Height = 156, .Width = 634})
        barcodeHeightAndWidth.Add(ACBarcodeTypes.ACBarcodeTypeEAN13, New ACBarcodeStandardDimensions With {.Height = 261, .Width = 350})
        barcodeHeightAndWidth.Add(ACBarcodeTypes.ACBarcodeTypeUPCA, New ACBarcodeStandardDimensions With {.Height = 216, .Width = 483})
        barcodeHeightAndWidth.Add(ACBarcodeTypes.ACBarcodeTypeUPCE, New ACBarcodeStandardDimensions With {.Height = 258, .Width = 270})
        barcodeHeightAndWidth.Add(ACBarcodeTypes.ACBarcodeTypeCodabar, New ACBarcodeStandardDimensions With {.Height = 252, .Width = 540})
        barcodeHeightAndWidth.Add(ACBarcodeTypes.ACBarcodeTypeCode93,  New ACBarcodeStandardDimensions With  {.Height = 124,  .Width = 416})
        barcodeHeightAndWidth.Add(ACBarcodeTypes.ACBarcodeTypePostNet, New ACBarcodeStandardDimensions With {.Height = 42, .Width = 706})
        barcodeHeightAndWidth.Add(ACBarcodeTypes.ACBarcodeTypeIndustrial25, New ACBarcodeStandardDimensions With {.Height = 78, .Width = 890})
        barcodeHeightAndWidth.Add(ACBarcodeTypes.ACBarcodeTypeAztec, New ACBarcodeStandardDimensions With {.Height = 137, .Width = 137})
        barcodeHeightAndWidth.Add(ACBarcodeTypes.ACBarcodeTypePDF417, New ACBarcodeStandardDimensions With {.Height = 129, .Width = 214})
        barcodeHeightAndWidth.Add(ACBarcodeTypes.ACBarcodeTypeDataMatrix, New ACBarcodeStandardDimensions With {.Height = 122, .Width = 122})
        barcodeHeightAndWidth.Add(ACBarcodeTypes.ACBarcodeTypeMaxiCode, New ACBarcodeStandardDimensions With {.Height = 212, .Width = 223})
        barcodeHeightAndWidth.Add(ACBarcodeTypes.ACBarcodeTypeQRCode, New ACBarcodeStandardDimensions With {.Height = 180, .Width = 190})
    End Sub

    ''' <summary>
    ''' Compares the host's numeric type code against the EBCBarcodeType values and returns the
    ''' matching ACBarcodeTypes value. Codes without a case become ACBarcodeTypeUnknown, including
    ''' combined bit values such as 3.
    ''' </summary>
    Friend Function ConvertEbcBarCodeTypeToCscBarcodeType(type As Long) As ACBarcodeTypes
        Select Case type
            Case EBCBarcodeType.EBCBarcodeTypeCode39
                Return ACBarcodeTypes.ACBarcodeTypeCode39
            Case EBCBarcodeType.EBCBarcodeTypeInterleaved25
                Return ACBarcodeTypes.ACBarcodeTypeCheck_Interleaved25
            Case EBCBarcodeType.EBCBarcodeTypeCode128
                Return ACBarcodeTypes.ACBarcodeTypeCode128
            ' The generic EAN code maps only to EAN-13; further down, Linear25 likewise maps to
            ' Industrial 2 of 5.
            Case EBCBarcodeType.EBCBarcodeTypeEAN
                Return ACBarcodeTypes.ACBarcodeTypeEAN13
            Case EBCBarcodeType.EBCBarcodeTypeUPCA
                Return ACBarcodeTypes.ACBarcodeTypeUPCA
            Case EBCBarcodeType.EBCBarcodeTypeUPCE
                Return ACBarcodeTypes.ACBarcodeTypeUPCE
            Case EBCBarcodeType.EBCBarcodeTypeCodabar
                Return ACBarcodeTypes.ACBarcodeTypeCodabar
            Case EBCBarcodeType.EBCBarcodeTypeCode93
                Return ACBarcodeTypes.ACBarcodeTypeCode93
            Case EBCBarcodeType.EBCBarcodeTypePostNet
                Return ACBarcodeTypes.ACBarcodeTypePostNet
            Case EBCBarcodeType.EBCBarcodeTypeLinear25
                Return ACBarcodeTypes.ACBarcodeTypeIndustrial25
            Case EBCBarcodeType.EBCBarcodeTypeAztec
                Return ACBarcodeTypes.ACBarcodeTypeAztec
            Case EBCBarcodeType.EBCBarcodeTypePDF417
                Return ACBarcodeTypes.ACBarcodeTypePDF417
            Case EBCBarcodeType.EBCBarcodeTypeDataMatrix
                Return ACBarcodeTypes.ACBarcodeTypeDataMatrix
            Case EBCBarcodeType.EBCBarcodeTypeMaxiCode
                Return ACBarcodeTypes.ACBarcodeTypeMaxiCode
            Case EBCBarcodeType.EBCBarcodeTypeQRCode
                Return ACBarcodeTypes.ACBarcodeTypeQRCode
            Case Else
                Return ACBarcodeTypes.ACBarcodeTypeUnknown
        End Select
    End Function

    ''' <summary>
    ''' Builds one barcode. Type, height and width arrive as strings, and coordinates must hold at
    ''' least the left and top values. The resolutions are the page's dots per inch and are used
    ''' only for the fallback size.
    ''' </summary>
    Public Function CreateACBarcode(pageIndex As Integer, nBarcodeIndex As Integer, coordinates As String(), type As String, height As String,
                                           width As String, barcodeText As String, xResolution As Integer, yResolution As Integer) As ACBarcode

        Dim barcode As New ACBarcode
        ' CLng throws if the type string is not numeric.
        barcode.BarcodeType = ConvertEbcBarCodeTypeToCscBarcodeType(CLng(type))
        ' The source value depends on whether the host reports support for full barcode
        ' coordinates.
        If Galtarix.Capture.Backend.CaptureBackend.Default.CaptureInfo.SupportsFullBarcodeCoordinatesForEbc Then
            barcode.BarcodeSource = ACBarcodeSource.AcBarcodeSrcEbcFromKcVersion11Sp1AndAbove
        Else
            barcode.BarcodeSource = ACBarcodeSource.AcBarcodeSrcEbcFromKc
        End If
        ' Every barcode made here gets left-to-right orientation, whatever its input.
        barcode.Orientation = ACBarcodeOrientation.ACBarcodeOriLeftToRight
        barcode.IndexOnPage = nBarcodeIndex
        barcode.PageIndex = pageIndex
        barcode.Text = barcodeText
        barcode.Left = CInt(coordinates(0))
        barcode.Top = CInt(coordinates(1))
        ' Fallback sizes scale the 300 dpi table to the page. For Code 39 at 200 dpi, height is
        ' 108 / 300 * 200 = 72 and width is 778 / 300 * 200 = 518.67, which CInt rounds to 519.
        ' Both values are computed, with their table lookups, even when explicit sizes are given.
        Dim heightInPixel As Integer = CInt((barcodeHeightAndWidth(barcode.BarcodeType).Height / 300) * yResolution)
        Dim widthInPixel As Integer = CInt((barcodeHeightAndWidth(barcode.BarcodeType).Width / 300) * xResolution)
        ' A non-empty stored height or width wins over the computed fallback; a non-numeric string
        ' makes CInt throw.
        barcode.Height = If(height <> String.Empty, CInt(height), heightInPixel)
        barcode.Width = If(width <> String.Empty, CInt(width), widthInPixel)
        Return barcode
    End Function

End Class
''' <summary>
''' This work around Class is only for 11.0 version
''' This Class is only used by EBCBarcodeReader Class for only 11.0 version
''' </summary>
Public Class ACBarcodeStandardDimensions
    ''' <summary>
    ''' Pixel sizes at 300 dpi, scaled to the actual resolution in CreateACBarcode.
    ''' </summary>
    Public Property Height As Integer
    Public Property Width As Integer
End Class
