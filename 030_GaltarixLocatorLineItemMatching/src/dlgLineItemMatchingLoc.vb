' A Windows Forms dialog that edits a line item matching locator definition and lets the user test
' it on a document. Start stores the project, class, definition and viewer, restores the window
' size from the registry and fills the online learning tab while m_bDuringLoad silences the change
' handlers; its final Show raises Load, which initializes the settings, database and
' disambiguation child controls from those stored references. SetDocNode picks the document that
' Test runs the input locators and this locator on. Change handlers write control values into the
' shared locator method object and raise Modified; closing writes that object back to the
' definition and saves the window size.
Imports System.Runtime.InteropServices
Imports Galtarix.Cascade.LineItemMatchingLocator
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Transformation = Galtarix.Transformation
Imports Galtarix.Shared
Imports Galtarix.Transformation.Shared.Registry

'************************************************************************************************
' Project: LineItemMatching Locator
' Component: User Interface - Dialogs
' Classes: dlgLineItemMatchingLoc
'
' Purpose: Loc Definition dialog for Line Item Matching
'
'************************************************************************************************
Public Class dlgLineItemMatchingLoc
    Inherits System.Windows.Forms.Form
    Implements ILocatorDialog

#Region "Private members"
    ''' <summary>
    ''' Starts True so the CheckedChanged and ValueChanged handlers fired while
    ''' InitOnlineLearningTab fills the controls neither write back nor raise Modified; Start clears
    ''' it just before Show.
    ''' </summary>
    Private m_bDuringLoad As Boolean = True
    Private m_oLocatorDef As CscLocatorDef
    ''' <summary>
    ''' The definition's locator method instance, edited in place by every online learning handler
    ''' and handed back to the definition by SaveChanges.
    ''' </summary>
    Private m_oLIMLoc As CscLineItemMatchingLocator
    Private m_oClass As CscClass
    Private m_Locators As List(Of String)
    Private m_oProject As CscProject
    ''' <summary>
    ''' Result field from the last test run, looked up on the XDoc by this definition's name.
    ''' </summary>
    Private m_oField As Cascade.XDoc.CscXDocField
    ''' <summary>
    ''' Document used by Test; Nothing whenever SetDocNode found no usable document, in which case
    ''' Test returns False at once.
    ''' </summary>
    Private m_oXDoc As CscXDocument
    Private m_oDocNode As CscDocNode
    Private m_oViewer As IDocumentViewer
    ''' <summary>
    ''' Prefix for the registry value names, giving "LocLIMLoc.Height" and "LocLIMLoc.Width" under
    ''' the settings key.
    ''' </summary>
    Private Const REG_LOCNAME As String = "LocLIMLoc"

#End Region

#Region " Interface definition for ILocatorDialog "

    Public Event DialogGotFocus() Implements ILocatorDialog.DialogGotFocus

    Public Event DialogLostFocus() Implements ILocatorDialog.DialogLostFocus

    Public Event Modified() Implements ILocatorDialog.Modified

    Public Event SubfieldsChanged(ByVal OldName As String, ByVal NewName As String) Implements ILocatorDialog.SubfieldsChanged

    Public Event SubfieldDeleted(ByVal SubfieldName As String) Implements ILocatorDialog.SubfieldDeleted

    Public Event ShowFormatter(ByVal sFormatterName As String) Implements ILocatorDialog.ShowFormatter

    Public Event ShowHelp(ByVal nContextID As Integer) Implements ILocatorDialog.ShowHelp

