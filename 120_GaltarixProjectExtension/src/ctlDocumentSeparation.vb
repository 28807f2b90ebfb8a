' Provides the settings tab where a project's document separation is set: none, classic separation
' (DS) or ADS. ADS adds classification modes, a compatibility mode and import of trained models.
' Initialize fills the controls from the project while m_bDuringLoad is set, so the change
' handlers do not raise SettingsChanged, and Save writes the controls back. The mode radios and
' the compatibility checkbox all go through SetDsControlActivation, which enables the dependent
' controls and refreshes the dynamic-classifier warning. Browsing or pressing Import runs
' InternalImportProject, which locates the text, layout and separation model files, replaces the
' data\TDS folder next to the project file with them, and marks ADS as enabled.
Option Strict Off
Option Explicit On

Imports Galtarix.Cascade.Project
Imports Galtarix.OEM
Imports Galtarix.TransConf.Repository.Interface
Imports Galtarix.Transformation.Product
Imports Galtarix.Utils.ZIP
Imports System
Imports System.IO
Imports System.Linq
Imports System.Windows.Forms
Imports System.Xml

Public Class ctlDocumentSeparation
    Implements IProjectSettingsTabViewModel

    ''' <summary>
    ''' Raised for every user edit made after loading has finished.
    ''' </summary>
    Public Event SettingsChanged()

    ''' <summary>
    ''' Raised only after project content beyond plain settings changes: a successful model import,
    ''' deletion of the TDS settings template, or showing that template's properties.
    ''' </summary>
    Public Event SettingsChanged2()

    ''' <summary>
    ''' True when either DS or ADS is selected.
    ''' </summary>
    Public ReadOnly Property UseDocumentSeparation As Boolean
        Get
            Return Not rbNoDS.Checked
        End Get
    End Property

    Private m_Project As CscProject
    ''' <summary>
    ''' Starts True and is cleared only at the end of Initialize, so control events fired while the
    ''' controls are being filled raise no SettingsChanged.
    ''' </summary>
    Private m_bDuringLoad As Boolean = True
    ''' <summary>
    ''' Set when the user toggles the ADS radio or the compatibility checkbox, and cleared by a
    ''' successful import; Save uses it to decide whether ADSEnabled is overwritten in compatibility
    ''' mode.
    ''' </summary>
    Private m_bADSOptionChanged As Boolean = False
    Private m_ProjectType As ProjectType
    Private m_IOEM As IOEM_ProjectBuilder
    ''' <summary>
    ''' Supplied from outside through SetClassificationOnlineLearningIsActiveInServer; it is one of
    ''' the conditions for showing the dynamic-classifier warning.
    ''' </summary>
    Private m_classificationOnlineLearningIsActiveInServer As Boolean

    ''' <summary>
    ''' The fields must be assigned before InitControlsFromProject, which reads m_Project and
    ''' m_IOEM; the load flag brackets the control setup so its events count as loading rather than
    ''' edits.
    ''' </summary>
    Public Sub Initialize(project As CscProject, ioem As IOEM_ProjectBuilder, projectType As ProjectType) Implements IProjectSettingsTabViewModel.Initialize
        m_ProjectType = projectType
        m_Project = project
        m_IOEM = ioem
        m_bDuringLoad = True
        LocalizeControls()
        InitControlsFromProject()
        m_bDuringLoad = False
    End Sub

    Public Function AreChangesIrreversible() As Boolean Implements IProjectSettingsTabViewModel.AreChangesIrreversible
        Return False
    End Function

    Public Sub Save() Implements IProjectSettingsTabViewModel.Save
        SaveChangesBackToProject()
    End Sub

    ''' <summary>
    ''' Items 0 to 2 correspond to the three UnclassifiedPagesTreatment values, in the order that
    ''' InitControlsFromProject and SaveChangesBackToProject map them.
    ''' </summary>
    Private Sub LocalizeControls()
        optDocSepUnclass.ValueList.ValueListItems(0).DisplayText = ctlDocumentSeparation_lng.optDocSepUnclass0
        optDocSepUnclass.ValueList.ValueListItems(1).DisplayText = ctlDocumentSeparation_lng.optDocSepUnclass1
        optDocSepUnclass.ValueList.ValueListItems(2).DisplayText = ctlDocumentSeparation_lng.optDocSepUnclass2
    End Sub

    ''' <summary>
    ''' ActivateDocumentSeparation False selects no separation; True together with ADSEnabled
    ''' selects ADS, and True without ADSEnabled selects DS. Each Checked assignment fires the radio
    ''' handlers, which recompute control states.
    ''' </summary>
    Private Sub InitControlsFromProject()
        If m_Project.ActivateDocumentSeparation Then
            If m_Project.ADSEnabled Then
                rbNoDS.Checked = False
                rbADS.Checked = True
                rbDS.Checked = False
            Else
                rbNoDS.Checked = False
                rbADS.Checked = False
                rbDS.Checked = True
            End If
        Else
            rbNoDS.Checked = True
            rbADS.Checked = False
            rbDS.Checked = False
        End If
        ' Compatibility mode is the inverse of UseIntegratedTDS.
        cbCompatMode.Checked = Not m_Project.UseIntegratedTDS
        chkDocSepTwoSided.Checked = m_Project.DocumentSeparationTwoSided

        tbADSPath.Text = m_Project.ADSImportPath
        If (m_Project.ADSEnabled And tbADSPath.Text.Length > 0) Then
            btnImport.Enabled = True
        End If

        ' Recomputes the enabled state of every dependent control from the selected mode,
        ' including the Import button.
        SetDsControlActivation()

        ' A treatment value outside these three leaves the option set's current index unchanged.
        Select Case m_Project.UnclassifiedPagesTreatment
            Case CscUnclassifiedPagesTreatment.CSC_UCP_Automatic_Treatment
                optDocSepUnclass.CheckedIndex = 0
            Case CscUnclassifiedPagesTreatment.CSC_UCP_All_Unclassified
                optDocSepUnclass.CheckedIndex = 1
            Case CscUnclassifiedPagesTreatment.CSC_UCP_New_Document_With_Unclassified
                optDocSepUnclass.CheckedIndex = 2
        End Select

        Select Case m_Project.ADSClassificationMode
            Case CscADSClassificationMode.CSC_ADS_ClassificationMode_1
                rbClassificationMode1.Checked = True
            Case CscADSClassificationMode.CSC_ADS_ClassificationMode_2
                rbClassificationMode2.Checked = True
            Case CscADSClassificationMode.CSC_ADS_ClassificationMode_3
                rbClassificationMode3.Checked = True
        End Select

        ' Invoice projects show their separation settings but cannot change the mode.
        If m_Project.IsInvoiceProject Then
            grpDocSep.Enabled = False
            rbNoDS.Enabled = False
            rbDS.Enabled = False
            rbADS.Enabled = False
        End If

        ' Mode 1 requires compatibility mode. For example, a project with UseIntegratedTDS True
        ' and mode 1 shows mode 2 instead, and Save then stores mode 2.
        If (Not cbCompatMode.Checked And rbClassificationMode1.Checked) Then
            rbClassificationMode2.Checked = True
        End If

        If m_IOEM.IsTotalAgility Then
            AdjustControlsForBarracuda()
        End If
    End Sub

    ''' <summary>
    ''' The rbDS tooltip is always cleared. For a project type with value 0 nothing else changes;
    ''' otherwise compatibility mode is forced off and hidden together with mode 1 and the TDS
    ''' import panel. Unchecking the box fires cbCompatMode_CheckedChanged, which re-runs
    ''' SetDsControlActivation; when ADS is selected, that moves a checked mode 1 to mode 2.
    ''' </summary>
    Private Sub AdjustControlsForBarracuda()
        ToolTip1.SetToolTip(rbDS, String.Empty)
        If m_ProjectType = 0 Then Return
        cbCompatMode.Checked = False
        cbCompatMode.Visible = False
        rbClassificationMode1.Visible = False
        PanelImportTDS.Visible = False
    End Sub

    ''' <summary>
    ''' Stores the server flag and refreshes the warning at once, without waiting for a mode change.
    ''' </summary>
    Public Sub SetClassificationOnlineLearningIsActiveInServer(flag As Boolean)
        m_classificationOnlineLearningIsActiveInServer = flag
        SetWarningProviderForDynamicClassifiers()
    End Sub

    ''' <summary>
    ''' The warning appears only when all three hold: online learning is active on the server, the
    ''' configuration type is MasterConfigurationService, and DS or ADS is selected. Clearing it
    ''' first removes a stale warning when the user switches back to no separation.
    ''' </summary>
    Private Sub SetWarningProviderForDynamicClassifiers()
        DynamicClassifiersWarningProvider.Clear()
        If Not m_classificationOnlineLearningIsActiveInServer Then
            Return
        End If

        If ConfigurationProvider.GetConfigurationType() <> ConfigurationTypes.MasterConfigurationService Then
            Return
        End If

        If rbADS.Checked Then
            DynamicClassifiersWarningProvider.SetError(rbADS, ctlDocumentSeparation_lng.Warning_DynamicClassifiersCombinedWithDocumentSeparation)
        ElseIf rbDS.Checked Then
            DynamicClassifiersWarningProvider.SetError(rbDS, ctlDocumentSeparation_lng.Warning_DynamicClassifiersCombinedWithDocumentSeparation)
        End If
    End Sub

    ''' <summary>
    ''' No separation disables every dependent control. DS enables only the two-sided flag and the
    ''' unclassified-page options. ADS disables those and hands the rest to the ADS helpers. Every
    ''' mode change and compatibility toggle runs this method.
    ''' </summary>
    Private Sub SetDsControlActivation()
        If rbNoDS.Checked Then
            chkDocSepTwoSided.Enabled = False
            lblDocSepUnclass.Enabled = False
            optDocSepUnclass.Enabled = False
            lblModelImportPath.Enabled = False
            btnBrowseForModel.Enabled = False
            tbADSPath.Enabled = False
            btnImport.Enabled = False
            cbCompatMode.Enabled = False
            FlowLayoutPanelClsMode.Enabled = False
            btnTDSCfiProps.Enabled = False
            btnDelTDSCfi.Enabled = False
            lblTDSPageClassifier.Enabled = False
        ElseIf rbDS.Checked Then
            chkDocSepTwoSided.Enabled = True
            lblDocSepUnclass.Enabled = True
            optDocSepUnclass.Enabled = True
            lblModelImportPath.Enabled = False
            btnBrowseForModel.Enabled = False
            tbADSPath.Enabled = False
            btnImport.Enabled = False
            cbCompatMode.Enabled = False
            FlowLayoutPanelClsMode.Enabled = False
            btnTDSCfiProps.Enabled = False
            btnDelTDSCfi.Enabled = False
            lblTDSPageClassifier.Enabled = False
        ElseIf rbADS.Checked Then
            DisableOldDsControls()
            SetAdsModelImportControls()
            SetClassResultRadioButtons()
        End If
        SetWarningProviderForDynamicClassifiers()
    End Sub

    Private Sub DisableOldDsControls()
        chkDocSepTwoSided.Enabled = False
        lblDocSepUnclass.Enabled = False
        optDocSepUnclass.Enabled = False
    End Sub

    ''' <summary>
    ''' Applies the same rule as loading: mode 1 can be chosen only in compatibility mode, and a
    ''' checked mode 1 moves to mode 2 when compatibility is off.
    ''' </summary>
    Private Sub SetClassResultRadioButtons()
        cbCompatMode.Enabled = True
        rbClassificationMode1.Enabled = cbCompatMode.Checked
        If (Not cbCompatMode.Checked AndAlso rbClassificationMode1.Checked) Then
            rbClassificationMode2.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' With compatibility on, the folder-import controls are enabled and the TDS page classifier
    ''' controls are disabled; with it off, the reverse applies. The delete button also requires an
    ''' existing TDS settings template.
    ''' </summary>
    Private Sub SetAdsModelImportControls()
        'Activate ADS related controls
        FlowLayoutPanelClsMode.Enabled = True
        lblClsMode.Enabled = True
        tbADSPath.Enabled = cbCompatMode.Checked
        btnImport.Enabled = cbCompatMode.Checked
        btnBrowseForModel.Enabled = cbCompatMode.Checked
        lblModelImportPath.Enabled = cbCompatMode.Checked
        If cbCompatMode.Checked Then SetAdsPathTextBox()

        btnTDSCfiProps.Enabled = Not cbCompatMode.Checked
        'Already existing custom classification project is deleted when model is imported -> activate only for factory project
        btnDelTDSCfi.Enabled = Not (cbCompatMode.Checked Or (m_Project.GetTDSSettingsTemplate() Is Nothing))
        lblTDSPageClassifier.Enabled = Not cbCompatMode.Checked
    End Sub

    ''' <summary>
    ''' Import is possible only when a path has been entered.
    ''' </summary>
    Private Sub SetAdsPathTextBox()
        If tbADSPath.Text.Length > 0 Then
            btnImport.Enabled = True
            Exit Sub
        End If
        btnImport.Enabled = False
    End Sub

    ''' <summary>
    ''' UseIntegratedTDS is always written as the inverse of the compatibility box. DS clears
    ''' ADSEnabled. For ADS, the value is written only if the user toggled ADS or compatibility
    ''' since the last load or import, or if compatibility is off; otherwise the value set at load
    ''' or import is kept.
    ''' </summary>
    Private Sub SaveChangesBackToProject()
        If rbNoDS.Checked Then
            m_Project.ActivateDocumentSeparation = False
            m_Project.UseIntegratedTDS = Not cbCompatMode.Checked
            m_Project.ADSEnabled = False
        Else
            m_Project.ActivateDocumentSeparation = True
            m_Project.UseIntegratedTDS = Not cbCompatMode.Checked

            If rbDS.Checked Then
                m_Project.ADSEnabled = False
            Else
                If m_bADSOptionChanged Or Not cbCompatMode.Checked Then m_Project.ADSEnabled = rbADS.Checked
            End If
        End If
        ' The two-sided flag and the unclassified treatment are saved even when DS is not
        ' selected.
        m_Project.DocumentSeparationTwoSided = chkDocSepTwoSided.Checked
        Select Case optDocSepUnclass.CheckedIndex
            Case 0
                m_Project.UnclassifiedPagesTreatment = CscUnclassifiedPagesTreatment.CSC_UCP_Automatic_Treatment
            Case 1
                m_Project.UnclassifiedPagesTreatment = CscUnclassifiedPagesTreatment.CSC_UCP_All_Unclassified
            Case 2
                m_Project.UnclassifiedPagesTreatment = CscUnclassifiedPagesTreatment.CSC_UCP_New_Document_With_Unclassified
        End Select
        ' The checked radio decides the stored mode; if none is checked, the project keeps its
        ' previous mode.
        If rbClassificationMode1.Checked Then
            m_Project.ADSClassificationMode = CscADSClassificationMode.CSC_ADS_ClassificationMode_1
        End If
        If rbClassificationMode2.Checked Then
            m_Project.ADSClassificationMode = CscADSClassificationMode.CSC_ADS_ClassificationMode_2
        End If
        If rbClassificationMode3.Checked Then
            m_Project.ADSClassificationMode = CscADSClassificationMode.CSC_ADS_ClassificationMode_3
        End If
    End Sub

    ''' <summary>
    ''' Like the other option handlers, this one reports a change only after loading has finished.
    ''' </summary>
    Private Sub optDocSep_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDocSepUnclass.ValueChanged
        If (m_bDuringLoad = False) Then
            RaiseEvent SettingsChanged()
        End If
    End Sub

    Private Sub chkTwoSided_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkDocSepTwoSided.CheckedChanged
        If (m_bDuringLoad = False) Then
            RaiseEvent SettingsChanged()
        End If
    End Sub


    ''' <summary>
    ''' The siblings are unchecked explicitly so that exactly one of the three modes stays selected.
    ''' Unchecking them fires their own handlers, so SetDsControlActivation can run several times
    ''' for one click.
    ''' </summary>
    Private Sub rbNoDS_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbNoDS.CheckedChanged
        If rbNoDS.Checked Then
            rbDS.Checked = False
            rbADS.Checked = False
        End If
        SetDsControlActivation()
        If (m_bDuringLoad = False) Then
            RaiseEvent SettingsChanged()
        End If
    End Sub

    ''' <summary>
    ''' Also records the ADS toggle for SaveChangesBackToProject; this happens both when ADS is
    ''' selected and when it is deselected.
    ''' </summary>
    Private Sub rbADS_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbADS.CheckedChanged
        If rbADS.Checked Then
            rbNoDS.Checked = False
            rbDS.Checked = False
        End If
        SetDsControlActivation()
        If (m_bDuringLoad = False) Then
            RaiseEvent SettingsChanged()
            m_bADSOptionChanged = True
        End If
    End Sub

    Private Sub rbDS_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbDS.CheckedChanged
        If rbDS.Checked Then
            rbNoDS.Checked = False
            rbADS.Checked = False
        End If
        SetDsControlActivation()
        If (m_bDuringLoad = False) Then
            RaiseEvent SettingsChanged()
        End If
    End Sub


    Private Sub rbClassificationMode1_CheckedChanged(sender As Object, e As EventArgs) Handles rbClassificationMode1.CheckedChanged
        If (m_bDuringLoad = False) Then
            RaiseEvent SettingsChanged()
        End If
    End Sub

    Private Sub rbClassificationMode2_CheckedChanged(sender As Object, e As EventArgs) Handles rbClassificationMode2.CheckedChanged
        If (m_bDuringLoad = False) Then
            RaiseEvent SettingsChanged()
        End If
    End Sub


    Private Sub rbClassificationMode3_CheckedChanged(sender As Object, e As EventArgs) Handles rbClassificationMode3.CheckedChanged
        If (m_bDuringLoad = False) Then
            RaiseEvent SettingsChanged()
        End If
    End Sub

    ''' <summary>
    ''' Nothing happens when the dialog is cancelled or the same folder is chosen again. The text
    ''' box is updated only after a successful import, and that update in turn writes ADSImportPath
    ''' through tbADSPath_TextChanged.
    ''' </summary>
    Private Sub btnBrowseForModel_Click(sender As Object, e As EventArgs) Handles btnBrowseForModel.Click
        Dim OldPath As String
        Dim NewPath As String
        OldPath = tbADSPath.Text
        NewPath = BrowseForFolder(tbADSPath.Text)
        If (Len(NewPath) > 0 AndAlso NewPath <> OldPath) Then
            NewPath = SearchForResourcePath(NewPath)
            If InternalImportProject(NewPath) Then
                tbADSPath.Text = NewPath
                btnImport.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' For a chosen folder F, returns F\Resources when that subfolder exists, and F otherwise.
    ''' </summary>
    Private Function SearchForResourcePath(NewPath As String) As String
        Dim SearchPath As String
        SearchPath = NewPath + "\Resources"
        If Directory.Exists(SearchPath) Then
            Return SearchPath
        Else
            Return NewPath
        End If
    End Function

    ''' <summary>
    ''' Writes the path straight into the project rather than waiting for Save, and in compatibility
    ''' mode re-evaluates whether Import is possible.
    ''' </summary>
    Private Sub tbADSPath_TextChanged(sender As Object, e As EventArgs) Handles tbADSPath.TextChanged
        m_Project.ADSImportPath = tbADSPath.Text
        If cbCompatMode.Checked Then SetAdsPathTextBox()
        If (m_bDuringLoad = False) Then
            RaiseEvent SettingsChanged()
        End If
    End Sub

    ''' <summary>
    ''' Returns an empty string on cancel, which the caller treats as no selection.
    ''' </summary>
    Private Function BrowseForFolder(StartPath As String) As String
        If StartPath.Length > 0 Then FolderBrowserDialog1.SelectedPath = StartPath
        If FolderBrowserDialog1.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            Return FolderBrowserDialog1.SelectedPath
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' The result is not checked; InternalImportProject reports failures through its own message
    ''' boxes.
    ''' </summary>
    Private Sub btnImport_Click(sender As Object, e As EventArgs) Handles btnImport.Click
        InternalImportProject(tbADSPath.Text)
    End Sub

    ''' <summary>
    ''' Target folders are derived from the project file's directory D: D\data\ADS and D\data\TDS.
    ''' All model files are located before anything is deleted, so a missing or ambiguous model
    ''' aborts without touching the existing data. Returns True only after every file has been
    ''' copied or extracted and the project flags are updated.
    ''' </summary>
    Private Function InternalImportProject(strImportPath As String) As Boolean
        Dim SrcPath As String
        Dim ADSPath As String
        Dim TDSPath As String
        Dim OldClassCount As Integer

        Dim strTextModelFilePath As String
        Dim strLayoutModelFilePath As String

        Dim strDocSepPath As String

        Dim NewClassCount As Integer

        SrcPath = strImportPath
        Dim oFi As New System.IO.FileInfo(m_Project.FileName)
        Dim DefaultDataPath = oFi.DirectoryName + "\data"
        ADSPath = DefaultDataPath + "\ADS"
        TDSPath = DefaultDataPath + "\TDS"


        OldClassCount = m_Project.ClassCount

        ' DoEvents lets the wait cursor paint before the blocking file work starts.
        Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()
        Try
            Dim bCancelImport As Boolean = False

            strTextModelFilePath = FindTextClsModel(SrcPath, bCancelImport)
            ' Exit Function returns False, the default value of a Boolean function result; the
            ' search method has already shown its message.
            If bCancelImport Then
                Cursor = Cursors.Default
                Exit Function
            End If
            strLayoutModelFilePath = FindLayoutClsModel(SrcPath, bCancelImport)
            If bCancelImport Then
                Cursor = Cursors.Default
                Exit Function
            End If
            ' The text and layout classifiers are each optional, but at least one of them must be
            ' present.
            If strTextModelFilePath.Length = 0 And strLayoutModelFilePath.Length = 0 Then
                Cursor = Cursors.Default
                MsgBox(ctlDocumentSeparation_lng.ADSNoClsModelFile, MsgBoxStyle.Exclamation, modMain.MsgBoxTitle)
                Return False
            End If

            strDocSepPath = FindDocSepModel(SrcPath)
            If strDocSepPath.Length = 0 Then
                Cursor = Cursors.Default
                Return False
            End If

            ' A failure to delete the ADS folder is ignored, while a failure to delete the TDS
            ' folder goes to the outer Catch and aborts the import.
            If Directory.Exists(ADSPath) Then
                Try
                    Directory.Delete(ADSPath, True)
                Catch ex As Exception
                End Try
            End If
            If Directory.Exists(TDSPath) Then
                Directory.Delete(TDSPath, True)
            End If

            If Not Directory.Exists(DefaultDataPath) Then
                Directory.CreateDirectory(DefaultDataPath)
            End If
            If Not Directory.Exists(TDSPath) Then
                Directory.CreateDirectory(TDSPath)
            End If

            ' Both classifiers and the separation model all end up in the freshly recreated TDS
            ' folder.
            If strTextModelFilePath.Length > 0 Then
                InternalImportTextClsModel(strTextModelFilePath, TDSPath)
            End If
            If (strLayoutModelFilePath.Length > 0) Then
                InternalImportLayoutClsModel(strLayoutModelFilePath, TDSPath)
            End If
            InternalImportDocSepModel(strDocSepPath, TDSPath)

            ' A successful import enables ADS and resets the toggle flag, so Save keeps ADSEnabled
            ' True in compatibility mode.
            m_Project.UseIntegratedTDS = Not cbCompatMode.Checked
            m_Project.ADSEnabled = True
            m_bADSOptionChanged = False

            NewClassCount = m_Project.ClassCount

            Cursor = Cursors.Default
            ' For example, 5 classes before the import and 7 after selects the message that
            ' mentions imported classes.
            If OldClassCount <> NewClassCount Then
                MsgBox(ctlDocumentSeparation_lng.ADSProjectImportedWithClasses, vbOKOnly, modMain.MsgBoxTitle)
            Else
                MsgBox(ctlDocumentSeparation_lng.ADSProjectImported, vbOKOnly, modMain.MsgBoxTitle)
            End If
            RaiseEvent SettingsChanged2()

        Catch ex As Exception
            Cursor = Cursors.Default
            MsgBox(ctlDocumentSeparation_lng.ADSErrorImport & ": " & ex.Message, MsgBoxStyle.Exclamation, modMain.MsgBoxTitle)
            Return False
        End Try

        Return True
    End Function

    Private Sub InternalImportTextClsModel(strTextClsModelImportPath As String, TargetPath As String)
        Dim targetFilePath As String = String.Empty
        Dim extension As String = Path.GetExtension(strTextClsModelImportPath)
        ' The extension check ignores case. Files ending in anything other than .mod or .afc
        ' are skipped silently. An .afc file is extracted as an archive like the
        ' layout model.
        If extension.Equals(".mod", StringComparison.OrdinalIgnoreCase) Then
            targetFilePath = TargetPath + "\TextClassifier.mod"
            ' File.Copy is called without overwrite; this works because the caller has just
            ' recreated the target folder empty.
            File.Copy(strTextClsModelImportPath, targetFilePath)
        ElseIf extension.Equals(".afc", StringComparison.OrdinalIgnoreCase) Then
            InternalImportLayoutClsModel(strTextClsModelImportPath, TargetPath)
        End If
    End Sub

    Private Sub InternalImportDocSepModel(strDocSepModelImportPath As String, TargetPath As String)
        ' The archive is disposed in Finally even if extraction throws; the exception still
        ' reaches InternalImportProject's handler.
        Dim zip As ZipFile = New ZipFile(strDocSepModelImportPath)
        Try
            zip.ExtractAll(TargetPath, True)
        Finally
            zip.Dispose()
        End Try
    End Sub

    Private Sub InternalImportLayoutClsModel(strLayoutClsModelImportPath As String, TargetPath As String)
        ' Also used for .afc text classifier models.
        Dim zip As ZipFile = New ZipFile(strLayoutClsModelImportPath)
        Try
            zip.ExtractAll(TargetPath, True)
        Finally
            zip.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Prefers the file named in the .rcf configuration; otherwise it requires exactly one .mod or
    ''' .afc file directly in the folder. Finding none returns an empty string without cancelling,
    ''' since the text model is optional. Finding two, such as a.mod and b.afc, or a missing folder,
    ''' shows a message and sets bCancelImport.
    ''' </summary>
    Private Function FindTextClsModel(SrcPath As String, ByRef bCancelImport As Boolean) As String
        Dim oDi As DirectoryInfo
        Dim oFi As FileInfo = Nothing

        oDi = New DirectoryInfo(SrcPath)
        If oDi.Exists = False Then
            MsgBox(String.Format(ctlDocumentSeparation_lng.ADSImportPathMissing, SrcPath), MsgBoxStyle.Exclamation, modMain.MsgBoxTitle)
            bCancelImport = True
            Return ""
        End If

        oFi = GetFileToImport(oDi, "/RecognitionConfiguration/LastBuildTextClassifierModel")
        If oFi Is Nothing Then
            Dim TxtFi = GetFiles(oDi.FullName, "*.mod|*.afc", SearchOption.TopDirectoryOnly)
            If TxtFi.Length = 0 Then
                bCancelImport = False
                Return ""
            End If
            If TxtFi.Length > 1 Then
                MsgBox(ctlDocumentSeparation_lng.ADSTooManyTxtModelFiles, MsgBoxStyle.Exclamation, modMain.MsgBoxTitle)
                bCancelImport = True
                Return ""
            End If
            oFi = New FileInfo(TxtFi(0))
        End If
        ' Assigning to the function name sets the returned path.
        FindTextClsModel = oFi.FullName
        bCancelImport = False
    End Function

    ''' <summary>
    ''' Takes only template existence into account, not compatibility mode as
    ''' SetAdsModelImportControls does.
    ''' </summary>
    Private Sub UpdateButtonStates()
        btnDelTDSCfi.Enabled = (m_Project.GetTDSSettingsTemplate() IsNot Nothing)
    End Sub

    ''' <summary>
    ''' Follows the same rules as FindTextClsModel, using the image classifier node and the single
    ''' *.iic fallback.
    ''' </summary>
    Private Function FindLayoutClsModel(SrcPath As String, ByRef bCancelImport As Boolean) As String
        Dim fis() As FileInfo
        Dim oDi As DirectoryInfo
        Dim oFi As FileInfo = Nothing

        oDi = New DirectoryInfo(SrcPath)
        If oDi.Exists = False Then
            MsgBox(String.Format(ctlDocumentSeparation_lng.ADSImportPathMissing, SrcPath), MsgBoxStyle.Exclamation, modMain.MsgBoxTitle)
            bCancelImport = True
            Return ""
        End If

        oFi = GetFileToImport(oDi, "/RecognitionConfiguration/LastBuildImageClassifierModel")
        If oFi Is Nothing Then
            fis = oDi.GetFiles("*.iic")
            If fis.Length = 0 Then
                bCancelImport = False
                Return ""
            End If
            If fis.Length > 1 Then
                MsgBox(ctlDocumentSeparation_lng.ADSTooManyImgModelFiles, MsgBoxStyle.Exclamation, modMain.MsgBoxTitle)
                bCancelImport = True
                Return ""
            End If
            oFi = fis(0)
        End If
        FindLayoutClsModel = oFi.FullName
        bCancelImport = False
    End Function

    ''' <summary>
    ''' Has no cancel flag: every failure shows a message and returns an empty string, which the
    ''' caller treats as abort. Unlike the classifiers, a missing separation model is always an
    ''' error.
    ''' </summary>
    Private Function FindDocSepModel(SrcPath As String) As String
        Dim fis() As FileInfo
        Dim oDi As DirectoryInfo
        Dim oFi As FileInfo = Nothing

        oDi = New DirectoryInfo(SrcPath)
        If oDi.Exists = False Then
            MsgBox(String.Format(ctlDocumentSeparation_lng.ADSImportPathMissing, SrcPath), MsgBoxStyle.Exclamation, modMain.MsgBoxTitle)
            Return ""
        End If

        oFi = GetFileToImport(oDi, "/RecognitionConfiguration/LastBuildTDSModel")

        If oFi Is Nothing Then
            fis = oDi.GetFiles("*.ads")
            If fis.Length = 0 Then
                MsgBox(ctlDocumentSeparation_lng.ADSNoDSModelFile, MsgBoxStyle.Exclamation, modMain.MsgBoxTitle)
                Return ""
            End If
            If fis.Length > 1 Then
                MsgBox(ctlDocumentSeparation_lng.ADSTooManyDSModelFiles, MsgBoxStyle.Exclamation, modMain.MsgBoxTitle)
                Return ""
            End If
            oFi = fis(0)
        End If
        FindDocSepModel = oFi.FullName

    End Function

    ''' <summary>
    ''' Looks in the parent of the model folder for exactly one .rcf file, reads the node at the
    ''' given XPath, and uses its text as a file pattern inside the model folder. When
    ''' SearchForResourcePath picked F\Resources, that parent is F. It returns a file only for
    ''' exactly one match; any other outcome or an exception returns Nothing, so callers fall back
    ''' to searching by extension.
    ''' </summary>
    Private Function GetFileToImport(oDirInfo As DirectoryInfo, nodeName As String) As FileInfo
        Dim rcfs() As FileInfo
        Dim fis() As FileInfo
        Dim oXmlDoc As XmlDocument
        Dim oNode As XmlNode

        Try
            If Not oDirInfo.Parent Is Nothing Then
                rcfs = oDirInfo.Parent.GetFiles("*.rcf")
                If rcfs.Length = 1 Then
                    oXmlDoc = New XmlDocument
                    ' With no resolver, loading the XML does not fetch external resources.
                    oXmlDoc.XmlResolver = Nothing
                    oXmlDoc.Load(rcfs(0).FullName)
                    oNode = oXmlDoc.SelectSingleNode(nodeName)
                    If Not oNode Is Nothing Then
                        fis = oDirInfo.GetFiles(oNode.InnerText)
                        If fis.Length = 1 Then
                            Return fis(0)
                        End If
                    End If
                End If
            End If
            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Splits the filter on "|" and concatenates one Directory.GetFiles result per pattern; for
    ''' example, "*.mod|*.afc" runs two searches.
    ''' </summary>
    Private Function GetFiles(sourceFolder As String, filters As String, searchOption As System.IO.SearchOption) As String()
        Return filters.Split(New [Char]() {"|"}).SelectMany(Function(filter) System.IO.Directory.GetFiles(sourceFolder, filter, searchOption)).ToArray()
    End Function


    ''' <summary>
    ''' Re-evaluates the enabled controls, and marks the ADS option as changed so Save writes
    ''' ADSEnabled.
    ''' </summary>
    Private Sub cbCompatMode_CheckedChanged(sender As Object, e As EventArgs) Handles cbCompatMode.CheckedChanged
        SetDsControlActivation()
        If (m_bDuringLoad = False) Then
            RaiseEvent SettingsChanged()
            m_bADSOptionChanged = True
        End If

    End Sub

    ''' <summary>
    ''' Both events are raised only if a template actually existed. After a Yes, the button is
    ''' disabled and focus moves to the ADS radio either way.
    ''' </summary>
    Private Sub UltraButton6_Click(sender As Object, e As EventArgs) Handles btnDelTDSCfi.Click
        If MsgBox(ctlDocumentSeparation_lng.ReallyResetTDSPageClassifier, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, modMain.MsgBoxTitle) = MsgBoxResult.Yes Then
            If m_Project.GetTDSSettingsTemplate Is Nothing = False Then
                m_Project.DeleteTDSSettingsTemplate()
                RaiseEvent SettingsChanged()
                RaiseEvent SettingsChanged2()
            End If
            rbADS.Focus()
            btnDelTDSCfi.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Creates the template on first use so its properties can be shown, then raises both events
    ''' unconditionally and refreshes the delete button, which now has a template to delete.
    ''' </summary>
    Private Sub UltraButton5_Click(sender As Object, e As EventArgs) Handles btnTDSCfiProps.Click
        Dim elem As ICscView
        elem = m_Project.GetTDSSettingsTemplate()
        If elem Is Nothing Then
            m_Project.CreateTDSSettingsTemplate()
            elem = m_Project.GetTDSSettingsTemplate()
        End If
        m_Project.DisplayViewProperties(Nothing, elem)
        RaiseEvent SettingsChanged()
        RaiseEvent SettingsChanged2()

        UpdateButtonStates()
    End Sub
End Class
