' Wraps file, directory, document, folder, project and image operations so that, when high
' availability is on, a call that throws is retried until it succeeds or a time window runs out.
' Three shared fields hold the settings: the on/off switch, the window in seconds and the pause
' between tries in milliseconds. InitializeHAParameters sets them, and every wrapper reads them at
' call time, so calls made before it use the defaults (off, 120 s, 500 ms). When the switch is
' off, each wrapper makes one direct call and any exception reaches the caller. Most wrappers
' rethrow the last exception once the window is exceeded; the two existence checks return False
' and project loading reports failure through its return value instead.
Imports System.IO
''' <summary>
''' High Availability File Operations
''' </summary>
Public Class HAFileOperations
    ''' <summary>
    ''' Retry window in whole seconds, measured from the first attempt of a single wrapper call, not
    ''' shared across calls.
    ''' </summary>
    Private Shared _maxRetrySeconds As Integer = 120
    ''' <summary>
    ''' Fixed pause between failed attempts; with the defaults a call that keeps failing makes about
    ''' 240 tries (120 s / 0.5 s) plus the time the operations themselves take.
    ''' </summary>
    Private Shared _maxMilliSecondsBetweenRetries As Integer = 500
    ''' <summary>
    ''' Master switch: when False, every wrapper below skips its retry loop and calls the operation
    ''' exactly once.
    ''' </summary>
    Private Shared _useHighAvailabilty As Boolean = False
    ''' <summary>
    ''' Updates the shared settings for all later calls in the process, then hands the same three
    ''' values to a newly created CscHighAvailability through its Initialize call.
    ''' </summary>
    Public Shared Sub InitializeHAParameters(ByVal bUseHa As Boolean, ByVal nmaxRetrySeconds As Integer, ByVal nmaxMilliSecondsBetweenRetries As Integer)
        Dim HAConfig As Galtarix.Cascade.Project.CscHighAvailability
        HAConfig = New Galtarix.Cascade.Project.CscHighAvailability
        _maxRetrySeconds = nmaxRetrySeconds
        _maxMilliSecondsBetweenRetries = nmaxMilliSecondsBetweenRetries
        _useHighAvailabilty = bUseHa
        HAConfig.Initialize(_useHighAvailabilty, _maxRetrySeconds, _maxMilliSecondsBetweenRetries)
    End Sub

    ''' <summary>
    ''' Read-only views of the shared settings, so callers can see the values InitializeHAParameters
    ''' set but cannot change them directly.
    ''' </summary>
    Public Shared ReadOnly Property UseHA() As Boolean
        Get
            Return _useHighAvailabilty
        End Get
    End Property

    Public Shared ReadOnly Property MaxRetrySeconds() As Integer
        Get
            Return _maxRetrySeconds
        End Get
    End Property

    Public Shared ReadOnly Property MaxMilliSecondsBetweenRetries() As Integer
        Get
            Return _maxMilliSecondsBetweenRetries
        End Get
    End Property

    ''' <summary>
    ''' Copies a file; bOverwrite is passed straight to File.Copy, so with the default False an
    ''' existing destination makes the copy throw, and in HA mode that error is retried until the
    ''' window expires.
    ''' </summary>
    Public Shared Sub HA_CopyFile(ByVal sourcePath As String, ByVal destinationPath As String, Optional ByVal bOverwrite As Boolean = False)
        If _useHighAvailabilty Then
            Dim bSuccess As Boolean = False
            Dim startDate As DateTime = Now()

            ' Pattern shared by most wrappers: success reaches Exit Do and leaves the loop; a
            ' failure inside the window jumps to the sleep label, pauses, and loops back for
            ' another attempt.
            Do Until bSuccess
                Try
                    File.Copy(sourcePath, destinationPath, bOverwrite)
                    bSuccess = True
                Catch ex As Exception
                    ' The test is strictly greater than, so with a 120 s window a failure at 119.9
                    ' s still sleeps and tries again, and only a failure after 120 s is rethrown,
                    ' keeping the original stack trace.
                    If Now().Subtract(startDate).TotalSeconds > _maxRetrySeconds Then
                        Throw
                    Else
                        GoTo sleep
                    End If
                End Try
                ' Reached only after a successful attempt; it skips the sleep label so success
                ' returns at once.
                Exit Do
