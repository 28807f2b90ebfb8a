Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinGrid
Imports Galtarix.Shared

Partial Class dlgFieldOptions
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtRereadMinConf As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents WarningProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents WarningProvider2 As System.Windows.Forms.ErrorProvider
    Friend WithEvents lblMinValidDist As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblMinValidConf As Infragistics.Win.Misc.UltraLabel
End Class
