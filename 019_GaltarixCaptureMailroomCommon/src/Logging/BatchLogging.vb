' Routes batch-scoped logging through the shared BatchLogger. StartBatchLogging derives a module
' name and a file prefix from the OEM object, initializes BatchLogger and then sets the
' initialized flag. Log forwards each message through InternalLog. EndBatchLogging de-initializes
' BatchLogger under the module name it derives again from the OEM object's prefix.
Imports Galtarix.OEM
Imports Galtarix.Mailroom.Logger

Namespace Logging
Public Module BatchLogging

   Private _loggingInitialized As Boolean = False

   Public ReadOnly Property LoggingInitialized() As Boolean
      Get
         LoggingInitialized = _loggingInitialized
      End Get
   End Property

   Public Sub Log(ByVal eType As LogLevels, ByVal strFunction As String, ByVal strLogText As String, Optional ByVal nErrNumber As Integer =
                  0, Optional bShowOnUi As Boolean = False)
      InternalLog(eType, strFunction, strLogText, nErrNumber, bShowOnUi)
   End Sub

   Public Sub StartBatchLogging(logPath As String, batchId As String, instance As Integer, iOem As IOEM_BaseRichClient)
      ' The rich-client overload takes the file prefix from the OEM object itself.
      Call StartBatchLogging(logPath, batchId, iOem.LogFilePrefix, instance, iOem)
   End Sub

   Public Sub StartBatchLogging(logPath As String, batchId As String, logFilePrefix As String, instance As Integer, iOem As IOEM_Base)
      Dim moduleName = GetModuleName(iOem)
      ' DOXIS, alternate stream of galtarix
      Dim prefix = If(iOem.IntegratorName = "SER", logFilePrefix.Replace("KTM", "DOXiS"), logFilePrefix)

      ' Only Validation with a positive instance puts the instance into the prefix: prefix "X",
      ' instance 2 and batch "B7" give "X#2_B7", while instance 0 gives "X_B7".
      Dim completePrefix = If(moduleName = ModuleNames.Validation And instance > 0,
        $"{prefix}#{instance}_{batchId}",
        $"{prefix}_{batchId}")
      BatchLogger.Init(logPath, completePrefix, moduleName.ToString())
      ' Set only after Init returns, and EndBatchLogging never clears it.
      _loggingInitialized = True
      BatchLogger.LogInformation("BatchLogging", "StartBatchLogging", $"{iOem.MsgBoxTitle} (Product Version: {iOem.ProductGaltarixVersion} - Components Version: {iOem.ComponentGaltarixVersion})", MethodStartEnd.None, False)
   End Sub

   Public Sub EndBatchLogging(iOem As IOEM_Base)
      BatchLogger.DeInit(GetModuleName(iOem).ToString())
   End Sub

   Private Sub InternalLog(ByVal eType As LogLevels, ByVal strFunction As String, ByVal strLogText As String, Optional ByVal nErrNumber As Integer =
                  0, Optional bShowOnUi As Boolean = False)
      ' The class name is passed empty, and nErrNumber is not forwarded.
      BatchLogger.Message(eType, "", strFunction, strLogText, MethodStartEnd.None, bShowOnUi)
   End Sub

   ''' <summary>
   ''' Substring checks run in order, so a prefix containing both "VAL" and "DR" maps to Validation,
   ''' and no match gives None.
   ''' </summary>
   Private Function GetModuleName(iOem As IOEM_Base) As ModuleNames
      If iOem.LogFilePrefix.Contains("VAL") Then
         Return ModuleNames.Validation
      End If
      If iOem.LogFilePrefix.Contains("VER") Then
         Return ModuleNames.Verification
      End If
      If iOem.LogFilePrefix.Contains("COR") Then
         Return ModuleNames.Correction
      End If
      If iOem.LogFilePrefix.Contains("DR") Then
         Return ModuleNames.DocReview
      End If
      Return ModuleNames.None
   End Function

End Module
End Namespace
