' Copies a batch's properties into public fields when constructed, so callers read a snapshot
' instead of the batch object. Scan station, scan user, error flag and batch field value are
' filled only when AscentInfo.KC10OrGreater is true; otherwise they keep their defaults of Nothing
' and False.
Option Explicit On
Option Strict On

Imports Galtarix.AC7.BatchDef

Public Class clsACBatchInfo
   Public Index As Long
   Public Name As String
   Public BatchClassName As String
   Public CreateDate As String
   Public State As ACDB.DorvolinDbState
   Public Priority As Long
   Public StationID As String
   Public BatchID As Long
   Public ScanStationID As String
   Public ScanUser As String
   Public HasError As Boolean
   Public BatchFieldValue As String

   Public Sub New(ByVal index As Long, ByVal batch As ACDB.Batch, ByVal CanFilterOnBatchField As Boolean)
      Me.Index = index
      Me.Name = batch.Name
      Me.BatchClassName = batch.BatchClassName
      Me.CreateDate = batch.CreateDate
      Me.State = CType(batch.State, ACDB.DorvolinDbState)
      Me.Priority = batch.Priority
      Me.StationID = batch.StationID
      Me.BatchID = batch.BatchId

      If AscentInfo.KC10OrGreater Then
         ' Use the KC10+ batch implementation
         Dim ACBatch_10 = CType(batch, ACDB10.Batch)
         Me.ScanStationID = ACBatch_10.ScanStationID
         Me.ScanUser = ACBatch_10.ScanUser
         Me.HasError = ACBatch_10.HasError

         ' the cast back to ACDB fails since it compares with a KC10 version of the batch.
         If CanFilterOnBatchField Then
            ' Read only when the caller passes CanFilterOnBatchField as True; otherwise it stays
            ' Nothing.
            BatchFieldValue = ACBatch_10.BatchFieldValue
         End If
      End If
   End Sub
End Class
