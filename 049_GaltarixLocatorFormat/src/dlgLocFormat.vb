' Hosts the editor for a format locator definition and lets the user try it on the current
' document. Start must run first: it stores the locator definition, class and viewer, restores the
' saved window size, hands the definition to each tab's child control, selects a starting tab,
' shows the form and highlights the locator. SetDocNode then attaches a document, and Test and the
' tab handlers read that document. Change events from the child controls are passed on as
' Modified. Closing asks for confirmation when evaluation settings have changed, and FormClosing
' writes the window size back to the registry.
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Shared
Imports Galtarix.Cascade.ImageClassifier
Imports Galtarix.Cascade

Partial Public Class dlgLocFormat
  Implements ILocatorDialog

  ''' <summary>
  ''' While True, SelectedTabChanging cancels every tab switch; it starts False.
  ''' </summary>
  Private m_bAltDown As Boolean = False

  ''' <summary>
  ''' Blocks the switch before it happens by cancelling the event, so SelectedTabChanged never runs
  ''' for it.
  ''' </summary>
  Private Sub tabFormatLoc_SelectedTabChanging(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangingEventArgs) Handles tabFormatLoc.SelectedTabChanging

    ' Thanks to Infratistics forum post #3673
    ' http://www.infragistics.com/community/forums/f/windows-client-legacy/103638/preventing-tabctrl-from-changing-tabs-after-a-notification-has-shown-up/412833#412833

    If m_bAltDown Then e.Cancel = True

  End Sub

#Region "Members"
  ''' <summary>
  ''' Set by Start and read by nearly every other method, so Start must run before SetDocNode, Test
  ''' or any tab handler.
  ''' </summary>
  Private _locatorDef As CscLocatorDef
  ''' <summary>
  ''' Document under test; Nothing when no document node is set or its .xdc file failed to load, and
  ''' Test, DoHighlight and the test tab then do nothing.
  ''' </summary>
  Private _xDocument As Galtarix.Cascade.XDoc.CscXDocument
  ''' <summary>
  ''' Class whose Locate runs this locator in Test.
  ''' </summary>
  Private _cscClass As CscClass
  Private _cscDocNode As CscDocNode
  ''' <summary>
  ''' May be Nothing; then the regions and test result tabs stay hidden.
  ''' </summary>
  Private _viewer As IDocumentViewer

#End Region

#Region "Constants"
  ''' <summary>
  ''' Help context ids that InternalShowHelp raises for the selected tab.
  ''' </summary>
  Private Const HELP_CONTEXT_ID_GENERAL As Integer = 1191
  Private Const HELP_CONTEXT_ID_FORMATS As Integer = 1104
  Private Const HELP_CONTEXT_ID_EVALUATIONSETTINGS As Integer = 1105

  ''' <summary>
  ''' Tab positions in tabFormatLoc, used as indexes for captions, selection, visibility and help.
  ''' </summary>
  Private Const TAB_GENERAL = 0
  Private Const TAB_FORMATS = 1
  Private Const TAB_EVALUATIONSETTINGS As Integer = 2
  Private Const TAB_REGION As Integer = 3
  Private Const TAB_TEST As Integer = 4

Private Const REG_LOCNAME As String = "LocFormatLoc"
#End Region

#Region "EVENTS"
  Public Event DialogLostFocus() Implements ILocatorDialog.DialogLostFocus
  Public Event DialogGotFocus() Implements ILocatorDialog.DialogGotFocus
  Public Event Modified() Implements ILocatorDialog.Modified
  Public Event SubfieldsChanged(ByVal oldSubfieldName As String, ByVal newSubfieldName As String) Implements ILocatorDialog.SubfieldsChanged
  Public Event SubfieldDeleted(ByVal locatorName As String) Implements ILocatorDialog.SubfieldDeleted
  Public Event ShowFormatter(ByVal formatterName As String) Implements ILocatorDialog.ShowFormatter
  Public Event ShowHelp(ByVal helpTopic As Integer) Implements ILocatorDialog.ShowHelp
#End Region

#Region " Windows Form Designer generated code "

  ''' <summary>
  ''' LocalizeControls runs after InitializeComponent because it writes captions on tabs that
  ''' InitializeComponent creates.
  ''' </summary>
  Public Sub New()
    MyBase.New()

    'This call is required by the Windows Form Designer.
    InitializeComponent()

          LocalizeControls()
  End Sub

#End Region

#Region "ILocatorDialog implementation"
  Public Sub SaveChanges() Implements ILocatorDialog.SaveChanges
    ' Nothing to do here
  End Sub

  ''' <summary>
  ''' Order matters: the viewer is stored before the regions control, evaluation control and tab
  ''' visibility use it, and DoHighlight runs only after Show.
  ''' </summary>
  Public Sub Start(ByVal oProj As CscProject, ByVal oClass As CscClass, ByVal s As List(Of String), ByVal oLocDef As CscLocatorDef, ByVal oDocView As IDocumentViewer, extTrainingSet As Transformation.IDocumentSetReadOnly) Implements ILocatorDialog.Start
    CtlLocatorTest1.Clear(oLocDef)
    _locatorDef = oLocDef
      Me.TestBar.Init(_locatorDef.Name)
    Me.Text = LocatorExt.PropertyDlgCaption(_locatorDef.LocatorMethod.DisplayName, _locatorDef.Name)
    Me.Icon = System.Drawing.Icon.FromHandle(_locatorDef.LocatorMethod.DisplayIcon(True))
    _cscClass = oClass

    SetViewer(oDocView)

    ' Form size

    Dim h As Integer = CInt(Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.GetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS,"LocFormatLoc.Height", Me.Height.ToString))
    Dim w As Integer = CInt(Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.GetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS,"LocFormatLoc.Width", Me.Width.ToString))

    If (Me.Height <> h) Then
      Me.Height = h
    End If

    If (Me.Width <> w) Then
      Me.Width = w
    End If

    ' Regions and test results depend on a viewer, so both tabs are hidden without one.
    CtlLocatorRegions1.Init(_viewer, _locatorDef.LocatorRegions)
    EnableRegions(_viewer IsNot Nothing)
    EnableTestResults(_viewer IsNot Nothing)

    CtlLocFormatDef1.Init(oProj, oLocDef)

    TabGeneral.Init(oClass, s, oLocDef)
    CtlLocEvalDef1.Init(oProj, oLocDef)
    CtlLocEvalDef1.SetViewer(_viewer)

    ' A locator that supports input locators opens on evaluation settings, any other on formats;
    ' EnableTestResults makes the same choice.
    If TestBar.GetSupportInputLocator() Then
      tabFormatLoc.Tabs(TAB_EVALUATIONSETTINGS).Selected = True
    Else
      tabFormatLoc.Tabs(TAB_FORMATS).Selected = True
    End If

    Me.Show()
    DoHighlight()

  End Sub

  ''' <summary>
  ''' The XDoc representation is preferred; otherwise an .xdc file with the same path as the TIFF is
  ''' loaded, e.g. "scan.tif" becomes "scan.xdc". Test results are shown only when a document is
  ''' available and a viewer exists.
  ''' </summary>
  Public Sub SetDocNode(ByVal oDocNode As CscDocNode, ByVal bTextEditable As Boolean) Implements ILocatorDialog.SetDocNode

    ' Cleared first so that a document from an earlier node is never tested against this one.
    _xDocument = Nothing

    _cscDocNode = oDocNode

    CtlLocatorTest1.Clear(_locatorDef)
    Dim oRep As CscXDocNode
    If _cscDocNode IsNot Nothing Then
      oRep = _cscDocNode.GetRepresentation("XDoc")
      If oRep IsNot Nothing Then
        _xDocument = oRep.XDoc

        CtlLocEvalDef1.SetXDoc(_xDocument)
        EnableTestResults(_viewer IsNot Nothing)
      Else
        Dim oTiffRep As CscTiffRepresentation = _cscDocNode.GetRepresentation("Tiff")
        If oTiffRep IsNot Nothing Then
          If oTiffRep.FileName IsNot Nothing Then
            _xDocument = New Galtarix.Cascade.XDoc.CscXDocument
            Try
              _xDocument.Load(System.IO.Path.ChangeExtension(oTiffRep.FileName, "xdc"))
              CtlLocEvalDef1.SetXDoc(_xDocument)
              EnableTestResults(_viewer IsNot Nothing)
            Catch ex As Exception
              EnableTestResults(False)
              _xDocument = Nothing
            End Try

          End If
        End If
        ' Covers the cases of no TIFF representation or a TIFF without a file name.
        If _xDocument Is Nothing Then EnableTestResults(False)
      End If
    Else
      EnableTestResults(False)
    End If

    ' Every new document resets the test bar to activeTraining mode.
    Me.TestBar.SetTestExecutionMode(ILocatorDialog.eTestExecutionMode.activeTraining)

  End Sub
