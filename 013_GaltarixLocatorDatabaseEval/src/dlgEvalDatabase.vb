' Property dialog for a database-evaluator locator, where the user picks a non-CSV project
' database, maps its fields, edits advanced settings and test-runs the locator on the current
' document. Start must run first: it stores the project, class and locator definition, casts the
' locator method to the evaluator that most other methods read, and fills the child controls.
' SetDocNode supplies the document that Test needs, and it shows or hides the test-results tab.
' Edits in the combo and the child controls are reported through Modified. Closing and testing
' both save the child controls to the locator definition first, and the window size is kept in the
' registry between sessions.
Imports System.Resources
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.DBEvaluator
Imports Galtarix.Locator
Imports Galtarix.Transformation
Imports Galtarix.Shared
Imports Galtarix.Transformation.Shared.Registry

Public Class dlgEvalDatabase
    Implements ILocatorDialog

#Region "Member variables"

    ''' <summary>
    ''' Nothing when no document node is set or the node has no XDoc representation, and then Test
    ''' does nothing.
    ''' </summary>
    Private m_oXDoc As Galtarix.Cascade.XDoc.CscXDocument
    Private m_oProject As CscProject
    Private m_oLocatorDef As CscLocatorDef
    Private m_oDatabaseEval As CscDatabaseEvaluator
    ''' <summary>
    ''' True only while Start fills the controls, so cmbDatabase_SelectionChanged does not write the
    ''' name back or raise Modified during setup.
    ''' </summary>
    Private m_bDuringLoad As Boolean
    Private m_oDocNode As CscDocNode
    Private m_oClass As CscClass
    Private m_oViewer As IDocumentViewer

#End Region

