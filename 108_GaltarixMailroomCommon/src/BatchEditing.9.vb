' Editing operations on a batch's folder tree: splitting a folder, adding an empty folder, and
' gathering documents into a new folder, plus private helpers for page rotation, XDocument
' renaming, classification, default-class lookup, validation and script event forwarding. Each
' public operation follows the same order: check that the project and root folder exist, raise the
' host event and then the project script event (either can cancel), clear the clipboard, grant
' full folder access, edit through m_oScriptBatch, optionally validate, raise the after events and
' finally ask the host to save the root folder. The saved access permissions are restored in a
' Finally block, so a failed edit still puts them back before the exception is rethrown.
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Mailroom.Logger


Partial Public Class BatchEditing
    Implements IDisposable

#Region "Member Variables"
#End Region

#Region "Events"
#End Region

#Region "Public Functions"
    ''' <summary>
    ''' Returns False without changing anything when the folder is the root, when the split index is
    ''' not below the folder's document count, or when a before handler cancels. On success
    ''' nNewFolderGlobalIndex receives the global index of the folder holding the documents from
    ''' nSplitBeforeDocument onward.
    ''' </summary>
    Public Function SplitFolder(ByVal nGlobalFolderIndex As Integer, ByVal nSplitBeforeDocument As Integer, ByRef nNewFolderGlobalIndex As Integer, Optional ByVal bValidate As Boolean = False) As Boolean
        InternalLog(LogLevels.Debug, "BatchEditing.SplitFolder", String.Format("START Split folder"))

        Dim oFolder As CscXFolder
        Dim bCancel As Boolean
        Dim nFolderAccessPermissions As UInteger
        Dim oNewFolder As CscXFolder

        InternalCheckInitialization()

        ' The folder lookup result is used directly, so an index that resolves to no folder fails
        ' on the next line rather than returning False.
        oFolder = m_oRootXFolder.GetFolderByGlobalIndex(nGlobalFolderIndex)
        If oFolder.IsRootFolder Then
            Return False
        End If
        ' Example: with 5 documents, a split before document 5 would leave the second folder
        ' empty, so it returns False, while a split before document 2 keeps documents 0 and 1 and
        ' moves 2 to 4.
        If nSplitBeforeDocument >= oFolder.DocInfos.Count Then
            Return False
        End If
        bCancel = False

        InternalLog(LogLevels.Debug, "BatchEditing.SplitFolder", String.Format("Raise event before split folder"))
        ' The host handler runs first and shares bCancel with the script event, so a host cancel
        ' stops the split before the project script is ever called.
        RaiseEvent BeforeSplitFolder(oFolder, nSplitBeforeDocument, bCancel)
        If bCancel Then
            Return False
        End If

        InternalLog(LogLevels.Debug, "BatchEditing.SplitFolder", String.Format("Calling project script event BeforeSplitFolder"))
        RaiseEventBeforeSplitFolder(oFolder, nSplitBeforeDocument, bCancel)
        If bCancel Then
            Return False
        End If
        ' The clipboard is cleared only after both cancel checks pass, so a cancelled split leaves
        ' it as it was.
        RaiseEvent ClearClipboard(eBatchOperation.Split, ObjectType.Folder)

        ' The current permissions are kept so the Finally block can restore them after the
        ' temporary override below.
        nFolderAccessPermissions = m_oRootXFolder.GetFolderAccessPermissions()

        InternalLog(LogLevels.Debug, "BatchEditing.SplitFolder", String.Format("Set folder access permissions"))
        ' Not CUInt(0) sets all 32 bits, granting every permission flag for the duration of the
        ' edit.
        m_oRootXFolder.SetFolderAccessPermissions(Not CUInt(0))

        Try
            InternalLog(LogLevels.Info, "BatchEditing.SplitFolder", String.Format("START split folder before document"))
            m_oScriptBatch.SplitFolderBeforeDocument(oFolder, nSplitBeforeDocument)
            InternalLog(LogLevels.Info, "BatchEditing.SplitFolder", String.Format("END   split folder before document"))
            ' The new folder is read as the sibling directly after the split folder, at
            ' IndexInFolder + 1 in the same parent.
            oNewFolder = oFolder.ParentFolder.Folders.ItemByIndex(oFolder.IndexInFolder + 1)
            nNewFolderGlobalIndex = oNewFolder.GlobalIndex

            ' Validation runs before the after events and the save, so handlers and the saved root
            ' folder see the validated state.
            If bValidate Then
                InternalLog(LogLevels.Info, "BatchEditing.SplitFolder", String.Format("START VAlidate batcg"))
                m_oProject.ValidateBatch(m_oRootXFolder)
                InternalLog(LogLevels.Info, "BatchEditing.SplitFolder", String.Format("END   Validate batch"))
            End If

            InternalLog(LogLevels.Debug, "BatchEditing.SplitFolder", String.Format("Raise event after split folder"))
            RaiseEvent AfterSplitFolder(oFolder, oNewFolder)

            InternalLog(LogLevels.Debug, "BatchEditing.SplitFolder", String.Format("Calling project script event RaiseEventAfterSplitFolder"))
            RaiseEventAfterSplitFolder(oFolder, oNewFolder)

            InternalLog(LogLevels.Debug, "BatchEditing.SplitFolder", String.Format("Save Xroot folder"))
            ' Saving is the last step inside the Try, so if any earlier step throws, no save is
            ' requested.
            RaiseEvent SaveRootXFolder(m_oRootXFolder)

        Catch ex As Exception
            InternalLog(LogLevels.Error, "BatchEditing.SplitFolder", String.Format("Error: {0}", ex.Message))
            ' The bare Throw keeps the original stack trace; the Finally block still restores
            ' permissions first.
            Throw
        Finally
            InternalLog(LogLevels.Debug, "BatchEditing.SplitFolder", String.Format("Set folder sccess permissions"))
            m_oRootXFolder.SetFolderAccessPermissions(nFolderAccessPermissions)
        End Try

        InternalLog(LogLevels.Debug, "BatchEditing.SplitFolder", String.Format("END   Split folder"))
        Return True
    End Function

    ''' <summary>
    ''' An index of -1 puts the new folder directly under the root; any other value names the parent
    ''' folder by global index. The folder object is created before the events so handlers receive
    ''' the instance that will be added, with a document count of 0.
    ''' </summary>
    Public Function CreateEmptyFolder(ByVal nGlobalFolderIndex As Integer, Optional ByVal bValidate As Boolean = False) As Boolean
        InternalLog(LogLevels.Debug, "BatchEditing.CreateEmptyFolder", String.Format("START Create empty folder"))

        Dim oFolder As CscXFolder
        Dim bCancel As Boolean
        Dim nFolderAccessPermissions As UInteger
        Dim oFolderDest As CscXFolder

        InternalCheckInitialization()

        oFolder = New CscXFolder()
        bCancel = False

        InternalLog(LogLevels.Debug, "BatchEditing.CreateEmptyFolder", String.Format("Raise event before create folder"))
        RaiseEvent BeforeCreateFolder(oFolder, 0, bCancel)
        If bCancel Then
            Return False
        End If

        InternalLog(LogLevels.Debug, "BatchEditing.CreateEmptyFolder", String.Format("Calling project script event RaiseEventBeforeCreateFolder"))
        RaiseEventBeforeCreateFolder(oFolder, 0, bCancel)
        If bCancel Then
            Return False
        End If
        RaiseEvent ClearClipboard(eBatchOperation.Create, ObjectType.Folder)

        nFolderAccessPermissions = m_oRootXFolder.GetFolderAccessPermissions()

        InternalLog(LogLevels.Debug, "BatchEditing.CreateEmptyFolder", String.Format("Set folder access permissions"))
        m_oRootXFolder.SetFolderAccessPermissions(Not CUInt(0))

        Try
            ' The destination lookup sits inside the Try, so a failing lookup is logged and
            ' rethrown with the permissions restored.
            If nGlobalFolderIndex = -1 Then
                oFolderDest = m_oRootXFolder
            Else
                oFolderDest = m_oRootXFolder.GetFolderByGlobalIndex(nGlobalFolderIndex)
            End If

            InternalLog(LogLevels.Info, "BatchEditing.CreateEmptyFolder", String.Format("START Add folder"))
            m_oScriptBatch.AddFolder(oFolderDest, oFolder)
            InternalLog(LogLevels.Info, "BatchEditing.CreateEmptyFolder", String.Format("END   Add folder"))

            If bValidate Then
                InternalLog(LogLevels.Info, "BatchEditing.CreateEmptyFolder", String.Format("START Validate batch"))
                m_oProject.ValidateBatch(m_oRootXFolder)
                InternalLog(LogLevels.Info, "BatchEditing.CreateEmptyFolder", String.Format("END   Validate batch"))
            End If

            InternalLog(LogLevels.Debug, "BatchEditing.CreateEmptyFolder", String.Format("Raise event after craete folder"))
            RaiseEvent AfterCreateFolder(oFolder)

            InternalLog(LogLevels.Debug, "BatchEditing.CreateEmptyFolder", String.Format("Calling project script event RaiseEventAfterCreateFolder"))
            RaiseEventAfterCreateFolder(oFolder)

            InternalLog(LogLevels.Debug, "BatchEditing.CreateEmptyFolder", String.Format("Save XRoot folder"))
            RaiseEvent SaveRootXFolder(m_oRootXFolder)
        Catch ex As Exception
            InternalLog(LogLevels.Error, "BatchEditing.CreateEmptyFolder", String.Format("Error: {0}", ex.Message))
            Throw
        Finally
            InternalLog(LogLevels.Debug, "BatchEditing.CreateEmptyFolder", String.Format("Set folder access permissions"))
            m_oRootXFolder.SetFolderAccessPermissions(nFolderAccessPermissions)
        End Try

        InternalLog(LogLevels.Debug, "BatchEditing.CreateEmptyFolder", String.Format("END   Create empty folder"))
        Return True
    End Function

    ''' <summary>
    ''' Creates a folder and moves the given documents into it in list order, returning its global
    ''' index through nGlobalIndexOfNewFolder. Handlers are asked once for the folder and once per
    ''' document, and any cancel returns False before the batch is touched.
    ''' </summary>
    Public Function CreateFolderWithDocuments(ByVal oXDocInfos As IList(Of CscXDocInfo), ByRef nGlobalIndexOfNewFolder As Integer, _
                                              Optional ByVal bValidate As Boolean = False) As Boolean
        InternalLog(LogLevels.Debug, "BatchEditing.CreateFolderWithDocuments", String.Format("START create folder with documents"))

        Dim oFolder As CscXFolder
        Dim bCancel As Boolean
        Dim i As Integer
        Dim nFolderAccessPermissions As UInteger
        Dim oFolderSameParent As CscXFolder

        InternalCheckInitialization()

        oFolder = New CscXFolder()
        bCancel = False

        InternalLog(LogLevels.Debug, "BatchEditing.CreateFolderWithDocuments", String.Format("Raise event before create folder"))
        RaiseEvent BeforeCreateFolder(oFolder, oXDocInfos.Count, bCancel)
        If bCancel Then
            Return False
        End If

        InternalLog(LogLevels.Debug, "BatchEditing.CreateFolderWithDocuments", String.Format("Calling project script event RaiseEventBeforeCreateFolder"))
        RaiseEventBeforeCreateFolder(oFolder, oXDocInfos.Count, bCancel)
        If bCancel Then
            Return False
        End If

        ' Each document gets the host event and then the script event, with its current parent and
        ' position, so a handler can veto one document and thereby the whole operation. With an
        ' empty list the loop does not run.
        For i = 0 To oXDocInfos.Count - 1
            RaiseEvent BeforeCreateFolderMovingDocument(oXDocInfos(i), oFolder, i, _
                                                        oXDocInfos(i).ParentFolder, oXDocInfos(i).IndexInFolder, _
                                                        bCancel)
            If bCancel Then
                Return False
            End If

            RaiseEventBeforeCreateFolderMovingDocument(oXDocInfos(i), oFolder, i, _
                                                       oXDocInfos(i).ParentFolder, oXDocInfos(i).IndexInFolder, _
                                                       bCancel)
            If bCancel Then
                Return False
            End If
        Next

        RaiseEvent ClearClipboard(eBatchOperation.Create, ObjectType.Folder)

        nFolderAccessPermissions = m_oRootXFolder.GetFolderAccessPermissions()

        InternalLog(LogLevels.Debug, "BatchEditing.CreateFolderWithDocuments", String.Format("Set folder access permissions"))
        m_oRootXFolder.SetFolderAccessPermissions(Not CUInt(0))

        Try
            oFolderSameParent = Nothing
            ' If any two neighbouring documents have different parent folders, the new folder goes
            ' under the root. Otherwise it goes under their common parent. Example: parents 3,3,5
            ' give the root; parents 3,3,3 give folder 3.
            For i = 0 To oXDocInfos.Count - 2
                If oXDocInfos(i).ParentFolder.GlobalIndex <> oXDocInfos(i + 1).ParentFolder.GlobalIndex Then
                    oFolderSameParent = m_oRootXFolder
                    Exit For
                End If
            Next
            If oFolderSameParent Is Nothing Then
                oFolderSameParent = oXDocInfos(0).ParentFolder
            End If

            InternalLog(LogLevels.Info, "BatchEditing.CreateFolderWithDocuments", String.Format("START Add folder"))
            m_oScriptBatch.AddFolder(oFolderSameParent, oFolder)
            InternalLog(LogLevels.Info, "BatchEditing.CreateFolderWithDocuments", String.Format("END   Add folder"))

            ' Moving from the last document to the first, each to position 0, rebuilds the list
            ' order. Example: for A,B,C, C goes in first, then B in front of it, then A, giving
            ' A,B,C.
            For i = oXDocInfos.Count - 1 To 0 Step -1
                m_oScriptBatch.MoveDocumentTo(oXDocInfos(i).ParentFolder, oXDocInfos(i).IndexInFolder, oFolder, 0)
            Next

            ' The global index is read only after the folder is added and filled.
            nGlobalIndexOfNewFolder = oFolder.GlobalIndex

            If bValidate Then
                InternalLog(LogLevels.Info, "BatchEditing.CreateFolderWithDocuments", String.Format("START Validate batch"))
                m_oProject.ValidateBatch(m_oRootXFolder)
                InternalLog(LogLevels.Info, "BatchEditing.CreateFolderWithDocuments", String.Format("END    Validate batch"))
            End If

            InternalLog(LogLevels.Debug, "BatchEditing.CreateFolderWithDocuments", String.Format("Raise event after create folder"))
            RaiseEvent AfterCreateFolder(oFolder)

            InternalLog(LogLevels.Debug, "BatchEditing.CreateFolderWithDocuments", String.Format("Calling project script event RaiseEventAfterCreateFolder"))
            RaiseEventAfterCreateFolder(oFolder)

            InternalLog(LogLevels.Debug, "BatchEditing.CreateFolderWithDocuments", String.Format("Save Xroot folder"))
            RaiseEvent SaveRootXFolder(m_oRootXFolder)
        Catch ex As Exception
            InternalLog(LogLevels.Error, "BatchEditing.CreateFolderWithDocuments", String.Format("Error: {0}", ex.Message))
            Throw
        Finally
            InternalLog(LogLevels.Debug, "BatchEditing.CreateFolderWithDocuments", String.Format("Set folder with success permissions"))
            m_oRootXFolder.SetFolderAccessPermissions(nFolderAccessPermissions)
        End Try

        InternalLog(LogLevels.Debug, "BatchEditing.CreateFolderWithDocuments", String.Format("END   Create folder with documents"))
        Return True
    End Function
