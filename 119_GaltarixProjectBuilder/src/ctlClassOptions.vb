' Shows and edits one document class's settings inside the project options UI: sub-classification
' thresholds, classification validity, keying visibility, redirection, subtree restriction,
' document separation and the page recognition profile. InitializeControlItems must run first: it
' stores the project and class, fills the controls while m_bDuringLoad suppresses their change
' handlers, and then validates. After loading, each user edit updates the controls, re-runs
' ValidateProperties where rules apply, and raises SettingsChanged. Most values reach the class
' only when SaveChanges is called. The OCR profile selection and profile edits are written to the
' class and project at once.
Option Explicit On
Option Strict On

Imports Galtarix.Cascade.Project
Imports Galtarix.Memphis.Forms
Imports Galtarix.Memphis.FR
Imports Galtarix.Recognizer
Imports Galtarix.Locator
Imports Infragistics.Win

''' <summary>
''' Control used to display Class options.
''' </summary>
Public Class ctlClassOptions
#Region "Class variables"

    ''' <summary>
    ''' Both are set by InitializeControlItems and dereferenced by almost every method, so handlers
    ''' and SaveChanges depend on that call having happened.
    ''' </summary>
    Private m_Project As Galtarix.Cascade.Project.CscProject
    Private m_DocClass As Galtarix.Cascade.Project.CscClass
    ''' <summary>
    ''' Starts True so change events fired while the designer builds the controls are ignored. The
    ''' distance handlers also set it briefly as a guard, so their own control updates are not
    ''' handled again.
    ''' </summary>
    Private m_bDuringLoad As Boolean = True ' skip control changes while populating data

    ''' <summary>
    ''' Both hold percentages from 0 to 100, while the class stores fractions. For example, a stored
    ''' confidence of 0.75 is held here as 75 and divided by 100 again on save.
    ''' </summary>
    Private m_SubClsMinConf As Double 'Stores already saved values
    Private m_SubClsMinDist As Double
    ''' <summary>
    ''' Created on the first click of btnEditProfile and reused on later clicks.
    ''' </summary>
    Private m_PageRecognizing As MpsPageRecognizing
    Private m_PageRecogProfileRegistry As MpsPageRecogProfileRegistry
    Private m_Profiles As Galtarix.Cascade.Project.MpsRecogProfiles

    ''' <summary>
    ''' Kept only so that toggling the classification-validity check box can enable or disable all
    ''' of its controls. It may be Nothing.
    ''' </summary>
    Private m_AdvancedOptions As ctlClassAdvancedOptions

    ''' <summary>
    ''' Every user-visible string, including error texts, is read from this resource set by key.
    ''' </summary>
    Private m_oResMgr As System.Resources.ResourceManager = New System.Resources.ResourceManager("Galtarix.ProjectBuilder.ctlClassOptions_lng", GetType(frmMain).Module.Assembly)
