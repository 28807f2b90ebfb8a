' Wraps file, directory, image, project and document operations in a retry loop that is switched
' on by one shared flag. InitializeHAParameters sets three shared fields that every HA_ method
' reads. When the flag is off, each method makes a single direct call. When it is on, a failing
' call sleeps and retries until more than the set number of seconds has passed since the first
' attempt. After that the exception is rethrown, or a failure value is returned. HA_CopyTIF builds
' on HA_LoadImage, HA_LoadImagePage, HA_SaveImage and HA_CopyFile to split a multi-page TIFF into
' one output file per page.
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Project


Public Class HAFileOperations
#Region " Private variables "
    ''' <summary>
    ''' Deadline for every retry loop, measured from the first attempt. With the defaults of 120 s
    ''' and 500 ms, an operation that fails at once is tried about 240 times before the exception
    ''' escapes.
    ''' </summary>
    Private Shared m_MaxRetrySeconds As Integer = 120 ' Maximum time is seconds to retry before we give up
    Private Shared m_MaxMilliSecondsBetweenRetries As Integer = 500
    ''' <summary>
    ''' Retrying is off until InitializeHAParameters is called with True, so without that call every
    ''' HA_ method makes exactly one attempt.
    ''' </summary>
    Private Shared m_bUseHA As Boolean = False
#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Stores the values without checking them. A retry window of 0 gives close to a single
    ''' attempt, because any elapsed time exceeds it. Thread.Sleep rejects negative delays other
    ''' than -1, and -1 makes it wait forever.
    ''' </summary>
    Public Shared Sub InitializeHAParameters(ByVal bUseHA As Boolean, ByVal MaxRetrySeconds As Integer, ByVal MaxMillSecondsBetweenRetries As Integer)
        m_MaxRetrySeconds = MaxRetrySeconds
        m_MaxMilliSecondsBetweenRetries = MaxMillSecondsBetweenRetries
        m_bUseHA = bUseHA
    End Sub

    Public Shared ReadOnly Property UseHA() As Boolean
        Get
            Return m_bUseHA
        End Get
    End Property

    Public Shared ReadOnly Property MaxRetrySeconds() As Integer
        Get
            Return m_MaxRetrySeconds
        End Get
    End Property

    Public Shared ReadOnly Property MaxMilliSecondsBetweenRetries() As Integer
        Get
            Return m_MaxMilliSecondsBetweenRetries
        End Get
    End Property

    ''' <summary>
    ''' With overwrite left False, an existing destination makes File.Copy throw, so in HA mode that
    ''' case is retried for the whole window before the error reaches the caller.
    ''' </summary>
    Public Shared Sub HA_CopyFile(ByVal SourcePath As String, ByVal DestinationPath As String, Optional ByVal bOverwrite As Boolean = False)
        If m_bUseHA Then
            Dim bDone As Boolean = False
            Dim dtmStart As Date = Now()
            ' The same pattern is used in the methods below: bDone is set only after the call
            ' returns without an exception, so any failure leads to the elapsed-time check.
            Do Until bDone
                Try
                    IO.File.Copy(SourcePath, DestinationPath, bOverwrite)
                    bDone = True
                Catch ex As Exception
                    ' The check runs only after a failure, so the last attempt can begin just
                    ' under the deadline. The total time is the retry window plus one attempt and
                    ' at most one sleep.
                    If Now.Subtract(dtmStart).TotalSeconds > m_MaxRetrySeconds Then
                        Throw
                    End If
                    Threading.Thread.Sleep(m_MaxMilliSecondsBetweenRetries)
                End Try
            Loop
        Else
            ' Without HA, any exception from the call goes straight to the caller.
            IO.File.Copy(SourcePath, DestinationPath, bOverwrite)
        End If

    End Sub

    Public Shared Sub HA_MoveFile(ByVal SourcePath As String, ByVal DestinationPath As String)
        If m_bUseHA Then
            Dim bDone As Boolean = False
            Dim dtmStart As Date = Now()
            Do Until bDone
                Try
                    IO.File.Move(SourcePath, DestinationPath)
                    bDone = True
                Catch ex As Exception
                    If Now.Subtract(dtmStart).TotalSeconds > m_MaxRetrySeconds Then
                        Throw
                    End If
                    Threading.Thread.Sleep(m_MaxMilliSecondsBetweenRetries)
                End Try
            Loop
        Else
            IO.File.Move(SourcePath, DestinationPath)
        End If
    End Sub

    Public Shared Sub HA_DeleteFile(ByVal FilePath As String)
        If m_bUseHA Then
            Dim bDone As Boolean = False
            Dim dtmStart As Date = Now()
            Do Until bDone
                Try
                    IO.File.Delete(FilePath)
                    bDone = True
                Catch ex As Exception
                    If Now.Subtract(dtmStart).TotalSeconds > m_MaxRetrySeconds Then
                        Throw
                    End If
                    Threading.Thread.Sleep(m_MaxMilliSecondsBetweenRetries)
                End Try
            Loop
        Else
            IO.File.Delete(FilePath)
        End If
    End Sub

    ''' <summary>
    ''' The caller receives an open StreamWriter and is responsible for closing it. File.CreateText
    ''' truncates an existing file.
    ''' </summary>
    Public Shared Function HA_CreateText(ByVal FilePath As String) As IO.StreamWriter
        If m_bUseHA Then
            Dim bDone As Boolean = False
            Dim dtmStart As Date = Now()
            ' The HA loop is left only by returning the writer or by rethrowing, so the final
            ' Return runs only when HA is off.
            Do Until bDone
                Try
                    Dim oSW As IO.StreamWriter
                    oSW = IO.File.CreateText(FilePath)
                    bDone = True
                    Return oSW
                Catch ex As Exception
                    If Now.Subtract(dtmStart).TotalSeconds > m_MaxRetrySeconds Then
                        Throw
                    End If
                End Try
                Threading.Thread.Sleep(m_MaxMilliSecondsBetweenRetries)
            Loop
        End If
        Return IO.File.CreateText(FilePath)
    End Function

    ''' <summary>
    ''' Unlike the write operations, this method does not rethrow after the deadline. A call that
    ''' keeps failing is reported as False, the same result as a missing file.
    ''' </summary>
    Public Shared Function HA_FileExists(ByVal sFilename As String) As Boolean
        If m_bUseHA Then
            Dim dtmStart As Date = Now()
            Do
                Try
                    Return IO.File.Exists(sFilename)
                Catch ex As Exception
                    ' Here the sleep comes after the Try block, so it applies only to a failed
                    ' attempt; a successful attempt has already returned.
                    If Now.Subtract(dtmStart).TotalSeconds > m_MaxRetrySeconds Then
                        Return False
                    End If
                End Try
                Threading.Thread.Sleep(m_MaxMilliSecondsBetweenRetries)
            Loop
        Else
            Return IO.File.Exists(sFilename)
        End If
    End Function

    ''' <summary>
    ''' Follows the same rule as HA_FileExists: repeated failures past the deadline give False
    ''' rather than an exception.
    ''' </summary>
    Public Shared Function HA_DirectoryExists(ByVal Path As String) As Boolean
        If m_bUseHA Then
            Dim dtmStart As Date = Now()
            Do
                Try
                    Return IO.Directory.Exists(Path)
                Catch ex As Exception
                    If Now.Subtract(dtmStart).TotalSeconds > m_MaxRetrySeconds Then
                        Return False
                    End If
                End Try
                Threading.Thread.Sleep(m_MaxMilliSecondsBetweenRetries)
            Loop
        Else
            Return IO.Directory.Exists(Path)
        End If
    End Function

    ''' <summary>
    ''' Directory.CreateDirectory also builds any missing parent folders and does nothing when the
    ''' folder already exists, so repeating it is harmless.
    ''' </summary>
    Public Shared Sub HA_CreateDirectory(ByVal Path As String)
        If m_bUseHA Then
            Dim bDone As Boolean = False
            Dim dtmStart As Date = Now()
            Do Until bDone
                Try
                    IO.Directory.CreateDirectory(Path)
                    bDone = True
                Catch ex As Exception
                    If Now.Subtract(dtmStart).TotalSeconds > m_MaxRetrySeconds Then
                        Throw
                    End If
                    Threading.Thread.Sleep(m_MaxMilliSecondsBetweenRetries)
                End Try
            Loop
        Else
            IO.Directory.CreateDirectory(Path)
        End If
    End Sub

    Public Shared Sub HA_SaveRootXFolder(ByVal oRootXFolder As CscXFolder)
        If m_bUseHA Then
            Dim bDone As Boolean = False
            Dim dtmStart As Date = Now()
            Do Until bDone
                Try
                    oRootXFolder.Save()
                    bDone = True
                Catch ex As Exception
                    If Now.Subtract(dtmStart).TotalSeconds > m_MaxRetrySeconds Then
                        Throw
                    End If
                    Threading.Thread.Sleep(m_MaxMilliSecondsBetweenRetries)
                End Try
            Loop
        Else
            oRootXFolder.Save()
        End If
    End Sub

    ''' <summary>
    ''' lNumSeconds captures the window once at the start. A later InitializeHAParameters call
    ''' therefore does not move this call's deadline, while methods that read the field inside the
    ''' loop would see the change.
    ''' </summary>
    Public Shared Sub HA_SaveXDocumentAs(ByVal oXDoc As CscXDocument, ByVal sNewFilename As String)
        If m_bUseHA Then
            Dim lNumSeconds As Integer = m_MaxRetrySeconds
            Dim bDone As Boolean = False
            Dim dtmStart As Date = Now()
            Do Until bDone
                Try
                    oXDoc.SaveAs(sNewFilename)
                    bDone = True
                Catch ex As Exception
                    If Now.Subtract(dtmStart).TotalSeconds > lNumSeconds Then
                        Throw
                    End If
                    Threading.Thread.Sleep(m_MaxMilliSecondsBetweenRetries)
                End Try
            Loop
        Else
            oXDoc.SaveAs(sNewFilename)
        End If
    End Sub

    ''' <summary>
    ''' Images are unloaded before every save attempt, including each retry, so the unload is
    ''' repeated whenever a save fails.
    ''' </summary>
    Public Shared Sub HA_SaveXDocument(ByVal oXDoc As CscXDocument)
        If m_bUseHA Then
            Dim bDone As Boolean = False
            Dim dtmStart As Date = Now()
            Do Until bDone
                Try
                    oXDoc.CDoc.UnloadImages()
                    oXDoc.Save()
                    bDone = True
                Catch ex As Exception
                    If Now.Subtract(dtmStart).TotalSeconds > m_MaxRetrySeconds Then
                        Throw
                    End If
                    Threading.Thread.Sleep(m_MaxMilliSecondsBetweenRetries)
                End Try
            Loop
        Else
            oXDoc.CDoc.UnloadImages()
            oXDoc.Save()
        End If
    End Sub

    Public Shared Sub HA_SaveXDocToFile(ByVal oXDoc As CscXDocument)
        If m_bUseHA Then
            Dim lNumSeconds As Integer = m_MaxRetrySeconds
            Dim bDone As Boolean = False
            Dim dtmStart As Date = Now()
            Do Until bDone
                Try
                    oXDoc.Save()
                    bDone = True
                Catch ex As Exception
                    If Now.Subtract(dtmStart).TotalSeconds > lNumSeconds Then
                        Throw
                    End If
                    Threading.Thread.Sleep(m_MaxMilliSecondsBetweenRetries)
                End Try
            Loop
        Else
            oXDoc.Save()
        End If
    End Sub

    ''' <summary>
    ''' Saves the document under the default name, and only when that name differs from the current
    ''' one, removes the file under the old name afterwards.
    ''' </summary>
    Public Shared Sub HA_SaveXDocToFile(ByVal oXDocInfo As CscXDocInfo, ByVal sDefaultXDocFilename As String)
        Dim sOldFileName As String = oXDocInfo.FileName
        ' The comparison ignores case. For example, "A.xdc" and "a.xdc" count as equal, so the
        ' document is saved in place and nothing is deleted.
        Dim bChangeFilename As Boolean = (String.Compare(sDefaultXDocFilename, oXDocInfo.FileName, True) <> 0)
        Dim oXDoc As CscXDocument = oXDocInfo.XDocument()

        If m_bUseHA Then
            Dim lNumSeconds As Integer = m_MaxRetrySeconds
            Dim bDone As Boolean = False
            Dim dtmStart As Date = Now()
            Do Until bDone
                Try
                    ' Renaming is repeated inside the loop so that each retry saves to the new
                    ' name.
                    If bChangeFilename Then
                        oXDoc.FileName = sDefaultXDocFilename
                    End If
                    oXDoc.Save()
                    bDone = True
                Catch ex As Exception
                    If Now.Subtract(dtmStart).TotalSeconds > lNumSeconds Then
                        Throw
                    End If
                    Threading.Thread.Sleep(m_MaxMilliSecondsBetweenRetries)
                End Try
            Loop
            ' The deletion has its own fresh retry window and starts only after the save
            ' succeeded. A failed save therefore never leaves the document without a file on disk.
            If bChangeFilename Then
                bDone = False
                dtmStart = Now()
                Do Until bDone
                    Try
                        IO.File.Delete(sOldFileName)
                        bDone = True
                    Catch ex As Exception
                        If Now.Subtract(dtmStart).TotalSeconds > lNumSeconds Then
                            Throw
                        End If
                        Threading.Thread.Sleep(m_MaxMilliSecondsBetweenRetries)
                    End Try
                Loop
            End If
        Else
            ' Same order without retries: save under the new name first, then delete the old file.
            If bChangeFilename Then
                oXDoc.FileName = sDefaultXDocFilename
                oXDoc.Save()
                IO.File.Delete(sOldFileName)
            Else
                oXDoc.Save()
            End If
        End If
    End Sub

    ''' <summary>
    ''' In HA mode a load that keeps failing does not throw. The caller's project reference is
    ''' cleared, ErrMsg receives the last exception message, and the function returns False. Without
    ''' HA, a load error propagates as an exception instead.
    ''' </summary>
    Public Shared Function HA_LoadProject(ByRef oProject As CscProject, ByVal sProjectPath As String, ByRef ErrMsg As String) As Boolean
        If m_bUseHA Then
            Dim bDone As Boolean = False
            Dim dtmStart As Date = Now()
            Do Until bDone
                Try
                    oProject.Load(sProjectPath)
                    bDone = True
                Catch ex As Exception
                    If Now.Subtract(dtmStart).TotalSeconds > m_MaxRetrySeconds Then
                        ' The ByRef argument is set to Nothing, so after a False result the
                        ' caller's variable no longer points to the partly loaded project.
                        oProject = Nothing
                        ErrMsg = ex.Message
                        Return False
                    End If
                    Threading.Thread.Sleep(m_MaxMilliSecondsBetweenRetries)
                End Try
            Loop
        Else
            oProject.Load(sProjectPath)
        End If

        Return True
    End Function

    'Retries the RootXFolder file if first load attempt fails.
    Public Shared Function HA_LoadRootXFolder(ByVal sXFolderFilename As String) As CscXFolder
        If m_bUseHA Then
            Dim bDone As Boolean = False
            ' The same folder object is reused for each retry, and a fresh one is never created
            ' between attempts.
            Dim oRootXFolder As CscXFolder = New CscXFolder
            Dim dtmStart As Date = Now()
            Do Until bDone
                Try
                    oRootXFolder.Load(sXFolderFilename)
                    bDone = True
                Catch ex As Exception
                    If Now.Subtract(dtmStart).TotalSeconds > m_MaxRetrySeconds Then
                        Throw
                    End If
                    Threading.Thread.Sleep(m_MaxMilliSecondsBetweenRetries)
                End Try
            Loop
            Return oRootXFolder
        Else
            Dim oRootXFolder As CscXFolder = New CscXFolder
            oRootXFolder.Load(sXFolderFilename)
            Return oRootXFolder
        End If
    End Function

    ' Retries the XFDOC file when trying to get the XDocument if the first attempt fails
    Public Shared Function HA_LoadXDocFromXDocInfo(ByVal oXDocInfo As CscXDocInfo) As CscXDocument
        Dim oXDoc As CscXDocument = Nothing
        If m_bUseHA Then
            Dim bDone As Boolean = False
            Dim dtmStart As Date = Now()
            ' Uses a loop that tests at the bottom, which gives the same behaviour as the Do Until
            ' loops elsewhere: the first attempt always runs.
            Do
                Try
                    oXDoc = oXDocInfo.XDocument
                    bDone = True
                Catch ex As Exception
                    If Now.Subtract(dtmStart).TotalSeconds > m_MaxRetrySeconds Then
                        Throw
                    End If
                    Threading.Thread.Sleep(m_MaxMilliSecondsBetweenRetries)
                End Try
            Loop Until bDone
        Else
            oXDoc = oXDocInfo.XDocument
        End If
        Return oXDoc
    End Function

    ''' <summary>
    ''' After the deadline, the exception is replaced by a new Exception whose message starts with
    ''' "InternalSaveImage, ". The original exception type is not passed on.
    ''' </summary>
    Public Shared Sub HA_SaveImage(ByVal oImage As CscImage, ByVal sImageFilename As String)
        If m_bUseHA Then
            Dim bDone As Boolean = False
            bDone = False
            Dim dtmStart As Date = Now()
            Do Until bDone
                Try
                    oImage.Save(sImageFilename)
                    bDone = True
                Catch ex As Exception
                    If Now.Subtract(dtmStart).TotalSeconds > m_MaxRetrySeconds Then
                        Throw New Exception("InternalSaveImage, " & ex.Message)
                    End If
                    Threading.Thread.Sleep(m_MaxMilliSecondsBetweenRetries)
                End Try
            Loop
        Else
            oImage.Save(sImageFilename)
        End If
    End Sub

    ' Retries the image file when trying to get the Image if the first attempt fails
    Public Shared Function HA_LoadImage(ByVal sFilename As String) As CscImage
        ' The image always loads page index 0. HA_LoadImagePage is the variant for other pages.
        Dim oImage As CscImage = New CscImage
        If m_bUseHA Then
            Dim lNumSeconds As Integer = m_MaxRetrySeconds
            Dim bDone As Boolean = False
            Dim dtmStart As Date = Now()
            Do Until bDone
                Try
                    oImage.Load(sFilename, 0)
                    bDone = True
                Catch ex As Exception
                    If Now.Subtract(dtmStart).TotalSeconds > lNumSeconds Then
                        Throw
                    End If
                    Threading.Thread.Sleep(m_MaxMilliSecondsBetweenRetries)
                End Try
            Loop
        Else
            oImage.Load(sFilename, 0)
        End If

        Return oImage
    End Function

    ''' <summary>
    ''' Returns False, rather than throwing, when the source cannot be loaded or is not one of the
    ''' TIFF formats listed in IsTIF. Save and copy failures later on still throw.
    ''' </summary>
    Public Shared Function HA_CopyTIF(ByVal sSourceTIF As String, ByVal sDestinationTIF As String, ByRef sCopiedTIF() As String) As Boolean
        ' This routine makes a special effort to handle multiple-page TIFFs.
        ' The image file will be copied to the output directory, but if there is only
        ' one page, the files will be exactly the same.  If there is more than one page
        ' the subsequent pages will be saved with the same output directory but a _n is
        ' appended before the extension.

        Dim oImage As CscImage
        Dim nPageCount As Integer
        Try
            ' Any exception from loading, including one raised after the full HA retry window, is
            ' turned into a False result.
            oImage = HA_LoadImage(sSourceTIF)
        Catch ex As Exception
            Return False
        End Try

        If IsTIF(oImage.FileFormat) Then
            ' The page count is requested through the image library's storage filter, using the
            ' file path rather than the loaded image data.
            nPageCount = oImage.StgFilterControl(CscImageFileFormat.CIFF_TIF_G4, CscStgControlOptions.CSC_STGCTRL_PAGECOUNT, sSourceTIF)
        Else
            Return False
        End If

        ' A page count of 1 or less is copied file for file. HA_CopyFile does not overwrite here,
        ' so an existing destination fails after retries. sCopiedTIF then holds sDestinationTIF
        ' alone.
        If nPageCount > 1 Then
            ReDim sCopiedTIF(0 To nPageCount - 1)

            Dim nPage As Integer
            ' The source is opened through the storage filter before the page loop. The Finally
            ' block pairs this with a close even if a page load or save throws.
            oImage.StgFilterControl(oImage.FileFormat, CscStgControlOptions.CSC_STGCTRL_OPEN, sSourceTIF)
            Try

            For nPage = 0 To nPageCount - 1
                If nPage = 0 Then
                    ' Handle the first page different because it will not have _0 appended to the filename
                    HA_SaveImage(oImage, sDestinationTIF)
                    sCopiedTIF(nPage) = sDestinationTIF
                Else
                    ' Output names come from probing the disk. For "out\scan.tif", page 1 usually
                    ' becomes "out\scan_1.tif" because page 0 has just been written to
                    ' "out\scan.tif". If "out\scan_1.tif" already existed, page 1 would get
                    ' "out\scan_2.tif" instead, so the suffix is not always the page index.
                    Dim sOutputFilename As String = GetUniqueFilename(sDestinationTIF)
                    oImage = HA_LoadImagePage(sSourceTIF, nPage)
                    HA_SaveImage(oImage, sOutputFilename)
                    sCopiedTIF(nPage) = sOutputFilename
                End If
            Next
            Finally
                oImage.StgFilterControl(oImage.FileFormat, CscStgControlOptions.CSC_STGCTRL_CLOSE, sSourceTIF)
            End Try
        Else
            ' sCopiedTIF is replaced by a one-element array, so any array the caller passed in is
            ' discarded.
            HA_CopyFile(sSourceTIF, sDestinationTIF)
            sCopiedTIF = New String() {sDestinationTIF}
        End If

        Return True
    End Function

    ''' <summary>
    ''' Works like HA_LoadImage but loads the page given by nPageIndex, which HA_CopyTIF uses for
    ''' pages 1 and up.
    ''' </summary>
    Public Shared Function HA_LoadImagePage(ByVal sFilename As String, ByVal nPageIndex As Integer) As CscImage
        Dim oImage As CscImage = New CscImage
        If m_bUseHA Then
            Dim lNumSeconds As Integer = m_MaxRetrySeconds
            Dim bDone As Boolean = False
            Dim dtmStart As Date = Now()
            Do Until bDone
                Try
                    oImage.Load(sFilename, nPageIndex)
                    bDone = True
                Catch ex As Exception
                    If Now.Subtract(dtmStart).TotalSeconds > lNumSeconds Then
                        Throw
                    End If
                    Threading.Thread.Sleep(m_MaxMilliSecondsBetweenRetries)
                End Try
            Loop
        Else
            oImage.Load(sFilename, nPageIndex)
        End If

        Return oImage
    End Function

    ''' <summary>
    ''' Only the eight listed little-endian, big-endian, JPEG and LZW TIFF variants count as TIFF,
    ''' in both single-page and multi-page forms. Every other format makes HA_CopyTIF return False.
    ''' </summary>
    Private Shared Function IsTIF(ByVal eImgFileFormat As CscImageFileFormat) As Boolean
        Select Case eImgFileFormat
            Case CscImageFileFormat.CSC_IFF_TIFFBE_MultiPage, _
                 CscImageFileFormat.CSC_IFF_TIFFBE_Singlepage, _
                 CscImageFileFormat.CSC_IFF_TIFFLE_MultiPage, _
                 CscImageFileFormat.CSC_IFF_TIFFLE_Singlepage, _
                 CscImageFileFormat.CSC_IFF_TIFF_JPEG_MultiPage, _
                 CscImageFileFormat.CSC_IFF_TIFF_JPEG_Singlepage, _
                 CscImageFileFormat.CSC_IFF_TIFF_LZW_MultiPage, _
                 CscImageFileFormat.CSC_IFF_TIFF_LZW_Singlepage
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Returns the name unchanged when no file with that name exists. Otherwise it appends _1, _2
    ''' and so on before the extension until it finds a name that is not on disk. For example,
    ''' "C:\out\a.tif" becomes "C:\out\a_1.tif", or "C:\out\a_2.tif" when a_1 is taken.
    ''' </summary>
    Private Shared Function GetUniqueFilename(ByVal fileName As String) As String
        Dim uniqueFilename As String
        Dim currentIndex As Integer = 0
        Dim baseName As String, extention As String

        uniqueFilename = fileName
        Dim file As New IO.FileInfo(uniqueFilename)
        Dim directoryName As String = file.DirectoryName
        extention = file.Extension
        ' The extension includes its dot, so for "a.tif" the base name is "a" and the extension is
        ' ".tif". A name with no extension keeps its full name as the base.
        baseName = file.Name.Substring(0, file.Name.Length - extention.Length)
        While file.Exists
            currentIndex += 1
            ' The path is rebuilt with a backslash separator, and the loop does not stop until a
            ' free name is found.
            uniqueFilename = directoryName & "\" & baseName & "_" & currentIndex.ToString & extention
            file = New IO.FileInfo(uniqueFilename)
        End While

        Return uniqueFilename
    End Function
#End Region
End Class
