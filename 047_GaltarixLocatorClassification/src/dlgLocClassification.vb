' This dialog edits the settings of a classification locator. Start binds it to a locator
' definition and that definition's classification method object, fills the controls from the
' object, and shows the form. Each control's change handler writes its new value straight back
' into the method object and raises Modified, except while m_OnInit is set during programmatic
' filling. SetDocNode supplies the current document's XDoc, which Test and the results tab use to
' run the class's Locate and list its alternatives. The Regions and Test Results tabs are hidden
' without a document viewer, and closing strips every tab, so the dialog must be recreated
' afterwards.
Imports Galtarix.Cascade
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports System.Resources

Public Class dlgLocClassification
    Implements ILocatorDialog

#Region "Members"

    ''' <summary>
    ''' Supplies the localized tab captions, option texts, tooltip and file dialog strings, loaded
    ''' from the resources embedded in this dialog's assembly.
    ''' </summary>
    Private m_oResMgr As New ResourceManager("Galtarix.Locator.Classification.dlgLocClassification_lng", GetType(dlgLocClassification).Module.Assembly)
    Private m_oLocatorDef As CscLocatorDef
    ''' <summary>
    ''' Taken from oLocDef.LocatorMethod in Start; every handler edits this object directly, so
    ''' there is no pending copy to save.
    ''' </summary>
    Private m_oClassLoc As ClassificationLoc.CscClassificationLocator
    ''' <summary>
    ''' Guard flag, true while controls are filled from code, so that the change events this
    ''' triggers neither write back into m_oClassLoc nor raise Modified.
    ''' </summary>
    Private m_OnInit As Boolean = False
    Private m_oDocNode As Project.CscDocNode
    Private m_oViewer As IDocumentViewer
    ''' <summary>
    ''' XDoc representation of the current document node, or Nothing when there is no node or it has
    ''' no "XDoc" representation; Test and the results tab do nothing while it is Nothing.
    ''' </summary>
    Private m_oXDoc As XDoc.CscXDocument
    Private m_oClass As CscClass
    Const HELP_CONTEXT_ID_CLASSIFICATION = 1101
    ''' <summary>
    ''' Tab indices used by LocalizeControls, InternalShowHelp and the tab change handler; they have
    ''' to match the tab order of tabClassificationLocator.
    ''' </summary>
    Const TAB_CLASSIFICATION As Integer = 0
    Const TAB_REGION As Integer = 1
    Const TAB_TEST As Integer = 2

    ''' <summary>
    ''' These values are written by InitControls and matched by optClassificationMode_ValueChanged,
    ''' so the two mappings to the mode enum must change together.
    ''' </summary>
    Const STR_VALUE_COMPLETE_DOC As String = "Complete document"
    Const STR_VALUE_LINE_BY_LINE As String = "Line by line"
    Const STR_VALUE_COMPLETE_XDOC As String = "With hierarchical classification"

    Public Event DialogLostFocus() Implements Galtarix.Locator.ILocatorDialog.DialogLostFocus
    Public Event DialogGotFocus() Implements Galtarix.Locator.ILocatorDialog.DialogGotFocus
    Public Event Modified() Implements Galtarix.Locator.ILocatorDialog.Modified
    Public Event SubfieldsChanged(ByVal sOldName As String, ByVal sNewName As String) Implements Galtarix.Locator.ILocatorDialog.SubfieldsChanged
    Public Event SubfieldDeleted(ByVal sDelSubfield As String) Implements Galtarix.Locator.ILocatorDialog.SubfieldDeleted
    Public Event ShowFormatter(ByVal sFormatterName As String) Implements Galtarix.Locator.ILocatorDialog.ShowFormatter
    Public Event ShowHelp(ByVal nHelpContextID As Integer) Implements Locator.ILocatorDialog.ShowHelp

#End Region

    Public Sub New()
        MyBase.New()
        ' InitializeComponent can raise change events while m_oClassLoc is still Nothing; the flag
        ' keeps the handlers from touching it.
        m_OnInit = True

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        m_OnInit = False
        ' Runs after InitializeComponent because the tabs and option items it renames are created
        ' there.
        LocalizeControls()

    End Sub

