' Edits the settings of a vendor locator definition on a tabbed form with general, PO database,
' banking details and test pages, and tests that locator on a document. Start must run first: it
' stores the project, class, locator definition and viewer, initializes the three settings pages,
' restores the window size from the registry and shows the form without blocking. SetDocNode takes
' the XDoc representation of the chosen document, and the test tab is shown only when one exists.
' A test saves all pages into the definition, runs the input locators and the class extraction on
' that XDoc, and then shows the alternatives. Closing the form saves the pages and writes the
' window size back to the registry.
Imports Infragistics.Win.UltraWinTabControl
Imports System.Windows.Forms
Imports Galtarix.Shared
Imports Galtarix.Locator
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.VendorLocator
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Transformation
Imports Galtarix.Transformation.DocumentSet
Imports Galtarix.Transformation.Shared.Registry

Public Class dlgVendorLoc
    Implements ILocatorDialog


#Region " Const "
    ''' <summary>
    ''' Indexes into tabVendor.Tabs; InternalShowHelp also compares them with SelectedTab.Index, so
    ''' they must follow the order in which the tabs are laid out.
    ''' </summary>
    Private Const TAB_GENERAL As Integer = 0
    Private Const TAB_PODATABASE As Integer = 1
    Private Const TAB_BANKINGDETAILS As Integer = 2
    Private Const TAB_TEST As Integer = 3

    ' Help context IDs.
    Private Const HELP_CONTEXT_ID_GENERAL As Integer = 1360
    Private Const HELP_CONTEXT_ID_PO_DATABASE As Integer = 1361
    Private Const HELP_CONTEXT_ID_BANKING_DETAILS As Integer = 1362

    ''' <summary>
    ''' Prefix for the registry value names, which become "LocVendorLoc.Height" and
    ''' "LocVendorLoc.Width".
    ''' </summary>
    Private Const REG_LOCNAME As String = "LocVendorLoc"
#End Region

#Region " Member Variables "
    Private m_oLocatorDef As CscLocatorDef
    ''' <summary>
    ''' Taken from the definition's LocatorMethod in Start and assigned back to the definition in
    ''' SaveChanges.
    ''' </summary>
    Private m_oVendorLoc As CscVendorLocator
    Private m_oClass As CscClass
    Private m_oXDoc As CscXDocument
    Private m_oViewer As IDocumentViewer
    Private m_oDocNode As CscDocNode
    ''' <summary>
    ''' Kept from Start so that both pages can be set up again when a DBL vendor is filled in.
    ''' </summary>
    Private m_Locators As List(Of String)
    Private m_oProject As CscProject
#End Region

    ''' <summary>
    ''' Each page saves its data before the vendor locator method is assigned back to the
    ''' definition. This runs before every test, on closing and after a DBL vendor change, so Start
    ''' must have set m_oLocatorDef by then.
    ''' </summary>
    Public Sub SaveChanges() Implements ILocatorDialog.SaveChanges
        CtlGeneral1.SaveData()
        CtlBanking1.SaveData()
        CtlPODatabase1.SaveData()

        m_oLocatorDef.AssignLocatorMethod(m_oVendorLoc)
    End Sub

    Public Sub SetDocNode(ByVal oDocNode As CscDocNode, _
                          ByVal bTextEditable As Boolean) Implements ILocatorDialog.SetDocNode
        ' Cleared first so that a node without an XDoc representation can't leave the previous
        ' document in place for Test, which returns early when this is Nothing.
        m_oXDoc = Nothing
        m_oDocNode = oDocNode
        CtlLocatorTest1.Clear(m_oLocatorDef)

        'If there is a doc node, get the XDoc representation.
        If Not m_oDocNode Is Nothing Then
            Dim oRep As CscXDocNode

            oRep = m_oDocNode.GetRepresentation("XDoc")
            If Not oRep Is Nothing Then
                m_oXDoc = oRep.XDoc
                ' Results are shown right away only if the XDoc already holds a locator result
                ' under this definition's name.
                If m_oXDoc.Locators.Exists(m_oLocatorDef.Name) Then
                    CtlLocatorTest1.DisplayAlternatives(m_oViewer, m_oLocatorDef, m_oXDoc.Locators.ItemByName(m_oLocatorDef.Name))
                End If
                EnableTestResults(True)
            Else
                EnableTestResults(False)
            End If
        Else
            EnableTestResults(False)
        End If

        TestBar.SetTestExecutionMode(ILocatorDialog.eTestExecutionMode.ExecuteLocatorSilently)
    End Sub

    ''' <summary>
    ''' Showing a hidden tab as selected would leave the page blank, so the general tab is selected
    ''' when test results are disabled while the test tab is selected.
    ''' </summary>
    Private Sub EnableTestResults(ByVal bFlag As Boolean)
        'disable Test Results-Tab, Test-Panel and display General/FC page
        TestBar.Enabled = bFlag
        If Not bFlag AndAlso tabVendor.SelectedTab Is tabVendor.Tabs(TAB_TEST) Then
            tabVendor.Tabs(TAB_GENERAL).Selected = True
        End If
        tabVendor.Tabs(TAB_TEST).Visible = bFlag
    End Sub


    Public Sub Start(ByVal oProj As CscProject, ByVal oClass As CscClass, ByVal s As List(Of String), _
                     ByVal oLocDef As CscLocatorDef, _
                     ByVal oDocView As IDocumentViewer, ByVal extTrainingSet As Transformation.IDocumentSetReadOnly) Implements ILocatorDialog.Start
        m_oProject = oProj
        m_oLocatorDef = oLocDef
        ' The rest of the dialog works on this typed reference, so SaveChanges writes back the
        ' same object that the pages edit.
        m_oVendorLoc = m_oLocatorDef.LocatorMethod
        m_oClass = oClass
        m_Locators = s
        m_oViewer = oDocView
        CtlGeneral1.Init(oProj, oClass, s, oLocDef)
        CtlBanking1.Init(oProj, oClass, s, oLocDef)
        CtlPODatabase1.Init(oProj, oClass, s, oLocDef)

        SetViewer(oDocView)

        ' Set the caption and icon.
        Me.Text = LocatorExt.PropertyDlgCaption(oLocDef.LocatorMethod.DisplayName, oLocDef.Name)
        Me.Icon = System.Drawing.Icon.FromHandle(oLocDef.LocatorMethod.DisplayIcon(True))

        'Restore visual settings from registry
        Dim ht, wt As Integer
        ' The current size is the fallback, so on the first run, with nothing stored, the form
        ' keeps its designed size. Each value is set only when it differs: a stored height of
        ' "600" on a 500-high form makes the form 600 high.
        ht = RegistryAccessor.Instance.GetValue(REG_ROOT + "\\" + REG_SEC_SETTINGS, REG_LOCNAME + ".Height", Me.Height.ToString())
        wt = RegistryAccessor.Instance.GetValue(REG_ROOT + "\\" + REG_SEC_SETTINGS, REG_LOCNAME + ".Width", Me.Width.ToString())
        If Me.Height <> ht Then
            Me.Height = ht
        End If
        If Me.Width <> wt Then
            Me.Width = wt
        End If

        TestBar.Init(oLocDef.Name)
        CtlLocatorTest1.Clear(oLocDef)
        CtlLocatorTest1.HighlightAllAlternatives = False


        ' Show is non-modal, so Start returns while the dialog stays open.
        Me.Show()
    End Sub

    '----------------------------------------------------------------
    ' Purpose: Set the active viewer control.
    '----------------------------------------------------------------
    Private Sub SetViewer(ByVal oViewer As IDocumentViewer)
        m_oViewer = oViewer
    End Sub

