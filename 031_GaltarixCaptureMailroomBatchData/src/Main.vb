Imports System.IO
Imports Galtarix.Cascade.Project
Imports Galtarix.Mailroom.Common

Namespace Galtarix.Capture.Mailroom.BatchData

    ''' <summary>The batch library's helpers (joined from the older copy, 077): file names and the auto-foldering.</summary>
    Public Module Main

        ''' <summary>
        ''' The project sorts the batch's documents into folders; what it changed (oModifiedInfo) goes back to the batch.
        ''' </summary>
        Public Sub PerformAutoFoldering(ByVal oProject As CscProject, ByVal oMailroomBatch As MailroomBatch, ByRef oModifiedInfo As ModifiedInfo)
            ' Foldering must run before AfterBatchRestructuring, which receives the same
            ' ModifiedInfo so it can update the folders and documents that foldering changed.
            modMain.RaiseEventPerformAutoFoldering(oProject, oMailroomBatch.XRootFolder, False, oModifiedInfo, True)
            oMailroomBatch.AfterBatchRestructuring(oModifiedInfo)
        End Sub

        ''' <summary>
        ''' The file name itself when no file has it; else the first free "name_n.ext" (n from 1) in the same folder,
        ''' so that documents of one folder do not overwrite each other's files.
        ''' </summary>
        Function GetUniqueFilename(ByVal FileName As String) As String
            Dim fileInfo As New FileInfo(FileName)
            Dim sExtension As String = fileInfo.Extension
            Dim sBasename As String = fileInfo.Name.Substring(0, fileInfo.Name.Length - sExtension.Length)
            Dim sFile As String = FileName
            Dim nIndex As Integer = 0
            While File.Exists(sFile)
                nIndex += 1
                sFile = Path.Combine(fileInfo.DirectoryName, sBasename & "_" & nIndex & sExtension)
            End While
            Return sFile
        End Function

    End Module

End Namespace
