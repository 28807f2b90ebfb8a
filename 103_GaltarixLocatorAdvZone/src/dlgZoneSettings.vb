' Declares part of a Windows Forms dialog: its constructor, its disposal, the controls it holds,
' its constants, and the fields that carry its state between event handlers. The constructor must
' run InitializeComponent before any control field is used. Dispose releases the designer's
' component container before handing off to the base form. Listeners can subscribe to the ShowHelp
' event.
Option Explicit On
Option Infer Off
Option Strict Off

Imports Galtarix.Locator
Imports Galtarix.Memphis.Viewer
Imports Galtarix.Memphis.Forms
Imports Galtarix.Cascade.AdvZoneLoc
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.ImageClassifier
Imports Galtarix.Cascade.AutoFormsPreProc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinToolbars

Partial Public Class dlgZoneSettings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' VB runs field initializers, such as the colours and the hashtable, after the base
    ''' constructor and before InitializeComponent, so they are already set when the controls are
    ''' built.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only an explicit Dispose call releases the container. The field stays Nothing when no
        ' container-registered components were created, which is why it is checked first.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is disposed last in both the explicit and the finalizer path.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach handlers. Assigning a new instance to one of these
    ''' fields moves those handlers to the new control.
    ''' </summary>
    Friend WithEvents Viewer As Galtarix.Memphis.Viewer.AxMpsViewer
    Friend WithEvents lblImage As System.Windows.Forms.Label
    Friend WithEvents PanelBottom As System.Windows.Forms.Panel
    Friend WithEvents PanelTop As System.Windows.Forms.Panel
    Friend WithEvents chkBRTest As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblBRStatus As System.Windows.Forms.Label
    Friend WithEvents tbName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents optRotation As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents UltraTabPageControl12 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnSwitchLayout As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnTest As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnClose As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents chkUsePDFTextIfAvailable As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents epZoneName As System.Windows.Forms.ErrorProvider

#Region "Consts"

    Private Const CONST_DEF_PAGES As Integer = 10

    Private Const HELP_CONTEXT_ID_GENERAL As Integer = 1203
    Private Const HELP_CONTEXT_ID_IMAGECLEANUP As Integer = 1207
    Private Const HELP_CONTEXT_ID_ANCHORMAPPING As Integer = 1208

    ''' <summary>
    ''' RGB packs red + green*256 + blue*65536, so RGB(255, 255, 192) gives 255 + 65280 + 12582912 =
    ''' 12648447. The result is non-negative, so the conversion to UInt32 cannot overflow.
    ''' </summary>
    Private ReadOnly ZoneBackColor As UInt32 = Convert.ToUInt32(RGB(255, 255, 192))
    ''' <summary>
    ''' RGB(128, 128, 128) gives 128 + 32768 + 8388608 = 8421504.
    ''' </summary>
    Private ReadOnly ZoneBorderColor As UInt32 = Convert.ToUInt32(RGB(128, 128, 128))

#End Region

#Region "Members"

    ''' <summary>
    ''' Starts as an empty Hashtable rather than Nothing, so it can be used before any other setup.
    ''' </summary>
    Private m_HashComboPage As Hashtable = New Hashtable
    Private m_ZoneLoc As CscAdvZoneLocator
    Private m_dlgLocZone As dlgLocZone
    Private m_ZoneParent As CscAdvZoneLocZone
    Private m_ZoneChild As CscAdvZoneLocZone
    Private m_BlankoutRegions As CscAdvZoneLocBlankoutRegions
    Private m_XDoc As CscXDocument
    Private m_Image As CscImage
    Private m_ZoneImageSmall As CscImage
    Private m_ZoneImageSmallRotated As CscImage
    Private m_ZoneName As String
    Private m_bModified As Boolean
    Private m_UpdateData As Boolean
    ''' <summary>
    ''' These two are set to False explicitly. Any other Boolean field here also starts False by
    ''' default.
    ''' </summary>
    Private m_UpdateViewerZones As Boolean = False
    Private m_Prog As Boolean = False
    Private m_bEditing As Boolean = False
    Private m_Project As CscProject
    Private m_SamplePath As String
    Private m_bEditable As Boolean
    Private m_bIsNewZone As Boolean
    Private _recognitionProfilesWrapper As Globals.RecognitionProfilesWrapper
    Private _imageCleanupProfilesWrapper As Globals.ImageCleanupProfilesWrapper
    Private m_ZoneRecognizing As MpsZoneRecognizing
    Private m_ZoneRecogProfileRegistry As MpsZoneRecogProfileRegistry
    Private m_IsChild As Boolean
    Private m_IsMember As Boolean
    Private m_IsParent As Boolean
    Private m_IsGroup As Boolean
    Private m_LocalCleanupProfileName As String

    Private m_FDSeg As MpsFormDef
    Private m_FDBR As MpsFormDef
    Private m_AFPPSeg As CscAutoFormsPreprocessing
    Private m_AFPPBR As CscAutoFormsPreprocessing

    Private m_ZoneImageFOSmallRotated As CscImage

    Private m_BRZoneId As Integer

#End Region

#Region "Error tasks"

    Private m_bInit As Boolean

#End Region

#Region "Zone Recog/Extr"

    ''' <summary>
    ''' Has no initializer, so it holds Nothing until a list is assigned.
    ''' </summary>
    Private m_vSelectedZones As List(Of CscAdvZoneLocZone)

#End Region

    ''' <summary>
    ''' RaiseEvent on this event does nothing when no handler is attached.
    ''' </summary>
    Public Event ShowHelp As ShowHelpEventHandler

End Class
