' Shows and edits the properties of one address locator definition in a modeless form,
' implementing the ILocatorDialog contract for a hosting editor. Start stores the locator
' definition and class, restores the saved window size from the registry, initializes the property
' and region child controls, and shows the form. SetDocNode supplies the current document, and
' testing is enabled only when that document has an XDoc representation. Test saves the property
' page, runs the class's Locate on that document, and shows the alternatives on the test tab.
' Changes in the child controls are forwarded as Modified events, and the window size is written
' back to the registry when the form closes.
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Locator
Imports Galtarix.Transformation
Imports Galtarix.Transformation.Shared
Imports Galtarix.Shared
Imports Galtarix.Shared.dlgErrorMessage

''' <summary>
''' Summary description for dlgLocLocAddress.
''' </summary>
Public Class dlgLocAddress
    Inherits System.Windows.Forms.Form
    Implements ILocatorDialog

#Region " Constants "
    Private Const HELP_CONTEXT_ID_DATABASE = 1098
    ''' <summary>
    ''' These tab indexes must match the tab order built by the designer in UltraTabControl1.
    ''' EnableTestResults, InternalShowHelp and the test handler all select or hide tabs by these
    ''' indexes.
    ''' </summary>
    Private Const TAB_DATABASE = 0
    Private Const TAB_REGION = 1
    Private Const TAB_TEST = 2
#End Region

#Region " Members "
    ''' <summary>
    ''' Set only by SetDocNode, and only when the document node has an "XDoc" representation. While
    ''' it is Nothing, the Test button and test tab stay disabled, and no alternatives are
    ''' displayed.
    ''' </summary>
    Private m_oXDoc As CscXDocument
    Private m_oLocatorDef As CscLocatorDef
    Private m_oDocNode As CscDocNode
    Private m_oClass As CscClass
    Private m_oViewer As IDocumentViewer

    ''' <summary>
    ''' Supplies the localized tab captions set in the Load handler, looked up in this class's own
    ''' assembly.
    ''' </summary>
    Private m_oResMgr As system.Resources.ResourceManager = _
       New System.Resources.ResourceManager("Galtarix.Locator.Address.dlgLocAddress_lng", _
                                            GetType(dlgLocAddress).Module.Assembly)
    ''' <summary>
    ''' Prefix for the registry value names, giving "LocAdressLoc.Height" and "LocAdressLoc.Width".
    ''' </summary>
    Private Const REG_LOCNAME As String = "LocAdressLoc"
#End Region


#Region " Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
#End Region

    ''' <summary>
    ''' When testing is disabled, the database tab is selected so that the now hidden test tab does
    ''' not stay selected.
    ''' </summary>
    Private Sub EnableTestResults (bFlag As Boolean)
        TestButtons1.EnableTest (bFlag)

        UltraTabControl1.Tabs (TAB_TEST).Visible = bFlag

        If (bFlag = False) Then
            UltraTabControl1.Tabs (TAB_DATABASE).Selected = True
        End If
    End Sub

    ''' <summary>
    ''' The property page is saved before the regions and test controls are disposed and the base
    ''' close logic runs. Closing through the Close button therefore saves the property page twice.
    ''' </summary>
    Protected Overrides Sub OnClosed(e As System.EventArgs)
        'save the state of the property page child control
        '----------------------------------------------
        Me.CtlAddrLocatorProp1.Save()
        Me.CtlLocatorRegions1.Dispose()
        Me.CtlLocatorTest1.Dispose()
        MyBase.OnClosed(e)
    End Sub

