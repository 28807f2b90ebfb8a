' Hosts a tabbed configuration form for one locator definition, implementing ILocatorDialog so a
' host can drive it. The host calls Start with the project, class, definition, an optional viewer
' and a training set; Start hands these to the tab controls and shows the form. SetDocNode may
' follow to supply a sample document, and its XDoc decides whether testing is possible. Change
' notices from the child controls are re-raised as the dialog's own Modified, subfield and help
' events. The Test button saves the definition, runs the class's locate on the current XDoc and
' shows the result on the Test tab, while closing saves the definition and stores the window size
' in the registry for the next Start.
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports System.Resources
Imports Galtarix.Shared
Imports Galtarix.Transformation
Imports Galtarix.Transformation.Shared.Registry


''' <summary>
''' Most members read _locatorDef, _class and _viewer, which only Start assigns, so Start is
''' expected to run before SetDocNode, SaveChanges or a test.
''' </summary>
Public Class dlgGeneralGroupLoc

    Implements ILocatorDialog

    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    ' OnClosed
    '
    '   Summary:
    '       Dispose the tab controls
    '
    '   Returns:
    '       void
    '
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        ' Disposes four of the tab controls once the form has closed, after the Closing handler
        ' has already taken their tabs off the tab control; the base call comes last so the Closed
        ' event still fires.
        CtlGGLAdvanced2.Dispose()
        CtlKnowledgeBase1.Dispose()
        CtlLocatorRegions1.Dispose()
        CtlLocatorTest1.Dispose()
        MyBase.OnClosed(e)
    End Sub 'OnClosed

    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    ' SaveChanges
    '
    '   Summary:
    '       Save the locator definition
    '
    '   Returns:
    '       void
    '
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Sub SaveChanges() _
        Implements ILocatorDialog.SaveChanges

        ' Called by the host, by FormClosing and by the Test button; every one of these paths
        ' commits the definition through UpdateLocatorDefinition.
        UpdateLocatorDefinition()

    End Sub

    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    ' UpdateLocatorDefinition
    '
    '   Summary:
    '       Update the locator definition in case of the configuration 
    '       interface is called from an extraction profile
    '
    '   Returns:
    '       void
    '
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Sub UpdateLocatorDefinition()
        ' Hands the definition its own current locator method again through AssignLocatorMethod;
        ' nothing else in this class commits the definition, and the general tab's
        ' UpdateLocatorDefinition event also lands here.
        _locatorDef.AssignLocatorMethod(_locatorDef.LocatorMethod)
    End Sub

    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    ' SetDocNode
    '
    '   Summary:
    '       Assigns the document node information
    '
    '   Returns:
    '       void
    '
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Sub SetDocNode(ByVal oDocNode As CscDocNode, ByVal bTextEditable As Boolean) _
        Implements ILocatorDialog.SetDocNode

        ' Forget any earlier document and clear its results first, so a Nothing node or a node
        ' without an XDoc leaves no stale test output; Clear receives the definition that Start
        ' stored.
        _xDoc = Nothing
        CtlLocatorTest1.Clear(_locatorDef)


        If oDocNode IsNot Nothing Then
            Dim xDocNode As CscXDocNode
            xDocNode = oDocNode.GetRepresentation("XDoc")
            ' The test tab and button are enabled only when an XDoc representation exists and
            ' Start supplied a viewer; for example, an XDoc with a Nothing viewer still gives
            ' EnableTestResults(False).
            If xDocNode Is Nothing = False Then
                _xDoc = xDocNode.XDoc
                Call EnableTestResults(_viewer IsNot Nothing)
            Else
                Call EnableTestResults(False)
            End If
        Else
            Call EnableTestResults(False)
        End If

    End Sub 'SetDocNode

    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    ' Start
    '
    '   Summary:
    '       Initialize the dialog box
    '
    '   Returns:
    '       void
    '
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Dim _project As CscProject
    ''' <summary>
    ''' Definition being edited, shared with every tab control; _xDoc is set only by SetDocNode and
    ''' stays Nothing until a node with an XDoc representation arrives.
    ''' </summary>
    Dim _locatorDef As CscLocatorDef
    Dim _xDoc As CscXDocument
    Dim _class As CscClass

    Public Sub Start(ByVal oProj As CscProject, ByVal oClass As CscClass, ByVal s As List(Of String), ByVal oLocDef As CscLocatorDef, ByVal oDocView As IDocumentViewer, ByVal extTrainingSet As IDocumentSetReadOnly) _
    Implements ILocatorDialog.Start
        _project = oProj
        _locatorDef = oLocDef
        _class = oClass
        TestButtons1.SetSupportInputLocator(False)

        ' Set up buttons
        TestButtons1.Init(_locatorDef.Name)

        ' Setup dialog caption
        Me.Text = LocatorExt.PropertyDlgCaption(oLocDef.LocatorMethod.DisplayName, oLocDef.Name)

        ' Setup dialog icon
        Me.Icon = Icon.FromHandle(oLocDef.LocatorMethod.DisplayIcon(True))

        'restore window position and size
        Dim nHeight As Integer
        Dim nWidth As Integer
        Dim sTempHeight As String
        Dim sTempWidth As String

        ' The current size is the registry default, so with no stored value the round trip yields
        ' the present size; for example, a default of "480" becomes 480 and no resize happens. A
        ' stored value that is not numeric makes CInt throw, and Start stops before any tab is
        ' initialized.
        sTempHeight = CStr(CInt(RegistryAccessor.Instance.GetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_LOCNAME & ".Height", Me.Height.ToString)))
        sTempWidth = CStr(CInt(RegistryAccessor.Instance.GetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_LOCNAME & ".Width", Me.Width.ToString)))

        nHeight = CInt(sTempHeight)
        nWidth = CInt(sTempWidth)

        ' Assign only when the stored size differs, so an unchanged size causes no resize.
        If Me.Height <> nHeight Then
            Me.Height = nHeight
        End If

        If Me.Width <> nWidth Then
            Me.Width = nWidth
        End If

        ' Show document
        _viewer = oDocView
        ' Without a viewer the zone setting is skipped, but the Nothing viewer is still passed on
        ' to the regions and test controls.
        If _viewer IsNot Nothing Then
            _viewer.ZoneInformation = IDocumentViewer.eZoneInformation.NONE
        End If

        ' Initialize each tab
        ' Locator regions control
        CtlLocatorRegions1.Init(_viewer, oLocDef.LocatorRegions)
        ' Visibility of the test tab depends on the viewer here. A later SetDocNode call also
        ' hides it when the node has no XDoc representation.
        If _viewer Is Nothing Then
            EnableTestResults(False)
        Else
            EnableTestResults(True)
        End If

        ' The same string list s goes to both the general and the advanced control.
        CtlGeneralGroupLocGeneral2.Init(_project, _class, _locatorDef, s)

        CtlKnowledgeBase1.Init(_project, _class, _locatorDef, extTrainingSet)

        ' Options control
        CtlGGLAdvanced2.Init(_project, _locatorDef, s)

        ' Clears test output for this definition, then shows the form modelessly with Show, so
        ' Start returns while the dialog stays open.
        CtlLocatorTest1.Clear(oLocDef)
        CtlLocatorTest1.HighlightAllAlternatives = False
        Me.Show()
    End Sub 'Start

    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    ' Localize strings
    '
    '   Summary:
    '       init the GUI
    '
    '   Returns:
    '       void
    '
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Sub LocalizeControls()

        ' These keys must match the tab keys set in the designer, because EnableTestResults and
        ' the Test button also look the tabs up by key.
        tabConfigGroupLoc.Tabs("General").Text = _resMgr.GetString("TabGeneral")
        tabConfigGroupLoc.Tabs("KnowledgeBase").Text = _resMgr.GetString("TabKnowledgeBase")
        tabConfigGroupLoc.Tabs("Test").Text = _resMgr.GetString("TabTestResults")
        tabConfigGroupLoc.Tabs("Regions").Text = _resMgr.GetString("TabRegions")
        tabConfigGroupLoc.Tabs("Advanced").Text = _resMgr.GetString("TabOptions")


    End Sub 'LocalizeControls

    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    ' EnableTestResults
    '
    '   Summary:
    '       Enable the tab and the test results button
    '
    '   Returns:
    '       void
    '
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Sub EnableTestResults(ByVal bFlag As Boolean)
        TestButtons1.EnableTest(bFlag)
        ' Move the selection to the first tab before hiding Test, so a hidden tab never stays
        ' selected; hiding while Test is shown jumps to index 0, which is General by the TAB_
        ' constants.
        If bFlag = False AndAlso tabConfigGroupLoc.SelectedTab Is tabConfigGroupLoc.Tabs("Test") Then
            tabConfigGroupLoc.Tabs(0).Selected = True
        End If
        tabConfigGroupLoc.Tabs("Test").Visible = bFlag
    End Sub 'EnableTestResults

    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    ' Handle the focus events
    '
    '   Summary:
    '
    '
    '   Returns:
    '       void
    '
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Sub dlgLocInvoiceDates_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Focus changes are forwarded to the host through the ILocatorDialog events.
        RaiseEvent DialogGotFocus()
    End Sub 'dlgLocInvoiceDates_Activated

    Private Sub dlgLocInvoiceDates_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        RaiseEvent DialogLostFocus()
    End Sub 'dlgLocInvoiceDates_Deactivate

    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    ' Handle the focus events
    '
    '   Summary:
    '
    '
    '   Returns:
    '       void
    '
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Sub dlgLocFormat_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        RaiseEvent DialogGotFocus()
    End Sub 'dlgLocFormat_Activated

    Private Sub dlgLocFormat_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        RaiseEvent DialogLostFocus()
    End Sub 'dlgLocFormat_Deactivate

    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    ' dlgLocGeneralGroup close event. This eliminates visual artifact during close
    '
    '   Summary:
    '       make the tab invisible 
    '   Returns:
    '       
    '
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Sub dlgLocGeneralGroup_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Hide the form, then remove tabs from the front one at a time and repaint after each, so
        ' the tabs are gone before OnClosed disposes their controls.
        Me.Visible = False
        While tabConfigGroupLoc.Tabs.Count > 0
            tabConfigGroupLoc.Tabs.RemoveAt(0)
            Me.Refresh()
        End While
    End Sub

    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    ' Test
    '
    '   Summary:
    '
    '
    '   Returns:
    '       void
    '
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Sub Test()
        ' Without a sample document there is nothing to locate, so the test does nothing.
        If _xDoc Is Nothing Then
            Exit Sub
        End If
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Reset test results control
            CtlLocatorTest1.Clear(_locatorDef)

            ' Test class the active locator definition
            _class.Locate(_xDoc, _locatorDef.Index)

            ' Setup test results control
            CtlLocatorTest1.HighlightAllAlternatives = False
            ' Results are read back by the definition's Index, the same index Locate was given,
            ' and shown in the viewer with HighlightAllAlternatives off.
            CtlLocatorTest1.DisplayAlternatives(_viewer, _locatorDef, _xDoc.Locators.ItemByIndex(_locatorDef.Index))

        Catch ex As System.Exception
            Me.Cursor = Cursors.Default
            ' Any failure in locating or displaying is shown in the shared error dialog and does
            ' not propagate; the Finally block restores the cursor in every case.
            Galtarix.Shared.dlgErrorMessage.ShowErrorEx(ex, Me, AppTitle, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub 'Test
#Region " private members "

    ''' <summary>
    ''' Localized tab captions come from this resource set, which is looked up in the assembly that
    ''' holds the type named here.
    ''' </summary>
    Private ReadOnly _resMgr As ResourceManager = _
        New ResourceManager("Galtarix.Locator.Invoice.dlgGeneralGroupLoc_lng", _
        GetType(dlgLocInvoiceDates).Module.Assembly)

    'eventing
    Public Event DialogGotFocus() Implements ILocatorDialog.DialogGotFocus
    Public Event DialogLostFocus() Implements ILocatorDialog.DialogLostFocus
    ''' <summary>
    ''' Modified is re-raised from the knowledge base, regions, advanced and general controls, so
    ''' the host gets one change notice whichever tab was edited.
    ''' </summary>
    Public Event Modified() Implements ILocatorDialog.Modified
    Public Event SubfieldsChanged(ByVal OldName As String, ByVal NewName As String) Implements ILocatorDialog.SubfieldsChanged
    Public Event SubfieldDeleted(ByVal subFieldName As String) Implements ILocatorDialog.SubfieldDeleted
    Public Event ShowFormatter(ByVal FormatterName As String) Implements ILocatorDialog.ShowFormatter
    Public Event ShowHelp(ByVal HelpIndex As Integer) Implements ILocatorDialog.ShowHelp

    ' Help file context IDs

    Private Const HELP_CONTEXT_ID_GENERAL As Integer = 1240
    ''' <summary>
    ''' Context IDs raised with ShowHelp; the regions and test tabs use literal IDs in
    ''' InternalShowHelp.
    ''' </summary>
    Private Const HELP_CONTEXT_ID_ADVANCED As Integer = 1241
    Private Const HELP_CONTEXT_ID_KBASE As Integer = 1242

    ' tab sequence
    Private Const TAB_GENERAL As Integer = 0
    ''' <summary>
    ''' Each value must equal its tab's position in tabConfigGroupLoc, because InternalShowHelp and
    ''' the tab-change handler compare these values with SelectedTab.Index; if the tabs are
    ''' reordered in the designer, these must be renumbered.
    ''' </summary>
    Private Const TAB_ADVANCED As Integer = 1
    Private Const TAB_KBASE As Integer = 2
    Private Const TAB_REGIONS As Integer = 3
    Private Const TAB_TESTRESULTS As Integer = 4

    ' registry
    Private Const REG_LOCNAME As String = "LocTGLoc"

    ''' <summary>
    ''' Viewer from Start, possibly Nothing; SetDocNode reads it to decide whether the test tab may
    ''' be shown.
    ''' </summary>
    Private _viewer As IDocumentViewer

#End Region

    ''' <summary>
    ''' LocalizeControls runs after InitializeComponent because it needs the tabs that the designer
    ''' creates.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        'localize controls
        LocalizeControls()
    End Sub

    Private Sub CtlKnowledgeBase1_Modified() Handles CtlKnowledgeBase1.Modified
        RaiseEvent Modified()
    End Sub

    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    ' Handle the subfieldchanged event
    '
    '   Summary:
    '
    '
    '   Returns:
    '       void
    '
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Sub CtlGeneralGroupLocGeneral2_SubfieldChanged(ByVal OldName As String, ByVal NewName As String) Handles CtlGeneralGroupLocGeneral2.SubfieldChanged
        ' Subfield renames and deletions from the general tab pass straight through to the host.
        RaiseEvent SubfieldsChanged(OldName, NewName)
    End Sub

    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    ' Handle the subfielddeleted event
    '
    '   Summary:
    '
    '
    '   Returns:
    '       void
    '
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Sub CtlGeneralGroupLocGeneral2_SubfieldDeleted(ByVal subFieldName As String) Handles CtlGeneralGroupLocGeneral2.SubfieldDeleted
        RaiseEvent SubfieldDeleted(subFieldName)
    End Sub

    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    ' Handle the updatedLocatorDefinition event
    '
    '   Summary:
    '
    '
    '   Returns:
    '       void
    '
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Sub CtlGeneralGroupLocGeneral2_UpdateLocatorDefinition() Handles CtlGeneralGroupLocGeneral2.UpdateLocatorDefinition
        ' Lets the general tab commit the definition through the same path that SaveChanges uses.
        UpdateLocatorDefinition()
    End Sub

    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    ' Handle the testbutton close event
    '
    '   Summary:
    '
    '
    '   Returns:
    '       void
    '
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Sub TestButtons1_CloseClicked() Handles TestButtons1.CloseClicked
        ' Closes through the normal Close path, so FormClosing still saves the definition and the
        ' window size.
        Me.Close()
    End Sub

    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    ' Handle the testbutton help event
    '
    '   Summary:
    '
    '
    '   Returns:
    '       void
    '
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Sub TestButtons1_HelpClicked() Handles TestButtons1.HelpClicked
        InternalShowHelp()
    End Sub

    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    ' Handle the testbutton test event
    '
    '   Summary:
    '
    '
    '   Returns:
    '       void
    '
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Sub TestButtons1_TestClicked(ByVal eMode As ILocatorDialog.eTestExecutionMode) Handles TestButtons1.TestClicked


        'Test the locator definition and update the xdoc data after testing
        SaveChanges()
        ' SaveChanges comes first so the locate runs on the current settings; selecting the Test
        ' tab afterwards also runs the tab-change handler, which shows the results again by
        ' locator name.
        Test()

        tabConfigGroupLoc.SelectedTab = tabConfigGroupLoc.Tabs("Test")
    End Sub

    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    ' Internalshowhelp
    '
    '   Summary:
    '
    '
    '   Returns:
    '       void
    '
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Sub InternalShowHelp()
        ' Help follows the tab on display: with General selected (index 0) this raises
        ' ShowHelp(1240), and an index outside 0 to 4 raises nothing.
        Select Case tabConfigGroupLoc.SelectedTab.Index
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

    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    ' CtlLocatorRegions1_Changed Event to indicate that an area has changed
    '
    '   Summary:
    '
    '
    '   Returns:
    '       void
    '
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Sub CtlLocatorRegions1_Changed() Handles CtlLocatorRegions1.Changed
        RaiseEvent Modified()
    End Sub

    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    ' Handle the selected tab changed event
    '
    '   Summary:
    '
    '
    '   Returns:
    '       void
    '
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Sub tabLocInvoiceDates_SelectedTabChanged(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tabConfigGroupLoc.SelectedTabChanged
        ' SelectedTab can be Nothing, so it is checked before its Index is read.
        If tabConfigGroupLoc.SelectedTab IsNot Nothing Then
            If tabConfigGroupLoc.SelectedTab.Index = TAB_REGIONS Then
                ' The regions control is activated only while its own tab is selected and is
                ' deactivated whenever any other tab is chosen.
                CtlLocatorRegions1.Activate()
            Else
                CtlLocatorRegions1.Deactivate()

                If _xDoc Is Nothing = False Then
                    ' Results are shown again only if the XDoc already holds a locator with this
                    ' name, as it does after a test, so before any test nothing is displayed; this
                    ' lookup goes by Name, while Test goes by Index.
                    If _xDoc.Locators.Exists(_locatorDef.Name) Then
                        CtlLocatorTest1.DisplayAlternatives(_viewer, _locatorDef, _xDoc.Locators.ItemByName(_locatorDef.Name))
                    End If
                End If
            End If
        End If
    End Sub


    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    ' Handle the Modified event
    '
    '   Summary:
    '
    '
    '   Returns:
    '       void
    '
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Sub CtlGGLAdvanced2_Modified() Handles CtlGGLAdvanced2.Modified
        RaiseEvent Modified()
    End Sub

    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    ' Handle the Modified event
    '
    '   Summary:
    '
    '
    '   Returns:
    '       void
    '
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Sub CtlGeneralGroupLocGeneral2_Modified1() Handles CtlGeneralGroupLocGeneral2.Modified
        RaiseEvent Modified()
    End Sub

    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    ' Handle the FormClosing event
    '
    '   Summary:
    '
    '
    '   Returns:
    '       void
    '
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Sub dlgGeneralGroupLoc_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'save changes
        SaveChanges()

        'save window position and size
        Dim nHeight As Integer = Me.Height
        Dim nWidth As Integer = Me.Width

        ' Sizes are stored as strings under REG_LOCNAME plus .Height and .Width, the same entries
        ' Start reads back with CInt the next time the dialog opens.
        RegistryAccessor.Instance.SetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_LOCNAME & ".Height", nHeight.ToString)
        RegistryAccessor.Instance.SetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_LOCNAME & ".Width", nWidth.ToString)
    End Sub
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    ' Handle the KeyDown event
    '
    '   Summary:
    '
    '
    '   Returns:
    '       void
    '
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Sub dlgGeneralGroupLoc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' F1 gives the same tab-dependent help as the Help button.
        If e.KeyCode = Windows.Forms.Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub
End Class
