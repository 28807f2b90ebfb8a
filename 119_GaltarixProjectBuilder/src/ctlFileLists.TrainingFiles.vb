Imports System.IO

Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.ImageClassifier
Imports Galtarix.ProjectExtension

''' <summary>
''' What frmMain.AddTrainingFiles asks of the file lists: the files chosen in the New Forms dialog added to the
''' training set, its images recognized, those not recognized removed again.
''' </summary>
Partial Friend Class ctlFileLists

    ''' <summary>How much of each training image PerformOCR recognized, in percent (0 where it failed), by path.</summary>
    Private ReadOnly m_RecognizedPercent As New Dictionary(Of String, Integer)

    ''' <summary>
    ''' Adds the files chosen in the New Forms dialog to the training set of the selected class.
    ''' </summary>
    Public Sub AddTrainingFiles()
        Dim Filelist As New Collection
        For Each sFile As String In frmNewForms.FileNames
            Filelist.Add(sFile)
        Next
        AddFilenamesToTrainingSet(Filelist)
    End Sub

    ''' <summary>
    ''' Recognizes the text of each image of the training set with the project's default page profile and keeps it in
    ''' the XDoc beside the image (scan.tif: scan.xdc, which is copied with the image). False when an image could not
    ''' be recognized; text documents need no recognition.
    ''' </summary>
    Public Function PerformOCR() As Boolean
        m_RecognizedPercent.Clear()
        If m_TrainList Is Nothing Then Return True
        For Each oDocNode As CscDocNode In m_TrainList
            Dim TiffRep As CscTiffRepresentation = CType(oDocNode.GetRepresentation("Tiff"), CscTiffRepresentation)
            If TiffRep Is Nothing Then Continue For
            Try
                Dim oXDoc As New Galtarix.Cascade.XDoc.CscXDocument
                oXDoc.Import(TiffRep.FileName, "TIFF")
                OCRXdoc(oXDoc, Nothing, m_oProject.RecogProfiles)
                oXDoc.FileName = Path.ChangeExtension(TiffRep.FileName, ".xdc")
                oXDoc.Save()
                m_RecognizedPercent(TiffRep.FileName) = 100
            Catch
                m_RecognizedPercent(TiffRep.FileName) = 0
            End Try
        Next
        Return Not m_RecognizedPercent.ContainsValue(0)
    End Function

    ''' <summary>
    ''' Removes from the training set of the selected class the images that PerformOCR recognized to less than Percent
    ''' percent; their files stay on disk.
    ''' </summary>
    Public Sub RemoveUnderRecognizedDocuments(ByVal Percent As Integer)
        Dim oViewOpts As clsViewOptions = GetViewOpts()
        If oViewOpts Is Nothing OrElse m_oClass Is Nothing Then Exit Sub
        For Each Recognized As KeyValuePair(Of String, Integer) In m_RecognizedPercent
            If Recognized.Value < Percent Then
                DeleteFileFromLearnset(Recognized.Key, m_oClass, oViewOpts.Learnset.RootDoc, False)
            End If
        Next
        DisplayLearnsetDocs(m_oClass.ClassID, 0)
        RaiseEvent LearnSetModified(m_oClass.ClassID)
    End Sub

End Class
