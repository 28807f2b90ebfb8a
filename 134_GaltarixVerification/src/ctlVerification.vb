' Declares the state, events, construction and disposal of a verification user control that
' combines a panel of fields with a document viewer, plus toolbar and docking components. The
' constructor builds the designer controls first, then points m_DocViewer at the designer's Viewer
' and caches localized info texts for double keying and field confirmation. The many Boolean flags
' and cached objects are shared state for the class's methods to read and switch. Dispose detaches
' handlers from PanelFields before it releases the component container and calls the base class.
Option Strict Off
Option Explicit On

Imports System.Resources
Imports System.Threading

Imports Galtarix.CaptureSS.VersioningServices
Imports Galtarix.CaptureSS.VersioningServices.Licensing
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Validation
Imports Galtarix.Validation.Communication
Imports Galtarix.Validation.Interface
Imports Galtarix.Validation.Editors

Imports Galtarix.Annotations.Components
Imports Galtarix.Annotations.Structures
Imports Galtarix.Annotations.Classes
Imports Galtarix.Annotations.Enums
Imports Galtarix.Annotations.Interfaces
Imports Galtarix.Annotations.Settings.Structures
Imports Galtarix.Annotations.Settings.Enums

Partial Public Class ctlVerification
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Paired with WM_SETREDRAW, a wParam of 0 stops a window from redrawing and 1 turns redrawing
    ''' back on; Auto lets the runtime pick the Unicode or ANSI entry point for the platform.
    ''' </summary>
    Private Declare Auto Function SendMessage Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal Msg As Int32, ByVal wParam As Int32, ByVal lParam As IntPtr) As IntPtr
    Private Const WM_SETREDRAW As Integer = &HB
    ''' <summary>
    ''' Only one window in the system can be locked at a time, and passing IntPtr.Zero releases the
    ''' lock, so every lock needs a matching unlock call.
    ''' </summary>
    Private Declare Function LockWindowUpdate Lib "user32.dll" (ByVal hWndLock As IntPtr) As Boolean

    Private Const VIEWERMARGIN As Integer = 5

    Private SPECIAL_ISR As String
    Private m_bForceSyncEvents As Boolean

    ''' <summary>
    ''' Both start at -2, which is below zero and differs from the -1 start value of
    ''' m_IndexOfLastFolder, so "never set" can be told apart from a stored -1.
    ''' </summary>
    Private m_ClassIDOfForm As Integer = -2
    Private m_LastLevel As Integer = -2
    Private m_oClass As CscClass
    Private m_oFolderDef As CscFolderDef
    Private m_oProj As CscProject
    ''' <summary>
    ''' With WithEvents, assigning a new object to one of these fields moves its Handles-bound
    ''' handlers to that object, and assigning Nothing detaches them.
    ''' </summary>
    Private WithEvents m_oXDoc As CscXDocument
    Private m_oXDocInfo As CscXDocInfo
    Private m_oXFolder As CscXFolder
    Private WithEvents m_oXRootFolder As CscXFolder
    Private WithEvents m_oVerificationForm As CscVerificationForm
    Private WithEvents m_oFolderPanel As CscFolderVerificationPanel

    Private m_oSettings As VerificationUserSettings

    ''' <summary>
    ''' Created with the instance, so the list is never Nothing and starts empty.
    ''' </summary>
    Private m_Panels As New List(Of Panel)
    Private m_IndexOfLastFolder As Integer = -1

    Private m_FolderPanelHeight As Integer = 0
    Private m_DefaultLeftMouseAction As VerificationUserSettings.eLeftMouseAction = VerificationUserSettings.eLeftMouseAction.LeftMouseActionZoom
    Private m_bInsertMode As Boolean = True
    Private m_bAutomaticFocus As Boolean = True


    Private m_bViewerWidthInitialized As Boolean = False
    Private m_bAltPressed As Boolean = False
    Private m_bShowFolderPanel As Boolean = False
    Private m_bEvaluateMouseUp As Boolean = True
    Private m_bCanPaint As Boolean = False
    Private m_bKeyPressAlreadyHappened As Boolean = False

    Private m_CurrentControl As Control
    Private m_sTryToVerify As String
    Private m_TriesToVerify As Integer
    Private m_CurrentPage As Int32 = 0
    Private m_GroupHeight As Integer

    Private m_bInitialDockingDone As Boolean = False
    Private m_bFirstTime As Boolean = True
    Private m_bDesignerDefinedDockingDone As Boolean = False

    Private m_bCanShowField As Boolean = False

    Private m_bLicenseChecked As Boolean = False

    Private WithEvents m_oDocumentWindow As frmDocument

    Private m_bDocumentWindowAllowClose As Boolean = False


    Private WithEvents m_DocViewer As Galtarix.Memphis.Viewer.AxMpsViewer

    Private m_bIgnoreZoomChanged As Boolean = False

    Private m_bDocModified As Boolean
    Private m_bOriginalVerifiedState As Boolean


    Private m_bPaint As Boolean = True
    Private m_bProgrammaticScroll As Boolean = False
    Private m_bEvalFieldChange As Boolean = True
    Private m_bEvalFieldsLeave As Boolean = True
    Private m_bAutomaticZoneAdd As Boolean = False
    Private m_bFireFieldChanged As Boolean = True
    Private m_bAutomaticChanges As Boolean = False
    Private m_bDisplayingData As Boolean = False
    Private m_bControlEnterCalled As Boolean = False

    ''' <summary>
    ''' RGB packs red into the low byte, so RGB(241, 244, 251) gives 251*65536 + 244*256 + 241 =
    ''' 16512241; Convert.ToUInt32 keeps that layout for the viewer.
    ''' </summary>
    Private m_ViewerHighlightColorVerified As UInt32 = Convert.ToUInt32(RGB(241, 244, 251))
    ''' <summary>
    ''' Starts equal to the verified color, so verified and unverified areas look the same until one
    ''' of them is changed.
    ''' </summary>
    Private m_ViewerHighlightColorNotVerified As UInt32 = Convert.ToUInt32(RGB(241, 244, 251))

    ''' <summary>
    ''' Color.FromArgb with three arguments gives a fully opaque color (alpha 255); both text colors
    ''' start identical.
    ''' </summary>
    Private m_TextColorVerified As Color = Color.FromArgb(3, 9, 138)
    Private m_TextColorNotVerified As Color = Color.FromArgb(3, 9, 138)

    Private m_bShowColorImage As Boolean = True

    Private m_sDoubleKeyingInitialInfo As String
    Private m_sDoubleKeyingValueInfo As String

    Private m_sBlindDoubleKeyingInitialInfo As String
    Private m_sBlindDoubleKeyingInfoFirstTryInfo As String
    Private m_sBlindDoubleKeyingInfoSeveralTriesInfo As String

    Private m_sConfirmInitialInfo As String
    Private m_sConfirmNoChangesInitialInfo As String

    Private m_bInViewer As Boolean = False

    Public Event PageChanged As PageChangedEventHandler
    Public Event DocumentVerified As DocumentVerifiedEventHandler

    Public Event ZoomChanged As ZoomChangedEventHandler
    Public Event AutomaticFocusChanged As AutomaticFocusChangedEventHandler

    Public Event ViewerDockingChanged As ViewerDockingChangedEventHandler

#Region "Special Events For VbScript"
    Public Const SOURCE_TYPE_PDF As String = "pdf"

#End Region
    Public Event AfterAnnotationAdded As EventHandler

#Region "Construction / Initialization"
    ''' <summary>
    ''' InitializeComponent has to run first because it creates Viewer; copying it earlier would
    ''' leave m_DocViewer as Nothing and no viewer events would reach its handlers.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' After this line m_DocViewer and Viewer refer to the same viewer instance.
        m_DocViewer = Viewer

        ' My.Resources reads these texts in the current UI culture when the control is built, so a
        ' later culture change does not update the cached strings.
        m_sDoubleKeyingInitialInfo = My.Resources.ctlVerification_lng.InfoDoubleKeyFirstTime
        m_sDoubleKeyingValueInfo = My.Resources.ctlVerification_lng.InfoDoubleKeyAnyTime

        ' Blind and normal double keying start with the same first-time text; only the texts for
        ' later tries differ.
        m_sBlindDoubleKeyingInitialInfo = My.Resources.ctlVerification_lng.InfoDoubleKeyFirstTime
        m_sBlindDoubleKeyingInfoFirstTryInfo = My.Resources.ctlVerification_lng.InfoDoubleKeyBlindFirstTime
        m_sBlindDoubleKeyingInfoSeveralTriesInfo = My.Resources.ctlVerification_lng.InfoDoubleKeyBlindAnyTime

        m_sConfirmInitialInfo = My.Resources.ctlVerification_lng.InfoFieldConfirmation
        m_sConfirmNoChangesInitialInfo = My.Resources.ctlVerification_lng.InfoFieldConfirmationWithoutChanges
    End Sub

