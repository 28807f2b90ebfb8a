' Hosts the property dialog for an invoice-evaluator locator, where the user picks which subfields
' the evaluator produces, edits each subfield's settings on its own tab, and tests the locator on
' the current document. Start must run first: it binds the project, class, locator definition and
' viewer, restores the saved window size, fills the two subfield lists and builds one settings tab
' per evaluator subfield. List edits change the evaluator object or the working custom-name list,
' then end in RaiseModified, which raises Modified and rebuilds the result tree without results.
' SetDocNode supplies the document that Test runs on, and after a test the result tree's selection
' drives highlighting in the viewer. Closing the form writes the evaluator back into the locator
' definition, stores the custom subfield names and saves the window size.
Imports System.Runtime.InteropServices
Imports Galtarix.Cascade.InvoiceEvaluator
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.ImageClassifier
Imports Transformation = Galtarix.Transformation
Imports Galtarix.Transformation.Shared
Imports Galtarix.Shared
Imports Galtarix.Cascade.XDoc
Imports Infragistics.Win
Imports Galtarix.Locator.MemphisExtension
Imports Galtarix.Memphis.TreeGrid
Imports System.ComponentModel
Imports lng = Galtarix.Locator.InvoiceEvaluator.My.Resources.dlgInvEval_lng