#Region " ILocatorDialog methods "
    Public Event DialogGotFocus As ILocatorDialog.DialogGotFocusEventHandler Implements ILocatorDialog.DialogGotFocus
    Public Event DialogLostFocus As ILocatorDialog.DialogLostFocusEventHandler Implements ILocatorDialog.DialogLostFocus
    Public Event Modified As ILocatorDialog.ModifiedEventHandler Implements ILocatorDialog.Modified
    Public Event SubfieldsChanged As ILocatorDialog.SubfieldsChangedEventHandler Implements ILocatorDialog.SubfieldsChanged
    Public Event SubfieldDeleted As ILocatorDialog.SubfieldDeletedEventHandler Implements ILocatorDialog.SubfieldDeleted
    Public Event ShowFormatter As ILocatorDialog.ShowFormatterEventHandler Implements ILocatorDialog.ShowFormatter
    Public Event ShowHelp As ILocatorDialog.ShowHelpEventHandler Implements ILocatorDialog.ShowHelp

    Public Sub SaveChanges() Implements ILocatorDialog.SaveChanges
        'do nothing
    End Sub

    Public Sub SetDocNode (oDocNode As CscDocNode, bTextEditable As Boolean) Implements ILocatorDialog.SetDocNode
        Dim oXDocNode As CscXDocNode

        ' The XDoc is reset first, so a new node without an XDoc representation cannot leave the
        ' previous document active for testing.
        m_oXDoc = Nothing
        m_oDocNode = oDocNode

        ' Old test results are cleared on every document change, whether or not the new node can
        ' be tested.
        CtlLocatorTest1.Clear (m_oLocatorDef)

        If Not (m_oDocNode Is Nothing) Then

            oXDocNode = m_oDocNode.GetRepresentation ("XDoc")

            If (Not (oXDocNode Is Nothing)) Then
                m_oXDoc = oXDocNode.XDoc
                EnableTestResults (True)
            Else
                EnableTestResults (False)
            End If
        Else
            EnableTestResults (False)
        End If
    End Sub

    Public Sub Start (oProj As CscProject, oClass As CscClass, s As List (Of String), _
                      oLocDef As CscLocatorDef, oDocView As IDocumentViewer, _
                      extTrainingSet As Galtarix.Transformation.IDocumentSetReadOnly) Implements ILocatorDialog.Start

        Dim iHeigth As Integer
        Dim iWidth As Integer
        m_oLocatorDef = oLocDef
        m_oClass = oClass

        TestButtons1.SetSupportInputLocator (False)
        TestButtons1.Init (m_oLocatorDef.Name)

        Me.Text = LocatorExt.PropertyDlgCaption (oLocDef.LocatorMethod.DisplayName, oLocDef.Name)

        Me.Icon = Drawing.Icon.FromHandle(oLocDef.LocatorMethod.DisplayIcon(True))

        ' If no value is stored yet, the current size is passed as the default, so the first run
        ' keeps the designer size. The stored strings are converted with CInt.
        iHeigth = CInt(Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.GetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_LOCNAME & ".Height", Me.Height.ToString))
        iWidth = CInt(Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.GetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_LOCNAME & ".Width", Me.Width.ToString))

        ' set Height
        If (Me.Height <> iHeigth) Then
            Me.Height = iHeigth
        End If

        If (Me.Width <> iWidth) Then
            Me.Width = iWidth
        End If
        m_oViewer = oDocView

        CtlAddrLocatorProp1.Initialize (oProj, oLocDef)

        CtlLocatorRegions1.Init (oDocView, oLocDef.LocatorRegions)

        CtlLocatorTest1.Clear (oLocDef)
        ' Show opens the form without blocking, so Start returns while the dialog stays open.
        MyBase.Show ()

    End Sub

    ''' <summary>
    ''' The form is hidden first, and then its tabs are removed one at a time from index 0, with a
    ''' refresh after each, until none remain.
    ''' </summary>
    Private Sub dlgLocLocAddress_Closing (sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Me.Visible = False
        While UltraTabControl1.Tabs.Count > 0
            UltraTabControl1.Tabs.RemoveAt (0)
            Me.Refresh ()
        End While
    End Sub
#End Region


    ''' <summary>
    ''' Index 1 is the region tab, and its control is active only while that tab is shown. Leaving
    ''' it for any other tab deactivates the control and redisplays the stored result for this
    ''' locator, looked up by name, when the current document has one.
    ''' </summary>
    Private Sub UltraTabControl1_SelectedTabChanged (sender As Object, e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles UltraTabControl1.SelectedTabChanged
        If (Not (UltraTabControl1.SelectedTab Is Nothing)) Then
            If (UltraTabControl1.SelectedTab.Index = 1) Then
                CtlLocatorRegions1.Activate ()
            Else
                CtlLocatorRegions1.Deactivate ()

                If Not (m_oXDoc Is Nothing) Then
                    If (m_oXDoc.Locators.Exists (m_oLocatorDef.Name)) Then
                        CtlLocatorTest1.DisplayAlternatives (m_oViewer, m_oLocatorDef, m_oXDoc.Locators.ItemByName (m_oLocatorDef.Name))
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub dlgLocAddress_Activated (sender As Object, e As System.EventArgs) Handles MyBase.Activated
        RaiseEvent DialogGotFocus ()
    End Sub

    Private Sub dlgLocAddress_Deactivate (sender As Object, e As System.EventArgs) Handles MyBase.Deactivate
        RaiseEvent DialogLostFocus ()
    End Sub

    ''' <summary>
    ''' Writes back the size that Start reads, using the same key and value names.
    ''' </summary>
    Private Sub dlgLocAddress_FormClosing (sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Call Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.SetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_LOCNAME & ".Height", Me.Height.ToString)
        Call Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.SetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_LOCNAME & ".Width", Me.Width.ToString)
    End Sub

    Private Sub dlgLocAddress_KeyDown (sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If (e.KeyCode = Keys.F1) Then
            InternalShowHelp ()
        End If
    End Sub

    Private Sub dlgLocAddress_Load (sender As Object, e As System.EventArgs) Handles MyBase.Load
        Me.UltraTabControl1.Tabs ("General").Text = m_oResMgr.GetString ("TabDatabase")
        Me.UltraTabControl1.Tabs ("Regions").Text = m_oResMgr.GetString ("TabRegions")
        Me.UltraTabControl1.Tabs ("Test Results").Text = m_oResMgr.GetString ("TabTestResults")
    End Sub

    ''' <summary>
    ''' Maps the selected tab to a help context ID. Any other tab index raises no ShowHelp event.
    ''' </summary>
    Private Sub InternalShowHelp ()
        Dim iTab As Integer

        iTab = Me.UltraTabControl1.SelectedTab.Index

        Select Case iTab
            Case TAB_DATABASE
                RaiseEvent ShowHelp (HELP_CONTEXT_ID_DATABASE)
            Case TAB_REGION
                RaiseEvent ShowHelp (1001)
            Case TAB_TEST
                RaiseEvent ShowHelp (1002)
        End Select
    End Sub

#Region "Control event handlers "

    Private Sub CtlAddrLocatorProp1_Changed () Handles CtlAddrLocatorProp1.Changed
        RaiseEvent Modified ()
    End Sub

    Private Sub CtlLocatorRegions1_Changed () Handles CtlLocatorRegions1.Changed
        RaiseEvent Modified ()
    End Sub
#End Region


#Region "TestButtons events "
    Private Sub TestButtons1_CloseClicked () Handles TestButtons1.CloseClicked
        ' The property page is saved before closing, so edits are kept even though the host is
        ' only told through Modified events.
        Me.CtlAddrLocatorProp1.Save ()
        Me.Close ()
    End Sub

    Private Sub TestButtons1_HelpClicked () Handles TestButtons1.HelpClicked
        InternalShowHelp ()
    End Sub

    Private Sub TestButtons1_TestClicked (eMode As ILocatorDialog.eTestExecutionMode) Handles TestButtons1.TestClicked
        Dim oEx As System.Exception

        ' Saving first makes Locate run with the settings currently on the property page. Without
        ' a document that has an XDoc, nothing further happens.
        CtlAddrLocatorProp1.Save ()
        If Not (m_oXDoc Is Nothing) Then
            Try
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

                ' The locator is run by its index on the class, and its result is read back from
                ' the XDoc by the same index.
                m_oClass.Locate (m_oXDoc, m_oLocatorDef.Index)

                m_oViewer.HighlightMode = eHighlightMode.HIGHLIGHT_FIELD

                CtlLocatorTest1.DisplayAlternatives (m_oViewer, m_oLocatorDef, m_oXDoc.Locators.ItemByIndex (m_oLocatorDef.Index))

                ' Switching to the test tab also fires SelectedTabChanged, which displays the
                ' result again, this time looked up by name.
                UltraTabControl1.SelectedTab = UltraTabControl1.Tabs (TAB_TEST)
            Catch oEx
                ' The cursor is reset before the error dialog opens, so the dialog is not shown
                ' under a wait cursor. Finally resets it again on both the success and the error
                ' path.
                Me.Cursor = System.Windows.Forms.Cursors.Default
                ShowErrorEx (oEx, Me, modMain.AppTitle, "")
            Finally
                Me.Cursor = System.Windows.Forms.Cursors.Default
            End Try
        End If
    End Sub
#End Region

End Class