sleep:
                Threading.Thread.Sleep(_maxMilliSecondsBetweenRetries)
            Loop
        Else
            ' HA off: a single attempt with no retry and no pause.
            File.Copy(sourcePath, destinationPath, bOverwrite)
        End If
    End Sub

    ''' <summary>
    ''' Moves a file with the same retry rules; a move that fails after partly acting is simply
    ''' tried again with the same paths.
    ''' </summary>
    Public Shared Sub HA_MoveFile(ByVal sourcePath As String, ByVal destinationPath As String)
        If _useHighAvailabilty Then
            Dim bSuccess As Boolean = False
            Dim startDate As DateTime = Now()

            Do Until bSuccess
                Try
                    File.Move(sourcePath, destinationPath)
                    bSuccess = True
                Catch ex As Exception
                    If Now().Subtract(startDate).TotalSeconds > _maxRetrySeconds Then
                        Throw
                    Else
                        GoTo sleep
                    End If
                End Try
                Exit Do
sleep:
                Threading.Thread.Sleep(_maxMilliSecondsBetweenRetries)
            Loop
        Else
            File.Move(sourcePath, destinationPath)
        End If
    End Sub

    ''' <summary>
    ''' Deletes a file, retrying any exception such as a lock held by another process until the
    ''' window is exceeded.
    ''' </summary>
    Public Shared Sub HA_DeleteFile(ByVal filePath As String)
        If _useHighAvailabilty Then
            Dim bSuccess As Boolean = False
            Dim startDate As DateTime = Now()

            Do Until bSuccess
                Try
                    File.Delete(filePath)
                    bSuccess = True
                Catch ex As Exception
                    If Now().Subtract(startDate).TotalSeconds > _maxRetrySeconds Then
                        Throw
                    Else
                        GoTo sleep
                    End If
                End Try
                Exit Do
sleep:
                Threading.Thread.Sleep(_maxMilliSecondsBetweenRetries)
            Loop
        Else
            File.Delete(filePath)
        End If
    End Sub

    ''' <summary>
    ''' Deletes a directory recursively (second argument True), so its whole contents are removed;
    ''' each retry starts the recursive delete again on whatever remains.
    ''' </summary>
    Public Shared Sub HA_DeleteDirectory(ByVal directoryPath As String)
        If _useHighAvailabilty Then
            Dim bSuccess As Boolean = False
            Dim startDate As DateTime = Now()

            Do Until bSuccess
                Try
                    Directory.Delete(directoryPath, True)
                    bSuccess = True
                Catch ex As Exception
                    If Now().Subtract(startDate).TotalSeconds > _maxRetrySeconds Then
                        Throw
                    Else
                        GoTo sleep
                    End If
                End Try
                Exit Do
sleep:
                Threading.Thread.Sleep(_maxMilliSecondsBetweenRetries)
            Loop
        Else
            Directory.Delete(directoryPath, True)
        End If
    End Sub

    ''' <summary>
    ''' Opens a new text file for writing and returns the writer, which the caller owns and must
    ''' close.
    ''' </summary>
    Public Shared Function HA_CreateText(ByVal filePath As String) As StreamWriter
        If _useHighAvailabilty Then
            Dim bSuccess As Boolean = False
            Dim startDate As DateTime = Now()

            Do Until bSuccess
                Try
                    Dim value As StreamWriter = File.CreateText(filePath)
                    bSuccess = True
                    ' Returning from inside the Try is the only way out of the loop on success, so
                    ' the code after the loop is never reached in HA mode.
                    Return value
                Catch ex As Exception
                    If Now().Subtract(startDate).TotalSeconds > _maxRetrySeconds Then
                        Throw
                    Else
                        GoTo sleep
                    End If
                End Try
                Exit Do
