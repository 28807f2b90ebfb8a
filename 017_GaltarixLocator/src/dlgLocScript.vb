' Acts as the modeless property dialog for a script locator. Start stores the locator definition,
' class and viewer, fills the field-definition and region tabs, and shows the form. SetDocNode
' later supplies the document that Test runs the locator against, and the results appear on the
' test tab. Focus changes, region edits, subfield renames and help requests are only passed on to
' the host as ILocatorDialog events. The region and test tabs are visible only when a viewer is
' present, and the test tab also needs a document with an XDoc representation.
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Collections
Imports Galtarix.Shared.modMain
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Infragistics.Win.UltraWinTabControl
Imports Galtarix.Shared

Public Class dlgLocScript
    Implements ILocatorDialog

    ''' <summary>
    ''' Set by Start and read by every later call, so Start must come before SetDocNode, Test or tab
    ''' changes.
    ''' </summary>
    Private _locatorDef As CscLocatorDef
    Private _cscClass As CscClass
    ''' <summary>
    ''' Holds the XDoc of the current document node, or Nothing when there is none; Test and the tab
    ''' handler do nothing while it is Nothing.
    ''' </summary>
    Private _xDoc As CscXDocument 'xmlDocument
    Private _viewer As IDocumentViewer

    ' HELP_CONTEXT_IDs
    Private Const HELP_CONTEXT_ID_FIELDTYPE As Integer = 1000

    ' Tab ids
    Private Const TAB_FIELDTYPE = 0
    ''' <summary>
    ''' These are positional indexes into tabScriptLocator.Tabs and must match the designer's tab
    ''' order; localizing, showing or hiding tabs, and help lookup all rely on them.
    ''' </summary>
    Private Const TAB_REGION = 1
    Private Const TAB_TEST = 2


    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        LocalizeControls()

    End Sub

    ''' <summary>
    ''' Passes the field control's subfield rename to the host unchanged.
    ''' </summary>
    Private Sub CtlFieldTypeLocScript1_SubFieldChanged(ByVal OldName As String, ByVal NewName As String) Handles CtlFieldTypeLocScript1.SubFieldChanged

        RaiseEvent SubfieldsChanged(OldName, NewName)
    End Sub

    Public Event DialogGotFocus() Implements ILocatorDialog.DialogGotFocus
    Public Event DialogLostFocus() Implements ILocatorDialog.DialogLostFocus
    Public Event Modified() Implements ILocatorDialog.Modified
    Public Event SubfieldsChanged(ByVal OldName As String, ByVal NewName As String) Implements ILocatorDialog.SubfieldsChanged
    Public Event SubfieldDeleted(ByVal SubfieldName As String) Implements ILocatorDialog.SubfieldDeleted
    Public Event ShowFormatter(ByVal FormatterName As String) Implements Galtarix.Locator.ILocatorDialog.ShowFormatter
    Public Event ShowHelp(ByVal helpContextId As Integer) Implements ILocatorDialog.ShowHelp

    ''' <summary>
    ''' Clears old test results before the new definition is stored, then binds the child controls
    ''' to oLocDef and its regions.
    ''' </summary>
    Public Sub Start(ByVal oProj As CscProject, ByVal oClass As CscClass, ByVal s As System.Collections.Generic.List(Of String), ByVal oLocDef As CscLocatorDef, ByVal oDocView As IDocumentViewer, ByVal extTrainingSet As Galtarix.Transformation.IDocumentSetReadOnly) Implements Galtarix.Locator.ILocatorDialog.Start
        CtlLocatorTest1.Clear(oLocDef)
        _locatorDef = oLocDef
        _cscClass = oClass
        _viewer = oDocView

        ' Regions and test results both need the viewer, so without one those tabs are hidden and
        ' the test button is disabled.
        If _viewer Is Nothing Then
            EnableRegions(False)
            EnableTestResults(False)
        Else
            EnableRegions(True)
            EnableTestResults(True)
        End If

        Me.Text = String.Format(My.Resources.dlgLocScript_lng.LocatorProperties, My.Resources.dlgLocScript_lng.ScriptLocator, _locatorDef.Name)

        Me.TestLocatorButton.SetIsScriptLocator()
        Me.TestLocatorButton.LocatorName = _locatorDef.Name
        ' Starts in local mode; the button later reports the chosen mode through TestClicked.
        Me.TestLocatorButton.SetTestExecutionMode(ILocatorDialog.eTestExecutionMode.Local)


        CtlFieldTypeLocScript1.Init(oLocDef)
        CtlLocatorRegions1.Init(_viewer, _locatorDef.LocatorRegions)

        Me.Show()

    End Sub


    Public Sub SaveChanges() Implements Galtarix.Locator.ILocatorDialog.SaveChanges
        ' nothing to save until dialog is displayed
    End Sub

    ''' <summary>
    ''' Resets the document and the shown results first, so a node without an XDoc representation
    ''' leaves no stale results behind; testing is enabled only when both a document and a viewer
    ''' exist.
    ''' </summary>
    Public Sub SetDocNode(ByVal oDocNode As CscDocNode, ByVal bTextEditable As Boolean) Implements Galtarix.Locator.ILocatorDialog.SetDocNode
        _xDoc = Nothing
        CtlLocatorTest1.Clear(_locatorDef)


        If oDocNode IsNot Nothing Then
            Dim oXDocNode As CscXDocNode
            oXDocNode = oDocNode.GetRepresentation("XDoc")
            If oXDocNode IsNot Nothing Then
                _xDoc = oXDocNode.XDoc
                EnableTestResults(_viewer IsNot Nothing)
            Else
                EnableTestResults(False)
            End If
        Else
            EnableTestResults(False)
        End If
    End Sub

    ''' <summary>
    ''' Disposes the three child controls before the base class finishes closing.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As EventArgs)
        CtlFieldTypeLocScript1.Dispose()
        CtlLocatorRegions1.Dispose()
        CtlLocatorTest1.Dispose()

        MyBase.OnClosed(e)
    End Sub

    Private Sub LocalizeControls()

        tabScriptLocator.Tabs(TAB_FIELDTYPE).Text = My.Resources.dlgLocScript_lng.TabFieldDefinition
        tabScriptLocator.Tabs(TAB_REGION).Text = My.Resources.dlgLocScript_lng.TabRegions
        tabScriptLocator.Tabs(TAB_TEST).Text = My.Resources.dlgLocScript_lng.TabTestResults

    End Sub
    Private Sub EnableRegions(ByVal bflag As Boolean)
        tabScriptLocator.Tabs(TAB_REGION).Visible = bflag
    End Sub

    Private Sub EnableTestResults(ByVal bFlag As Boolean)

        TestLocatorButton.Enabled = bFlag
        tabScriptLocator.Tabs(TAB_TEST).Visible = bFlag

    End Sub
    ''' <summary>
    ''' Runs the input locators first, then locates with this locator's index. The alternatives are
    ''' read back from the document's result under the locator's name. Errors from locating or
    ''' displaying are shown in a message box, while errors from the input locators fall outside the
    ''' Try.
    ''' </summary>
    Private Sub Test(ByVal testExecutionMode As ILocatorDialog.eTestExecutionMode)
        If Not _xDoc Is Nothing Then
            Testing.ExecuteInputLocators(testExecutionMode, _cscClass, _locatorDef, _xDoc)


            Try
                ' Perform the locate
                _cscClass.Locate(_xDoc, _locatorDef.Index)

                ' Update Alternatives in TestLocatorCtrl
                Me.CtlLocatorTest1.DisplayAlternatives(_viewer, _locatorDef, _xDoc.Locators.ItemByName(_locatorDef.Name))

            Catch
                MsgBox(Err.Description, , AppTitle)

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Hides the form, then removes the tabs one at a time from index 0, refreshing after each,
    ''' until the collection is empty.
    ''' </summary>
    Private Sub dlgLocScript_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
        Me.Visible = False

        Do While tabScriptLocator.Tabs.Count > 0
            tabScriptLocator.Tabs.RemoveAt(0)
            Me.Refresh()
        Loop

    End Sub

    Private Sub dlgLocScript_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        RaiseEvent DialogGotFocus()
    End Sub

    Private Sub dlgLocScript_Deactivate(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Deactivate
        RaiseEvent DialogLostFocus()
    End Sub

    Private Sub dlgLocScript_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If

    End Sub

    ''' <summary>
    ''' Selecting the test tab raises SelectedTabChanged, which shows the alternatives again if the
    ''' result exists.
    ''' </summary>
    Private Sub OnTestLocatorButtonTestClicked(ByVal eMode As ILocatorDialog.eTestExecutionMode) Handles TestLocatorButton.TestClicked

        Test(eMode)

        Me.tabScriptLocator.SelectedTab = Me.tabScriptLocator.Tabs(TAB_TEST)
    End Sub

    ''' <summary>
    ''' The script window receives an empty class name when no class has been set.
    ''' </summary>
    Private Sub btnScript_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnScript.Click

        Dim sClassName As String

        sClassName = ""
        If Not _cscClass Is Nothing Then
            sClassName = _cscClass.Name
        End If

        If Not pApplicationWindow Is Nothing Then
            pApplicationWindow.ShowScriptWindow(sClassName)
        End If
    End Sub

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click

        Me.Close()

    End Sub

    Private Sub CtlLocatorRegions1_Changed() Handles CtlLocatorRegions1.Changed
        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' Maps the selected tab to a help id: tab 0 gives 1000, tab 1 gives 1001 and tab 2 gives 1002;
    ''' any other index raises no event.
    ''' </summary>
    Private Sub InternalShowHelp()
        Dim selTabIndex As Integer

        selTabIndex = Me.tabScriptLocator.SelectedTab.Index

        Select Case selTabIndex

            Case TAB_FIELDTYPE
                RaiseEvent ShowHelp(HELP_CONTEXT_ID_FIELDTYPE)
            Case TAB_REGION
                RaiseEvent ShowHelp(1001)
            Case TAB_TEST
                RaiseEvent ShowHelp(1002)
        End Select
    End Sub
    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    ''' <summary>
    ''' Refreshes the alternatives only when the test tab is entered and the document already holds
    ''' a result named after this locator.
    ''' </summary>
    Private Sub tabScriptLocator_SelectedTabChanged(ByVal sender As Object, ByVal e As SelectedTabChangedEventArgs) Handles tabScriptLocator.SelectedTabChanged
        If Not e.Tab Is Nothing Then
            If e.Tab.Index = TAB_TEST Then
                If Not _xDoc Is Nothing Then
                    If _xDoc.Locators.Exists(_locatorDef.Name) Then
                        CtlLocatorTest1.DisplayAlternatives(_viewer, _locatorDef, _xDoc.Locators.ItemByName(_locatorDef.Name))
                    End If
                End If
            End If
        End If
    End Sub

End Class