#Region " Locator Management For Testing "


    Private Sub TestBar_CloseClicked() Handles TestBar.CloseClicked
        Close()
    End Sub

    Private Sub TestBar_TestClicked(ByVal eMode As ILocatorDialog.eTestExecutionMode) Handles TestBar.TestClicked
        Test(eMode)
        ' Switches to the test tab so the alternatives that Test just displayed can be seen.
        tabVendor.SelectedTab = tabVendor.Tabs(TAB_TEST)
    End Sub

    Private Sub TestBar_HelpClicked() Handles TestBar.HelpClicked
        InternalShowHelp()
    End Sub

    Private Sub InternalShowHelp()
        'Show Help
        Dim idx As Integer
        ' Maps the selected tab to a help context ID. The test tab uses the fixed ID 1002, and any
        ' other index raises no ShowHelp.
        idx = tabVendor.SelectedTab.Index

        Select Case idx
            Case TAB_GENERAL
                RaiseEvent ShowHelp(HELP_CONTEXT_ID_GENERAL)
                Return
            Case TAB_PODATABASE
                RaiseEvent ShowHelp(HELP_CONTEXT_ID_PO_DATABASE)
                Return
            Case TAB_BANKINGDETAILS
                RaiseEvent ShowHelp(HELP_CONTEXT_ID_BANKING_DETAILS)
                Return
            Case TAB_TEST
                ' Show test help.
                RaiseEvent ShowHelp(1002)
                Return
        End Select
    End Sub
    ''' <summary>
    ''' Runs the locator on the current XDoc with the unsaved edits applied. It saves, collects the
    ''' locator named by PO_FL_Number when that locator has changed, runs the input locators, runs
    ''' class extraction with this locator's index, and displays the alternatives.
    ''' </summary>
    Private Sub Test(ByVal eTestMode As ILocatorDialog.eTestExecutionMode)
        ' Without a document loaded, skip the rest.
        If m_oXDoc Is Nothing Then
            Return
        End If

        Try
            Cursor = Cursors.WaitCursor
            SaveChanges()

            Dim listOfLocatorsToExecute As New List(Of String)

            ' Check and retrun the name of the modified locator ("" if not changed) 
            Dim modifiedLocator As String = Testing.CheckLocatorName(Testing.GetLocatorName(m_oVendorLoc.PO_FL_Number), m_oXDoc)

            If Not String.IsNullOrEmpty(modifiedLocator) Then
                listOfLocatorsToExecute.Add(modifiedLocator)
            End If

            ' Execute the common input locators.
            Testing.ExecuteInputLocators(eTestMode, m_oClass, m_oLocatorDef, m_oXDoc, listOfLocatorsToExecute)

            ' Execute the rest of extraction.
            m_oClass.Locate(m_oXDoc, m_oLocatorDef.Index)

            ' Show the alternatives.
            CtlLocatorTest1.DisplayAlternatives(m_oViewer, m_oLocatorDef, m_oXDoc.Locators.ItemByName(m_oLocatorDef.Name))
        Catch oEx As Exception
            ' The cursor is reset before the error dialog opens so that no wait cursor shows over
            ' the message. Finally resets it again on the success path.
            Cursor = Cursors.Default
            dlgErrorMessage.ShowErrorEx(oEx, Me, AppTitle, "")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub


#End Region

#Region "ILocatorDialog Members"

    Public Event DialogGotFocus() Implements ILocatorDialog.DialogGotFocus

    Public Event DialogLostFocus() Implements ILocatorDialog.DialogLostFocus

    Public Event Modified() Implements ILocatorDialog.Modified

    Public Event SubfieldsChanged(ByVal OldName As String, ByVal NewName As String) Implements ILocatorDialog.SubfieldsChanged

    Public Event SubfieldDeleted(ByVal SubfieldName As String) Implements ILocatorDialog.SubfieldDeleted

    Public Event ShowFormatter(ByVal FormatterName As String) Implements ILocatorDialog.ShowFormatter

    Public Event ShowHelp(ByVal WhatHelpId As Integer) Implements ILocatorDialog.ShowHelp


#End Region

#Region " ActiveX Control Events "

    ''' <summary>
    ''' Forwards focus changes of this form to the host through the interface events.
    ''' </summary>
    Private Sub dlgStdEval_Activated(ByVal sender As Object, _
                                        ByVal e As System.EventArgs) _
                               Handles Me.Activated
        'Set focus when activated.
        RaiseEvent DialogGotFocus()
    End Sub

    Private Sub dlgStdEval_Deactivate(ByVal sender As Object, _
                                        ByVal e As System.EventArgs) _
                                Handles Me.Deactivate
        'Reset focus when deactivated.
        RaiseEvent DialogLostFocus()
    End Sub

    Private Sub dlgVendorLoc_FormClosing(ByVal sender As Object, _
                                         ByVal e As System.Windows.Forms.FormClosingEventArgs) _
                                         Handles Me.FormClosing
        ' Edits are saved on every close; the close is never cancelled.
        SaveChanges()

        'Save visual settings to registry
        RegistryAccessor.Instance.SetValue(REG_ROOT + "\\" + REG_SEC_SETTINGS, REG_LOCNAME + ".Height", Me.Height.ToString())
        RegistryAccessor.Instance.SetValue(REG_ROOT + "\\" + REG_SEC_SETTINGS, REG_LOCNAME + ".Width", Me.Width.ToString())

    End Sub

