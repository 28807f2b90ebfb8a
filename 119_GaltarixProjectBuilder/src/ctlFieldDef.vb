Option Strict Off
Option Explicit On

Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.AxStat
Imports Galtarix.Locator

Partial Public Class ctlFieldDef
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls' events, so assigning a new instance
    ''' to a field moves those handlers to that instance.
    ''' </summary>
    Friend WithEvents lblHeader As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents PanelMain As System.Windows.Forms.Panel
    Friend WithEvents _PanelMain_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _PanelMain_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _PanelMain_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents utmFieldDefs As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents PanelFieldDefs As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents _PanelFieldDefs_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _PanelFieldDefs_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _PanelFieldDefs_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _PanelFieldDefs_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents panelLocator As System.Windows.Forms.Panel
    Friend WithEvents utmLocators As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _panelLocator_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _panelLocator_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _panelLocator_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _panelLocator_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents FieldImageList As System.Windows.Forms.ImageList
    Friend WithEvents FieldLocImageList As System.Windows.Forms.ImageList
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents PanelFieldGrid As System.Windows.Forms.Panel
    Friend WithEvents panelFieldInfo As System.Windows.Forms.Panel
    Friend WithEvents PanelLocatorGrid As System.Windows.Forms.Panel
    Friend WithEvents PanelLocatorInfo As System.Windows.Forms.Panel
    Friend WithEvents LocatorGrid As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents lblLocatorInfo As System.Windows.Forms.LinkLabel
    Friend WithEvents lblFieldInfo As System.Windows.Forms.LinkLabel
    Friend WithEvents ImageList As System.Windows.Forms.ImageList
    Friend WithEvents FieldGrid As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents cmbLocators As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents m_ILocatorDlg As ILocatorDialog

#Region "Class Variables..."
    Dim m_oProject As CscProject
    Dim m_oClass As CscClass

    Dim m_oViewer As frmDocView
    Dim m_oDocNode As CscDocNode
    Dim m_XDocFilename As String
    Dim m_oXDoc As CscXDocument
    Dim m_oExMethReg As CscExtractionMethodRegistry

    Dim m_nPaintCount As Integer = 0
    ''' <summary>
    ''' Starts at -1, which no grid row index can be, so the initial state refers to no locator.
    ''' </summary>
    Dim m_CurrentLocator As Integer = -1
    Dim m_ForbiddenChars As String = ". "
    Dim m_bLocatorCellListIsOpen As Boolean = False
    Dim m_bFieldCellListIsOpen As Boolean = False
    Dim m_bAutomaticUpdate As Boolean = False
    Dim CurrentlyOpenLocDlg As String = ""
    Dim m_MethodNameMapping As clsNameMapping
    Dim m_FieldToolbarClicked As Boolean = False
    Dim m_LocatorToolbarClicked As Boolean = False
    Dim m_LocatorPropertiesHasFocus As Boolean = False
    Dim m_FieldPropertiesOpen As Boolean = False

    Private Const INTERNAL_SCRIPT_NAME As String = "<Script>"

    Dim m_bDragging As Boolean = False
    Dim m_FieldGridColumnHeader As Infragistics.Win.UltraWinGrid.ColumnHeader = Nothing
    Dim m_LocatorGridColumnHeader As Infragistics.Win.UltraWinGrid.ColumnHeader = Nothing

#End Region

    ''' <summary>
    ''' InitializeComponent must run first because it creates the header label and both grids; the
    ''' refresh calls below would otherwise get Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        modColorLabel.RefreshUltraLabel(lblHeader)
        modColorLabel.RefreshUltraWinGrid(FieldGrid)
        modColorLabel.RefreshUltraWinGrid(LocatorGrid)
    End Sub

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose, not from a finalizer. The
        ' field can be Nothing when the designer added no components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base class cleanup runs on both paths, so the control's handle and child controls
        ' are released even when there is nothing of our own to dispose.
        MyBase.Dispose(disposing)
    End Sub
End Class