#Region "Context IDs"
    ''' <summary>
    ''' Help context IDs that InternalShowHelp sends for the selected tab index 0, 1 or 2.
    ''' </summary>
    Const lCONTEXTID_DATABASE = 1180
    Const lCONTEXTID_ADVANCED = 1181
    Const lCONTEXTID_TESTRESULTS = 1182
#End Region

#Region "TAB constants"
    Private Const TAB_DATABASE = 0
    Private Const TAB_ADVANCED = 1
    Private Const TAB_TEST = 2
#End Region

    Private m_oResMgr As ResourceManager = New ResourceManager("Galtarix.Locator.DatabaseEval.dlgEvalDatabase_lng", _
                                                               GetType(dlgEvalDatabase).Module.Assembly)

#Region " Constants"

    ''' <summary>
    ''' Prefix for the registry value names, which become "LocDatabaseEval.Height" and
    ''' "LocDatabaseEval.Width".
    ''' </summary>
    Const REG_LOCNAME As String = "LocDatabaseEval"

#End Region

    ''' <summary>
    ''' The Test button is enabled only when bFlag is set and a database is chosen. The tab is
    ''' switched away before it is hidden so that no hidden tab stays selected.
    ''' </summary>
    Private Sub EnableTestResults(ByVal bFlag As Boolean)
        TestButtons1.EnableTest(bFlag And (m_oDatabaseEval.DatabaseName <> ""))
        If Not bFlag AndAlso UltraTabControl1.SelectedTab Is UltraTabControl1.Tabs.Item("Test Results") Then
            UltraTabControl1.Tabs.Item(0).Selected = True
        End If
        UltraTabControl1.Tabs.Item("Test Results").Visible = bFlag
    End Sub

    ''' <summary>
    ''' Index 0 is always the localized "no database" entry, and CSV databases are left out of the
    ''' list. FindStringExact returns -1 when there is no match, so nIdx &gt; 0 means a real
    ''' database. For example, a stored name "Vendors" that is no longer in the project gives -1, so
    ''' the combo shows entry 0 and the evaluator's name is cleared.
    ''' </summary>
    Private Sub FillDatabaseCombo()
        Dim nIdx As Integer
        Dim strDatabaseName As String
        Dim strDatabase As String

        strDatabaseName = m_oDatabaseEval.DatabaseName
        cmbDatabase.Items.Clear()
        cmbDatabase.Items.Add(m_oResMgr.GetString("NoDatabase"))
        For nIdx = 0 To m_oProject.Databases.Count - 1
            If m_oProject.Databases.Item(nIdx).DatabaseType <> CscDatabaseType.CscDatabaseCsv Then
                strDatabase = m_oProject.Databases.Item(nIdx).Name
                cmbDatabase.Items.Add(strDatabase)
            End If
        Next

        nIdx = cmbDatabase.FindStringExact(strDatabaseName)

        If nIdx > 0 Then
            cmbDatabase.SelectedIndex = nIdx
        Else
            cmbDatabase.SelectedIndex = 0
            If Len(strDatabaseName) > 0 Then
                m_oDatabaseEval.DatabaseName = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reduces the evaluator's "Locator.Field" names to distinct locator names, in order of first
    ''' appearance. For example, {"Addr.Street", "Addr.City", "", "Date"} gives {"Addr", "Date"}.
    ''' Empty names are skipped, and any exception, such as LocatorNames being Nothing, yields an
    ''' empty list.
    ''' </summary>
    Private Function GetInputLocators() As Generic.List(Of String)
        Dim saNames() As String
        Dim lIdx As Integer
        Dim lNumLocs As Integer
        Dim lPreviousIdx As Integer
        Dim bIsDuplicate As Boolean
        Dim InternalList As New Generic.List(Of String)
        Dim OutputList As New Generic.List(Of String)

        Try
            ' Extract locator names
            saNames = m_oDatabaseEval.LocatorNames

            ' Put locator names in list without field names
            If (saNames.GetUpperBound(0) > -1) Then
                lNumLocs = saNames.GetLength(0) - 1
                For lIdx = 0 To lNumLocs
                    If (saNames(lIdx).Length > 0) Then
                        ' Only the part before the first dot is kept as the locator name.
                        Dim SplittedStrings() As String = saNames(lIdx).Split(CChar("."))
                        If (SplittedStrings.GetUpperBound(0) > -1) Then
                            InternalList.Add(SplittedStrings(0))
                        Else
                            InternalList.Add(saNames(lIdx))
                        End If
                    End If
                Next
            End If

            ' Put locator names in list without duplicates
            For lIdx = 0 To InternalList.Count - 1
                bIsDuplicate = False
                For lPreviousIdx = 0 To lIdx - 1
                    If (InternalList(lIdx) = InternalList(lPreviousIdx)) Then
                        bIsDuplicate = True
                        Exit For
                    End If
                Next
                If Not bIsDuplicate Then
                    OutputList.Add(InternalList(lIdx))
                End If
            Next

            Return OutputList
        Catch
        End Try
        Return New Generic.List(Of String)()
    End Function

    ''' <summary>
    ''' The database dialog can add or remove project databases, so the combo is refilled, which may
    ''' clear the stored name. The test tab and the mapping grid's field types are then checked
    ''' again.
    ''' </summary>
    Private Sub btnShowAddrSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btnShowAddrSettings.Click

        pApplicationWindow.ShowDatabaseDialog()
        FillDatabaseCombo()
        EnableTestResults(Not (m_oXDoc Is Nothing))

        CtlMappingGrid1.CheckFieldTypes()

    End Sub

    Private Sub cmbDatabase_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles cmbDatabase.SelectionChanged
        If Not m_bDuringLoad Then
            ' The placeholder text maps to an empty DatabaseName, but the grid still receives the
            ' raw combo text.
            If cmbDatabase.Text = m_oResMgr.GetString("NoDatabase") Then
                m_oDatabaseEval.DatabaseName = ""
            Else
                m_oDatabaseEval.DatabaseName = cmbDatabase.Text
            End If
            CtlMappingGrid1.FillGrid(m_oProject, cmbDatabase.Text)

            EnableTestResults(Not (m_oXDoc Is Nothing))
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub dlgEvalDatabase_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        RaiseEvent DialogGotFocus()
    End Sub

    Private Sub dlgEvalDatabase_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        RaiseEvent DialogLostFocus()
    End Sub

    Private Sub dlgEvalDatabase_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' The size saved here is read back by Start the next time the dialog opens.
        RegistryAccessor.Instance.SetValue((REG_ROOT & "\" & "\" & REG_SEC_SETTINGS), REG_LOCNAME & ".Height", Me.Height.ToString())
        RegistryAccessor.Instance.SetValue((REG_ROOT & "\" & "\" & REG_SEC_SETTINGS), REG_LOCNAME & ".Width", Me.Width.ToString())
    End Sub

    Private Sub dlgEvalDatabase_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
                InternalShowHelp()
        End Select
    End Sub

    Private Sub dlgEvalDatabase_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        UltraTabControl1.Tabs.Item("General").Text = m_oResMgr.GetString("TabDatabase")
        UltraTabControl1.Tabs.Item("Advanced").Text = m_oResMgr.GetString("TabAdvanced")
        UltraTabControl1.Tabs.Item("Test Results").Text = m_oResMgr.GetString("TabTestResults")

    End Sub

    Private Sub CtlMappingGrid1_Changed() Handles CtlMappingGrid1.Changed
        RaiseEvent Modified()
    End Sub

    Private Sub ctlAdvanced_Changed() Handles ctlAdvanced.Changed
        RaiseEvent Modified()
    End Sub

    Public Event DialogGotFocus() Implements ILocatorDialog.DialogGotFocus
    Public Event DialogLostFocus() Implements ILocatorDialog.DialogLostFocus
    Public Event Modified() Implements ILocatorDialog.Modified
    Public Event SubfieldsChanged(ByVal oldSubfieldName As String, ByVal newSubfieldName As String) Implements ILocatorDialog.SubfieldsChanged
    Public Event SubfieldDeleted(ByVal subfieldName As String) Implements ILocatorDialog.SubfieldDeleted
    Public Event ShowFormatter(ByVal formatterName As String) Implements ILocatorDialog.ShowFormatter
    Public Event ShowHelp(ByVal ContextId As Integer) Implements ILocatorDialog.ShowHelp

    Public Sub SaveChanges() Implements ILocatorDialog.SaveChanges
    End Sub

    ''' <summary>
    ''' The old document and its results are dropped first, so a node without an XDoc representation
    ''' leaves Test disabled and the result grid empty.
    ''' </summary>
    Public Sub SetDocNode(ByVal oDocNode As CscDocNode, ByVal bTextEditable As Boolean) Implements ILocatorDialog.SetDocNode
        m_oXDoc = Nothing
        m_oDocNode = oDocNode
        Me.ctlTestResult.ClearResultGrid()
        If Not (m_oDocNode Is Nothing) Then
            Dim oXDocNode As Galtarix.Cascade.Project.CscXDocNode = DirectCast(m_oDocNode.GetRepresentation("XDoc"), Galtarix.Cascade.Project.CscXDocNode)
            If Not (oXDocNode Is Nothing) Then
                m_oXDoc = oXDocNode.XDoc
                EnableTestResults(True)
            Else
                EnableTestResults(False)
            End If
        Else
            EnableTestResults(False)
        End If
    End Sub

    ''' <summary>
    ''' The steps run in order. The flag is raised before the combo is filled, and m_oDatabaseEval
    ''' is assigned before FillDatabaseCombo and EnableTestResults read it. The CType cast throws if
    ''' the locator method is not a CscDatabaseEvaluator.
    ''' </summary>
    Public Sub Start(ByVal oProj As CscProject, ByVal oClass As CscClass, ByVal s As Generic.List(Of String), ByVal oLocDef As CscLocatorDef, ByVal oDocView As IDocumentViewer, ByVal extTrainingSet As Transformation.IDocumentSetReadOnly) Implements ILocatorDialog.Start
        Dim nHeight As Integer
        Dim nWidth As Integer

        m_bDuringLoad = True
        m_oProject = oProj
        m_oLocatorDef = oLocDef
        m_oClass = oClass

        TestButtons1.Init(m_oLocatorDef.Name)

        ' Set title
        Me.Text = LocatorExt.PropertyDlgCaption(oLocDef.LocatorMethod.DisplayName, oLocDef.Name)
        Me.Icon = System.Drawing.Icon.FromHandle(oLocDef.LocatorMethod.DisplayIcon(True))

        ' The current size is the default, so the designer size is kept until a size has been
        ' saved. CInt throws if the stored text is not numeric.
        nHeight = CInt(RegistryAccessor.Instance.GetValue(REG_ROOT & "\" & "\" & REG_SEC_SETTINGS, REG_LOCNAME & ".Height", Me.Height.ToString()))
        nWidth = CInt(RegistryAccessor.Instance.GetValue(REG_ROOT & "\" & "\" & REG_SEC_SETTINGS, REG_LOCNAME & ".Width", Me.Width.ToString()))

        If Me.Height <> nHeight Then
            Me.Height = nHeight
        End If

        If Me.Width <> nWidth Then
            Me.Width = nWidth
        End If

        m_oDatabaseEval = CType(m_oLocatorDef.LocatorMethod, CscDatabaseEvaluator)

        m_oViewer = oDocView

        FillDatabaseCombo()

        EnableTestResults(True) 'Enable/disable test results upon having DatabaseName (see EnableTestResults())

        CtlMappingGrid1.Init(oProj, oClass, s, oLocDef)

        Me.ctlAdvanced.Init(oLocDef)

        Me.ctlTestResult.ClearResultGrid()

        m_bDuringLoad = False

        Me.Show()
    End Sub

    ''' <summary>
    ''' Any tab index other than 0, 1 or 2 raises no help event.
    ''' </summary>
    Private Sub InternalShowHelp()
        Dim n As Integer

        n = UltraTabControl1.SelectedTab.Index
        Select Case n
            Case 0
                RaiseEvent ShowHelp(lCONTEXTID_DATABASE)
            Case 1
                RaiseEvent ShowHelp(lCONTEXTID_ADVANCED)
            Case 2
                RaiseEvent ShowHelp(lCONTEXTID_TESTRESULTS)
        End Select
    End Sub

    ''' <summary>
    ''' The input locators run before this locator so that the fields it reads are filled on the
    ''' XDoc. The results grid is then built from the evaluator's field names and the XDoc field at
    ''' this locator's index.
    ''' </summary>
    Private Sub Test(ByVal eMode As ILocatorDialog.eTestExecutionMode)
        If (Not m_oXDoc Is Nothing) Then
            Try
                ' Execute input locators
                Me.Cursor = Cursors.WaitCursor
                Dim InputLocators As Generic.List(Of String) = GetInputLocators()

                Testing.ExecuteInputLocators(eMode, m_oClass, m_oLocatorDef, m_oXDoc, InputLocators)

                ' Locate field
                CType(m_oClass, ICscClass).Locate(m_oXDoc, m_oLocatorDef.Index)
                m_oViewer.HighlightMode = eHighlightMode.ehmShowAllFields

                ' Create results grid
                Dim saFieldNames() As String
                saFieldNames = m_oDatabaseEval.FieldNames
                Me.ctlTestResult.FillResultGrid(saFieldNames, m_oLocatorDef, DirectCast(m_oXDoc, Galtarix.Cascade.XDoc.CscXDocument), _
                                                DirectCast(m_oXDoc.Locators.ItemByIndex(m_oLocatorDef.Index), Galtarix.Cascade.XDoc.CscXDocField))

                ' Switch to test results tab
                UltraTabControl1.SelectedTab = UltraTabControl1.Tabs.Item("Test Results")

            Catch exception As System.Exception
                ' The cursor is reset before the error dialog opens, so the dialog does not show
                ' the wait cursor. Finally resets it again on every path.
                Cursor = Cursors.Default
                dlgErrorMessage.ShowErrorEx(exception, Me, AppTitle, "")
            Finally
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The child controls write their edits to the locator definition before the dialog closes.
    ''' </summary>
    Private Sub TestButtons1_CloseClicked() Handles TestButtons1.CloseClicked
        CtlMappingGrid1.Save()
        Me.ctlAdvanced.Save()
        Me.Close()
    End Sub

    Private Sub TestButtons1_HelpClicked() Handles TestButtons1.HelpClicked
        InternalShowHelp()
    End Sub

    ''' <summary>
    ''' Saving first means the test runs with the edits currently shown rather than with the last
    ''' saved settings.
    ''' </summary>
    Private Sub TestButtons1_TestClicked(ByVal eMode As ILocatorDialog.eTestExecutionMode) Handles TestButtons1.TestClicked
        CtlMappingGrid1.Save()
        Me.ctlAdvanced.Save()
        Test(eMode)
    End Sub
End Class
