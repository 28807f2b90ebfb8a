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
End Module