#End Region

    '//-----------------------------------------------------------------------
    '// Constructors
    '//-----------------------------------------------------------------------
    '**
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    '//-----------------------------------------------------------------------
    '// Public Functions
    '//-----------------------------------------------------------------------

    '**
    Private Sub LocalizeControls()

        ' The item order must match the index mapping used in InitControlsFromDocClass and
        ' SaveChangesBackToProject: 0 is first page, 1 is last page, 2 is single pages.
        optDocSep.ValueList.ValueListItems(0).DisplayText = m_oResMgr.GetString("optDocSep0")
        optDocSep.ValueList.ValueListItems(1).DisplayText = m_oResMgr.GetString("optDocSep1")
        optDocSep.ValueList.ValueListItems(2).DisplayText = m_oResMgr.GetString("optDocSep2")
    End Sub

    '**
    Public Event SettingsChanged()

    '**
    Public Sub InitializeControlItems(ByVal Project As Galtarix.Cascade.Project.CscProject, ByVal DocClass As Galtarix.Cascade.Project.CscClass, ByRef AdvancedOptions As ctlClassAdvancedOptions)

        ' The order matters: the flag is raised before population so handlers do not raise
        ' SettingsChanged or overwrite cached values while the controls are filled.
        m_Project = Project
        m_DocClass = DocClass

        m_bDuringLoad = True ' skip control onchange events while loading data

        LocalizeControls()
        InitControlsFromDocClass()

        m_bDuringLoad = False

        ' Assigned only after loading, so a CheckedChanged fired during population cannot touch
        ' the advanced options.
        m_AdvancedOptions = AdvancedOptions

        ' Runs after the flag is cleared so that error markers reflect the values just loaded.
        ValidateProperties()
    End Sub

    '**
    Public Sub SaveChanges()
        ' Writes the control state and the cached percentages into the class. Nothing is written
        ' until this is called, apart from the OCR profile changes.
        SaveChangesBackToProject()
    End Sub

    '//-----------------------------------------------------------------------
    '// Private Functions
    '//-----------------------------------------------------------------------


    '**
    Private Sub InitControlsFromDocClass()

        ' EnableTrackBars may be overridden further down when the class has no subclasses.
        chkSubClassification.Checked = m_DocClass.UseSubClassification
        EnableTrackBars(m_DocClass.UseSubClassification)
        chkValidClsResult.Checked = m_DocClass.ValidClassificationResult
        chkVisibleInKeyingModules.Checked = m_DocClass.ShowInKeyingModules
        FillClassCombo()
        InitOcrProfilesCombo()
        FillSubtreeClsCombo()
        SetupConfidenceValues()
        ' "All pages" is a separate check box, so it resets the option group to index 0. The other
        ' three types map to option indexes 0, 1 and 2, exactly reversed in
        ' SaveChangesBackToProject.
        Select Case m_DocClass.DocSeparationType
            Case CscDocSeparationType.CscDSAll
                chkDocSep.Checked = True
                optDocSep.CheckedIndex = 0
            Case CscDocSeparationType.CscDSFirstPage
                chkDocSep.Checked = False
                optDocSep.CheckedIndex = 0
            Case CscDocSeparationType.CscDSLastPage
                chkDocSep.Checked = False
                optDocSep.CheckedIndex = 1
            Case CscDocSeparationType.CscDSSinglePages
                chkDocSep.Checked = False
                optDocSep.CheckedIndex = 2
        End Select
        nudDocSepFPL.Value = m_DocClass.FixPageCount

        UpdateControls()
        ' The group is editable only when the project enables document separation and ADS is off.
        ' The "disabled on project" suffix is added only in the first case.
        grpDocSep.Enabled = m_Project.ActivateDocumentSeparation And Not m_Project.ADSEnabled
        If Not m_Project.ActivateDocumentSeparation Then
            grpDocSep.Text &= " - " & m_oResMgr.GetString("DisabledOnProject")
        End If
        ' For invoice projects with invoice edition support, redirection, subtree and separation
        ' settings are locked, regardless of what the lines above decided.
        If m_Project.IsInvoiceProject AndAlso m_IOEM.SupportInvoiceEdition Then
            grpRedirection.Enabled = False
            grpSubTree.Enabled = False
            grpDocSep.Enabled = False
        End If

        ' Without subclasses, sub-classification cannot apply, so all of its inputs are disabled
        ' even if the class has UseSubClassification set.
        If m_DocClass.SubClasses.Count = 0 Then
            chkSubClassification.Enabled = False
            tbSubClsMinConf.Enabled = False
            tbSubClsMinDist.Enabled = False
            txtSubClsMinConf.Enabled = False
            txtSubClsMinDist.Enabled = False
            ToolTip1.SetToolTip(grpSubTree, m_oResMgr.GetString("SubTreeDisabled"))
        End If

    End Sub
    '**
    Private Sub SetupConfidenceValues()
        ' The distance track bar is inverted: its value is confidence minus distance. For example,
        ' confidence 0.8 and distance 0.1 give 80 and 10, so tbSubClsMinConf shows 80 and
        ' tbSubClsMinDist shows 70.
        Me.m_SubClsMinConf = m_DocClass.MinSubClsConfidence * 100
        Me.m_SubClsMinDist = m_DocClass.MinSubClsDistance * 100

        Me.tbSubClsMinConf.Minimum = 0
        Me.tbSubClsMinConf.Maximum = 100
        Me.tbSubClsMinConf.Value = CInt(Me.m_SubClsMinConf)
        Me.txtSubClsMinConf.Text = Me.m_SubClsMinConf.ToString

        Me.tbSubClsMinDist.Minimum = 0
        Me.tbSubClsMinDist.Maximum = 100
        Me.tbSubClsMinDist.Value = CInt(Me.m_SubClsMinConf - Me.m_SubClsMinDist)
        Me.txtSubClsMinDist.Text = Me.m_SubClsMinDist.ToString
    End Sub
    '**
    Private Sub FillSubtreeClsCombo()
        Dim cls As CscClass
        ' Key 0 means no restriction, and that is what SaveChangesBackToProject stores when the
        ' first entry is chosen.
        cmbSubtreeParentClass.Items.Clear()
        'no restriction
        cmbSubtreeParentClass.Items.Add(0, m_oResMgr.GetString("NoRestriction"))
        'add list with possible restrictions
        cls = m_DocClass.ParentClass
        ' Walks up the ancestor chain to the root class. Only ancestors that use
        ' sub-classification are offered as the required subtree.
        Do While Not (cls Is Nothing)
            If cls.UseSubClassification = True Then
                cmbSubtreeParentClass.Items.Add(cls.ClassID, cls.Name)
            End If
            cls = cls.ParentClass
        Loop
        ' select parent class from existing project
        Try
            ' If assigning the stored id raises an exception, the combo falls back to the "no
            ' restriction" entry.
            cmbSubtreeParentClass.Value = m_DocClass.RequiredSubtreeClsID
        Catch ex As Exception
            cmbSubtreeParentClass.SelectedIndex = 0
        End Try
    End Sub
    '**
    Private Sub FillClassCombo()
        Dim i As Integer
        Dim cls As CscClass

        'empty classes combos
        cmbDocSepFirstPage.Items.Clear()
        cmbRedirect.Items.Clear()

        'first item is "No redirection"
        cmbRedirect.Items.Add(0, m_oResMgr.GetString("NoRedirection"))

        'first items is "None"
        cmbDocSepFirstPage.Items.Add(0, m_oResMgr.GetString("DocSepNone"))

        'less actual document class
        For i = 0 To m_Project.ClassCount - 1
            cls = m_Project.ClassByIndex(i)
            ' The class being edited is skipped by name, so it cannot redirect to itself or be its
            ' own first-page class.
            If cls.Name = m_DocClass.Name Then Continue For

            ' Both combos are keyed by ClassID, with 0 reserved for "none". ValidateProperties
            ' treats any value above 0 as an active redirection.
            cmbRedirect.Items.Add(cls.ClassID, cls.Name)
            cmbDocSepFirstPage.Items.Add(cls.ClassID, cls.Name)
        Next i

        'initialize value list
        Try
            ' Each assignment is wrapped separately, so a failure on one combo resets only that
            ' combo to its "none" entry.
            cmbRedirect.Value = m_DocClass.RedirectionClassId
        Catch ex As Exception
            cmbRedirect.SelectedIndex = 0
        End Try
        Try
            cmbDocSepFirstPage.Value = m_DocClass.CorrespondingFirstPageClassId
        Catch ex As Exception
            cmbDocSepFirstPage.SelectedIndex = 0
        End Try
    End Sub
    '**
    Private Sub EnableTrackBars(ByVal Enable As Boolean)
        tbSubClsMinConf.Enabled = Enable
        tbSubClsMinDist.Enabled = Enable
        txtSubClsMinConf.Enabled = Enable
        txtSubClsMinDist.Enabled = Enable
    End Sub
    '**
    Private Sub SaveChangesBackToProject()

        ' The thresholds come from the cached percentages, not the text boxes, so text rejected by
        ' validation is never saved.
        m_DocClass.UseSubClassification = chkSubClassification.Checked
        m_DocClass.ValidClassificationResult = chkValidClsResult.Checked
        m_DocClass.ShowInKeyingModules = chkVisibleInKeyingModules.Checked
        m_DocClass.RedirectionClassId = CInt(cmbRedirect.Value)
        m_DocClass.RequiredSubtreeClsID = CInt(cmbSubtreeParentClass.Value)
        m_DocClass.MinSubClsDistance = Me.m_SubClsMinDist / 100.0
        m_DocClass.MinSubClsConfidence = Me.m_SubClsMinConf / 100.0
        ' The check box takes precedence over the option group. The option index is only consulted
        ' when "all pages" is unchecked.
        If chkDocSep.Checked Then
            m_DocClass.DocSeparationType = CscDocSeparationType.CscDSAll
        Else
            Select Case optDocSep.CheckedIndex
                Case 0
                    m_DocClass.DocSeparationType = CscDocSeparationType.CscDSFirstPage
                Case 1
                    m_DocClass.DocSeparationType = CscDocSeparationType.CscDSLastPage
                Case 2
                    m_DocClass.DocSeparationType = CscDocSeparationType.CscDSSinglePages
            End Select
        End If
        m_DocClass.FixPageCount = CInt(nudDocSepFPL.Value)
        m_DocClass.CorrespondingFirstPageClassId = CInt(cmbDocSepFirstPage.Value)
    End Sub

    ''' <summary>
    ''' The confidence track bar drives the distance: lowering confidence below the current distance
    ''' pulls the distance down with it. For example, moving confidence from 80 to 5 with distance
    ''' 10 sets distance to 5 and the distance track bar to 0.
    ''' </summary>
    Private Sub tbSubClsMinConf_Scroll(sender As Object, e As System.EventArgs) Handles tbSubClsMinConf.Scroll
        If Not m_bDuringLoad Then
            m_SubClsMinConf = tbSubClsMinConf.Value
            If m_SubClsMinDist > m_SubClsMinConf Then
                m_SubClsMinDist = m_SubClsMinConf
                txtSubClsMinDist.Text = m_SubClsMinDist.ToString
            End If
            ' Assigning this text re-enters txtSubClsMinConf_TextChanged, which parses the same
            ' value again and raises SettingsChanged a second time.
            txtSubClsMinConf.Text = tbSubClsMinConf.Value.ToString
            tbSubClsMinDist.Value = CInt(m_SubClsMinConf - m_SubClsMinDist)

            RaiseEvent SettingsChanged()
        End If
    End Sub

    Private Sub txtSubClsMinConf_TextChanged(sender As Object, e As System.EventArgs) Handles txtSubClsMinConf.TextChanged
        If Not m_bDuringLoad Then
            Try
                Dim bIsValid As Boolean = True
                ' Non-numeric text throws here and is caught below, which marks the box with an
                ' error. SettingsChanged is still raised afterwards.
                Dim Value As Double = Convert.ToDouble(txtSubClsMinConf.Text)
                If Value < 0 Or Value > 100 Then
                    bIsValid = False
                    ErrorProvider1.SetError(txtSubClsMinConf, m_oResMgr.GetString("InvalidConfidence"))
                End If

                If bIsValid Then
                    ErrorProvider1.SetError(txtSubClsMinConf, "")

                    m_SubClsMinConf = Convert.ToDouble(txtSubClsMinConf.Text)
                    ' Convert.ToInt32 rounds to the nearest even integer on a tie, so 72.5 moves
                    ' the track bar to 72 while the cached value keeps 72.5.
                    tbSubClsMinConf.Value = Convert.ToInt32(m_SubClsMinConf)
                    If m_SubClsMinDist > m_SubClsMinConf Then
                        m_SubClsMinDist = m_SubClsMinConf
                        ' The flag is not set here, so this assignment also runs the distance text
                        ' handler, which validates the clamped value against the new confidence.
                        txtSubClsMinDist.Text = m_SubClsMinDist.ToString
                    End If
                    tbSubClsMinDist.Value = CInt(m_SubClsMinConf - m_SubClsMinDist)
                End If
            Catch ex As Exception
                'invalid input
                ErrorProvider1.SetError(txtSubClsMinConf, m_oResMgr.GetString("InvalidConfidence"))
            End Try

            RaiseEvent SettingsChanged()
        Else
            'do nothing while loading in progress
            ErrorProvider1.SetError(txtSubClsMinConf, "")
        End If
    End Sub

    ''' <summary>
    ''' Converts the inverted track bar position back to a distance and clamps it to 0..confidence.
    ''' For example, with confidence 80 a position of 70 gives distance 10. A position of 90 gives
    ''' -10, which is clamped to 0, and the track bar is moved back to 80.
    ''' </summary>
    Private Sub tbSubClsMinDist_Scroll(sender As Object, e As System.EventArgs) Handles tbSubClsMinDist.Scroll
        If m_bDuringLoad Then
            Exit Sub
        End If

        Dim Fired As Boolean
        ' Raising the flag makes the text assignment below fall into the loading branch of
        ' txtSubClsMinDist_TextChanged, which just clears that box's error instead of parsing it
        ' again.
        m_bDuringLoad = True

        Dim Value As Double = m_SubClsMinConf - tbSubClsMinDist.Value

        Fired = False
        If (Value < 0) Then
            Fired = True
            Value = 0
        End If

        If (Value > m_SubClsMinConf) Then
            Fired = True
            Value = m_SubClsMinConf
        End If

        m_SubClsMinDist = Value
        ' The track bar is repositioned only when clamping changed the value, so an in-range drag
        ' is left where the user put it.
        If Fired Then tbSubClsMinDist.Value = CInt(m_SubClsMinConf - m_SubClsMinDist)

        txtSubClsMinDist.Text = m_SubClsMinDist.ToString
        RaiseEvent SettingsChanged()

        m_bDuringLoad = False
    End Sub

    ''' <summary>
    ''' The distance must be a whole number between 0 and the current confidence. Text such as "7.5"
    ''' or letters fails Convert.ToInt32 and is reported with the same message as an out-of-range
    ''' value.
    ''' </summary>
    Private Sub txtSubClsMinDist_TextChanged(sender As Object, e As System.EventArgs) Handles txtSubClsMinDist.TextChanged
        If Not m_bDuringLoad Then
            ' Set so that moving the track bar below cannot run its scroll handler's logic again.
            m_bDuringLoad = True
            Try
                Dim bIsValid As Boolean = True
                Dim invalidMsg As String

                Dim fVal As Double = Convert.ToInt32(txtSubClsMinDist.Text)
                If fVal < 0 Then
                    bIsValid = False
                End If
                If fVal > m_SubClsMinConf Then
                    bIsValid = False
                End If
                If bIsValid Then
                    m_SubClsMinDist = fVal
                    tbSubClsMinDist.Value = CInt(m_SubClsMinConf - m_SubClsMinDist)
                    ErrorProvider1.SetError(txtSubClsMinDist, "")
                Else
                    invalidMsg = m_oResMgr.GetString("InvalidDistance")
                    ' The resource text receives 0 and the current confidence as its two format
                    ' arguments, giving the allowed range.
                    ErrorProvider1.SetError(txtSubClsMinDist, String.Format(invalidMsg, 0, m_SubClsMinConf))
                End If
            Catch ex As Exception
                Dim invalidMsg As String = m_oResMgr.GetString("InvalidDistance")
                ErrorProvider1.SetError(txtSubClsMinDist, String.Format(invalidMsg, 0, m_SubClsMinConf))
            End Try
            RaiseEvent SettingsChanged()
            m_bDuringLoad = False
        Else
            'do nothing while loading in progress
            ErrorProvider1.SetError(txtSubClsMinDist, "")
        End If
    End Sub

    ''' <summary>
    ''' Switching "all pages" changes which separation inputs are enabled and whether the odd
    ''' page-count rule applies.
    ''' </summary>
    Private Sub chkDocSep_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkDocSep.CheckedChanged
        If Not m_bDuringLoad Then
            UpdateControls()
            ValidateProperties()
            RaiseEvent SettingsChanged()
        End If
    End Sub

    Private Sub optDocSep_ValueChanged(sender As Object, e As System.EventArgs) Handles optDocSep.ValueChanged
        If Not m_bDuringLoad Then
            UpdateControls()
            ValidateProperties()
            RaiseEvent SettingsChanged()
        End If
    End Sub

    Private Sub nudFPL_ValueChanged(sender As Object, e As System.EventArgs) Handles nudDocSepFPL.ValueChanged
        If Not m_bDuringLoad Then
            ValidateProperties()
            RaiseEvent SettingsChanged()
        End If
    End Sub

    Private Sub cmbFirstPage_ValueChanged(sender As Object, e As System.EventArgs) Handles cmbDocSepFirstPage.ValueChanged
        If Not m_bDuringLoad Then
            RaiseEvent SettingsChanged()
        End If
    End Sub
    '**
    Private Sub ValidateProperties()
        ' Each rule either sets or clears its error marker, so calling this repeatedly keeps the
        ' markers in step with the current controls.
        If Me.chkSubClassification.Checked Then
            If Not chkValidClsResult.Checked Then
                'subclassification cannot be used with invalid classification result
                ErrorProvider1.SetError(chkSubClassification, m_oResMgr.GetString("NotValidClsAndSubtree"))
            Else
                ErrorProvider1.SetError(chkSubClassification, "")
            End If
        Else
            ErrorProvider1.SetError(chkSubClassification, "")
        End If
        ' Redirection and sub-classification are both flagged when the classification result is
        ' not marked valid.
        If CInt(cmbRedirect.Value) > 0 AndAlso Not chkValidClsResult.Checked Then
            'redirection cannot be used with invalid classification result
            ErrorProvider1.SetError(cmbRedirect, m_oResMgr.GetString("NotValidClsAndRedir"))
        Else
            ErrorProvider1.SetError(cmbRedirect, "")
        End If
        If m_Project.DocumentSeparationTwoSided Then
            ' With two-sided separation and fixed page length selected, an odd page count is
            ' flagged. For example, 3 Mod 2 = 1 raises the error, while 4 clears it.
            If Not chkDocSep.Checked AndAlso optDocSep.CheckedIndex = 0 AndAlso CInt(nudDocSepFPL.Value) Mod 2 = 1 Then
                ErrorProvider1.SetError(nudDocSepFPL, m_oResMgr.GetString("nudDocSepFPLError"))
            Else
                ErrorProvider1.SetError(nudDocSepFPL, "")
            End If
        End If
    End Sub
    '**
    Private Sub chkValidClsResult_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkValidClsResult.CheckedChanged
        If Not m_bDuringLoad Then
            ValidateProperties()
            RaiseEvent SettingsChanged()

            ' The advanced options are enabled only while the classification result is marked
            ' valid.
            If Not IsNothing(m_AdvancedOptions) Then
                m_AdvancedOptions.EnabledAll = chkValidClsResult.Checked
            End If
        End If
    End Sub
    '**
    Private Sub chkVisibleInKeyingModules_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkVisibleInKeyingModules.CheckedChanged
        If Not m_bDuringLoad Then
            RaiseEvent SettingsChanged()
        End If
    End Sub

    Private Sub cmbRedirect_ValueChanged(sender As Object, e As System.EventArgs) Handles cmbRedirect.ValueChanged
        If Not m_bDuringLoad Then
            ValidateProperties()
            RaiseEvent SettingsChanged()
        End If
    End Sub
    '**
    Private Sub chkSubClassification_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkSubClassification.CheckedChanged
        If Not m_bDuringLoad Then
            EnableTrackBars(chkSubClassification.Checked)
            ValidateProperties()
            RaiseEvent SettingsChanged()
        End If
    End Sub
    '**
    Private Sub UpdateControls()
        ' "All pages" disables the whole option group and both dependent inputs.
        lblDocSep.Enabled = Not chkDocSep.Checked
        optDocSep.Enabled = Not chkDocSep.Checked
        ' The fixed page count applies only to option 0, the first-page option.
        lblDocSepFPL.Enabled = Not chkDocSep.Checked And optDocSep.CheckedIndex = 0
        nudDocSepFPL.Enabled = Not chkDocSep.Checked And optDocSep.CheckedIndex = 0
        ' The first-page class combo applies to options 1 and 2, last page and single pages.
        lblDocSepFirstPage.Enabled = Not chkDocSep.Checked And Not optDocSep.CheckedIndex = 0
        cmbDocSepFirstPage.Enabled = Not chkDocSep.Checked And Not optDocSep.CheckedIndex = 0
    End Sub
    '**
    Private Sub btnOCR_Click(sender As System.Object, e As System.EventArgs) Handles btnOCR.Click
        ' The project-wide profile dialog can add, remove or rename profiles, so the combo is
        ' rebuilt afterwards.
        modInfo.pApplicationWindow.ShowRecogProfilesDialog()
        InitOcrProfilesCombo()
    End Sub
    '**
    Private Sub cmbOcrProfiles_SelectionChanged(sender As System.Object, e As System.EventArgs) Handles cmbOcrProfiles.SelectionChanged
        If m_bDuringLoad OrElse cmbOcrProfiles.SelectedItem Is Nothing Then Exit Sub
        ' The profile id is written to the class immediately, not in SaveChangesBackToProject. The
        ' default entry stores the DataValue of MpsDefaultRecogProfileNone.
        m_DocClass.PageRecogProfileId = CInt(cmbOcrProfiles.SelectedItem.DataValue)
        RaiseEvent SettingsChanged()
    End Sub

    '**
    Private Sub InitOcrProfilesCombo()
        Dim iProfileIndex As Integer
        Dim strProfileName As String
        Dim nInd As Integer
        Dim iResultSelectedIndex As Integer
        cmbOcrProfiles.Items.Clear()

        ' The first entry stands for "use the project default" and shows the default profile's
        ' current name in brackets.
        strProfileName = "<" & m_oResMgr.GetString("UseDefault") & "> (" & _
                         m_Project.RecogProfiles.ItemByID(m_Project.RecogProfiles.DefaultProfileIdPr).Name & ")"
        cmbOcrProfiles.Items.Add(MpsDefaultRecogProfile.MpsDefaultRecogProfileNone, strProfileName)

        ' The combo index of the next real profile. It starts at 1 because the default entry
        ' occupies index 0.
        nInd = 1

        For iProfileIndex = 0 To m_Project.RecogProfiles.Count - 1
            With m_Project.RecogProfiles.Item(iProfileIndex)
                ' Only DCO-import profiles are offered, so nInd counts listed entries, not
                ' collection positions. For example, profiles A (import), B (other) and C (import)
                ' give the items default, A, C, with C at index 2.
                If CInt(.Type) = MpsRecogType.MpsRecogTypeDcoImport Then
                    strProfileName = .Name
                    cmbOcrProfiles.Items.Add(.ID, strProfileName)

                    If m_DocClass.PageRecogProfileId = .ID Then
                        iResultSelectedIndex = nInd
                    End If
                    nInd += 1
                End If
            End With
        Next

        ' An id of -1 selects the default entry. An id that matches no listed profile leaves
        ' iResultSelectedIndex at its initial 0, which also selects the default entry.
        If m_DocClass.PageRecogProfileId = -1 Then
            cmbOcrProfiles.SelectedIndex = 0
        Else
            cmbOcrProfiles.SelectedIndex = iResultSelectedIndex
        End If

    End Sub
    '**
    Private Sub btnEditProfile_Click(sender As System.Object, e As System.EventArgs) Handles btnEditProfile.Click
        Dim profilePage As dlgPageRecogProfile = New dlgPageRecogProfile
        Dim newProfile As IMpsPageRecogProfile
        Dim editedProfile As IMpsPageRecogProfile

        ' Created once and kept in fields, so later clicks reuse the same registry and profile
        ' collection.
        If m_PageRecognizing Is Nothing Then
            m_PageRecognizing = New MpsPageRecognizing
        End If
        If m_PageRecogProfileRegistry Is Nothing Then
            m_PageRecogProfileRegistry = New MpsPageRecogProfileRegistry
        End If
        If m_Profiles Is Nothing Then
            m_Profiles = CType(m_Project.RecogProfiles, Galtarix.Cascade.Project.MpsRecogProfiles)
        End If

        ' With no class-specific profile (-1), the project default profile is the one edited.
        If m_DocClass.PageRecogProfileId = -1 Then
            editedProfile = CType(m_Profiles.ItemById(m_Profiles.DefaultProfileIdPr), IMpsPageRecogProfile)
        Else
            editedProfile = CType(m_Profiles.ItemById(m_DocClass.PageRecogProfileId), IMpsPageRecogProfile)
        End If

        ' The dialog is modal, so Modified and Profile are read only after the user closes it.
        profilePage.Init(m_PageRecogProfileRegistry, editedProfile, True, m_Profiles)
        profilePage.ShowDialog()

        If profilePage.Modified Then
            newProfile = CType(profilePage.Profile, IMpsPageRecogProfile)
            ' The edited copy takes over the original's name and id, so the class's
            ' PageRecogProfileId and any other reference by id still resolve after the
            ' replacement.
            newProfile.Name = editedProfile.Name
            newProfile.ID = editedProfile.ID

            ' The old profile is removed before the new one is appended, so the id appears only
            ' once in the collection.
            m_Profiles.RemoveById(editedProfile.ID)
            m_Profiles.Append(newProfile)

            ' Rebuilt so the combo shows the replaced profile and reselects it by its unchanged
            ' id.
            InitOcrProfilesCombo()
            RaiseEvent SettingsChanged()
        End If
        profilePage.Dispose()
    End Sub

    ''' <summary>
    ''' Only raises the notification. The chosen subtree class id is read from the combo when
    ''' SaveChanges is called.
    ''' </summary>
    Private Sub cmbSubtreeParentClass_SelectionChanged(sender As System.Object, e As EventArgs) Handles cmbSubtreeParentClass.SelectionChanged
        If Not m_bDuringLoad Then
            RaiseEvent SettingsChanged()
        End If
    End Sub
End Class
