' Provides a modeless settings window for a locator definition of a trainable evaluator, which can
' also test that locator on a sample document. Start keeps the class, locator definition and
' viewer, restores the saved window size, initialises the subfield, test-result and test-bar
' controls and shows the form. SetDocNode then supplies the test document, using the node's XDoc
' representation or loading an .xdc file stored beside its TIFF, and shows the Test tab only when
' a viewer and a document are present. A test calls ExecuteInputLocators and then locates this
' locator alone, before showing its alternatives in the viewer. Subfield edits are written back
' into the definition and forwarded as events, and closing saves the definition and the window
' size.
Imports Galtarix.Cascade.ImageClassifier
Imports Galtarix.Cascade.Project
Imports Galtarix.Transformation
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Transformation.DocumentSet
Imports System.IO
Imports Galtarix.Transformation.Shared.Registry
Imports Galtarix.Shared

Public Class dlgTrainableEvaluator
    Implements ILocatorDialog


#Region "Member Variables"
    Private _locatorDef As CscLocatorDef
    Private _cscClass As CscClass
    Private _xDocument As CscXDocument
    Private _cscDocNode As CscDocNode
    Private _viewer As IDocumentViewer

    ''' <summary>
    ''' Prefix for the registry value names, so the size is stored as "LocTrainableEval.Height" and
    ''' "LocTrainableEval.Width".
    ''' </summary>
    Private Const REG_LOCNAME As String = "LocTrainableEval"
    Private Const HELP_CONTEXT_ID_SETTINGS As Integer = 1320

    Private Const KEY_TAB_GENERAL As String = "TAB_GENERAL"
    Private Const KEY_TAB_TEST As String = "TAB_TEST"
#End Region

