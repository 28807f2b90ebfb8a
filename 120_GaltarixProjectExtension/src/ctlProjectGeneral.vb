' Builds the general project settings tab and moves values between a CscProject and its controls:
' rotation, foldering, script export, online learning, web modules, reporting, monitoring and
' binarization sensitivity. Initialize stores the project, host interface and project type, then
' copies project values into controls and member fields. m_bDuringLoad is set for the whole load
' so that change handlers fired by those assignments stay silent. After loading, user edits raise
' SettingsChanged and related events to the host, and Save writes controls and cached fields back
' to the project. The advanced online learning options live only in member fields between the
' advanced dialog and Save, so the dialog never writes to the project itself. When
' m_IOEM.IsTotalAgility is true, several sections are hidden or rearranged, path validation is
' skipped and rotation on disk and foldering are saved as off.
Imports Galtarix.Cascade
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Project
Imports Galtarix.Transformation.Product
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.ComponentModel
Imports Galtarix.Transformation.Shared.IO

Imports lng = Galtarix.ProjectExtension.ctlProjectGeneral_lng
Imports System.Windows.Forms

''' <summary>
''' Implements the tab contract: Initialize must run before any other member, because every handler,
''' CanClose and Save read m_Project, m_IOEM or m_ProjectType.
''' </summary>
Public Class ctlProjectGeneral
    Inherits System.Windows.Forms.UserControl
    Implements IProjectSettingsTabViewModel

#Region " Member Variables "

    Private m_Project As CscProject
    Private m_ProjectType As TransConf.Repository.Interface.ProjectType
    ''' <summary>
    ''' Starts True so handlers fired by InitializeComponent, before Initialize has supplied a
    ''' project, raise no events; Initialize sets it again while loading and clears it afterwards.
    ''' </summary>
    Private m_bDuringLoad As Boolean = True
    ''' <summary>
    ''' Working copies of the two binarization sensitivities. They change only on valid text box
    ''' input or on track bar MouseUp, feed RaiseBitonalizationSettingChanged and are what Save
    ''' writes to ColorConversion.
    ''' </summary>
    Private m_ContrastSensitivity As Integer
    Private m_NoiseSensitivity As Integer
    ''' <summary>
    ''' Set only while a Scroll handler writes the track bar value into a text box, so that
    ''' TextChanged handler skips its parsing and event raising.
    ''' </summary>
    Private m_bScrollTextChanged As Boolean = False
    ''' <summary>
    ''' This field and the ones below it up to the group name hold the advanced online learning
    ''' options: read from the project during load, replaced only by an OK from the advanced dialog
    ''' that reports changes, and written back by Save.
    ''' </summary>
    Private m_ProblemReporting As Boolean
    Private m_ExtractionOnlineLearning As Boolean
    Private m_ExtractionOnlineLearningInServer As Boolean
    Private m_AutomaticTrainingAfterValidation As Boolean
    Private m_AllowCustomComment As Boolean
    Private m_ClassificationOnlineLearning As Boolean
    Private m_useDynamicClassifiersInServer As Boolean
    ''' <summary>
    ''' Name of the grouping field chosen in the advanced dialog, or the classification result
    ''' marker string stored in the group combo's first item.
    ''' </summary>
    Private m_OLGroup As String
    Private m_ExtractionOnlineLearningMaxDocCount As Integer
    Private m_ClassificationOnlineLearningMaxDocCount As Integer
    Private m_ClassificationOnlineLearningMinimumCollectedDocuments As Integer
    Private m_OLProblemComments As CscOLProblemComments

    ''' <summary>
    ''' Suffix appended to m_IOEM.SystemBasePath when the project has no online learning path. With
    ''' base "D:\Sys" and project file "C:\Projects\Invoices.proj" the default becomes
    ''' "D:\Sys\MailroomDB\OnlineLearning\Invoices".
    ''' </summary>
    Private Const ONLINELEARNING_DIRECTORY As String = "\MailroomDB\OnlineLearning\"
    ''' <summary>
    ''' Used instead when SystemBasePath is null or empty, appended to the common application data
    ''' folder; the leading backslash means the base must not end with one.
    ''' </summary>
    Private Const DFLT_ONLINELEARNING_DIRECTORY As String = "\Galtarix Transformation\OnlineLearning\"

    ''' <summary>
    ''' Host interface supplying IsTotalAgility and SystemBasePath; assigned only by Initialize.
    ''' </summary>
    Private m_IOEM As Galtarix.OEM.IOEM_ProjectBuilder

#End Region

