Imports Galtarix.Cascade.Project
Public Module modExtrTrainSet
    Public m_TSDefExtension As String

	Public Const TRAINING_EXCLUDE_FILE As String = "TrainingExclude.lck"
	''' <summary>
	''' Returns the KnowledgeBase folder for the specified project.
	''' It does not create the folder.
	''' </summary>
	''' <param name="oProject">The specified project.</param>
	''' <returns>The KnowledgeBase folder for the specified project.</returns>
	Public Function GetKnowledgeBaseFolder(oProject As CscProject) As [String]
		' FileName must be a valid file path. For example, D:\Proj\A.fpr gives
		' D:\Proj\KnowledgeBase.
		Dim fi As New System.IO.FileInfo(oProject.FileName)
		Return fi.Directory.FullName & "\KnowledgeBase"
	End Function

	Public Function GetKBLicenseInfoString(oKnowledgeBaseInfo As CscKnowledgeBaseInfo, trainableExtractionMethod As ICscTrainableExtractionMethod) As [String]
		If oKnowledgeBaseInfo.IsLicenseProtected Then
			Dim str As [String] = GetActivatedSerialNumbers(oKnowledgeBaseInfo, trainableExtractionMethod)
			' Len of Nothing is 0, so when no serial number matches, the result is the activation
			' message.
			If Len(str) = 0 Then
				Return My.Resources.modExtrTrainSet_lng.Needs_activation
			Else
				Return String.Format(My.Resources.modExtrTrainSet_lng.IsActivated, str)
			End If
		End If
		Return My.Resources.modExtrTrainSet_lng.NoProtection
	End Function

    Private Function GetActivatedSerialNumbers([oKBInfo] As CscKnowledgeBaseInfo, trainableExtractionMethod As ICscTrainableExtractionMethod) As [String]
        ' Stays Nothing when no serial number matches.
        Dim sSN As [String] = Nothing

        ' Serial numbers are only collected when the method's Name equals the knowledge base type.
        If trainableExtractionMethod IsNot Nothing AndAlso [oKBInfo].KnowledgeBaseType = trainableExtractionMethod.Name Then
            For i As Integer = 0 To trainableExtractionMethod.LicenseSNCount - 1
                If trainableExtractionMethod.LicenseKB(i) = [oKBInfo].Name Then
                    If Len(sSN) = 0 Then
                        sSN = trainableExtractionMethod.LicenseSerialNumber(i)
                    Else
                        ' Matching serial numbers are joined with ", ", for example "A, B".
                        sSN = sSN & ", " & trainableExtractionMethod.LicenseSerialNumber(i)
                    End If
                End If
            Next i
        End If

        Return sSN
    End Function

    ''' <summary>
    ''' A class name as a folder name: characters that a folder name cannot hold become "_".
    ''' </summary>
    Public Function GetValidFolderName(ByVal Name As String) As String
        Dim sb As New System.Text.StringBuilder(Name)
        For Each c As Char In System.IO.Path.GetInvalidFileNameChars()
            sb.Replace(c, "_"c)
        Next
        For Each c As Char In "\/:*?""<>|"
            sb.Replace(c, "_"c)
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' The extraction training folder of a class: Training\(class folder) beside the project file, and the
    ''' training set folder in it when one is named.
    ''' </summary>
    Public Function GetExtractionTrainingPath(ByVal oProject As CscProject, ByVal oClass As CscClass, ByVal FolderName As String) As String
        Dim fi As New System.IO.FileInfo(oProject.FileName)
        Dim sPath As String = fi.Directory.FullName & "\Training\" & GetValidFolderName(oClass.Name)
        If Not String.IsNullOrEmpty(FolderName) Then
            sPath = sPath & "\" & FolderName
        End If
        Return sPath
    End Function

    ''' <summary>
    ''' Renames the training folder of a class after the class was renamed (where the new one is not there yet).
    ''' </summary>
    Public Sub RenameExtractionTrainingPath(ByVal oProject As CscProject, ByVal OldClassName As String, ByVal NewClassName As String)
        Dim fi As New System.IO.FileInfo(oProject.FileName)
        Dim sOldPath As String = fi.Directory.FullName & "\Training\" & GetValidFolderName(OldClassName)
        Dim sNewPath As String = fi.Directory.FullName & "\Training\" & GetValidFolderName(NewClassName)
        If System.IO.Directory.Exists(sOldPath) AndAlso Not System.IO.Directory.Exists(sNewPath) Then
            System.IO.Directory.Move(sOldPath, sNewPath)
        End If
    End Sub

    ''' <summary>
    ''' A file name in the folder that no file has yet: the name itself, else the name with _1, _2 ... before its
    ''' extension.
    ''' </summary>
    Public Function GetUniqueFilename(ByVal TargetPath As String, ByVal FileName As String) As String
        Dim sBase As String = System.IO.Path.GetFileNameWithoutExtension(FileName)
        Dim sExt As String = System.IO.Path.GetExtension(FileName)
        Dim sTarget As String = TargetPath & "\" & FileName
        Dim i As Integer = 0
        While System.IO.File.Exists(sTarget)
            i += 1
            sTarget = TargetPath & "\" & sBase & "_" & i.ToString() & sExt
        End While
        Return sTarget
    End Function

    ''' <summary>
    ''' The names of the project's classes that carry the name (compared without case): one for a class that the
    ''' name identifies, none for a missing class, several when it is ambiguous.
    ''' </summary>
    Public Function GetClassList(ByVal oProject As CscProject, ByVal ClassName As String) As String()
        Dim names As New System.Collections.Generic.List(Of String)
        For i As Integer = 0 To oProject.ClassCount - 1
            Dim oClass As CscClass = oProject.get_ClassByIndex(i)
            If String.Equals(oClass.Name, ClassName, StringComparison.OrdinalIgnoreCase) Then
                names.Add(oClass.Name)
            End If
        Next
        Return names.ToArray()
    End Function

    ''' <summary>
    ''' Copies the document and its images into the folder under a name that is free there (images take the
    ''' document's base name, later pages with _P1, _P2 ...) and returns the copy's file name. The document in
    ''' memory keeps its own file and image names.
    ''' </summary>
    Public Function CopyXDocToFolder(ByVal XDoc As Galtarix.Cascade.XDoc.CscXDocument, ByVal TargetPath As String) As String
        Dim sSourceXDoc As String = XDoc.FileName
        Dim sTarget As String = GetUniqueFilename(TargetPath, System.IO.Path.GetFileName(sSourceXDoc))
        Dim sBase As String = System.IO.Path.GetFileNameWithoutExtension(sTarget)
        Dim nFiles As Integer = XDoc.CDoc.SourceFiles.Count
        Dim sSourceFiles(nFiles) As String
        For i As Integer = 0 To nFiles - 1
            Dim sFileName As String = XDoc.CDoc.SourceFiles.Item(i).FileName
            sSourceFiles(i) = sFileName
            Dim sName As String = sBase & If(i = 0, "", "_P" & i.ToString()) & System.IO.Path.GetExtension(sFileName)
            Dim sCopy As String = TargetPath & "\" & sName
            System.IO.File.Copy(sFileName, sCopy, False)
            XDoc.CDoc.SourceFiles.Item(i).FileName = sCopy
        Next
        XDoc.FileName = sTarget
        XDoc.Save()

        XDoc.FileName = sSourceXDoc
        For i As Integer = 0 To nFiles - 1
            XDoc.CDoc.SourceFiles.Item(i).FileName = sSourceFiles(i)
        Next
        Return sTarget
    End Function

    ''' <summary>
    ''' Notes that a training document failed its validation: a line in TrainingValidationErrors.txt beside it.
    ''' </summary>
    Public Sub AppendValidationError(ByVal XDocFileName As String, ByVal ErrorDesc As String)
        AppendToFolderLog(XDocFileName, "TrainingValidationErrors.txt", ErrorDesc)
    End Sub

    ''' <summary>
    ''' Notes that training a document collided with an earlier trained one: a line in TrainingConflicts.txt
    ''' beside it.
    ''' </summary>
    Public Sub AppendToConflictFile(ByVal XDocFileName As String, ByVal Message As String)
        AppendToFolderLog(XDocFileName, "TrainingConflicts.txt", Message)
    End Sub

    Private Sub AppendToFolderLog(ByVal XDocFileName As String, ByVal LogName As String, ByVal Message As String)
        Dim sFolder As String = System.IO.Path.GetDirectoryName(XDocFileName)
        System.IO.File.AppendAllText(System.IO.Path.Combine(sFolder, LogName), System.IO.Path.GetFileName(XDocFileName) & ": " & Message & Environment.NewLine)
    End Sub

    ''' <summary>
    ''' Checks a document against each trainable locator of the class that it holds results of (found by the
    ''' locator's name); the first failure gives its description in sReason.
    ''' </summary>
    Public Function ValidateSingleDocument(ByVal XDoc As Galtarix.Cascade.XDoc.CscXDocument, ByVal oClass As CscClass, ByRef sReason As String) As Boolean
        sReason = ""
        For Each Item As KeyValuePair(Of ICscExtractionMethod, Integer) In TrainableLocators(XDoc, oClass)
            Dim ErrorDesc As String = ""
            If Not Item.Key.ValidateTrainingDocument(XDoc, Item.Value, ErrorDesc) Then
                sReason = ErrorDesc
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Trains each trainable locator of the class with the document's results of it, in one training run each.
    ''' </summary>
    Public Sub TrainSingleDocument(ByVal XDoc As Galtarix.Cascade.XDoc.CscXDocument, ByVal oClass As CscClass)
        For Each Item As KeyValuePair(Of ICscExtractionMethod, Integer) In TrainableLocators(XDoc, oClass)
            Item.Key.StartTraining(True)
            Try
                Item.Key.TrainDocument(XDoc, Item.Value)
            Finally
                Item.Key.StopTraining()
            End Try
        Next
    End Sub

    Private Function TrainableLocators(ByVal XDoc As Galtarix.Cascade.XDoc.CscXDocument, ByVal oClass As CscClass) As List(Of KeyValuePair(Of ICscExtractionMethod, Integer))
        Dim Result As New List(Of KeyValuePair(Of ICscExtractionMethod, Integer))
        For i As Integer = 0 To oClass.Locators.Count - 1
            Dim LocDef As CscLocatorDef = oClass.Locators.Item(i)
            Dim Method As ICscExtractionMethod = LocDef.LocatorMethod
            If Method IsNot Nothing AndAlso Method.SupportTraining(CInt(Galtarix.Cascade.Image.CscTrainingMode.cstmDefault)) AndAlso XDoc.Locators.Exists(LocDef.Name) Then
                Result.Add(New KeyValuePair(Of ICscExtractionMethod, Integer)(Method, XDoc.Locators.ItemByName(LocDef.Name).Index))
            End If
        Next
        Return Result
    End Function

    ''' <summary>
    ''' Deletes a training document: the source files of its pages and its XDoc file.
    ''' </summary>
    Public Sub DeleteXDoc(ByVal XDoc As Galtarix.Cascade.XDoc.CscXDocument)
        Dim sFileName As String = XDoc.FileName
        Dim SourceFiles As New List(Of String)
        For i As Integer = 0 To XDoc.CDoc.Pages.Count - 1
            SourceFiles.Add(XDoc.CDoc.Pages.ItemByIndex(i).SourceFileName)
        Next
        XDoc.CDoc.UnloadImages()
        For Each sFile As String In SourceFiles
            If System.IO.File.Exists(sFile) Then System.IO.File.Delete(sFile)
        Next
        If System.IO.File.Exists(sFileName) Then System.IO.File.Delete(sFileName)
    End Sub
End Module