#Region "ILocatorDialog implementation"
    ''' <summary>
    ''' Left empty because every handler commits its edit to the locator method as soon as the
    ''' control changes.
    ''' </summary>
    Public Sub SaveChanges() Implements Galtarix.Locator.ILocatorDialog.SaveChanges
    End Sub

    ''' <summary>
    ''' Order matters: m_oClassLoc must be set before InitControls reads from it, and the regions
    ''' control and form are shown last. With no viewer, both the Regions and Test Results tabs are
    ''' hidden.
    ''' </summary>
    Public Sub Start(ByVal oProj As Project.CscProject, ByVal oClass As project.CscClass, _
        ByVal s As List(Of String), ByVal oLocDef As Project.CscLocatorDef, ByVal oDocView As IDocumentViewer, _
        ByVal extTrainingSet As Galtarix.Transformation.IDocumentSetReadOnly) Implements Galtarix.Locator.ILocatorDialog.Start

        m_oLocatorDef = oLocDef
        m_oClass = oClass
        m_oClassLoc = oLocDef.LocatorMethod

        Me.TestButtons1.SetSupportInputLocator(False)
        Me.TestButtons1.Init(oLocDef.Name)
        m_oViewer = oDocView
        If m_oViewer Is Nothing Then
            EnableRegions(False)
            EnableTestResults(False)
        Else
            EnableRegions(True)
            EnableTestResults(True)
        End If

        ' The caption is built from the method's display name and the locator name, and the icon
        ' comes from the handle returned by the method's DisplayIcon.
        Me.Text = LocatorExt.PropertyDlgCaption(oLocDef.LocatorMethod.DisplayName, oLocDef.Name)
        Me.Icon = System.Drawing.Icon.FromHandle(oLocDef.LocatorMethod.DisplayIcon(True))

        CtlLocatorTest1.Clear(oLocDef)
        CtlLocatorTest1.Clear(oLocDef)

        InitControls()

        CtlLocatorRegions1.Init(oDocView, oLocDef.LocatorRegions)

        MyBase.Show()
    End Sub

    ''' <summary>
    ''' Drops the previous XDoc and clears the shown results before looking at the new node, so a
    ''' stale document is never tested. The results tab is enabled only when the node has an XDoc
    ''' that is not protected and a viewer exists.
    ''' </summary>
    Public Sub SetDocNode(ByVal oDocNode As Project.CscDocNode, ByVal bTextEditable As Boolean) Implements Galtarix.Locator.ILocatorDialog.SetDocNode
        m_oXDoc = Nothing
        m_oDocNode = oDocNode
        Me.CtlLocatorTest1.Clear(m_oLocatorDef)

        If Not m_oDocNode Is Nothing Then
            Dim xdocnode As CscXDocNode = m_oDocNode.GetRepresentation("XDoc")
            If Not xdocnode Is Nothing Then
                m_oXDoc = xdocnode.XDoc
                If Not m_oXDoc.IsProtected AndAlso Not m_oViewer Is Nothing Then
                    EnableTestResults(True)
                Else
                    EnableTestResults(False)
                End If
            Else
                EnableTestResults(False)
            End If
        Else
            EnableTestResults(False)
        End If
    End Sub

    ''' <summary>
    ''' Disposes the regions and test child controls before the base class finishes closing.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        CtlLocatorRegions1.Dispose()
        CtlLocatorTest1.Dispose()

        MyBase.OnClosed(e)
    End Sub