#Region " Constructor "

    ''' <summary>
    ''' Creates a new control.
    ''' </summary>
    Public Sub New()
        ' Designer setup must come before the styles below, so the designer's BackColor is
        ' overwritten by the transparent one.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'VISUAL INHERITANCE FIX FOR BACKGROUND
        Me.SetStyle(System.Windows.Forms.ControlStyles.SupportsTransparentBackColor, True)
        ' WinForms accepts Color.Transparent as BackColor only with SupportsTransparentBackColor
        ' set; without it the next assignment throws ArgumentException.
        Me.SetStyle(System.Windows.Forms.ControlStyles.UserPaint, True)
        Me.BackColor = Color.Transparent

    End Sub

#End Region

#Region " Events "

    ''' <summary>
    ''' SettingsChanged is raised for ordinary edits once loading is over; SettingsChanged2 only
    ''' after the advanced dialog closes with OK and reports modifications.
    ''' </summary>
    Public Event SettingsChanged()
    Public Event SettingsChanged2()
    ''' <summary>
    ''' Carries the new check state of the foldering box, raised just before SettingsChanged.
    ''' </summary>
    Public Event FolderingEnabled(ByVal bEnabled As Boolean)
    ''' <summary>
    ''' Carries a new color conversion object built from the working sensitivities, not the
    ''' project's own ColorConversion.
    ''' </summary>
    Public Event BitonalizationSettingsChanged(ByVal value As Galtarix.Cascade.XDoc.ICscColorConversion)
    ''' <summary>
    ''' The host fills the ByRef argument; with no handler attached the caller's local stays False.
    ''' </summary>
    Public Event GetUseDocumentSeparation(ByRef useDocumentSeparation As Boolean)

#End Region

#Region " Non-Browsable Methods "

    ''' <summary>
    ''' Fields are assigned before InitControlsFromProject because it reads all three; the flag
    ''' brackets the load so that programmatic control changes raise no events.
    ''' </summary>
    Public Sub Initialize(ByVal project As CscProject, ByVal ioem As Galtarix.OEM.IOEM_ProjectBuilder, ByVal projectType As TransConf.Repository.Interface.ProjectType) Implements IProjectSettingsTabViewModel.Initialize
        m_Project = project
        m_ProjectType = projectType
        m_IOEM = ioem
        m_bDuringLoad = True
        InitControlsFromProject()
        m_bDuringLoad = False
    End Sub

    ''' <summary>
    ''' Nothing on this tab is treated as irreversible, so the host gets False in every case.
    ''' </summary>
    Public Function AreChangesIrreversible() As Boolean Implements IProjectSettingsTabViewModel.AreChangesIrreversible
        Return False
    End Function

    ''' <summary>
    ''' Only copies control and field values into m_Project; saving the project itself is left to
    ''' the caller.
    ''' </summary>
    Public Sub Save() Implements IProjectSettingsTabViewModel.Save
        SaveChangesBackToProject()
    End Sub

    ''' <summary>
    ''' Reads the check box rather than the project, so it reflects edits not yet saved.
    ''' </summary>
    Public Function GetFolderingEnabled() As Boolean
        Return chkFoldering.Checked
    End Function

#End Region

#Region " Browsable Methods "

    ''' <summary>
    ''' Returns boolean flag showing whether the settings are valid and the tab can be closed.
    ''' </summary>
    ''' <returns>Boolean value, true if the settings do not have errors and the tab can be closed.</returns>
    Public Function CanClose() As Boolean
        ' With online learning off the path is not used, so any text is accepted.
        If Not cbEnableOL.Checked Then
            Return True
        End If
        ' In this mode the path controls are hidden by BarracudaUIAdjustments, so there is nothing
        ' for the user to correct.
        If m_IOEM.IsTotalAgility Then
            Return True
        End If
        Try
            ' Rejects characters not allowed in the path and selects the first one so the user
            ' sees it; for "C:\OL|x" index 5 is selected.
            Dim index As Integer = txtOLPath.Text.IndexOfAny("|*?""<>/;".ToCharArray)
            If index > -1 Then
                txtOLPath.Select(index, 1)
                MessageBox.Show(lng.OL_InvalidCharInPath, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtOLPath.Focus()
                Return False
            End If
            ' Each rule below shows its own message and keeps the tab open; they run in order, so
            ' only the first failing rule is reported.
            If PathFunctions.IsRelativePath(txtOLPath.Text) Then
                MessageBox.Show(lng.OL_NoRelativePathsAllowed, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
            ' A single leading separator such as "\OL" is rejected, while a doubled one such as
            ' "\\server\share" passes as a UNC path.
            If txtOLPath.Text.StartsWith(Path.DirectorySeparatorChar) AndAlso Not txtOLPath.Text.StartsWith(Path.DirectorySeparatorChar.ToString & Path.DirectorySeparatorChar.ToString) Then
                MessageBox.Show(lng.OL_NoRelativePathsAllowed, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
            If PathFunctions.IsNetworkDrive(txtOLPath.Text) Then
                MessageBox.Show(lng.OL_NoMappedDrivesAllowed, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
        Catch ex As Exception
            ' Any exception from the checks above is reported as an invalid path and blocks
            ' closing.
            MessageBox.Show(lng.OL_PathInvalid, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End Try
        ' An existing directory passes without a prompt; otherwise the user decides below.
        If Directory.Exists(txtOLPath.Text) Then
            Return True
        End If
        ' Yes tries to create the directory, No accepts the path as it is, Cancel keeps the tab
        ' open; any other result falls through to True.
        Select Case MessageBox.Show(lng.OL_AskCreateDirectory, MsgBoxTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation)
            Case DialogResult.Cancel
                Return False
            Case DialogResult.No
                Return True
            Case DialogResult.Yes
                Try
                    ' CreateDirectory also creates every missing parent folder; failure keeps the
                    ' tab open.
                    Directory.CreateDirectory(txtOLPath.Text)
                    Return True
                Catch ex As Exception
                    MessageBox.Show(lng.OL_CannotCreateDirectory, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End Try
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Loads controls and cached fields from m_Project; called only from Initialize, which sets the
    ''' load flag around it.
    ''' </summary>
    Private Sub InitControlsFromProject()

        ' Tooltips are attached on every load; the track bars and their text boxes receive the
        ' same title and text.
        Galtarix.Shared.SetTooltip(UltraToolTipManager1, Me.chkUseRichLayout, lng.TOOLTIPTITLE_UseRichLayout, lng.TOOLTIPTEXT_UseRichLayout, Infragistics.Win.ToolTipImage.Info)

        Galtarix.Shared.SetTooltip(UltraToolTipManager1, tbContrastSensitivity, lng.TOOLTIPTITLE_ContrastSensitivity, lng.TOOLTIPTEXT_ContrastSensitivity, Infragistics.Win.ToolTipImage.Info)
        Galtarix.Shared.SetTooltip(UltraToolTipManager1, tbNoiseSensitivity, lng.TOOLTIPTITLE_NoiseSensitivity, lng.TOOLTIPTEXT_NoiseSensitivity, Infragistics.Win.ToolTipImage.Info)
        Galtarix.Shared.SetTooltip(UltraToolTipManager1, txtContrastSensitivity, lng.TOOLTIPTITLE_ContrastSensitivity, lng.TOOLTIPTEXT_ContrastSensitivity, Infragistics.Win.ToolTipImage.Info)
        Galtarix.Shared.SetTooltip(UltraToolTipManager1, txtNoiseSensitivity, lng.TOOLTIPTITLE_NoiseSensitivity, lng.TOOLTIPTEXT_NoiseSensitivity, Infragistics.Win.ToolTipImage.Info)
        Galtarix.Shared.SetTooltip(UltraToolTipManager1, chkTrackFieldProperties, lng.TOOLTIPTITLE_TrackFieldProperties, lng.TOOLTIPTEXT_TrackFieldProperties, Infragistics.Win.ToolTipImage.Info)
        Galtarix.Shared.SetTooltip(UltraToolTipManager1, chkHandleImagesBitonalForWeb, chkHandleImagesBitonalForWeb.Text, lng.TOOLTIPTEXT_HandleImagesBitonalForWeb, Infragistics.Win.ToolTipImage.Info)
        Galtarix.Shared.SetTooltip(UltraToolTipManager1, chkHandleThumbnailsInFileSystem, chkHandleThumbnailsInFileSystem.Text, lng.TOOLTIPTEXT_HandleThumbnailsInFileSystem, Infragistics.Win.ToolTipImage.Info)
        Galtarix.Shared.SetTooltip(UltraToolTipManager1, chkAutoExportScript, lng.TOOLTIPTITLE_AutoExportScript, lng.TOOLTIPTEXT_AutoExportScript, Infragistics.Win.ToolTipImage.Info)

        chkLayout.Checked = m_Project.AutoRotation
        chkOCR.Checked = m_Project.AllowRotationByOcr

        ' Index 0 means rotation on disk and 1 means not; SaveChangesBackToProject uses the same
        ' mapping.
        If m_Project.RotationOnDisk Then
            optRotationOnDisk.CheckedIndex = 0
        Else
            optRotationOnDisk.CheckedIndex = 1
        End If

        chkFoldering.Checked = m_Project.FolderingEnabled

        chkAutoExportScript.Checked = m_Project.AutoExportScript

        'Foldering group is meaningless for invoice projects
        grpFoldering.Enabled = Not m_Project.IsInvoiceProject

        ' Keeps the handlers silent for the rest of the load even if this method were reached
        ' outside Initialize.
        m_bDuringLoad = True

        cbEnableOL.Checked = m_Project.OLEnabled

        txtOLPath.Text = m_Project.OLPath
        ' An empty saved path is replaced by a default, and Save writes that default back even
        ' when online learning stays disabled.
        If txtOLPath.Text = "" Then
            Dim ProjectName As String = System.IO.Path.GetFileNameWithoutExtension(m_Project.FileName)
            ' A null or empty SystemBasePath falls back to the common application data folder plus
            ' DFLT_ONLINELEARNING_DIRECTORY and the project file name without extension.
            If String.IsNullOrEmpty(m_IOEM.SystemBasePath) Then
                txtOLPath.Text = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & DFLT_ONLINELEARNING_DIRECTORY & ProjectName
            Else
                txtOLPath.Text = m_IOEM.SystemBasePath & ONLINELEARNING_DIRECTORY & ProjectName
            End If
        End If

        'Barracuda specific UI adjustments.
        If m_IOEM.IsTotalAgility Then
            ' Hides and moves controls before the enablement and values below are applied to them.
            BarracudaUIAdjustments()
        End If

        ' Path and advanced controls follow the saved enable flag, because cbEnableOL's handler
        ' does nothing while loading.
        EnableOnlineLearningAdvanced(m_Project.OLEnabled)
        m_ProblemReporting = m_Project.OLGenericEnabled
        m_ExtractionOnlineLearning = m_Project.OLSpecificEnabled
        m_ExtractionOnlineLearningInServer = m_Project.OLSpecificEnabledInServer
        m_AutomaticTrainingAfterValidation = m_Project.OLAutomaticTrainingEnabled
        m_AllowCustomComment = m_Project.OLCustomReasonEnabled
        m_OLProblemComments = m_Project.OLProblemComments
        m_OLGroup = m_Project.OLGroup

        ' Extraction and classification limits are cached here and shown only in the advanced
        ' dialog.
        m_ExtractionOnlineLearningMaxDocCount = m_Project.OLMaxDocCount


        m_ClassificationOnlineLearning = m_Project.ClassificationOnlineLearning.Enabled
        m_useDynamicClassifiersInServer = m_Project.ClassificationOnlineLearning.UseDynamicClassifiersInServer

        m_ClassificationOnlineLearningMaxDocCount = m_Project.ClassificationOnlineLearning.MaxDocCount
        m_ClassificationOnlineLearningMinimumCollectedDocuments = m_Project.ClassificationOnlineLearning.MinNumberCollectedDocs

        'Binalization Section
        SetupBinarizationValues()

        chkWebBasedValidation.Checked = m_Project.WebBasedValidationEnabled
        chkWebBasedVerification.Checked = m_Project.WebBasedVerificationEnabled
        chkWebBasedCorrection.Checked = m_Project.WebBasedCorrectionEnabled
        chkUseRichLayout.Checked = m_Project.WebBasedValidationLayoutEnabled
        chkHandleThumbnailsInFileSystem.Checked = m_Project.HandleThumbnailsInFileSystemForWeb
        chkHandleImagesBitonalForWeb.Checked = m_Project.HandleImagesBitonalInWeb

        'Reporting
        chkUseReportingGroupValue.Checked = m_Project.UseGroupValueForReporting
        ' The reporting check box handler does nothing during load, so the option set's enablement
        ' is synced here.
        optGroupValue.Enabled = chkUseReportingGroupValue.Checked

        ' Index 0 means the classification result is used as group value, index 1 that it is not.
        If m_Project.UseClsResultAsGroupValueForReporting Then
            optGroupValue.CheckedIndex = 0
        Else
            optGroupValue.CheckedIndex = 1
        End If

        'Monitoring
        chkTrackFieldProperties.Checked = m_Project.TrackFieldPropertyChangesForExtraction

        'Determine settings
        tbContrastSensitivity.Value = m_Project.ColorConversion.ContrastSensitivity
        tbNoiseSensitivity.Value = m_Project.ColorConversion.NoiseSensitivity
        txtContrastSensitivity.Text = m_Project.ColorConversion.ContrastSensitivity.ToString()
        txtNoiseSensitivity.Text = m_Project.ColorConversion.NoiseSensitivity.ToString()

        'Web modules
        If m_IOEM.IsTotalAgility Then
            ' Hides the web modules group, whose place ResizeKtaSpecificControls already gave to
            ' grpScripting.
            Me.grpWebModules.Visible = False
        End If

        'Webbased layout analysis
        CheckUseLayout()
        m_bDuringLoad = False

    End Sub

    ''' <summary>
    ''' Disables or re-enables UI components that are not appropriate to a Barracuda project. Components may be disabled
    ''' for online learning settings, orientation correction, reporting settings, etc.
    ''' </summary>
    Private Sub BarracudaUIAdjustments()

        'Disable layout in all except barracuda invoice scenario.
        chkLayout.Visible = Not (m_ProjectType = TransConf.Repository.Interface.ProjectType.Invoice)

        'Disable online learning group path.
        txtOLPath.Visible = False
        ' The path label and browse button go with the text box; with them hidden, CanClose skips
        ' path validation in this mode.
        lblOLRoot.Visible = False
        btnOLBrowse.Visible = False

        'Disable monitoring group.
        grpMonitoring.Visible = Not (m_ProjectType = TransConf.Repository.Interface.ProjectType.MLC)

        'Disable reporting group.
        grpReporting.Visible = False

        ' Disable rotation on disk
        lblRotationOnDisk.Visible = False
        ' The hidden rotation on disk option is saved as False by SaveChangesBackToProject in this
        ' mode.
        optRotationOnDisk.Visible = False

        'Disable foldering
        grpFoldering.Visible = False

        'Disable the group box containing rotation, and reporting so that the contents will overlap to the location
        'of the removed group boxes
        ResizeKtaSpecificControls()

    End Sub

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Fills the working sensitivity fields first, since Save and the bitonalization event use them
    ''' rather than the controls.
    ''' </summary>
    Private Sub SetupBinarizationValues()

        m_ContrastSensitivity = m_Project.ColorConversion.ContrastSensitivity
        m_NoiseSensitivity = m_Project.ColorConversion.NoiseSensitivity
        ' TrackBar.Value throws ArgumentOutOfRangeException if the project's value lies outside
        ' the bar's Minimum..Maximum.
        tbContrastSensitivity.Value = m_ContrastSensitivity
        tbNoiseSensitivity.Value = m_NoiseSensitivity
        txtContrastSensitivity.Text = m_ContrastSensitivity.ToString()
        txtNoiseSensitivity.Text = m_NoiseSensitivity.ToString()

    End Sub
    ''' <summary>
    ''' Toggles the advanced button and path controls together; cbEnableOL itself stays enabled so
    ''' the user can switch back.
    ''' </summary>
    Private Sub EnableOnlineLearningAdvanced(ByVal enable As Boolean)

        btnOLAdvanced.Enabled = enable
        txtOLPath.Enabled = enable
        btnOLBrowse.Enabled = enable
        lblOLRoot.Enabled = enable

    End Sub

    ''' <summary>
    ''' Writes every setting back; the advanced online learning values come from cached fields, not
    ''' from any dialog.
    ''' </summary>
    Private Sub SaveChangesBackToProject()

        m_Project.AutoRotation = chkLayout.Checked
        m_Project.AllowRotationByOcr = chkOCR.Checked

        ' Copies the OCR rotation flag, already stored on the project above, into
        ' DetectOrientation of each page recognition profile; profiles of other types are left
        ' untouched.
        For i As Integer = 0 To m_Project.RecogProfiles.Count - 1
            Dim recogProfile As Galtarix.Memphis.FR.IMpsRecogProfile = CType(m_Project.RecogProfiles.Item(i), Galtarix.Memphis.FR.IMpsRecogProfile)
            If recogProfile.Type = Memphis.FR.MpsRecogType.MpsRecogTypePage Then
                CType(recogProfile, Galtarix.Memphis.FR.IMpsPageRecogProfile).DetectOrientation = m_Project.AllowRotationByOcr
            End If
        Next

        ' In this mode both options are forced off whatever their hidden controls show.
        If m_IOEM.IsTotalAgility Then
            m_Project.RotationOnDisk = False
            m_Project.FolderingEnabled = False
        Else
            m_Project.RotationOnDisk = (optRotationOnDisk.CheckedIndex = 0)
            m_Project.FolderingEnabled = chkFoldering.Checked
        End If

        m_Project.AutoExportScript = chkAutoExportScript.Checked

        ' Saved whether or not online learning is enabled, including a default path created during
        ' load.
        m_Project.OLPath = txtOLPath.Text
        m_Project.OLEnabled = cbEnableOL.Checked
        m_Project.OLGenericEnabled = m_ProblemReporting
        m_Project.OLSpecificEnabled = m_ExtractionOnlineLearning
        m_Project.OLSpecificEnabledInServer = m_ExtractionOnlineLearningInServer
        m_Project.OLCustomReasonEnabled = m_AllowCustomComment
        m_Project.OLAutomaticTrainingEnabled = m_AutomaticTrainingAfterValidation
        m_Project.OLGroup = m_OLGroup
        m_Project.OLMaxDocCount = m_ExtractionOnlineLearningMaxDocCount
        m_Project.ClassificationOnlineLearning.MaxDocCount = m_ClassificationOnlineLearningMaxDocCount
        m_Project.ClassificationOnlineLearning.Enabled = m_ClassificationOnlineLearning
        m_Project.ClassificationOnlineLearning.UseDynamicClassifiersInServer = m_useDynamicClassifiersInServer
        m_Project.ClassificationOnlineLearning.MinNumberCollectedDocs = m_ClassificationOnlineLearningMinimumCollectedDocuments

        'webbased modules
        m_Project.WebBasedValidationEnabled = chkWebBasedValidation.Checked
        m_Project.WebBasedVerificationEnabled = chkWebBasedVerification.Checked
        m_Project.WebBasedCorrectionEnabled = chkWebBasedCorrection.Checked
        m_Project.WebBasedValidationLayoutEnabled = chkUseRichLayout.Checked
        m_Project.HandleThumbnailsInFileSystemForWeb = chkHandleThumbnailsInFileSystem.Checked
        m_Project.HandleImagesBitonalInWeb = chkHandleImagesBitonalForWeb.Checked

        'reporting
        m_Project.UseGroupValueForReporting = chkUseReportingGroupValue.Checked
        ' Index 0 maps to True, matching the load mapping.
        m_Project.UseClsResultAsGroupValueForReporting = (optGroupValue.CheckedIndex = 0)

        'monitoring
        m_Project.TrackFieldPropertyChangesForExtraction = chkTrackFieldProperties.Checked

        'binarization
        m_Project.ColorConversion.ContrastSensitivity = m_ContrastSensitivity
        m_Project.ColorConversion.NoiseSensitivity = m_NoiseSensitivity

    End Sub

    ''' <summary>
    ''' Runs CheckUseLayout even during load so the rich layout box follows web validation at all
    ''' times.
    ''' </summary>
    Private Sub chkWebBasedValidation_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkWebBasedValidation.CheckedChanged
        CheckUseLayout()

        If Not m_bDuringLoad Then
            RaiseEvent SettingsChanged()
        End If
    End Sub

    Private Sub chkWebBasedVerification_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkWebBasedVerification.CheckedChanged
        If Not m_bDuringLoad Then
            RaiseEvent SettingsChanged()
        End If
    End Sub

    Private Sub chkWebBasedCorrection_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkWebBasedCorrection.CheckedChanged
        If Not m_bDuringLoad Then
            RaiseEvent SettingsChanged()
        End If
    End Sub

    Private Sub chkhandleImagesBitonalForWeb_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHandleImagesBitonalForWeb.CheckedChanged
        If Not m_bDuringLoad Then
            RaiseEvent SettingsChanged()
        End If
    End Sub

    Private Sub chkHandleThumbnailsInFileSystem_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHandleThumbnailsInFileSystem.CheckedChanged
        If Not m_bDuringLoad Then
            RaiseEvent SettingsChanged()
        End If
    End Sub

    Private Sub chkLayout_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLayout.CheckedChanged
        If Not m_bDuringLoad Then
            RaiseEvent SettingsChanged()
        End If
    End Sub

    Private Sub chkUseRichLayout_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseRichLayout.CheckedChanged
        If Not m_bDuringLoad Then
            RaiseEvent SettingsChanged()
        End If
    End Sub

    Private Sub chkOCR_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOCR.CheckedChanged
        If Not m_bDuringLoad Then
            RaiseEvent SettingsChanged()
        End If
    End Sub

    ''' <summary>
    ''' Shared by the rotation on disk and reporting group value option sets.
    ''' </summary>
    Private Sub optRotationOnDisk_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optRotationOnDisk.ValueChanged, optGroupValue.ValueChanged
        If Not m_bDuringLoad Then
            RaiseEvent SettingsChanged()
        End If
    End Sub

    ''' <summary>
    ''' Asks only when the user unchecks foldering that is already enabled in the saved project; any
    ''' answer other than Yes cancels. Checking it, or unchecking foldering that was checked in this
    ''' session but not saved, needs no confirmation.
    ''' </summary>
    Private Sub chkFoldering_BeforeCheckStateChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles chkFoldering.BeforeCheckStateChanged
        If Not m_bDuringLoad Then
            If chkFoldering.Checked And m_Project.FolderingEnabled Then
                If (MsgBox(lng.WARNING_DisableFoldering, MsgBoxStyle.YesNoCancel, Galtarix.Shared.AppTitle)) <> MsgBoxResult.Yes Then
                    ' Same code as MsgBoxResult.No:
                    e.Cancel = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hosts get FolderingEnabled first, then SettingsChanged.
    ''' </summary>
    Private Sub chkFoldering_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFoldering.CheckedChanged
        If Not m_bDuringLoad Then
            RaiseEvent FolderingEnabled(chkFoldering.Checked)
            RaiseEvent SettingsChanged()
        End If
    End Sub

    Private Sub chkAutoExportScript_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoExportScript.CheckedChanged
        If Not m_bDuringLoad Then
            RaiseEvent SettingsChanged()
        End If
    End Sub

    Private Sub chkTrackFieldProperties_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTrackFieldProperties.CheckedChanged
        If Not m_bDuringLoad Then
            RaiseEvent SettingsChanged()
        End If
    End Sub

    ''' <summary>
    ''' During load the option set's enablement is set by InitControlsFromProject instead.
    ''' </summary>
    Private Sub chkUseReportingGroupValue_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseReportingGroupValue.CheckedChanged
        If Not m_bDuringLoad Then
            optGroupValue.Enabled = chkUseReportingGroupValue.Checked
            RaiseEvent SettingsChanged()
        End If
    End Sub

    Private Sub btnOLBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOLBrowse.Click
        ' An empty result means the dialog was not confirmed, so the current path is kept.
        Dim sPath As String = BrowseForFolder(lng.OL_SelectDirectory, txtOLPath.Text)
        If Len(sPath) > 0 Then txtOLPath.Text = sPath
    End Sub

    ''' <summary>
    ''' Opens the dialog at startPath and returns an empty string for any result other than OK.
    ''' </summary>
    Private Function BrowseForFolder(ByVal title As String, ByVal startPath As String) As String
        FolderBrowserDialog.Description = title
        FolderBrowserDialog.SelectedPath = startPath
        If FolderBrowserDialog.ShowDialog() <> Windows.Forms.DialogResult.OK Then Return String.Empty
        Return FolderBrowserDialog.SelectedPath
    End Function


    ''' <summary>
    ''' Asks the host for the document separation setting, fills the advanced dialog from cached
    ''' fields, builds the group list, adapts the dialog in IsTotalAgility mode and copies values
    ''' back only on OK with modifications.
    ''' </summary>
    Private Sub btnOLAdvanced_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOLAdvanced.Click
        Dim useDocumentSeparation As Boolean
        RaiseEvent GetUseDocumentSeparation(useDocumentSeparation)

        ' The dialog is disposed when the Using block ends, after its values have been read back
        ' below.
        Using dialog As New dlgAdvancedOnlineLearning(m_Project, useDocumentSeparation, Galtarix.Transformation.Product.ConfigurationProvider.GetConfigurationType() = 65535)     'Barracuda

        dialog.chkEnableProblemReporting.Checked = m_ProblemReporting
        dialog.chkEnableExtractionOnlineLearning.Checked = m_ExtractionOnlineLearning
        dialog.chkEnableExtractionOnlineLearningInServer.Checked = m_ExtractionOnlineLearningInServer
        dialog.chkAutomaticTrainingAfterValidation.Checked = m_AutomaticTrainingAfterValidation
        dialog.chkEnableClassificationOnlineLearning.Checked = m_ClassificationOnlineLearning
        dialog.chkEnableDynamicClassifiers.Checked = m_useDynamicClassifiersInServer
        dialog.chkAllowCustomComment.Checked = m_AllowCustomComment
        Try
            ' NumericUpDown.Value throws ArgumentOutOfRangeException outside its Minimum..Maximum,
            ' so an out-of-range cached value shows the fallback instead.
            dialog.nudCollectedDocuments.Value = m_ClassificationOnlineLearningMinimumCollectedDocuments
        Catch ex As Exception
            dialog.nudCollectedDocuments.Value = 1
        End Try

        Try
            ' Same guard for the extraction limit, falling back to 2000.
            dialog.nudMaxDocCount.Value = m_ExtractionOnlineLearningMaxDocCount
        Catch ex As Exception
            dialog.nudMaxDocCount.Value = 2000
        End Try


        Try
            dialog.nudClsMaxDocCount.Value = m_ClassificationOnlineLearningMaxDocCount
        Catch ex As Exception
            dialog.nudClsMaxDocCount.Value = 2000
        End Try


        Dim firstLevelClass As CscClass
        ' Group fields come from the BaseClasses item fetched with key 1 when base classes exist,
        ' otherwise from RootClass.
        If m_Project.BaseClasses.Count > 0 Then
            firstLevelClass = m_Project.BaseClasses.Item(CType(1, Object))
        Else
            firstLevelClass = m_Project.RootClass
        End If

        ' Combo index 0 is the classification result and field i is at index i+1. If m_OLGroup is
        ' "Vendor" and that is field 2, selectedGroupIndex is 2 and the combo selects index 3;
        ' with duplicate names the last match wins.
        Dim selectedGroupIndex As Integer = -1
        '-1: Classification Result
        '0..n: Field 1..n in RootClass

        dialog.cmbGroup.Items.Add("___ClassificationResult___", lng.ClassificationResult)
        ' With no class available only the classification result entry is offered.
        If Not firstLevelClass Is Nothing Then
            For i As Integer = 0 To firstLevelClass.Fields.Count - 1
                dialog.cmbGroup.Items.Add(firstLevelClass.Fields.Item(i).Name)
                If firstLevelClass.Fields.Item(i).Name = m_OLGroup Then selectedGroupIndex = i
            Next
        End If

        ' An unknown or empty group name falls back to the classification result entry.
        If selectedGroupIndex = -1 Then
            dialog.cmbGroup.SelectedIndex = 0
        Else
            dialog.cmbGroup.SelectedIndex = selectedGroupIndex + 1
        End If

        'For Barracuda projects, different UI adjustments are applied.
        'The adjustments affect the dlgAdvancedOnlineLEarning. Some sections, like extraction online learning are
        'disabled if needed. The rest of the content is rearranged.
        If m_IOEM.IsTotalAgility Then
            ' Hide first, then resize around what is left, then force the fixed values, which
            ' repeats values already set while hiding.
            RemoveControlsNotRequiredByCaptureGroupType(dialog)
            ResizeRemainingDialogsForCaptureGroupType(dialog)
            SetNonModifiableCheckboxesForCaptureGroupType(dialog)
        End If

        ' Cancel, or OK without ProjectModified, leaves every cached field as it was.
        If dialog.ShowDialog() = Windows.Forms.DialogResult.OK AndAlso dialog.ProjectModified Then
            m_ProblemReporting = dialog.chkEnableProblemReporting.Checked
            m_ExtractionOnlineLearning = dialog.chkEnableExtractionOnlineLearning.Checked
            m_ExtractionOnlineLearningInServer = dialog.chkEnableExtractionOnlineLearningInServer.Checked
            m_AutomaticTrainingAfterValidation = dialog.chkAutomaticTrainingAfterValidation.Checked
            m_AllowCustomComment = dialog.chkAllowCustomComment.Checked
            m_ClassificationOnlineLearning = dialog.chkEnableClassificationOnlineLearning.Checked
            m_useDynamicClassifiersInServer = dialog.chkEnableDynamicClassifiers.Checked
            ' Reads the combo item's value, so the classification result is stored as its marker
            ' string and a field as its name.
            m_OLGroup = CStr(dialog.cmbGroup.Value)
            Try
                ' Failed conversions fall back to the same defaults used when filling the dialog.
                m_ExtractionOnlineLearningMaxDocCount = Convert.ToInt32(dialog.nudMaxDocCount.Value)
            Catch ex As Exception
                m_ExtractionOnlineLearningMaxDocCount = 2000
            End Try

            Try
                m_ClassificationOnlineLearningMaxDocCount = Convert.ToInt32(dialog.nudClsMaxDocCount.Value)
            Catch ex As Exception
                m_ClassificationOnlineLearningMaxDocCount = 2000
            End Try

            Try
                m_ClassificationOnlineLearningMinimumCollectedDocuments = Convert.ToInt32(dialog.nudCollectedDocuments.Value)
            Catch ex As Exception
                m_ClassificationOnlineLearningMinimumCollectedDocuments = 1
            End Try


            ' Raises SettingsChanged2, not SettingsChanged, so hosts can tell dialog changes
            ' apart.
            RaiseEvent SettingsChanged2()

        End If
        End Using
    End Sub

    ''' <summary>
    ''' Hides sections by project type and forces values that the hidden controls would otherwise
    ''' let the user change; problem reporting is hidden for every type, but its checkbox value is
    ''' still copied back.
    ''' </summary>
    Private Sub RemoveControlsNotRequiredByCaptureGroupType(ByVal dlg As dlgAdvancedOnlineLearning)

        If m_ProjectType = TransConf.Repository.Interface.ProjectType.MLC Then

            'Classification Online Learning is not available in MLC
            DisableControl(dlg.GroupBoxGeneralSettings)
            DisableControl(dlg.groupBoxExtractionOnlineLearningSettings)
            DisableControl(dlg.lblCollectedDocuments)
            ' Set before hiding so the forced value of 1 is what the dialog returns.
            dlg.nudCollectedDocuments.Value = 1
            DisableControl(dlg.nudCollectedDocuments)
            dlg.chkEnableClassificationOnlineLearning.Checked = True
            DisableControl(dlg.chkEnableClassificationOnlineLearning)
            DisableControl(dlg.chkEnableExtractionOnlineLearning)
        ElseIf m_ProjectType = TransConf.Repository.Interface.ProjectType.Invoice Then
            DisableControl(dlg.groupBoxClassificationOnlineLearningSettings)
            ' Invoice projects get dynamic classifiers off and extraction online learning on, with
            ' both checkboxes hidden.
            dlg.chkEnableDynamicClassifiers.Checked = False
            dlg.chkEnableExtractionOnlineLearning.Checked = True
            DisableControl(dlg.chkEnableClassificationOnlineLearning)
            DisableControl(dlg.chkEnableExtractionOnlineLearning)
        ElseIf m_ProjectType = TransConf.Repository.Interface.ProjectType.ECM Then
            DisableControl(dlg.lblCollectedDocuments)
            dlg.nudCollectedDocuments.Value = 1
            DisableControl(dlg.nudCollectedDocuments)
        End If

        'Problem reporting section is removed for all Barracuda projects.
        DisableControl(dlg.chkEnableProblemReporting)
        ' Hidden for every project type after the type-specific branches.
        DisableControl(dlg.groupBoxProblemReportingSettings)

    End Sub

    ''' <summary>
    ''' Moves groups up into the space of hidden ones and shrinks the dialog, using 25 pixels top
    ''' and bottom and 13 between groups. For MLC with a group height of 300 and a button height of
    ''' 23, the height becomes 25+300+13+23+25 = 386; other types keep the current height.
    ''' </summary>
    Private Sub ResizeRemainingDialogsForCaptureGroupType(ByVal dlg As dlgAdvancedOnlineLearning)
        Dim dialogHeight As Integer = dlg.ClientSize.Height
        If m_ProjectType = TransConf.Repository.Interface.ProjectType.MLC Then
            'Move up classification online learning section to occupy the space left by the classifcation online
            'learning section for MLC projects
            dlg.groupBoxClassificationOnlineLearningSettings.Top = dlg.GroupBoxGeneralSettings.Top
            dialogHeight = 25 + dlg.groupBoxClassificationOnlineLearningSettings.Height + 13 + dlg.btnOK.Height + 25
        ElseIf m_ProjectType = TransConf.Repository.Interface.ProjectType.Invoice Then
            'or move up extraction online learning to occupy the remaining space
            Dim spaceRemaining As Integer = dlg.chkEnableClassificationOnlineLearning.Top - dlg.GroupBoxGeneralSettings.Top + 13
            ' The general group is cut to the height from its top to the hidden checkbox plus 13;
            ' with the checkbox at 140, group top 20 and height 200 that is 133, so 67 pixels are
            ' freed and the groups below move up by that amount.
            Dim spaceNotRequired As Integer = dlg.GroupBoxGeneralSettings.Height - spaceRemaining
            dlg.GroupBoxGeneralSettings.Height = spaceRemaining
            dlg.groupBoxExtractionOnlineLearningSettings.Top = dlg.groupBoxClassificationOnlineLearningSettings.Top - spaceNotRequired
            dialogHeight = 25 + dlg.groupBoxExtractionOnlineLearningSettings.Height + 13 + dlg.GroupBoxGeneralSettings.Height + 13 + dlg.btnOK.Height + 25
        ElseIf m_ProjectType = TransConf.Repository.Interface.ProjectType.ECM Then
            'Remove the space where project level mode and collected documents were in the the top
            'which is occupied by problem reporting section.
            Dim spaceRemaining As Integer = dlg.chkEnableProblemReporting.Top - dlg.GroupBoxGeneralSettings.Top + 13
            Dim spaceNotRequired As Integer = dlg.GroupBoxGeneralSettings.Height - spaceRemaining
            dlg.GroupBoxGeneralSettings.Height = spaceRemaining
            dlg.groupBoxClassificationOnlineLearningSettings.Top = dlg.groupBoxClassificationOnlineLearningSettings.Top - spaceNotRequired
            dlg.groupBoxExtractionOnlineLearningSettings.Top = dlg.groupBoxExtractionOnlineLearningSettings.Top - spaceNotRequired
            dialogHeight = 25 + dlg.GroupBoxGeneralSettings.Height + 13 + dlg.groupBoxExtractionOnlineLearningSettings.Height + 13 + dlg.groupBoxClassificationOnlineLearningSettings.Height + 13 + dlg.btnOK.Height + 25
        End If
        ' Buttons are placed 25 pixels above the new bottom edge for every project type.
        dlg.ClientSize = New System.Drawing.Size(dlg.ClientSize.Width, dialogHeight)
        dlg.btnOK.Top = dlg.ClientSize.Height - dlg.btnOK.Height - 25
        dlg.btnCancel.Top = dlg.ClientSize.Height - dlg.btnCancel.Height - 25
        dlg.btnHelp.Top = dlg.ClientSize.Height - dlg.btnHelp.Height - 25

    End Sub
    ''' <summary>
    ''' Forces the fixed checkbox and count values again after the layout has changed, for MLC and
    ''' Invoice only.
    ''' </summary>
    Private Sub SetNonModifiableCheckboxesForCaptureGroupType(ByVal dlg As dlgAdvancedOnlineLearning)

        'In totalAgility, the non Classification project types should always have online learning by dynamic classifiers enabled. The other online learning options
        'should be disabled.

        If m_ProjectType = TransConf.Repository.Interface.ProjectType.MLC Then
            dlg.nudCollectedDocuments.Value = 1

            dlg.chkEnableClassificationOnlineLearning.Checked = True
        ElseIf m_ProjectType = TransConf.Repository.Interface.ProjectType.Invoice Then
            dlg.chkEnableDynamicClassifiers.Checked = False
            dlg.chkEnableExtractionOnlineLearning.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' With the default state the control is both disabled and hidden; passing True would show and
    ''' enable it again.
    ''' </summary>
    Private Shared Sub DisableControl(ByVal control As System.Windows.Forms.Control, Optional ByVal state As Boolean = False)
        control.Enabled = state
        control.Visible = state
    End Sub

    ''' <summary>
    ''' Path and advanced controls follow the box only after loading; during load
    ''' InitControlsFromProject sets them.
    ''' </summary>
    Private Sub cbEnableOL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbEnableOL.CheckedChanged
        If Not m_bDuringLoad Then
            RaiseEvent SettingsChanged()
            EnableOnlineLearningAdvanced(cbEnableOL.Checked)
        End If
    End Sub

    ''' <summary>
    ''' Also attached to cbEnableOL, so one check change runs both this and the handler above.
    ''' </summary>
    Private Sub cbEnableOLServer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbEnableOL.CheckedChanged
        If Not m_bDuringLoad Then RaiseEvent SettingsChanged()
    End Sub

    Private Sub txtOLRoot_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOLPath.TextChanged
        If Not m_bDuringLoad Then RaiseEvent SettingsChanged()
    End Sub

    ''' <summary>
    ''' Rich layout can be changed only while web based validation is checked; its checked value is
    ''' kept either way.
    ''' </summary>
    Private Sub CheckUseLayout()
        chkUseRichLayout.Enabled = chkWebBasedValidation.Checked
    End Sub

    ''' <summary>
    ''' Builds a fresh conversion object from the working fields, repaints and pumps messages so the
    ''' control redraws first, then raises the event with a wait cursor shown.
    ''' </summary>
    Private Sub RaiseBitonalizationSettingChanged()
        Dim color As New Galtarix.Cascade.XDoc.CscColorConversion
        color.ContrastSensitivity = m_ContrastSensitivity
        color.NoiseSensitivity = m_NoiseSensitivity

        Me.Refresh()
        System.Windows.Forms.Application.DoEvents()
        Me.Cursor = Cursors.WaitCursor
        RaiseEvent BitonalizationSettingsChanged(color)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Updates the text box only; the working value and events come from MouseUp, and the flag
    ''' stops TextChanged from re-raising on each scroll step.
    ''' </summary>
    Private Sub tbContrastSensitivity_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbContrastSensitivity.Scroll
        If Not m_bDuringLoad Then
            m_bScrollTextChanged = True
            txtContrastSensitivity.Text = tbContrastSensitivity.Value.ToString()
            m_bScrollTextChanged = False
        End If
    End Sub

    Private Sub tbNoiseSensitivity_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbNoiseSensitivity.Scroll
        If Not m_bDuringLoad Then
            m_bScrollTextChanged = True
            txtNoiseSensitivity.Text = tbNoiseSensitivity.Value.ToString()
            m_bScrollTextChanged = False
        End If
    End Sub

    Private Sub txtContrastSensitivity_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtContrastSensitivity.TextChanged
        If Not m_bDuringLoad And Not m_bScrollTextChanged Then
            Try
                Dim d As Double
                Dim bOK As Boolean = True
                d = Convert.ToDouble(txtContrastSensitivity.Text)
                If (d < 1 Or d > 5) Then
                    bOK = False
                    ErrorProvider1.SetError(txtContrastSensitivity, lng.InvalidContrastSensitivity)
                    Return
                Else
                    If bOK = True Then
                        ErrorProvider1.SetError(txtContrastSensitivity, "")
                        m_ContrastSensitivity = Convert.ToInt32(txtContrastSensitivity.Text)
                        tbContrastSensitivity.Value = Convert.ToInt32(m_ContrastSensitivity)
                    End If
                End If
            Catch ex As Exception
                ErrorProvider1.SetError(txtContrastSensitivity, lng.InvalidContrastSensitivity)
                Return
            End Try

            RaiseBitonalizationSettingChanged()
            RaiseEvent SettingsChanged()
        Else
            ' While loading or during scroll-driven text updates any pending error on the box is
            ' cleared.
            ErrorProvider1.SetError(txtContrastSensitivity, "")
        End If
    End Sub

    ''' <summary>
    ''' Same parsing, range and error handling as the contrast handler, for the noise sensitivity.
    ''' </summary>
    Private Sub txtNoiseSensitivity_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNoiseSensitivity.TextChanged
        If Not m_bDuringLoad And Not m_bScrollTextChanged Then
            Try
                Dim bOK As Boolean = True
                Dim d As Double = Convert.ToDouble(txtNoiseSensitivity.Text)
                If (d < 1 Or d > 5) Then
                    bOK = False
                    ErrorProvider1.SetError(txtNoiseSensitivity, lng.InvalidNoiseSensitivity)
                    Return
                Else
                    If bOK = True Then
                        ErrorProvider1.SetError(txtNoiseSensitivity, "")
                        m_NoiseSensitivity = Convert.ToInt32(txtNoiseSensitivity.Text)
                        tbNoiseSensitivity.Value = Convert.ToInt32(m_NoiseSensitivity)
                    End If
                End If
            Catch ex As Exception
                ErrorProvider1.SetError(txtNoiseSensitivity, lng.InvalidNoiseSensitivity)
                Return
            End Try

            RaiseBitonalizationSettingChanged()
            RaiseEvent SettingsChanged()
        Else
            ErrorProvider1.SetError(txtNoiseSensitivity, "")
        End If
    End Sub

    ''' <summary>
    ''' Takes the bar's value on mouse release and raises both events even if the value did not
    ''' change; this handler does not check the load flag.
    ''' </summary>
    Private Sub tbContrastSensitivity_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tbContrastSensitivity.MouseUp
        m_ContrastSensitivity = tbContrastSensitivity.Value
        RaiseBitonalizationSettingChanged()
        RaiseEvent SettingsChanged()
    End Sub

    Private Sub tbNoiseSensitivity_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tbNoiseSensitivity.MouseUp
        m_NoiseSensitivity = tbNoiseSensitivity.Value
        RaiseBitonalizationSettingChanged()
        RaiseEvent SettingsChanged()
    End Sub
    ''' <summary>
    ''' True only when online learning, classification online learning and server dynamic
    ''' classifiers are all on, using unsaved state.
    ''' </summary>
    Public Function GetClassificationOnlineLearningIsActiveInServer() As Boolean
        Return Me.cbEnableOL.Checked AndAlso m_ClassificationOnlineLearning AndAlso m_useDynamicClassifiersInServer
    End Function

    ''' <summary>
    ''' For Barracuda projects, the rotation and online learning groups which are disabled from the UI have to be moved to occupy the remaining space
    ''' in project settings tab. This method updates the position and size of groupboxes in the project settings tab so that it occupies the entire
    ''' remaining space.
    ''' </summary>
    Private Sub ResizeKtaSpecificControls()

        ' grpScripting takes the web modules position, hidden in this mode, and is anchored
        ' top-left so it no longer stretches with the tab.
        grpScripting.Top = grpWebModules.Top
        grpScripting.Left = grpWebModules.Left
        grpScripting.Width = grpRotation.Width
        grpScripting.Height = grpOnlineLearning.Height
        grpScripting.Anchor = AnchorStyles.Left Or AnchorStyles.Top

        ' Monitoring is aligned with scripting and given the online learning group's height, while
        ' UltraGroupBox1 takes the rotation group's top and height.
        grpMonitoring.Top = grpScripting.Top
        grpMonitoring.Height = grpOnlineLearning.Height
        grpMonitoring.Width = UltraGroupBox1.Width
        UltraGroupBox1.Top = grpRotation.Top
        UltraGroupBox1.Height = grpRotation.Height

    End Sub

#End Region


End Class
