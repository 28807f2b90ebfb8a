Imports Galtarix.Cascade.InvHeaderLoc
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Locator

''' <summary>
''' Property dialog of an invoice header locator: the format locators page, a keyword page for the keyword list of each
''' header field, and the test results. The pages write every edit straight into the locator given to Start.
''' </summary>
Public Class dlgLocInvHeader
    Implements ILocatorDialog

    Private m_oResMgr As New System.Resources.ResourceManager("Galtarix.Locator.InvHeader.dlgLocInvHeader_lng", GetType(dlgLocInvHeader).Module.Assembly)
    Private m_oLocatorDef As CscLocatorDef
    Private m_oClass As CscClass
    Private m_oViewer As IDocumentViewer
    Private m_oXDoc As CscXDocument

    ' The test results tab's help topic, which the locator dialogs share.
    Private Const HELP_CONTEXT_ID_TEST As Integer = 1002
    Private Const TAB_FORMATLOCATORS As String = "Format Locators"
    Private Const TAB_TEST As String = "Test Results"

    Public Event DialogGotFocus() Implements ILocatorDialog.DialogGotFocus
    Public Event DialogLostFocus() Implements ILocatorDialog.DialogLostFocus
    Public Event Modified() Implements ILocatorDialog.Modified
    Public Event SubfieldsChanged(ByVal OldName As String, ByVal NewName As String) Implements ILocatorDialog.SubfieldsChanged
    Public Event SubfieldDeleted(ByVal Name As String) Implements ILocatorDialog.SubfieldDeleted
    Public Event ShowFormatter(ByVal FormatterName As String) Implements ILocatorDialog.ShowFormatter
    Public Event ShowHelp(ByVal nContextId As Integer) Implements ILocatorDialog.ShowHelp

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        tabInvHeaderLoc.Tabs(TAB_FORMATLOCATORS).Text = m_oResMgr.GetString("TabFormatLocators")
        tabInvHeaderLoc.Tabs(TAB_TEST).Text = m_oResMgr.GetString("TabTestResults")
    End Sub

    ''' <summary>
    ''' The pages write each edit into the locator at once, so there is nothing left here to store.
    ''' </summary>
    Public Sub SaveChanges() Implements ILocatorDialog.SaveChanges
    End Sub

    Public Sub Start(ByVal oProj As CscProject, ByVal oClass As CscClass, ByVal s As List(Of String), ByVal oLocDef As CscLocatorDef, _
                     ByVal oDocView As IDocumentViewer, ByVal extTrainingSet As Galtarix.Transformation.IDocumentSetReadOnly) Implements ILocatorDialog.Start
        m_oLocatorDef = oLocDef
        m_oClass = oClass
        m_oViewer = oDocView
        Dim oInvHeaderLoc As CscInvHeaderLocator = CType(oLocDef.LocatorMethod, CscInvHeaderLocator)

        TestButtons1.SetSupportInputLocator(False)
        TestButtons1.Init(oLocDef.Name)
        Me.Text = LocatorExt.PropertyDlgCaption(oLocDef.LocatorMethod.DisplayName, oLocDef.Name)
        Me.Icon = System.Drawing.Icon.FromHandle(oLocDef.LocatorMethod.DisplayIcon(True))

        CtlFormatLocators1.Init(oProj, oLocDef, s)
        ' A keyword page for each header field, in the order of the page's highlight colours, before the test results.
        AddKeywordPage(oProj, "KeywordsOrderNumber", oInvHeaderLoc.OrderNumberKeywords)
        AddKeywordPage(oProj, "KeywordsOrderDate", oInvHeaderLoc.OrderDateKeywords)
        AddKeywordPage(oProj, "KeywordsInvoiceNumber", oInvHeaderLoc.InvoiceNumberKeywords)
        AddKeywordPage(oProj, "KeywordsInvoiceDate", oInvHeaderLoc.InvoiceDateKeywords)
        AddKeywordPage(oProj, "KeywordsNetAmount", oInvHeaderLoc.NetAmountKeywords)
        AddKeywordPage(oProj, "KeywordsTotal", oInvHeaderLoc.TotalKeywords)
        AddKeywordPage(oProj, "KeywordsTax", oInvHeaderLoc.TaxKeywords)

        CtlLocatorTest1.Clear(oLocDef)
        ' Without a viewer nothing can be shown, so the test results tab is hidden.
        EnableTestResults(m_oViewer IsNot Nothing)
        tabInvHeaderLoc.Tabs(TAB_FORMATLOCATORS).Selected = True

        Me.Show()
    End Sub

    ''' <summary>A tab holding a keyword page on one of the locator's keyword lists; the key names its tab and group.</summary>
    Private Sub AddKeywordPage(ByVal oProj As CscProject, ByVal sKey As String, ByVal oKeywordList As CscInvHeaderLocKeywords)
        Dim oTab As Infragistics.Win.UltraWinTabControl.UltraTab = tabInvHeaderLoc.Tabs.Insert(tabInvHeaderLoc.Tabs(TAB_TEST).Index)
        oTab.Key = sKey
        oTab.Text = m_oResMgr.GetString(sKey)
        Dim oPage As New ctlKeywords()
        oPage.Name = "Ctl" & sKey
        oPage.Dock = DockStyle.Fill
        oTab.TabPage.Controls.Add(oPage)
        oPage.Init(oProj, oKeywordList, Galtarix.Shared.modMain.AppTitle, oTab.Text)
        AddHandler oPage.Modified, AddressOf Page_Modified
    End Sub

    Public Sub SetDocNode(ByVal oDocNode As CscDocNode, ByVal bTextEditable As Boolean) Implements ILocatorDialog.SetDocNode
        ' Cleared first, so that a node without a document keeps none of the previous one; Test does nothing then.
        m_oXDoc = Nothing
        CtlLocatorTest1.Clear(m_oLocatorDef)
        If oDocNode IsNot Nothing Then
            Dim oXDocNode As CscXDocNode = oDocNode.GetRepresentation("XDoc")
            If oXDocNode IsNot Nothing Then
                m_oXDoc = oXDocNode.XDoc
            End If
        End If
        EnableTestResults(m_oXDoc IsNot Nothing)
    End Sub

    Private Sub EnableTestResults(ByVal bFlag As Boolean)
        TestButtons1.EnableTest(bFlag)
        tabInvHeaderLoc.Tabs(TAB_TEST).Visible = bFlag
        If Not bFlag Then
            tabInvHeaderLoc.Tabs(TAB_FORMATLOCATORS).Selected = True
        End If
    End Sub

    Private Sub Test()
        If m_oXDoc Is Nothing Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            m_oClass.Locate(m_oXDoc, m_oLocatorDef.Index)
            CtlLocatorTest1.DisplayAlternatives(m_oViewer, m_oLocatorDef, m_oXDoc.Locators.ItemByName(m_oLocatorDef.Name))
        Catch ex As Exception
            ' The cursor is restored before the error dialog opens.
            Me.Cursor = Cursors.Default
            Galtarix.Shared.dlgErrorMessage.ShowErrorEx(ex, Me, Galtarix.Shared.modMain.AppTitle, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub Page_Modified()
        RaiseEvent Modified()
    End Sub

    Private Sub CtlFormatLocators1_Modified() Handles CtlFormatLocators1.Modified
        RaiseEvent Modified()
    End Sub

    Private Sub dlgLocInvHeader_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        RaiseEvent DialogGotFocus()
    End Sub

    Private Sub dlgLocInvHeader_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        RaiseEvent DialogLostFocus()
    End Sub

    Private Sub TestButtons1_TestClicked(ByVal eMode As ILocatorDialog.eTestExecutionMode) Handles TestButtons1.TestClicked
        Test()
        tabInvHeaderLoc.Tabs(TAB_TEST).Selected = True
    End Sub

    Private Sub TestButtons1_CloseClicked() Handles TestButtons1.CloseClicked
        Me.Close()
    End Sub

    ''' <summary>Only the test results tab has a help topic.</summary>
    Private Sub TestButtons1_HelpClicked() Handles TestButtons1.HelpClicked
        If tabInvHeaderLoc.SelectedTab IsNot Nothing AndAlso tabInvHeaderLoc.SelectedTab.Key = TAB_TEST Then
            RaiseEvent ShowHelp(HELP_CONTEXT_ID_TEST)
        End If
    End Sub

End Class