sleep:
                Threading.Thread.Sleep(_maxMilliSecondsBetweenRetries)
            Loop
        End If
        ' Reached only when HA is off; a single attempt whose exception goes to the caller.
        Return File.CreateText(filePath)
    End Function

    ''' <summary>
    ''' Checks whether a file exists; in HA mode an exception during the check is retried, and once
    ''' the window is exceeded the answer is False rather than an error.
    ''' </summary>
    Public Shared Function HA_FileExists(ByVal filename As String) As Boolean
        If _useHighAvailabilty Then
            Dim startDate As DateTime = Now()

            Do
                Try
                    Return File.Exists(filename)
                Catch ex As Exception
                    If Now().Subtract(startDate).TotalSeconds > _maxRetrySeconds Then
                        'we've tried for maxRetrySeconds seconds to find this file but could not.  file just probably does not exist
                        Return False
                    Else
                        GoTo sleep
                    End If
                End Try
                Exit Do
sleep:
                Threading.Thread.Sleep(_maxMilliSecondsBetweenRetries)
            Loop
        Else
            Return File.Exists(filename)
        End If
    End Function

    ''' <summary>
    ''' Directory counterpart of HA_FileExists with the same rule: an exception inside the window is
    ''' retried, and one after it yields False.
    ''' </summary>
    Public Shared Function HA_DirectoryExists(ByVal path As String) As Boolean
        If _useHighAvailabilty Then
            Dim startDate As [DateTime] = Now()

            Do
                Try
                    Return Directory.Exists(path)
                Catch ex As Exception
                    If Now().Subtract(startDate).TotalSeconds > _maxRetrySeconds Then
                        'we've tried for maxRetrySeconds seconds to check the existence of this directory but could not.
                        Return False
                    Else
                        GoTo SleepNow
                    End If
                End Try

                Exit Do
SleepNow:
                Threading.Thread.Sleep(_maxMilliSecondsBetweenRetries)
            Loop
        Else
            Return Directory.Exists(path)
        End If
    End Function

    ''' <summary>
    ''' Creates a directory, and any missing parent directories, through Directory.CreateDirectory,
    ''' retrying on failure.
    ''' </summary>
    Public Shared Sub HA_CreateDirectory(ByVal path As String)
        If _useHighAvailabilty Then
            Dim bSuccess As Boolean = False
            Dim startDate As DateTime = Now()

            Do Until bSuccess
                Try
                    Directory.CreateDirectory(path)
                    bSuccess = True
                Catch ex As Exception
                    If Now().Subtract(startDate).TotalSeconds > _maxRetrySeconds Then
                        Throw
                    Else
                        GoTo sleep
                    End If
                End Try
                Exit Do
sleep:
                Threading.Thread.Sleep(_maxMilliSecondsBetweenRetries)
            Loop
        Else
            Directory.CreateDirectory(path)
        End If
    End Sub

    ''' <summary>
    ''' Saves a root folder object in place; the retry loop here sleeps inside the Catch instead of
    ''' jumping to a label, which has the same effect.
    ''' </summary>
    Public Shared Sub HA_SaveRootXFolder(ByVal oRootXFolder As Galtarix.Cascade.XDoc.CscXFolder)
        If _useHighAvailabilty Then
            Dim bSuccess As Boolean = False
            Dim startDate As DateTime = Now()

            Do Until bSuccess
                Try
                    oRootXFolder.Save()
                    bSuccess = True
                Catch ex As Exception
                    If Now().Subtract(startDate).TotalSeconds > _maxRetrySeconds Then
                        Throw
                    End If
                    Threading.Thread.Sleep(_maxMilliSecondsBetweenRetries)
                End Try
            Loop
        Else
            oRootXFolder.Save()
        End If
    End Sub

    ''' <summary>
    ''' Saves the document under a new file name, retrying the SaveAs call until it succeeds or the
    ''' window is exceeded.
    ''' </summary>
    Public Shared Sub HA_SaveXDocumentAs(ByVal oXDoc As Galtarix.Cascade.XDoc.CscXDocument, ByVal newFilename As String)
        If _useHighAvailabilty Then
            Dim bSuccess As Boolean = False
            Dim startDate As DateTime = Now()
            ' Local copy of the window; it holds the value read when this call started.
            Dim maxHACopyRetryDuration As Integer = _maxRetrySeconds

            Do Until bSuccess
                Try
                    oXDoc.SaveAs(newFilename)
                    bSuccess = True
                Catch ex As Exception
                    If Now().Subtract(startDate).TotalSeconds > maxHACopyRetryDuration Then
                        Throw
                    Else
                        GoTo sleep
                    End If
                End Try
                Exit Do
