''' <summary>
''' Groups the TIFF and PDF files of a folder tree into clusters of similar-looking images by
''' growing an image classifier one file at a time, then hands the clusters back as document nodes.
''' RunImageAutoClustering stores the options and shows the dialog modally. The Activated handler
''' runs PerformAutoClustering once; that method lists files with CreateFilelist, loads each one
''' through GetImageFromFile and classifies it, then either adds it to an existing cluster or starts
''' a new class and retrains. Cluster membership builds up in m_vClusterResults, and SaveResults
''' turns it into nodes only after the dialog returns OK. A Cancel click sets a flag that is checked
''' after each file, so the clusters found up to that point are still kept.
''' </summary>
Public Class frmAutoClustering
    Private m_oResMgr As System.Resources.ResourceManager
    ''' <summary>
    ''' A file's position in this list equals its class id: entry 0 is an empty placeholder and
    ''' entry n holds cluster n, which is what lets m_vClusterResults(lCurClassId) find the right
    ''' cluster. It stays Nothing when no files are found.
    ''' </summary>
    Private m_vClusterResults As List(Of clsAutoClusterClassItem)
    Private m_oClusterOptions As clsImageClusterOptions
    ''' <summary>
    ''' Guards against re-entry, because Activated fires again whenever the form regains focus, for
    ''' example during DoEvents or after a message box.
    ''' </summary>
    Private m_bRunning As Boolean
    Private m_bCancelClicked As Boolean

    ''' <summary>
    ''' One cluster: the class id used in the classifier project and the files assigned to it, in
    ''' the order they were processed.
    ''' </summary>
    Private Class clsAutoClusterClassItem
        Public ClassId As Integer
        Public vFilenames As List(Of String)


        Public Sub New()
            vFilenames = New List(Of String)
        End Sub
    End Class

    Public Sub New()
        InitializeComponent()
        ' Strings are looked up by their English text in the resource set of the assembly that
        ' contains frmMain.
        m_oResMgr = New System.Resources.ResourceManager("Galtarix.ProjectBuilder.frmAutoClustering_lng", GetType(frmMain).Module.Assembly)
    End Sub

    ''' <summary>
    ''' NodeList is cleared before the dialog opens, so it stays empty whenever this returns False.
    ''' </summary>
    Public Function RunImageAutoClustering(ByVal owner As IWin32Window, ByVal ClusterOptions As clsImageClusterOptions, ByVal NodeList As List(Of Galtarix.Cascade.Project.CscDocNode)) As Boolean
        m_oClusterOptions = ClusterOptions
        NodeList.Clear()

        If ShowDialog(owner) = DialogResult.OK Then
            SaveResults(NodeList)
            Return True
        End If
        Return False
    End Function

    Private Sub SaveResults(ByVal NodeList As List(Of Galtarix.Cascade.Project.CscDocNode))
        Dim iClass, i As Integer
        Dim oClass As clsAutoClusterClassItem
        Dim oDocNode As Galtarix.Cascade.Project.CscDocNode
        Dim oRep As Galtarix.Cascade.ImageClassifier.CscTiffRepresentation

        If m_vClusterResults Is Nothing Then Exit Sub
        ' Starts at 1 to skip placeholder class 0, which never receives files. Clusters smaller
        ' than ClusterMinImageCount are dropped: with a minimum of 3, a cluster of 2 files gives
        ' no nodes. Each kept file becomes its own node that points at the original file, not at a
        ' binarized temp copy.
        For iClass = 1 To m_vClusterResults.Count - 1
            oClass = m_vClusterResults(iClass)
            If oClass.vFilenames.Count >= m_oClusterOptions.ClusterMinImageCount Then
                For i = 0 To oClass.vFilenames.Count - 1
                    oDocNode = New Galtarix.Cascade.Project.CscDocNodeClass()
                    oRep = New Galtarix.Cascade.ImageClassifier.CscTiffRepresentationClass()
                    oDocNode.DefClassID = oClass.ClassId
                    oRep.FileName = oClass.vFilenames(i)
                    oDocNode.Representations.Append(oRep)
                    NodeList.Add(oDocNode)
                Next
            End If
        Next
    End Sub

    Private Sub CreateFilelist(ByVal Basepath As String, ByVal bRecursive As Boolean, ByVal FileList As List(Of String))
        Dim oDir As New System.IO.DirectoryInfo(Basepath)
        Dim oSubDir As System.IO.DirectoryInfo
        Dim ex As Exception
        Dim oFile As System.IO.FileInfo

        ' A missing root folder throws up to the Activated handler, which shows the error and
        ' cancels the dialog.
        If Not oDir.Exists Then Throw New Exception(m_oResMgr.GetString("Specified folder does not exist"))

        If bRecursive Then
            ' Subfolders are walked depth-first, before this folder's own files. A failure while
            ' listing them shows a message and drops this folder's remaining subfolders and its
            ' own files, but the levels above carry on.
            Try
                For Each oSubDir In oDir.GetDirectories()
                    CreateFilelist(oSubDir.FullName, True, FileList)
                Next
            Catch ex
                MsgBox(ex.Message, , m_IOEM.MsgBoxTitle)
                Exit Sub
            End Try
        End If

        Try
            For Each oFile In oDir.GetFiles("*.*")
                ' The comparison ignores case. TIF, TIFF and PDF fall through the empty branches
                ' to the Add below, and every other extension is skipped.
                If oFile.Extension.ToUpper() = ".TIF" OrElse oFile.Extension.ToUpper() = ".TIFF" Then
                ElseIf oFile.Extension.ToUpper() = ".PDF" Then
                Else
                    Continue For
                End If
                FileList.Add(oFile.FullName)
            Next
        Catch ex
            MsgBox(ex.Message, , m_IOEM.MsgBoxTitle)
        End Try
    End Sub

    Private Sub PerformAutoClustering()
        Dim iClusterCount As Integer
        Dim strClusterClass As String
        Dim lCurClassId As Integer
        Dim oNewDocNode As Galtarix.Cascade.Project.CscDocNode
        Dim i As Integer
        Dim oClass As clsAutoClusterClassItem
        Dim oImg, oBinarizedImage As Galtarix.Cascade.Image.CscImage
        Dim oImgCls As Galtarix.Cascade.ImageClassifier.CscImgClassifier
        Dim oProject As Galtarix.Cascade.Project.CscProject
        Dim oResult As Galtarix.Cascade.Project.CscResult
        Dim strCurFilename As String
        Dim vFilelist As List(Of String)
        Dim oFirstDocNode As Galtarix.Cascade.Project.CscDocNode
        Dim oSecondDocNode As Galtarix.Cascade.Project.CscDocNode
        Dim oTiffRep As Galtarix.Cascade.ImageClassifier.CscTiffRepresentation
        Dim strTempFile As String
        Dim bNoError As Boolean
        Dim bSuccess As Boolean

        vFilelist = New List(Of String)
        ' The walk is always recursive, whatever the options say.
        Call CreateFilelist(m_oClusterOptions.SourcePath, True, vFilelist)
        If vFilelist.Count = 0 Then Exit Sub

        oProject = New Galtarix.Cascade.Project.CscProjectClass()
        oProject.AddView("TiffClassifier", "ImgCls")
        oImgCls = DirectCast(oProject.Views.item("ImgCls"), Galtarix.Cascade.ImageClassifier.CscImgClassifier)
        ' The classifier is set to binary images, so any colour or grey image has to be binarized
        ' before it is used as a sample.
        oImgCls.ImageType = Galtarix.Cascade.ImageClassifier.CscClsImageType.CLSFY_ImageType_Binary

        ' just to speed up classifier training
        oImgCls.MaxSamplesPerClass = 10
        oImgCls.SkewCorrection = m_oClusterOptions.UseSkewTolerance

        ' Cluster ids are consecutive integers starting at 1, and each class is named with its id
        ' as decimal text.
        iClusterCount = 1
        lblFileCount.Text = String.Format("{0} / {1}", 0, vFilelist.Count)
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = vFilelist.Count
        ProgressBar1.Value = 1
        strCurFilename = vFilelist.Item(0)
        lblFilename.Text = strCurFilename
        strClusterClass = CStr(iClusterCount)

        oProject.AddClass(strClusterClass, "")
        ' The first file is loaded without a Try, so if it is unreadable the whole run fails
        ' through the Activated handler.
        oImg = GetImageFromFile(strCurFilename)
        MpsViewer1.Document = oImg

        ' just add the first image as starting point
        oFirstDocNode = New Galtarix.Cascade.Project.CscDocNodeClass
        ' Training tree is root, then oSecondDocNode, then one leaf. Each file swaps in its own
        ' leaf, and Retrain is always given the root.
        oSecondDocNode = New Galtarix.Cascade.Project.CscDocNodeClass
        oFirstDocNode.Subnodes.Append(oSecondDocNode)
        oNewDocNode = New Galtarix.Cascade.Project.CscDocNodeClass
        oTiffRep = New Galtarix.Cascade.ImageClassifier.CscTiffRepresentationClass()
        strTempFile = Nothing
        ' A non-binary image is binarized into a temp TIFF; a binary file is referenced directly
        ' and leaves strTempFile as Nothing.
        If Not oImg.IsBinary Then
            strTempFile = Galtarix.ProjectExtension.modFiles.CreateTempFilename(strCurFilename) & ".tif"
            oBinarizedImage = oImg.BinarizeWithVRS
            oBinarizedImage.Save(strTempFile, Galtarix.Cascade.XDoc.CscImageFileFormat.CSC_IMAGE_FILE_FORMAT_TIFF)
            oTiffRep.FileName = strTempFile
        Else
            oTiffRep.FileName = strCurFilename
        End If
        oNewDocNode.Representations.Append(oTiffRep)
        oSecondDocNode.Subnodes.Append(oNewDocNode)

        oSecondDocNode.DefClassID = 1
        oNewDocNode.DefClassID = 1
        Try
            ' If the first training fails, the run ends before this run's cluster list is built.
            oProject.Retrain(oFirstDocNode, Nothing, "")
        Catch ex As Exception
            MsgBox(ex.Message, , m_IOEM.MsgBoxTitle)
            DeleteTempFile(strTempFile)
            Exit Sub
        End Try
        DeleteTempFile(strTempFile)

        lblFileCount.Text = String.Format("{0} / {1}", 1, vFilelist.Count)

        ' create the default class because this list is handled specially
        oClass = New clsAutoClusterClassItem
        oClass.ClassId = 0
        m_vClusterResults = New List(Of clsAutoClusterClassItem)
        m_vClusterResults.Add(oClass)
        ' Cluster 1 is seeded with the first file.
        oClass = New clsAutoClusterClassItem
        oClass.ClassId = 1
        oClass.vFilenames.Add(strCurFilename)
        m_vClusterResults.Add(oClass)

        For i = 1 To vFilelist.Count - 1
            strCurFilename = vFilelist.Item(i)

            ' create a new document that includes the image
            bNoError = True
            ' Files that fail to load are skipped without a message, but they still count toward
            ' the progress display.
            Try
                oImg = GetImageFromFile(strCurFilename)
            Catch ex As Exception
                bNoError = False
            End Try

            If bNoError Then
                Try
                    MpsViewer1.Document = oImg
                    lblFilename.Text = strCurFilename

                    oNewDocNode = New Galtarix.Cascade.Project.CscDocNodeClass
                    oTiffRep = New Galtarix.Cascade.ImageClassifier.CscTiffRepresentationClass()
                    strTempFile = Nothing
                    If Not oImg.IsBinary Then
                        strTempFile = Galtarix.ProjectExtension.modFiles.CreateTempFilename(strCurFilename) & ".tif"
                        oBinarizedImage = oImg.BinarizeWithVRS
                        oBinarizedImage.Save(strTempFile, Galtarix.Cascade.XDoc.CscImageFileFormat.CSC_IMAGE_FILE_FORMAT_TIFF)
                        oTiffRep.FileName = strTempFile
                    Else
                        oTiffRep.FileName = strCurFilename
                    End If
                    oNewDocNode.Representations.Append(oTiffRep)
                    ' Removes the previous file's leaf so the tree holds only the current
                    ' document.
                    oSecondDocNode.Subnodes.Remove(0)
                    oSecondDocNode.Subnodes.Append(oNewDocNode)

                    ' A provisional class; it is replaced below once the cluster is decided.
                    oSecondDocNode.DefClassID = 1
                    oNewDocNode.DefClassID = 1

                    bSuccess = True
                    Try
                        ' If classification fails, the file ends up in no cluster at all.
                        oProject.ClassifyNode(oNewDocNode, Nothing, False)
                    Catch ex As Exception
                        bSuccess = False
                    End Try

                    If bSuccess Then
                        oResult = oNewDocNode.GetResult(oProject.ClsResultRepTag)

                        ' apply the result
                        Dim bUseConfidence As Boolean

                        bUseConfidence = False
                        ' A file joins an existing cluster only if a result exists, it has at
                        ' least one confidence, and the best one is strictly above
                        ' ClusterThreshold. With a threshold of 0.7, a best of 0.8 joins; exactly
                        ' 0.7 starts a new cluster.
                        If Not oResult Is Nothing AndAlso oResult.NumberOfConfidences > 0 AndAlso oResult.BestConfidence(0) > m_oClusterOptions.ClusterThreshold Then
                            bUseConfidence = True
                        End If

                        If bUseConfidence Then
                            ' possible cluster, append to cluster
                            lCurClassId = oResult.BestClassId(0)

                            ' possibly update the class samples
                            If oResult.BestConfidence(0) > 0.95 Then
                                ' add it to the class samples
                                strClusterClass = CStr(oResult.BestClassId(0))
                                ' Only matches above 0.95 also become training samples. With a
                                ' threshold of 0.7, a match at 0.9 joins the cluster without
                                ' retraining.
                                oSecondDocNode.DefClassID = lCurClassId
                                oNewDocNode.DefClassID = lCurClassId
                                ' retrain the classifier
                                oProject.Retrain(oFirstDocNode, Nothing, "")
                            End If

                            ' append the image to the list of the matching class
                            oClass = m_vClusterResults(lCurClassId)
                            ' Relies on the list index being equal to the class id.
                            oClass.vFilenames.Add(strCurFilename)
                        Else
                            ' create new class
                            iClusterCount = iClusterCount + 1
                            lblClusterCount.Text = iClusterCount.ToString()
                            strClusterClass = CStr(iClusterCount)
                            oProject.AddClass(strClusterClass, "")

                            ' add the result to new list
                            oClass = New clsAutoClusterClassItem
                            ' The new id equals the new count, so appending at index iClusterCount
                            ' keeps list positions matching class ids.
                            oClass.ClassId = iClusterCount
                            oClass.vFilenames.Add(strCurFilename)
                            m_vClusterResults.Add(oClass)

                            ' add it to the class samples
                            oSecondDocNode.DefClassID = iClusterCount
                            oNewDocNode.DefClassID = iClusterCount

                            ' retrain the classifier
                            oProject.Retrain(oFirstDocNode, Nothing, "")
                            lCurClassId = iClusterCount
                        End If
                    End If
                Catch ex As Exception
                End Try
                ' Any error from the Retrain calls above is swallowed by the empty Catch, possibly
                ' after the file was already added to a cluster. The temp file is removed either
                ' way.
                DeleteTempFile(strTempFile)
            End If

            ProgressBar1.Value = i + 1
            lblFileCount.Text = String.Format("{0} / {1}", i + 1, vFilelist.Count)

            oResult = Nothing
            ' The result is cleared and a collection is forced after each file. DoEvents then lets
            ' repaints and Cancel clicks through during the loop.
            System.GC.Collect()
            Windows.Forms.Application.DoEvents()

            ' Cancelling keeps the clusters gathered so far, and the Activated handler still
            ' reports OK, so they get saved.
            If m_bCancelClicked Then Exit Sub
        Next
    End Sub

    ''' <summary>
    ''' Nothing means no temp file was made. Delete errors are ignored.
    ''' </summary>
    Private Sub DeleteTempFile(ByVal fileName As String)
        Try
            ' this is needed because classifyNode does not release the file handle
            If fileName IsNot Nothing Then
                System.IO.File.Delete(fileName)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Function GetImageFromFile(ByVal fileName As String) As Galtarix.Cascade.Image.CscImage
        Dim oImg As Galtarix.Cascade.Image.CscImage = Nothing

        ' A PDF is unloaded in Finally even if rendering throws; an error from Load itself
        ' propagates without that cleanup. Other files are loaded with index 0.
        If fileName.EndsWith(".pdf", True, Globalization.CultureInfo.InvariantCulture) Then
            Dim oPDF As Galtarix.Cascade.Image.PDFDocument.CscPDFDocument = New Galtarix.Cascade.Image.PDFDocument.CscPDFDocumentClass
            oPDF.Load(fileName)
            Try
                oImg = oPDF.GetImage(0, 300, 300)
            Finally
                oPDF.Unload()
            End Try
        Else
            oImg = New Galtarix.Cascade.Image.CscImageClass
            oImg.Load(fileName, 0)
        End If
        Return oImg
    End Function

    Private Sub frmAutoClustering_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Dim ex As Exception

        ' Only the first activation starts the run.
        If m_bRunning Then Exit Sub

        m_bRunning = True
        m_bCancelClicked = False
        ' Lets the form paint before the long loop begins.
        Windows.Forms.Application.DoEvents()

        Try
            ' OK covers both normal completion and Cancel. Any exception shows the error and sets
            ' Cancel, so RunImageAutoClustering returns False with NodeList empty.
            PerformAutoClustering()
            Me.DialogResult = DialogResult.OK
        Catch ex
            Cursor = Cursors.Default
            Galtarix.[Shared].dlgErrorMessage.ShowErrorEx(ex, "", "", False)
            DialogResult = Windows.Forms.DialogResult.Cancel
        Finally
            ' Closing in Finally ends ShowDialog on every path.
            Close()
            m_bRunning = False
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Only raises the flag; it takes effect after the current file finishes.
        m_bCancelClicked = True
    End Sub
End Class
