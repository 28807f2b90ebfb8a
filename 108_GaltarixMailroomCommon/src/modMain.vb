' Shared helpers for batch processing against a project and its XFolder tree: saving changed
' documents and folders, running extraction, validation and verification over folders, and raising
' project script events. Several of them read the root folder's access-permission bitmask, set
' other permissions, do the work and restore the saved bitmask in a Finally block, so the
' permissions come back even when the work throws. Downward walks handle all of a folder's
' subfolders before the folder itself, while VerifyFolderBottomUp climbs from one folder towards
' the top. The module also holds registry key constants and localized strings read from its
' resources.
Option Strict On
Option Explicit On

Imports System.Globalization
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Cascade.Project

''' <summary>Functions and Declarations Module</summary>
''' <remarks>
''' </remarks>
Public Module modMain

#Region "Constants/APIs"
    ''' <summary>
    ''' Forms the base name of the resources m_oResMgr loads, so it must match the name the
    ''' resources are embedded under, or the string lookups fail.
    ''' </summary>
    Friend Const ROOT_NAMESPACE As String = "Galtarix.Mailroom.Common"

    ' used in HKEY_LOCAL_MACHINE
    Public Const REG_ROOT_COMPANY As String = "SOFTWARE\Galtarix"
    Public Const REG_ROOT_TRANSFORMATION_WITHOUTVERSION As String = "SOFTWARE\Galtarix\Transformation"
    ''' <summary>
    ''' Versioned key. Derived keys append to it, e.g. HKLM_REG_KEY_LOCATOR is
    ''' "SOFTWARE\Galtarix\Transformation\4.0\Locators".
    ''' </summary>
    Public Const REG_ROOT_TRANSFORMATION As String = "SOFTWARE\Galtarix\Transformation\4.0"
    Public Const HKLM_REG_KEY_LOCATOR As String = REG_ROOT_TRANSFORMATION & "\Locators"
    Public Const HKLM_REG_KEY_RECOGNIZER As String = REG_ROOT_TRANSFORMATION & "\Recognizers"
    Public Const HKLM_REG_KEY_LICENSING As String = REG_ROOT_TRANSFORMATION & "\Licensing"
    Public Const HKLM_REG_KEY_LANGUAGES As String = REG_ROOT_TRANSFORMATION & "\Languages"

    ' used in HKEY_CURRENT_USER
    Public Const HKCU_REG_KEY_TRANSFORMATION As String = REG_ROOT_TRANSFORMATION

#End Region

    ''' <summary>
    ''' The HKLM key of a product's registry section, where the web help's root (value HelpRootPath)
    ''' is kept: "Transformation" gives "SOFTWARE\Galtarix\Transformation".
    ''' </summary>
    Public Function GetWebHelpRegistryPath(ByVal sRegSection As String) As String
        ' The section is appended after one backslash without checks, so a section that starts
        ' with a backslash gives a doubled separator.
        Return REG_ROOT_COMPANY & "\" & sRegSection
    End Function

#Region "Members"
    ''' <summary>
    ''' Created once for the module and bound to this assembly. GetString looks up each name for the
    ''' current UI culture.
    ''' </summary>
    Private m_oResMgr As New System.Resources.ResourceManager(ROOT_NAMESPACE & ".modMain_lng", GetType(modMain).Module.Assembly)
#End Region

#Region "Extract and Verify"

    Public Sub SaveBatch(oXRootFolder As Galtarix.Cascade.XDoc.CscXFolder, bSaveDocuments As Boolean, _
                            bSaveRootFolder As Boolean, ByRef sError As String)
        ' sError is ByRef and gets a description of each step before the step runs. If a save
        ' throws, the caller's variable still names the file being saved, and it is reset to empty
        ' only on success.
        sError = String.Empty

        ' Global indexes count every document in the batch, across all folders.
        For lLoop As Integer = 0 To oXRootFolder.GetTotalDocumentCount() - 1
            Dim cscXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo = oXRootFolder.GetDocInfoByGlobalIndex(lLoop)
            sError = "Saving Documents[SaveBatch](sFilename:" & cscXDocInfo.FileName & ")"

            ' Only loaded, modified documents are saved, and each is unloaded right after saving.
            ' When bSaveDocuments is False, no document is saved or unloaded.
            If cscXDocInfo.IsDocumentLoaded AndAlso cscXDocInfo.Modified Then
                If bSaveDocuments Then
                    HighAvailability.TryFileOperation(Sub() cscXDocInfo.XDocument.Save())
                    cscXDocInfo.UnloadDocument()
                End If
            End If
        Next  ' For lLoop As Int = 0 To oXRootFolder.GetTotalDocumentCount() - 1

        sError = "Saving root XFolder[SaveBatch](sFilename:" & oXRootFolder.FileName & ")"

        ' The root is saved when it or any folder below it is modified, even if only a subfolder
        ' changed.
        If bSaveRootFolder AndAlso IsFolderModified(oXRootFolder) Then
            HighAvailability.TryFileOperation(Sub() oXRootFolder.Save())
        End If

        sError = String.Empty
    End Sub

    ''' <summary>
    ''' Depth-first: returns True at the first modified folder it finds, and returns a folder's own
    ''' flag when it has no subfolders.
    ''' </summary>
    Private Function IsFolderModified(oFolder As Galtarix.Cascade.XDoc.CscXFolder) As Boolean
        If oFolder.Modified Then
            Return True
        Else
            For lIdx As Integer = 0 To oFolder.Folders.Count - 1
                If IsFolderModified(oFolder.Folders.ItemByIndex(lIdx)) Then Return True
            Next lIdx
            Return False
        End If
    End Function


    Public Sub ExtractAllFoldersBottomUp(oProject As Cascade.Project.CscProject, oRootXFolder As Cascade.XDoc.CscXFolder)
        oRootXFolder.ExecuteWithFolderAccessDenied(Sub() InternalExtractAllFoldersBottomUp(oProject, oRootXFolder))
    End Sub

    ''' <summary>
    ''' Each folder gets Extract, ValidateAll and Verify only after all of its subfolders have had
    ''' theirs, so the whole tree is done bottom-up.
    ''' </summary>
    Private Sub InternalExtractAllFoldersBottomUp(oProject As Cascade.Project.CscProject, oXFolder As Cascade.XDoc.CscXFolder)
        'First, process children.
        For lIdx As Integer = 0 To oXFolder.Folders.Count - 1
            Dim oXSubFolder As Cascade.XDoc.CscXFolder = oXFolder.Folders.ItemByIndex(lIdx)
            InternalExtractAllFoldersBottomUp(oProject, oXSubFolder)
        Next lIdx

        'Then, perform the extraction with this folder.
        Dim oFolderDef As Cascade.Project.CscFolderDef = oProject.get_FolderByLevel(oXFolder.Level)

        If oFolderDef Is Nothing Then
            ' A folder level with no definition stops the whole run with a localized message.
            ' Subfolders processed before it keep their results.
            Throw New Exception(InvalidFolderLevel)
        Else
            oFolderDef.Extract(oXFolder)
            oFolderDef.ValidateAll(oXFolder)
            oFolderDef.Verify(oXFolder)

            ' store original data
            For i As Integer = 0 To oXFolder.Fields.Count - 1
                With oXFolder.Fields.ItemByIndex(i)
                    .OriginalText = .Text
                    .OriginalValid = .Valid
                    .OriginalVerified = .Verified
                End With
            Next
        End If
    End Sub

#End Region

#Region "Properties"
    Public ReadOnly Property ProjectFileFilter As String
        Get
            Return m_oResMgr.GetString("ProjectFilterString")
        End Get
    End Property

    Public ReadOnly Property LicenseFileFilter As String
        Get
            Return m_oResMgr.GetString("LicenseFilterString")
        End Get
    End Property

    Public ReadOnly Property InvalidFolderLevel As String
        Get
            Return m_oResMgr.GetString("InvalidFolderLevel")
        End Get
    End Property
#End Region

#Region "RaiseEvents"
    Public Sub RaiseEventApplicationInitializeBatch(oProject As Cascade.Project.CscProject, _
                                                oXRootFolder As Cascade.XDoc.CscXFolder)
        ' The current permission bitmask is kept raw so that exactly the same value is restored.
        ' The script event runs with folder access set to none.
        If oXRootFolder Is Nothing Then Throw New Exception("Invalid root XFolder object.")
        Dim accessPermissions As UInt32 = oXRootFolder.GetFolderAccessPermissions()
        oXRootFolder.SetFolderAccessPermission(Cascade.XDoc.CscXFolderAccessPermissions.cscXFolderAccessNone)
        Try
            oProject.RaiseEventApplicationInitializeBatch(oXRootFolder)
        Catch ex As Exception
            Throw
        Finally
            ' Single-document mode is turned off whether or not the event throws.
            oXRootFolder.SetSingleDocumentMode(False)
            oXRootFolder.SetFolderAccessPermissions(accessPermissions)
        End Try
    End Sub

    Public Sub RaiseEventBatchInteractiveClosing(ByVal project As CscProject, _
                                                 ByVal rootFolder As Cascade.XDoc.CscXFolder, _
                                                 ByVal closeMode As CscBatchCloseMode, _
                                             ByRef cancel As Boolean, _
                                             ByRef message As String
                                             )
        ' The script can set cancel and message through the ByRef arguments. The permissions are
        ' restored before the default message is built.
        If project Is Nothing Then Throw New ArgumentNullException("project")
        If rootFolder Is Nothing Then Throw New ArgumentNullException("rootFolder")
        Dim accessPermissions As UInt32 = rootFolder.GetFolderAccessPermissions()
        rootFolder.SetFolderAccessPermission(Cascade.XDoc.CscXFolderAccessPermissions.cscXFolderAccessNone)
        Try
            ' Call project RaiseEvent
            project.RaiseEventBatchInteractiveClosing(rootFolder, closeMode, cancel, message)
        Finally
            rootFolder.SetSingleDocumentMode(False)
            rootFolder.SetFolderAccessPermissions(accessPermissions)
        End Try

        ' Set default message if none provided
        If cancel AndAlso String.IsNullOrEmpty(message) Then
            Dim what As String = Nothing

            ' A close mode outside these three Cases leaves what Nothing, which String.Format
            ' writes as an empty string.
            Select Case closeMode
                Case CscBatchCloseMode.cscBatchCloseModeClosing
                    what = m_oResMgr.GetString("Argument_Closing")

                Case CscBatchCloseMode.cscBatchCloseModeSuspending
                    what = m_oResMgr.GetString("Argument_Suspending")

                Case CscBatchCloseMode.cscBatchCloseModeRejecting
                    what = m_oResMgr.GetString("Argument_Rejecting")
            End Select

            ' Example: a script cancels a suspend without a message, so the message becomes the
            ' Info_InteractiveClosingCanceled text filled with the Argument_Suspending text.
            message = String.Format(m_oResMgr.GetString("Info_InteractiveClosingCanceled"), what)
        End If
    End Sub

    ''' <summary>
    ''' Raises the project script's batch open event with full access to the root folder, and tells in
    ''' modifiedInfo what the script changed (see RaiseEventBatch).
    ''' </summary>
    Public Sub RaiseEventBatchOpen(ByVal project As CscProject, ByVal rootFolder As Cascade.XDoc.CscXFolder, ByRef modifiedInfo As ModifiedInfo,
                                   ByVal bMarkDocumentsModified As Boolean, ByVal bMarkFoldersModified As Boolean)
        RaiseEventBatch(rootFolder, modifiedInfo, bMarkDocumentsModified, bMarkFoldersModified, Sub() project.RaiseEventBatchOpen(rootFolder))
    End Sub

    ''' <summary>
    ''' Lets the project sort the batch's documents into folders (its auto foldering) like RaiseEventBatchOpen.
    ''' </summary>
    Public Sub RaiseEventPerformAutoFoldering(ByVal project As CscProject, ByVal rootFolder As Cascade.XDoc.CscXFolder, ByVal bMarkDocumentsModified As Boolean,
                                              ByRef modifiedInfo As ModifiedInfo, ByVal bMarkFoldersModified As Boolean)
        ' Unlike its two siblings, this takes bMarkDocumentsModified before modifiedInfo, and
        ' positional calls must follow that order.
        RaiseEventBatch(rootFolder, modifiedInfo, bMarkDocumentsModified, bMarkFoldersModified, Sub() project.PerformAutoFoldering(rootFolder))
    End Sub

    ''' <summary>
    ''' Raises the project script's batch close event (in the given close mode) like RaiseEventBatchOpen.
    ''' </summary>
    Public Sub RaiseEventBatchClose(ByVal project As CscProject, ByVal rootFolder As Cascade.XDoc.CscXFolder, ByRef modifiedInfo As ModifiedInfo,
                                    ByVal bMarkDocumentsModified As Boolean, ByVal bMarkFoldersModified As Boolean, ByVal closeMode As CscBatchCloseMode)
        RaiseEventBatch(rootFolder, modifiedInfo, bMarkDocumentsModified, bMarkFoldersModified, Sub() project.RaiseEventBatchClose(rootFolder, closeMode))
    End Sub

    ''' <summary>
    ''' Runs a script event on the batch and compares the batch before and after: documents added, removed, moved
    ''' or with other pages change the structure; another class changes the class; a document or folder left
    ''' modified has changed fields. Changed documents and folders are marked (XValue KTM.FieldsChanged,
    ''' KTM.ClassChanged) where asked, so that their data is written back to the host's batch.
    ''' </summary>
    Private Sub RaiseEventBatch(ByVal rootFolder As Cascade.XDoc.CscXFolder, ByRef modifiedInfo As ModifiedInfo,
                                ByVal bMarkDocumentsModified As Boolean, ByVal bMarkFoldersModified As Boolean, ByVal raiseScriptEvent As Action)
        If rootFolder Is Nothing Then Throw New ArgumentNullException("rootFolder")
        ' A ModifiedInfo is created when the caller passes Nothing and reaches the caller through
        ' ByRef. The flags are only ever set here, never cleared, so a passed-in object keeps its
        ' earlier flags.
        If modifiedInfo Is Nothing Then modifiedInfo = New ModifiedInfo()
        ' The snapshots are taken before permissions change and the script runs, so the comparison
        ' covers only what the script did.
        Dim classesBefore As Dictionary(Of String, String) = DocumentClasses(rootFolder)
        Dim structureBefore As String = BatchStructure(rootFolder)
        Dim accessPermissions As UInt32 = rootFolder.GetFolderAccessPermissions()
        ' Here the script gets full access, unlike the access-denied wrappers above. If the script
        ' throws, permissions are restored and no comparison is made, so modifiedInfo stays
        ' unchanged.
        rootFolder.SetFolderAccessPermissions(CUInt(Cascade.XDoc.CscXFolderAccessPermissions.CscXFolderAccessAllowAll))
        Try
            raiseScriptEvent()
        Finally
            rootFolder.SetFolderAccessPermissions(accessPermissions)
        End Try

        ' Example: a script splits a three-page document with GUID g1 into g1 with two pages and
        ' g9 with one page. The entry "g1:3" becomes "g1:2|g9:1", and both structure flags are
        ' set.
        If BatchStructure(rootFolder) <> structureBefore Then
            modifiedInfo.SetBatchStructureModified()
            modifiedInfo.SetDocumentStructureModified()
        End If
        ' Keys have the form "index|GUID", so the first part gives the document's global index
        ' back. A class is compared only where the same GUID sits at the same index before and
        ' after, so a document whose index shifted is not checked for a class change.
        For Each entry In DocumentClasses(rootFolder)
            Dim docInfo As Cascade.XDoc.CscXDocInfo = rootFolder.GetDocInfoByGlobalIndex(CInt(entry.Key.Split("|"c)(0)))
            If classesBefore.ContainsKey(entry.Key) AndAlso classesBefore(entry.Key) <> entry.Value Then
                modifiedInfo.SetDocumentClassChanged()
                If bMarkDocumentsModified Then docInfo.XValues.Set("KTM.ClassChanged", "1")
            End If
            ' An unloaded document is never counted as having changed fields, even if it was
            ' changed.
            If docInfo.IsDocumentLoaded AndAlso docInfo.Modified Then
                modifiedInfo.SetDocumentFieldsModified()
                If bMarkDocumentsModified Then docInfo.XValues.Set("KTM.FieldsChanged", "1")
            End If
        Next
        ' Folders are checked by global index, and the FieldsChanged mark is set only when
        ' bMarkFoldersModified is True.
        For i As Integer = 0 To rootFolder.GetTotalFolderCount() - 1
            Dim folder As Cascade.XDoc.CscXFolder = rootFolder.GetFolderByGlobalIndex(i)
            If folder.Modified Then
                modifiedInfo.SetFoldersModified()
                If bMarkFoldersModified Then folder.XValues.Set("KTM.FieldsChanged", "1")
            End If
        Next
    End Sub

    ''' <summary>
    ''' Each document's extraction class, keyed by its global index and GUID.
    ''' </summary>
    Private Function DocumentClasses(ByVal rootFolder As Cascade.XDoc.CscXFolder) As Dictionary(Of String, String)
        ' Adding the index makes every key unique, even if two documents had the same GUID.
        Dim classes As New Dictionary(Of String, String)
        For i As Integer = 0 To rootFolder.GetTotalDocumentCount() - 1
            Dim docInfo As Cascade.XDoc.CscXDocInfo = rootFolder.GetDocInfoByGlobalIndex(i)
            classes(i & "|" & docInfo.GUID) = docInfo.ExtractionClass
        Next
        Return classes
    End Function

    ''' <summary>
    ''' The folders and documents in order, each document with its GUID and page count.
    ''' </summary>
    Private Function BatchStructure(ByVal rootFolder As Cascade.XDoc.CscXFolder) As String
        ' Folder GUIDs come first with an "F" prefix, then documents in global order as
        ' GUID:pages, for example "Fa|Fb|d1:2|d2:1". Callers only compare the whole string, so any
        ' change in order, GUID or page count makes it differ.
        Dim parts As New List(Of String)
        For i As Integer = 0 To rootFolder.GetTotalFolderCount() - 1
            parts.Add("F" & rootFolder.GetFolderByGlobalIndex(i).GUID)
        Next
        For i As Integer = 0 To rootFolder.GetTotalDocumentCount() - 1
            Dim docInfo As Cascade.XDoc.CscXDocInfo = rootFolder.GetDocInfoByGlobalIndex(i)
            parts.Add(docInfo.GUID & ":" & docInfo.PageCount)
        Next
        Return String.Join("|", parts)
    End Function
#End Region

#Region "Shared Verify Functions"

    ''' <summary>
    ''' Validates the batch through the project with folder access denied while the rules run.
    ''' </summary>
    Public Sub ValidateBatch(oProject As Cascade.Project.CscProject, oRootFolder As Cascade.XDoc.CscXFolder)
        oRootFolder.ExecuteWithFolderAccessDenied(Sub() oProject.ValidateBatch(oRootFolder))
    End Sub

    Public Sub VerifyBatch(oProject As Cascade.Project.CscProject, oRootFolder As Cascade.XDoc.CscXFolder)
        Dim accessPermissions As UInt32 = oRootFolder.GetFolderAccessPermissions()
        ' Folder access is set to none while the folder rules run, and the saved bitmask is put
        ' back in Finally.
        oRootFolder.SetFolderAccessPermission(Cascade.XDoc.CscXFolderAccessPermissions.cscXFolderAccessNone)
        Try
            InternalVerifyFolderRecursive(oProject, oRootFolder)
        Catch ex As Exception
            Throw
        Finally
            oRootFolder.SetFolderAccessPermissions(accessPermissions)
        End Try
    End Sub

    ''' <summary>
    ''' Subfolders are verified before their parent. Verify's return value is not used here, so
    ''' every folder is verified whatever its subfolders' outcome.
    ''' </summary>
    Private Sub InternalVerifyFolderRecursive(oProject As Cascade.Project.CscProject, oXFolder As Cascade.XDoc.CscXFolder)
        'First, process children.
        For lIdx As Integer = 0 To oXFolder.Folders.Count - 1
            Dim oXSubFolder As Cascade.XDoc.CscXFolder = oXFolder.Folders.ItemByIndex(lIdx)
            InternalVerifyFolderRecursive(oProject, oXSubFolder)
        Next lIdx

        'Then, perform the verification with this folder.
        oProject.get_FolderByLevel(oXFolder.Level).Verify(oXFolder)
    End Sub

    ''' <summary>
    ''' Verifies one folder and then its ancestors. A folder whose level has no definition returns
    ''' at once, before any permission change.
    ''' </summary>
    Public Sub VerifyFolderBottomUp(oProject As Cascade.Project.CscProject, oXFolder As Cascade.XDoc.CscXFolder)
        Dim oFolderDef As Cascade.Project.CscFolderDef = oProject.get_FolderByLevel(oXFolder.Level)
        If oFolderDef Is Nothing Then Exit Sub

        ' Permissions are read and set on the root folder, even when the folder being verified is
        ' deeper in the tree.
        Dim oXRootFolder As Cascade.XDoc.CscXFolder = oXFolder.GetRootFolder()
        Dim accessPermissions As UInt32 = oXRootFolder.GetFolderAccessPermissions()
        oXRootFolder.SetFolderAccessPermission(Cascade.XDoc.CscXFolderAccessPermissions.cscXFolderAccessNone)
        Try
            'First, verify the folder.
            InternalVerifyFolderBottomUpRecursive(oFolderDef, oXFolder)
        Catch ex As Exception
            Throw
        Finally
            oXRootFolder.SetFolderAccessPermissions(accessPermissions)
        End Try
    End Sub

    ''' <summary>
    ''' Walks the folder definitions and the folders upward together, so their parent chains must
    ''' line up level by level.
    ''' </summary>
    Private Sub InternalVerifyFolderBottomUpRecursive(oFolderDef As Cascade.Project.CscFolderDef, oXFolder As Cascade.XDoc.CscXFolder)
        If oFolderDef Is Nothing Then Exit Sub
        ' Or evaluates both sides, so Verify runs even on a folder already marked verified. The
        ' climb goes on while folders pass or are already verified, and it stops at the first that
        ' is neither or at the top definition.
        If oFolderDef.Verify(oXFolder) Or oXFolder.Verified Then
            If oFolderDef.ParentFolder IsNot Nothing Then
                InternalVerifyFolderBottomUpRecursive(oFolderDef.ParentFolder, oXFolder.ParentFolder)
            End If
        End If
    End Sub

#End Region

    Public Function GetLangDisplayName(langId As String) As String
        ' langId must be a culture name such as "de-DE"; an unknown name makes this constructor
        ' throw CultureNotFoundException.
        Dim culture As CultureInfo = New CultureInfo(langId)
        Return (culture.DisplayName)
    End Function

End Module