#End Region

#Region "Private Methods"
  ''' <summary>
  ''' Child controls are disposed here before the base class finishes closing.
  ''' </summary>
  Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
    TabGeneral.Dispose()
    CtlLocEvalDef1.Dispose()
    CtlLocFormatDef1.Dispose()
    CtlLocatorRegions1.Dispose()
    CtlLocatorTest1.Dispose()
    MyBase.OnClosed(e)
  End Sub

  Private Sub EnableRegions(ByVal bFlag As Boolean)
    Me.tabFormatLoc.Tabs(TAB_REGION).Visible = bFlag
  End Sub

  ''' <summary>
  ''' Shows or hides the test result tab and enables the test bar to match.
  ''' </summary>
  Private Sub EnableTestResults(ByVal bFlag As Boolean)
    Me.TestBar.EnableTest(bFlag)

    'Use this to avoid flicker
    If Not bFlag AndAlso tabFormatLoc.SelectedTab Is tabFormatLoc.Tabs(TAB_TEST) Then
      ' The selection moves off the test tab before it is hidden, to the same default tab that
      ' Start picks.
      If TestBar.GetSupportInputLocator() Then
        tabFormatLoc.Tabs(TAB_EVALUATIONSETTINGS).Selected = True
      Else
        tabFormatLoc.Tabs(TAB_FORMATS).Selected = True
      End If
    End If
    Me.tabFormatLoc.Tabs(TAB_TEST).Visible = bFlag

  End Sub

  Private Sub LocalizeControls()
    Me.tabFormatLoc.Tabs(TAB_GENERAL).Text = My.Resources.dlgLocFormat_lng.TabGeneral
    Me.tabFormatLoc.Tabs(TAB_FORMATS).Text = My.Resources.dlgLocFormat_lng.TabFormats
    Me.tabFormatLoc.Tabs(TAB_EVALUATIONSETTINGS).Text = My.Resources.dlgLocFormat_lng.TabEvaluationSettings
    Me.tabFormatLoc.Tabs(TAB_REGION).Text = My.Resources.dlgLocFormat_lng.TabRegions
    Me.tabFormatLoc.Tabs(TAB_TEST).Text = My.Resources.dlgLocFormat_lng.TabTestResults

  End Sub

  Private Sub SetViewer(ByVal oViewer As IDocumentViewer)
    _viewer = oViewer
  End Sub

  ''' <summary>
  ''' Runs the input locators, then locates only this locator's index, points the viewer at it and
  ''' lists its alternatives. Without a document nothing happens; an error is shown in a dialog, and
  ''' Finally restores the cursor either way.
  ''' </summary>
  Private Sub Test(ByVal testMode As ILocatorDialog.eTestExecutionMode)
    If _xDocument Is Nothing Then Return
    Try
      Cursor = Cursors.WaitCursor
      Testing.ExecuteInputLocators(testMode, _cscClass, _locatorDef, _xDocument)
      _cscClass.Locate(_xDocument, _locatorDef.Index)
      _viewer.CurrentLocatorIndex = _locatorDef.Index
      _viewer.HighlightKeywords = True
      CtlLocatorTest1.DisplayAlternatives(_viewer, _locatorDef, _xDocument.Locators.ItemByName(_locatorDef.Name))
    Catch ex As System.Exception
      Cursor = Cursors.Default
      dlgErrorMessage.ShowErrorEx(ex, Me, AppTitle, "")
    Finally
      Cursor = Cursors.Default
    End Try
  End Sub

  ''' <summary>
  ''' Highlights only when a viewer, a document and a result for this locator all exist.
  ''' </summary>
  Private Sub DoHighlight()
    If _viewer IsNot Nothing Then
      If _xDocument IsNot Nothing Then
        If _xDocument.Locators.Exists(_locatorDef.Name) Then
          _viewer.HighlightMode = eHighlightMode.alternativeLocator
          _viewer.CurrentLocatorIndex = CType(_xDocument.Locators.ItemByName(_locatorDef.Name), Galtarix.Cascade.XDoc.ICscXDocField).Index
          _viewer.DisplayXDocPage(-1, False)
        End If
      End If
    End If
  End Sub


  Private Sub dlgLocFormat_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    RaiseEvent DialogGotFocus()
  End Sub

  Private Sub dlgLocFormat_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
    RaiseEvent DialogLostFocus()
  End Sub

  ''' <summary>
  ''' With unsaved evaluation changes, any answer but Yes cancels the close and hands that answer
  ''' back as DialogResult. Otherwise the form is hidden and its tabs are removed one at a time with
  ''' a refresh before OK is set.
  ''' </summary>
  Private Sub dlgLocFormat_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
    If CtlLocEvalDef1.Changed Then
      Dim response As DialogResult = MessageBox.Show(My.Resources.dlgLocFormat_lng.reallyClose_Keyword, AppTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
      If response <> Windows.Forms.DialogResult.Yes Then
        e.Cancel = True
        DialogResult = response
        Return
      End If
    End If

    Visible = False
    While Me.tabFormatLoc.Tabs.Count > 0
      Me.tabFormatLoc.Tabs.RemoveAt(0)
      Me.Refresh()
    End While
    DialogResult = Windows.Forms.DialogResult.OK

  End Sub

  ''' <summary>
  ''' Keeps at most one of the regions and evaluation controls active. OwnerTabActive is True only
  ''' while the evaluation tab is selected.
  ''' </summary>
  Private Sub tabFormatLoc_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tabFormatLoc.SelectedTabChanged
    ' SelectedTab is Nothing once Closing has removed every tab.
    If Me.tabFormatLoc.SelectedTab Is Nothing Then Exit Sub
    CtlLocEvalDef1.OwnerTabActive = False
    Select Case Me.tabFormatLoc.SelectedTab.Index
      Case TAB_REGION
        CtlLocEvalDef1.Deactivate()
        CtlLocatorRegions1.Activate()
      Case TAB_EVALUATIONSETTINGS
        CtlLocatorRegions1.Deactivate()
        CtlLocEvalDef1.Activate()
        CtlLocEvalDef1.OwnerTabActive = True
      Case TAB_FORMATS
        CtlLocFormatDef1.Activate()
        CtlLocEvalDef1.Deactivate()
        CtlLocatorRegions1.Deactivate()
      ' Covers the general and test tabs; the alternatives are shown again if the document already
      ' has a result for this locator.
      Case Else
        CtlLocEvalDef1.Deactivate()
        CtlLocatorRegions1.Deactivate()
        If _xDocument Is Nothing Then Exit Sub
        If _xDocument.Locators.Exists(_locatorDef.Name) Then
          CtlLocatorTest1.DisplayAlternatives(_viewer, _locatorDef, _xDocument.Locators.ItemByName(_locatorDef.Name))
        End If
    End Select

  End Sub

  Private Sub TestBar_CloseClicked() Handles TestBar.CloseClicked
    Close()
  End Sub

  ''' <summary>
  ''' Unsaved evaluation changes need a Yes before the test runs; after the test the test tab is
  ''' selected to show its results.
  ''' </summary>
  Private Sub TestBar_TestClicked(ByVal eMode As ILocatorDialog.eTestExecutionMode) Handles TestBar.TestClicked
    If CtlLocEvalDef1.Changed Then
      Dim response As DialogResult = MessageBox.Show(My.Resources.dlgLocFormat_lng.reallyTest_Keyword, AppTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
      If response <> Windows.Forms.DialogResult.Yes Then
        Exit Sub
      End If
    End If

    Test(eMode)
    Me.tabFormatLoc.SelectedTab = tabFormatLoc.Tabs(TAB_TEST)
  End Sub

  Private Sub TestBar_HelpClicked() Handles TestBar.HelpClicked
    InternalShowHelp()
  End Sub

''' <summary>
''' Writes the size under the same keys that Start reads.
''' </summary>
Private Sub dlgLocFormat_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
  Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.SetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, "LocFormatLoc.Height", Me.Height.ToString)
  Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.SetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, "LocFormatLoc.Width", Me.Width.ToString)