''' <summary>
''' Implements the locator-dialog contract: the host calls Start, SetDocNode and SaveChanges, and
''' the dialog reports through Modified, SubfieldsChanged, ShowFormatter, ShowHelp and the focus
''' events.
''' </summary>
Public Class dlgInvEval

    Implements ILocatorDialog

    ''' <summary>
    ''' Stays True until Start has built every control, so the Resize handler does not recompute tab
    ''' sizes or tree columns on a half-built dialog; Start then passes the cleared value to each
    ''' settings tab.
    ''' </summary>
    Private m_bDuringLoad As Boolean = True

    Private m_oLocatorDef As CscLocatorDef
    ''' <summary>
    ''' The evaluator being edited, taken from the locator definition's method; list edits change it
    ''' directly, and SaveChanges and Test hand it back to the definition through
    ''' AssignLocatorMethod.
    ''' </summary>
    Private m_oInvEval As CscInvoiceEvaluator
    Private m_oClass As CscClass
    Private m_Locators As List(Of String)

    Private m_oProject As CscProject
    ''' <summary>
    ''' Result field of this locator in the test document; it stays Nothing until a test has run,
    ''' and DoHighlight and the tooltip handler do nothing while it is Nothing.
    ''' </summary>
    Private m_oField As CscXDocField
    ''' <summary>
    ''' Document that a test runs on, set by SetDocNode from the node's document representation or
    ''' from a file beside its image; while it is Nothing, Test does nothing.
    ''' </summary>
    Private m_oXDoc As Galtarix.Cascade.XDoc.CscXDocument
    Private m_oDocNode As CscDocNode
    Private m_oViewer As IDocumentViewer
    ''' <summary>
    ''' Set when the evaluator's subfield order changes, which leaves the settings tabs out of
    ''' order; switching to the settings tab then rebuilds them through UpdateTabs, which clears the
    ''' flag.
    ''' </summary>
    Private m_bMoved As Boolean = False
    ''' <summary>
    ''' Guard for the two list selection handlers: each clears the other list's selection, which
    ''' fires the other handler, and while this is False that second handler skips its own clearing
    ''' so the two do not bounce back and forth.
    ''' </summary>
    Private m_bEvalSelectionEvents As Boolean = True

    ''' <summary>
    ''' Names of the evaluator's predefined subfields, filled once in Start; they are shown in gray,
    ''' and the dialog refuses to rename or delete them.
    ''' </summary>
    Private m_oPredefinedSubfields As New List(Of String)
    ''' <summary>
    ''' Working copy of the custom subfield names; add, rename and delete change only this list
    ''' until SaveCustomSubfields writes it into the evaluator.
    ''' </summary>
    Private m_oCustomSubfields As New List(Of String)
    ''' <summary>
    ''' Settings controls hosted in the subfield tabs, tracked so that their event handlers can be
    ''' detached before the tabs are removed or rebuilt.
    ''' </summary>
    Private m_SubFieldSettings As New List(Of SubFieldSettings)

    ''' <summary>
    ''' Form width before the stored width is applied in Start; the subfield tab size is computed
    ''' from the difference between the current width and this baseline.
    ''' </summary>
    Private m_nDialogWidth As Int32

    ''' <summary>
    ''' Levels of the result tree: the results root, one row per subfield, alternative or warning
    ''' rows below it, and state-log info rows below the alternatives; the two index functions walk
    ''' up parent rows according to these levels.
    ''' </summary>
    Private Const LEVEL_ROOT As Integer = 0
    Private Const LEVEL_SUBFIELD As Integer = 1
    Private Const LEVEL_ALTERNATIVE As Integer = 2
    Private Const LEVEL_INFO As Integer = 3

    ''' <summary>
    ''' Prefix for the Height and Width values kept under the shared settings key; they are written
    ''' on closing and read back in Start.
    ''' </summary>
    Private Const REG_LOCNAME = "LocInvEval"

    Public Event DialogGotFocus() Implements ILocatorDialog.DialogGotFocus
    Public Event DialogLostFocus() Implements ILocatorDialog.DialogLostFocus
    Public Event Modified() Implements ILocatorDialog.Modified
    Public Event SubfieldsChanged(ByVal oldName As String, ByVal newName As String) Implements ILocatorDialog.SubfieldsChanged
    Public Event SubfieldDeleted(ByVal name As String) Implements ILocatorDialog.SubfieldDeleted
    Public Event ShowFormatter(ByVal sFormatterName As String) Implements ILocatorDialog.ShowFormatter
    Public Event ShowHelp(ByVal contextId As Integer) Implements ILocatorDialog.ShowHelp

    ''' <summary>
    ''' Help context IDs raised through ShowHelp, chosen by the selected main tab.
    ''' </summary>
    Private Const CONTEXTID_SETTINGS = 1350
    Private Const CONTEXTID_TEST As Integer = 1355
    Private Const CONTEXTID_SUBFIELDS As Integer = 1356

    ''' <summary>overloaded start function</summary>
    ''' <param name="oProj">active project</param>
    ''' <param name="oClass">active class</param>
    ''' <param name="s">list with all available locators</param>
    ''' <param name="oLocDef">active locator definition</param>
    ''' <param name="oDocView">active document viewer</param>
    Public Sub Start(ByVal oProj As CscProject,
                     ByVal oClass As CscClass,
                     ByVal s As List(Of String),
                     ByVal oLocDef As CscLocatorDef,
                     ByVal oDocView As IDocumentViewer,
                     ByVal extTrainingSet As Transformation.IDocumentSetReadOnly) _
                     Implements ILocatorDialog.Start

        ' Any exception during setup is reported through the error dialog instead of being thrown
        ' to the caller.
        Try
            m_bDuringLoad = True

            m_oProject = oProj
            m_oLocatorDef = oLocDef
            m_oInvEval = oLocDef.LocatorMethod
            m_oClass = oClass
            m_Locators = s
            m_oViewer = oDocView

            Me.Text = LocatorExt.PropertyDlgCaption(oLocDef.LocatorMethod.DisplayName, oLocDef.Name)

            Me.Icon = System.Drawing.Icon.FromHandle(oLocDef.LocatorMethod.DisplayIcon(True))

            ' The stored size is read with the current size as the default text, so the first run
            ' keeps the designer size; a stored value that CInt cannot convert ends up in the
            ' Catch below.
            Dim nHeight As Int32 = CInt(Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.GetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_LOCNAME & ".Height", Me.Height.ToString))
            Dim nWidth As Int32 = CInt(Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.GetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_LOCNAME & ".Width", Me.Width.ToString))

            If Me.Height <> nHeight Then
                Me.Height = nHeight
            End If

            ' The baseline is taken after the height is applied and before the width is. Example:
            ' designer width 600 and stored width 700 give a subfield tab size of 25 by 220, that
            ' is 120 plus the 100-pixel growth.
            m_nDialogWidth = Me.Width

            If Me.Width <> nWidth Then
                Me.Width = nWidth

                Dim tabSize As New System.Drawing.Size(25, 120 + (nWidth - m_nDialogWidth))
                tabSubFields.TabSize = tabSize
            End If

            TestButtons1.Init(oLocDef.Name)

            InitUltraListView()
            ' The name collections must be filled before InitAvailableSubfields, which builds the
            ' available list from them.
            InitPredefinedSubfieldsCollection()
            InitCustomSubfieldsCollection()

            InitAvailableSubfields()
            InitEvaluatorSubfields()

            InitButtons()

            ' The tree starts with subfield rows and configuration warnings but no results, since
            ' no test has run; the Test tab is shown only when a viewer was passed in.
            InitTreeAlternatives()
            UpdateTreeAlternatives(Nothing)
            EnableTestResults(Not (m_oViewer Is Nothing)) ' do we have a current image?

            ' With no subfields chosen yet, the dialog opens on the subfield selection tab;
            ' otherwise it opens on the settings tab.
            If lvwEvaluatorSubfields.Items.Count <= 0 Then
                tabInvEval.Tabs.Item("TAB_SUBFIELDS").Selected = True
            Else
                tabInvEval.Tabs.Item("TAB_SETTINGS").Selected = True
            End If

            ' One settings tab per existing evaluator subfield, in evaluator order; each tab is
            ' keyed by the subfield name, which later lookups rely on.
            For nIndex As Int32 = 0 To m_oInvEval.SubFields.Count - 1

                Dim subField As CscInvEvalSubField = m_oInvEval.SubFields.ItemByIndex(nIndex)
                AddSubFieldTab(subField.Name)
            Next

            m_bDuringLoad = False

            Me.Show()

            For nIndex = 0 To m_oInvEval.SubFields.Count - 1
                ' Each tab page holds its settings control as its first control, as added by
                ' AddSubFieldTab, which is why Controls.Item(0) is cast here; m_bDuringLoad is
                ' already False at this point.
                CType(Me.tabSubFields.Tabs(m_oInvEval.SubFields.ItemByIndex(nIndex).Name).TabPage.Controls.Item(0), SubFieldSettings).SetInitialization(m_bDuringLoad)
            Next

        Catch ex As Exception
            dlgErrorMessage.ShowErrorEx(ex, Me, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Adds a new subfield (tabpage)
    ''' </summary>
    ''' <param name="sSubField">string of the new subfield</param>
    Public Sub AddSubFieldTab(ByVal sSubField As String)

        ' The tab key and caption are both the subfield name, and RemoveSubFieldTab,
        ' RenameSubFieldTab and the tab-change handler find tabs by that key; the evaluator must
        ' already hold a subfield of this name, because the settings control is initialised from
        ' ItemByName.
        Dim tab As Infragistics.Win.UltraWinTabControl.UltraTab = tabSubFields.Tabs.Add(sSubField)
        tab.Text = sSubField
        tab.Appearance.BackColor = Color.LightSteelBlue
        Dim subFieldSettings As New SubFieldSettings()

        tab.TabPage.Controls.Add(subFieldSettings)
        subFieldSettings.Dock = System.Windows.Forms.DockStyle.Fill
        subFieldSettings.Init(m_oInvEval.SubFields.ItemByName(sSubField), m_oClass, m_oLocatorDef, m_oProject)
        ' Tracking and wiring the control lets UpdateTabs and RemoveSubFieldTab detach its
        ' Modified, ShowFormatter and RefreshFormatters handlers later.
        m_SubFieldSettings.Add(subFieldSettings)
        AddHandlerSubFieldSettings(subFieldSettings)

    End Sub

    ''' <summary>
    ''' Removes an existing subfield (tabpage)
    ''' </summary>
    ''' <param name="sSubField">string of the subfield to be removed</param>
    Public Sub RemoveSubFieldTab(ByVal sSubField As String)
        ' Handlers are detached and the control dropped from tracking before the tab goes; an
        ' unknown key makes the lookup throw, and the empty Catch turns that into doing nothing.
        Try
            Dim oSettings As SubFieldSettings = CType(tabSubFields.Tabs.Item(sSubField).TabPage.Controls.Item(0), SubFieldSettings)
            RemoveHandlerSubFieldSettings(oSettings)
            m_SubFieldSettings.Remove(oSettings)
            tabSubFields.Tabs.RemoveAt(tabSubFields.Tabs.Item(sSubField).Index)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Renames an existing subfield (tabpage)
    ''' </summary>
    ''' <param name="sSubFieldNameOld">current name of the subfield</param>
    ''' <param name="sSubFieldNameNew">new name for the subfield</param>
    Public Sub RenameSubFieldTab(ByVal sSubFieldNameOld As String, ByVal sSubFieldNameNew As String)
        ' The caption changes first, while the tab can still be found by the old key; once Key is
        ' set, only the new name finds it.
        tabSubFields.Tabs.Item(sSubFieldNameOld).Text = sSubFieldNameNew
        tabSubFields.Tabs.Item(sSubFieldNameOld).Key = sSubFieldNameNew
    End Sub

    ''' <summary>
    ''' Updates all tabs
    ''' </summary>
    Public Sub UpdateTabs()

        ' Rebuilds every subfield tab in the evaluator's current order, as used after moves;
        ' handlers are removed first so the discarded controls no longer send Modified or
        ' formatter events into this dialog.
        For Each oSettings As SubFieldSettings In m_SubFieldSettings
            RemoveHandlerSubFieldSettings(oSettings)
        Next
        m_SubFieldSettings.Clear()
        tabSubFields.Tabs.Clear()

        Dim subField As CscInvEvalSubField

        For nIndex = 0 To m_oInvEval.SubFields.Count - 1
            subField = m_oInvEval.SubFields.ItemByIndex(nIndex)
            AddSubFieldTab(subField.Name)
        Next

        m_bMoved = False

    End Sub

    ''' <summary>
    ''' Saves changes
    ''' </summary>
    Public Sub SaveChanges() Implements ILocatorDialog.SaveChanges
        ' Hands the edited evaluator back to the locator definition, then replaces the evaluator's
        ' stored custom names with the dialog's working list; FormClosing calls this, and Test
        ' repeats the assignment step before each run.
        m_oLocatorDef.AssignLocatorMethod(m_oInvEval)
        SaveCustomSubfields()
    End Sub

    ''' <summary>
    ''' Sets docnode
    ''' </summary>
    ''' <param name="oDocNode">docnode</param>
    ''' <param name="bTextEditable">flag to indicate that text is editable</param>
    Public Sub SetDocNode(ByVal oDocNode As CscDocNode, ByVal bTextEditable As Boolean) Implements ILocatorDialog.SetDocNode

        ' The previous document and result field are dropped first, so highlighting and tooltips
        ' cannot refer to the previous node's results.
        m_oXDoc = Nothing
        m_oField = Nothing
        m_oDocNode = oDocNode

        ' InitTreeAlternatives empties the tree; only the branch with a document already attached
        ' to the node rebuilds it right away.
        InitTreeAlternatives()

        If Not m_oDocNode Is Nothing Then

            ' A document attached to the node is used first; the image file route is the fallback.
            Dim rep As CscXDocNode = CType(m_oDocNode.GetRepresentation("XDoc"), CscXDocNode)

            If Not rep Is Nothing Then
                m_oXDoc = rep.XDoc
                UpdateTreeAlternatives(Nothing)
                EnableTestResults(Not m_oViewer Is Nothing)
            Else
                Dim tifRep As CscTiffRepresentation
                tifRep = CType(m_oDocNode.GetRepresentation("Tiff"), CscTiffRepresentation)

                If Not tifRep Is Nothing AndAlso Not tifRep.FileName Is Nothing Then
                    m_oXDoc = New Galtarix.Cascade.XDoc.CscXDocument
                    Try
                        ' The document path is the image path with its last three characters
                        ' replaced, so "scan.tif" becomes "scan.xdc"; if loading throws, no
                        ' document is kept and the Test tab is hidden.
                        m_oXDoc.Load(Strings.Left(tifRep.FileName, tifRep.FileName.Length - 3) & "xdc")
                        EnableTestResults(Not m_oViewer Is Nothing)
                    Catch ex As Exception
                        EnableTestResults(False)

                        m_oXDoc = Nothing
                    End Try
                End If
            End If
        Else
            EnableTestResults(False)
        End If
        ' Tests started from this dialog run in document mode for every node that is set.
        TestButtons1.SetTestExecutionMode(ILocatorDialog.eTestExecutionMode.TestUsingXDoc)

    End Sub

    ''' <summary>
    ''' Indicates that current state has been modified
    ''' </summary>
    Private Sub RaiseModified()
        ' Every edit also rebuilds the result tree with Nothing, so results of an earlier test
        ' disappear and the not-configured warnings are recomputed from the new settings.
        RaiseEvent Modified()
        UpdateTreeAlternatives(Nothing)
    End Sub

    ''' <summary>
    ''' Indicating that Formatter was clicked
    ''' </summary>
    ''' <param name="sFormatterName">formatter name</param>
    Private Sub RaiseShowFormatter(ByVal sFormatterName As String)
        RaiseEvent ShowFormatter(sFormatterName)
    End Sub

    ''' <summary>
    ''' Indicates that formatterlist have to reload formatters
    ''' </summary>
    Private Sub RefreshFormatters()
        ' Any settings tab can raise this, and every tracked tab reloads its formatter combo box,
        ' not only the tab that raised it.
        For nIndex As Int32 = 0 To m_SubFieldSettings.Count - 1
            m_SubFieldSettings(nIndex).FillFormatterComboBox()
        Next
    End Sub

    ''' <summary>
    ''' add event handler for subfield settings
    ''' </summary>
    ''' <param name="oSubFieldSettings">settings object</param>
    Private Sub AddHandlerSubFieldSettings(ByVal oSubFieldSettings As SubFieldSettings)
        ' Each tab created by AddSubFieldTab is wired here; RemoveHandlerSubFieldSettings must
        ' name the same three methods for the detach to take effect.
        AddHandler oSubFieldSettings.Modified, AddressOf RaiseModified
        AddHandler oSubFieldSettings.ShowFormatter, AddressOf RaiseShowFormatter
        AddHandler oSubFieldSettings.RefreshFormatters, AddressOf RefreshFormatters
    End Sub

    ''' <summary>
    ''' remove event handler for subfield settings
    ''' </summary>
    ''' <param name="oSubFieldSettings">settings object</param>
    Private Sub RemoveHandlerSubFieldSettings(ByVal oSubFieldSettings As SubFieldSettings)
        RemoveHandler oSubFieldSettings.Modified, AddressOf RaiseModified
        RemoveHandler oSubFieldSettings.ShowFormatter, AddressOf RaiseShowFormatter
        RemoveHandler oSubFieldSettings.RefreshFormatters, AddressOf RefreshFormatters
    End Sub

    ''' <summary>
    ''' Enables or disables the test and shows or hides the test tab
    ''' </summary>
    ''' <param name="bFlag">enable flag for the test</param>
    Private Sub EnableTestResults(ByVal bFlag As Boolean)
        TestButtons1.EnableTest(bFlag)
        ' A hidden tab must not stay selected, so when the Test tab is active while testing is
        ' disabled, the first main tab is selected before the Test tab is hidden.
        If bFlag = False AndAlso tabInvEval.SelectedTab Is tabInvEval.Tabs.Item("TAB_TEST") Then
            tabInvEval.Tabs.Item(0).Selected = True
        End If

        tabInvEval.Tabs.Item("TAB_TEST").Visible = bFlag
    End Sub

    ''' <summary>
    ''' execute the test (executing locators if use is checked)
    ''' </summary>
    ''' <param name="eTestMode">selected testmode</param>
    Private Sub Test(ByVal eTestMode As ILocatorDialog.eTestExecutionMode)
        ' Without a loaded document the test does nothing at all.
        If Not m_oXDoc Is Nothing Then

            ' Writes the current, unsaved evaluator into the locator definition, so the run uses
            ' the settings as they are now in the dialog.
            m_oLocatorDef.AssignLocatorMethod(m_oInvEval)

            Try
                Me.Cursor = Cursors.WaitCursor

                ' State logging is switched on before the run; the state logs read back from each
                ' result subfield become info rows in the tree.
                m_oLocatorDef.StateLogging = True
                ' ExecuteInputLocators runs in the chosen test mode before Locate runs this
                ' locator alone by its definition index.
                ExecuteInputLocators(eTestMode, m_oClass, m_oLocatorDef, m_oXDoc)

                m_oClass.Locate(m_oXDoc, m_oLocatorDef.Index)

                m_oViewer.CurrentLocatorIndex = m_oLocatorDef.Index ' show results

                If Not m_oXDoc Is Nothing Then
                    ' The result field is looked up by locator name and feeds DoHighlight and the
                    ' tooltip handler.
                    m_oField = m_oXDoc.Locators.ItemByName(m_oLocatorDef.Name)
                Else
                    m_oField = Nothing
                End If

                m_oViewer.ShowAllAlternatives = True ' always show all alternatives

                UpdateTreeAlternatives(m_oXDoc)

                m_oViewer.LocatorHighlightMode = eLocatorHighlightMode.PrimaryBox ' highlight the best alternative

            Catch oEx As Exception
                ' The cursor is reset before the error box so the box does not appear under a busy
                ' cursor; Finally resets it again on every path.
                Me.Cursor = Cursors.Default
                dlgErrorMessage.ShowErrorEx(oEx, Me, AppTitle, "")
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Initializes the columns and styles of the treegrid
    ''' </summary>
    Private Sub InitTreeAlternatives()

        ' Three columns: subfield or alternative name with an icon, confidence, and text; this
        ' runs for each new document node and also empties the tree.
        Tree_Alternatives.Clear()
        Tree_Alternatives.ButtonStyle = ButtonStyleConstants.IconAndButtonStyle
        Tree_Alternatives.Columns = 3

        Tree_Alternatives.RowColText = " "

        Tree_Alternatives.set_ColumnText(0, lng.Col_Subfields)
        Tree_Alternatives.set_ColumnStyle(0, TextStyleConstants.IconAndTextStyle)
        Tree_Alternatives.set_ColumnText(1, lng.Col_Confidence)
        Tree_Alternatives.set_ColumnStyle(1, TextStyleConstants.TextStyle)
        Tree_Alternatives.set_ColumnText(2, lng.Col_Text)

        Tree_Alternatives.NoFocusStyle = NoFocusStyleConstants.ShowHighlighted
        Tree_Alternatives.RowHeaderAppearance = RowHeaderAppearanceConstants.NoRowHeaderStyle

        Tree_Alternatives.OpenEnded = True
        Tree_Alternatives.ItemStyle = ItemStyleConstants.RowStyle

    End Sub

    ''' <summary>
    ''' Updates Treegrid
    ''' </summary>
    ''' <param name="oXDoc">XDoc document</param>
    Private Sub UpdateTreeAlternatives(ByVal oXDoc As Galtarix.Cascade.XDoc.CscXDocument)

        ' BulkUpdate is switched on here and switched off again at the end of
        ' SetTreeGridColumnWidth, so the two calls must stay paired.
        Tree_Alternatives.Clear()
        Tree_Alternatives.BulkUpdate = True

        Dim nItem As Integer
        Dim nIndex As Int32
        Dim newFont As New Font(System.Windows.Forms.Control.DefaultFont, FontStyle.Bold)

        ' A bold root row comes first; each subfield then gets a bold level-1 row whose item data
        ' is the subfield's index.
        nItem = Tree_Alternatives.AddItem(lng.Results)
        Tree_Alternatives.set_CellFont(nItem, 0, newFont)

        For nSubFieldIndex As Int32 = 0 To m_oInvEval.SubFields.Count - 1

            nItem = Tree_Alternatives.AddItem(m_oInvEval.SubFields.ItemByIndex(nSubFieldIndex).Name)
            Tree_Alternatives.set_ItemLevel(nItem, LEVEL_SUBFIELD)
            Tree_Alternatives.set_ItemData(nItem, nSubFieldIndex)
            Tree_Alternatives.set_CellFont(nItem, 0, newFont)
            Dim sNotConfigured As String

            ' A coloured warning row lists the evaluation steps that are in use but have none of
            ' their locators checked.
            sNotConfigured = EvalStepsNotConfigured(m_oInvEval.SubFields.ItemByIndex(nSubFieldIndex))
            If sNotConfigured <> "" Then
                nIndex = Tree_Alternatives.AddItem(String.Format(lng.ErrMsg_NotConfiguredEvalSteps, sNotConfigured))
                Tree_Alternatives.set_ItemLevel(nIndex, LEVEL_ALTERNATIVE)
                Tree_Alternatives.set_CellForeColor(nIndex, 0, CUInt(200))
            End If

            ' Results are added only when a test document holds a field with this locator's name;
            ' passing Nothing gives the configuration-only tree.
            If Not oXDoc Is Nothing AndAlso oXDoc.Locators.Exists(m_oLocatorDef.Name) Then

                Dim oFld As CscXDocField = oXDoc.Locators.ItemByName(m_oLocatorDef.Name)
                Dim oAlt As CscXDocFieldAlternative
                Dim oSub As CscXDocSubField

                For nAlt As Int32 = 0 To oFld.Alternatives.Count - 1
                    oAlt = oFld.Alternatives.ItemByIndex(nAlt)
                    ' Each alternative's subfields are read at the evaluator subfield's own index,
                    ' so the result subfields must follow the evaluator order.
                    oSub = oAlt.SubFields.ItemByIndex(nSubFieldIndex)

                    ' Placeholder subfields get no alternative row.
                    If Not oSub.IsPlaceHolder = True Then

                        ' The best alternative, at index 0, also fills the subfield row's
                        ' confidence and text in bold. Example: a confidence of 0.8734 is shown as
                        ' "87.34%".
                        If nAlt = 0 Then
                            Tree_Alternatives.set_CellText(nItem, 1, (Math.Round(oSub.Confidence * 100, 2).ToString("0.00")) & "%")
                            Tree_Alternatives.set_CellText(nItem, 2, oSub.Text)
                            Tree_Alternatives.set_CellFont(nItem, 1, newFont)
                            Tree_Alternatives.set_CellFont(nItem, 2, newFont)
                        End If

                        ' Alternative rows are captioned with 1-based numbers but store the
                        ' 0-based alternative index as item data, which GetIndexOfAlternative
                        ' returns.
                        nIndex = Tree_Alternatives.AddItem(String.Format(lng.Alternative, (nAlt + 1).ToString))
                        Tree_Alternatives.set_ItemLevel(nIndex, LEVEL_ALTERNATIVE)
                        Tree_Alternatives.set_CellText(nIndex, 1, (Math.Round(oSub.Confidence * 100, 2).ToString("0.00")) & "%")
                        Tree_Alternatives.set_CellText(nIndex, 2, oSub.Text)
                        Tree_Alternatives.set_ItemData(nIndex, nAlt)

                        Dim oStateLogs As CscXDocFieldStateLogs = oSub.StateLogs
                        For nInfo As Int32 = 0 To oStateLogs.Count - 1

                            Dim oStateInfo As CscXDocFieldStateLog = oStateLogs(nInfo)
                            Dim nIndexTemp As Int32

                            nIndexTemp = Tree_Alternatives.AddItem(oStateInfo.InfoText)
                            Tree_Alternatives.set_ItemLevel(nIndexTemp, LEVEL_INFO)

                            ' The parent of each info row, which is its alternative, is collapsed,
                            ' as is the subfield row, so the logs stay hidden until the user
                            ' expands them.
                            Tree_Alternatives.Collapse(Tree_Alternatives.get_ParentItem(nIndexTemp), False)
                        Next

                        Tree_Alternatives.Collapse(nItem, False)

                    End If
                Next
            End If
        Next

        SetTreeGridColumnWidth()

        ' Selecting the first row and calling SelectItem refreshes the viewer highlighting for the
        ' rebuilt tree.
        If Tree_Alternatives.ListCount > 0 Then
            Tree_Alternatives.ListIndex = 0
        End If
        SelectItem()

    End Sub

    ''' <summary>
    ''' calculate all not configured eval steps
    ''' </summary>
    ''' <param name="oSubField">SubField</param>
    ''' <returns>string with all not configured eval steps</returns>
    Private Function EvalStepsNotConfigured(ByVal oSubField As CscInvEvalSubField) As String

        Dim oStep As CscInvEvalEvalStep
        Dim str As String = ""

        ' Locator entries 0 to 2 are read, so each step must have at least three; a step is listed
        ' when it is in use and all three entries are unchecked. Example: steps at indices 0 and 2
        ' in that state give "1, 3", and no such step gives an empty string, which suppresses the
        ' warning row.
        For nSubStep As Int32 = 0 To oSubField.EvalSteps.Count - 1
            oStep = oSubField.EvalSteps.ItemByIndex(nSubStep)
            If oStep.Use = True And oStep.Locators.ItemByIndex(0).Check = False And
                                    oStep.Locators.ItemByIndex(1).Check = False And
                                    oStep.Locators.ItemByIndex(2).Check = False Then
                If str = "" Then
                    str = (nSubStep + 1).ToString
                Else
                    str = str & ", " & (nSubStep + 1).ToString
                End If
            End If

        Next

        Return str
    End Function

    ''' <summary>
    ''' Gets the index of the alternative of the selected tree item
    ''' </summary>
    ''' <returns>index of the alternative</returns>
    Private Function GetIndexOfAlternative() As Int32

        Dim nIndex As Int32
        Dim nAlt As Int32

        nIndex = Tree_Alternatives.ListIndex

        ' Root and subfield rows map to alternative 0, the best one; alternative rows use their
        ' own item data, and info rows use the item data of their parent alternative.
        Select Case Tree_Alternatives.get_ItemLevel(nIndex)
            Case LEVEL_ROOT
                nAlt = 0
            Case LEVEL_SUBFIELD
                nAlt = 0
            Case LEVEL_ALTERNATIVE
                nAlt = Tree_Alternatives.get_ItemData(nIndex)
            Case LEVEL_INFO
                nAlt = Tree_Alternatives.get_ItemData(Tree_Alternatives.get_ParentItem(nIndex))
        End Select

        Return nAlt
    End Function

    ''' <summary>
    ''' Gets the index of the subfield of the selected tree item
    ''' </summary>
    ''' <returns>index of the subfield</returns>
    Private Function GetIndexOfSubField() As Int32

        Dim nIndex As Int32
        Dim nSub As Int32

        nIndex = Tree_Alternatives.ListIndex

        ' Alternative rows take the subfield index from their parent row, and info rows from their
        ' grandparent, matching the nesting built in UpdateTreeAlternatives.
        Select Case Tree_Alternatives.get_ItemLevel(nIndex)
            Case LEVEL_ROOT
                nSub = Tree_Alternatives.get_ItemData(nIndex)
            Case LEVEL_SUBFIELD
                nSub = Tree_Alternatives.get_ItemData(nIndex)
            Case LEVEL_ALTERNATIVE
                nSub = Tree_Alternatives.get_ItemData(Tree_Alternatives.get_ParentItem(nIndex))
            Case LEVEL_INFO
                nSub = Tree_Alternatives.get_ItemData(Tree_Alternatives.get_ParentItem(Tree_Alternatives.get_ParentItem(nIndex)))
        End Select
        Return nSub
    End Function

    ''' <summary>
    ''' Highlights Document subfields
    ''' </summary>
    ''' <param name="bGotoPage">flag to display the page of the selected subfield</param>
    Private Sub DoHighlight(ByVal bGotoPage As Boolean)

        Dim nAlt As Int32
        Dim nSub As Int32

        ' Highlighting needs both a viewer and a test result, so before the first test this does
        ' nothing.
        If Not m_oViewer Is Nothing AndAlso Not m_oField Is Nothing Then

            If Tree_Alternatives.ListIndex <> -1 Then

                m_oViewer.HighlightMode = eHighlightMode.SplittedField

                m_oViewer.CurrentLocatorIndex = m_oField.Index

                nSub = GetIndexOfSubField()
                m_oViewer.CurrentAlternativeSubFieldIndex = nSub

                nAlt = GetIndexOfAlternative()
                m_oViewer.CurrentAlternativeIndex = nAlt

                Dim nSubPage As Int32

                nSubPage = -1

                ' The page is looked up only when requested and when both indices are within the
                ' result's ranges; otherwise -1 is passed to DisplayXDocPage.
                If bGotoPage AndAlso nAlt > -1 AndAlso nAlt < m_oField.Alternatives.Count Then
                    If m_oField.Alternatives.ItemByIndex(nAlt).SubFields.Count > nSub And nSub > -1 Then
                        Try
                            ' A subfield whose page index cannot be read is treated like one with
                            ' no page.
                            nSubPage = m_oField.Alternatives.ItemByIndex(nAlt).SubFields.ItemByIndex(nSub).PageIndex
                        Catch ex As Exception
                            ' not set -> no subpages
                        End Try
                    End If
                End If

                m_oViewer.DisplayXDocPage(nSubPage, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' highlight subfields
    ''' </summary>
    ''' <param name="sender">treegrid</param>
    ''' <param name="e">caret change event parameter</param>
    Private Sub Tree_Alternatives_CaretChange(sender As Object, e As _IMpsTreeGridEvents_CaretChangeEvent) Handles Tree_Alternatives.CaretChange
        SelectItem()
    End Sub

    ''' <summary>
    ''' highlight subfields 
    ''' </summary>
    ''' <param name="sender">treegrid </param>
    ''' <param name="e">item click event parameter</param>
    Private Sub Tree_Alternatives_ItemClick(sender As Object, e As _IMpsTreeGridEvents_ItemClickEvent) Handles Tree_Alternatives.ItemClick
        SelectItem()
    End Sub

    ''' <summary>
    ''' selects the current item and calls highlighting for this item
    ''' </summary>
    Private Sub SelectItem()

        If Not Tree_Alternatives.ListIndex = -1 AndAlso Not m_oViewer Is Nothing Then

            ' Root and subfield rows show every alternative: a subfield row outlines all
            ' alternatives with suggested labels, while the root and any deeper row show only the
            ' primary box with synonyms.
            m_oViewer.ShowAllAlternatives = Tree_Alternatives.get_ItemLevel(Tree_Alternatives.ListIndex) <= LEVEL_SUBFIELD
            If Tree_Alternatives.get_ItemLevel(Tree_Alternatives.ListIndex) = 1 Then
                m_oViewer.LocatorHighlightMode = eLocatorHighlightMode.AllAlternatives
                m_oViewer.ZoneInformation = IDocumentViewer.eZoneInformation.zoneNoneShowSuggestedLabels
            ElseIf Tree_Alternatives.get_ItemLevel(Tree_Alternatives.ListIndex) = 0 Then
                m_oViewer.LocatorHighlightMode = eLocatorHighlightMode.PrimaryBox
                m_oViewer.ZoneInformation = IDocumentViewer.eZoneInformation.zoneNormalShowSynonyms
            Else
                m_oViewer.LocatorHighlightMode = eLocatorHighlightMode.PrimaryBox
                m_oViewer.ZoneInformation = IDocumentViewer.eZoneInformation.zoneNormalShowSynonyms
            End If
            ' True lets the viewer jump to the page of the selected subfield when that page is
            ' known.
            DoHighlight(True)
        End If
    End Sub

    Private Sub Tree_Alternatives_ToolTipCell(sender As Object, e As _IMpsTreeGridEvents_ToolTipCellEvent) Handles Tree_Alternatives.ToolTipCell
        ' Tooltips come from each row's item data string and appear only once a test result
        ' exists.
        If m_oField Is Nothing = False Then
            e.text = Tree_Alternatives.get_ItemDataString(e.itemIndex)
        End If
    End Sub

    ''' <summary>
    ''' Shows the help to this current locator
    ''' </summary>
    Private Sub InternalShowHelp()

        ' The help topic follows the active main tab; any other key raises no help event.
        Select Case tabInvEval.SelectedTab.Key
            Case "TAB_SUBFIELDS"
                RaiseEvent ShowHelp(CONTEXTID_SUBFIELDS)
            Case "TAB_SETTINGS"
                RaiseEvent ShowHelp(CONTEXTID_SETTINGS)
            Case "TAB_TEST"
                RaiseEvent ShowHelp(CONTEXTID_TEST)
        End Select
    End Sub

    Private Sub TestButtons1_CloseClicked() Handles TestButtons1.CloseClicked
        Me.Close()
    End Sub

    Private Sub TestButtons1_HelpClicked() Handles TestButtons1.HelpClicked
        InternalShowHelp()
    End Sub
    Private Sub TestButtons1_TestClicked(eMode As ILocatorDialog.eTestExecutionMode) Handles TestButtons1.TestClicked
        ' The Test tab is selected after the run whether or not any results were produced.
        Test(eMode)
        tabInvEval.SelectedTab = tabInvEval.Tabs("TAB_TEST")
    End Sub

    Private Sub tabInvEval_ActiveTabChanged(sender As Object, e As Infragistics.Win.UltraWinTabControl.ActiveTabChangedEventArgs) Handles tabInvEval.ActiveTabChanged
        Dim tab As String

        ' Entering the subfield tab selects, in the evaluator list, the subfield whose settings
        ' tab was showing, found by name as the list key.
        If e.Tab.Key = "TAB_SUBFIELDS" Then
            If Not tabSubFields.SelectedTab Is Nothing Then
                tab = tabSubFields.SelectedTab.Text
                lvwEvaluatorSubfields.SelectedItems.Add(lvwEvaluatorSubfields.Items(tab), True)
            End If

        ElseIf e.Tab.Key = "TAB_SETTINGS" Then

            ' Pending moves are applied to the tab order here; m_bMoved is read nowhere else.
            If m_bMoved Then
                UpdateTabs()
            End If

            ' When arriving from the subfield tab, the settings tab opens on the subfield selected
            ' in the evaluator list, or on the first one if several are selected.
            If e.PreviousActiveTab.Key <> "TAB_TEST" Then
                If e.PreviousActiveTab.Key = "TAB_SUBFIELDS" Then
                    If Me.lvwEvaluatorSubfields.SelectedItems.Count > 0 Then
                        tab = Me.lvwEvaluatorSubfields.SelectedItems.First.Text
                        tabSubFields.Tabs.Item(tab).Selected = True
                    End If
                End If
            End If
        ElseIf e.Tab.Key = "TAB_TEST" Then
            SetTreeGridColumnWidth()
        End If
    End Sub

    Private Sub tabSubFields_MouseWheel(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles tabSubFields.MouseWheel
        If tabSubFields.SelectedTab Is Nothing Then
            Exit Sub
        End If
        Dim nIndex As Int32 = tabSubFields.SelectedTab.Index
        ' Wheel up scrolls the tab row back one step and wheel down scrolls it forward; a zero
        ' delta does nothing, and the selected tab does not change.
        If e.Delta > 0 Then
            tabSubFields.Scroll(Infragistics.Win.UltraWinTabs.ScrollType.Previous)
        ElseIf e.Delta < 0 Then
            tabSubFields.Scroll(Infragistics.Win.UltraWinTabs.ScrollType.[Next])
        End If
    End Sub

    Public Sub New()

        ' Designer initialisation must run before the button tooltips are attached, because it
        ' creates the buttons.
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' set tooltips
        Me.UltraToolTipManager1.SetUltraToolTip(btnAdd, GetToolTipInfo(Nothing, lng.ToolTip_Add))
        Me.UltraToolTipManager1.SetUltraToolTip(btnRemove, GetToolTipInfo(Nothing, lng.ToolTip_Remove))
        Me.UltraToolTipManager1.SetUltraToolTip(btnRename, GetToolTipInfo(Nothing, lng.ToolTip_Rename))
        Me.UltraToolTipManager1.SetUltraToolTip(btnDelete, GetToolTipInfo(Nothing, lng.ToolTip_Delete))
        Me.UltraToolTipManager1.SetUltraToolTip(btnAddCustom, GetToolTipInfo(Nothing, lng.ToolTip_AddCustom))
        Me.UltraToolTipManager1.SetUltraToolTip(btnMoveUp, GetToolTipInfo(Nothing, lng.ToolTip_MoveUp))
        Me.UltraToolTipManager1.SetUltraToolTip(btnMoveDown, GetToolTipInfo(Nothing, lng.ToolTip_MoveDown))
    End Sub

    Private Sub dlgInvEval_DialogGotFocus() Handles Me.Activated
        RaiseEvent DialogGotFocus()
    End Sub

    Private Sub dlgInvEval_DialogLostFocus() Handles Me.Deactivate
        RaiseEvent DialogLostFocus()
    End Sub

    Private Sub dlgInvEval_FormClosing(sender As Object, e As Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing always saves: the evaluator is assigned back and the custom names stored, then
        ' the window size is written for Start to restore.
        SaveChanges()

        Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.SetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_LOCNAME & ".Height", Me.Height.ToString)
        Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.SetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_LOCNAME & ".Width", Me.Width.ToString)
    End Sub

    Private Sub dlgInvEval_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F1 gives the same tab-dependent help as the Help button.
        If e.KeyCode = Windows.Forms.Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

    Private Sub dlgInvEval_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Only the captions are localised; the tab keys stay fixed, and every tab lookup in this
        ' class uses the keys.
        tabInvEval.Tabs.Item("TAB_SUBFIELDS").Text = lng.TAB_SUBFIELDS
        tabInvEval.Tabs.Item("TAB_SETTINGS").Text = lng.TAB_SETTINGS
        tabInvEval.Tabs.Item("TAB_TEST").Text = lng.TAB_TEST
    End Sub

    ''' <summary>
    ''' calculating width of treegrid columns for one column drawing the rest
    ''' </summary>
    Private Sub SetTreeGridColumnWidth()

        Dim nWidth As Int32
        Dim nUsedWidth As Int32
        nUsedWidth = 0

        ' Columns after the first are sized to their content, and the first column takes the rest
        ' of the tree width minus a 128-pixel margin. Example: tree width 600 with confidence and
        ' text columns of 80 and 200 pixels gives the first column 192 and a horizontal extent of
        ' 472.
        For i As Int32 = 1 To Tree_Alternatives.Columns - 1
            Tree_Alternatives.MakeColumnOptimal(CShort(i))
            nWidth = CInt(Tree_Alternatives.get_ColumnWidth(CShort(i)))
            nUsedWidth = nUsedWidth + nWidth
        Next

        Tree_Alternatives.set_ColumnWidth(0, Me.Tree_Alternatives.Width - nUsedWidth - 128)
        nWidth = CInt(Tree_Alternatives.get_ColumnWidth(0))
        nUsedWidth = nUsedWidth + nWidth

        Tree_Alternatives.HorizontalExtent = nUsedWidth

        ' Ends the bulk update started by UpdateTreeAlternatives; when reached from Resize or a
        ' tab change, it just sets BulkUpdate to False again.
        Tree_Alternatives.BulkUpdate = False
    End Sub

    Private Sub dlgInvEval_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If Not m_bDuringLoad Then
            Dim nWidth As Int32 = Me.Width

            ' Example: a baseline of 600 and a current width of 750 give a tab size of 25 by 270;
            ' shrinking the form below the baseline makes the tabs shorter than 120.
            Dim tabSize As New System.Drawing.Size(25, 120 + (nWidth - m_nDialogWidth))
            tabSubFields.TabSize = tabSize

            SetTreeGridColumnWidth()
        End If
    End Sub

    Private Sub btnRename_Click(sender As Object, e As EventArgs) Handles btnRename.Click

        Dim bPredef As Boolean = False

        Dim oSelectedItem As Infragistics.Win.UltraWinListView.UltraListViewItem

        ' Rename needs exactly one item selected in exactly one of the two lists; bPredef records
        ' that the item came from the available list, not that it is predefined.
        If lvwAvailableSubfields.SelectedItems.Count = 1 And lvwEvaluatorSubfields.SelectedItems.Count = 0 Then
            bPredef = True
            oSelectedItem = lvwAvailableSubfields.SelectedItems.First
        ElseIf lvwAvailableSubfields.SelectedItems.Count = 0 And lvwEvaluatorSubfields.SelectedItems.Count = 1 Then
            bPredef = False
            oSelectedItem = lvwEvaluatorSubfields.SelectedItems.First
        Else
            Exit Sub
        End If

        ' Predefined names are refused with a warning, so only custom names are renamed.
        If Not IsPredefined(oSelectedItem.Text) Then

            Dim lsUpdated As New List(Of String)
            Dim sOldText As String = oSelectedItem.Text
            Dim sString As String = InputDialog.InputBox(lng.Msg_RenameSubfield, AppTitle, sOldText)

            ' A cancelled or empty input leaves everything unchanged; names containing a dot are
            ' refused, and so are names already in either list.
            If Not sString Is Nothing AndAlso sString.Length <> 0 Then
                If sString.Contains(".") Then
                    MessageBox.Show(lng.InvalidCharacter,
                                    AppTitle,
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Warning)
                    Exit Sub
                End If

                If lvwAvailableSubfields.Items.Exists(sString) Or lvwEvaluatorSubfields.Items.Exists(sString) Then
                    MessageBox.Show(String.Format(lng.FieldNameExists, sString),
                                    AppTitle,
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Warning)
                    Exit Sub
                End If

                ' The custom name is replaced at its own position, so the stored order of custom
                ' names is kept.
                Dim nIndex As Int32 = m_oCustomSubfields.IndexOf(sOldText)
                m_oCustomSubfields.RemoveAt(nIndex)
                m_oCustomSubfields.Insert(nIndex, sString)
                lsUpdated.Add(sString)

                ' A name in the available list is not yet an evaluator subfield, so only its list
                ' key changes; an evaluator subfield is also renamed in the evaluator and its tab
                ' re-keyed, and the rebuilt list reselects the new name.
                If bPredef Then
                    lvwAvailableSubfields.Items.Item(sOldText).Key = sString
                    InitAvailableSubfields(lsUpdated)
                Else
                    lvwEvaluatorSubfields.Items.Item(sOldText).Key = sString
                    m_oInvEval.SubFields.ItemByName(sOldText).Name = sString

                    RenameSubFieldTab(sOldText, sString)

                    InitEvaluatorSubfields(lsUpdated)
                End If

                ' SubfieldsChanged sends the old and new names to the host before the usual
                ' Modified.
                RaiseEvent SubfieldsChanged(sOldText, sString)
                RaiseModified()
            End If
        Else
            MessageBox.Show(lng.ErrMsg_RenameSubfield,
                            AppTitle,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Warning)
        End If
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        AddSelectedSubfields()
    End Sub

    Private Sub AddSelectedSubfields()
        ' The buttons, the settings and test tabs and the available list are disabled while
        ' subfields are appended, then enabled again, and the previous cursor is restored.
        If lvwAvailableSubfields.SelectedItems.Count > 0 Then
            Dim oldCursor As Cursor = Me.Cursor
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            DisableButtons()
            tabInvEval.Tabs.Item("TAB_SETTINGS").Enabled = False
            tabInvEval.Tabs.Item("TAB_TEST").Enabled = False
            lvwAvailableSubfields.Enabled = False

            Dim oItem As Infragistics.Win.UltraWinListView.UltraListViewItem
            Dim lsUpdated As New List(Of String)

            For Each oItem In lvwAvailableSubfields.SelectedItems

                ' Each selected name becomes a new evaluator subfield appended at the end; its
                ' settings tab is created right away, which requires the subfield to be in the
                ' evaluator first.
                Dim oSubField As New CscInvEvalSubField
                oSubField.Name = oItem.Text
                m_oInvEval.SubFields.Append(oSubField)

                lsUpdated.Add(oItem.Text)

                AddSubFieldTab(oSubField.Name)
            Next

            ' Added names drop out of the available list and are selected in the evaluator list.
            InitAvailableSubfields()
            InitEvaluatorSubfields(lsUpdated)
            InitButtons()

            lvwAvailableSubfields.Enabled = True
            tabInvEval.Tabs.Item("TAB_SETTINGS").Enabled = True
            tabInvEval.Tabs.Item("TAB_TEST").Enabled = True

            Me.Cursor = oldCursor

            RaiseModified()
        End If
    End Sub

    ''' <summary>
    ''' Initializes the available ultralistview
    ''' </summary>
    ''' <param name="lsSelectedItems">list contains the items to select</param>
    Private Sub InitAvailableSubfields(Optional ByVal lsSelectedItems As List(Of String) = Nothing)
        Dim sItem As String

        ' Predefined names come first in gray, then custom names; names the evaluator already uses
        ' are left out, so each name appears in only one of the two lists.
        lvwAvailableSubfields.Items.Clear()

        For nSubfield As Int32 = 0 To m_oPredefinedSubfields.Count - 1
            sItem = m_oPredefinedSubfields.Item(nSubfield)
            If Not m_oInvEval.SubFields.Exists(sItem) Then
                lvwAvailableSubfields.Items.Add(sItem, sItem)
                lvwAvailableSubfields.Items.Item(sItem).Appearance.ForeColor = Color.DimGray
            End If
        Next

        For nSubfield As Int32 = 0 To m_oCustomSubfields.Count - 1
            sItem = m_oCustomSubfields.Item(nSubfield)
            If Not m_oInvEval.SubFields.Exists(sItem) Then
                lvwAvailableSubfields.Items.Add(sItem, sItem)
            End If
        Next

        lvwAvailableSubfields.SelectedItems.Clear()

        ' Only names still in the list are reselected, and the list then takes focus and scrolls
        ' to the first of them; with no names given, the selection stays empty.
        If Not lsSelectedItems Is Nothing AndAlso lsSelectedItems.Count > 0 Then
            For nSelectedItem As Int32 = 0 To lsSelectedItems.Count - 1
                sItem = lsSelectedItems.Item(nSelectedItem)
                If lvwAvailableSubfields.Items.Exists(sItem) Then
                    lvwAvailableSubfields.SelectedItems.Add(lvwAvailableSubfields.Items(sItem))
                End If
            Next
            lvwAvailableSubfields.Focus()
            If lvwAvailableSubfields.SelectedItems.Count > 0 Then
                lvwAvailableSubfields.SelectedItems.First.BringIntoView()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Initializes the evaluation ultralistview with the current available subfields
    ''' </summary> 
    ''' <param name="lsSelectedItems">list contains the selected items</param>
    Private Sub InitEvaluatorSubfields(Optional ByVal lsSelectedItems As List(Of String) = Nothing)
        Dim sItem As String

        ' Rebuilt in evaluator order, with predefined names in gray and custom ones in black; any
        ' names given are reselected, focused and scrolled into view.
        Me.lvwEvaluatorSubfields.Items.Clear()

        For nSubfield As Int32 = 0 To m_oInvEval.SubFields.Count - 1
            sItem = m_oInvEval.SubFields.ItemByIndex(nSubfield).Name
            lvwEvaluatorSubfields.Items.Add(sItem, sItem)
            If IsPredefined(sItem) Then
                lvwEvaluatorSubfields.Items.Item(sItem).Appearance.ForeColor = Color.DimGray
            Else
                lvwEvaluatorSubfields.Items.Item(sItem).Appearance.ForeColor = Color.Black
            End If
        Next

        lvwEvaluatorSubfields.SelectedItems.Clear()

        If Not lsSelectedItems Is Nothing AndAlso lsSelectedItems.Count > 0 Then
            For nSelectedItem As Int32 = 0 To lsSelectedItems.Count - 1
                sItem = lsSelectedItems.Item(nSelectedItem)
                If lvwEvaluatorSubfields.Items.Exists(sItem) Then
                    lvwEvaluatorSubfields.SelectedItems.Add(lvwEvaluatorSubfields.Items(sItem))
                End If
            Next
            lvwEvaluatorSubfields.Focus()
            If lvwEvaluatorSubfields.SelectedItems.Count > 0 Then
                lvwEvaluatorSubfields.SelectedItems(0).BringIntoView()
            End If
        End If

    End Sub

    Private Sub btnAddCustom_Click(sender As Object, e As EventArgs) Handles btnAddCustom.Click
        AddCustomSubfield()
    End Sub

    ''' <summary>
    ''' Adds a new subfield
    ''' </summary>
    Private Sub AddCustomSubfield()

        Dim lsUpdated As New List(Of String)
        Dim oSubField As New CscInvEvalSubField
        Dim sString As String
        Dim sKey As String = lng.Default_SFName

        Dim nFieldNumber As Int32 = 0

        ' The proposed name is the localised base name, then the base with 1, 2 and so on
        ' appended, until the name is in neither the available list nor the evaluator. Example: if
        ' the base name and the base plus 1 are taken, the proposal is the base plus 2.
        While lvwAvailableSubfields.Items.Exists(sKey) Or m_oInvEval.SubFields.Exists(sKey)
            nFieldNumber = nFieldNumber + 1
            sKey = lng.Default_SFName & nFieldNumber.ToString
        End While

        sString = InputDialog.InputBox(lng.Msg_Input_SFName, AppTitle, sKey)

        If Not sString Is Nothing AndAlso sString.Length <> 0 Then
            If sString.Contains(".") Then
                MessageBox.Show(lng.InvalidCharacter,
                                AppTitle,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Warning)
                Exit Sub
            End If

            If lvwAvailableSubfields.Items.Exists(sString) Or lvwEvaluatorSubfields.Items.Exists(sString) Then
                MessageBox.Show(String.Format(lng.FieldNameExists, sString),
                                AppTitle,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' The new name joins only the available list and the working custom list; it becomes
            ' an evaluator subfield only when the user adds it.
            oSubField.Name = sString
            lvwAvailableSubfields.Items.Add(sString, sString)
            m_oCustomSubfields.Add(sString)
            lsUpdated.Add(sString)

            InitAvailableSubfields(lsUpdated)
            InitButtons()

            RaiseModified()
        End If

    End Sub

    Private Sub btnRemove_Click(sender As Object, e As EventArgs) Handles btnRemove.Click
        RemoveSelectedSubfields()
    End Sub

    Private Sub RemoveSelectedSubfields()
        If lvwEvaluatorSubfields.SelectedItems.Count > 0 Then
            Dim oldCursor As Cursor = Me.Cursor
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            DisableButtons()
            tabInvEval.Tabs.Item("TAB_SETTINGS").Enabled = False
            tabInvEval.Tabs.Item("TAB_TEST").Enabled = False
            lvwEvaluatorSubfields.Enabled = False

            Dim oItem As Infragistics.Win.UltraWinListView.UltraListViewItem
            Dim lsUpdated As New List(Of String)

            Dim enumResult As DialogResult

            ' The confirmation text depends on whether one or several subfields are selected; any
            ' answer but OK restores the controls and cursor and leaves the evaluator unchanged.
            If lvwEvaluatorSubfields.SelectedItems.Count = 1 Then
                enumResult = MessageBox.Show(lng.Msg_RemoveField,
                                                AppTitle,
                                                MessageBoxButtons.OKCancel)
            Else
                enumResult = MessageBox.Show(lng.Msg_RemoveFields,
                                                AppTitle,
                                                MessageBoxButtons.OKCancel)
            End If

            If enumResult <> DialogResult.OK Then
                InitButtons()
                lvwEvaluatorSubfields.Enabled = True
                tabInvEval.Tabs.Item("TAB_SETTINGS").Enabled = True
                tabInvEval.Tabs.Item("TAB_TEST").Enabled = True

                Me.Cursor = oldCursor
                Exit Sub
            End If

            ' Selected items are taken from last to first; each is removed from the evaluator by
            ' name and its tab discarded.
            For nSelectedItem As Int32 = lvwEvaluatorSubfields.SelectedItems.Count - 1 To 0 Step -1
                oItem = lvwEvaluatorSubfields.SelectedItems.Item(nSelectedItem)
                m_oInvEval.SubFields.RemoveByName(oItem.Text)
                lsUpdated.Add(oItem.Text)
                RemoveSubFieldTab(oItem.Text)

            Next

            ' Removed names reappear in the available list and are selected there.
            InitEvaluatorSubfields()
            InitAvailableSubfields(lsUpdated)
            InitButtons()
            Me.lvwEvaluatorSubfields.Enabled = True
            tabInvEval.Tabs.Item("TAB_SETTINGS").Enabled = True
            tabInvEval.Tabs.Item("TAB_TEST").Enabled = True
            Me.Cursor = oldCursor
            RaiseModified()
        End If

    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        DeleteSelectedSubfields()
    End Sub

    Private Sub DeleteSelectedSubfields()
        If lvwAvailableSubfields.SelectedItems.Count > 0 Then
            Dim oItem As Infragistics.Win.UltraWinListView.UltraListViewItem
            Dim enumResult As DialogResult
            Dim lsUpdated As New List(Of String)
            ' Index of the item above the first selected one, used to choose what to select after
            ' the deletion.
            Dim nIndex = lvwAvailableSubfields.SelectedItems.First.Index - 1

            ' If any selected name is predefined, a warning is shown and nothing is deleted.
            For nItem As Int32 = 0 To lvwAvailableSubfields.SelectedItems.Count - 1
                oItem = lvwAvailableSubfields.SelectedItems.Item(nItem)
                If IsPredefined(oItem.Text) Then
                    If lvwAvailableSubfields.SelectedItems.Count = 1 Then
                        enumResult = MessageBox.Show(lng.ErrMsg_DeleteField,
                                                        AppTitle,
                                                        MessageBoxButtons.OK,
                                                        MessageBoxIcon.Warning)
                    Else
                        enumResult = MessageBox.Show(lng.ErrMsg_DeleteFields,
                                                        AppTitle,
                                                        MessageBoxButtons.OK,
                                                        MessageBoxIcon.Warning)
                    End If
                    Exit Sub
                End If
            Next

            If lvwAvailableSubfields.SelectedItems.Count = 1 Then
                enumResult = MessageBox.Show(lng.Msg_DeleteField,
                                                AppTitle,
                                                MessageBoxButtons.OKCancel)
            Else
                enumResult = MessageBox.Show(lng.Msg_DeleteFields,
                                                AppTitle,
                                                MessageBoxButtons.OKCancel)
            End If

            ' On OK the names leave only the working custom list; the evaluator's stored names
            ' change when SaveCustomSubfields runs.
            If enumResult = DialogResult.OK Then
                For nItem As Int32 = lvwAvailableSubfields.SelectedItems.Count - 1 To 0 Step -1
                    oItem = lvwAvailableSubfields.SelectedItems.Item(nItem)
                    m_oCustomSubfields.Remove(oItem.Text)
                Next

                ' Example: deleting the items at positions 3 and 4 reselects the item at position
                ' 2. When the first selected item was at the top, the first remaining custom name
                ' not used by the evaluator is chosen instead, read while the old list items still
                ' exist.
                If nIndex >= 0 Then
                    lsUpdated.Add(lvwAvailableSubfields.Items(nIndex).Text)
                Else
                    For nItem As Int32 = 0 To m_oCustomSubfields.Count - 1
                        If Not m_oInvEval.SubFields.Exists(m_oCustomSubfields(nItem)) Then
                            lsUpdated.Add(lvwAvailableSubfields.Items(m_oCustomSubfields(nItem)).Text)
                            Exit For
                        End If
                    Next
                End If

                InitAvailableSubfields(lsUpdated)
                InitButtons()
                RaiseModified()
            End If
        End If
    End Sub

    Private Sub btnMoveUp_Click(sender As Object, e As EventArgs) Handles btnMoveUp.Click
        MoveSubfield(True)
    End Sub

    Private Sub btnMoveDown_Click(sender As Object, e As EventArgs) Handles btnMoveDown.Click
        MoveSubfield(False)

    End Sub

    ''' <summary>
    ''' Moves the selected subfield
    ''' </summary>
    ''' <param name="bMoveUp">flag to check if the subfield has to be moved up or down</param>
    Private Sub MoveSubfield(ByVal bMoveUp As Boolean)

        If lvwEvaluatorSubfields.SelectedItems.Count = 1 Then
            Dim lsUpdated As New List(Of String)
            Dim sItem As String = lvwEvaluatorSubfields.SelectedItems.First.Text
            Dim nItem As Integer
            ' Finds the selected name's position in the evaluator, and no move is made at either
            ' end. Example: with four subfields, moving up from index 2 puts the subfield at 1,
            ' while moving down from index 3 does nothing.
            For nItem = 0 To m_oInvEval.SubFields.Count - 1
                If m_oInvEval.SubFields.ItemByIndex(nItem).Name = sItem Then
                    Exit For
                End If
            Next
            If bMoveUp And nItem > 0 Then
                m_oInvEval.SubFields.Move(nItem, nItem - 1)
            ElseIf Not bMoveUp And nItem < m_oInvEval.SubFields.Count - 1 Then
                m_oInvEval.SubFields.Move(nItem, nItem + 1)
            End If
            lsUpdated.Add(sItem)
            InitEvaluatorSubfields(lsUpdated)
            ' Only the list is rebuilt here; the settings tabs are reordered when the settings tab
            ' is next shown, and the flag is set even when no move took place.
            m_bMoved = True
            RaiseModified()
        End If

    End Sub

    ''' <summary>
    ''' Removes the images from both ultralistviews
    ''' </summary>
    Private Sub InitUltraListView()
        Me.lvwAvailableSubfields.ViewSettingsList.ImageSize = Size.Empty
        Me.lvwEvaluatorSubfields.ViewSettingsList.ImageSize = Size.Empty

        Me.lvwAvailableSubfields.ViewSettingsList.ImageList = Nothing
        Me.lvwEvaluatorSubfields.ViewSettingsList.ImageList = Nothing
    End Sub

    ''' <summary>
    ''' Initializes the list with the predefined available subfields
    ''' </summary>
    Private Sub InitPredefinedSubfieldsCollection()
        For nIndex As Int32 = 0 To m_oInvEval.PredefinedSubFieldsCount - 1
            m_oPredefinedSubfields.Add(m_oInvEval.PredefinedSubFieldsItemByIndex(nIndex))
        Next
    End Sub

    ''' <summary>
    ''' Initializes the list with the custom available subfields
    ''' </summary>
    Private Sub InitCustomSubfieldsCollection()
        For nIndex As Int32 = 0 To m_oInvEval.CustomSubFieldsCount - 1
            m_oCustomSubfields.Add(m_oInvEval.CustomSubFieldsItemByIndex(nIndex))
        Next
    End Sub

    ''' <summary>
    ''' Removes all custom subfields from the list and then adds
    ''' only those being now available. Prevents repeated saving
    ''' of the same subfield
    ''' </summary>
    Private Sub SaveCustomSubfields()
        ' Removing from the highest index down keeps the remaining indices valid during the loop;
        ' the list is then rewritten in the dialog's order, so saving twice stores each name once.
        For nIndex As Int32 = m_oInvEval.CustomSubFieldsCount - 1 To 0 Step -1
            m_oInvEval.CustomSubFieldsRemoveByIndex(nIndex)
        Next

        For nIndex As Int32 = 0 To m_oCustomSubfields.Count - 1
            m_oInvEval.CustomSubFieldsAppend(m_oCustomSubfields(nIndex))
        Next
    End Sub

    Private Sub lvwAvailableSubfields_ItemDoubleClick(sender As Object, e As Infragistics.Win.UltraWinListView.ItemDoubleClickEventArgs) Handles lvwAvailableSubfields.ItemDoubleClick
        AddSelectedSubfields()
    End Sub

    Private Sub lvwAvailableSubfields_ItemSelectionChanged(sender As Object, e As Infragistics.Win.UltraWinListView.ItemSelectionChangedEventArgs) Handles lvwAvailableSubfields.ItemSelectionChanged
        ' Selecting in one list clears the other, so the button rules see a selection in only one
        ' list.
        If m_bEvalSelectionEvents Then
            m_bEvalSelectionEvents = False
            lvwEvaluatorSubfields.SelectedItems.Clear()
            m_bEvalSelectionEvents = True
        End If
        InitButtons()
    End Sub

    Private Sub lvwEvaluatorSubfields_ItemDoubleClick(sender As Object, e As Infragistics.Win.UltraWinListView.ItemDoubleClickEventArgs) Handles lvwEvaluatorSubfields.ItemDoubleClick
        RemoveSelectedSubfields()
    End Sub

    Private Sub lvwEvaluatorSubfields_ItemSelectionChanged(sender As Object, e As Infragistics.Win.UltraWinListView.ItemSelectionChangedEventArgs) Handles lvwEvaluatorSubfields.ItemSelectionChanged
        If m_bEvalSelectionEvents Then
            m_bEvalSelectionEvents = False
            lvwAvailableSubfields.SelectedItems.Clear()
            m_bEvalSelectionEvents = True
        End If
        InitButtons()
    End Sub

    ''' <summary>
    ''' Checks if the given subfield belongs to the predefined ones
    ''' </summary>
    ''' <param name="sSubfieldName">name of the subfield to compare</param>
    ''' <returns>true if the subfield is predefined</returns>
    Private Function IsPredefined(ByVal sSubfieldName As String) As Boolean
        ' Checks against the evaluator's predefined names directly rather than the cached list,
        ' using plain string equality.
        For nIndex As Int32 = 0 To m_oInvEval.PredefinedSubFieldsCount - 1
            If m_oInvEval.PredefinedSubFieldsItemByIndex(nIndex) = sSubfieldName Then
                IsPredefined = True
                Exit Function
            End If
        Next

        IsPredefined = False
    End Function

    ''' <summary>
    ''' Initializes the buttons
    ''' </summary>
    Private Sub InitButtons()

        ' Add and Delete need a selection in the available list only; Remove needs a selection in
        ' the evaluator list only.
        btnAddCustom.Enabled = True

        btnDelete.Enabled = False
        If lvwAvailableSubfields.SelectedItems.Count > 0 And lvwEvaluatorSubfields.SelectedItems.Count = 0 Then
            btnDelete.Enabled = True
        End If

        btnAdd.Enabled = False
        btnRemove.Enabled = False
        If lvwAvailableSubfields.SelectedItems.Count > 0 And lvwEvaluatorSubfields.SelectedItems.Count = 0 Then
            btnAdd.Enabled = True
        ElseIf lvwAvailableSubfields.SelectedItems.Count = 0 And lvwEvaluatorSubfields.SelectedItems.Count > 0 Then
            btnRemove.Enabled = True
        End If

        btnRename.Enabled = False
        ' And binds tighter than Or, so this reads as one item selected in the available list
        ' only, or one item selected in the evaluator list only.
        If lvwAvailableSubfields.SelectedItems.Count = 1 And lvwEvaluatorSubfields.SelectedItems.Count = 0 Or lvwAvailableSubfields.SelectedItems.Count = 0 And lvwEvaluatorSubfields.SelectedItems.Count = 1 Then
            btnRename.Enabled = True
        End If

        btnMoveUp.Enabled = False
        btnMoveDown.Enabled = False
        ' The move buttons need a single selected evaluator subfield among at least two: the first
        ' can only move down, the last only up, and any other both ways.
        If lvwEvaluatorSubfields.SelectedItems.Count = 1 AndAlso Me.lvwEvaluatorSubfields.Items.Count > 1 Then
            If Me.lvwEvaluatorSubfields.SelectedItems.First.Index = 0 Then
                btnMoveUp.Enabled = False
                btnMoveDown.Enabled = True
                Exit Sub
            ElseIf Me.lvwEvaluatorSubfields.SelectedItems.First.Index = (Me.lvwEvaluatorSubfields.Items.Count - 1) Then
                btnMoveUp.Enabled = True
                btnMoveDown.Enabled = False
                Exit Sub
            Else
                btnMoveUp.Enabled = True
                btnMoveDown.Enabled = True
                Exit Sub
            End If
        End If

    End Sub

    ''' <summary>
    ''' Turns off every subfield button and the settings and test tabs; callers turn them back on
    ''' through InitButtons and by re-enabling the tabs.
    ''' </summary>
    Private Sub DisableButtons()
        btnAdd.Enabled = False
        btnRemove.Enabled = False
        btnRename.Enabled = False
        btnDelete.Enabled = False
        btnMoveUp.Enabled = False
        btnMoveDown.Enabled = False
        btnAddCustom.Enabled = False
        tabInvEval.Tabs.Item("TAB_SETTINGS").Enabled = False
        tabInvEval.Tabs.Item("TAB_TEST").Enabled = False
    End Sub
End Class
