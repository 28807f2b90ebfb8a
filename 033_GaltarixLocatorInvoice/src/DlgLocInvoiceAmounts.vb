' Edits the settings of an amount-extraction locator in a tabbed dialog and lets the user test it
' against a sample document. Start receives the project, class, locator definition and optional
' viewer, restores the saved window size and initialises each tab control. SetDocNode supplies the
' sample XDoc, and the Test button saves the tab settings, runs the class's locator on that XDoc
' and shows its alternatives on the test tab. Changes in the child controls are forwarded as one
' Modified event, F1 or the Help button maps the selected tab to a help context, and closing
' stores the window size in the registry.
Imports Galtarix.Locator
Imports Galtarix.Transformation.DocumentSet
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.InvoiceLoc
Imports Galtarix.[Shared]
Imports System.ComponentModel

Public Class dlgLocInvoiceAmounts 
   Implements ILocatorDialog

    ''' <summary>
    ''' Loads the localized tab captions from the named resource embedded in this dialog's assembly;
    ''' LocalizeControls reads it from the constructor.
    ''' </summary>
    Private m_oResMgr As New Resources.ResourceManager("Galtarix.Locator.Invoice.dlgLocInvoiceAmounts_lng", GetType(dlgLocInvoiceAmounts).Module.Assembly)
   Private m_oProject As CscProject ' the current Project
   Private m_oLocatorDef As CscLocatorDef ' automatic locator
   ''' <summary>
   ''' Assigned in Start from oLocDef.LocatorMethod; only CtlInvoiceType receives this typed
   ''' reference.
   ''' </summary>
   Private m_oAmountLoc As CscGerAmountExtraction ' amount locator
   ''' <summary>
   ''' Set by SetDocNode; while it is Nothing, Test does nothing and switching tabs redraws no
   ''' results.
   ''' </summary>
   Private m_oXDoc As Galtarix.Cascade.XDoc.CscXDocument ' the working XDoc
   Private m_oClass As CscClass
   Private m_oViewer As IDocumentViewer ' Interface to doc viewer

   ''' <summary>
   ''' Help context ids raised through ShowHelp by InternalShowHelp, one for each tab that has its
   ''' own constant.
   ''' </summary>
   Private Const HELP_CONTEXT_ID_GENERAL As Integer = 1111
   Private Const HELP_CONTEXT_ID_DOCUMENTTYPE As Integer = 1112
   Private Const HELP_CONTEXT_ID_VALIDATION As Integer = 1113
   Private Const HELP_CONTEXT_ID_ADVANCED As Integer = 1114
   Private Const HELP_CONTEXT_ID_KBASE As Integer = 1242

   ''' <summary>
   ''' Tab positions compared against SelectedTab.Index in InternalShowHelp and in the tab-change
   ''' handler, so they must follow the order of the tabs in tabInvoiceAmounts.
   ''' </summary>
   Const TAB_GENERAL As Integer = 0
   Const TAB_DOCUMENTTYPE As Integer = 1
    Const TAB_VALIDATION As Integer = 2
    Const TAB_ADVANCED As Integer = 3
    Const TAB_KBASE As Integer = 4
   Const TAB_REGIONS As Integer = 5
   Const TAB_TESTRESULTS As Integer = 6

   ''' <summary>
   ''' Prefix for the registry value names, giving for example "LocAmountGroupLoc.Height" and
   ''' "LocAmountGroupLoc.Width".
   ''' </summary>
   Const REG_LOCNAME As String = "LocAmountGroupLoc"


   Public Event DialogGotFocus() Implements ILocatorDialog.DialogGotFocus
   Public Event DialogLostFocus() Implements ILocatorDialog.DialogLostFocus
   Public Event Modified() Implements ILocatorDialog.Modified
   Public Event SubfieldsChanged(ByVal OldName As String, ByVal NewName As String) Implements ILocatorDialog.SubfieldsChanged
   Public Event SubfieldDeleted(ByVal sSubfield As String) Implements ILocatorDialog.SubfieldDeleted
   Public Event ShowFormatter(ByVal FormatterName As String) Implements ILocatorDialog.ShowFormatter
   Public Event ShowHelp(ByVal nContextID As Integer) Implements ILocatorDialog.ShowHelp

   Public Sub New()

      ' This call is required by the Windows Form Designer.
      InitializeComponent()
      ' Runs after InitializeComponent because it looks up tabs by key, and those tabs exist only
      ' once the designer code has created them.
      LocalizeControls()
   End Sub

    ''' <summary>
    ''' Called before closing and before each test run, so the locator definition holds the current
    ''' entries from these three controls.
    ''' </summary>
    Public Sub SaveChanges() Implements ILocatorDialog.SaveChanges
      CtlAmountsGeneral1.Save()
      CtlInvoiceType.Save()
      CtlAmountValidation1.Save()
    End Sub


   Public Sub SetDocNode(ByVal oDocNode As CscDocNode, _
                  ByVal bTextEditable As Boolean) Implements ILocatorDialog.SetDocNode
      Dim oXDocNode As Galtarix.Cascade.Project.CscXDocNode

      ' Cleared first so that a null node, or a node with no "XDoc" representation, leaves no
      ' earlier document behind for Test to use.
      m_oXDoc = Nothing
      CtlLocatorTest1.Clear(m_oLocatorDef)

      If oDocNode Is Nothing = False Then
         oXDocNode = oDocNode.GetRepresentation("XDoc")
         If oXDocNode Is Nothing = False Then
            m_oXDoc = oXDocNode.XDoc
            ' The test tab is shown only when there is both a document to run on and a viewer to
            ' show the results in.
            EnableTestResults(m_oViewer IsNot Nothing)
         Else
            EnableTestResults(False)
         End If
      Else
         EnableTestResults(False)
      End If
   End Sub

   Public Sub Start(ByVal oProj As CscProject, _
                    ByVal oClass As CscClass, _
                    ByVal s As List(Of String), _
                    ByVal oLocDef As CscLocatorDef, _
                    ByVal oDocView As IDocumentViewer, _
                    ByVal extTrainingSet As Galtarix.Transformation.IDocumentSetReadOnly) Implements ILocatorDialog.Start
      Dim nHeight As Integer
      Dim nWidth As Integer

      m_oProject = oProj
      m_oLocatorDef = oLocDef
      m_oClass = oClass
      TestButtons1.SetSupportInputLocator(False)
      TestButtons1.Init(oLocDef.Name)
      Text = LocatorExt.PropertyDlgCaption(oLocDef.LocatorMethod.DisplayName, oLocDef.Name)
      Icon = System.Drawing.Icon.FromHandle(oLocDef.LocatorMethod.DisplayIcon(True))

      ' Set initial dimensions using registry.
      nHeight = CInt(Galtarix.Transformation.[Shared].Registry.RegistryAccessor.Instance.GetValue( _
            modInfo.REG_ROOT & "\\" & modInfo.REG_SEC_SETTINGS, _
            REG_LOCNAME & "." & "Height", _
            CStr(Me.Height)))
      nWidth = CInt(Galtarix.Transformation.[Shared].Registry.RegistryAccessor.Instance.GetValue( _
            modInfo.REG_ROOT & "\\" & modInfo.REG_SEC_SETTINGS, _
            REG_LOCNAME & "." & "Width", _
            CStr(Me.Width)))
      If Me.Height <> nHeight Then
         Me.Height = nHeight
      End If
      If Me.Width <> nWidth Then
         Me.Width = nWidth
      End If

      m_oAmountLoc = oLocDef.LocatorMethod
      m_oViewer = oDocView
      ' Asks the viewer to show all zone information while this dialog is open.
      If m_oViewer IsNot Nothing Then m_oViewer.ZoneInformation = IDocumentViewer.eZoneInformation.All

      CtlLocatorRegions1.Init(m_oViewer, oLocDef.LocatorRegions)

      ' Start decides by the viewer alone; SetDocNode later narrows this to cases where a document
      ' is loaded as well.
      If m_oViewer Is Nothing Then EnableTestResults(False) Else EnableTestResults(True)
      Me.CtlAmountsGeneral1.Init(oProj, oLocDef, s)
      Me.CtlLocatorTest1.Clear(oLocDef)
      Me.CtlAmountTest1.Init(oProj, oLocDef, s)
      Me.CtlInvoiceType.Init(m_oAmountLoc)
      Me.CtlAmountValidation1.Init(oProj, oLocDef)
      Me.CtlKnowledgeBase1.Init(m_oProject, m_oClass, m_oLocatorDef, extTrainingSet)

      ' Show returns at once, so the dialog is modeless and reports back only through its events.
      MyBase.Show()

   End Sub
    Private Sub LocalizeControls()
        tabInvoiceAmounts.Tabs("General").Text = m_oResMgr.GetString("TabGeneral")
        tabInvoiceAmounts.Tabs("Type").Text = m_oResMgr.GetString("TabType")
        tabInvoiceAmounts.Tabs("Test").Text = m_oResMgr.GetString("TabTestResults")
        tabInvoiceAmounts.Tabs("Options").Text = m_oResMgr.GetString("TabOptions")
        tabInvoiceAmounts.Tabs("Regions").Text = m_oResMgr.GetString("TabRegions")
        tabInvoiceAmounts.Tabs("Validation").Text = m_oResMgr.GetString("TabValidation")
        tabInvoiceAmounts.Tabs("KnowledgeBase").Text = m_oResMgr.GetString("TabKnowledgeBase")
    End Sub
   ''' <summary>
   ''' Disposes each child control once the form has closed, then lets the base class finish.
   ''' </summary>
   Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
      Me.CtlAmountTest1.Dispose()
      Me.CtlAmountValidation1.Dispose()
      Me.CtlAmountsGeneral1.Dispose()
      Me.CtlInvoiceType.Dispose()
      Me.CtlKnowledgeBase1.Dispose()
      Me.CtlLocatorRegions1.Dispose()
      Me.CtlLocatorTest1.Dispose()
      MyBase.OnClosed(e)
   End Sub


   Private Sub EnableTestResults(ByVal bFlag As Boolean)
      TestButtons1.EnableTest(bFlag)
      ' When the test tab is being hidden while it is selected, the general tab is selected first,
      ' so that a hidden tab is not left selected.
      If bFlag = False AndAlso tabInvoiceAmounts.SelectedTab Is tabInvoiceAmounts.Tabs("Test") Then
         tabInvoiceAmounts.Tabs(TAB_GENERAL).Selected = True
      End If
      tabInvoiceAmounts.Tabs("Test").Visible = bFlag
   End Sub

   Private Sub dlgLocInvoiceAmounts_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
      RaiseEvent DialogGotFocus()
   End Sub

   Private Sub dlgLocInvoiceAmounts_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
      RaiseEvent DialogLostFocus()
   End Sub

   Private Sub Test()

      ' With no sample document loaded, pressing Test has no effect.
      If m_oXDoc Is Nothing = False Then
         Try
            Me.Cursor = Cursors.WaitCursor

            CtlLocatorTest1.Clear(m_oLocatorDef)

            ' Execute locator
            m_oClass.Locate(m_oXDoc, _
                             m_oLocatorDef.Index)

            CtlLocatorTest1.HighlightAllAlternatives = False

            ' Display results
            CtlLocatorTest1.DisplayAlternatives(m_oViewer, _
                                                m_oLocatorDef, _
                                                m_oXDoc.Locators.ItemByIndex(m_oLocatorDef.Index))

         Catch ex As Exception
            ' The cursor is reset before the error dialog so that it does not appear under a wait
            ' cursor; Finally resets it again on every path.
            Me.Cursor = Cursors.Default
            dlgErrorMessage.ShowErrorEx(ex, Me, Galtarix.Shared.modMain.AppTitle, "")
         Finally
            Me.Cursor = Cursors.Default
         End Try
      End If

   End Sub

   ''' <summary>
   ''' Each child control's change handler raises the same Modified event, so the host learns of an
   ''' edit on any tab.
   ''' </summary>
   Private Sub CtlAmountsGeneral1_Modified() Handles CtlAmountsGeneral1.Modified
      RaiseEvent Modified()
   End Sub

   Private Sub CtlInvoiceType_Modified() Handles CtlInvoiceType.Modified
      RaiseEvent Modified()
   End Sub
    Private Sub InternalShowHelp()
        ' Tab positions 0 to 6 map to a help id; any other index raises no ShowHelp event.
        Dim nTab As Integer = tabInvoiceAmounts.SelectedTab.Index
        Select Case nTab
            Case TAB_GENERAL
                RaiseEvent ShowHelp(HELP_CONTEXT_ID_GENERAL)
            Case TAB_DOCUMENTTYPE
                RaiseEvent ShowHelp(HELP_CONTEXT_ID_DOCUMENTTYPE)
            Case TAB_VALIDATION
                RaiseEvent ShowHelp(HELP_CONTEXT_ID_VALIDATION)
            Case TAB_ADVANCED
                RaiseEvent ShowHelp(HELP_CONTEXT_ID_ADVANCED)
            Case TAB_KBASE
                RaiseEvent ShowHelp(HELP_CONTEXT_ID_KBASE)
            Case TAB_REGIONS
                ' The regions and test results tabs use literal help ids instead of named
                ' constants.
                RaiseEvent ShowHelp(1001)
            Case TAB_TESTRESULTS
                RaiseEvent ShowHelp(1002)
        End Select
    End Sub
   Private Sub CtlAmountTest1_Modified() Handles CtlAmountTest1.Modified
      RaiseEvent Modified()
   End Sub

   Private Sub CtlAmountValidation1_Modified() Handles CtlAmountValidation1.Modified
      RaiseEvent Modified()
   End Sub

   Private Sub CtlLocatorRegions1_Changed() Handles CtlLocatorRegions1.Changed
      RaiseEvent Modified()
   End Sub

   Private Sub CtlKnowledgeBase1_Modified() Handles CtlKnowledgeBase1.Modified
      RaiseEvent Modified()
   End Sub

   ''' <summary>
   ''' Hides the form first, then removes the tabs one at a time, refreshing after each removal,
   ''' until none remain.
   ''' </summary>
   Private Sub dlgLocInvoiceAmount_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
      Me.Visible = False
      Do While tabInvoiceAmounts.Tabs.Count > 0
         tabInvoiceAmounts.Tabs.RemoveAt(0)
         Me.Refresh()
      Loop

   End Sub

   Private Sub tabInvoiceAmounts_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tabInvoiceAmounts.SelectedTabChanged
      If tabInvoiceAmounts.SelectedTab Is Nothing = False Then
         ' Region editing is active only on the regions tab; leaving that tab turns it off and
         ' redraws the last locator result in the viewer.
         If tabInvoiceAmounts.SelectedTab.Index = TAB_REGIONS Then
            CtlLocatorRegions1.Activate()
         Else
            CtlLocatorRegions1.Deactivate()
            If m_oXDoc Is Nothing = False Then
               ' Looks the result up by locator name; the Exists check skips the redraw when the
               ' locator has not yet been run on this document.
               If m_oXDoc.Locators.Exists(m_oLocatorDef.Name) Then
                  CtlLocatorTest1.DisplayAlternatives(m_oViewer, _
                                                      m_oLocatorDef, _
                                                      m_oXDoc.Locators.ItemByName(m_oLocatorDef.Name))
               End If
            End If
         End If
      End If
   End Sub

   Private Sub dlgLocInvoiceAmounts_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
      ' Store height and width using registry.
      Galtarix.Transformation.[Shared].Registry.RegistryAccessor.Instance.SetValue( _
            modInfo.REG_ROOT & "\\" & modInfo.REG_SEC_SETTINGS, _
            REG_LOCNAME & "." & "Height", Me.Height.ToString)
      Galtarix.Transformation.[Shared].Registry.RegistryAccessor.Instance.SetValue( _
            modInfo.REG_ROOT & "\\" & modInfo.REG_SEC_SETTINGS, _
            REG_LOCNAME & "." & "Width", Me.Width.ToString)

   End Sub

   Private Sub dlgLocInvoiceAmounts_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

      ' F1 gives the same help for the selected tab as the Help button does.
      If e.KeyCode = Keys.F1 Then InternalShowHelp()
   End Sub

   Private Sub TestButtons1_CloseClicked() Handles TestButtons1.CloseClicked

      ' Saves the tab settings before closing so that the edits made in the controls reach the
      ' locator definition.
      SaveChanges()
      Me.Close()

   End Sub

   Private Sub TestButtons1_HelpClicked() Handles TestButtons1.HelpClicked

      InternalShowHelp()

   End Sub

   Private Sub TestButtons1_TestClicked(ByVal eMode As ILocatorDialog.eTestExecutionMode) Handles TestButtons1.TestClicked

      ' Saves first so the test runs with the settings now on screen, then switches to the test
      ' tab to show the results.
      SaveChanges()
      Test()
      tabInvoiceAmounts.SelectedTab = tabInvoiceAmounts.Tabs("Test")

   End Sub

End Class