#End Region


    Private m_Counter As Integer = 0


    Private m_bEvalEnter As Boolean = True

    Private m_bProcessingDocumentLoadedEvent As Boolean = False
    Private m_bProcessingBeforeFieldGetFocusEvent As Boolean = False
    Private m_bProcessingAfterFieldConfirmedEvent As Boolean = False
    Private m_bProcessingFieldChangedEvent As Boolean = False
    Private m_bProcessingFieldGotFocusEvent As Boolean = False
    Private m_bProcessingFireFolderLoadedEvent As Boolean = False
    Private m_bProcessingFireAnnotationSavedEvent As Boolean = False
    Private m_bProcessingFireAnnotationCreatedEvent As Boolean = False

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only for an explicit Dispose call, so managed objects are touched only
        ' on that path.
        If disposing Then
            ' Handlers are detached while PanelFields still exists, before the container and the
            ' base class release their resources.
            DisconnectHandler(PanelFields, True)

            ' components stays Nothing when the designer added no components that need a
            ' container.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If

        ' Runs whether disposing is True or False, so the base control always frees its window
        ' handle and resources.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents lets methods with Handles clauses bind to these controls' events;
    ''' InitializeComponent creates and arranges them.
    ''' </summary>
    Friend WithEvents PanelFields As Galtarix.Validation.GaltarixPanel
    Friend WithEvents PanelMain As System.Windows.Forms.Panel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents PanelError As System.Windows.Forms.Panel
    Friend WithEvents PanelViewer As System.Windows.Forms.Panel

    Friend WithEvents lblError As Infragistics.Win.Misc.UltraLabel


    Friend WithEvents lblFieldStatus As Infragistics.Win.Misc.UltraLabel

    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _ctlValidation_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ctlValidation_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ctlValidation_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ctlValidation_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents ep1 As System.Windows.Forms.ErrorProvider

    Friend WithEvents picVerified As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents picNotVerified As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents UltraDockManager1 As Infragistics.Win.UltraWinDock.UltraDockManager
    Friend WithEvents _ctlValidationUnpinnedTabAreaLeft As Infragistics.Win.UltraWinDock.UnpinnedTabArea
    Friend WithEvents _ctlValidationUnpinnedTabAreaRight As Infragistics.Win.UltraWinDock.UnpinnedTabArea
    Friend WithEvents _ctlValidationUnpinnedTabAreaTop As Infragistics.Win.UltraWinDock.UnpinnedTabArea
    Friend WithEvents _ctlValidationUnpinnedTabAreaBottom As Infragistics.Win.UltraWinDock.UnpinnedTabArea
    Friend WithEvents _ctlValidationAutoHideControl As Infragistics.Win.UltraWinDock.AutoHideControl

    Friend WithEvents WindowDockingArea1 As Infragistics.Win.UltraWinDock.WindowDockingArea
    Friend WithEvents DockableWindow2 As Infragistics.Win.UltraWinDock.DockableWindow
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents lblNoForm As Infragistics.Win.Misc.UltraLabel
    ''' <summary>
    ''' This is the instance the constructor copies into m_DocViewer, so both names lead to the same
    ''' viewer.
    ''' </summary>
    Friend WithEvents Viewer As Galtarix.Memphis.Viewer.AxMpsViewer
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents picReadOnly As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents AnnotationProvider1 As Galtarix.Annotations.Components.AnnotationProvider

End Class
