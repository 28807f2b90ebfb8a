' A property dialog for an OCR voting evaluator locator. Start passes the project, class and
' locator definition to the mapping grid, restores the saved window size and shows the form. The
' host then calls SetDocNode with a document. When that document has an XDoc, the test tab is
' enabled and the results are refreshed without rerunning any locator. Test first validates the
' mapping grid, then can rerun the input locators found by GetInputLocators and this locator
' before it fills the result grid. Closing applies the same validation and can cancel the close,
' while FormClosing stores the size under the registry keys that Start reads.
Imports System.ComponentModel
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports System.Windows.Forms
Imports System.Resources
Imports Galtarix.Transformation.Shared.Registry
Imports Galtarix.Cascade.OCRVotingEvaluator

Public Class dlgEvalOCRVoting
    Implements ILocatorDialog


#Region "Members"
    Private m_oLocatorDef As CscLocatorDef
    Private m_oDocNode As CscDocNode
    Private m_oClass As CscClass
    Private m_oViewer As IDocumentViewer
    ''' <summary>
    ''' Set only by SetDocNode and Nothing when the current node has no XDoc representation; Test
    ''' skips all locating and result filling while it is Nothing.
    ''' </summary>
    Private m_oXDoc As CscXDocument
    ''' <summary>
    ''' Cast from the locator definition's method in Start, so GetInputLocators must not run before
    ''' Start.
    ''' </summary>
    Private m_oOCRVotingEval As CscOCRVotingEvaluator
    Private m_strLocFields() As String
    ''' <summary>
    ''' Supplies the localized tab captions and the validation message shown by Test and Closing.
    ''' </summary>
    Private m_oResMgr As System.Resources.ResourceManager = _
        New ResourceManager("Galtarix.Locator.OCRVotingEval.dlgEvalOCRVoting_lng", GetType(dlgEvalOCRVoting).Module.Assembly)

    ''' <summary>
    ''' Help context IDs raised through ShowHelp, chosen by the selected tab in InternalShowHelp.
    ''' </summary>
    Private Const lCONTEXTID_VOTERMAPPING As Integer = 1190
    Private Const lCONTEXTID_VOTERTEST As Integer = 1091

    ''' <summary>
    ''' Tab indices compared with UltraTabControl1.SelectedTab.Index; TAB_TEST is the tab that
    ''' EnableTestResults hides by index 1.
    ''' </summary>
    Private Const TAB_MAPPING As Integer = 0
    Private Const TAB_TEST As Integer = 1

    ''' <summary>
    ''' Prefix of the registry value names, giving for example "LocOCRVotingEval.Height" and
    ''' "LocOCRVotingEval.Width".
    ''' </summary>
    Private Const REG_LOCNAME = "LocOCRVotingEval"
#End Region

#Region "Init"
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    Private Sub Localize()
        ' Tabs are looked up by their keys "General" and "Test Results", so renaming a key in the
        ' designer breaks this lookup.
        With UltraTabControl1
            .Tabs("General").Text = m_oResMgr.GetString("TabGeneral")
            .Tabs("Test Results").Text = m_oResMgr.GetString("TabTestResults")
        End With
    End Sub

    Public Sub Start(ByVal oProj As CscProject, ByVal oClass As CscClass, ByVal s As System.Collections.Generic.List(Of String), ByVal oLocDef As CscLocatorDef, ByVal oDocView As IDocumentViewer, ByVal extTrainingSet As Transformation.IDocumentSetReadOnly) Implements ILocatorDialog.Start

        m_oClass = oClass
        m_oLocatorDef = oLocDef

        TestButtons1.Init(m_oLocatorDef.Name)

        Me.Text = LocatorExt.PropertyDlgCaption(oLocDef.LocatorMethod.DisplayName, oLocDef.Name)
        Me.Icon = System.Drawing.Icon.FromHandle(oLocDef.LocatorMethod.DisplayIcon(True))

        ' The current size is the default, so with no stored value the comparison below finds no
        ' difference and the form keeps its designer size.
        Dim iHt As Integer = CInt(RegistryAccessor.Instance.GetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_LOCNAME & ".Height", Me.Height.ToString()))
        Dim iWd As Integer = CInt(RegistryAccessor.Instance.GetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_LOCNAME & ".Width", Me.Width.ToString()))
        If Me.Height <> iHt Then Me.Height = iHt
        If Me.Width <> iWd Then Me.Width = iWd

        Localize()
        m_oViewer = oDocView

        m_oOCRVotingEval = DirectCast(oLocDef.LocatorMethod, CscOCRVotingEvaluator)

        CtlOCRMappingGrid1.Init(oProj, oClass, s, oLocDef)
        ' An empty field list sets up the result grid with no columns until the first Test fills
        ' it.
        Dim strDummy() As String = {}
        CtlOCRTestResult1.InitGrid(strDummy, Nothing)

        Me.Show()
    End Sub

