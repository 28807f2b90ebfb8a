''' <summary>
''' The New Forms dialog: the training files (images of forms) to add to the project are browsed and chosen here.
''' frmMain.AddTrainingFiles shows it through its default instance, and ctlFileLists.AddTrainingFiles adds the files
''' chosen in it to the training set.
''' </summary>
Friend Class frmNewForms
    Inherits System.Windows.Forms.Form

    ''' <summary>The files chosen when the dialog was last closed with OK.</summary>
    Public Property FileNames As String() = New String() {}

    ''' <summary>
    ''' Lets TIFF and PDF files be browsed and chosen, several at once. The project's OCR settings are handed in and
    ''' not read here: the files are recognized once they are added (ctlFileLists.PerformOCR).
    ''' </summary>
    Public Function DlgNewForms_Renamed(ByVal OCRSettings As Object) As DialogResult
        Using fdlg As New OpenFileDialog
            fdlg.CheckFileExists = True
            fdlg.Multiselect = True
            fdlg.Filter = "Tiff Files (*.tif)|*.tif|Pdf Files (*.pdf)|*.pdf"
            DlgNewForms_Renamed = fdlg.ShowDialog()
            If DlgNewForms_Renamed = DialogResult.OK Then FileNames = fdlg.FileNames
        End Using
    End Function

End Class