sleep:
                Threading.Thread.Sleep(_maxMilliSecondsBetweenRetries)
            Loop
        Else
            oXDoc.SaveAs(newFilename)
        End If
    End Sub

    ''' <summary>
    ''' Saves the document to its current file name; an error inside the window is followed by a
    ''' pause and a new attempt, and one after it is rethrown.
    ''' </summary>
    Public Shared Sub HA_SaveXDocument(ByVal oXDoc As Galtarix.Cascade.XDoc.CscXDocument)
        If _useHighAvailabilty Then
            Dim bSuccess As Boolean = False
            Dim startDate As DateTime = Now()

            Do Until bSuccess
                Try
                    oXDoc.Save()
                    bSuccess = True
                Catch ex As Exception
                    If Now().Subtract(startDate).TotalSeconds > _maxRetrySeconds Then
                        Throw
                    Else
                        Threading.Thread.Sleep(_maxMilliSecondsBetweenRetries)
                    End If
                End Try
            Loop
        Else
            oXDoc.Save()
        End If
    End Sub

    'HA Save a client xdoc to file, 
    Public Shared Sub HA_SaveXDocToFile(ByVal oXDoc As Galtarix.Cascade.XDoc.CscXDocument)
        ' Same retry behaviour as HA_SaveXDocument, using a local copy of the window taken at the
        ' start of the call.
        If _useHighAvailabilty Then
            Dim maxHACopyRetryDuration As Integer = _maxRetrySeconds
            '4.  Save Origin XDoc 
            Dim bSuccess As Boolean = False
            Dim startDate As DateTime = Now()

            Do Until bSuccess
                Try
                    oXDoc.Save()
                    bSuccess = True
                Catch ex As Exception
                    If Now().Subtract(startDate).TotalSeconds > maxHACopyRetryDuration Then
                        Throw
                    Else
                        GoTo sleep
                    End If
                End Try
                Exit Do
sleep:
                Threading.Thread.Sleep(_maxMilliSecondsBetweenRetries)
            Loop
        Else
            oXDoc.Save()
        End If
    End Sub

    ''' <summary>
    ''' Loads the document that oXDocInfo refers to, saves it under sDefaultXDocFilename when that
    ''' differs from its current name, and then deletes the old file.
    ''' </summary>
    Public Shared Sub HA_SaveXDocToFile(ByVal oXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo, ByVal sDefaultXDocFilename As String)
        'typical example:
        'oXDocInfo is located in working xdoc, in temp directory
        '   Get the xdocument from oXDocInfo
        '   If oXDocInfo.filename is not sDefaultXDocFilename then save the changed xdoc to the xdoc file using heavy book protocol 
        '       and delete the oDocInfo.filename file 
        '   Just save the changed oXDoc otherwise.
        Dim oldFilename As String = oXDocInfo.FileName
        ' Case-insensitive comparison; for example, info file C:\Temp\Work.xdc against default
        ' D:\Batch\doc.xdc gives True (save under the new name, then delete), while
        ' C:\TEMP\WORK.XDC against c:\temp\work.xdc gives False and only saves in place.
        Dim bSaveAs As Boolean = String.Compare(sDefaultXDocFilename, oXDocInfo.FileName, True) <> 0
        ' The document is obtained through the HA loader, so reading it is retried under the same
        ' window before any save is attempted.
        Dim oXDoc As Galtarix.Cascade.XDoc.CscXDocument = HA_LoadXDocFromXDocInfo(oXDocInfo)

        If _useHighAvailabilty Then
            Dim bSuccess As Boolean = False
            Dim startDate As DateTime = Now()
            Dim nHARetry As Integer = _maxRetrySeconds
            '   save the new xdoc
            Do Until bSuccess
                Try
                    ' Setting FileName before Save redirects the save to the default name; setting
                    ' it again on a retry has no further effect.
                    If bSaveAs Then
                        oXDoc.FileName = sDefaultXDocFilename
                    End If
                    oXDoc.Save()
                    bSuccess = True
                Catch ex As Exception
                    If Now().Subtract(startDate).TotalSeconds > nHARetry Then
                        Throw
                    Else
                        GoTo sleep
                    End If
                End Try
                Exit Do