#End Region

#Region " Controls Events "

    Private Sub dlgVendorLoc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()

        End If
    End Sub
#End Region

#Region "Language"

    ''' <summary>
    ''' Tab captions are loaded from localized resources by the same tab index constants.
    ''' </summary>
    Private Sub dlgVendorLoc_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Me.tabVendor.Tabs(TAB_GENERAL).Text() = My.Resources.dlgVendorLoc_lng.TabGeneral
        Me.tabVendor.Tabs(TAB_PODATABASE).Text() = My.Resources.dlgVendorLoc_lng.TabPO
        Me.tabVendor.Tabs(TAB_BANKINGDETAILS).Text() = My.Resources.dlgVendorLoc_lng.TabBankingDetails
        Me.tabVendor.Tabs(TAB_TEST).Text() = My.Resources.dlgVendorLoc_lng.TabTest
    End Sub

    ''' <summary>
    ''' A change on any settings page is passed on to the host as the dialog's own Modified event.
    ''' </summary>
    Private Sub CtlGeneral1_Modified() Handles CtlGeneral1.Modified
        RaiseEvent Modified()
    End Sub

    Private Sub CtlBanking1_Modified() Handles CtlBanking1.Modified
        RaiseEvent Modified()
    End Sub

    Private Sub CtlPODatabase1_Modified() Handles CtlPODatabase1.Modified
        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' Changes are saved first so that the banking and PO database pages are set up again from
    ''' current data, each with the newly filled DBL vendor.
    ''' </summary>
    Private Sub CtlGeneral1_DBLVendor_Modified(ByVal DBLVendor As String) Handles CtlGeneral1.DBLVendorFilled
        SaveChanges()
        CtlBanking1.InitDBLVendor_col(m_oProject, m_oClass, m_Locators, DBLVendor)
        CtlPODatabase1.InitDBLVendor_col(m_oProject, m_oClass, m_Locators, DBLVendor)
    End Sub
#End Region

End Class