#End Region

#Region "Private Functions"

    ''' <summary>
    ''' Without a document, the test button is disabled and the results tab is hidden; tab 0 is then
    ''' selected so the hidden tab does not stay active.
    ''' </summary>
    Private Sub EnableTestResults(ByVal bFlag As Boolean)
        TestButtons1.EnableTest(bFlag)
        UltraTabControl1.Tabs(1).Visible = bFlag

        If Not bFlag Then
            UltraTabControl1.Tabs(0).Selected = True
        End If
    End Sub

    ''' <summary>
    ''' Returns the distinct locator names referenced by the voter strings, where the name is the
    ''' text before the first dot, e.g. "LocA.Field1" gives "LocA".
    ''' </summary>
    Private Function GetInputLocators() As List(Of String)
        Dim strAllVoters(-1) As String
        Dim strVoter(-1) As String
        Dim strAddVoter(-1) As String
        Dim strInputLocIDs As List(Of String) = New List(Of String)
        Dim strInputLocIDsFiltered As List(Of String) = New List(Of String)

        Try
            Dim iIdx1 As Integer, iIdx2 As Integer
            Dim strVar() As String
            Dim bFound As Boolean

            m_oOCRVotingEval.GetVotingLocators(strVoter, strAddVoter, strAllVoters)

            ' Additional voters are read only inside this check, so an empty primary voter list
            ' yields an empty result even if additional voters exist.
            If strVoter.GetUpperBound(0) > -1 Then
                ' Loop through all voters and extract locator names 
                For iIdx1 = 0 To strVoter.GetLength(0) - 1
                    If strVoter(iIdx1).Length > 0 Then
                        strVar = strVoter(iIdx1).Split("."c)
                        If strVar.GetUpperBound(0) > -1 Then
                            strInputLocIDs.Add(strVar(0))
                        End If
                    End If
                Next

                ' Loop through all add. voters and extract locator names 
                For iIdx1 = 0 To strAddVoter.GetLength(0) - 1
                    If strAddVoter(iIdx1).Length > 0 Then
                        strVar = strAddVoter(iIdx1).Split("."c)
                        If strVar.GetUpperBound(0) > -1 Then
                            strInputLocIDs.Add(strVar(0))
                        End If
                    End If
                Next
            End If

            ' Removes duplicates while keeping the order of first occurrence by checking each
            ' entry against all earlier ones, e.g. ["A","B","A"] gives ["A","B"].
            For iIdx1 = 0 To strInputLocIDs.Count - 1
                bFound = False
                For iIdx2 = 0 To iIdx1 - 1
                    If strInputLocIDs(iIdx1) = strInputLocIDs(iIdx2) Then
                        ' Found: Delete from list
                        bFound = True
                        Exit For
                    End If
                Next
                If Not bFound Then
                    strInputLocIDsFiltered.Add(strInputLocIDs(iIdx1))
                End If
            Next
            Return strInputLocIDsFiltered
        Catch ex As Exception
            ' Any failure yields an empty list, so Test then runs no input locators.
            Return New List(Of String)
        End Try

    End Function

