Imports Galtarix.ProjectBuilder.Gui
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win.UltraWinToolbars
Imports Galtarix.Locator
Imports Galtarix.ProjectExtension

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form
    Implements IApplicationWindow, IApplication, IDisable

#Region " Windows Form Designer generated code "

#End Region

End Class
