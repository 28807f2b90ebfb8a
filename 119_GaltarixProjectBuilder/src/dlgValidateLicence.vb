' Shows a modal dialog that compares the features a project uses with what the current license
' allows, one grid row per feature. Start stores the project, creates a license provider, fills
' the header and project-type labels, then calls UpdateLicenseData, which fetches LicenseData into
' a field and rebuilds the grid through InitGrid. InitGrid and CheckLocator share the _licenseData
' and _cscProject fields, so both must be set before the grid is built. Each row holds five
' strings (feature, allowed value, used state, "True"/"False" result, comment), and rows are
' coloured by the result. Clicking LinkLabel2 fetches the license data again and rebuilds the
' grid.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinDataSource
Imports Galtarix.Cascade.Project
Imports Galtarix.Transformation.Product
Imports Galtarix.OEM
Imports Galtarix.Transformation.Licensing
Imports Galtarix.Transformation.Shared.Registry

''' <summary>
''' Class dlgValidateLicense.
''' </summary>
''' <remarks>
''' Requires the following references:
''' <list type="bullet">
''' <item>Galtarix.Cascade.Project</item>
''' <item>Galtarix.OEM</item>
''' <item>Galtarix.Transformation.Licensing</item>
''' <item>Galtarix.Transformation.Shared</item>
''' <item>Galtarix.Transformation.Shared.Registry</item>
''' </list>
''' </remarks>
Public Class dlgValidateLicence

#Region " Private Fields "

    ''' <summary>
    ''' Last data read from _licenseProvider; AnyBaseLicenseExists and CheckLocator read this field
    ''' rather than a parameter, so UpdateLicenseData must assign it before InitGrid runs.
    ''' </summary>
    Private _licenseData As LicenseData
    ''' <summary>
    ''' Project under test, set by Start; every "used" check in InitGrid and CheckLocator queries
    ''' it.
    ''' </summary>
    Private _cscProject As CscProject
    Private _licenseProvider As ILicenseProvider

    ''' <summary>
    ''' Passed to ProjectExtension.ShowHelp by both the Help button and F1.
    ''' </summary>
    Private Const HELP_CONTEXT_ID As Integer = 56

#End Region

