' A batch verification window built as a Windows Forms form, with designer-declared toolbars,
' docking panes, a status bar, a verification control, a batch view and three timers. Construction
' runs InitializeComponent and then Colorize, and Dispose releases the designer component
' container before the base form. The fields hold the project and script references, batch and
' user settings, rejection notes and flags that later handlers read and set. The toolbar and
' docking file names carry version numbers kept next to them.
Option Explicit On 

Imports System
Imports System.Drawing
Imports System.Runtime
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Threading
Imports Galtarix.Capture.SDK.CustomModule
Imports Galtarix.Validation.ToolBar
Imports Galtarix.Cascade.Project
Imports Galtarix.ProjectExtension
Imports Galtarix.Validation
Imports System.Reflection
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinStatusBar
Imports Galtarix.Verification
Imports Infragistics.Win.UltraWinDock
Imports Galtarix.Capture.Modules.Ui
Imports Galtarix

Partial Public Class frmVerification
  Inherits System.Windows.Forms.Form

  Private Const nCONTEXTID_REJECT As Int32 = 4004
  Private Const nCONTEXTID_MAIN As Int32 = 5000
  Private Const nCONTEXTID_PAGEPROPERTIES As Int32 = 4006

  ''' <summary>
  ''' Declared WithEvents so that Handles clauses can bind to the project's and script window's
  ''' events; assigning a new instance moves those handlers to it, and assigning Nothing detaches
  ''' them.
  ''' </summary>
  Private WithEvents m_oProject As CscProject
  Private WithEvents m_Script As frmScript

  Private m_oBatchSettings As BatchSettings
  Private m_oUserSettings As VerificationUserSettings

  ' True if batch should be terminated when closing a batch (only when processing
  ' a single batch, i.e. started via command line option "/BatchName")
  Private m_bTerminateOnCloseBatch As Boolean

  Private Const XML_TRUE As String = "1"
  Private Const XML_FALSE As String = "0"

  ' File version for toolbar.xml
  Private Const FILE_VERIFICATIONTOOLBAR As String = "VerificationToolbar"
  ''' <summary>
  ''' The toolbar layout version is kept apart from the docking version, so each file's version can
  ''' change on its own.
  ''' </summary>
  Private Const FILE_VERIFICATIONTOOLBAR_VERSION As Integer = 10
  ' File version for docking.xml (renamed to VerificationDocking.xml)
  Private Const FILE_VERIFICATIONDOCKING As String = "VerificationDocking"
  Private Const FILE_VERIFICATIONDOCKING_VERSION As Integer = 1

  ' True = don't execute OnxxxTool clicks (while changing usercfg)
  Private m_bIgnoreToolClicks As Boolean = False

  ' Holds the rejection notes
  Private m_sRejectionNotes As List(Of String)

  ' True if the Cascade Studio was attached
  ' i.e Continue() method was called
  Private m_bDebugged As Boolean = False

  ' True, if an error occured during toolbar modification
  Private m_bErrorOccured As Boolean = False

  Private m_bScriptVisible As Boolean = False

  Private m_bToolbarChanged As Boolean = False

  ' Holds the internal icon for the reject/reject page dialog
  Private m_oInternalIcoRejected As Object

  ''' <summary>
  ''' InitializeComponent creates the controls declared below, so it must run first; Colorize is
  ''' then called on a form whose controls already exist.
  ''' </summary>
  Public Sub New()
    MyBase.New()

    Me.InitializeComponent()
    Me.Colorize()
  End Sub

  ''' <summary>
  ''' The components container is disposed only on the explicit path (disposing True), not from
  ''' finalization, and only when it was created; the base form is always disposed last.
  ''' </summary>
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If (disposing) Then
      If components IsNot Nothing Then components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub

  ''' <summary>
  ''' Designer container for non-visual components, released in Dispose.
  ''' </summary>
  Private components As System.ComponentModel.IContainer
  Friend WithEvents Toolbars As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
  Friend WithEvents Form1_Fill_Panel As System.Windows.Forms.Panel
  Friend WithEvents _frmValidation_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
  Friend WithEvents _frmValidation_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
  Friend WithEvents _frmValidation_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
  Friend WithEvents _frmValidation_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
  Friend WithEvents stbValidation As Infragistics.Win.UltraWinStatusBar.UltraStatusBar
  Friend WithEvents CtlVerification1 As Galtarix.Verification.ctlVerification
  ''' <summary>
  ''' The three timers are declared WithEvents, so their Tick handlers can be bound with Handles
  ''' clauses.
  ''' </summary>
  Friend WithEvents TimerStart As System.Windows.Forms.Timer
  Friend WithEvents TimerPolling As System.Windows.Forms.Timer
  Friend WithEvents TimerToOpenNextBatch As System.Windows.Forms.Timer
  Friend WithEvents picBackground As System.Windows.Forms.PictureBox
  ''' <summary>
  ''' Docking manager that hosts the dockable window and the unpinned tab areas declared below.
  ''' </summary>
  Friend WithEvents dockVal As Infragistics.Win.UltraWinDock.UltraDockManager
  Friend WithEvents _frmValidationUnpinnedTabAreaLeft As Infragistics.Win.UltraWinDock.UnpinnedTabArea
  Friend WithEvents _frmValidationUnpinnedTabAreaRight As Infragistics.Win.UltraWinDock.UnpinnedTabArea
  Friend WithEvents _frmValidationUnpinnedTabAreaTop As Infragistics.Win.UltraWinDock.UnpinnedTabArea
  Friend WithEvents _frmValidationUnpinnedTabAreaBottom As Infragistics.Win.UltraWinDock.UnpinnedTabArea
  Friend WithEvents _frmValidationAutoHideControl As Infragistics.Win.UltraWinDock.AutoHideControl
  Friend WithEvents WindowDockingArea1 As Infragistics.Win.UltraWinDock.WindowDockingArea
  Friend WithEvents DockableWindow1 As Infragistics.Win.UltraWinDock.DockableWindow
  Friend WithEvents CtlVerification1_Panel As System.Windows.Forms.Panel
  Friend WithEvents BatchView1 As Galtarix.Validation.BatchView
End Class
