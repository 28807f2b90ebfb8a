Imports System.Reflection

Imports Galtarix.Mailroom.Common
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Locator

Namespace Galtarix.Mailroom.NewSamples
Public Module Main

#Region "Constants"

    Friend Const ROOT_NAMESPACE As String = "Galtarix.Mailroom.NewSamples"

    ''' <summary>
    ''' Directory name where the "old" version of New Samples are saved. The old names was "NewSamples" instead of the new name.
    ''' </summary>
    ''' <remarks></remarks>
    Public Const GENERIC_SAMPLES_DIR_OLD As String = "NewSamples"

    ''' <summary>
    ''' Directory name where samples are saved.
    ''' </summary>
    ''' <remarks>
    ''' Before 6.0, this Directory was named "NewSamples". But now this name clashs with techical layer names of NewSamples in the Cascade Transformation IDE.
    ''' </remarks>
    Public Const GENERIC_SAMPLES_DIR As String = "GenericSamples"

    ''' <summary>
    ''' Directory name where samples are saved for a specific document type.
    ''' </summary>
    ''' <remarks></remarks>
    Public Const SPECIFIC_SAMPLES_DIR As String = "SpecificSamples"

    ''' <summary>
    ''' Prefix for generation directory names
    ''' </summary>
    ''' <remarks></remarks>
    Public Const GEN_PREFIX As String = "Gen"

    ''' <summary>
    ''' Webhelp subfolder relativ to the MMB_DIR\KTM_WEBHELP folder
    ''' </summary>
    ''' <remarks></remarks>
    Friend Const WEBHELP_SUBFOLDER As String = "ProjectBuilder"

#End Region ' Constants

#Region "Methods"

