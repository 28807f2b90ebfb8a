' Partial definition of the correction form: it holds the toolbar manager, its four dock areas,
' three timers, the dockable window, the layout panel, the correction control and the status bar,
' along with class-level settings objects and state flags. The constructor builds the designer
' layout and then calls Colorize. Dispose releases the component container before the base form
' cleans up.
Option Explicit On
Option Strict On
Option Infer On

Imports System.Reflection
Imports Galtarix.Capture.Correction.Module.My.Resources
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.RecSearch
Imports Galtarix.Capture.BatchData
Imports System.Threading
Imports Galtarix.Capture.Correction
Imports Galtarix.ProjectExtension
Imports Galtarix.Capture.Backend
Imports Galtarix.Cascade.Project
Imports Galtarix.Mailroom.Reporting
Imports Galtarix.Mailroom.Licensing

Partial Public Class frmCorrection
    Inherits System.Windows.Forms.Form

    'Diese Prozedur wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Managed components are released only on an explicit Dispose (disposing = True), and only if
    ''' the container was created; the base call always runs afterwards so the form's own resources
    ''' are freed in every case.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents utmCor As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _frmCorrection_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmCorrection_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmCorrection_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmCorrection_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    ''' <summary>
    ''' These are Windows Forms timers, so their Tick handlers run on the UI thread and can touch
    ''' the controls directly.
    ''' </summary>
    Friend WithEvents TimerStart As System.Windows.Forms.Timer
    Friend WithEvents TimerPolling As System.Windows.Forms.Timer
    Friend WithEvents TimerToOpenNextBatch As System.Windows.Forms.Timer
    Friend WithEvents DockableWindow1 As Infragistics.Win.UltraWinDock.DockableWindow
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents CtlCorrection1 As Galtarix.Correction.ctlCorrection
    Friend WithEvents stbCorrection As Infragistics.Win.UltraWinStatusBar.UltraStatusBar

    '========================================================================
    ' Klassenweite Variable, Konstanten, Enumerationen, Strukturen
    '========================================================================

    Private _batchSettings As Galtarix.Correction.BatchSettings
    Private _userSettings As Galtarix.Correction.UserSettings
    Private _resetUserSettings As Boolean = False
    Private _resetToolbarSettings As Boolean = False

    ''' <summary>
    ''' Only False defaults are given here; m_bTerminateOnCloseBatch starts False implicitly, while
    ''' m_bFirstInitGUICall starts True.
    ''' </summary>
    Private m_bTerminateOnCloseBatch As Boolean
    Private m_bFirstInitGUICall As Boolean = True

    Private m_bSaveProgress As Integer
    Private m_bLoadProgress As Integer 'RFC 13419
    Private m_iInvalidFieldCount As Integer
    Private m_bDoConsistencyCheck As Boolean = False 'TT-4995
    Private Const FILE_CORRECTIONTOOLBAR As String = "CorrectionToolbar"
    Private Const FILE_CORRECTIONTOOLBAR_VERSION As Integer = 1

    Private m_bIgnoreToolClicks As Boolean = False
    Private m_bFormClosing As Boolean = False

    ' INI-00004965, INI-00004967
    ' Track state of toolbar to avoid unnecessary save/load of toolbar
    Private m_bToolbarChanged As Boolean = False

    ''' <summary>
    ''' InitializeComponent runs first, so Colorize only starts after the designer setup has
    ''' finished.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        Colorize()


    End Sub
End Class
