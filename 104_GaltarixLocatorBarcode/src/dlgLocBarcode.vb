' Provides the property dialog for a barcode locator. The host calls Start with a locator
' definition, and Start casts that definition's locator method to CscBarcodeLocator, restores the
' saved window size and loads every setting into the controls. The host then calls SetDocNode
' whenever the current document changes. Each control handler writes its change straight into that
' locator object and raises Modified, so the host sees edits as they happen. The shared m_OnInit
' flag is raised whenever the code itself sets control values, so those changes neither write back
' nor raise Modified; the Test button runs the class's locate on the current XDoc and shows the
' alternatives, and the window size is stored in the registry on closing.
Option Strict On
Imports System.ComponentModel
Imports Infragistics.Shared
Imports Galtarix.Cascade.BarcodeLoc
Imports Infragistics.Win.UltraWinTabControl
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Locator
Imports Galtarix.Shared
Imports Galtarix.Transformation
Imports Galtarix.Transformation.Shared
Imports Galtarix.Transformation.Shared.Registry

Namespace Galtarix.Locator.Barcode
''' <summary>
''' Implements ILocatorDialog, so the host drives it through Start, SetDocNode and SaveChanges and
''' listens to the events declared below; all edits act on the locator object taken from the
''' definition given to Start.
''' </summary>
Public Class dlgLocBarcode
    Implements ILocatorDialog

    ''' <summary>
    ''' Definition passed to Start; its Name and Index identify this locator in the XDoc and in the
    ''' class's Locate call, and its LocatorRegions feed the regions tab.
    ''' </summary>
    Private m_oLocatorDef As CscLocatorDef
    ''' <summary>
    ''' Same object as m_oLocatorDef.LocatorMethod, cast once in Start; because it is a reference,
    ''' every handler's write changes the definition's locator directly.
    ''' </summary>
    Private m_oBarLoc As CscBarcodeLocator
    ''' <summary>
    ''' True while code sets control values itself; every change handler checks it and exits, so
    ''' loading settings or clamping a value neither writes back to m_oBarLoc nor raises Modified.
    ''' </summary>
    Private m_OnInit As Boolean = False
    ''' <summary>
    ''' Document node from the last SetDocNode call; may be Nothing.
    ''' </summary>
    Private m_oDocNode As CscDocNode
    Private m_oViewer As IDocumentViewer
    ''' <summary>
    ''' XDoc representation of m_oDocNode, or Nothing when there is none; Test and the tab-change
    ''' refresh do nothing while it is Nothing.
    ''' </summary>
    Private m_oXDoc As CscXDocument

    ''' <summary>
    ''' Class whose Locate method the Test button runs for this locator.
    ''' </summary>
    Private m_oClass As CscClass
    ''' <summary>
    ''' Gap kept between the minimum and maximum result length by the two length handlers; it starts
    ''' at 0, so the minimum may equal the maximum, e.g. both 8.
    ''' </summary>
    Private m_ChefVariable As Integer = 0

    ''' <summary>
    ''' Help context IDs raised through ShowHelp for the barcode and general tabs.
    ''' </summary>
    Private Const HELP_CONTEXT_ID_BARCODE As Integer = 1116
    Private Const HELP_CONTEXT_ID_GENERAL As Integer = 1100

    ''' <summary>
    ''' Tab indices of tabBarcodeLocator; they must match the tab order, because localizing, hiding,
    ''' selecting and the help lookup all index tabs by these numbers.
    ''' </summary>
    Private Const TAB_GENERAL As Integer = 0
    Private Const TAB_BARCODE As Integer = 1
    Private Const TAB_REGIONS As Integer = 2
    Private Const TAB_TEST As Integer = 3

    ''' <summary>
    ''' Prefix for the registry value names, giving "LocBarcodeLoc.Height" and "LocBarcodeLoc.Width"
    ''' under the settings key.
    ''' </summary>
    Const REG_LOCNAME As String = "LocBarcodeLoc"

    Public Event DialogLostFocus() Implements ILocatorDialog.DialogLostFocus
    Public Event DialogGotFocus() Implements ILocatorDialog.DialogGotFocus
    ''' <summary>
    ''' Raised after each edit that changes the locator settings or its regions.
    ''' </summary>
    Public Event Modified() Implements ILocatorDialog.Modified
    Public Event SubfieldsChanged(ByVal oldSubfieldName As String, ByVal newSubfieldName As String) Implements ILocatorDialog.SubfieldsChanged
    Public Event SubfieldDeleted(ByVal subfieldName As String) Implements ILocatorDialog.SubfieldDeleted
    Public Event ShowFormatter(ByVal formatterName As String) Implements ILocatorDialog.ShowFormatter
    ''' <summary>
    ''' Carries the context ID that InternalShowHelp picks from the selected tab.
    ''' </summary>
    Public Event ShowHelp(ByVal nContextID As Integer) Implements ILocatorDialog.ShowHelp

    Public Sub New()

        ' Handlers fired by designer-set values would reach m_oBarLoc, which stays Nothing until
        ' Start, so the flag is raised around InitializeComponent.
        m_OnInit = True
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        m_OnInit = False
        ' Runs after the flag is cleared; it only changes display texts, never the item values the
        ' handlers compare.
        LocalizeControls()
    End Sub

    ''' <summary>
    ''' Localize constant strings that are based in the resource file with appropriate values.
    ''' </summary>
    Private Sub LocalizeControls()
        ' Localize Orientation Option Buttons
        optBarcodeOrientation.Items.Item(0).DisplayText = My.Resources.dlgLocBarcode_lng.BO_AutoDetect
        ' Only DisplayText is localized; the item values stay fixed, so the string comparisons in
        ' the orientation, engine and voting handlers and in InitControls keep matching in any
        ' language.
        optBarcodeOrientation.Items.Item(1).DisplayText = My.Resources.dlgLocBarcode_lng.BO_LeftToRight
        optBarcodeOrientation.Items.Item(2).DisplayText = My.Resources.dlgLocBarcode_lng.BO_DownToTop
        optBarcodeOrientation.Items.Item(3).DisplayText = My.Resources.dlgLocBarcode_lng.BO_RightToLeft
        optBarcodeOrientation.Items.Item(4).DisplayText = My.Resources.dlgLocBarcode_lng.BO_TopToDown

        ' Localize Types Enable Check Boxes
        chkTypeAuto.Text = My.Resources.dlgLocBarcode_lng.BT_AutoDetect
        chkTypeInt25.Text = My.Resources.dlgLocBarcode_lng.BT_Interleaved25
        chkTypeMatrix25.Text = My.Resources.dlgLocBarcode_lng.BT_Matrix25
        chkTypeCode39.Text = My.Resources.dlgLocBarcode_lng.BT_Code39
        chkTypeIndustrial25.Text = My.Resources.dlgLocBarcode_lng.BT_Industrial25
        chkTypeCode128.Text = My.Resources.dlgLocBarcode_lng.BT_Code128
        chkTypeEAN8.Text = My.Resources.dlgLocBarcode_lng.BT_EAN8
        chkTypeEAN13.Text = My.Resources.dlgLocBarcode_lng.BT_EAN13
        chkTypeUPCE.Text = My.Resources.dlgLocBarcode_lng.BT_UPCE
        chkTypeCodabar.Text = My.Resources.dlgLocBarcode_lng.BT_Codabar
        chkTypeCode93.Text = My.Resources.dlgLocBarcode_lng.BT_Code93
        chkTypeIATA25.Text = My.Resources.dlgLocBarcode_lng.BT_IATA25
        chkType2DPDF417.Text = My.Resources.dlgLocBarcode_lng.BT_PDF417
        chkType2DDataMatrix.Text = My.Resources.dlgLocBarcode_lng.BT_DataMatrix
        chkType2DQRCode.Text = My.Resources.dlgLocBarcode_lng.BT_QRCode
        chkType2DAztec.Text = My.Resources.dlgLocBarcode_lng.BT_Aztec

        chkTypeMaxiCode.Text = My.Resources.dlgLocBarcode_lng.BT_MaxiCode
        chkTypePatch.Text = My.Resources.dlgLocBarcode_lng.BT_Patch
        chkTypePostNet.Text = My.Resources.dlgLocBarcode_lng.BT_PostNet
        chkTypeUCC128.Text = My.Resources.dlgLocBarcode_lng.BT_UCC128
        chkTypeUPCA.Text = My.Resources.dlgLocBarcode_lng.BT_UPCA
        chkTypeCode32.Text = My.Resources.dlgLocBarcode_lng.BT_Code32
        chkTypeFullAscii.Text = My.Resources.dlgLocBarcode_lng.BT_FullAscii
        chkTypeIntelligentMail.Text = My.Resources.dlgLocBarcode_lng.BT_IntelligentMail

        ' Localize Tabs
        Me.tabBarcodeLocator.Tabs(TAB_GENERAL).Text = My.Resources.dlgLocBarcode_lng.TabGeneral
        Me.tabBarcodeLocator.Tabs(TAB_BARCODE).Text = My.Resources.dlgLocBarcode_lng.TabBarcode
        Me.tabBarcodeLocator.Tabs(TAB_REGIONS).Text = My.Resources.dlgLocBarcode_lng.TabRegions
        Me.tabBarcodeLocator.Tabs(TAB_TEST).Text = My.Resources.dlgLocBarcode_lng.TabTestResults

        ' Localize General UI texts
        Me.chkBarChecksum.Text = My.Resources.dlgLocBarcode_lng.BarCodeTypesChecksum

        ' Localize Selecting of barcode engine
        Me.optEngines.Items(0).DisplayText = My.Resources.dlgLocBarcode_lng.Engine_FineReader
        Me.optEngines.Items(1).DisplayText = My.Resources.dlgLocBarcode_lng.Engine_EBC
        Me.optEngines.Items(2).DisplayText = My.Resources.dlgLocBarcode_lng.Engine_Both

        Me.lblOrientation.Text = My.Resources.dlgLocBarcode_lng.LabelBarcodeOrientation
        Me.lblSelectBarcodeEngine.Text = My.Resources.dlgLocBarcode_lng.LabelSelectBarcodeEngine
        Me.lblWarning.Text = My.Resources.dlgLocBarcode_lng.Engine_Warning

        ' Localize Voting info
        Me.optVotingOption.Items(0).DisplayText = My.Resources.dlgLocBarcode_lng.Voting_FineReader
        Me.optVotingOption.Items(1).DisplayText = My.Resources.dlgLocBarcode_lng.Voting_EBC
        Me.optVotingOption.Items(2).DisplayText = My.Resources.dlgLocBarcode_lng.Voting_Both
        Me.lblVotingOptions.Text = My.Resources.dlgLocBarcode_lng.LabelSelect_VotingOption
    End Sub

    ''' <summary>
    ''' Empty because every handler already writes its change into m_oBarLoc, the definition's own
    ''' locator method, as soon as a control changes.
    ''' </summary>
    Public Sub SaveChanges() Implements ILocatorDialog.SaveChanges

    End Sub

    ''' <summary>
    ''' Order matters here: the test buttons and tab visibility are set first, m_oBarLoc must be
    ''' assigned before InitControls reads it, and the form is shown last.
    ''' </summary>
    Public Sub Start(ByVal oProj As CscProject, ByVal oClass As CscClass, ByVal s As List(Of String), ByVal oLocDef As CscLocatorDef, ByVal oDocView As IDocumentViewer, ByVal extTrainingSet As Galtarix.Transformation.IDocumentSetReadOnly) Implements ILocatorDialog.Start
        Me.m_oLocatorDef = oLocDef
        Me.m_oClass = oClass
        Me.m_oViewer = oDocView

        ' Prepares the shared test button bar with this locator's name, with input locator support
        ' switched off.
        TestButtons1.SetSupportInputLocator(False)
        TestButtons1.Init(Me.m_oLocatorDef.Name)

        ' The regions and test tabs both work through the document viewer, so with no viewer both
        ' are hidden; SetDocNode later applies the same viewer check to the test tab.
        If Me.m_oViewer Is Nothing Then
            EnableRegions(False)
            EnableTestResults(False)
        Else
            EnableRegions(True)
            EnableTestResults(True)
        End If

        Me.Text = LocatorExt.PropertyDlgCaption(oLocDef.LocatorMethod.DisplayName, oLocDef.Name)
        Me.Icon = System.Drawing.Icon.FromHandle(oLocDef.LocatorMethod.DisplayIcon(True))

        ' Reads the saved size; when no value is stored the current size is the default, so a
        ' missing Height yields Me.Height and the form keeps its designer size.
        Dim nHeight As Int32 = CInt(RegistryAccessor.Instance.GetValue(modInfo.REG_ROOT & "\\" & modInfo.REG_SEC_SETTINGS, REG_LOCNAME & ".Height", Me.Height.ToString))
        Dim nWidth As Int32 = CInt(RegistryAccessor.Instance.GetValue(modInfo.REG_ROOT & "\\" & modInfo.REG_SEC_SETTINGS, REG_LOCNAME & ".Width", Me.Width.ToString))

        ' Assigns only on a difference, so a stored size equal to the current one causes no
        ' resize.
        If Not Me.Height = nHeight Then
            Me.Height = nHeight
        End If

        If Not Me.Width = nWidth Then
            Me.Width = nWidth
        End If

        ' DirectCast throws InvalidCastException if the definition's locator method is not a
        ' CscBarcodeLocator, so this dialog must only be opened for barcode locators.
        m_oBarLoc = DirectCast(m_oLocatorDef.LocatorMethod, CscBarcodeLocator)
        ' Clears earlier test output before the controls are filled.
        CtlLocatorTest1.Clear(oLocDef)
        InitControls()
        ' The regions control edits oLocDef.LocatorRegions through the viewer; its changes come
        ' back through CtlLocatorRegions1_Changed.
        CtlLocatorRegions1.Init(oDocView, oLocDef.LocatorRegions)
        Dim sCorrectSkew As String = My.Resources.dlgLocBarcode_lng.TTI_CorrectSkew
        Dim sCorrectSkewDescription As String = My.Resources.dlgLocBarcode_lng.TTI_CorrectSkewDescription
        ' Tooltip with a title and a description from resources for the skew correction box; the
        ' same variables are reused below for the fast binarization box.
        Dim ttiCorrectSkew As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo(sCorrectSkewDescription, Infragistics.Win.ToolTipImage.Error, sCorrectSkew, Infragistics.Win.DefaultableBoolean.True)
        _toolTipManager.SetUltraToolTip(Me._correctSkewCheckEditor, ttiCorrectSkew)

        sCorrectSkew = My.Resources.dlgLocBarcode_lng.TTI_UseFastBinarization
        sCorrectSkewDescription = My.Resources.dlgLocBarcode_lng.TTI_UseFastBinarizationDescription
        ttiCorrectSkew = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo(sCorrectSkewDescription, Infragistics.Win.ToolTipImage.Error, sCorrectSkew, Infragistics.Win.DefaultableBoolean.True)
        _toolTipManager.SetUltraToolTip(Me._useFastBinarizationCheckEditor, ttiCorrectSkew)
        ' Show opens the form modeless, so Start returns at once while the dialog stays open.
        Me.Show()
    End Sub

    ''' <summary>
    ''' Runs after the Closing and FormClosing handlers, so the size has already been saved and the
    ''' tabs removed when these controls are disposed.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        ' explicitly dispose CtlLocatorRegions1, CtlLocatorTest1 as these has been 
        ' reported to be a cause for a lot of GDI+ exceptions
        CtlLocatorRegions1.Dispose()
        CtlLocatorTest1.Dispose()
        MyBase.OnClosed(e)
    End Sub

    ''' <summary>
    ''' Resets the XDoc and the test display first, so a node without an XDoc leaves no stale
    ''' results; the test tab is shown only when there is both an XDoc and a viewer.
    ''' </summary>
    Public Sub SetDocNode(ByVal oDocNode As CscDocNode, ByVal bTextEditable As Boolean) Implements ILocatorDialog.SetDocNode
        m_oXDoc = Nothing
        m_oDocNode = oDocNode
        CtlLocatorTest1.Clear(m_oLocatorDef)
        If Not m_oDocNode Is Nothing Then
            ' A node may lack an XDoc representation, which the Nothing check below handles by
            ' hiding the test tab.
            Dim oXDocNode As CscXDocNode = CType(m_oDocNode.GetRepresentation("XDoc"), CscXDocNode)
            If Not oXDocNode Is Nothing Then
                m_oXDoc = oXDocNode.XDoc
                ' An XDoc alone is not enough; without a viewer the test tab stays hidden.
                EnableTestResults(Me.m_oViewer IsNot Nothing)
            Else
                EnableTestResults(False)
            End If
        Else
            EnableTestResults(False)
        End If
    End Sub

    ''' <summary>
    ''' Shows or hides the regions tab only; its control stays initialized either way.
    ''' </summary>
    Private Sub EnableRegions(ByVal bflag As Boolean)
        Me.tabBarcodeLocator.Tabs(TAB_REGIONS).Visible = bflag
    End Sub

    ''' <summary>
    ''' Enables the Test button and shows or hides the test tab together.
    ''' </summary>
    Private Sub EnableTestResults(ByVal bFlag As Boolean)
        TestButtons1.EnableTest(bFlag)
        ' If the test tab is selected when it is to be hidden, the general tab is selected first,
        ' so the selection does not stay on an invisible tab.
        If Not bFlag AndAlso Me.tabBarcodeLocator.SelectedTab Is Me.tabBarcodeLocator.Tabs(TAB_TEST) Then
            Me.tabBarcodeLocator.Tabs(TAB_GENERAL).Selected = True
        End If
        Me.tabBarcodeLocator.Tabs(TAB_TEST).Visible = bFlag
    End Sub

    ''' <summary>
    ''' Copies every setting from m_oBarLoc into the controls under the m_OnInit guard, so none of
    ''' these assignments is written back or raises Modified.
    ''' </summary>
    Private Sub InitControls()
        m_OnInit = True    '*** To avoid calling event handlers

        ' Types
        TypesSync(True)

        ' Orientation
        Select Case m_oBarLoc.BarcodeOrientations
            ' BarcodeOrientations holds bit flags: 1, 2, 4 and 8 are the single directions and 15
            ' = 1+2+4+8 is all of them, shown as Auto detect; any other combination, e.g. 3,
            ' matches no case and leaves the option as it was.
            Case Is = 1 : optBarcodeOrientation.Value = "Left to right"
            Case Is = 2 : optBarcodeOrientation.Value = "Down to top"
            Case Is = 4 : optBarcodeOrientation.Value = "Right to left"
            Case Is = 8 : optBarcodeOrientation.Value = "Top to down"
            Case Is = 15 : optBarcodeOrientation.Value = "Auto detect"
        End Select

        ' Engine mode (FineReader, EnhancedBarcode, Both(Voting))
        grpType.Enabled = (m_oBarLoc.BarcodeMode = CscLocatorBarcodeMode.FineReader)
        grpOrientation.Enabled = (m_oBarLoc.BarcodeMode = CscLocatorBarcodeMode.FineReader)

        ' Length
        chkResultRestrictLength.Checked = m_oBarLoc.BarcodeRestrictLength
        ' Calls the handler directly so the min and max controls are enabled to match the box,
        ' even when the Checked assignment raises no event; with m_OnInit True the handler does
        ' not write back.
        chkResultRestrictLength_CheckedChanged(Nothing, New System.EventArgs)

        ' Values are set before the bounds; e.g. min 3 and max 10 give the min control an upper
        ' bound of 10 and the max control a lower bound of 3.
        nudResultMin.Value = m_oBarLoc.BarcodeLengthMin
        nudResultMax.Value = m_oBarLoc.BarcodeLengthMax
        nudResultMin.MaxValue = CInt(nudResultMax.Value) - 0
        nudResultMax.MinValue = CInt(nudResultMin.Value) + 0

        ' CheckSum
        chkBarChecksum.Checked = m_oBarLoc.BarcodeCheckSum

        ' SkewCheck / fast binarization
        _correctSkewCheckEditor.Checked = m_oBarLoc.CorrectSkew
        _useFastBinarizationCheckEditor.Checked = m_oBarLoc.UseFastBinarization

        ' Reset settings
        ShowOrHideWarning(True)
        EnableFineReaderSettings(True)
        VotingEnable(False)
        ' The three calls above reset the state, and each mode then adjusts it: FineReader hides
        ' the warning, EnhancedBarcode disables the FineReader settings, and Both enables voting;
        ' so the type and orientation groups end enabled in FineReader and Both modes.
        Select Case m_oBarLoc.BarcodeMode
            Case CscLocatorBarcodeMode.FineReader
                optEngines.Value = "FineReader"
                ShowOrHideWarning(False)
            Case CscLocatorBarcodeMode.EnhancedBarcode
                optEngines.Value = "EnhancedBarcode"
                EnableFineReaderSettings(False)
            Case CscLocatorBarcodeMode.Both
                optEngines.Value = "Both"
                VotingEnable(True)
        End Select

        ' Voting values are stored in the option as fixed strings; an enum value outside these
        ' three cases matches none and leaves the option unchanged.
        Select Case m_oBarLoc.BarcodeResultVoting
            Case CscLocatorBarcodeResultVoting.UseFRResult
                optVotingOption.Value = "UseFRResult"
            Case CscLocatorBarcodeResultVoting.UseEbcResult
                optVotingOption.Value = "UseEBCResult"
            Case CscLocatorBarcodeResultVoting.UseBothResults
                optVotingOption.Value = "UseBothResults"
        End Select

        ' Cleared only at the end, so handlers fired by any assignment above stay silent.
        m_OnInit = False   '*** Enable calling event handlers
    End Sub

    ''' <summary>
    ''' Hides the form, then removes the tabs one at a time, refreshing after each removal, before
    ''' the form closes.
    ''' </summary>
    Private Sub dlgLocBarcode_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Me.Visible = False

        While tabBarcodeLocator.Tabs.Count > 0
            tabBarcodeLocator.Tabs.RemoveAt(0)
            Me.Refresh()
        End While
    End Sub

    Private Sub tabBarcodeLocator_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tabBarcodeLocator.SelectedTabChanged
        ' With no tab selected there is nothing to activate or refresh.
        If Me.tabBarcodeLocator.SelectedTab Is Nothing Then Exit Sub

        ' The regions control is active only on its own tab; any other tab deactivates it and
        ' redisplays this locator's test alternatives when the XDoc already holds a result under
        ' the locator's name.
        If Me.tabBarcodeLocator.SelectedTab.Index = TAB_REGIONS Then
            CtlLocatorRegions1.Activate()
        Else
            CtlLocatorRegions1.Deactivate()

            If Not m_oXDoc Is Nothing Then
                If m_oXDoc.Locators.Exists(m_oLocatorDef.Name) Then
                    CtlLocatorTest1.DisplayAlternatives(m_oViewer, m_oLocatorDef, DirectCast(m_oXDoc.Locators.ItemByName(m_oLocatorDef.Name), CscXDocField))
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Maps the fixed item value back to the bit flags: "Auto detect" stores 15 (all four
    ''' directions), and the single directions store 1, 2, 4 or 8.
    ''' </summary>
    Private Sub optBarcodeOrientation_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optBarcodeOrientation.ValueChanged
        If m_OnInit Then Exit Sub
        ''' Select the current orientation
        Select Case CStr(optBarcodeOrientation.Value)
            Case "Auto detect"
                m_oBarLoc.BarcodeOrientations = 15
            Case "Left to right"
                m_oBarLoc.BarcodeOrientations = 1
            Case "Down to top"
                m_oBarLoc.BarcodeOrientations = 2
            Case "Right to left"
                m_oBarLoc.BarcodeOrientations = 4
            Case "Top to down"
                m_oBarLoc.BarcodeOrientations = 8
        End Select
        If Not m_OnInit Then
            RaiseEvent Modified()
        End If
    End Sub

    ''' <summary>
    ''' Runs the locate for this locator on the current XDoc and shows its alternatives; does
    ''' nothing when there is no XDoc.
    ''' </summary>
    Private Sub Test()

        If Me.m_oXDoc Is Nothing Then Return

        Try
            Cursor = Cursors.WaitCursor
            'Fix Bug 5357/5358: VBScript Transformation - "The Locator's Test button does not enable VBScript locating to output to XDoc values"
            '10/03/2006 Remove reset property to input locate "resetOutput" param.
            m_oClass.Locate(m_oXDoc, m_oLocatorDef.Index)
            CtlLocatorTest1.DisplayAlternatives(Me.m_oViewer, m_oLocatorDef, DirectCast(m_oXDoc.Locators.ItemByName(m_oLocatorDef.Name), CscXDocField))
        Catch ex As Exception
            ' The cursor is reset before the error dialog appears, so the dialog does not show a
            ' wait cursor; Finally resets it again on success.
            Cursor = Cursors.Default
            dlgErrorMessage.ShowErrorEx(ex, Me, Galtarix.Shared.modMain.AppTitle, "")
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Region edits change the definition, so they count as a modification too.
    ''' </summary>
    Private Sub CtlLocatorRegions1_Changed() Handles CtlLocatorRegions1.Changed
        RaiseEvent Modified()
    End Sub

    Private Sub dlgLocBarcode_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Stores the size as strings, which Start reads back through CInt on the next opening.
        RegistryAccessor.Instance.SetValue(modInfo.REG_ROOT & "\\" & modInfo.REG_SEC_SETTINGS, REG_LOCNAME & ".Height", Me.Height.ToString)
        RegistryAccessor.Instance.SetValue(modInfo.REG_ROOT & "\\" & modInfo.REG_SEC_SETTINGS, REG_LOCNAME & ".Width", Me.Width.ToString)
    End Sub

    Private Sub dlgLocBarcode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F1 shows help for the current tab, the same as the Help button.
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

    Private Sub dlgLocBarcode_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        ' Losing focus and deactivation both raise DialogLostFocus, so the host can receive it
        ' from either event.
        RaiseEvent DialogLostFocus()
    End Sub

    Private Sub dlgLocBarcode_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        RaiseEvent DialogLostFocus()
    End Sub

    Private Sub dlgLocBarcode_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        RaiseEvent DialogGotFocus()
    End Sub

    ''' <summary>
    ''' Also called directly from InitControls; the enable states always follow the box, but the
    ''' model is written and Modified raised only outside initialization.
    ''' </summary>
    Private Sub chkResultRestrictLength_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkResultRestrictLength.CheckedChanged
        lblResultMin.Enabled = chkResultRestrictLength.Checked
        nudResultMin.Enabled = chkResultRestrictLength.Checked
        lblResultMax.Enabled = chkResultRestrictLength.Checked
        nudResultMax.Enabled = chkResultRestrictLength.Checked
        If Not m_OnInit Then
            m_oBarLoc.BarcodeRestrictLength = chkResultRestrictLength.Checked
            RaiseEvent Modified()
        End If
    End Sub
    
    ''' <summary>
    ''' Keeps the minimum at or below max minus the gap. With gap 0 and a stored max of 10, an entry
    ''' of 12 is reset to 10 under the m_OnInit guard so the nested ValueChanged is ignored; 10 is
    ''' then stored as BarcodeLengthMin and becomes the max control's lower bound.
    ''' </summary>
    Private Sub txtResultsMin_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudResultMin.ValueChanged
        If Not m_OnInit Then
            If CInt(nudResultMin.Value) > (m_oBarLoc.BarcodeLengthMax - m_ChefVariable) Then
                m_OnInit = True
                nudResultMin.Value = m_oBarLoc.BarcodeLengthMax - m_ChefVariable
                m_OnInit = False
            End If
            m_oBarLoc.BarcodeLengthMin = CInt(nudResultMin.Value)
            nudResultMax.MinValue = CInt(nudResultMin.Value) + m_ChefVariable
            RaiseEvent Modified()
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the minimum handler: a max below min plus the gap, e.g. 2 with min 5, is raised to
    ''' 5, stored as BarcodeLengthMax and used as the min control's upper bound.
    ''' </summary>
    Private Sub txtResultMax_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudResultMax.ValueChanged
        If Not m_OnInit Then
            If CInt(nudResultMax.Value) < (m_oBarLoc.BarcodeLengthMin + m_ChefVariable) Then
                m_OnInit = True
                nudResultMax.Value = m_oBarLoc.BarcodeLengthMin + m_ChefVariable
                m_OnInit = False
            End If
            m_oBarLoc.BarcodeLengthMax = CInt(nudResultMax.Value)
            nudResultMin.MaxValue = CInt(nudResultMax.Value) - m_ChefVariable
            RaiseEvent Modified()
        End If
    End Sub

    'Call TypesEnable And TypesSync from chkTypeAuto_CheckedChanged
    Private Sub chkTypeAuto_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTypeAuto.CheckedChanged
        If Not m_OnInit Then
            TypesEnable(Not chkTypeAuto.Checked)
            TypesSync(False)
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub chkTypeInt25_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTypeInt25.CheckedChanged
        ' Each single-type handler toggles only its own bit in BarcodeTypes through TypesSet, then
        ' raises Modified.
        If m_OnInit Then Exit Sub
        TypesSet(CscLocatorBarcodeType.lrlBarcodeInt25, chkTypeInt25.Checked)
        RaiseEvent Modified()
    End Sub

    Private Sub chkTypeIndustrial25_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTypeIndustrial25.CheckedChanged
        If m_OnInit Then Exit Sub
        TypesSet(CscLocatorBarcodeType.lrlBarcodeIndustrial25, chkTypeIndustrial25.Checked)
        RaiseEvent Modified()
    End Sub

    Private Sub chkTypeCode128_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTypeCode128.CheckedChanged
        If m_OnInit Then Exit Sub
        TypesSet(CscLocatorBarcodeType.lrlBarcodeCode128, chkTypeCode128.Checked)
        RaiseEvent Modified()
    End Sub

    Private Sub chkTypeEAN8_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTypeEAN8.CheckedChanged
        If m_OnInit Then Exit Sub
        TypesSet(CscLocatorBarcodeType.lrlBarcodeEAN8, chkTypeEAN8.Checked)
        RaiseEvent Modified()
    End Sub

    Private Sub chkTypeEAN13_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTypeEAN13.CheckedChanged
        If m_OnInit Then Exit Sub
        TypesSet(CscLocatorBarcodeType.lrlBarcodeEAN13, chkTypeEAN13.Checked)
        RaiseEvent Modified()
    End Sub

    Private Sub chkType2DPDF417_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkType2DPDF417.CheckedChanged
        If m_OnInit Then Exit Sub
        TypesSet(CscLocatorBarcodeType.lrlBarcodePDF417, chkType2DPDF417.Checked)
        RaiseEvent Modified()
    End Sub

    Private Sub chkType2DDataMatrix_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkType2DDataMatrix.CheckedChanged
        If m_OnInit Then Exit Sub
        TypesSet(CscLocatorBarcodeType.lrlBarcodeDataMatrix, chkType2DDataMatrix.Checked)
        RaiseEvent Modified()
    End Sub

    Private Sub chkType2DQRCode_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkType2DQRCode.CheckedChanged
        If m_OnInit Then Exit Sub
        TypesSet(CscLocatorBarcodeType.lrlBarcodeQRCode, chkType2DQRCode.Checked)
        RaiseEvent Modified()
    End Sub

    Private Sub chkType2DAztec_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkType2DAztec.CheckedChanged
        If m_OnInit Then Exit Sub
        TypesSet(CscLocatorBarcodeType.lrlBarcodeAztec, chkType2DAztec.Checked)
        RaiseEvent Modified()
    End Sub

    Private Sub chkTypeUPCE_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTypeUPCE.CheckedChanged
        If m_OnInit Then Exit Sub
        TypesSet(CscLocatorBarcodeType.lrlBarcodeUPCE, chkTypeUPCE.Checked)
        RaiseEvent Modified()
    End Sub

    Private Sub chkTypeCodabar_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTypeCodabar.CheckedChanged
        If m_OnInit Then Exit Sub
        TypesSet(CscLocatorBarcodeType.lrlBarcodeCodabar, chkTypeCodabar.Checked)
        RaiseEvent Modified()
    End Sub

    Private Sub chkTypeCode93_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTypeCode93.CheckedChanged
        If m_OnInit Then Exit Sub
        TypesSet(CscLocatorBarcodeType.lrlBarcodeCode93, chkTypeCode93.Checked)
        RaiseEvent Modified()
    End Sub

    Private Sub chkTypeIATA25_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTypeIATA25.CheckedChanged
        If m_OnInit Then Exit Sub
        TypesSet(CscLocatorBarcodeType.lrlBarcodeIATA25, chkTypeIATA25.Checked)
        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' Sets or clears one flag without touching the others; e.g. with bits 0101, clearing 0100
    ''' leaves 0001, and setting 0010 on 0101 gives 0111.
    ''' </summary>
    Private Sub TypesSet(ByVal Type As CscLocatorBarcodeType, ByVal Enable As Boolean)
        If Enable Then
            m_oBarLoc.BarcodeTypes = m_oBarLoc.BarcodeTypes Or Type
        Else
            m_oBarLoc.BarcodeTypes = m_oBarLoc.BarcodeTypes And Not Type
        End If
    End Sub

    ''' <summary>
    ''' ToControl True copies BarcodeTypes into the boxes; False rebuilds BarcodeTypes from the
    ''' boxes.
    ''' </summary>
    Private Sub TypesSync(ByVal ToControl As Boolean)
        If ToControl Then
            ' Only an exact Auto value checks the Auto box; the single boxes are then disabled but
            ' keep their earlier checked state, which unchecking Auto later reads back.
            If m_oBarLoc.BarcodeTypes = CscLocatorBarcodeType.Auto Then
                chkTypeAuto.Checked = True
                TypesEnable(False)
            Else
                chkTypeAuto.Checked = False
                ' A box is checked when the And with its flag is above zero, i.e. its bit is set
                ' in BarcodeTypes.
                chkTypeInt25.Checked = (m_oBarLoc.BarcodeTypes And CscLocatorBarcodeType.lrlBarcodeInt25) > 0
                chkTypeMatrix25.Checked = (m_oBarLoc.BarcodeTypes And CscLocatorBarcodeType.lrlBarcodeMatrix25) > 0
                chkTypeCode39.Checked = (m_oBarLoc.BarcodeTypes And CscLocatorBarcodeType.lrlBarcodeCode39) > 0
                chkTypeIndustrial25.Checked = (m_oBarLoc.BarcodeTypes And CscLocatorBarcodeType.lrlBarcodeIndustrial25) > 0
                chkTypeCode128.Checked = (m_oBarLoc.BarcodeTypes And CscLocatorBarcodeType.lrlBarcodeCode128) > 0
                chkTypeEAN8.Checked = (m_oBarLoc.BarcodeTypes And CscLocatorBarcodeType.lrlBarcodeEAN8) > 0
                chkTypeEAN13.Checked = (m_oBarLoc.BarcodeTypes And CscLocatorBarcodeType.lrlBarcodeEAN13) > 0
                chkTypeUPCE.Checked = (m_oBarLoc.BarcodeTypes And CscLocatorBarcodeType.lrlBarcodeUPCE) > 0
                chkTypeCodabar.Checked = (m_oBarLoc.BarcodeTypes And CscLocatorBarcodeType.lrlBarcodeCodabar) > 0
                chkTypeCode93.Checked = (m_oBarLoc.BarcodeTypes And CscLocatorBarcodeType.lrlBarcodeCode93) > 0
                chkTypeIATA25.Checked = (m_oBarLoc.BarcodeTypes And CscLocatorBarcodeType.lrlBarcodeIATA25) > 0
                chkType2DPDF417.Checked = (m_oBarLoc.BarcodeTypes And CscLocatorBarcodeType.lrlBarcodePDF417) > 0
                chkType2DDataMatrix.Checked = (m_oBarLoc.BarcodeTypes And CscLocatorBarcodeType.lrlBarcodeDataMatrix) > 0
                chkType2DQRCode.Checked = (m_oBarLoc.BarcodeTypes And CscLocatorBarcodeType.lrlBarcodeQRCode) > 0
                chkType2DAztec.Checked = (m_oBarLoc.BarcodeTypes And CscLocatorBarcodeType.lrlBarcodeAztec) > 0
                chkTypeFullAscii.Checked = (m_oBarLoc.BarcodeTypes And CscLocatorBarcodeType.lrlBarcodeFullAscii) > 0

                chkTypeMaxiCode.Checked = (m_oBarLoc.BarcodeTypes And CscLocatorBarcodeType.lrlBarcodeMaxiCode) > 0
                chkTypePatch.Checked = (m_oBarLoc.BarcodeTypes And CscLocatorBarcodeType.lrlBarcodePatch) > 0
                chkTypePostNet.Checked = (m_oBarLoc.BarcodeTypes And CscLocatorBarcodeType.lrlBarcodePostNet) > 0
                chkTypeUPCA.Checked = (m_oBarLoc.BarcodeTypes And CscLocatorBarcodeType.lrlBarcodeUPCA) > 0
                chkTypeCode32.Checked = (m_oBarLoc.BarcodeTypes And CscLocatorBarcodeType.lrlBarcodeCode32) > 0
                chkTypeUCC128.Checked = (m_oBarLoc.BarcodeTypes And CscLocatorBarcodeType.lrlBarcodeUCC128) > 0
                chkTypeIntelligentMail.Checked = (m_oBarLoc.BarcodeTypes And CscLocatorBarcodeType.lrlBarcodeIntelligentMail) > 0
            End If
        Else
            If chkTypeAuto.Checked Then
                m_oBarLoc.BarcodeTypes = CscLocatorBarcodeType.Auto
            Else
                ' Starts from 0 and ORs in one bit per checked box, so unchecked types are
                ' dropped; with no box checked the mask stays 0.
                m_oBarLoc.BarcodeTypes = 0
                If chkTypeInt25.Checked Then m_oBarLoc.BarcodeTypes = m_oBarLoc.BarcodeTypes Or CscLocatorBarcodeType.lrlBarcodeInt25
                If chkTypeMatrix25.Checked Then m_oBarLoc.BarcodeTypes = m_oBarLoc.BarcodeTypes Or CscLocatorBarcodeType.lrlBarcodeMatrix25
                If chkTypeCode39.Checked Then m_oBarLoc.BarcodeTypes = m_oBarLoc.BarcodeTypes Or CscLocatorBarcodeType.lrlBarcodeCode39
                If chkTypeIndustrial25.Checked Then m_oBarLoc.BarcodeTypes = m_oBarLoc.BarcodeTypes Or CscLocatorBarcodeType.lrlBarcodeIndustrial25
                If chkTypeCode128.Checked Then m_oBarLoc.BarcodeTypes = m_oBarLoc.BarcodeTypes Or CscLocatorBarcodeType.lrlBarcodeCode128
                If chkTypeEAN8.Checked Then m_oBarLoc.BarcodeTypes = m_oBarLoc.BarcodeTypes Or CscLocatorBarcodeType.lrlBarcodeEAN8
                If chkTypeEAN13.Checked Then m_oBarLoc.BarcodeTypes = m_oBarLoc.BarcodeTypes Or CscLocatorBarcodeType.lrlBarcodeEAN13
                If chkTypeUPCE.Checked Then m_oBarLoc.BarcodeTypes = m_oBarLoc.BarcodeTypes Or CscLocatorBarcodeType.lrlBarcodeUPCE
                If chkTypeCodabar.Checked Then m_oBarLoc.BarcodeTypes = m_oBarLoc.BarcodeTypes Or CscLocatorBarcodeType.lrlBarcodeCodabar
                If chkTypeCode93.Checked Then m_oBarLoc.BarcodeTypes = m_oBarLoc.BarcodeTypes Or CscLocatorBarcodeType.lrlBarcodeCode93
                If chkTypeIATA25.Checked Then m_oBarLoc.BarcodeTypes = m_oBarLoc.BarcodeTypes Or CscLocatorBarcodeType.lrlBarcodeIATA25
                If chkType2DPDF417.Checked Then m_oBarLoc.BarcodeTypes = m_oBarLoc.BarcodeTypes Or CscLocatorBarcodeType.lrlBarcodePDF417
                If chkType2DDataMatrix.Checked Then m_oBarLoc.BarcodeTypes = m_oBarLoc.BarcodeTypes Or CscLocatorBarcodeType.lrlBarcodeDataMatrix
                If chkType2DQRCode.Checked Then m_oBarLoc.BarcodeTypes = m_oBarLoc.BarcodeTypes Or CscLocatorBarcodeType.lrlBarcodeQRCode
                If chkType2DAztec.Checked Then m_oBarLoc.BarcodeTypes = m_oBarLoc.BarcodeTypes Or CscLocatorBarcodeType.lrlBarcodeAztec
                If chkTypeFullAscii.Checked Then m_oBarLoc.BarcodeTypes = m_oBarLoc.BarcodeTypes Or CscLocatorBarcodeType.lrlBarcodeFullAscii
                If chkTypeMaxiCode.Checked Then m_oBarLoc.BarcodeTypes = m_oBarLoc.BarcodeTypes Or CscLocatorBarcodeType.lrlBarcodeMaxiCode
                If chkTypePatch.Checked Then m_oBarLoc.BarcodeTypes = m_oBarLoc.BarcodeTypes Or CscLocatorBarcodeType.lrlBarcodePatch
                If chkTypePostNet.Checked Then m_oBarLoc.BarcodeTypes = m_oBarLoc.BarcodeTypes Or CscLocatorBarcodeType.lrlBarcodePostNet
                If chkTypeUPCA.Checked Then m_oBarLoc.BarcodeTypes = m_oBarLoc.BarcodeTypes Or CscLocatorBarcodeType.lrlBarcodeUPCA
                If chkTypeCode32.Checked Then m_oBarLoc.BarcodeTypes = m_oBarLoc.BarcodeTypes Or CscLocatorBarcodeType.lrlBarcodeCode32
                If chkTypeUCC128.Checked Then m_oBarLoc.BarcodeTypes = m_oBarLoc.BarcodeTypes Or CscLocatorBarcodeType.lrlBarcodeUCC128
                If chkTypeIntelligentMail.Checked Then m_oBarLoc.BarcodeTypes = m_oBarLoc.BarcodeTypes Or CscLocatorBarcodeType.lrlBarcodeIntelligentMail
            End If
        End If
    End Sub

    ''' <summary>
    ''' Also toggles the checksum box and its label, so the checksum setting is unavailable while
    ''' Auto is selected.
    ''' </summary>
    Private Sub TypesEnable(ByVal Enabled As Boolean)
        chkTypeInt25.Enabled = Enabled
        chkTypeMatrix25.Enabled = Enabled
        chkTypeCode39.Enabled = Enabled
        chkTypeIndustrial25.Enabled = Enabled
        chkTypeCode128.Enabled = Enabled
        chkTypeEAN8.Enabled = Enabled
        chkTypeEAN13.Enabled = Enabled
        chkTypeUPCE.Enabled = Enabled
        chkTypeCodabar.Enabled = Enabled
        chkTypeCode93.Enabled = Enabled
        chkTypeIATA25.Enabled = Enabled
        chkType2DPDF417.Enabled = Enabled
        chkType2DDataMatrix.Enabled = Enabled
        chkType2DQRCode.Enabled = Enabled
        chkType2DAztec.Enabled = Enabled
        chkTypeMatrix25.Enabled = Enabled
        chkTypeIndustrial25.Enabled = Enabled
        chkTypeFullAscii.Enabled = Enabled

        chkTypeMaxiCode.Enabled = Enabled
        chkTypePatch.Enabled = Enabled
        chkTypePostNet.Enabled = Enabled
        chkTypeCode32.Enabled = Enabled
        chkTypeUPCA.Enabled = Enabled
        chkTypeUCC128.Enabled = Enabled
        chkTypeIntelligentMail.Enabled = Enabled

        chkBarChecksum.Enabled = Enabled
        lblCheckSum.Enabled = Enabled
    End Sub

    ''' <summary>
    ''' The help ID follows the selected tab index; an index outside the four tab constants raises
    ''' nothing.
    ''' </summary>
    Private Sub InternalShowHelp()
        Select Case Me.tabBarcodeLocator.SelectedTab.Index
            Case TAB_BARCODE
                RaiseEvent ShowHelp(HELP_CONTEXT_ID_BARCODE)
            Case TAB_GENERAL
                RaiseEvent ShowHelp(HELP_CONTEXT_ID_GENERAL)
            Case TAB_REGIONS
                RaiseEvent ShowHelp(1001)
            Case TAB_TEST
                RaiseEvent ShowHelp(1002)
        End Select
    End Sub

    Private Sub chkTypeMatrix25_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTypeMatrix25.CheckedChanged
        If m_OnInit Then Return
        TypesSet(CscLocatorBarcodeType.lrlBarcodeMatrix25, chkTypeMatrix25.Checked)
        RaiseEvent Modified()
    End Sub


    Private Sub chkTypeCode32_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTypeCode32.CheckedChanged
        If m_OnInit Then Return
        TypesSet(CscLocatorBarcodeType.lrlBarcodeCode32, chkTypeCode32.Checked)
        RaiseEvent Modified()
    End Sub


    Private Sub chkTypeFullAscii_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTypeFullAscii.CheckedChanged
        If m_OnInit Then Return
        TypesSet(CscLocatorBarcodeType.lrlBarcodeFullAscii, chkTypeFullAscii.Checked)
        RaiseEvent Modified()
    End Sub

    Private Sub chkTypeIntelligentMail_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTypeIntelligentMail.CheckedChanged
        If m_OnInit Then Return
        TypesSet(CscLocatorBarcodeType.lrlBarcodeIntelligentMail, chkTypeIntelligentMail.Checked)
        RaiseEvent Modified()
    End Sub


    Private Sub chkTypeMaxiCode_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTypeMaxiCode.CheckedChanged
        If m_OnInit Then Return
        TypesSet(CscLocatorBarcodeType.lrlBarcodeMaxiCode, chkTypeMaxiCode.Checked)
        RaiseEvent Modified()
    End Sub

    Private Sub chkTypePatch_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTypePatch.CheckedChanged
        If m_OnInit Then Return
        TypesSet(CscLocatorBarcodeType.lrlBarcodePatch, chkTypePatch.Checked)
        RaiseEvent Modified()
    End Sub


    Private Sub chkTypePostNet_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTypePostNet.CheckedChanged
        If m_OnInit Then Return
        TypesSet(CscLocatorBarcodeType.lrlBarcodePostNet, chkTypePostNet.Checked)
        RaiseEvent Modified()
    End Sub


    Private Sub chkTypeUCC128_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTypeUCC128.CheckedChanged
        If m_OnInit Then Return
        TypesSet(CscLocatorBarcodeType.lrlBarcodeUCC128, chkTypeUCC128.Checked)
        RaiseEvent Modified()
    End Sub


    Private Sub chkTypeUPCA_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTypeUPCA.CheckedChanged
        If m_OnInit Then Return
        TypesSet(CscLocatorBarcodeType.lrlBarcodeUPCA, chkTypeUPCA.Checked)
        RaiseEvent Modified()
    End Sub

    Private Sub chkTypeCode39_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTypeCode39.CheckedChanged
        If m_OnInit Then Return
        TypesSet(CscLocatorBarcodeType.lrlBarcodeCode39, chkTypeCode39.Checked)
        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' Written straight to the locator as a Boolean; this box is disabled while Auto type detection
    ''' is on.
    ''' </summary>
    Private Sub chkBarChecksum_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBarChecksum.CheckedChanged
        If m_OnInit Then Exit Sub
        m_oBarLoc.BarcodeCheckSum = chkBarChecksum.Checked
        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' Skew correction and fast binarization are plain Boolean settings written straight to the
    ''' locator.
    ''' </summary>
    Private Sub _correctSkewCheckEditor_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _correctSkewCheckEditor.CheckedChanged
        If m_OnInit Then Exit Sub
        m_oBarLoc.CorrectSkew = _correctSkewCheckEditor.Checked
        RaiseEvent Modified()
    End Sub

    Private Sub _useFastBinarizationCheckEditor_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _useFastBinarizationCheckEditor.CheckedChanged
        If m_OnInit Then Exit Sub
        m_oBarLoc.UseFastBinarization = _useFastBinarizationCheckEditor.Checked
        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' Close goes through the normal close path, so Closing, FormClosing and OnClosed all run.
    ''' </summary>
    Private Sub TestButtons1_CloseClicked() Handles TestButtons1.CloseClicked
        Me.Close()
    End Sub

    Private Sub TestButtons1_HelpClicked() Handles TestButtons1.HelpClicked
        InternalShowHelp()
    End Sub

    ''' <summary>
    ''' After testing the test tab is selected; when that changes the selection,
    ''' tabBarcodeLocator_SelectedTabChanged runs as well.
    ''' </summary>
    Private Sub TestButtons1_TestClicked(ByVal eMode As Locator.ILocatorDialog.eTestExecutionMode) Handles TestButtons1.TestClicked
        Test()
        Me.tabBarcodeLocator.SelectedTab = Me.tabBarcodeLocator.Tabs(TAB_TEST)
    End Sub

    ''' <summary>
    ''' Same reset-then-adjust scheme as InitControls, except voting is first enabled and then
    ''' disabled for FineReader and EnhancedBarcode, leaving it enabled only for Both.
    ''' </summary>
    Private Sub optEngines_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optEngines.ValueChanged
        If Not Me.m_OnInit Then
            Dim sEngine As String = CStr(Me.optEngines.Value)
            ShowOrHideWarning(True)
            EnableFineReaderSettings(True)
            VotingEnable(True)
            Select Case sEngine
                Case "FineReader"
                    m_oBarLoc.BarcodeMode = CscLocatorBarcodeMode.FineReader
                    ShowOrHideWarning(False)
                    VotingEnable(False)

                Case "EnhancedBarcode"
                    m_oBarLoc.BarcodeMode = CscLocatorBarcodeMode.EnhancedBarcode
                    EnableFineReaderSettings(False)
                    VotingEnable(False)

                Case "Both"
                    m_oBarLoc.BarcodeMode = CscLocatorBarcodeMode.Both
            End Select

            If Not Me.m_OnInit Then
                RaiseEvent Modified()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enables or disables the barcode tab and the type, orientation, 1D and 2D groups together; it
    ''' is turned off only in EnhancedBarcode mode.
    ''' </summary>
    Private Sub EnableFineReaderSettings(ByVal enableControl As Boolean)
        Me.tabBarcodeLocator.Tabs(TAB_BARCODE).Enabled = enableControl
        Me.grpType.Enabled = enableControl
        Me.grpOrientation.Enabled = enableControl
        Me.grpOneDBarcode.Enabled = enableControl
        Me.grpTwoDBarcode.Enabled = enableControl
    End Sub

    ''' <summary>
    ''' The warning label and icon are always shown or hidden together; they are hidden only in
    ''' FineReader mode.
    ''' </summary>
    Private Sub ShowOrHideWarning(ByVal visible As Boolean)
        Me.lblWarning.Visible = visible
        Me.imgWarning.Visible = visible
    End Sub

    ''' <summary>
    ''' Both disabled back colours are set to transparent on every call, whatever the flag.
    ''' </summary>
    Private Sub VotingEnable(ByVal enableControl As Boolean)
        Me.lblVotingOptions.Enabled = enableControl
        Me.optVotingOption.Enabled = enableControl
        Me.optVotingOption.Appearance.BackColorDisabled = Color.Transparent
        Me.optVotingOption.Appearance.BackColorDisabled2 = Color.Transparent
    End Sub

    ''' <summary>
    ''' Maps the fixed item values to the voting enum; a value outside the three cases stores
    ''' nothing but still raises Modified.
    ''' </summary>
    Private Sub optVotingOption_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optVotingOption.ValueChanged
        If Not Me.m_OnInit Then
            Select Case CStr(Me.optVotingOption.Value)
                Case "UseFRResult"
                    m_oBarLoc.BarcodeResultVoting = CscLocatorBarcodeResultVoting.UseFRResult
                Case "UseEBCResult"
                    m_oBarLoc.BarcodeResultVoting = CscLocatorBarcodeResultVoting.UseEbcResult
                Case "UseBothResults"
                    m_oBarLoc.BarcodeResultVoting = CscLocatorBarcodeResultVoting.UseBothResults
            End Select
            If Not Me.m_OnInit Then
                RaiseEvent Modified()
            End If
        End If
    End Sub

End Class
End Namespace
