Option Strict On
Imports System.IO
Imports Galtarix.AC7.Mailroom.Common
Imports Galtarix.Mailroom.Common
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc

Public Module Main

    ''' <summary>
    ''' This function performs auto-foldering and then updates the batch after folder restructuring.
    ''' </summary>
    ''' <param name="oProject"> The AC runtime CascadeProject object </param>
    ''' <param name="oMailroomBatch"> Galtarix MailroomBatch object. </param>
    ''' <param name="oModifiedInfo">The value folders collection object , that know which folders and documents where modified</param>
    ''' <remarks></remarks>
    Public Sub PerformAutoFoldering(ByVal oProject As CscProject, ByVal oMailroomBatch As MailroomBatch, ByRef oModifiedInfo As ModifiedInfo)

        ' Foldering must run before AfterBatchRestructuring, which receives the same
        ' ModifiedInfo so it can update the folders and documents that foldering changed.
        Galtarix.Mailroom.Common.modMain.RaiseEventPerformAutoFoldering(oProject, oMailroomBatch.XRootFolder, False, _
                                                            oModifiedInfo, True)

        oMailroomBatch.AfterBatchRestructuring(oModifiedInfo)
    End Sub

    ''' <summary>
    ''' This function checks if the construted filepathname is already taken and used when writing the text file that holds the data extraction
    ''' default values. We do this to preven files to override each other in the same folder in cases where several documents exists in 
    ''' the same folder.
    ''' </summary>
    ''' <param name="FileName">Filename constructed in AC but we check for duplicates</param>
    ''' <returns>The unique pathname of the file</returns>
    ''' <remarks></remarks>
    Function GetUniqueFilename(ByVal FileName As String) As String
        Dim sFile As String = FileName
        Dim nIndex As Integer = 0
        Dim fileInfo As FileInfo = New FileInfo(sFile)
        Dim sPath As String = fileInfo.DirectoryName
        Dim sExtension As String = fileInfo.Extension
        ' This is the name without its extension: "scan.pdf" gives "scan", and a name with no
        ' extension is kept whole.
        Dim sBasename As String = fileInfo.Name.Substring(0, fileInfo.Name.Length - sExtension.Length)

        ' Returns the input unchanged if no file exists there. Otherwise it counts up from 1
        ' on the original base name: with scan.pdf and scan_1.pdf taken, the result is
        ' scan_2.pdf in the same directory.
        While (fileInfo.Exists)
            nIndex = nIndex + 1
            sFile = sPath + "\" + sBasename + "_" + nIndex.ToString + sExtension
            fileInfo = New FileInfo(sFile)
        End While

        Return sFile
    End Function


    ''' <summary>
    ''' Looks for xdocinfo by document GUID.
    ''' </summary>
    ''' <param name="oXRootFolder">CscXfolder where to look for xdocinfo</param>
    ''' <param name="GUID">document guid</param>
    ''' <returns>CscXDocinfo</returns>
    Public Function GetXDocInfoByDocGUID(ByVal oXRootFolder As CscXFolder, ByVal GUID As String) As CscXDocInfo
        ' Scans every document in the tree by global index and returns the first whose
        ' __DOCGUID equals the given value. Documents without that value are skipped, and
        ' Nothing is returned when none match.
        For nIndex As Integer = 0 To CType(oXRootFolder, ICscXFolder).GetTotalDocumentCount() - 1
            Dim xDocInfo As CscXDocInfo = CType(oXRootFolder, ICscXFolder).GetDocInfoByGlobalIndex(nIndex)
            If (CType(xDocInfo, ICscXDocInfo).XValues().ItemExists("__DOCGUID")) Then
                If (CType(xDocInfo, ICscXDocInfo).XValues().ItemByName("__DOCGUID").Value = GUID) Then
                    Return xDocInfo
                End If
            End If
        Next
        Return Nothing
    End Function


End Module