#End Region

#Region "Private Functions"
    ''' <summary>
    ''' Rotates only when the page index is within 0 to page count minus 1 and returns whether it
    ''' did. Example: with 3 pages, index 3 or -1 returns False and leaves the document as it is.
    ''' </summary>
    Private Function InternalRotatePage(ByVal oXDocInfo As CscXDocInfo, ByVal nPageIndex As Integer, ByVal eRotationType As Cascade.XDoc.CscXDocRotationTypeEnum) As Boolean

        If nPageIndex < oXDocInfo.XDocument.CDoc.Pages.Count() And nPageIndex >= 0 Then
            InternalLog(LogLevels.Info, "BatchEditing.InternalRotatePage", String.Format("START Rotate page"))
            m_oScriptBatch.RotatePage(oXDocInfo, eRotationType, nPageIndex)
            InternalLog(LogLevels.Info, "BatchEditing.InternalRotatePage", String.Format("END   Rotate page"))

            Return True
        Else
            InternalLog(LogLevels.Debug, "BatchEditing.InternalRotatePage", String.Format("Returning from InternalRotatePage - No rotation happened"))
            Return False
        End If
    End Function

    ''' <summary>
    ''' Renames the XDocument after its first image file. The host is told the new name, and the old
    ''' file is reported for deletion with the operation and info values passed in.
    ''' </summary>
    Private Sub InternalRenameXDoc(ByVal oXDocInfo As CscXDocInfo, ByVal operation As eBatchOperation, ByVal info As eInfo)
        Dim sNewFilename As String
        Dim sOldFilename As String

        InternalLog(LogLevels.Debug, "BatchEditing.InternalRenameXDoc", String.Format("START Internal rename Xdoc"))

        ' The extension of the first image filename is replaced with "xdc", whatever its length.
        ' For example, "0001.tif" becomes "0001.xdc".
        sNewFilename = System.IO.Path.ChangeExtension(oXDocInfo.ImageFilename(0), "xdc")

        ' The comparison ignores case, so "0001.XDC" against "0001.xdc" counts as already named
        ' and nothing is raised.
        If oXDocInfo.FileName.ToLower() <> sNewFilename.ToLower() Then
            sOldFilename = oXDocInfo.FileName
            InternalLog(LogLevels.Debug, "BatchEditing.InternalRenameXDoc", String.Format("Raise event rename Xdoc with filename: {0}", sNewFilename))
            RaiseEvent RenameXDocument(oXDocInfo, sNewFilename)
            ' This check is case-sensitive against the name saved before the event. Only when the
            ' names differ is the old file reported for deletion and the XDocument's filename
            ' changed.
            If sNewFilename <> sOldFilename Then
                InternalLog(LogLevels.Debug, "BatchEditing.InternalRenameXDoc", String.Format("Raise event delete XDocument with filename: {0}", sOldFilename))
                RaiseEvent DeleteXDocument(sOldFilename, operation, info)
                oXDocInfo.XDocument.FileName = sNewFilename
            End If
        End If

        InternalLog(LogLevels.Debug, "BatchEditing.InternalRenameXDoc", String.Format("END   Internal rename Xdoc"))
    End Sub

    '------------------------------------------------------------------------------------------------------------
    ' check if the different low level object has been initialized correctly
    '------------------------------------------------------------------------------------------------------------
    Private Sub InternalCheckInitialization()
        ' Each public operation calls this first, so a missing project or root folder throws
        ' before any event is raised or permissions are touched.
        InternalLog(LogLevels.Debug, "BatchEditing.InternalCheckInitialization", String.Format("START internal check initialization"))

        If m_oProject Is Nothing Then
            Throw New Exception("Project object has not been initialized correctly.")
        End If

        If m_oRootXFolder Is Nothing Then
            Throw New Exception("Root XFolder object has not been initialized correctly.")
        End If
        InternalLog(LogLevels.Debug, "BatchEditing.InternalCheckInitialization", String.Format("END   internal check initialization"))
    End Sub

    ''' <summary>
    ''' Applies a class to a document, keeping existing field values through the Preserve
    ''' initialization, and optionally validates it. An empty class name returns at once. Errors are
    ''' not rethrown but sent to the host as one message: the calling event's name, a line break,
    ''' then the exception text.
    ''' </summary>
    Private Sub InternalClassifyDocument(ByVal sClassName As String, _
                                         ByVal oXDocInfo As CscXDocInfo, _
                                         ByVal sCallingEvent As String, _
                                         ByVal executeValidation As Boolean)
        Dim oClass As Cascade.Project.CscClass

        If Len(sClassName) = 0 Then
            InternalLog(LogLevels.Debug, "BatchEditing.InternalClassifyDocument", String.Format("Returning from InternalClassifyDocument as no valid class exists"))
            Return
        End If

        InternalLog(LogLevels.Debug, "BatchEditing.InternalClassifyDocument", String.Format("START Internal classification of document"))

        Try
            ' An unknown class name fails here or on the next call, and the failure is handled by
            ' the Catch below.
            oClass = m_oProject.get_ClassByName(sClassName)

            InternalLog(LogLevels.Info, "BatchEditing.InternalClassifyDocument", String.Format("START Initialize XDoc Fields Preserve"))
            oClass.InitializeXDocFieldsPreserve(oXDocInfo.XDocument)
            InternalLog(LogLevels.Info, "BatchEditing.InternalClassifyDocument", String.Format("END   Initialize XDoc Fields Preserve"))

            If executeValidation Then
                InternalLog(LogLevels.Info, "BatchEditing.InternalClassifyDocument", String.Format("START Internal validate document"))
                InternalValidateDocument(m_oProject, oXDocInfo.XDocument)
                InternalLog(LogLevels.Info, "BatchEditing.InternalClassifyDocument", String.Format("END   Internal validate document"))
            End If
        Catch ex As Exception
            InternalLog(LogLevels.Error, "BatchEditing.InternalClassifyDocument", String.Format("Error: {0}", ex.Message))
            RaiseEvent ExceptionThrownMessage(sCallingEvent & vbCrLf & ex.Message)
        End Try

        InternalLog(LogLevels.Debug, "BatchEditing.InternalClassifyDocument", String.Format("END   Internal classification of document"))
    End Sub

    ''' <summary>
    ''' Picks the class name to offer as a default. The single class shown in keying modules wins.
    ''' Failing that, the project's default class is used, but only if it is itself shown in keying
    ''' modules. Otherwise an empty string is returned. Example: two shown classes give 0 from the
    ''' lookup, so the project default decides.
    ''' </summary>
    Private Function InternalGetDefaultClsResult() As String
        Dim nDefaultClassId As Integer
        Dim oClass As Cascade.Project.CscClass

        nDefaultClassId = InternalGetDefaultClassId()
        If nDefaultClassId > 0 Then
            Return m_oProject.get_ClassByID(nDefaultClassId).Name
        Else
            If m_oProject.DefaultClassId > 0 Then
                oClass = m_oProject.get_ClassByID(m_oProject.DefaultClassId)
                If oClass.ShowInKeyingModules Then
                    Return oClass.Name
                Else
                    Return ""
                End If
            Else
                Return ""
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns a class ID only when exactly one project class has ShowInKeyingModules set. It
    ''' returns 0 when none or several do, because the loop resets and exits on the second match.
    ''' </summary>
    Private Function InternalGetDefaultClassId() As Integer
        Dim nClassId As Integer
        Dim i As Integer
        Dim oClass As Cascade.Project.CscClass

        nClassId = 0
        For i = 0 To m_oProject.ClassCount - 1
            oClass = m_oProject.get_ClassByIndex(i)
            If oClass.ShowInKeyingModules Then
                If nClassId = 0 Then
                    nClassId = oClass.ClassID
                Else
                    ' in this case we found more than one class => return nothing
                    nClassId = 0
                    Exit For
                End If
            End If
        Next

        Return nClassId
    End Function

    '------------------------------------------------------------------------------------------------------------
    ' call the Validate function of XClasses and perform bottom up validation
    '------------------------------------------------------------------------------------------------------------
    Private Shared Sub InternalValidateDocument(ByVal oProject As Cascade.Project.CscProject, ByVal oXDocument As CscXDocument)

        Dim oClass As Cascade.Project.CscClass
        Dim bValid As Boolean

        ' A failed lookup is treated like a missing class, so a document with an unknown
        ' extraction class is skipped without error.
        Try
            oClass = oProject.get_ClassByName(oXDocument.ExtractionClass)
        Catch ex As Exception
            oClass = Nothing
        End Try

        If oClass Is Nothing Then
            Return
        End If

        bValid = oClass.Validate(oXDocument)
        ' Folder validation climbs from the document's parent only when the document itself
        ' validated and has a parent folder.
        If bValid AndAlso (oXDocument.ParentFolder IsNot Nothing) Then
            Galtarix.Cascade.Extensions.CscProjectExtensions.ValidateFolderBottomUp(oProject, oXDocument.ParentFolder)
        End If
    End Sub

    ''' <summary>
    ''' Forwards the after-add-page event to the project script only when script events are enabled.
    ''' Script errors are logged and rethrown only when m_bThrowScriptErrors is set; otherwise the
    ''' add continues.
    ''' </summary>
    Private Sub RaiseEventAfterAddPage(ByVal pXDocInfo As CscXDocInfo, ByVal pageIndex As Integer)
        If Not m_bScriptEventsEnabled Then
            InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterAddPage", String.Format("Returning from RaiseEventAfterAddPage as there are no script events"))
            Return
        End If

        InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterAddPage", String.Format("START Raise event after add page"))

        Try
            m_oProject.RaiseEventAfterAddPage(pXDocInfo, pageIndex)
        Catch ex As Exception
            InternalLog(LogLevels.Error, "BatchEditing.RaiseEventAfterAddPage", String.Format("Error: {0}", ex.Message))
            If m_bThrowScriptErrors Then
                Throw
            End If
        End Try

        InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterAddPage", String.Format("END   Raise event after add page"))
    End Sub

    ''' <summary>
    ''' Like the after event, this does nothing when script events are off, leaving bCancel as the
    ''' caller set it. The script can set bCancel to stop the add.
    ''' </summary>
    Private Sub RaiseEventBeforeAddPage(ByVal pXDocInfo As CscXDocInfo, ByRef bCancel As Boolean)
        If Not m_bScriptEventsEnabled Then
            InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeAddPage", String.Format("Returning from RaiseEventBeforeAddPage as there are no script events"))
            Return
        End If

        InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeAddPage", String.Format("START Raise event before add page"))

        Try
            m_oProject.RaiseEventBeforeAddPage(pXDocInfo, bCancel)
        Catch ex As Exception
            InternalLog(LogLevels.Error, "BatchEditing.RaiseEventBeforeAddPage", String.Format("Error: {0}", ex.Message))
            If m_bThrowScriptErrors Then
                Throw ex
            End If
        End Try

        InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeAddPage", String.Format("END   Raise event before add page"))
    End Sub

    ''' <summary>
    ''' A shared variant that takes the project and both script flags as parameters instead of
    ''' reading instance fields. When script events are off it returns without touching bCancel.
    ''' </summary>
    Private Shared Sub RaiseEventBeforeRotatePage(ByVal oProject As Cascade.Project.CscProject, ByVal pXDocInfo As CscXDocInfo, ByVal pageIndex As Integer, _
                                                  ByVal rot As Cascade.XDoc.CscXDocRotationTypeEnum, ByVal bScriptEventsEnabled As Boolean, ByVal bThrowScriptErrors As Boolean, _
                                                  ByRef bCancel As Boolean)

        Dim ex As Exception

        If Not bScriptEventsEnabled Then
            Return
        End If

        ' bCancel is reset so that only this script call decides the outcome.
        bCancel = False

        Try
            oProject.RaiseEventBeforeRotatePage(pXDocInfo, pageIndex, rot, bCancel)
        Catch ex
            ' A script exception always cancels the rotation, even when the error itself is
            ' swallowed because bThrowScriptErrors is False.
            bCancel = True
            If bThrowScriptErrors Then
                Throw ex
            End If
        End Try
    End Sub

#End Region
End Class