#End Region

    ''' <summary>
    ''' Help context IDs chosen by InternalShowHelp from the key of the selected tab.
    ''' </summary>
    Private Const HELP_CONTEXT_ID_SETTINGS As Integer = 1370
    Private Const HELP_CONTEXT_ID_DATABASE As Integer = 1372
    Private Const HELP_CONTEXT_ID_OL As Integer = 1371
    Private Const HELP_CONTEXT_ID_TEST As Integer = 1375
    Private Const HELP_CONTEXT_ID_DISAMBIGUATION As Integer = 1376

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   Initializes the Locator dialog
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' <param name="oProj">Project</param>
    ''' <param name="oClass">Class</param>
    ''' <param name="oLocDef">LocatorDef</param>
    ''' <param name="oDocView">Current document set view control</param>
    ''' -----------------------------------------------------------------------------
    Public Sub Start(ByVal oProj As CscProject, ByVal oClass As CscClass, ByVal s As List(Of String), ByVal oLocDef As CscLocatorDef, _
    ByVal oDocView As IDocumentViewer, ByVal extTrainingSet As Transformation.IDocumentSetReadOnly) Implements ILocatorDialog.Start
        ' Any exception is shown in an error dialog; because Show is the last step, the form then
        ' stays hidden.
        Try

            m_bDuringLoad = True
            ' Init and store references
            m_oProject = oProj
            m_oLocatorDef = oLocDef
            ' Stored references must be set before Show, since the Load handler passes them to the
            ' child controls.
            m_oLIMLoc = oLocDef.LocatorMethod
            m_oClass = oClass
            m_Locators = s
            m_oViewer = oDocView

            ' Initialize property dialog icon and caption
            Me.Text = LocatorExt.PropertyDlgCaption(oLocDef.LocatorMethod.DisplayName, oLocDef.Name)
            ' The window icon is built from the native icon handle the locator method returns.
            Me.Icon = System.Drawing.Icon.FromHandle(oLocDef.LocatorMethod.DisplayIcon(True))

            ' Initialize dialog size from registry
            Dim iHeight As Integer = CInt(RegistryAccessor.Instance.GetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_LOCNAME & ".Height", "" & Me.Height))
            Dim iWidth As Integer = CInt(RegistryAccessor.Instance.GetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_LOCNAME & ".Width", "" & Me.Width))
            ' Size is only assigned when it differs, avoiding a needless resize.
            If Me.Height <> iHeight Then Me.Height = iHeight
            If Me.Width <> iWidth Then Me.Width = iWidth

            ' Hide result table (helps VS designer)
            CtlTable1.Clear()

            TestButtons1.Init(oLocDef.Name)

            ' The Test tab and test button are available only when a document viewer was supplied.
            EnableTestResults(Not m_oViewer Is Nothing)

            InitOnlineLearningTab()

            ' Cleared before Show so every later user edit is written through and reported as
            ' Modified.
            m_bDuringLoad = False
            Me.Show()

        Catch ex As Exception
            dlgErrorMessage.ShowErrorEx(ex, Me, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the locator method's online learning settings into the controls and applies the same
    ''' enable rules the checkbox handlers use; a NumericUpDown throws if a stored value lies
    ''' outside its range, which Start's handler reports.
    ''' </summary>
    Private Sub InitOnlineLearningTab()
        'Initialize controls on the online learning tab
        chkUseUnassistedTraining.Checked = m_oLIMLoc.UseUnassistedTraining
        chkUseModelFile.Checked = m_oLIMLoc.UseModelFile
        nudCacheSize.Value = CType(m_oLIMLoc.CacheSize, Decimal)
        nudCacheStepSize.Value = CType(m_oLIMLoc.CacheStepSize, Decimal)
        chkStopTrainingAfterMaxNumOfDocs.Checked = m_oLIMLoc.StopTrainingAfterMaxNumOfDocs
        nudMaximumNumberOfDocs.Value = CType(m_oLIMLoc.MaximumNumberOfDocs, Decimal)
        ' Maximum docs steps by the cache size, so with a cache size of 50 the arrows move 100 to
        ' 150; nudCacheSize_ValueChanged keeps this in step.
        nudMaximumNumberOfDocs.Increment = nudCacheSize.Value

        'Enable the UI related to online learning. They will also be disabled/enabled based on the value of the
        'Use Unassisted Training checkbox.
        lblCacheSize.Enabled = chkUseUnassistedTraining.Checked
        lblCacheStepSize.Enabled = chkUseUnassistedTraining.Checked
        chkStopTrainingAfterMaxNumOfDocs.Enabled = chkUseUnassistedTraining.Checked
        nudCacheSize.Enabled = chkUseUnassistedTraining.Checked
        nudCacheStepSize.Enabled = chkUseUnassistedTraining.Checked
        ' The document limit is editable only when unassisted training and the stop-after-maximum
        ' option are both checked.
        nudMaximumNumberOfDocs.Enabled = chkUseUnassistedTraining.Checked And chkStopTrainingAfterMaxNumOfDocs.Checked
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   Forces implementing all Mediator-Updates immediately.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Public Sub SaveChanges() Implements ILocatorDialog.SaveChanges
        ' Called from FormClosing on every close, so edits are kept whatever the dialog result.
        m_oLocatorDef.AssignLocatorMethod(m_oLIMLoc)
    End Sub

    ''' <summary>
    ''' Chooses the document that Test will run on: the XDoc representation of the node first,
    ''' otherwise an .xdc file stored beside the node's TIFF file.
    ''' </summary>
    Public Sub SetDocNode(ByVal oDocNode As CscDocNode, ByVal bTextEditable As Boolean) Implements ILocatorDialog.SetDocNode
        ' Reset first so a failed lookup leaves no document from the previous node behind.
        m_oXDoc = Nothing
        m_oDocNode = oDocNode

        ' First clear the results window to avoid confusion
        CtlTable1.Clear()

        If Not m_oDocNode Is Nothing Then

            'Always get a new XDoc copy from the repository or tiff
            ' First try getting XDoc directly from representation
            Dim oXDocRep As CscXDocNode = m_oDocNode.GetRepresentation("XDoc")
            If Not oXDocRep Is Nothing Then
                m_oXDoc = oXDocRep.XDoc
                EnableTestResults(Not m_oViewer Is Nothing)
            Else
                ' Try and grab the xdoc from the repository; NOT the representation as these may
                ' have changed. The user expects to Test from the last save
                Dim oRep As Cascade.ImageClassifier.CscTiffRepresentation = m_oDocNode.GetRepresentation("Tiff")
                If Not oRep Is Nothing AndAlso Not oRep.FileName Is Nothing Then
                    m_oXDoc = New CscXDocument
                    Try
                        ' Swaps the last three characters of the TIFF path for "xdc", so
                        ' "page1.tif" becomes "page1.xdc".
                        m_oXDoc.Load(Strings.Left(oRep.FileName, oRep.FileName.Length - 3) & "xdc")
                        EnableTestResults(Not m_oViewer Is Nothing)
                    Catch ex As Exception
                        ' A file that fails to load disables testing and clears the document, so
                        ' Test returns False.
                        EnableTestResults(False)
                        m_oXDoc = Nothing
                    End Try
                End If
            End If
        Else
            EnableTestResults(False)
        End If
        ' Change the Button text back
        TestButtons1.SetTestExecutionMode(ILocatorDialog.eTestExecutionMode.tmTestSelf)
    End Sub

    ''' <summary>
    ''' Shows or hides the Test tab together with the test button, moving the selection off that tab
    ''' before hiding it.
    ''' </summary>
    Private Sub EnableTestResults(ByVal bFlag As Boolean)
        TestButtons1.EnableTest(bFlag)
        If bFlag = False AndAlso tabLocator.SelectedTab Is tabLocator.Tabs.Item("TAB_TEST") Then
            ' The Test tab is about to be hidden, so the first tab in AddRange order, TAB_SETTINGS,
            ' is selected instead.
            tabLocator.Tabs(0).Selected = True
        End If
        tabLocator.Tabs.Item("TAB_TEST").Visible = bFlag
    End Sub

    'Returns True if the test was successsful
    Private Function Test(ByVal eTestMode As ILocatorDialog.eTestExecutionMode) As Boolean
        ' Checks run in order: a document exists, it carries representations, and the definition
        ' validates; each failing check returns False without running anything.
        If m_oXDoc Is Nothing Then Return False

        ' A document with no representations has no OCR text to locate on, so the user is warned
        ' instead.
        If m_oXDoc.Representations.Count = 0 Then
            MessageBox.Show(My.Resources.dlgLineItemMatchingLoc_lng.NoOCR, modMain.AppTitle, _
            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        Dim sError As String = String.Empty
        ' ValidateDefinition fills sError with the message shown when the definition is rejected.
        If Not m_oLocatorDef.LocatorMethod.ValidateDefinition(sError) Then
            MessageBox.Show(sError, modMain.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        Try
            Me.Cursor = Cursors.WaitCursor

            CtlTable1.Clear()

            'Turn on state information logging
            m_oLocatorDef.StateLogging = True

            ' PO number and vendor ID locators run first so their results are on the XDoc before
            ' the class runs the locator at this definition's index.
            ExecuteInputLocators(eTestMode, m_oClass, m_oLocatorDef, m_oXDoc, GetInputLocators())
            m_oClass.Locate(m_oXDoc, m_oLocatorDef.Index)

            If Not m_oXDoc Is Nothing Then
                m_oField = m_oXDoc.Locators.ItemByName(m_oLocatorDef.Name)

                ' The table control is told the locator's table model before displaying the found
                ' field.
                CtlTable1.SetTableModelName(m_oLIMLoc.TableModelName)
                CtlTable1.SetShowExtractionInfo(False)
                CtlTable1.Display(m_oViewer, m_oField, m_oProject)
            Else
                m_oField = Nothing
            End If

            Return True
        Catch ex As Exception
            ' The cursor is reset before the error dialog so it isn't shown under a wait cursor;
            ' Finally resets it again on every path.
            Me.Cursor = Cursors.Default
            dlgErrorMessage.ShowErrorEx(ex, Me, modMain.AppTitle, "")
            Return False
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Builds the input locator list, PO number first and vendor ID second, skipping names that
    ''' come back null or empty, so it holds zero, one or two names.
    ''' </summary>
    Private Function GetInputLocators() As Generic.List(Of String)
        Dim locNameList As New Generic.List(Of String)
        Dim ponumLocName As String = CheckLocatorName(GetLocatorName(m_oLIMLoc.PONumberLocatorName), m_oXDoc)
        If Not String.IsNullOrEmpty(ponumLocName) Then
            locNameList.Add(ponumLocName)
        End If
        Dim vendorIDLocName As String = CheckLocatorName(GetLocatorName(m_oLIMLoc.VendorIDLocatorName), m_oXDoc)
        If Not String.IsNullOrEmpty(vendorIDLocName) Then
            locNameList.Add(vendorIDLocName)
        End If
        Return locNameList
    End Function

    Private Sub InternalShowHelp()
        ' Tab keys without a case here raise no help event.
        Select Case tabLocator.SelectedTab.Key
            Case "TAB_SETTINGS" : RaiseEvent ShowHelp(HELP_CONTEXT_ID_SETTINGS)
            Case "TAB_DATABASE" : RaiseEvent ShowHelp(HELP_CONTEXT_ID_DATABASE)
            Case "TAB_OL" : RaiseEvent ShowHelp(HELP_CONTEXT_ID_OL)
            Case "TAB_TEST" : RaiseEvent ShowHelp(HELP_CONTEXT_ID_TEST)
            Case "TAB_DISAMBIGUATION" : RaiseEvent ShowHelp(HELP_CONTEXT_ID_DISAMBIGUATION)
        End Select
    End Sub

    ''' <summary>
    ''' F1 opens the help topic of the tab currently selected.
    ''' </summary>
    Private Sub dlgInvEval_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

    Private Sub TestButtons1_HelpClicked() Handles TestButtons1.HelpClicked
        InternalShowHelp()
    End Sub

    ''' <summary>
    ''' Database edits may change the table model, so the disambiguation control reloads its data
    ''' after Modified is raised.
    ''' </summary>
    Private Sub CtlDatabase1_Modified() Handles CtlDatabase1.Modified
        RaiseEvent Modified()
        'Load the data in case the table model has been changed
        CtlDisambiguate1.LoadData()
    End Sub

    Private Sub CtlGeneral1_Modified() Handles CtlGeneral1.Modified
        RaiseEvent Modified()
    End Sub

    Private Sub CtlGeneral1_ShowFormatter(ByVal sFormatterName As String) Handles CtlGeneral1.ShowFormatter
        RaiseEvent ShowFormatter(sFormatterName)
    End Sub

    ''' <summary>
    ''' A new table model in the settings tab rebuilds the database column mapping grid to match it.
    ''' </summary>
    Private Sub CtlGeneral1_TableModelChanged() Handles CtlGeneral1.TableModelChanged
        RaiseEvent Modified()
        CtlDatabase1.UpdateDBAddColMappingGrid()
    End Sub

    Private Sub CtlDisambiguate1_Modifed() Handles CtlDisambiguate1.Modified
        RaiseEvent Modified()
    End Sub

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Form activation and deactivation are forwarded to the host as the interface's focus events.
    ''' </summary>
    Private Sub dlgInvEval_DialogGotFocus() Handles Me.Activated
        RaiseEvent DialogGotFocus()
    End Sub

    Private Sub dlgInvEval_DialogLostFocus() Handles Me.Deactivate
        RaiseEvent DialogLostFocus()
    End Sub

    ''' <summary>
    ''' The disambiguation tab is saved before SaveChanges reassigns the locator method, and the
    ''' window size is stored as strings that Start reads back.
    ''' </summary>
    Private Sub dlgInvEval_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Save changes from the Disambiguate tab in the data structure
        CtlDisambiguate1.SaveData()

        ' Call SaveChanges independent of DialogResult
        SaveChanges()

        RegistryAccessor.Instance.SetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_LOCNAME & ".Height", "" & Me.Height)
        RegistryAccessor.Instance.SetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_LOCNAME & ".Width", "" & Me.Width)
    End Sub

    ''' <summary>
    ''' Runs on the first Show from Start, after the references have been stored, so the child
    ''' controls receive the current project, class and definition.
    ''' </summary>
    Private Sub dlgInvEval_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'Update tab captions on load to avoid Visual Designer changes
        tabLocator.Tabs("TAB_SETTINGS").Text = My.Resources.dlgLineItemMatchingLoc_lng.TAB_SETTINGS
        tabLocator.Tabs("TAB_DATABASE").Text = My.Resources.dlgLineItemMatchingLoc_lng.TAB_DATABASE
        tabLocator.Tabs("TAB_OL").Text = My.Resources.dlgLineItemMatchingLoc_lng.TAB_OL
        tabLocator.Tabs("TAB_TEST").Text = My.Resources.dlgLineItemMatchingLoc_lng.TAB_TEST
        CtlGeneral1.Init(m_oProject, m_oClass, m_oLocatorDef)
        CtlDatabase1.Init(m_oProject, m_oClass, m_oLocatorDef)
        CtlDisambiguate1.Init(m_oProject, m_oClass, m_oLocatorDef)
    End Sub

    Private Sub TestButtons1_CloseClicked() Handles TestButtons1.CloseClicked
        Me.Close()
    End Sub

    ''' <summary>
    ''' Switches to the Test tab only when the test ran through; a failed test stays on the current
    ''' tab.
    ''' </summary>
    Private Sub TestButtons1_TestClicked(ByVal eMode As ILocatorDialog.eTestExecutionMode) Handles TestButtons1.TestClicked
        If Test(eMode) Then
            tabLocator.SelectedTab = tabLocator.Tabs("TAB_TEST")
        End If
    End Sub

    Private Sub chkUseUnassistedTraining_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles chkUseUnassistedTraining.CheckedChanged
        ' Writes the flag to the locator method, then enables or disables the dependent controls
        ' by the same rule InitOnlineLearningTab applies.
        If Not m_bDuringLoad Then
            m_oLIMLoc.UseUnassistedTraining = chkUseUnassistedTraining.Checked
            lblCacheSize.Enabled = chkUseUnassistedTraining.Checked
            lblCacheStepSize.Enabled = chkUseUnassistedTraining.Checked
            chkStopTrainingAfterMaxNumOfDocs.Enabled = chkUseUnassistedTraining.Checked
            nudCacheSize.Enabled = chkUseUnassistedTraining.Checked
            nudCacheStepSize.Enabled = chkUseUnassistedTraining.Checked
            nudMaximumNumberOfDocs.Enabled = chkUseUnassistedTraining.Checked And chkStopTrainingAfterMaxNumOfDocs.Checked
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub chkStopTrainingAfterMaxNumOfDocs_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles chkStopTrainingAfterMaxNumOfDocs.CheckedChanged
        If Not m_bDuringLoad Then
            ' Only the document limit field depends on this option, and it also needs unassisted
            ' training checked.
            m_oLIMLoc.StopTrainingAfterMaxNumOfDocs = chkStopTrainingAfterMaxNumOfDocs.Checked
            nudMaximumNumberOfDocs.Enabled = chkUseUnassistedTraining.Checked And chkStopTrainingAfterMaxNumOfDocs.Checked
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub chkUseModelFile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles chkUseModelFile.CheckedChanged
        If Not m_bDuringLoad Then
            ' Ignored while loading so filling the controls doesn't report a change.
            m_oLIMLoc.UseModelFile = chkUseModelFile.Checked
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub nudCacheSize_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles nudCacheSize.ValueChanged
        If Not m_bDuringLoad Then
            ' The NumericUpDown Decimal value is converted to Integer for the locator method.
            m_oLIMLoc.CacheSize = CType(nudCacheSize.Value, Integer)
            ' Keeps the maximum docs step equal to the new cache size.
            nudMaximumNumberOfDocs.Increment = nudCacheSize.Value
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub nudCacheStepSize_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles nudCacheStepSize.ValueChanged
        If Not m_bDuringLoad Then
            ' Stores the cache step size and reports the change to the host.
            m_oLIMLoc.CacheStepSize = CType(nudCacheStepSize.Value, Integer)
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub nudMaximumNumberOfDocs_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles nudMaximumNumberOfDocs.ValueChanged
        If Not m_bDuringLoad Then
            ' Stores the document limit only after loading, so the initial fill doesn't raise
            ' Modified.
            m_oLIMLoc.MaximumNumberOfDocs = CType(nudMaximumNumberOfDocs.Value, Integer)
            RaiseEvent Modified()
        End If
    End Sub

End Class