sleep:
                Threading.Thread.Sleep(_maxMilliSecondsBetweenRetries)
            Loop
            ' The old file is deleted only after the save has succeeded, so a save that times out
            ' leaves the original file in place.
            If bSaveAs Then
                bSuccess = False
                ' The delete gets its own full window, because the clock is restarted here rather
                ' than continuing from the save.
                startDate = Now()
                Do Until bSuccess
                    Try
                        System.IO.File.Delete(oldFilename)
                        bSuccess = True
                    Catch ex As Exception
                        If Now().Subtract(startDate).TotalSeconds > nHARetry Then
                            Throw
                        Else
                            GoTo sleepDelete
                        End If
                    End Try
                    Exit Do
sleepDelete:
                    Threading.Thread.Sleep(_maxMilliSecondsBetweenRetries)
                Loop
            End If
        Else
            ' HA off: the same save-then-delete order, with no retries; if Save throws, the delete
            ' is skipped.
            If bSaveAs Then
                oXDoc.FileName = sDefaultXDocFilename
                oXDoc.Save()
                System.IO.File.Delete(oldFilename)
            Else
                oXDoc.Save()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads a project into the caller's object; in HA mode a timeout sets oProject to Nothing,
    ''' puts the last exception message in errMsg and returns False instead of throwing.
    ''' </summary>
    Public Shared Function HA_LoadProject(ByRef oProject As Galtarix.Cascade.Project.CscProject, ByVal sProjectPath As String, ByRef errMsg As String) As Boolean
        If _useHighAvailabilty Then
            Dim bSuccess As Boolean = False
            Dim startDate As DateTime = Now()

            Do Until bSuccess
                Try
                    oProject.Load(sProjectPath)
                    bSuccess = True
                Catch ex As Exception
                    If Now().Subtract(startDate).TotalSeconds > _maxRetrySeconds Then
                        ' The caller's reference is cleared on timeout, so the caller must check
                        ' the return value before using oProject again.
                        oProject = Nothing
                        errMsg = ex.Message
                        Return False
                    Else
                        Threading.Thread.Sleep(_maxMilliSecondsBetweenRetries)
                    End If
                End Try
            Loop
            Return True
        Else
            ' HA off: an exception from Load goes to the caller, and errMsg is left untouched.
            oProject.Load(sProjectPath)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Creates a new folder object and loads it from the given file, retrying the Load on that same
    ''' object.
    ''' </summary>
    Public Shared Function HA_LoadRootXFolder(ByVal sXFolderFilename As String) As Galtarix.Cascade.XDoc.CscXFolder
        Dim oRootXFolder As Galtarix.Cascade.XDoc.CscXFolder = New Galtarix.Cascade.XDoc.CscXFolder

        If _useHighAvailabilty Then
            Dim bSuccess As Boolean = False
            Dim startDate As DateTime = Now()

            Do Until bSuccess
                Try
                    oRootXFolder.Load(sXFolderFilename)
                    bSuccess = True
                Catch ex As Exception
                    If Now().Subtract(startDate).TotalSeconds > _maxRetrySeconds Then
                        Throw
                    Else
                        Threading.Thread.Sleep(_maxMilliSecondsBetweenRetries)
                    End If
                End Try
            Loop
        Else
            oRootXFolder.Load(sXFolderFilename)
        End If

        Return oRootXFolder
    End Function

    ''' <summary>
    ''' Reads the document from the info object; in HA mode an exception raised while reading the
    ''' XDocument property is retried until the window is exceeded.
    ''' </summary>
    Public Shared Function HA_LoadXDocFromXDocInfo(ByVal oXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo) As Galtarix.Cascade.XDoc.CscXDocument
        Dim oXDoc As Galtarix.Cascade.XDoc.CscXDocument = Nothing

        If _useHighAvailabilty Then
            Dim bSuccess As Boolean = False
            Dim startDate As DateTime = Now()
            Do
                Try
                    oXDoc = oXDocInfo.XDocument
                    bSuccess = True
                Catch ex As Exception
                    If Now().Subtract(startDate).TotalSeconds > _maxRetrySeconds Then
                        Throw
                    Else
                        Threading.Thread.Sleep(_maxMilliSecondsBetweenRetries)
                    End If
                End Try
            Loop Until bSuccess
        Else
            oXDoc = oXDocInfo.XDocument
        End If

        Return oXDoc
    End Function

    ''' <summary>
    ''' Loads a document from a file into a new CscXDocument, reusing the same instance on every
    ''' retry.
    ''' </summary>
    Public Shared Function HA_LoadXDoc(ByVal xDocFilename As String) As Galtarix.Cascade.XDoc.CscXDocument
        Dim xdoc As Galtarix.Cascade.XDoc.CscXDocument = New Galtarix.Cascade.XDoc.CscXDocument
        If _useHighAvailabilty Then
            Dim bSuccess As Boolean = False
            Dim startDate As DateTime = Now()
            Do
                Try
                    xdoc.Load(xDocFilename)
                    bSuccess = True
                Catch ex As Exception
                    If Now().Subtract(startDate).TotalSeconds > _maxRetrySeconds Then
                        Throw
                    Else
                        Threading.Thread.Sleep(_maxMilliSecondsBetweenRetries)
                    End If
                End Try
            Loop Until bSuccess
        Else
            xdoc.Load(xDocFilename)
        End If

        Return xdoc
    End Function

    ''' <summary>
    ''' Imports a source file of the given type into an existing document, calling Import again on
    ''' that same document after each failed attempt.
    ''' </summary>
    Public Shared Sub HA_ImportFileToXDoc(ByVal xDoc As Galtarix.Cascade.XDoc.CscXDocument, ByVal sourceFilename As String, ByVal sourceFileType As String)
        If _useHighAvailabilty Then
            Dim bSuccess As Boolean = False
            Dim startDate As DateTime = Now()

            Do
                Try
                    xDoc.Import(sourceFilename, sourceFileType)
                    bSuccess = True
                Catch ex As Exception
                    If Now().Subtract(startDate).TotalSeconds > _maxRetrySeconds Then
                        Throw
                    Else
                        Threading.Thread.Sleep(_maxMilliSecondsBetweenRetries)
                    End If
                End Try
            Loop Until bSuccess
        Else
            xDoc.Import(sourceFilename, sourceFileType)
        End If
    End Sub

    ''' <summary>
    ''' Decides by file name alone, ignoring case: for example, Scan.PDF gives True and scan.pdf.tif
    ''' gives False.
    ''' </summary>
    Public Shared Function IsFilePDF(ByVal fileName As System.String) As System.Boolean
        If fileName Is Nothing Then
            Throw New System.ArgumentNullException()
        End If

        Return fileName.ToLower().EndsWith(".pdf")
    End Function

    ''' <summary>
    ''' Copies a multi-page image by writing each page to its own file and returns the written paths
    ''' through copiedTif; it returns False when the source cannot be loaded or does not support
    ''' multiple pages.
    ''' </summary>
    Public Shared Function HA_CopyTIF(ByVal sourceTif As String, ByVal destinationTif As String, ByRef copiedTif As String()) As Boolean
        Dim oImage As Galtarix.Cascade.Image.CscImage = New Galtarix.Cascade.Image.CscImage
        Dim enumImage As Integer

        Try
            ' Loads page 0; a load failure is turned into a False return instead of an exception.
            oImage.Load(sourceTif, 0)
        Catch ex As Exception
            Return False
        End Try
        ' Page counting is done only for formats that report multiple-page support; others return
        ' False without copying anything.
        If oImage.SupportsMultiplePages Then
            enumImage = oImage.StgFilterControl(CType(1, Galtarix.Cascade.XDoc.CscImageFileFormat), Galtarix.Cascade.XDoc.CscStgControlOptions.CscSTGControl_EnumerateActive, sourceTif)
        Else
            'Nothing to do in this case, not supported.
            Return False
        End If
        ' Only sources with more than one page are split; with one page or fewer the file is
        ' copied whole.
        If enumImage > 1 Then
            ' ReDim with an upper bound of enumImage - 1 gives exactly one slot per page, for
            ' example three slots (0 to 2) for a three-page file.
            ReDim copiedTif(enumImage - 1)
            ' The split, the per-page saves and the restore below are not wrapped in retries, so
            ' any exception here goes straight to the caller.
            oImage.StgFilterControl(oImage.FileFormat, Galtarix.Cascade.XDoc.CscStgControlOptions.CscSTGControl_SplitIntoFiles, sourceTif)
            For nImageIndex As Integer = 0 To enumImage - 1
                If nImageIndex = 0 Then
                    ' Page 0 is already loaded from the first Load, so it is saved under the exact
                    ' destination name.
                    oImage.Save(destinationTif, CType(0, Galtarix.Cascade.XDoc.CscImageFileFormat))
                    copiedTif(nImageIndex) = destinationTif
                Else
                    ' Because page 0 now exists at destinationTif, later pages get numbered names:
                    ' for out\scan.tif a three-page source yields scan.tif, scan_1.tif and
                    ' scan_2.tif, assuming no such files existed before.
                    Dim sCopiedTif As String = GetUniqueFilename(destinationTif)
                    oImage.Load(sourceTif, nImageIndex)
                    oImage.Save(sCopiedTif, CType(0, Galtarix.Cascade.XDoc.CscImageFileFormat))
                    copiedTif(nImageIndex) = sCopiedTif
                End If
            Next
            ' Called after every page has been saved, using the same source path as the split.
            oImage.StgFilterControl(oImage.FileFormat, Galtarix.Cascade.XDoc.CscStgControlOptions.CscSTGControl_Restore, sourceTif)
        Else
            ' With one page or fewer, this is a plain copy under the HA retry rules, and copiedTif
            ' holds the destination alone.
            HA_CopyFile(sourceTif, destinationTif)
            copiedTif = New String() {destinationTif}
        End If
        Return True
    End Function

    ''' <summary>
    ''' Returns the given name if no file has it, otherwise the first free name of the form
    ''' base_N.ext with N counting up from 1.
    ''' </summary>
    Private Shared Function GetUniqueFilename(ByVal fileName As String) As String
        Dim uniqueFilename As String
        Dim currentIndex As Integer = 0
        Dim baseName As String, extention As String

        uniqueFilename = fileName
        Dim file As New FileInfo(uniqueFilename)
        Dim directoryName As String = file.DirectoryName
        extention = file.Extension
        ' Strips the extension to get the base name; for report.tif this gives report and .tif,
        ' and for a name without an extension the base name is the whole name.
        baseName = file.Name.Substring(0, file.Name.Length - extention.Length)
        ' Each probe builds a fresh FileInfo; for example, if scan.tif and scan_1.tif both exist,
        ' the loop stops at scan_2.tif.
        While file.Exists
            currentIndex += 1
            ' Numbered names are built with a backslash separator in the original file's
            ' directory.
            uniqueFilename = directoryName & "\" & baseName & "_" & currentIndex.ToString & extention
            file = New FileInfo(uniqueFilename)
        End While

        Return uniqueFilename
    End Function

    ''' <summary>
    ''' Clears the read-only attribute on the given file through
    ''' FileFunctions.RemoveReadOnlyAttributes, retrying on failure in HA mode and calling it once
    ''' otherwise.
    ''' </summary>
    Public Shared Sub HA_RemoveReadOnlyAttributes(ByVal filename As String)
        If _useHighAvailabilty Then
            Dim success As Boolean = False
            Dim startDate As DateTime = Now()

            Do
                Try
                    FileFunctions.RemoveReadOnlyAttributes(filename, False, True)
                    success = True
                Catch ex As Exception
                    If Now().Subtract(startDate).TotalSeconds > _maxRetrySeconds Then
                        Throw
                    Else
                        Threading.Thread.Sleep(_maxMilliSecondsBetweenRetries)
                    End If
                End Try
            Loop Until success
        Else
            FileFunctions.RemoveReadOnlyAttributes(filename, False, True)
        End If
    End Sub

End Class
