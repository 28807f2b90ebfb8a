Partial Class ctlFieldDef
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents cmbFields As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents udsFields As Infragistics.Win.UltraWinDataSource.UltraDataSource
    Friend WithEvents udsLocators As Infragistics.Win.UltraWinDataSource.UltraDataSource
End Class
