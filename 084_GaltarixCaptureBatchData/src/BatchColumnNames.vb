' Names fourteen batch columns with fixed, consecutive integer values from 0 to 13.
Imports Galtarix.Capture.Common.BatchDef
Imports Galtarix.Capture.Common.Utility
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors


''' <summary>
''' Each member is numbered explicitly, so adding one in the middle means renumbering every member
''' after it.
''' </summary>
Public Enum BatchColumnNames As Integer
    TheColName = 0
    ColBatchClass = 1
    ColDate = 2
    ColStatus = 3
    ColPriority = 4
    ColQueue = 5
    ColErrorStatus = 6
    ColStationID = 7
    ColExternalBatchID = 8
    ColScanStationID = 9
    ColScanUser = 10
    ColBatchField = 11
    ColDocumentCount = 12
    ColPageCount = 13
End Enum
