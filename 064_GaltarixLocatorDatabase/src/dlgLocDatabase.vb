' Implements a non-modal property dialog for a database locator definition, with tabs for the
' database, fields, subsets, regions and test results. Start receives the project, class, locator
' definition and document viewer, restores the stored window size, and compares the chosen
' database with the locator's subfields before it initializes the child controls. SetDocNode
' supplies the document that the test tab uses. Edits from the child controls are pushed back into
' the definition by their Apply calls on save, test and close, and each change is reported to the
' host through the Modified event. The window size is written back to the registry when the form
' closes.
Imports Galtarix.Shared
Imports Galtarix.Locator
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.DBLoc
Imports Galtarix.Transformation
Imports Galtarix.Transformation.Shared
Imports System.ComponentModel

Public Class dlgLocDatabase
    Implements ILocatorDialog

#Region "Constructor"

    ''' <summary>
    ''' Localization runs after InitializeComponent because the tabs it renames are only created
    ''' there.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' Dieser Aufruf ist für den Windows-Formular-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem Aufruf von InitializeComponent() hinzu.
        LocalizeControls()
    End Sub

#End Region

#Region "Dialog Controls and Events"

#Region "Public Events"

    ''' <summary>
    ''' Host notifications required by ILocatorDialog; the handlers below raise focus, modification
    ''' and help events.
    ''' </summary>
    Public Event DialogGotFocus() Implements ILocatorDialog.DialogGotFocus
    Public Event DialogLostFocus() Implements ILocatorDialog.DialogLostFocus
    Public Event Modified() Implements ILocatorDialog.Modified
    Public Event SubfieldsChanged(ByVal oldSubfieldName As String, ByVal newSubfieldName As String) Implements ILocatorDialog.SubfieldsChanged
    Public Event SubfieldDeleted(ByVal szLocatorName As String) Implements ILocatorDialog.SubfieldDeleted
    Public Event ShowFormatter(ByVal formatterName As String) Implements ILocatorDialog.ShowFormatter
    Public Event ShowHelp(ByVal lContextID As Integer) Implements ILocatorDialog.ShowHelp

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Only the database property control is applied here; the field settings are applied on test
    ''' and on closing.
    ''' </summary>
    Public Sub SaveChanges() Implements ILocatorDialog.SaveChanges
        CtlDBLocatorProp1.Apply()
    End Sub

#End Region

#End Region

#Region "Dialog Data"

    ''' <summary>
    ''' State set by Start and SetDocNode and read by the test and tab handlers; _cscXDocument stays
    ''' Nothing until a document node with an XDoc representation is supplied.
    ''' </summary>
    Private _cscLocatorDef As CscLocatorDef
    Private _cscXDocument As CscXDocument
    Private _cscDocNode As CscDocNode
    Private _cscClass As CscClass
    Private _documentViewer As IDocumentViewer


    Private Const HELP_CONTEXT_ID_DATABASE As Integer = 1102
    Private Const HELP_CONTEXT_ID_FIELDS As Integer = 1103
    Private Const HELP_CONTEXT_ID_SUBSETS As Integer = 1220

    ''' <summary>
    ''' Positions in tabDatabaseLocator.Tabs, so they must follow the designer's tab order;
    ''' EnableRegions, EnableTestResults, LocalizeControls and InternalShowHelp all index by them.
    ''' </summary>
    Private Const TAB_DATABASE As Integer = 0
    Private Const TAB_FIELDS As Integer = 1
    Private Const TAB_SUBSETS As Integer = 2
    Private Const TAB_REGIONS As Integer = 3
    Private Const TAB_TEST As Integer = 4

    ''' <summary>
    ''' Prefix of the registry value names, giving "LocDatabaseLoc.Height" and
    ''' "LocDatabaseLoc.Width".
    ''' </summary>
    Private Const REG_LOCNAME As String = "LocDatabaseLoc"
#End Region

#Region "Public Methods"

    Public Sub Start(ByVal oProj As CscProject, ByVal cscClass As CscClass, ByVal s As List(Of String),
        ByVal cscLocatorDef As CscLocatorDef, ByVal documentViewer As IDocumentViewer,
        ByVal extTrainingSet As IDocumentSetReadOnly) Implements ILocatorDialog.Start

        _cscLocatorDef = cscLocatorDef
        _cscClass = cscClass

        TestButtons1.SetSupportInputLocator(False)
        TestButtons1.Init(_cscLocatorDef.Name)
        Me.Text = LocatorExt.PropertyDlgCaption(cscLocatorDef.LocatorMethod.DisplayName, cscLocatorDef.Name)
        Me.Icon = System.Drawing.Icon.FromHandle(cscLocatorDef.LocatorMethod.DisplayIcon(True))
        ' The current size is passed as text with each key, and the result goes through CType to
        ' Integer, so stored text that is not numeric makes the conversion throw.
        Dim newHeight = CType(Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.GetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_LOCNAME & ".Height", Me.Height.ToString()), Integer)
        Dim newWidth = CType(Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.GetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_LOCNAME & ".Width", Me.Width.ToString()), Integer)
        If Me.Height <> newHeight Then
            Me.Height = newHeight
        End If
        If Me.Width <> newWidth Then
            Me.Width = newWidth
        End If

        _documentViewer = documentViewer

        ' Regions and test results both need a viewer; without one both tabs are hidden.
        If _documentViewer Is Nothing Then
            EnableRegions(False)
            EnableTestResults(False)
        Else
            EnableRegions(True)
            EnableTestResults(True)
        End If

        ' CType throws for a locator method of another type, so the Nothing check only covers a
        ' missing method.
        Dim csDBloc = CType(cscLocatorDef.LocatorMethod, CscDatabaseLocator)
        If Not csDBloc Is Nothing Then
            ' An empty name, or a name the project no longer contains, skips the field comparison
            ' and the tab enabling below.
            If csDBloc.DatabaseName.Length > 0 AndAlso oProj.Databases.ItemExists(csDBloc.DatabaseName) Then
                Dim cscDatabase = oProj.Databases.ItemByName(csDBloc.DatabaseName)
                Dim isChanged = GetAreDatabaseFieldsChanged(cscLocatorDef, cscDatabase)

                ' When the stored subfields no longer match the database, the method object is
                ' assigned back to the definition and the user is told; associative databases get
                ' their own message.
                If isChanged Then
                    csDBloc.DatabaseName = csDBloc.DatabaseName
                    cscLocatorDef.AssignLocatorMethod(csDBloc)
                    Dim message = My.Resources.dlgLocDatabase_lng.MsgDBChanged
                    If cscDatabase.DatabaseType = CscDatabaseType.cscDbTypeAss Then
                        message = My.Resources.dlgLocDatabase_lng.MsgASEDBChanged
                    End If
                    MessageBox.Show(message, modMain.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

                ' Called directly so the Fields and Subsets tabs are enabled or disabled for the
                ' database type before the child controls are initialized.
                CtlDBLocatorProp1_DatabaseChanged(cscDatabase.DatabaseType)

            End If
        End If

        ' The child controls all read the same locator definition, so they must be initialized
        ' after any reassignment above.
        CtlDBLocatorProp1.Initialize(oProj, cscLocatorDef)
        CtlDBLocFieldProp1.Initialize(cscLocatorDef)
        CtlDBLocSubsets.Initialize(cscLocatorDef)

        CtlLocatorRegions1.Init(documentViewer, cscLocatorDef.LocatorRegions)

        CtlLocatorTest1.Clear(cscLocatorDef)
        CtlLocatorTest1.HighlightAllAlternatives = False

        ' show dialog as non-modal
        Me.Show()
    End Sub

    ''' <summary>
    ''' Compares the database's fields with the locator's subfields by count first, then name by
    ''' name in the same position. Example: fields A, B, C against subfields A, B gives True from
    ''' the counts; fields A, B against subfields A, C gives True at index 1. Database types not
    ''' listed leave the Boolean at its default False.
    ''' </summary>
    Private Function GetAreDatabaseFieldsChanged(cscLocatorDef As CscLocatorDef, cscDatabase As CscDatabase) As Boolean
        Dim result As Boolean
        Select Case cscDatabase.DatabaseType
            Case CscDatabaseType.cscDbTypeAcc, CscDatabaseType.cscDbTypeSQL
                If (cscDatabase.FieldCount <> cscLocatorDef.SubFieldCount) Then
                    result = True
                Else
                    ' Exit Select on the first mismatch leaves the Select before the reset to
                    ' False, so that line is only reached when every name matches.
                    For i As Integer = 0 To (cscLocatorDef.SubFieldCount - 1)
                        If (cscDatabase.FieldName(i) <> cscLocatorDef.SubFieldName(i)) Then
                            result = True
                            Exit Select
                        End If
                    Next
                    result = False
                End If
            Case CscDatabaseType.cscDbTypeAss
                Dim assDB = cscDatabase.AssociativeSearch
                If (assDB.ColumnCount <> cscLocatorDef.SubFieldCount) Then
                    result = True
                Else
                    For i As Integer = 0 To (cscLocatorDef.SubFieldCount - 1)
                        If (assDB.ColumnName(i) <> cscLocatorDef.SubFieldName(i)) Then
                            result = True
                            Exit For
                        End If
                    Next
                End If
        End Select

        Return result
    End Function

    ''' <summary>
    ''' Each call discards the previous XDocument and test output, so a Nothing node leaves the test
    ''' tab hidden and without results.
    ''' </summary>
    Public Sub SetDocNode(ByVal oDocNode As CscDocNode, ByVal bTextEditable As Boolean) _
       Implements ILocatorDialog.SetDocNode

        _cscXDocument = Nothing

        _cscDocNode = oDocNode

        CtlLocatorTest1.Clear(_cscLocatorDef)

        If Not _cscDocNode Is Nothing Then

            Dim xDocNode As CscXDocNode
            xDocNode = CType(_cscDocNode.GetRepresentation("XDoc"), CscXDocNode)
            If Not xDocNode Is Nothing Then
                _cscXDocument = xDocNode.XDoc

                ' Testing needs both the XDoc and a viewer to show alternatives.
                EnableTestResults(_documentViewer IsNot Nothing)
            Else
                EnableTestResults(False)
            End If
        Else
            EnableTestResults(False)
        End If
    End Sub

    ''' <summary>
    ''' The child controls are disposed explicitly before the base class finishes closing.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        CtlDBLocFieldProp1.Dispose()
        CtlDBLocSubsets.Dispose()
        CtlDBLocatorProp1.Dispose()
        CtlLocatorRegions1.Dispose()
        CtlLocatorTest1.Dispose()
        MyBase.OnClosed(e)
    End Sub

#End Region

#Region "Enable Methods"

    Private Sub EnableRegions(ByVal bFlag As Boolean)
        tabDatabaseLocator.Tabs(TAB_REGIONS).Visible = bFlag
    End Sub

    Private Sub EnableTestResults(ByVal bFlag As Boolean)
        TestButtons1.EnableTest(bFlag)
        ' If the test tab is selected it is left for the database tab first, so a hidden tab never
        ' stays selected.
        If Not bFlag AndAlso tabDatabaseLocator.SelectedTab Is tabDatabaseLocator.Tabs(TAB_TEST) Then
            tabDatabaseLocator.Tabs(TAB_DATABASE).Selected = True
        End If
        tabDatabaseLocator.Tabs(TAB_TEST).Visible = bFlag
    End Sub

#End Region

#Region "LocalizeControls"

    Private Sub LocalizeControls()
        tabDatabaseLocator.Tabs(TAB_DATABASE).Text = My.Resources.dlgLocDatabase_lng.TabDatabase
        tabDatabaseLocator.Tabs(TAB_FIELDS).Text = My.Resources.dlgLocDatabase_lng.TabFields
        tabDatabaseLocator.Tabs(TAB_SUBSETS).Text = My.Resources.dlgLocDatabase_lng.TabSubsets
        tabDatabaseLocator.Tabs(TAB_REGIONS).Text = My.Resources.dlgLocDatabase_lng.TabRegions
        tabDatabaseLocator.Tabs(TAB_TEST).Text = My.Resources.dlgLocDatabase_lng.TabTestResults
    End Sub

#End Region

#Region "Event Handlers: Form"

    Private Sub dlgLocDatabase_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles Me.Deactivate

        RaiseEvent DialogLostFocus()
    End Sub

    Private Sub dlgLocDatabase_Activated(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles Me.Activated

        RaiseEvent DialogGotFocus()
    End Sub

    Private Sub dlgLocDatabase_Closing _
        (ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closing

        ' Both property controls are applied before the tabs are torn down, because removing the
        ' pages below leaves nothing to apply from.
        CtlDBLocatorProp1.Apply()
        CtlDBLocFieldProp1.Apply()

        ' hide form first to avoid flicker
        Me.Visible = False

        ' remove pages from tab
        While tabDatabaseLocator.Tabs.Count > 0

            ' Pages are removed from the front, one at a time with a repaint, until the collection
            ' is empty.
            tabDatabaseLocator.Tabs.RemoveAt(0)

            Me.Refresh()
        End While
    End Sub

#End Region

#Region "Event Handlers: Selection Changed"

    Private Sub tabDatabaseLocator_SelectedTabChanged(ByVal sender As Object,
        ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) _
        Handles tabDatabaseLocator.SelectedTabChanged

        ' The regions control is active only while its tab is shown; every other tab deactivates
        ' it.
        If Not tabDatabaseLocator.SelectedTab Is Nothing Then
            If tabDatabaseLocator.SelectedTab.Index = TAB_REGIONS Then
                CtlLocatorRegions1.Activate()
            ElseIf tabDatabaseLocator.SelectedTab.Index = TAB_TEST Then
                CtlLocatorRegions1.Deactivate()
                ' The test tab shows results already on the document for this locator name without
                ' running the locator again; nothing is shown if the locator has not been run.
                If Not _cscXDocument Is Nothing AndAlso _
                    _cscXDocument.Locators.Exists(_cscLocatorDef.Name) Then
                    CtlLocatorTest1.DisplayAlternatives _
                        (_documentViewer, _cscLocatorDef,
                        _cscXDocument.Locators.ItemByName(_cscLocatorDef.Name))
                End If
            Else
                CtlLocatorRegions1.Deactivate()
            End If
        End If
    End Sub

#End Region

    ' Execute the data the user specifed and display the resulting database fields.
    Private Sub Test()
        ' Without a loaded document nothing runs and the test output stays as it was.
        If Not _cscXDocument Is Nothing Then
            Try
                Me.Cursor = Cursors.WaitCursor
                ' Runs this locator on the document by its index, then reads that same index back
                ' from the document's locators to display the alternatives.
                _cscClass.Locate(_cscXDocument, _cscLocatorDef.Index)

                ' toss results into display window
                CtlLocatorTest1.DisplayAlternatives _
                    (_documentViewer, _cscLocatorDef,
                    _cscXDocument.Locators.ItemByIndex(_cscLocatorDef.Index))

            Catch ex As Exception
                Me.Cursor = Cursors.Default
                dlgErrorMessage.ShowErrorEx(ex, Me, modMain.AppTitle, "")

            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub


    Private Sub CtlDBLocatorProp1_Changed() Handles CtlDBLocatorProp1.Changed
        RaiseEvent Modified()
    End Sub

    Private Sub CtlLocatorRegions1_Changed() Handles CtlLocatorRegions1.Changed
        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' Handles changes from the database control and is also called by Start; for the associative
    ''' type, tab indices 1 and 2 (Fields and Subsets) are disabled, otherwise enabled.
    ''' </summary>
    Private Sub CtlDBLocatorProp1_DatabaseChanged(ByVal databaseType As Galtarix.Cascade.Project.CscDatabaseType) _
        Handles CtlDBLocatorProp1.DatabaseChanged

        ' tell others
        CtlDBLocFieldProp1.DatabaseChanged()
        CtlDBLocSubsets.DatabaseChanged()

        Dim state As Boolean = True
        If databaseType = CscDatabaseType.cscDbTypeAss Then
            state = False
        End If
        tabDatabaseLocator.Tabs(1).Enabled = state
        tabDatabaseLocator.Tabs(2).Enabled = state
    End Sub

    Private Sub CtlDBLocFieldProp1_Changed() Handles CtlDBLocFieldProp1.Changed
        RaiseEvent Modified()
    End Sub

    Private Sub CtlDBLocSubsets_Changed() Handles CtlDBLocSubsets.Changed
        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' Maps the selected tab to a help context ID and raises ShowHelp, so the host shows help for
    ''' the page in view.
    ''' </summary>
    Private Sub InternalShowHelp()

        Dim nIndex As Integer = tabDatabaseLocator.SelectedTab.Index

        Select Case nIndex
            Case TAB_DATABASE
                RaiseEvent ShowHelp(HELP_CONTEXT_ID_DATABASE)
            Case TAB_FIELDS
                RaiseEvent ShowHelp(HELP_CONTEXT_ID_FIELDS)
            Case TAB_SUBSETS
                RaiseEvent ShowHelp(HELP_CONTEXT_ID_SUBSETS)
            Case TAB_REGIONS
                RaiseEvent ShowHelp(1001)
            Case TAB_TEST
                RaiseEvent ShowHelp(1002)
        End Select

    End Sub


    ''' <summary>
    ''' F1 here and the help button both lead to InternalShowHelp.
    ''' </summary>
    Private Sub dlgLocDatabase_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then

            InternalShowHelp()

        End If
    End Sub

    ''' <summary>
    ''' Writes the size under the same keys that Start reads, so the next opening restores it.
    ''' </summary>
    Private Sub dlgLocDatabase_FormClosing(ByVal sender As System.Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.SetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_LOCNAME & ".Height", Me.Height.ToString())
        Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.SetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_LOCNAME & ".Width", Me.Width.ToString())
    End Sub

    ''' <summary>
    ''' Closing also runs the Closing handler, which applies both property controls again.
    ''' </summary>
    Private Sub TestButtons1_CloseClicked() Handles TestButtons1.CloseClicked
        CtlDBLocatorProp1.Apply()
        Me.Close()
    End Sub

    Private Sub TestButtons1_HelpClicked() Handles TestButtons1.HelpClicked
        InternalShowHelp()
    End Sub

    ''' <summary>
    ''' Both property controls are applied first so the run uses the settings currently entered in
    ''' the dialog.
    ''' </summary>
    Private Sub TestButtons1_TestClicked(ByVal eMode As ILocatorDialog.eTestExecutionMode) Handles TestButtons1.TestClicked
        CtlDBLocatorProp1.Apply()
        CtlDBLocFieldProp1.Apply()

        Test()

        ' Index 4 is the test tab, so the results are brought into view after the run.
        Me.tabDatabaseLocator.SelectedTab = Me.tabDatabaseLocator.Tabs(4)
    End Sub

End Class
