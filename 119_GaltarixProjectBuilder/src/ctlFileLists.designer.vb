Partial Class ctlFileLists
	Inherits System.Windows.Forms.UserControl

    Friend WithEvents BatchView As Galtarix.Validation.BatchView
    Friend WithEvents FolderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents picTrain As System.Windows.Forms.PictureBox
End Class
