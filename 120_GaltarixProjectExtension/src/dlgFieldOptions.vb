' Holds the state for a Windows Forms dialog that edits the options of field definitions: the
' designer-declared Infragistics and track-bar controls, the project, class and field definitions
' being edited, threshold values, recognition-profile state, and one Boolean change flag per
' option. The constructor raises the load flag before it builds the controls, so anything
' triggered while InitializeComponent runs can tell that loading is in progress. Localized strings
' come from a ResourceManager bound to this assembly. Dispose releases the designer component
' container before the base form cleans up.
Imports System.ComponentModel
Imports Galtarix.Memphis
Imports Galtarix.Memphis.Forms
Imports Galtarix.OEM
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.InvoiceLoc
Imports Galtarix.Cascade.UnstructuredExtractionLoc
Imports Galtarix.Cascade.TableLoc
Imports System.Resources

Partial Public Class dlgFieldOptions
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets event handlers attach through Handles clauses. Each control field stays
    ''' Nothing until InitializeComponent creates and assigns it, so no control may be touched
    ''' before that call in New.
    ''' </summary>
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtDefaultValue As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents chkDefault As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDefineFormats As Infragistics.Win.Misc.UltraButton
    Friend WithEvents uceFieldFormatting As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents grpFormatting As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents tbMinValidConf As Galtarix.Shared.TrackBar
    Friend WithEvents tbMinValidDist As Galtarix.Shared.TrackBar
    Friend WithEvents tbMinCopyConf As Galtarix.Shared.TrackBar
    Friend WithEvents txtMinValidDist As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtMinValidConf As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtMinCopyConf As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents chkMustConfirmField As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents grpValidationThresholds As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents grpLocatorThreshold As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkAlwaysValid As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents uceGroupName As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtDisplayName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents chkForceCapital As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraGroupBox3 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents btnOCR As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmbOcrProfiles As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents btnEditProfile As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents tbRereadMinConf As Galtarix.Shared.TrackBar
    Friend WithEvents chkShowInTrainingDialog As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents TabOptions As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage2 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents grpCorrection As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkCorrection As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblValueN As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents uceCorrectionMode As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblProportion As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents uteProportion As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents tbProportion As Galtarix.Shared.TrackBar
    Friend WithEvents nudValueN As System.Windows.Forms.NumericUpDown
    Friend WithEvents grpVerification As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkVerification As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblWholeField As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkUseForStatistics As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkDoubleKeyingShowValues As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkConfirmWithoutChange As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents optVerificationMode As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents btnLocalizations As Infragistics.Win.Misc.UltraButton
    Friend WithEvents chkMonitorForAutoTraining As Infragistics.Win.UltraWinEditors.UltraCheckEditor

    ''' <summary>
    ''' This is an array rather than a single definition, so it can carry several field definitions
    ''' at once. It is Nothing until it is assigned.
    ''' </summary>
    Private m_FieldDefs() As CscFieldDef
    Private m_oProject As CscProject
    Private m_oClass As CscClass
    ''' <summary>
    ''' These threshold values are Doubles and start at 0 until they are set.
    ''' </summary>
    Private m_MinCopyConf As Double
    Private m_MinValidConf As Double
    Private m_MinValidDist As Double

    ''' <summary>
    ''' The constructor sets this to True before InitializeComponent, so it is already True while
    ''' the controls are being built, and it is still True when New returns.
    ''' </summary>
    Private m_bDuringLoad As Boolean

    ' changes
    Private m_bChanged As Boolean = False
    ''' <summary>
    ''' Every change flag starts as False, because a Boolean field in VB defaults to False. The
    ''' explicit False initializers on some of the flags give the same result as leaving them out.
    ''' </summary>
    Private m_bMonitorForAutoTrainingChanged As Boolean
    Private m_bTrainingPropsChanged As Boolean = False
    Private m_bLocalizationsChanged As Boolean = False
    Private m_bMinCopyConfChanged As Boolean
    Private m_bMinValidConfChanged As Boolean
    Private m_bMinValidDistChanged As Boolean
    Private m_bUseDefaultValueChanged As Boolean
    Private m_bForceCapitalChanged As Boolean
    Private m_bShowInTrainingDialogChanged As Boolean
    Private m_bDefaultValueChanged As Boolean
    Private m_bManualConfirmationChanged As Boolean
    Private m_bAlwaysValidChanged As Boolean
    Private m_bFormatterChanged As Boolean
    Private m_bRereadChanged As Boolean
    Private m_bRereadMinConfChanged As Boolean
    Private m_bDisplayNameChanged As Boolean
    Private m_bGroupNameChanged As Boolean
    Private m_bCorrectThisFieldChanged As Boolean
    Private m_bCorrectionModeChanged As Boolean
    Private m_bCorrectionValueChanged As Boolean
    Private m_bVerificationModeChanged As Boolean
    Private m_bUseForStatisticsChanged As Boolean

    ' values of the selected field definition
    Private m_ZoneRecognizing As MpsZoneRecognizing
    ''' <summary>
    ''' These hold the recognition-profile state for the selected field definition. The Integer
    ''' profile id and the Double reread confidence both start at 0, and the object references start
    ''' as Nothing, until they are assigned.
    ''' </summary>
    Private m_ZoneRecogProfileRegistry As MpsZoneRecogProfileRegistry
    Private m_CurrentProfileId As Integer
    Private m_RereadMinConf As Double
    Private m_Profiles As Galtarix.Cascade.Project.MpsRecogProfiles

    ''' <summary>
    ''' This starts as False, and unlike the load flag the constructor never sets it.
    ''' </summary>
    Private m_bDisable As Boolean = False

    ' string catalogue
    Private m_oResMgr As System.Resources.ResourceManager = New System.Resources.ResourceManager("Galtarix.ProjectExtension.dlgFieldOptions_lng", GetType(dlgFieldOptions).Module.Assembly)

    ''' <summary>
    ''' These are fixed integer help identifiers, one named for general help and one for correction.
    ''' Because they are Const, their values are built in at each place they are used.
    ''' </summary>
    Private Const nHELP_GENERAL As Integer = 2015
    Private Const nHELP_CORRECTION As Integer = 6000

    ''' <summary>
    ''' The order matters here. If InitializeComponent ran before the load flag was set, any handler
    ''' triggered while the controls are set up would see the flag as False.
    ''' </summary>
    Public Sub New()
        m_bDuringLoad = True
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' This follows the standard dispose pattern. The component container is released only on an
    ''' explicit Dispose (disposing True) and only if it exists. MyBase.Dispose runs in every case,
    ''' so the form and its child controls are still torn down when this is reached with disposing
    ''' set to False.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