#Region "Technical Methods"

    ''' <summary>
    ''' This function is a convenience function to creates directory structures for NewSamples auto online learning. If the directories already exists, no exception is thrown.
    ''' </summary>
    ''' <param name="rootFolder">Directory path name from the root to the current NewSamples folder. (No directory separator at the end!)</param>
    ''' <param name="generation">Current generation in use for the actual run.</param>
    ''' <remarks></remarks>
    Public Sub InitAutoOnlineLearningFolder(ByVal rootFolder As String, ByVal generation As Integer)

        ' Example: rootFolder "C:\NS" and generation 3 give "C:\NS\Gen3". A trailing separator on
        ' rootFolder would be doubled.
        If Not System.IO.Directory.Exists(rootFolder & System.IO.Path.DirectorySeparatorChar & GEN_PREFIX & generation.ToString) Then
            System.IO.Directory.CreateDirectory(rootFolder & System.IO.Path.DirectorySeparatorChar & GEN_PREFIX & generation.ToString)
        End If

        ' The database file is looked for in rootFolder, not in the generation folder. It is
        ' created only when absent, so an existing store is left as is.
        If Not System.IO.File.Exists(System.IO.Path.Combine(rootFolder, Galtarix.Transformation.Constants.BackendSQLiteFilename)) Then
            Dim DB As New NewSamples.NewSamplesDocSet(New Galtarix.Transformation.Shared.TerminateWaitingSignal())
            DB.Create(rootFolder)
        End If

    End Sub 'InitAutoOnlineLearningFolder(ByVal rootFolder As String, ByVal generation As Integer)

    ''' <summary>
    ''' Creates the folder of the passed generation, but only if it does not exist yet.
    ''' </summary>
    ''' <param name="rootFolder"></param>
    ''' <param name="nNewGen"></param>
    ''' <remarks></remarks>
    Public Sub IncrementAutoOnlineLearningFolder(ByVal rootFolder As String, ByVal nNewGen As Integer)

        ' Unlike InitAutoOnlineLearningFolder, this does not create the database file. nNewGen is
        ' not checked against the current generation.
        If Not System.IO.Directory.Exists(rootFolder & System.IO.Path.DirectorySeparatorChar & GEN_PREFIX & nNewGen.ToString) Then
            System.IO.Directory.CreateDirectory(rootFolder & System.IO.Path.DirectorySeparatorChar & GEN_PREFIX & nNewGen.ToString)
        End If

    End Sub ' IncrementAutoOnlineLearningFolder(ByVal rootFolder As String, ByVal nNewGen As Integer)

    ''' <summary>
    ''' This function checks and returns the current generation within the passed rootfolder (in last directory structure level). If
    ''' no generation folder exists, return value is 0.
    ''' </summary>
    ''' <param name="rootFolder">Folder to check</param>
    ''' <returns>Current generation tha is used as highest value in NewSamples Auto-Online-Learning process. If no generation folder
    ''' is found, 0 is returned.</returns>
    ''' <remarks></remarks>
    Public Function GetCurrentGeneration(ByVal rootFolder As String) As Integer

        Dim nActual As Integer = 0
        Dim nHighest As Integer = 0
        Dim nGen As Integer = 0
        Dim sPathName As String = String.Empty
        Dim sGen As String = String.Empty
        ' Throws if rootFolder does not exist. Only direct subfolders whose names start with the
        ' prefix are listed.
        Dim aRet() As String = System.IO.Directory.GetDirectories(rootFolder, GEN_PREFIX & "*")

        For nActual = 0 To aRet.Length - 1
            If aRet(nActual).Length > 4 Then

                sPathName = System.IO.Path.GetFileName(aRet(nActual))
                ' The 3 is the length of GEN_PREFIX and must change with it. Example: "Gen12"
                ' gives "12" and then 12.
                sGen = sPathName.Remove(0, 3)
                Try
                    nGen = Integer.Parse(sGen)
                Catch ex As Exception
                    ' A folder whose remainder is not a number, such as a bare "Gen", counts as 0
                    ' and does not stop the scan.
                    nGen = 0
                End Try
                ' Gaps are allowed: Gen1 and Gen5 give 5. Negative numbers never win because the
                ' highest starts at 0, which is also the result when no folder matches.
                If nGen > nHighest Then nHighest = nGen

            End If
        Next

        Return nHighest

    End Function ' GetCurrentGeneration() As Integer

    ''' <summary>
    ''' Returns a valid filename for OnlineLearningInfo filename based on the passed XDoc file.
    ''' </summary>
    ''' <param name="sXDocFilename">XDoc filename to create OOl filename</param>
    ''' <returns>Valid OOL filename or String.Empty if no OOL filename exists.</returns>
    ''' <remarks></remarks>
    Public Function GetOllInfoFilenameFromXDocFilename(sXDocFilename As String) As String

        ' The final file name is preferred and the temporary name is the fallback. If neither
        ' exists, the result is String.Empty rather than a path to a missing file.
        Dim sOllFilename As String = OnlineLearningInfo.GetOnlineLearnFilename(sXDocFilename)

        If Not System.IO.File.Exists(sOllFilename) Then
            sOllFilename = OnlineLearningInfo.GetOnlineLearnFilenameTmp(sXDocFilename)
            If Not System.IO.File.Exists(sOllFilename) Then sOllFilename = String.Empty
        End If

        Return sOllFilename

    End Function

    ''' <summary>
    ''' Returns a NEW ONLINE LEARNING DATA FILENAME for EXPORT to NEWSAMPLES DB and Cascade for learning importing. This function is necessary to circumvent unwanted online learning
    ''' import in Cascade.
    ''' </summary>
    ''' <param name="sNewXDocFilename">Filename BASE to use for OllData filename. Path and BASE filename are taken from this value.</param>
    ''' <param name="sOllFilename">Original online learning data source file</param>
    ''' <returns>New filename for OLL DATA with full path to a new filename with BASE name of the passed sNewXDocFilename value and filename Extension is filled by original sOllFilename value.</returns>
    ''' <remarks></remarks>
    Function GetNewOllInfoFilenameFromXDocFilename(sNewXDocFilename As String, sOllFilename As String) As String

        ' Only the extension of sOllFilename is used; its folder and base name are dropped.
        ' Example: "C:\NS\doc5.xdc" with "D:\in\src.ext" gives "C:\NS\doc5.ext". If sOllFilename
        ' has no extension, the result has none either.
        Dim sFilename = System.IO.Path.GetFileNameWithoutExtension(sNewXDocFilename) & System.IO.Path.GetExtension(sOllFilename)
        Dim sPath = System.IO.Path.GetDirectoryName(sNewXDocFilename)

        Return System.IO.Path.Combine(sPath, sFilename)

    End Function

#End Region ' Technical Methods

#End Region 'Methods

End Module
End Namespace
