' Runs the property dialog for an invoice date locator and exposes it to its host through
' ILocatorDialog. Start must come first: it stores the project, class and locator definition,
' restores the saved window size from the registry, and hands the viewer and definition to the
' child tab controls before showing the form. SetDocNode then supplies the current document, which
' the Test button needs in order to run the locator and show its alternatives. The Modified events
' of the child controls are all forwarded as one Modified event. The form's size is written back
' to the registry on closing.
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Project
Imports Galtarix.Transformation.Shared.Registry


Public Class dlgLocInvoiceDates
    Implements ILocatorDialog



    ''' <summary>
    ''' Holds the localized tab captions, read from a resource embedded in this class's assembly;
    ''' LocalizeControls uses it from the constructor.
    ''' </summary>
    Private m_oResMgr As Resources.ResourceManager = _
    New Resources.ResourceManager("Galtarix.Locator.Invoice.dlgLocInvoiceDates_lng", GetType(dlgLocInvoiceDates).Module.Assembly)
    Private m_oProject As CscProject
    Private m_oLocatorDef As CscLocatorDef
    ''' <summary>
    ''' Set only by SetDocNode; while it is Nothing, Test does nothing and the tab switch handler
    ''' shows no alternatives.
    ''' </summary>
    Private m_oXDoc As CscXDocument
    Private m_oClass As CscClass
    Private m_oViewer As IDocumentViewer

    ' Help constants
    Private Const HELP_CONTEXT_ID_GENERAL As Integer = 1115
    Private Const HELP_CONTEXT_ID_ADVANCED As Integer = 1117
    Private Const HELP_CONTEXT_ID_KBASE As Integer = 1242
    ''' <summary>
    ''' These indexes must match the tab order, because InternalShowHelp compares SelectedTab.Index
    ''' against them; the literal 3 in the tab change handler is the same index as TAB_REGIONS.
    ''' </summary>
    Private Const TAB_GENERAL As Integer = 0
    Private Const TAB_ADVANCED As Integer = 1
    Private Const TAB_KBASE As Integer = 2
    Private Const TAB_REGIONS As Integer = 3
    Private Const TAB_TESTRESULTS As Integer = 4


    ''' <summary>
    ''' Prefix of the ".Height" and ".Width" registry values that Start reads and FormClosing
    ''' writes.
    ''' </summary>
    Private Const REG_LOCNAME As String = "LocInvoiceGroupLoc"


    ' ----------------- EVENTS, CONSTRUCTORS ----------------------
    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LocalizeControls()
    End Sub

    Public Event DialogGotFocus() Implements ILocatorDialog.DialogGotFocus
    Public Event DialogLostFocus() Implements ILocatorDialog.DialogLostFocus
    Public Event Modified() Implements ILocatorDialog.Modified
    Public Event SubfieldsChanged(ByVal OldName As String, ByVal NewName As String) Implements ILocatorDialog.SubfieldsChanged
    Public Event SubfieldDeleted(ByVal Name As String) Implements ILocatorDialog.SubfieldDeleted
    Public Event ShowFormatter(ByVal FormatterName As String) Implements ILocatorDialog.ShowFormatter
    Public Event ShowHelp(ByVal nContextId As Integer) Implements ILocatorDialog.ShowHelp

    ''' <summary>
    ''' Only the general control is asked to save; the Close and Test buttons both call this first.
    ''' </summary>
    Public Sub SaveChanges() Implements ILocatorDialog.SaveChanges
        CtlInvoiceDateGeneral1.Save()
    End Sub

    ' --------------- PUBLIC METHODS ------------------------------ 
    Public Sub SetDocNode(ByVal oDocNode As Galtarix.Cascade.Project.CscDocNode, ByVal bTextEditable As Boolean) Implements ILocatorDialog.SetDocNode
        ' Cleared first so that a null node, or a node without an "XDoc" representation, leaves no
        ' stale document for Test.
        m_oXDoc = Nothing
        CtlLocatorTest1.Clear(m_oLocatorDef)
        If Not oDocNode Is Nothing Then
            Dim xDocNode As CscXDocNode = oDocNode.GetRepresentation("XDoc")
            If Not xDocNode Is Nothing Then
                m_oXDoc = xDocNode.XDoc
                ' The Test tab appears only when there is both a document and a viewer.
                EnableTestResults(m_oViewer IsNot Nothing)
            Else
                EnableTestResults(False)
            End If
        Else
            EnableTestResults(False)
        End If
    End Sub

    Public Sub Start(ByVal oProj As CscProject, ByVal oClass As CscClass, _
                                ByVal s As System.Collections.Generic.List(Of String), _
                                ByVal oLocDef As CscLocatorDef, _
                                ByVal oDocView As IDocumentViewer, _
                                ByVal extTrainingSet As Transformation.IDocumentSetReadOnly) Implements ILocatorDialog.Start
        ' The size restored from the registry; when nothing is stored yet, the current size is the
        ' default, so the comparisons below leave the form unchanged.
        Dim h As Integer
        Dim w As Integer

        m_oProject = oProj
        m_oLocatorDef = oLocDef
        m_oClass = oClass


        Me.TestButtons1.SetSupportInputLocator(False)

        ' TestButtons control contains a Help button
        Me.TestButtons1.Init(m_oLocatorDef.Name)
        ' Set the caption shown on the dialog
        Me.Text = LocatorExt.PropertyDlgCaption(oLocDef.LocatorMethod.DisplayName, oLocDef.Name)
        Me.Icon = Icon.FromHandle(oLocDef.LocatorMethod.DisplayIcon(True))
        h = CInt(RegistryAccessor.Instance.GetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_LOCNAME & ".Height", Me.Height.ToString))
        w = CInt(RegistryAccessor.Instance.GetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_LOCNAME & ".Width", Me.Width.ToString))
        ' Apply new width and height if Common Test Results were not minimized last time
        If Not Me.Height = h Then
            Me.Height = h
        End If
        If Not Me.Width = w Then
            Me.Width = w
        End If

        m_oViewer = oDocView
        ' Zone information is switched on before the regions control receives the viewer.
        If m_oViewer IsNot Nothing Then m_oViewer.ZoneInformation = IDocumentViewer.eZoneInformation.Enable
        CtlLocatorRegions1.Init(m_oViewer, m_oLocatorDef.LocatorRegions)

        ' Grey out the "Test" tab if there isn't a viewer object
        If m_oViewer Is Nothing Then
            EnableTestResults(False)
        Else
            EnableTestResults(True)
        End If

        ' If locator definition is in older version (before 5.5) use NumUpperDigits to determine locator def name
        If m_oLocatorDef.SubFieldCount = 4 Then
            ' The current locator method is assigned again to its own definition, before any child
            ' control reads that definition.
            m_oLocatorDef.AssignLocatorMethod(m_oLocatorDef.LocatorMethod)
        End If

        ' The general and test controls get the same string list s; the knowledge base control
        ' gets the class and the external training set instead.
        CtlInvoiceDateGeneral1.Init(m_oProject, m_oLocatorDef, s)
        CtlDatesTest1.Init(m_oProject, m_oLocatorDef, s)
        CtlKnowledgeBase1.Init(m_oProject, m_oClass, m_oLocatorDef, extTrainingSet)

        CtlLocatorTest1.Clear(oLocDef)
        CtlLocatorTest1.HighlightAllAlternatives = False

        ' Show the form
        Me.Show()
    End Sub

    ''' <summary>
    ''' The child controls are disposed before the base class finishes closing.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        CtlDatesTest1.Dispose()
        CtlInvoiceDateGeneral1.Dispose()
        CtlKnowledgeBase1.Dispose()
        CtlLocatorRegions1.Dispose()
        CtlLocatorTest1.Dispose()
        MyBase.OnClosed(e)
    End Sub

    Private Sub LocalizeControls()
        tabLocInvoiceDates.Tabs.Item("General").Text = m_oResMgr.GetString("TabGeneral")
        tabLocInvoiceDates.Tabs.Item("Test").Text = m_oResMgr.GetString("TabTestResults")
        tabLocInvoiceDates.Tabs.Item("Regions").Text = m_oResMgr.GetString("TabRegions")
        tabLocInvoiceDates.Tabs.Item("Advanced").Text = m_oResMgr.GetString("TabOptions")
        tabLocInvoiceDates.Tabs.Item("KnowledgeBase").Text = m_oResMgr.GetString("TabKnowledgeBase")
    End Sub

    ''' <summary>
    ''' Hides or shows the Test tab together with the test button. If the Test tab is selected when
    ''' it is hidden, selection first moves to General, so no hidden tab stays selected.
    ''' </summary>
    Private Sub EnableTestResults(ByVal bFlag As Boolean)
        Me.TestButtons1.EnableTest(bFlag)
        If Not bFlag AndAlso tabLocInvoiceDates.SelectedTab Is tabLocInvoiceDates.Tabs.Item("Test") Then
            tabLocInvoiceDates.Tabs.Item(TAB_GENERAL).Selected = True
        End If
        tabLocInvoiceDates.Tabs.Item("Test").Visible = bFlag
    End Sub

    Private Sub CtlInvoiceDateGeneral1_Modified() Handles CtlInvoiceDateGeneral1.Modified
        RaiseEvent Modified()
    End Sub

    Private Sub dlgLocInvoiceDates_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        RaiseEvent DialogGotFocus()

    End Sub

    Private Sub dlgLocInvoiceDates_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        RaiseEvent DialogLostFocus()
    End Sub

    ''' <summary>
    ''' Hides the form at once and then removes every tab, repainting after each removal, until the
    ''' count reaches zero.
    ''' </summary>
    Private Sub dlgLocInvoicedates_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' This is to create the illusion of fast dialog activation on subsequent opens
        Me.Visible = False

        Do While tabLocInvoiceDates.Tabs.Count > 0
            tabLocInvoiceDates.Tabs.RemoveAt(0)
            Me.Refresh()
        Loop

    End Sub

    ' --------------- PRIVATE METHODS ----------------------------- 
    Private Sub Test()
        If Not m_oXDoc Is Nothing Then
            Try
                Me.Cursor = Cursors.WaitCursor
                CtlLocatorTest1.Clear(m_oLocatorDef)
                ' The locator is run by its definition index, and its result is read back from the
                ' document under that same index.
                m_oClass.Locate(m_oXDoc, m_oLocatorDef.Index)
                CtlLocatorTest1.HighlightAllAlternatives = False
                CtlLocatorTest1.DisplayAlternatives(m_oViewer, m_oLocatorDef, _
                                                    m_oXDoc.Locators.ItemByIndex(m_oLocatorDef.Index))
            Catch oEx As Exception
                ' Resets the cursor before the error dialog opens, so the dialog does not appear
                ' with the wait cursor; Finally resets it again on both paths.
                Me.Cursor = Cursors.Default
                Galtarix.Shared.dlgErrorMessage.ShowErrorEx(oEx, Me, Galtarix.Shared.modMain.AppTitle, "")
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub InternalShowHelp()
        ' Maps the selected tab index to a help context: for example index 1, Advanced, raises
        ' 1117, while Regions and Test use the fixed ids 1001 and 1002. Any other index raises
        ' nothing.
        Select Case tabLocInvoiceDates.SelectedTab.Index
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
        End Select
    End Sub

    Private Sub CtlDatesTest1_Modified() Handles CtlDatesTest1.Modified
        RaiseEvent Modified()
    End Sub

    Private Sub CtlLocatorRegions1_Changed() Handles CtlLocatorRegions1.Changed
        RaiseEvent Modified()

    End Sub

    Private Sub CtlKnowledgeBase1_Modified() Handles CtlKnowledgeBase1.Modified
        RaiseEvent Modified()
    End Sub

    Private Sub tabLocInvoiceDates_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tabLocInvoiceDates.SelectedTabChanged
        If Not Me.tabLocInvoiceDates.SelectedTab Is Nothing Then
            ' The regions control is active only while its tab is selected. Leaving it redisplays
            ' the alternatives that are already stored under the locator's name, without running
            ' the locator again.
            If Me.tabLocInvoiceDates.SelectedTab.Index = 3 Then
                CtlLocatorRegions1.Activate()
            Else
                CtlLocatorRegions1.Deactivate()
                ' It's probably not the fastest way, but it's ok because it shouldn't change very often
                If Not m_oXDoc Is Nothing AndAlso _
                 Me.m_oXDoc.Locators.Exists(Me.m_oLocatorDef.Name) Then
                    CtlLocatorTest1.DisplayAlternatives(m_oViewer, m_oLocatorDef, _
                                                   m_oXDoc.Locators.ItemByName(m_oLocatorDef.Name))
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves the current size, which Start restores on the next open.
    ''' </summary>
    Private Sub dlgLocInvoiceDates_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        RegistryAccessor.Instance.SetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_LOCNAME & ".Height", Me.Height.ToString)
        RegistryAccessor.Instance.SetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_LOCNAME & ".Width", Me.Width.ToString)
    End Sub


    Private Sub dlgLocInvoiceDates_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' F1 gives the same tab-dependent help as the Help button.
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub


    ''' <summary>
    ''' Changes are saved before the form closes, so closing this way does not lose edits.
    ''' </summary>
    Private Sub TestButtons1_CloseClicked() Handles TestButtons1.CloseClicked
        SaveChanges()
        Me.Close()
    End Sub

    Private Sub TestButtons1_HelpClicked() Handles TestButtons1.HelpClicked
        InternalShowHelp()
    End Sub

    ''' <summary>
    ''' Saves first so the locator runs with the current settings, then switches to the Test tab to
    ''' show the result.
    ''' </summary>
    Private Sub TestButtons1_TestClicked(ByVal eMode As ILocatorDialog.eTestExecutionMode) Handles TestButtons1.TestClicked
        SaveChanges()
        Test()
        tabLocInvoiceDates.SelectedTab = tabLocInvoiceDates.Tabs.Item("Test")
    End Sub

End Class