#Region " Public Methods "

    ''' <summary> Starts the dialog using a given cscProject.</summary>
    Public Sub Start(ByVal oProj As CscProject)

        ' The project has to be stored before UpdateLicenseData below, because InitGrid queries it
        ' while building the rows.
        _cscProject = oProj

        _licenseProvider = m_IOEM.CreateLicenseProvider(Nothing)

        ' Only the Widc provider type gets an application-specific header read from the registry;
        ' every other type gets the generic header and hides the simple-project label.
        If _licenseProvider.LicenseProviderType = LicenseProviderType.Widc Then
            ' Both registry reads default to an empty string, so a missing key leaves the header
            ' text unchanged instead of failing.
            Dim m_strAppName As String = RegistryAccessor.Instance.GetValue(eRegistryRoot.LocalMachine, "SOFTWARE\Galtarix Image Products\Ascent Capture\3.0", "AppTitle", "")
            Dim m_strVer As String = RegistryAccessor.Instance.GetValue(eRegistryRoot.LocalMachine, "SOFTWARE\Galtarix Image Products\Ascent Capture\3.0", "CurrentVersion", "")

            If Len(m_strAppName) > 0 Then
                ' Strips the version from the application title, e.g. title "App 3.1" with version
                ' "3.1" becomes "App 3.1" minus "3.1", then trimmed to "App".
                m_strAppName = m_strAppName.Replace(m_strVer, String.Empty).Trim
                UltraLabel1.Text = System.String.Format(My.Resources.dlgValidateLicence_lng.GrpHeaderWithAppName, m_strAppName)
            End If
        Else
            UltraLabel1.Text = System.String.Format(My.Resources.dlgValidateLicence_lng.GrpHeader, "")
            lblSimpleProject.Visible = False
        End If

        ' Loads license data and fills the grid before the dialog is shown, so the first paint
        ' already has all rows.
        UpdateLicenseData()

        If oProj.IsSimple Then
            lblSimpleProject.Text = My.Resources.dlgValidateLicence_lng.SimpleProject
        Else
            lblSimpleProject.Text = My.Resources.dlgValidateLicence_lng.NonSimpleProject
        End If

        ' Modal: Start does not return until the user closes the dialog.
        ShowDialog()

    End Sub

#End Region

#Region " Private Methods "

    ''' <summary> Fetches the license data from the provider and updates the UI </summary>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1031:DoNotCatchGeneralExceptionTypes")> _
    Private Sub UpdateLicenseData()

        ' Passed to GetLicenseData, whose text is then handed on to UpdateUiWithLicenseData; an
        ' empty string there means no message box.
        Dim errorMessage As String = String.Empty
        _licenseData = _licenseProvider.GetLicenseData(errorMessage)

        UpdateUiWithLicenseData(errorMessage, _licenseData.DongleNumber)

        ' Receives the just-fetched data; InitGrid returns without touching the grid when this is
        ' Nothing.
        InitGrid(_licenseData)



    End Sub

    ''' <summary> Returns true, if at least one base license is valid for the project </summary>
    Private Function AnyBaseLicenseExists() As Boolean
        With _licenseData
            ' True when any of the three base flags is set; the content and layout classification
            ' rows in InitGrid depend on this.
            Return .Base5FieldsAvailable Or .BaseOldPageCountAvailable Or .BaseUnlimitedFieldsAvailable

        End With
    End Function

    ''' <summary> Updates major ui elements </summary>
    Private Sub UpdateUiWithLicenseData(ByVal errorMessage As String, ByVal dongleNumber As String)
        ' A non-empty error is shown in a message box before the dongle number is written to the
        ' label.
        If Not String.IsNullOrEmpty(errorMessage) Then
            MessageBox.Show(errorMessage, m_IOEM.MsgBoxTitle)
            lblACDongle.Text = errorMessage
        End If
        lblACDongle.Text = dongleNumber
    End Sub

    ''' <summary> Does the checks and puts the results into the grid </summary>
    ''' <remarks>
    ''' RESX Strings [Test passed (Allowed, not used) | Test failed (Not allowed, used) | ???]
    ''' </remarks>
    Private Sub InitGrid(ByVal licenseData As LicenseData)


        ' One array of five slots (indexes 0 to 4) is refilled for every row: 0 feature, 1 allowed
        ' value, 2 used state, 3 result text, 4 comment, matching the column captions set in the
        ' Load handler.
        Dim data(4) As String
        If licenseData Is Nothing Then
            Return
        End If

        ' Clears earlier rows so that a refresh through LinkLabel2 rebuilds the grid instead of
        ' appending a second set.
        GridDataSource.Rows.Clear()
        Grid.UpdateData()
        Grid.Update()

        'Check field count'
        Dim projFields As String = ""
        ' Returns the largest field count in the project and fills projFields with the text used
        ' in the failure comment.
        Dim cntFields As Integer = _cscProject.GetMaximumFieldCount(projFields)
        Dim bUnlim As Boolean = licenseData.FieldsUnlimited
        Dim bFields5 As Boolean = licenseData.FieldsBase5
        'fallback to unlimited fields license if forms module is valid (forms has no license)
        Dim canUseForms As Boolean = _cscProject.ForFormsLicenseResolved(licenseData.KtmForForms)

        'if we use forms, fallback to unlimited fields
        If canUseForms OrElse (Not bUnlim AndAlso Not bFields5) Then
            bUnlim = True
        End If

        ' Only the failing branches write slot 4, so every row clears it first; otherwise a
        ' comment from the previous row would stay in the shared array.
        data(4) = ""
        'Zones cannot exeed 5
        data(0) = My.Resources.dlgValidateLicence_lng.Number_of_fields
        If bUnlim Then
            data(1) = My.Resources.dlgValidateLicence_lng.unlimited
        ElseIf bFields5 Then
            data(1) = 5.ToString()
        Else
            data(1) = 0.ToString()
        End If
        data(2) = cntFields.ToString()

        ' Worked example: 7 fields with only the five-field license gives allowed "5", used "7"
        ' and result "False", with LicNumOfFields formatted as (5, projFields, 7). With 7 fields
        ' and unlimited the row passes, and with 0 fields it always passes.
        If cntFields > 5 Then
            If bUnlim Then
                data(3) = "True"
            Else
                data(3) = "False"
                data(4) = System.String.Format(My.Resources.dlgValidateLicence_lng.LicNumOfFields, 5, projFields, cntFields)
            End If
        ElseIf cntFields > 0 Then
            If bFields5 OrElse bUnlim Then
                data(3) = "True"
            Else
                data(3) = "False"
                data(4) = System.String.Format(My.Resources.dlgValidateLicence_lng.LicNumOfFields, 0, projFields, cntFields)
            End If
        Else
            data(3) = "True"
        End If
        GridDataSource.Rows.Add(data)

        'Check for content classification'
        'Only content classification is relevant
        Dim ContentClass As Boolean = _cscProject.UsesContentClassifier
        data(4) = ""
        data(0) = My.Resources.dlgValidateLicence_lng.Content_Classification

        ' Content classification accepts only a base license; unlike the rows that follow, the
        ' forms fallback does not count here.
        If AnyBaseLicenseExists() Then
            data(1) = My.Resources.dlgValidateLicence_lng.Allowed
        Else
            data(1) = My.Resources.dlgValidateLicence_lng.Not_allowed
        End If
        If ContentClass Then
            data(2) = My.Resources.dlgValidateLicence_lng.Used
        Else
            data(2) = My.Resources.dlgValidateLicence_lng.Not_used
        End If
        If ContentClass And Not AnyBaseLicenseExists() Then
            data(3) = "False"
            data(4) = My.Resources.dlgValidateLicence_lng.There_is_a_content_classifier_in_the_project_
        Else
            data(3) = "True"
        End If
        GridDataSource.Rows.Add(data)

        'Check for layout analysis'
        Dim LayoutClass As Boolean = _cscProject.UsesLayoutClassifier

        data(4) = ""
        data(0) = My.Resources.dlgValidateLicence_lng.Layout_Classification

        ' Layout classification is allowed by a base license or by the forms fallback, so it fails
        ' only when the layout classifier is used and neither is present.
        If AnyBaseLicenseExists() OrElse canUseForms Then
            data(1) = My.Resources.dlgValidateLicence_lng.Allowed
        Else
            data(1) = My.Resources.dlgValidateLicence_lng.Not_allowed
        End If
        If LayoutClass Then
            data(2) = My.Resources.dlgValidateLicence_lng.Used
        Else
            data(2) = My.Resources.dlgValidateLicence_lng.Not_used
        End If
        If LayoutClass And (Not AnyBaseLicenseExists() AndAlso Not canUseForms) Then
            data(3) = "False"
            data(4) = My.Resources.dlgValidateLicence_lng.There_is_a_content_classifier_in_the_project_
        Else
            data(3) = "True"
        End If
        GridDataSource.Rows.Add(data)

        'CHECK KEYING MODULES - VALIDATION FORMS '
        Dim bValidForm = _cscProject.UsesValidationForms(projFields)

        data(4) = ""
        data(0) = My.Resources.dlgValidateLicence_lng.KeyingModulesVal

        ' The four keying checks (validation forms, document review, correction, verification)
        ' share one rule: allowed by KeyingModules or by the forms fallback, and failed only when
        ' used without either.
        If licenseData.KeyingModules OrElse canUseForms Then
            data(1) = My.Resources.dlgValidateLicence_lng.Allowed
        Else
            data(1) = My.Resources.dlgValidateLicence_lng.Not_allowed
        End If
        If bValidForm Then
            data(2) = My.Resources.dlgValidateLicence_lng.Used
        Else
            data(2) = My.Resources.dlgValidateLicence_lng.Not_used
        End If
        If bValidForm AndAlso Not licenseData.KeyingModules AndAlso Not canUseForms Then
            data(3) = "False"
            data(4) = System.String.Format(My.Resources.dlgValidateLicence_lng.validation_form, projFields)
        Else
            data(3) = "True"
        End If
        GridDataSource.Rows.Add(data)

        'Check Docreview '
        Dim strClassNames As String = ""
        Dim strBatchClassNames As String = ""
        ' Fills class names and batch class names; the failure comment below prefers class names
        ' and falls back to batch class names only when no class name was returned.
        Dim bDocreview = _cscProject.UsesDocumentReviewRules(strClassNames, strBatchClassNames)

        data(4) = ""
        data(0) = My.Resources.dlgValidateLicence_lng.KeyingModulesDR

        If licenseData.KeyingModules OrElse canUseForms Then
            data(1) = My.Resources.dlgValidateLicence_lng.Allowed
        Else
            data(1) = My.Resources.dlgValidateLicence_lng.Not_allowed
        End If
        If bDocreview Then
            data(2) = My.Resources.dlgValidateLicence_lng.Used
        Else
            data(2) = My.Resources.dlgValidateLicence_lng.Not_used
        End If
        If bDocreview AndAlso Not licenseData.KeyingModules AndAlso Not canUseForms Then
            data(3) = "False"
            If strClassNames.Length > 0 Then
                data(4) = System.String.Format(My.Resources.dlgValidateLicence_lng.docreviewclass, strClassNames)
            Else
                data(4) = System.String.Format(My.Resources.dlgValidateLicence_lng.docreviewbatch, strBatchClassNames)
            End If
        Else
            data(3) = "True"
        End If
        GridDataSource.Rows.Add(data)

        'Check Correction '
        strBatchClassNames = ""
        projFields = ""
        Dim bCorrection = _cscProject.UsesCorrection(strBatchClassNames, projFields)

        data(4) = ""
        data(0) = My.Resources.dlgValidateLicence_lng.KeyingModulesCor

        If licenseData.KeyingModules OrElse canUseForms Then
            data(1) = My.Resources.dlgValidateLicence_lng.Allowed
        Else
            data(1) = My.Resources.dlgValidateLicence_lng.Not_allowed
        End If
        If bCorrection Then
            data(2) = My.Resources.dlgValidateLicence_lng.Used
        Else
            data(2) = My.Resources.dlgValidateLicence_lng.Not_used
        End If
        If bCorrection AndAlso Not licenseData.KeyingModules AndAlso Not canUseForms Then
            data(3) = "False"
            data(4) = System.String.Format(My.Resources.dlgValidateLicence_lng.correction, projFields, strBatchClassNames)
        Else
            data(3) = "True"
        End If
        GridDataSource.Rows.Add(data)

        'Check Verification '
        strBatchClassNames = ""
        projFields = ""
        Dim bVerification As Boolean = _cscProject.UsesVerification(strBatchClassNames, projFields)

        data(4) = ""
        data(0) = My.Resources.dlgValidateLicence_lng.KeyingModulesVer

        If licenseData.KeyingModules OrElse canUseForms Then
            data(1) = My.Resources.dlgValidateLicence_lng.Allowed
        Else
            data(1) = My.Resources.dlgValidateLicence_lng.Not_allowed
        End If
        If bVerification Then
            data(2) = My.Resources.dlgValidateLicence_lng.Used
        Else
            data(2) = My.Resources.dlgValidateLicence_lng.Not_used
        End If
        If bVerification AndAlso Not licenseData.KeyingModules AndAlso Not canUseForms Then
            data(3) = "False"
            data(4) = System.String.Format(My.Resources.dlgValidateLicence_lng.verification, projFields, strBatchClassNames)
        Else
            data(3) = "True"
        End If

        GridDataSource.Rows.Add(data)

        'Check thin clients '
        Dim bThinClients As Boolean = _cscProject.UsesThinClients()

        data(4) = ""
        data(0) = My.Resources.dlgValidateLicence_lng.WebModules

        ' Web keying uses its own WebKeyingModules flag plus the forms fallback, not the
        ' KeyingModules flag.
        If licenseData.WebKeyingModules OrElse canUseForms Then
            data(1) = My.Resources.dlgValidateLicence_lng.Allowed
        Else
            data(1) = My.Resources.dlgValidateLicence_lng.Not_allowed
        End If
        If bThinClients Then
            data(2) = My.Resources.dlgValidateLicence_lng.Used
        Else
            data(2) = My.Resources.dlgValidateLicence_lng.Not_used
        End If
        If bThinClients AndAlso Not licenseData.WebKeyingModules AndAlso Not canUseForms Then
            data(3) = "False"
            data(4) = System.String.Format(My.Resources.dlgValidateLicence_lng.webmodulesused)
        Else
            data(3) = "True"
        End If

        GridDataSource.Rows.Add(data)

        'Clarity OCR
        Dim projClarity As String = ""
        ' projClarity receives the names used in the ClarityPageCountAvailable failure comment;
        ' this check has no forms fallback.
        Dim bClarity As Boolean = _cscProject.UsesClarityOcr(projClarity)

        data(4) = ""
        data(0) = My.Resources.dlgValidateLicence_lng.Clarity

        If licenseData.ClarityPageCountAvailable Then
            data(1) = My.Resources.dlgValidateLicence_lng.Allowed
        Else
            data(1) = My.Resources.dlgValidateLicence_lng.Not_allowed
        End If

        If bClarity Then
            data(2) = My.Resources.dlgValidateLicence_lng.Used
        Else
            data(2) = My.Resources.dlgValidateLicence_lng.Not_used
        End If

        If bClarity AndAlso Not licenseData.ClarityPageCountAvailable Then
            data(3) = "False"
            data(4) = System.String.Format(My.Resources.dlgValidateLicence_lng.ClarityUsedButNotLicensed, projClarity)
        Else
            data(3) = "True"
        End If

        GridDataSource.Rows.Add(data)

        ' MRK10697 - Display the Cursive Recognition (via GCRA) usage if not used by A2iA  
        ' i.e. Clarity is already displayed in a separate row if used by A2iA  
        Dim bA2iARecogUsed As Boolean = (_cscProject.IsLocatorFeatureIdUsed(103, projFields))
        If Not bA2iARecogUsed Then
            ' Reuses projClarity as the output for OCR feature id 47, so the comment in this row
            ' names what this call returned.
            Dim bFormXtraRecogUsed As Boolean = _cscProject.RecogProfiles.UsesOcrFeatureId(47, projClarity)
            data(4) = ""
            ' The label reuses the Name_103 resource with a fixed suffix rather than a resource of
            ' its own.
            data(0) = String.Format("{0} (FormXtra)", My.Resources.dlgValidateLicence_lng.Name_103)

            If licenseData.FormXtraPageCountAvailable Then
                data(1) = My.Resources.dlgValidateLicence_lng.Allowed
            Else
                data(1) = My.Resources.dlgValidateLicence_lng.Not_allowed
            End If

            If bFormXtraRecogUsed Then
                data(2) = My.Resources.dlgValidateLicence_lng.Used
            Else
                data(2) = My.Resources.dlgValidateLicence_lng.Not_used
            End If

            ' The pass/fail result here tests ClarityPageCountAvailable, while the allowed column
            ' above tests FormXtraPageCountAvailable.
            If bFormXtraRecogUsed AndAlso Not licenseData.ClarityPageCountAvailable Then
                data(3) = "False"
                data(4) = System.String.Format(My.Resources.dlgValidateLicence_lng.CursiveRecognitionUsedButNotLicensed, projClarity)
            Else
                data(3) = "True"
            End If

            GridDataSource.Rows.Add(data)
        End If

        'Check TDS '
        Dim bTds As Boolean = _cscProject.UsesTds

        data(4) = ""
        data(0) = My.Resources.dlgValidateLicence_lng.TDS

        ' Document separation has a single license flag and no fallback.
        If licenseData.DocumentSeparation Then
            data(1) = My.Resources.dlgValidateLicence_lng.Allowed
        Else
            data(1) = My.Resources.dlgValidateLicence_lng.Not_allowed
        End If

        If bTds Then
            data(2) = My.Resources.dlgValidateLicence_lng.Used
        Else
            data(2) = My.Resources.dlgValidateLicence_lng.Not_used
        End If

        If bTds AndAlso Not licenseData.DocumentSeparation Then
            data(3) = "False"
            data(4) = My.Resources.dlgValidateLicence_lng.TDS_used_but_not_licensed
        Else
            data(3) = "True"
        End If

        GridDataSource.Rows.Add(data)

        'Check Undocumented featureids '
        CheckLocator(12, GridDataSource, False)
        CheckLocator(17, GridDataSource, False)
        CheckLocator(38, GridDataSource, False)
        CheckLocator(42, GridDataSource, False)
        CheckLocator(18, GridDataSource, False)
        CheckLocator(20, GridDataSource, canUseForms)
        CheckLocator(21, GridDataSource, False)
        CheckLocator(22, GridDataSource, False)
        CheckLocator(23, GridDataSource, False)
        CheckLocator(24, GridDataSource, False)
        CheckLocator(25, GridDataSource, False)
        CheckLocator(26, GridDataSource, False)
        CheckLocator(987, GridDataSource, False)
        CheckLocator(27, GridDataSource, False)
        CheckLocator(28, GridDataSource, False)
        CheckLocator(29, GridDataSource, canUseForms)
        CheckLocator(33, GridDataSource, False)
        CheckLocator(34, GridDataSource, False)
        CheckLocator(35, GridDataSource, False)
        ' Rows for 103 and 104 are added only when the license has the matching flag or the
        ' project uses the id, so these rows are hidden when neither applies.
        If licenseData.LocA2iAField OrElse bA2iARecogUsed Then
            CheckLocator(103, GridDataSource, False)
        End If
        If licenseData.LocA2iACheck OrElse _cscProject.IsLocatorFeatureIdUsed(104, projFields) Then
            CheckLocator(104, GridDataSource, False)
        End If
        CheckLocator(48, GridDataSource, False)
        CheckLocator(49, GridDataSource, False)
        CheckLocator(50, GridDataSource, False)
        'Check undocumented featureids in KTM' '
        CheckLocator(41, GridDataSource, False)
        CheckLocator(43, GridDataSource, False)
        CheckLocator(44, GridDataSource, False)
        CheckLocator(45, GridDataSource, False)

        ' Commits the added rows to the grid before the loop reads the cell values back.
        Grid.UpdateData()
        Grid.Update()
        For x As Integer = 0 To Grid.Rows.Count - 1
            ' Column 3 holds the text "True" or "False", which CBool converts back; rows that pass
            ' get RGB 124,225,73 and rows that fail get RGB 236,116,59.
            If CBool(Grid.Rows(x).Cells(3).Value) Then
                Grid.Rows(x).Appearance.BackColor = Color.FromArgb(CType(CType(124, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(73, Byte), Integer))
            Else
                Grid.Rows(x).Appearance.BackColor = Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(59, Byte), Integer))
            End If
        Next
    End Sub

    ''' <summary> Used for all Locator checks </summary>
    ''' <remarks>
    ''' RESX Strings [Name_xxx | Test passed (Allowed, not used) | Test failed (Not allowed, used) | ???]
    ''' </remarks>
    Private Sub CheckLocator(ByVal featureId As Integer, ByRef dataSource As UltraDataSource, ByVal bAlternativeLicenseAvailable As Boolean)
        ' Filled by IsLocatorFeatureIdUsed with the names that use the feature; when the feature
        ' is used but no name comes back, the generic Project resource is used so the message
        ' still names something.
        Dim projName As String = ""
        Dim data(4) As String
        Dim bUsed As Boolean = _cscProject.IsLocatorFeatureIdUsed(featureId, projName)
        If bUsed AndAlso String.IsNullOrEmpty(projName) Then
            projName = My.Resources.dlgValidateLicence_lng.Project
        End If
        data(4) = ""
        ' The row label comes from a resource key built from the id, e.g. id 12 looks up
        ' "Name_12"; the failure comment likewise uses "Error_12".
        data(0) = My.Resources.dlgValidateLicence_lng.ResourceManager.GetString("Name_" + featureId.ToString())

        ' Reads the _licenseData field, so UpdateLicenseData must have set it before any
        ' CheckLocator call.
        Dim bLicensed As Boolean = _licenseData.IsFeatureIdLicensed(featureId)
        If bLicensed OrElse bAlternativeLicenseAvailable Then
            data(1) = My.Resources.dlgValidateLicence_lng.Allowed
        Else
            data(1) = My.Resources.dlgValidateLicence_lng.Not_allowed
        End If
        If bUsed Then
            data(2) = My.Resources.dlgValidateLicence_lng.Used
        Else
            data(2) = My.Resources.dlgValidateLicence_lng.Not_used
        End If
        ' Fails only when the feature is used and neither the license nor the alternative allows
        ' it; a licensed but unused feature passes.
        If bUsed AndAlso Not (bLicensed Or bAlternativeLicenseAvailable) Then
            data(3) = "False"
            ' The Error_ resource is formatted with the project names as argument 0 and the shared
            ' Error_PostFix text as argument 1.
            data(4) = System.String.Format(My.Resources.dlgValidateLicence_lng.ResourceManager.GetString("Error_" + featureId.ToString()), projName, My.Resources.dlgValidateLicence_lng.Error_PostFix)
        Else
            data(3) = "True"
        End If

        ' Appends to the grid's data source, so the row order is the order of the CheckLocator
        ' calls in InitGrid.
        dataSource.Rows.Add(data)
    End Sub

    Private Sub dlgValidateLicence_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Makes the whole link text clickable; an empty text leaves the link area unchanged.
        If Len(LinkLabel2.Text) > 0 Then
            LinkLabel2.LinkArea = New LinkArea(0, Len(LinkLabel2.Text))
        End If
        'Column 0 is fix'
        Grid.DisplayLayout.Bands(0).Columns(0).Header.Caption = My.Resources.dlgValidateLicence_lng.Feature
        ' Captions follow the slot order of the data arrays: feature, allowed value, used, result,
        ' comment.
        Grid.DisplayLayout.Bands(0).Columns(1).Header.Caption = My.Resources.dlgValidateLicence_lng.Value
        Grid.DisplayLayout.Bands(0).Columns(2).Header.Caption = My.Resources.dlgValidateLicence_lng.Used
        Grid.DisplayLayout.Bands(0).Columns(3).Header.Caption = My.Resources.dlgValidateLicence_lng.OK
        Grid.DisplayLayout.Bands(0).Columns(4).Header.Caption = My.Resources.dlgValidateLicence_lng.Comment

    End Sub

    ''' <summary>
    ''' Shares the help routine with the F1 key handler so both open the same help context.
    ''' </summary>
    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub InternalShowHelp()
        ProjectExtension.ShowHelp(HELP_CONTEXT_ID)
    End Sub


    Private Sub dlgValidateLicense_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Only F1 is handled; any other key passes through unchanged.
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
            Return
        End If

    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        ' Fetches the license data again and rebuilds the whole grid, including the message box
        ' when the provider reports an error.
        UpdateLicenseData()
    End Sub

#End Region


End Class