#Region "Dialog Initialization"

    Public Sub Start(ByVal cscProject As CscProject, ByVal cscClass As CscClass, ByVal availableLocators As List(Of String),
                     ByVal cscLocatorDef As CscLocatorDef, ByVal documentViewer As IDocumentViewer,
                     ByVal extTrainingSet As Transformation.IDocumentSetReadOnly) Implements ILocatorDialog.Start

        _locatorDef = cscLocatorDef
        _cscClass = cscClass
        _viewer = documentViewer

        Me.Text = LocatorExt.PropertyDlgCaption(cscLocatorDef.LocatorMethod.DisplayName, cscLocatorDef.Name)
        Me.Icon = Icon.FromHandle(cscLocatorDef.LocatorMethod.DisplayIcon(True))

        ' The current height is the default, so the first run keeps the designer size; a stored
        ' value of 600 on a 500-pixel form resizes it to 600.
        Dim iRegValue As Integer = RegistryAccessor.Instance.GetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_LOCNAME & ".Height", Me.Height.ToString)
        If Me.Height <> iRegValue Then
            Me.Height = iRegValue
        End If

        Dim iRegValueWidth As Integer = RegistryAccessor.Instance.GetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_LOCNAME & ".Width", Me.Width.ToString)
        If Me.Width <> iRegValueWidth Then
            Me.Width = iRegValueWidth
        End If

        Me.CtlSubfields.Init(cscClass, cscLocatorDef)

        Me.CtlLocatorTest.Init()

        Me.testBar.Init(cscLocatorDef.Name)
        ' No document is set yet, so the Test tab depends only on the viewer here; Test itself
        ' does nothing until SetDocNode provides a document.
        EnableTestResults(_viewer IsNot Nothing)

        Me.Show()
    End Sub

    Public Sub SaveChanges() Implements ILocatorDialog.SaveChanges
        ' Reassign the locator configuration to update the locator def's parameters and subfields
        _locatorDef.AssignLocatorMethod(_locatorDef.LocatorMethod)
    End Sub

    Public Sub SetDocNode(ByVal oDocNode As CscDocNode, ByVal textEditable As Boolean) Implements ILocatorDialog.SetDocNode
        ' Cleared first so that a node without a usable representation never leaves the previous
        ' node's document in place for testing.
        _xDocument = Nothing
        _cscDocNode = oDocNode

        If Not _cscDocNode Is Nothing Then
            Dim oXDocNode = CType(_cscDocNode.GetRepresentation("XDoc"), CscXDocNode)
            If Not oXDocNode Is Nothing Then
                _xDocument = oXDocNode.XDoc
                EnableTestResults(_viewer IsNot Nothing)
            Else
                ' Fallback when no XDoc representation exists: for "scan.tif" the file "scan.xdc"
                ' is loaded.
                Dim oTiffRepresentation As CscTiffRepresentation = CType(_cscDocNode.GetRepresentation("Tiff"), CscTiffRepresentation)
                If Not oTiffRepresentation Is Nothing AndAlso Not oTiffRepresentation.FileName Is Nothing Then
                    _xDocument = New CscXDocument
                    Try
                        _xDocument.Load(System.IO.Path.ChangeExtension(oTiffRepresentation.FileName, "xdc"))
                        EnableTestResults(_viewer IsNot Nothing)
                    Catch ex As Exception
                        EnableTestResults(False)
                        _xDocument = Nothing
                    End Try
                End If
                ' Covers a missing TIFF representation or file name, where no load is attempted.
                If _xDocument Is Nothing Then EnableTestResults(False)
            End If
        Else
            EnableTestResults(False)
        End If

        ' Each new document starts in saved-threshold mode with no results, so results from the
        ' previous document are never shown against this one.
        testBar.SetTestExecutionMode(Locator.ILocatorDialog.eTestExecutionMode.savedThresholds)
        CtlLocatorTest.Clear()
    End Sub

    Private Sub EnableTestResults(ByVal enable As Boolean)
        testBar.EnableTest(enable)

        ' The selection moves to the first tab before the Test tab is hidden, so a hidden tab is
        ' never left selected.
        If enable = False AndAlso tabLocator.SelectedTab Is tabLocator.Tabs(KEY_TAB_TEST) Then
            tabLocator.Tabs(0).Selected = True
        End If

        tabLocator.Tabs(KEY_TAB_TEST).Visible = enable
    End Sub


    Private Sub Test(ByVal eTestMode As ILocatorDialog.eTestExecutionMode)
        If Not _xDocument Is Nothing Then
            Dim errorString As String = String.Empty
            ' An invalid definition shows the validator's message and stops before any locator
            ' runs or the cursor changes.
            If Not _locatorDef.LocatorMethod.ValidateDefinition(errorString) Then
                MessageBox.Show(errorString, modMain.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            Try
                Me.Cursor = Cursors.WaitCursor
                ' Execute Locators
                ExecuteInputLocators(eTestMode, _cscClass, _locatorDef, _xDocument)
                ' Locates only this locator's index on the document; the viewer is pointed at the
                ' same index, and the result is looked up by the definition's name.
                _cscClass.Locate(_xDocument, _locatorDef.Index)
                _viewer.CurrentLocatorIndex = _locatorDef.Index
                Me.CtlLocatorTest.DisplayAlternatives(_viewer, _locatorDef, _xDocument.Locators.ItemByName(_locatorDef.Name))

            Catch ee As Exception
                ' Reset here as well as in Finally so that the error dialog is not shown under a
                ' wait cursor.
                Me.Cursor = Cursors.Default
                dlgErrorMessage.ShowErrorEx(ee, Me, modMain.AppTitle, "")
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub
#End Region

#Region "Help-Handling"
    Private Sub InternalShowHelp()
        ' The Test tab uses help context 1002 and the General tab uses the settings context; any
        ' other tab key raises no help event.
        Select Case tabLocator.SelectedTab.Key
            Case KEY_TAB_GENERAL
                RaiseEvent ShowHelp(HELP_CONTEXT_ID_SETTINGS)
            Case KEY_TAB_TEST
                RaiseEvent ShowHelp(1002)
        End Select
    End Sub


    Private Sub dlgDalsanoGroupLocator_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If

    End Sub

#End Region


#Region "Test-Buttons"
    Private Sub testBar_CloseClicked() Handles testBar.CloseClicked
        Me.Close()
    End Sub

    Private Sub testBar_HelpClicked() Handles testBar.HelpClicked
        InternalShowHelp()
    End Sub

    Private Sub testBar_TestClicked(ByVal eMode As ILocatorDialog.eTestExecutionMode) Handles testBar.TestClicked
        Test(eMode)
        ' The Test tab is selected after every click, even when Test returned early because of a
        ' missing document or an invalid definition.
        tabLocator.SelectedTab = tabLocator.Tabs(KEY_TAB_TEST)
    End Sub

#End Region

#Region "Dialog-Handling"

#Region "Interface-Methods"

    Public Event DialogGotFocus() Implements ILocatorDialog.DialogGotFocus
    Public Event DialogLostFocus() Implements ILocatorDialog.DialogLostFocus
    Public Event Modified() Implements ILocatorDialog.Modified
    Public Event SubfieldsChanged(ByVal oldName As String, newName As String) Implements ILocatorDialog.SubfieldsChanged
    Public Event SubfieldDeleted(ByVal subFieldName As String) Implements ILocatorDialog.SubfieldDeleted
    Public Event ShowFormatter(formatterName As String) Implements ILocatorDialog.ShowFormatter
    Public Event ShowHelp(helpContext As Integer) Implements ILocatorDialog.ShowHelp

#End Region
#Region "Methods that pass keyboard focus back to the LET main window"
    Private Sub dlgDalsanoGroupLocator_DialogGotFocus() Handles Me.Activated
        RaiseEvent DialogGotFocus()
    End Sub

    Private Sub dlgDalsanoGroupLocator_DialogLostFocus() Handles Me.Deactivate
        RaiseEvent DialogLostFocus()
    End Sub
#End Region


    ''' <summary>
    ''' Closing always commits the definition and stores the current size for the next Start, then
    ''' flags the subfield control that the form is closing.
    ''' </summary>
    Private Sub dlgDalsanoGroupLocator_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        SaveChanges()
        RegistryAccessor.Instance.SetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_LOCNAME & ".Height", Me.Height.ToString)
        RegistryAccessor.Instance.SetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_LOCNAME & ".Width", Me.Width.ToString)
        CtlSubfields.FormClosing = True
    End Sub

    Private Sub dlgDalsanoGroupLocator_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' Tab captions come from localised resources rather than the designer text.
        tabLocator.Tabs(KEY_TAB_GENERAL).Text = My.Resources.dlgTrainableEvaluator_lng.TAB_GENERAL
        tabLocator.Tabs(KEY_TAB_TEST).Text = My.Resources.dlgTrainableEvaluator_lng.TAB_TEST
    End Sub

#End Region

#Region "Event-Handlers"

#Region "Subfields"
    Private Sub CtlSubfields_Modified() Handles CtlSubfields.Modified
        ' Reassigning the locator method updates the definition's parameters and subfields, as
        ' SaveChanges does, before listeners learn of the change.
        _locatorDef.AssignLocatorMethod(_locatorDef.LocatorMethod)
        RaiseEvent Modified()
    End Sub

    Private Sub CtlSubfields_SubfieldChanged(ByVal oldName As String, ByVal newName As String) Handles CtlSubfields.SubfieldChanged
        RaiseEvent SubfieldsChanged(oldName, newName)
    End Sub

    Private Sub CtlSubfields_SubfieldDeleted(ByVal subFieldName As String) Handles CtlSubfields.SubfieldDeleted
        RaiseEvent SubfieldDeleted(subFieldName)
    End Sub

#End Region

#End Region

End Class