#End Region

    Private Sub LocalizeControls()
        Me.tabClassificationLocator.Tabs(TAB_CLASSIFICATION).Text = m_oResMgr.GetString("TabClassification")
        Me.tabClassificationLocator.Tabs(TAB_REGION).Text = m_oResMgr.GetString("TabRegions")
        Me.tabClassificationLocator.Tabs(TAB_TEST).Text = m_oResMgr.GetString("TabResults")

        Me.optClassificationMode.Items(0).DisplayText = m_oResMgr.GetString("CM_CompleteDocument")
        Me.optClassificationMode.Items(1).DisplayText = m_oResMgr.GetString("CM_LineByLine")
        Me.optClassificationMode.Items(2).DisplayText = m_oResMgr.GetString("CM_HierarchicalCls")
        Me.optResultMode.Items(0).DisplayText = m_oResMgr.GetString("RM_SingleTopic")
        Me.optResultMode.Items(1).DisplayText = m_oResMgr.GetString("RM_MultiTopic")

    End Sub

    ''' <summary>
    ''' Also enables or disables the Test button. The tab is looked up here by its key "Test
    ''' Results", not by the TAB_TEST index.
    ''' </summary>
    Private Sub EnableTestResults(ByVal bFlag As Boolean)
        Me.TestButtons1.EnableTest(bFlag)
        If Not bFlag AndAlso Me.tabClassificationLocator.SelectedTab Is Me.tabClassificationLocator.Tabs("Test Results") Then
            ' Moves the selection off the test tab before it is hidden.
            Me.tabClassificationLocator.Tabs(TAB_CLASSIFICATION).Selected = True
        End If

        Me.tabClassificationLocator.Tabs("Test Results").Visible = bFlag
    End Sub

    Private Sub EnableRegions(ByVal bflag As Boolean)
        ' The Regions tab is found by its key; Start calls this once, depending on whether a
        ' viewer was passed.
        Me.tabClassificationLocator.Tabs("Regions").Visible = bflag
    End Sub

    ''' <summary>
    ''' Sets m_OnInit around the assignments so that none of them writes back, then mirrors the
    ''' enable rules of optClassificationMode_ValueChanged for the stored mode.
    ''' </summary>
    Private Sub InitControls()
        m_OnInit = True

        txtFilename.Text = m_oClassLoc.ProjectImportFilename
        chkAutoUpdate.Checked = m_oClassLoc.AutoUpdate

        Select Case m_oClassLoc.ClassificationMode
            Case ClassificationLoc.CscClassificationMode.CscCmCompleteDocument
                optClassificationMode.Value = STR_VALUE_COMPLETE_DOC
                EnableGroupsForXDocCls(False)
                EnableDefaultResult(True)
            Case ClassificationLoc.CscClassificationMode.CscCmLineByLine
                optClassificationMode.Value = STR_VALUE_LINE_BY_LINE
                EnableGroupsForXDocCls(False)
                EnableDefaultResult(False)
            Case ClassificationLoc.CscClassificationMode.CscCmHierarchical
                optClassificationMode.Value = STR_VALUE_COMPLETE_XDOC
                EnableGroupsForXDocCls(True)
                EnableDefaultResult(False)
        End Select

        ' ConfMin is stored as a fraction and shown as a percentage, for example 0.75 becomes
        ' "75"; nudMinConfidence_ValueChanged converts back.
        nudMinConfidence.Text = (m_oClassLoc.ConfMin * 100.0).ToString
        If m_oClassLoc.ModeSingleTopic Then
            optResultMode.Value = "Single topic"
        Else
            optResultMode.Value = "Multi topic"
        End If
        nudResultsMax.Text = m_oClassLoc.ResultsMax.ToString
        txtResultDefault.Text = m_oClassLoc.ResultDefault

        chkIncreaseFinalConf.Checked = m_oClassLoc.IncreaseFinalResultConf

        ' Cleared before the tooltip setup, since from here on a control change comes from the
        ' user.
        m_OnInit = False

        Galtarix.[Shared].modTooltip.SetTooltip(Me.UltraToolTipManager, Me.chkIncreaseFinalConf, _
            Me.m_oResMgr.GetString("TOOLTIP_Title_IncreaseFinalConf"), _
            Me.m_oResMgr.GetString("TOOLTIP_Message_IncreaseFinalConf"), Infragistics.Win.ToolTipImage.Info)
        Me.UltraToolTipManager.AutoPopDelay = 30000               'make the info tooltip display stay longer than default time

    End Sub

    ''' <summary>
    ''' The final-confidence option is enabled only in hierarchical mode.
    ''' </summary>
    Private Sub EnableGroupsForXDocCls(ByVal bEnable As Boolean)
        chkIncreaseFinalConf.Enabled = bEnable
    End Sub

    ''' <summary>
    ''' The default result can be edited only in complete document mode.
    ''' </summary>
    Private Sub EnableDefaultResult(ByVal bEnable As Boolean)
        txtResultDefault.Enabled = bEnable
    End Sub

    Private Sub dlgLocClassification_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        RaiseEvent DialogGotFocus()
    End Sub

    Private Sub dlgLocClassification_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        RaiseEvent DialogLostFocus()
    End Sub

    ''' <summary>
    ''' Hides the form first, then removes the tabs one at a time, refreshing after each removal.
    ''' </summary>
    Private Sub dlgLocClassification_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Me.Visible = False
        While Me.tabClassificationLocator.Tabs.Count > 0
            Me.tabClassificationLocator.Tabs.RemoveAt(0)
            Me.Refresh()
        End While
        'cannot undo the above things at this point,
        'U have to recreate the dialog then
    End Sub

    ''' <summary>
    ''' Starts the file dialog at the current path with the .fpr filter selected (FilterIndex is
    ''' 1-based). A new path is taken only on OK, and txtFilename_TextChanged then stores it in the
    ''' locator.
    ''' </summary>
    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        With Me.OpenFileDialog1
            .FileName = txtFilename.Text
            .Title = m_oResMgr.GetString("dlgProjectLoad")
            .Filter = m_oResMgr.GetString("dlgProjectLoadFiletypeProject") & " (*.fpr)|*.fpr|" & _
                m_oResMgr.GetString("dlgProjectLoadFiletypeAll") & " (*.*)|*.*"
            .FilterIndex = 1
        End With

        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtFilename.Text = OpenFileDialog1.FileName
        End If
    End Sub

    ''' <summary>
    ''' Runs only when an XDoc is loaded and the project file in txtFilename exists. Locate runs the
    ''' class's locator at the definition's index on the XDoc, and the result is then read back from
    ''' the XDoc's locators by name. Any exception shows the error dialog, and the cursor is always
    ''' restored.
    ''' </summary>
    Private Sub Test()
        If (Not m_oXDoc Is Nothing) AndAlso System.IO.File.Exists(txtFilename.Text) Then
            Try
                Me.Cursor = Cursors.WaitCursor
                m_oClass.Locate(m_oXDoc, m_oLocatorDef.Index)
                Me.CtlLocatorTest1.DisplayAlternatives(m_oViewer, m_oLocatorDef, m_oXDoc.Locators.ItemByName(m_oLocatorDef.Name))
            Catch exc As Exception
                Me.Cursor = Cursors.Default
                Galtarix.[Shared].dlgErrorMessage.ShowErrorEx(exc, Me, Galtarix.[Shared].modMain.AppTitle, "")
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Like the other change handlers, this commits the value immediately and tells the host
    ''' through Modified, unless it runs during initialization.
    ''' </summary>
    Private Sub txtFilename_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFilename.TextChanged
        If Not m_OnInit Then
            m_oClassLoc.ProjectImportFilename = txtFilename.Text
            RaiseEvent Modified()
        End If
    End Sub

    ''' <summary>
    ''' Region edits are kept by the regions control itself; the dialog only passes on the
    ''' notification.
    ''' </summary>
    Private Sub CtlLocatorRegions1_Changed() Handles CtlLocatorRegions1.Changed
        RaiseEvent Modified()
    End Sub

    Private Sub chkAutoUpdate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoUpdate.CheckedChanged
        If Not m_OnInit Then
            m_oClassLoc.AutoUpdate = chkAutoUpdate.Checked
            RaiseEvent Modified()
        End If
    End Sub

    ''' <summary>
    ''' An unknown value leaves the mode as it is but still raises Modified.
    ''' </summary>
    Private Sub optClassificationMode_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optClassificationMode.ValueChanged
        If Not m_OnInit Then
            Select Case CStr(Me.optClassificationMode.Value)
                Case STR_VALUE_COMPLETE_DOC
                    m_oClassLoc.ClassificationMode = ClassificationLoc.CscClassificationMode.CscCmCompleteDocument
                    EnableGroupsForXDocCls(False)
                    EnableDefaultResult(True)
                Case STR_VALUE_LINE_BY_LINE
                    m_oClassLoc.ClassificationMode = ClassificationLoc.CscClassificationMode.CscCmLineByLine
                    EnableGroupsForXDocCls(False)
                    EnableDefaultResult(False)
                Case STR_VALUE_COMPLETE_XDOC
                    m_oClassLoc.ClassificationMode = ClassificationLoc.CscClassificationMode.CscCmHierarchical
                    EnableGroupsForXDocCls(True)
                    EnableDefaultResult(False)
            End Select
            RaiseEvent Modified()
        End If
    End Sub

    ''' <summary>
    ''' Maps the two fixed option values to the single topic flag; any other value leaves the flag
    ''' unchanged.
    ''' </summary>
    Private Sub optResultMode_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optResultMode.ValueChanged
        If Not m_OnInit Then
            Select Case CStr(Me.optResultMode.Value)
                Case "Single topic"
                    m_oClassLoc.ModeSingleTopic = True
                Case "Multi topic"
                    m_oClassLoc.ModeSingleTopic = False
            End Select
            RaiseEvent Modified()
        End If

    End Sub

    Private Sub nudResultsMax_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudResultsMax.ValueChanged
        If Not m_OnInit Then
            m_oClassLoc.ResultsMax = nudResultsMax.Value
            RaiseEvent Modified()
        End If
    End Sub

    ''' <summary>
    ''' Parses the text as a percentage between 0 and 100 inclusive and stores it divided by 100, so
    ''' "42.5" becomes 0.425. Text that is out of range or fails to parse is ignored without raising
    ''' Modified, and ConfMin keeps its previous value.
    ''' </summary>
    Private Sub nudMinConfidence_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudMinConfidence.ValueChanged
        If Not m_OnInit Then
            Try
                Dim dValue As Double
                Dim bOK As Boolean = True

                dValue = Convert.ToDouble(Me.nudMinConfidence.Text)
                If (dValue < 0.0 Or dValue > 100.0) Then
                    bOK = False
                End If

                If bOK Then
                    m_oClassLoc.ConfMin = (dValue / 100.0)
                    RaiseEvent Modified()
                End If
            Catch exc As Exception
                'do nothing
            End Try
        End If
    End Sub

    Private Sub txtResultDefault_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtResultDefault.TextChanged
        If Not m_OnInit Then
            m_oClassLoc.ResultDefault = Me.txtResultDefault.Text
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub chkIncreaseFinalConf_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIncreaseFinalConf.CheckedChanged
        If Not m_OnInit Then
            m_oClassLoc.IncreaseFinalResultConf = Me.chkIncreaseFinalConf.Checked
            RaiseEvent Modified()
        End If
    End Sub

    ''' <summary>
    ''' The regions control is active only while its tab is selected. Switching to the results tab
    ''' shows the alternatives again, if the XDoc already holds a locator with this definition's
    ''' name.
    ''' </summary>
    Private Sub tabClassificationLocator_SelectedTabChanged(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tabClassificationLocator.SelectedTabChanged
        If Not Me.tabClassificationLocator.SelectedTab Is Nothing Then
            Select Case Me.tabClassificationLocator.SelectedTab.Index
                Case TAB_TEST
                    Me.CtlLocatorRegions1.Deactivate()
                    If (Not m_oXDoc Is Nothing) Then
                        If m_oXDoc.Locators.Exists(m_oLocatorDef.Name) Then
                            Me.CtlLocatorTest1.DisplayAlternatives(m_oViewer, m_oLocatorDef, _
                                 m_oXDoc.Locators.ItemByName(m_oLocatorDef.Name))
                        End If
                    End If
                Case TAB_REGION
                    Me.CtlLocatorRegions1.Activate()
                Case Else
                    Me.CtlLocatorRegions1.Deactivate()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Chooses a help context ID from the selected tab index: the classification tab uses
    ''' HELP_CONTEXT_ID_CLASSIFICATION, and the other two use their own fixed IDs.
    ''' </summary>
    Private Sub InternalShowHelp()
        Select Case tabClassificationLocator.SelectedTab.Index
            Case TAB_CLASSIFICATION
                RaiseEvent ShowHelp(HELP_CONTEXT_ID_CLASSIFICATION)
            Case TAB_REGION
                RaiseEvent ShowHelp(1001)
            Case TAB_TEST
                RaiseEvent ShowHelp(1002)
        End Select
    End Sub

    ''' <summary>
    ''' F1 on the form shows the same help as the Help button.
    ''' </summary>
    Private Sub dlgLocClassification_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

    Private Sub TestButtons1_CloseClicked() Handles TestButtons1.CloseClicked
        Me.Close()
    End Sub

    Private Sub TestButtons1_HelpClicked() Handles TestButtons1.HelpClicked
        InternalShowHelp()
    End Sub

    ''' <summary>
    ''' The execution mode is not used. After the test runs, selecting the results tab lets the tab
    ''' change handler show the new alternatives.
    ''' </summary>
    Private Sub TestButtons1_TestClicked(ByVal eMode As Locator.ILocatorDialog.eTestExecutionMode) Handles TestButtons1.TestClicked
        Test()
        Me.tabClassificationLocator.SelectedTab = Me.tabClassificationLocator.Tabs(TAB_TEST)
    End Sub
End Class
