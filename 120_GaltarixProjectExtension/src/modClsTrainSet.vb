' Keeps a training set in step on two levels: a folder tree under the training-set root that
' mirrors the class hierarchy (root\Parent\Child), and a document-node tree in which each class
' has a node, keyed by DefClassID and nested under its parent class's node. Each document node
' holds a text ("Asci") or TIFF ("Tiff") representation pointing at a file in its class folder.
' The add routines copy or write files into the class folder and then register them through
' InsertFile2FileDocSet. The delete, rename and move routines change the folders first and then
' fix the node tree, with AdjustPathInfo rewriting the stored file paths. Two ConvertColor2Bitonal
' overloads turn non-binary images into temporary Group 4 TIFF files.
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.ImageClassifier
Imports Galtarix.Shared

Imports System.Resources
Imports System.IO
Imports System.Text

Public Module modClsTrainSet

    ''' <summary>
    ''' Message texts are looked up by their English wording as resource keys. Several of them are
    ''' then passed to String.Format with a path and an error text.
    ''' </summary>
    Private m_oResMgr As New Resources.ResourceManager(
      "Galtarix.ProjectExtension.modClsTrainSet_lng",
                Reflection.Assembly.GetExecutingAssembly())

    Public m_TSDefExtension As String

    ''' <summary>
    ''' Builds a chain of class nodes from the root down to ClassNode by first recursing through the
    ''' parent classes. Each level appends a new node without looking for an existing one, so
    ''' calling it twice for the same class yields duplicate branches. GetClassNode is the
    ''' lookup-or-create variant.
    ''' </summary>
    Private Function CreateNodeHierarchy(ByRef RootNode As CscDocNode, ByRef ClassNode As CscClass) As CscDocNode

        Dim nd As CscDocNode
        Dim c As CscClass = ClassNode.ParentClass
        Dim p As CscDocNode

        If Not c Is Nothing Then
            p = CreateNodeHierarchy(RootNode, c)
        Else
            p = RootNode
        End If

        nd = New CscDocNodeClass
        nd.DefClassID = ClassNode.ClassID
        p.Subnodes.Append(nd)
        CreateNodeHierarchy = nd
    End Function
    ''' <summary>
    ''' Finds the node for DocClass by first resolving its parent's node, starting from RootDoc for
    ''' a top-level class. It then scans that node's direct children for a matching DefClassID. When
    ''' there is no match, it appends a new node unless bCreateOnDemand is False. The recursive
    ''' parent lookup passes no flag, so ancestor nodes are created even when the caller asked for
    ''' lookup only.
    ''' </summary>
    Public Function GetClassNode(ByRef DocClass As CscClass, ByRef RootDoc As CscDocNode, Optional ByRef bCreateOnDemand As Boolean = True) As CscDocNode
        Dim i As Integer
        Dim nd As CscDocNode
        Dim m As Integer
        Dim p As CscClass = DocClass.ParentClass
        Dim pND As CscDocNode

        If p Is Nothing Then
            pND = RootDoc
        Else
            pND = GetClassNode(p, RootDoc)
        End If
        ' Reached only when a recursive call for an ancestor returned Nothing.
        If pND Is Nothing Then
            Return Nothing
        End If


        i = DocClass.ClassID
        m = pND.Subnodes.Count

        For k As Integer = 0 To m - 1
            nd = pND.Subnodes.ItemByIndex(k)
            If nd.DefClassID = i Then
                GetClassNode = nd
                Exit Function
            End If
        Next

        ' With lookup only, a missing class node ends the search without changing the tree.
        If Not bCreateOnDemand Then
            Return Nothing
        End If
        nd = New CscDocNodeClass

        nd.DefClassID = i
        pND.Subnodes.Append(nd)
        GetClassNode = nd
    End Function
    ''' <summary>
    ''' Adds one document node for the file under the class node of ClassId and creates that class
    ''' node (and its ancestors) if needed. The representation type follows reptag. Any other tag
    ''' leaves a document node that has no representation, and the delete routines will not match it
    ''' by path.
    ''' </summary>
    Public Sub InsertFile2FileDocSet(ByRef path As String, ByRef ClassId As Integer, ByRef reptag As String, ByRef RootDoc As CscDocNode, ByRef Proj As CscProject)
        Try
            Dim NewClass As CscClass = Proj.ClassByID(ClassId)
            Dim ND As CscDocNode
            Dim nclsND As CscDocNode
            Dim nTRepTiff As CscTiffRepresentation
            Dim nTRepTxt As CscTextRepresentation

            nclsND = GetClassNode(NewClass, RootDoc)
            If nclsND Is Nothing Then
                Exit Sub
            End If

            ' The document node carries the same class ID as its class node. AdjustPathInfo
            ' depends on this to recompute the node's folder.
            ND = New CscDocNodeClass

            ND.DefClassID = ClassId
            nclsND.Subnodes.Append(ND)

            Select Case reptag
                Case "Asci"
                    nTRepTxt = New CscTextRepresentationClass
                    nTRepTxt.FileName = path
                    ND.Representations.Append(nTRepTxt)
                Case "Tiff"
                    nTRepTiff = New CscTiffRepresentationClass
                    nTRepTiff.FileName = path
                    ND.Representations.Append(nTRepTiff)

            End Select
        Catch exp As Exception
            dlgErrorMessage.ShowErrorEx(exp, "", m_oResMgr.GetString("Failed to insert document into training set, because:"), False)
        End Try
    End Sub

    ''' <summary>
    ''' Writes newText to the next free DocNNNN file in the class folder as UTF-16 (with a
    ''' byte-order mark). It then registers the file as a text representation. Errors are shown in a
    ''' dialog and are not rethrown.
    ''' </summary>
    Public Sub AddText2Trainset(ByRef Proj As CscProject, ByRef TSPath As String, ByRef newText As String, ByRef ClassId As Integer, ByRef DefExtension As String, ByRef RootNode As CscDocNode)

        Try


            Dim ClsPath As String = GetClassPathFromClassId(Proj, TSPath, ClassId)
            CreateClassPath(ClsPath)

            Dim targetfile As String = CreateNewFilename(ClsPath, "Doc", DefExtension)

            Using SW As New StreamWriter(targetfile, False, UnicodeEncoding.Unicode)
                SW.Write(newText)
                SW.Close()
            End Using

            InsertFile2FileDocSet(targetfile, ClassId, "Asci", RootNode, Proj)

        Catch exp As Exception
            dlgErrorMessage.ShowErrorEx(exp, "", m_oResMgr.GetString("Failed to add training document, because:"), False)
        End Try

    End Sub
    ''' <summary>
    ''' Creates the folder and any missing parents by recursing upward until it reaches a folder
    ''' that exists. For "C:\TS\A\B" with only "C:\TS" present, it creates A and then B. Paths
    ''' shorter than four characters, such as a drive root like "C:\", stop the recursion.
    ''' </summary>
    Public Sub CreateClassPath(ByRef path As String)
        Dim Di As DirectoryInfo
        Dim Parent As String

        If Directory.Exists(path) Or Len(path) < 4 Then
            Exit Sub
        End If
        Di = New DirectoryInfo(path)
        Parent = Di.Parent.FullName


        CreateClassPath(Parent)
        Directory.CreateDirectory(path)

    End Sub
    ''' <summary>
    ''' Each entry may be a file or a folder. Files are copied into the class folder under a free
    ''' name, together with any .xdc file beside them, and then registered. Folders contribute only
    ''' the files directly inside them that match the default extension, through a recursive call.
    ''' The result is True if at least one file was added. If the class folder cannot be created, or
    ''' another error occurs, the result is False.
    ''' </summary>
    Public Function AddFilelist2Trainset(ByVal Proj As CscProject, ByVal TSPath As String, ByVal Filelist As Collection, ByVal ClassId As Integer, ByVal DefExtension As String, ByVal reptag As String, ByVal RootNode As CscDocNode) As Boolean
        Dim entry As String
        Dim fe As Boolean
        Dim fd As Boolean
        Dim targetfile As String
        Dim di As DirectoryInfo
        Dim fi As FileInfo
        Dim fi2 As FileInfo
        Dim alist As Collection
        Dim bSuccess As Boolean = False
        Try

            Dim ClsPath As String = GetClassPathFromClassId(Proj, TSPath, ClassId)

            Try
                CreateClassPath(ClsPath)
            Catch e As Exception
                MessageBox.Show(e.Message, oIApplication.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try

            ' Every entry is treated as a string path, so the collection must hold strings.
            For Each entry In Filelist

                fe = File.Exists(entry)
                fd = Directory.Exists(entry)

                If fe Then
                    fi = New FileInfo(entry)
                    targetfile = CreateCopyFilename(ClsPath, fi.Name)
                    fi2 = New FileInfo(targetfile)
                    CopyFileWithoutAttributes(entry, targetfile)

                    'we copy the coupled xdc, too
                    Dim sXdcFileName As String = Left(entry, entry.Length - 3) & "xdc"
                    Dim sNewXdcFileName As String
                    If File.Exists(sXdcFileName) Then
                        sNewXdcFileName = Left(targetfile, targetfile.Length - 3) & "xdc"
                        CopyFileWithoutAttributes(sXdcFileName, sNewXdcFileName)

                        ' Runs only when CreateCopyFilename had to choose a numbered name because
                        ' the original name was already taken in the class folder.
                        If fi.Name <> fi2.Name Then
                            'Correct the pagename inside the copied xdoc
                            Dim sXdoc As CscXDocument = New CscXDocumentClass
                            sXdoc.Load(sNewXdcFileName)
                            ' Source-file entries whose bare name equals the original file name
                            ' are set to the new bare name, without a folder. Other entries are
                            ' left unchanged.
                            For nDocLoop As Integer = 0 To sXdoc.CDoc.SourceFiles.Count - 1
                                Dim sFileInfo As FileInfo = New FileInfo(sXdoc.CDoc.SourceFiles.ItemByIndex(nDocLoop).FileName)
                                If sFileInfo.Name = fi.Name Then
                                    sXdoc.CDoc.SourceFiles.ItemByIndex(nDocLoop).FileName = fi2.Name
                                End If

                            Next

                            sXdoc.Save()
                        End If
                    End If

                    bSuccess = True
                    InsertFile2FileDocSet(targetfile, ClassId, reptag, RootNode, Proj)
                End If

                If fd Then
                    di = New DirectoryInfo(entry)

                    alist = New Collection

                    ' Collection keys must be unique strings, so the running count is used as the
                    ' key: "0", "1", "2" and so on.
                    For Each fi In di.GetFiles("*." & DefExtension)
                        alist.Add(fi.FullName, CStr(alist.Count))
                    Next

                    Dim bFilesAdded As Boolean = AddFilelist2Trainset(Proj, TSPath, alist, ClassId, DefExtension, reptag, RootNode)
                    If bFilesAdded Then
                        ' A folder that added nothing does not reset a True result set by an
                        ' earlier entry.
                        bSuccess = bFilesAdded
                    End If
                End If
            Next


            Return bSuccess

        Catch exp As Exception
            dlgErrorMessage.ShowErrorEx(exp, "", m_oResMgr.GetString("Failed to add training document, because:"), False)
        End Try
    End Function

    ''' <summary>
    ''' Returns path\FName if that file does not exist yet. Otherwise it inserts a four-digit
    ''' counter before the extension and tries again until a name is free. For "scan.tif" it tries
    ''' "scan_0001.tif", then "scan_0002.tif", and so on.
    ''' </summary>
    Public Function CreateCopyFilename(ByVal path As String, ByVal FName As String) As String
        Dim bExiFi As Boolean
        Dim TFName As String
        Dim Ext As String
        TFName = path + "\" + FName
        bExiFi = File.Exists(TFName)
        If Not bExiFi Then
            Return TFName
        End If
        Dim index As Integer
        Do
            index = index + 1
            Dim p As Integer = FName.LastIndexOf(".")
            Ext = FName.Substring(p + 1)
            ' Removes every occurrence of "." followed by the extension to get the base name.
            Dim sFIleName As String = FName.Replace("." + Ext, "")
            TFName = path + "\" + sFIleName + Format(index, "_0000") + "." + Ext
            bExiFi = File.Exists(TFName)
        Loop While bExiFi
        CreateCopyFilename = TFName
    End Function
    ''' <summary>
    ''' The counter starts at -1, so the first candidate is Prefix0000.Extension, for example
    ''' "Doc0000.txt". It then counts up until no file has that name.
    ''' </summary>
    Private Function CreateNewFilename(ByRef path As String, ByRef Prefix As String, ByRef Extension As String) As String
        Dim Cnt As Integer = -1
        Dim bExiFi As Boolean
        Dim NFName As String

        Do
            Cnt = Cnt + 1
            NFName = path + "\" + Prefix + Format(Cnt, "0000") + "." + Extension
            bExiFi = File.Exists(NFName)
        Loop While bExiFi
        CreateNewFilename = NFName
    End Function
    ''' <summary>
    ''' Joins the training-set root, given one trailing backslash, with the class chain from
    ''' GetPathFromClassTree. Class B under A under root "C:\TS" gives "C:\TS\A\B", with no trailing
    ''' backslash. An unknown ID contributes an empty chain.
    ''' </summary>
    Private Function GetClassPathFromClassId(ByRef Proj As CscProject, ByRef TSPath As String, ByRef ClassId As Integer) As String
        Dim c As CscClass = Proj.ClassByID(ClassId)
        Dim path As String = TSPath
        If Right(path, 1) <> "\" Then
            path = path & "\"
        End If


        path = path & GetPathFromClassTree(c)
        GetClassPathFromClassId = path

    End Function
    ''' <summary>
    ''' Returns the class names from the top-level class down to ClassNode, joined by backslashes,
    ''' for example "A\B". Nothing gives an empty string.
    ''' </summary>
    Private Function GetPathFromClassTree(ByRef ClassNode As CscClass) As String
        If ClassNode Is Nothing Then
            Return ""
        Else
            Dim Parent As CscClass
            Parent = ClassNode.ParentClass
            If Not Parent Is Nothing Then
                Return GetPathFromClassTree(Parent) & "\" & ClassNode.Name
            Else
                Return ClassNode.Name
            End If

        End If
    End Function
    ''' <summary>
    ''' Removes the first document node directly under the class node whose file path matches,
    ''' ignoring case. It checks the text representation first and looks at the TIFF representation
    ''' only when there is no text one. Stopping right after Remove keeps the loop index from
    ''' passing the shortened list. With DeleteFromDisk, it also deletes the file and its .xdc
    ''' sibling.
    ''' </summary>
    Public Sub DeleteFileFromLearnset(ByRef path As String, ByRef DocClass As CscClass, ByRef RootNode As CscDocNode, ByRef DeleteFromDisk As Boolean)
        Dim i As Integer
        Dim nd As CscDocNode
        Dim m As Integer
        Dim ndX As CscDocNode = GetClassNode(DocClass, RootNode)
        If ndX Is Nothing Then
            Exit Sub
        End If
        m = ndX.Subnodes.Count

        Dim TIFRep As CscTiffRepresentation
        Dim ASCRep As CscTextRepresentation

        For i = 0 To m - 1
            nd = ndX.Subnodes.ItemByIndex(i)
            ASCRep = nd.GetRepresentation("Asci")
            If Not ASCRep Is Nothing Then
                If LCase(ASCRep.FileName) = LCase(path) Then
                    ndX.Subnodes.Remove(i)
                    Exit For
                End If
            Else
                TIFRep = nd.GetRepresentation("Tiff")

                If Not TIFRep Is Nothing Then
                    If LCase(TIFRep.FileName) = LCase(path) Then
                        ndX.Subnodes.Remove(i)
                        Exit For
                    End If
                End If
            End If
        Next
        If DeleteFromDisk Then
            ' Errors from the deletes do not stop the routine. Err is checked once afterwards, so
            ' a failure on either file produces a single message.
            On Error Resume Next
            File.Delete(path)
            Dim sXdoc As String = Left(path, path.Length - 3) & "xdc"
            If File.Exists(sXdoc) Then
                File.Delete(sXdoc)
            End If
            If Err.Number <> 0 Then
                MessageBox.Show(String.Format(m_oResMgr.GetString("Could not delete file"), path, Err.Description), oIApplication.MsgBoxTitle)
            End If
        End If
    End Sub
    Public Function DeleteClassFromLearnset(ByRef DocClass As CscClass, ByRef RootNode As CscDocNode, ByRef DeleteFromDisk As Boolean, ByVal TSPath As String) As Boolean
        DeleteClassFromLearnset = DeleteClassFromLearnsetInternal(DocClass, RootNode, DeleteFromDisk, TSPath)
    End Function

    ''' <summary>
    ''' Clears a class and its subclasses from the node tree and, if DeleteFromDisk is set, from
    ''' disk. The result is True if any document node was removed anywhere in the subtree.
    ''' Subclasses are processed first, walking SubClasses from index 1 through Count.
    ''' </summary>
    Private Function DeleteClassFromLearnsetInternal(ByRef DocClass As CscClass, ByRef RootNode As CscDocNode, ByRef DeleteFromDisk As Boolean, ByVal TSPath As String) As Boolean
        Dim i As Integer
        Dim m As Integer
        Dim nd As CscDocNode
        Dim ndX As CscDocNode
        Dim ASCRep As CscTextRepresentation
        Dim SFND As CscClass
        Dim sPath As String = ""
        Dim nFirstSubclass As Integer = 1

        For SFIdx As Integer = nFirstSubclass To DocClass.SubClasses.Count
            SFND = DocClass.SubClasses.ItemByIndex(SFIdx)
            If DeleteClassFromLearnsetInternal(SFND, RootNode, DeleteFromDisk, TSPath) Then
                DeleteClassFromLearnsetInternal = True
            End If
        Next

        ' GetClassNode is called with creation enabled, so a class with no node gets an empty one
        ' here before the scan.
        ndX = GetClassNode(DocClass, RootNode)
        If ndX Is Nothing Then
            Return DeleteClassFromLearnsetInternal
        End If
        m = ndX.Subnodes.Count
        ' The loop walks backwards so that Remove(i) only shifts entries that have already been
        ' visited.
        For i = m - 1 To 0 Step -1
            ' Reset on each pass so that a node with neither representation deletes no file.
            sPath = ""
            nd = ndX.Subnodes.ItemByIndex(i)
            ASCRep = nd.GetRepresentation("Asci")
            If Not ASCRep Is Nothing Then
                sPath = ASCRep.FileName
                ndX.Subnodes.Remove(i)
                DeleteClassFromLearnsetInternal = True
            Else
                Dim TIFRep As CscTiffRepresentation =
                CType(nd.GetRepresentation("Tiff"), CscTiffRepresentation)
                If Not TIFRep Is Nothing Then
                    sPath = TIFRep.FileName
                    ndX.Subnodes.Remove(i)
                    DeleteClassFromLearnsetInternal = True
                End If
            End If
            If DeleteFromDisk Then
                If Len(sPath) > 0 Then


                    If File.Exists(sPath) Then
                        Try
                            File.Delete(sPath)
                        Catch exp As Exception
                            MessageBox.Show(String.Format(m_oResMgr.GetString("Could not delete file"), sPath, exp.Message), oIApplication.MsgBoxTitle)
                        End Try
                    End If

                End If

            End If
        Next

        ' The class folder is the parent's absolute path (with a trailing backslash) plus the
        ' class name. It is removed with everything in it, and the user may retry until it
        ' succeeds or they cancel.
        If DeleteFromDisk Then
            sPath = GetAbsClassPathFromClass(DocClass.ParentClass, TSPath) & DocClass.Name
            If Directory.Exists(sPath) Then
                Dim bRetry As Boolean
                Do
                    bRetry = False
                    Try
                        Directory.Delete(sPath, True)
                    Catch exp As Exception
                        If MessageBox.Show(String.Format(m_oResMgr.GetString("Could not delete folder"), sPath, exp.Message), oIApplication.MsgBoxTitle, MessageBoxButtons.RetryCancel) = DialogResult.Retry Then
                            bRetry = True
                        End If
                    End Try
                Loop While bRetry
            End If
        End If

    End Function

    ''' <summary>
    ''' Like GetClassPathFromClassId but works from a class object and adds a trailing backslash, so
    ''' callers can append a folder name. Nothing gives just the root, for example "C:\TS\".
    ''' </summary>
    Private Function GetAbsClassPathFromClass(ByVal ClassNode As CscClass, ByRef TSPath As String) As String

        GetAbsClassPathFromClass = TSPath
        If Right(GetAbsClassPathFromClass, 1) <> "\" Then
            GetAbsClassPathFromClass = GetAbsClassPathFromClass + "\"
        End If
        GetAbsClassPathFromClass = GetAbsClassPathFromClass & GetPathFromClassTree(ClassNode)
        If Right(GetAbsClassPathFromClass, 1) <> "\" Then
            GetAbsClassPathFromClass = GetAbsClassPathFromClass + "\"
        End If
    End Function
    ''' <summary>
    ''' Renames the class folder from OldClassName to the class's current name inside the parent's
    ''' folder. Afterwards it recomputes the file paths of the class node and of every node below
    ''' it. If the old folder does not exist, or the user cancels the retry, the node tree is left
    ''' unchanged.
    ''' </summary>
    Public Sub RenameClassInsideLearnset(ByVal DocClass As CscClass, ByVal OldClassName As String, ByVal RootNode As CscDocNode, ByVal TSPath As String, ByVal Proj As CscProject)
        Dim OldPath As String
        Dim NewPath As String

        OldPath = GetAbsClassPathFromClass(DocClass.ParentClass, TSPath) & OldClassName

        NewPath = GetAbsClassPathFromClass(DocClass.ParentClass, TSPath) & DocClass.Name
        Dim bRetry As Boolean

        If Not Directory.Exists(OldPath) Then
            Exit Sub
        End If

        Do
            bRetry = False
            Try
                Directory.Move(OldPath, NewPath)
            Catch exp As Exception
                Dim sMSG As String
                sMSG = String.Format(m_oResMgr.GetString("Could not create folder {0}"), NewPath)
                If MessageBox.Show(sMSG, oIApplication.MsgBoxTitle, MessageBoxButtons.RetryCancel) = DialogResult.Retry Then
                    bRetry = True
                Else
                    Exit Sub
                End If
            End Try
        Loop While bRetry

        Dim ND1 As CscDocNode
        Dim ND2 As CscDocNode = Nothing
        Dim i As Integer
        Dim cnt As Integer

        ' The class node is looked up directly among the parent node's children rather than
        ' through GetClassNode, so a missing node is not created here.
        If DocClass.ParentClass Is Nothing Then
            ND1 = RootNode
        Else
            ND1 = GetClassNode(DocClass.ParentClass, RootNode)
        End If
        cnt = ND1.Subnodes.Count
        For i = 0 To cnt - 1
            ND2 = ND1.Subnodes.ItemByIndex(i)

            If ND2.DefClassID = DocClass.ClassID Then
                Exit For
            Else
                ND2 = Nothing
            End If
        Next
        If Not ND2 Is Nothing Then
            ' The new paths are built from the project's class tree, so DocClass.Name must already
            ' hold the new name.
            AdjustPathInfo(ND2, TSPath, Proj)
        End If
    End Sub
    ''' <summary>
    ''' Moves the class folder from under OldParent to under NewParent, after making sure the target
    ''' parent folder exists. If the old folder existed and the move succeeded, it then detaches the
    ''' class node from the old parent node, appends it under the new one, and recomputes the file
    ''' paths below it.
    ''' </summary>
    Public Sub MoveClassInsideLearnset(ByVal DocClass As CscClass, ByVal OldParent As CscClass, ByVal NewParent As CscClass, ByVal RootNode As CscDocNode, ByVal TSPath As String, ByVal Proj As CscProject)
        Dim OldPath As String
        Dim NewPath As String
        Dim bExiFi As Boolean
        Dim bExiFo As Boolean
        Dim bRetry As Boolean

        OldPath = GetAbsClassPathFromClass(OldParent, TSPath) & DocClass.Name
        NewPath = GetAbsClassPathFromClass(NewParent, TSPath) & DocClass.Name
        Dim bMoved As Boolean = False
        ' Cancelling here leaves both the folders and the node tree untouched.
        Do
            Dim ps As String = Directory.GetParent(NewPath).FullName
            Try
                bRetry = False
                bExiFo = Directory.Exists(ps)
                If Not bExiFo Then CreatePathRecursive(ps)
            Catch exp As Exception
                Dim sMSG As String
                sMSG = String.Format(m_oResMgr.GetString("Could not create folder {0}"), ps)
                If MessageBox.Show(sMSG, oIApplication.MsgBoxTitle, MessageBoxButtons.RetryCancel) = DialogResult.Retry Then
                    bRetry = True
                Else
                    Exit Sub
                End If
            End Try
        Loop While bRetry
        Do
            Try
                bRetry = False
                bExiFi = Directory.Exists(OldPath)
                If bExiFi Then
                    Directory.Move(OldPath, NewPath)
                End If
                ' Set even when there was no old folder to move. The node update below also
                ' requires bExiFi, so in that case the node tree is not changed.
                bMoved = True
            Catch exp As Exception
                Dim sMSG As String
                sMSG = String.Format(m_oResMgr.GetString("Could not move folder {0} to {1}"), OldPath, NewPath)
                If MessageBox.Show(sMSG, oIApplication.MsgBoxTitle, MessageBoxButtons.RetryCancel) = DialogResult.Retry Then
                    bRetry = True
                End If
            End Try
        Loop While bRetry
        If bExiFi And bMoved Then
            Dim nFCnt, n As Integer
            Dim nd_m As CscDocNode = Nothing
            Dim nd_o As CscDocNode
            Dim nd_n As CscDocNode
            If OldParent Is Nothing Then
                nd_o = RootNode
            Else
                nd_o = GetClassNode(OldParent, RootNode)
            End If

            If NewParent Is Nothing Then
                nd_n = RootNode
            Else
                nd_n = GetClassNode(NewParent, RootNode)
            End If

            nFCnt = nd_o.Subnodes.Count
            For n = 0 To nFCnt - 1
                nd_m = nd_o.Subnodes.ItemByIndex(n)
                If nd_m.DefClassID = DocClass.ClassID Then
                    nd_o.Subnodes.Remove(n)
                    Exit For
                Else
                    nd_m = Nothing
                End If
            Next
            If Not nd_m Is Nothing Then
                nd_n.Subnodes.Append(nd_m)
                ' File paths are recomputed from the project's class tree, so they are only right
                ' if Proj already lists NewParent as the class's parent.
                AdjustPathInfo(nd_m, TSPath, Proj)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Keeps each file's name but replaces its folder with the current class folder for the node's
    ''' DefClassID. It then repeats this for every sub-node. A file "C:\TS\Old\Doc0003.txt" on a
    ''' node of class B under A becomes "C:\TS\A\B\Doc0003.txt". Only the stored paths change, not
    ''' the files.
    ''' </summary>
    Private Sub AdjustPathInfo(ByVal oMoveNode As CscDocNode, ByRef TSPath As String, ByRef Proj As CscProject)
        Dim cnt As Integer
        Dim i As Integer
        Dim OldPath As String
        Dim NewPath As String
        Dim FName As String = ""
        Dim tNode As CscTextRepresentation = oMoveNode.Representations.ItemByType("Asci")
        If Not tNode Is Nothing Then
            OldPath = tNode.FileName
            FName = New FileInfo(OldPath).Name
            NewPath = GetClassPathFromClassId(Proj, TSPath, oMoveNode.DefClassID)
            tNode.FileName = NewPath & "\" & FName
        Else
            Dim iNode As CscTiffRepresentation
            iNode = CType(oMoveNode.Representations.ItemByType("Tiff"), CscTiffRepresentation)
            If Not iNode Is Nothing Then
                OldPath = iNode.FileName
                FName = New FileInfo(OldPath).Name
                NewPath = GetClassPathFromClassId(Proj, TSPath, oMoveNode.DefClassID)
                iNode.FileName = NewPath & "\" & FName
            End If
        End If
        cnt = oMoveNode.Subnodes.Count
        For i = 0 To cnt - 1
            AdjustPathInfo(oMoveNode.Subnodes.ItemByIndex(i), TSPath, Proj)
        Next


    End Sub

    ''' <summary>
    ''' Returns an empty string if the image is already binary. Otherwise it binarizes the image and
    ''' saves the result as a Group 4 TIFF under a temporary name derived from Filename, adding
    ''' ".tif" if it is missing, and returns that name. The binarized copy is released here, while
    ''' oImage remains the caller's.
    ''' </summary>
    Public Function ConvertColor2Bitonal(ByRef oImage As CscImage, ByVal Filename As String) As String
        If Not oImage.IsBinary Then
            Dim sNewFilename As String
            If Filename.ToLower.EndsWith(".tif") Then
                sNewFilename = CreateTempFilename(Filename)
            Else
                sNewFilename = CreateTempFilename(Filename & ".tif")
            End If

            Dim oNewImage As CscImage = oImage.BinarizeWithVRS()
            oNewImage.Save(sNewFilename, CscImageFileFormat.CscImageFileFormatTIFFG4)
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oNewImage)

            Return sNewFilename
        End If

        Return String.Empty
    End Function

    ''' <summary>
    ''' Runs a storage-filter check on the file before loading it. A return value of 1 ends the call
    ''' with an empty string. If the check throws, the message is shown and lRet stays 0, so loading
    ''' goes ahead. The loaded image is released after the conversion.
    ''' </summary>
    Public Function ConvertColor2Bitonal(ByVal Filename As String) As String
        Dim oImg As New CscImage
        Dim lRet As Integer = Nothing
        Try
            lRet = oImg.StgFilterControl(CscImageFileFormat.CscImageFileFormatBMP, CscStgControlOptions.CscStgControlDefault, Filename, 0, 0)
        Catch exp As Exception
            MessageBox.Show(exp.Message)
        End Try
        If lRet = 1 Then
            Return String.Empty
        End If

        oImg.Load(Filename, 0)
        Dim sNewFilename As String = ConvertColor2Bitonal(oImg, Filename)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(oImg)

        Return sNewFilename

    End Function

End Module
