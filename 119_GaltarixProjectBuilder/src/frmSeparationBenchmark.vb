''' <summary>
''' The separation benchmark's window, as far as the main window names it: the document and page selected in its
''' result list, and its toolbar's document menu. frmMain.DocSepBenchmark, which would open it, is empty.
''' </summary>
Public Class frmSeparationBenchmark
    Inherits System.Windows.Forms.Form

    Public Event DocumentSelected(ByVal docIndex As Integer, ByVal pageIndex As Integer, ByVal objType As Galtarix.Mailroom.Common.BatchEditing.ObjectType)
    Public Event ShowContextMenuXDocument()

    Friend WithEvents utmToolBar As New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager

End Class