#End Region

    Private Sub Test(ByVal testExecutionMode As ILocatorDialog.eTestExecutionMode, ByVal executeLocate As Boolean)
        Dim strLocFieldNames(-1) As String
        Dim strLIDs(-1) As String, strResultFlds(-1) As String

        ' The mapping grid fills the three arrays; when it reports invalid field names, nothing is
        ' located and the grid is neither filled nor cleared.
        If Not CtlOCRMappingGrid1.Save(strLocFieldNames, strResultFlds, strLIDs) Then
            'Leeren Ausgabefeldnamen gefunden
            MessageBox.Show(m_oResMgr.GetString("Field name cannot be empty or duplicate"), Galtarix.Shared.modMain.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' Without an XDoc, only the validation above takes place.
        If Not m_oXDoc Is Nothing Then
            Try
                Cursor = Cursors.WaitCursor

                'Alle InputLocs ressetten
                If executeLocate Then
                    ' Get all locators for voter from an additional voter, not only the one from the voter string 
                    Dim strInputLocIDs As List(Of String) = GetInputLocators()

                    ' The input locators run first so that this locator, run next, evaluates their
                    ' fresh results on the same document.
                    Testing.ExecuteInputLocators(testExecutionMode, m_oClass, m_oLocatorDef, m_oXDoc, strInputLocIDs)

                    'Locator selber reseten
                    m_oClass.Locate(m_oXDoc, m_oLocatorDef.Index)
                    m_oViewer.HighlightMode = eHighlightMode.HighlightWord
                End If

                ' Results are shown only when a first field name exists and the locator index lies
                ' within the document's locator collection; otherwise the grid is cleared.
                If strLocFieldNames.Length > 0 AndAlso strLocFieldNames(0).Length > 0 And _
                     m_oLocatorDef.Index < m_oXDoc.Locators.Count Then
                    CtlOCRTestResult1.FillResultGrid(strLocFieldNames, strResultFlds, strLIDs, m_oLocatorDef, m_oXDoc, m_oXDoc.Locators.ItemByIndex(m_oLocatorDef.Index))
                Else
                    CtlOCRTestResult1.ClearResultGrid()
                End If

                ' Only explicit runs switch to the results tab, so the silent refresh from
                ' SetDocNode leaves the user's tab unchanged.
                If executeLocate Then
                    UltraTabControl1.SelectedTab = UltraTabControl1.Tabs(TAB_TEST)
                End If
                Cursor = Cursors.Default
            Catch ex As System.Exception
                Cursor = Cursors.Default
                Galtarix.Shared.dlgErrorMessage.ShowErrorEx(ex, Me, Galtarix.Shared.modMain.AppTitle, "")
            Finally
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub dlgEvalOCRVoting_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim strLocFieldNames(-1) As String
        Dim strLIDs(-1) As String, strResultFlds(-1) As String

        ' The same grid validation as in Test; invalid field names cancel the close so the user
        ' can correct them.
        If Not CtlOCRMappingGrid1.Save(strLocFieldNames, strResultFlds, strLIDs) Then
            'Leeren Ausgabefeldnamen gefunden
            MessageBox.Show(m_oResMgr.GetString("Field name cannot be empty or duplicate"), Galtarix.Shared.modMain.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            e.Cancel = True
        End If
    End Sub

    Private Sub btnAddVoter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddVoter.Click
        CtlOCRMappingGrid1.AddVoter()
    End Sub

    Private Sub btnDeleteVoter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDeleteVoter.Click
        CtlOCRMappingGrid1.DeleteVoter()
    End Sub

    ''' <summary>
    ''' Forwards any mapping grid edit to the host as Modified.
    ''' </summary>
    Private Sub CtlOCRMappingGrid1_Changed() Handles CtlOCRMappingGrid1.Changed
        RaiseEvent Modified()
    End Sub

    Private Sub dlgEvalOCRVoting_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        RaiseEvent DialogGotFocus()
    End Sub

    Private Sub dlgEvalOCRVoting_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Stores the size that Start restores the next time the dialog opens.
        RegistryAccessor.Instance.SetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_LOCNAME & ".Height", Me.Height.ToString())
        RegistryAccessor.Instance.SetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_LOCNAME & ".Width", Me.Width.ToString())
    End Sub

    Private Sub dlgEvalOCRVoting_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F1 shows help for the selected tab, the same as the help button.
        If e.KeyCode = Windows.Forms.Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

#Region "ILocatorDialog"
    Public Event DialogGotFocus() Implements ILocatorDialog.DialogGotFocus

    Public Event DialogLostFocus() Implements ILocatorDialog.DialogLostFocus

    Public Event Modified() Implements ILocatorDialog.Modified

    Public Event SubfieldsChanged(ByVal oldSubfieldName As String, ByVal newSubfieldName As String) Implements ILocatorDialog.SubfieldsChanged

    Public Event SubfieldDeleted(ByVal subfieldName As String) Implements ILocatorDialog.SubfieldDeleted

    Public Event ShowFormatter(ByVal formatterName As String) Implements ILocatorDialog.ShowFormatter

    Public Event ShowHelp(ByVal iContextID As Integer) Implements ILocatorDialog.ShowHelp

    Public Sub SaveChanges() Implements ILocatorDialog.SaveChanges

    End Sub

    Public Sub SetDocNode(ByVal oDocNode As Galtarix.Cascade.Project.CscDocNode, ByVal bTextEditable As Boolean) Implements ILocatorDialog.SetDocNode
        Dim oXDN As CscXDocNode

        ' Cleared first so that a document from an earlier node is never reused when the new node
        ' has none.
        m_oXDoc = Nothing
        m_oDocNode = oDocNode
        If Not m_oDocNode Is Nothing Then
            ' The node's "XDoc" representation is cast to CscXDocNode; a node without one leaves
            ' m_oXDoc as Nothing and hides the test tab.
            oXDN = DirectCast(m_oDocNode.GetRepresentation("XDoc"), CscXDocNode)
            If Not oXDN Is Nothing Then
                'XDoc vorhanden
                m_oXDoc = oXDN.XDoc
                Me.EnableTestResults(True)
            Else
                'XDoc nicht vorhanden
                Me.EnableTestResults(False)
            End If
        Else
            'XDoc nicht vorhanden
            Me.EnableTestResults(False)
        End If

        'Ergebnisse aktualisieren nach Met.wechsel
        Me.Test(ILocatorDialog.eTestExecutionMode.EmbeddedLocatorAndFilter, False)
    End Sub

#End Region

#Region "Help & Buttons"


    ''' <summary>
    ''' Tab indices other than the two constants raise no help event.
    ''' </summary>
    Private Sub InternalShowHelp()
        Select Case UltraTabControl1.SelectedTab.Index
            Case TAB_MAPPING
                RaiseEvent ShowHelp(lCONTEXTID_VOTERMAPPING)
            Case TAB_TEST
                RaiseEvent ShowHelp(lCONTEXTID_VOTERTEST)
        End Select
    End Sub


    Private Sub TestButtons1_CloseClicked() Handles TestButtons1.CloseClicked
        Me.Close()
    End Sub

    Private Sub TestButtons1_HelpClicked() Handles TestButtons1.HelpClicked
        InternalShowHelp()
    End Sub

    ''' <summary>
    ''' A test from the button always reruns the locators, unlike the refresh done by SetDocNode.
    ''' </summary>
    Private Sub TestButtons1_TestClicked(eMode As ILocatorDialog.eTestExecutionMode) Handles TestButtons1.TestClicked
        Test(eMode, True)
    End Sub

#End Region

End Class