End Sub

  Private Sub dlgLocFormat_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    If e.KeyCode = Keys.F1 Then
      InternalShowHelp()
    End If
  End Sub

  ''' <summary>
  ''' The formats tab and input locator support are opposites: for example, flagEnable False
  ''' disables the formats tab, turns input locator support on and resets the mode to
  ''' activeTraining.
  ''' </summary>
  Private Sub TabGeneral_EnableTabFormatDefs(ByVal flagEnable As Boolean) Handles TabGeneral.EnableTabFormatDefs
      tabFormatLoc.Tabs(TAB_FORMATS).Enabled = flagEnable
      Dim bSupportInputLocator = Not flagEnable

      Me.TestBar.SetSupportInputLocator(bSupportInputLocator)
      If bSupportInputLocator Then
          TestBar.SetTestExecutionMode(ILocatorDialog.eTestExecutionMode.activeTraining)
      End If
  End Sub

  ''' <summary>
  ''' The region, evaluation, format and general controls all report changes through the single
  ''' Modified event.
  ''' </summary>
  Private Sub CtlLocatorRegions1_Changed() Handles CtlLocatorRegions1.Changed
    RaiseEvent Modified()
  End Sub

  Private Sub CtlLocEvalDef1_Modified() Handles CtlLocEvalDef1.Modified
    RaiseEvent Modified()
  End Sub

  Private Sub CtlLocFormatDef1_Modified() Handles CtlLocFormatDef1.Modified
    RaiseEvent Modified()
  End Sub

  ''' <summary>
  ''' Choosing another input locator resets the test mode to activeTraining.
  ''' </summary>
  Private Sub TabGeneral_InputLocatorChanged() Handles TabGeneral.InputLocatorChanged
      Me.TestBar.SetTestExecutionMode(ILocatorDialog.eTestExecutionMode.activeTraining)
  End Sub

  Private Sub TabGeneral_Modified() Handles TabGeneral.Modified
    RaiseEvent Modified()
  End Sub

  ''' <summary>
  ''' Maps the selected tab to its help id; the regions and test tabs pass fixed numbers instead of
  ''' constants.
  ''' </summary>
  Private Sub InternalShowHelp()
    Select Case tabFormatLoc.SelectedTab.Index
      Case TAB_GENERAL
        RaiseEvent ShowHelp(HELP_CONTEXT_ID_GENERAL)
      Case TAB_FORMATS
        RaiseEvent ShowHelp(HELP_CONTEXT_ID_FORMATS)
      Case TAB_EVALUATIONSETTINGS
        RaiseEvent ShowHelp(HELP_CONTEXT_ID_EVALUATIONSETTINGS)
      Case TAB_REGION
        RaiseEvent ShowHelp(1001)
      Case TAB_TEST
        RaiseEvent ShowHelp(1002)
    End Select
  End Sub

#End Region

End Class
