' Runs the property dialog for an order-date locator, whose General, Advanced, Regions, Knowledge
' Base and Test sub-controls are filled from the project, class and locator definition passed to
' Start. SetDocNode supplies the document used for testing, and it reads the viewer and locator
' definition stored by Start, so it gives the intended result only after Start has run. Edits in
' the sub-controls are raised again as this dialog's Modified event. SaveChanges flushes pending
' input before a test or a close. The window size is read from the registry on Start and written
' back when the form closes.
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Transformation
Imports Galtarix.Shared
Imports Galtarix.Cascade.InvoiceLoc
Imports Galtarix.Transformation.Shared
Imports Galtarix.Transformation.Shared.Registry
Imports Galtarix.Locator

Public Class dlgLocOrderDates
    Implements ILocatorDialog

#Region "Objectwide variables"
    ''' <summary>
    ''' Localized tab captions come from a resource set embedded in the same assembly as this form;
    ''' LocalizeControls reads them during construction.
    ''' </summary>
    Private m_oResMgr As Resources.ResourceManager = _
                    New Resources.ResourceManager("Galtarix.Locator.Invoice.dlgLocOrderDates_lng", _
                    GetType(dlgLocOrderDates).Module.Assembly)
    Private m_oProject As CscProject
    Private m_oLocatorDef As CscLocatorDef
    ''' <summary>
    ''' Document to test against, set by SetDocNode; while it is Nothing, Test returns without doing
    ''' anything.
    ''' </summary>
    Private m_oXDoc As CscXDocument
    Private m_oClass As CscClass
    Private m_oViewer As IDocumentViewer
    ''' <summary>
    ''' Help context ids that InternalShowHelp raises for the tab currently selected.
    ''' </summary>
    Const HELP_CONTEXT_ID_GENERAL As Integer = 1118
    Const HELP_CONTEXT_ID_ADVANCED As Integer = 1120
    Const HELP_CONTEXT_ID_KBASE As Integer = 1242
    ''' <summary>
    ''' Indices compared with SelectedTab.Index, so they must match the order of the tabs in the tab
    ''' control; note that Knowledge Base is index 2 and Regions is index 3.
    ''' </summary>
    Const TAB_GENERAL As Integer = 0
    Const TAB_ADVANCED As Integer = 1
    Const TAB_KBASE As Integer = 2
    Const TAB_REGIONS As Integer = 3
    Const TAB_TESTRESULTS As Integer = 4
    ''' <summary>
    ''' Prefix for the registry value names, giving "LocOrderGroupLoc.Height" and
    ''' "LocOrderGroupLoc.Width".
    ''' </summary>
    Const REG_LOCNAME As String = "LocOrderGroupLoc"

#End Region

    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent because it looks up tabs that the designer code creates.
        LocalizeControls()
    End Sub

#Region "ILocatorDialog Members"

    ' Interface Events
    Public Event DialogGotFocus() Implements ILocatorDialog.DialogGotFocus
    Public Event DialogLostFocus() Implements ILocatorDialog.DialogLostFocus
    Public Event Modified() Implements ILocatorDialog.Modified
    Public Event SubfieldsChanged(ByVal OldName As String, ByVal NewName As String) Implements ILocatorDialog.SubfieldsChanged
    Public Event SubfieldDeleted(ByVal SubfieldName As String) Implements ILocatorDialog.SubfieldDeleted
    Public Event ShowFormatter(ByVal FormatterName As String) Implements ILocatorDialog.ShowFormatter
    Public Event ShowHelp(ByVal nHelpContext As Integer) Implements ILocatorDialog.ShowHelp


    ''' <summary>
    ''' Flushes only the General sub-control; both the close handler and the test handler call this
    ''' first.
    ''' </summary>
    Public Sub SaveChanges() Implements ILocatorDialog.SaveChanges
        ' Save fields now to avoid errors later when focus is reset
        '  because fields no longer exist
        CtlOrderDateGeneral1.Save()
    End Sub


    Public Sub SetDocNode(ByVal oDocNode As CscDocNode, ByVal bTextEditable As Boolean) Implements ILocatorDialog.SetDocNode
        ' Cleared first so that a node without an XDoc representation leaves no stale document
        ' from an earlier call.
        m_oXDoc = Nothing

        'Clear the control
        CtlLocatorTest1.Clear(m_oLocatorDef)
        'Get the XDoc on the Document Node
        If oDocNode IsNot Nothing Then
            Dim oXDocNode As CscXDocNode = oDocNode.GetRepresentation("XDoc")
            If oXDocNode IsNot Nothing Then
                m_oXDoc = oXDocNode.XDoc
                ' The Test tab is shown only when the document has an XDoc and a viewer was given
                ' to Start.
                EnableTestResults(m_oViewer IsNot Nothing)
            Else
                EnableTestResults(False)
            End If
        Else
            EnableTestResults(False)
        End If

    End Sub


    ''' <summary>
    ''' Stores the context the other members depend on, then sets up the sub-controls and shows the
    ''' form; s is handed unchanged to the General and Advanced controls.
    ''' </summary>
    Public Sub Start(ByVal oProj As CscProject, _
                     ByVal oClass As CscClass, _
                     ByVal s As List(Of String), _
                     ByVal oLocDef As CscLocatorDef, _
                     ByVal oDocView As IDocumentViewer, _
                     ByVal extTrainingSet As IDocumentSetReadOnly) _
                                                    Implements ILocatorDialog.Start
        m_oProject = oProj
        m_oLocatorDef = oLocDef
        m_oClass = oClass

        ' Input-locator testing is switched off before Init.
        TestButtons1.SetSupportInputLocator(False)

        TestButtons1.Init(m_oLocatorDef.Name)

        Me.Text = LocatorExt.PropertyDlgCaption(oLocDef.LocatorMethod.DisplayName, oLocDef.Name)
        Me.Icon = Drawing.Icon.FromHandle(oLocDef.LocatorMethod.DisplayIcon(True))

        'Resize only if previous size is not the same
        'Setting dialog size does not seem to work on vista x64 if size is not different
        Dim nHeight As Integer = RegistryAccessor.Instance.GetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_LOCNAME & ".Height", Me.Height.ToString)
        Dim nWidth As Integer = RegistryAccessor.Instance.GetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_LOCNAME & ".Width", Me.Width.ToString)
        If Me.Height <> nHeight Then Me.Height = nHeight
        If Me.Width <> nWidth Then Me.Width = nWidth

        'Set the viewer
        m_oViewer = oDocView
        ' The viewer must be stored before the regions control and EnableTestResults use it below.
        If m_oViewer IsNot Nothing Then m_oViewer.ZoneInformation = IDocumentViewer.eZoneInformation.DOC_VIEWER_DATE
        CtlLocatorRegions1.Init(m_oViewer, oLocDef.LocatorRegions)
        ' With a viewer present the Test tab is enabled even before any document is set; Test
        ' still returns early until SetDocNode supplies an XDoc.
        If m_oViewer Is Nothing Then
            EnableTestResults(False)
        Else
            EnableTestResults(True)
        End If

        'Initialize subcontrols
        CtlOrderDateGeneral1.Init(m_oProject, m_oLocatorDef, s)
        CtlOrderAdvanced1.Init(m_oProject, m_oLocatorDef, s)

        ' Initialize the Knowledge Base
        CtlKnowledgeBase1.Init(m_oProject, m_oClass, m_oLocatorDef, extTrainingSet)

        'Clear the control
        CtlLocatorTest1.Clear(oLocDef)

        ' 4.0.5 Task # 1008
        CtlLocatorTest1.HighlightAllAlternatives = False

        'Show the dialog
        MyBase.Show()

    End Sub


#End Region


#Region "Members"

    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        ' Sub-controls are disposed explicitly before the base class handles the close.
        Me.CtlKnowledgeBase1.Dispose()
        Me.CtlOrderAdvanced1.Dispose()
        Me.CtlOrderDateGeneral1.Dispose()
        Me.CtlLocatorRegions1.Dispose()
        Me.CtlLocatorTest1.Dispose()
        MyBase.OnClosed(e)
    End Sub


    ''' <summary>
    ''' The tab keys must match the tab names in the designer.
    ''' </summary>
    Private Sub LocalizeControls()
        ' Localize the Locator Name
        tabLocOrderDates.Tabs("General").Text = m_oResMgr.GetString("TabGeneral")
        tabLocOrderDates.Tabs("Regions").Text = m_oResMgr.GetString("TabRegions")
        tabLocOrderDates.Tabs("Advanced").Text = m_oResMgr.GetString("TabAdvanced")
        tabLocOrderDates.Tabs("Test").Text = m_oResMgr.GetString("TabTestResults")

        tabLocOrderDates.Tabs("KnowledgeBase").Text = m_oResMgr.GetString("TabKnowledgeBase")
    End Sub

    ''' <summary>
    ''' Turns the test button and the Test tab on or off together.
    ''' </summary>
    Private Sub EnableTestResults(ByVal bFlag As Boolean)
        'enable / disable if xdoc exists
        Me.TestButtons1.EnableTest(bFlag)

        ' Hiding the Test tab while it is selected would leave nothing visible selected, so
        ' selection moves to General by index first.
        If Not bFlag AndAlso Me.tabLocOrderDates.SelectedTab Is tabLocOrderDates.Tabs("Test") Then
            'force switch to general if on test
            Me.tabLocOrderDates.Tabs(TAB_GENERAL).Selected = True
        End If
        tabLocOrderDates.Tabs("Test").Visible = bFlag
    End Sub


#End Region

#Region "Events"
    '--------------------------------------------------------------------------------
    '--------------------------------------------------------------------------------
    ' Calls from Form
    '--------------------------------------------------------------------------------
    '--------------------------------------------------------------------------------
    Private Sub dlgLocOrderDates_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Focus changes are passed on to the host through the interface events.
        RaiseEvent DialogGotFocus()
    End Sub

    Private Sub dlgLocOrderDates_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        RaiseEvent DialogLostFocus()
    End Sub

    Private Sub dlgLocOrderdates_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ' Hides the form, then removes the tabs one at a time, repainting after each removal.
        Me.Visible = False
        While Me.tabLocOrderDates.Tabs.Count > 0
            Me.tabLocOrderDates.Tabs.RemoveAt(0)
            Me.Refresh()
        End While

    End Sub

    '--------------------------------------------------------------------------------
    ' Test Execution
    '--------------------------------------------------------------------------------
    Private Sub Test()
        If m_oXDoc Is Nothing Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor

            'reset control
            CtlLocatorTest1.Clear(m_oLocatorDef)

            'Locate field
            m_oClass.Locate(m_oXDoc, m_oLocatorDef.Index)

            CtlLocatorTest1.HighlightAllAlternatives = False

            'fill in control
            CtlLocatorTest1.DisplayAlternatives(m_oViewer, m_oLocatorDef, m_oXDoc.Locators.ItemByIndex(m_oLocatorDef.Index))

        Catch ex As Exception
            ' The cursor is reset before the error dialog opens, so that dialog does not show the
            ' wait cursor; Finally resets it again on every path.
            Me.Cursor = Cursors.Default
            dlgErrorMessage.ShowErrorEx(ex, Me, AppTitle, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try


    End Sub

    '--------------------------------------------------------------------------------
    ' Refresh and Tab Changes
    '--------------------------------------------------------------------------------
    Private Sub CtlOrderDateGeneral1_Modified() Handles CtlOrderDateGeneral1.Modified
        ' Modified events from the General, Regions, Advanced and Knowledge Base controls are all
        ' raised again as the dialog's own Modified.
        RaiseEvent Modified()
    End Sub
    Private Sub CtlLocatorRegions1_Changed() Handles CtlLocatorRegions1.Changed
        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' Picks a help context from the selected tab's index; Regions and Test use fixed ids, and any
    ''' other index raises nothing.
    ''' </summary>
    Private Sub InternalShowHelp()
        Select Case tabLocOrderDates.SelectedTab.Index
            Case TAB_GENERAL
                RaiseEvent ShowHelp(HELP_CONTEXT_ID_GENERAL)
            Case TAB_ADVANCED
                RaiseEvent ShowHelp(HELP_CONTEXT_ID_ADVANCED)
            Case TAB_REGIONS
                RaiseEvent ShowHelp(1001)
            Case TAB_TESTRESULTS
                RaiseEvent ShowHelp(1002)
            Case TAB_KBASE
                RaiseEvent ShowHelp(HELP_CONTEXT_ID_KBASE)
            Case Else
        End Select
    End Sub

    Private Sub CtlOrderAdvanced1_Modified() Handles CtlOrderAdvanced1.Modified
        RaiseEvent Modified()
    End Sub

    Private Sub CtlKnowledgeBase1_Modified() Handles CtlKnowledgeBase1.Modified
        RaiseEvent Modified()
    End Sub

    Private Sub tabLocOrderDates_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tabLocOrderDates.SelectedTabChanged
        If Not Me.tabLocOrderDates.SelectedTab Is Nothing Then
            ' Region drawing on the viewer stays active only while the Regions tab is selected.
            If Me.tabLocOrderDates.SelectedTab.Index = TAB_REGIONS Then
                ' 4.1 Task #7395 activate drawing on viewer
                CtlLocatorRegions1.Activate()

            Else
                ' 4.1 Task #7395 deactivate drawing on viewer
                CtlLocatorRegions1.Deactivate()

                ' Shows earlier results again whenever another tab is selected, looking the
                ' locator up by name, whereas Test looks it up by index.
                If Not m_oXDoc Is Nothing AndAlso m_oXDoc.Locators.Exists(m_oLocatorDef.Name) Then
                    'Display Alternatives
                    CtlLocatorTest1.DisplayAlternatives(m_oViewer, m_oLocatorDef, m_oXDoc.Locators.ItemByName(m_oLocatorDef.Name))
                End If
            End If
        End If

    End Sub

    Private Sub dlgLocOrderDates_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Saves the size for the next Start to restore.
        RegistryAccessor.Instance.SetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_LOCNAME & ".Height", Me.Height.ToString)
        RegistryAccessor.Instance.SetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_LOCNAME & ".Width", Me.Width.ToString)
    End Sub

    Private Sub dlgLocOrderDates_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F1 shows the same help as the Help button.
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        Else

        End If
    End Sub

    Private Sub TestButtons1_CloseClicked() Handles TestButtons1.CloseClicked
        ' Pending input is saved before the form closes.
        SaveChanges()
        Me.Close()
    End Sub

    Private Sub TestButtons1_HelpClicked() Handles TestButtons1.HelpClicked
        InternalShowHelp()
    End Sub

    Private Sub TestButtons1_TestClicked(ByVal eMode As ILocatorDialog.eTestExecutionMode) Handles TestButtons1.TestClicked
        ' Saves first so the test uses the current settings; selecting the Test tab afterwards
        ' raises SelectedTabChanged, which shows the results by name.
        SaveChanges()
        'run test
        Test()
        'switch to result tab
        tabLocOrderDates.SelectedTab = tabLocOrderDates.Tabs("Test")
    End Sub

#End Region


End Class
