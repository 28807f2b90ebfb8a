' Edits the subfield list and training options of an unstructured extraction locator, and runs
' test locates against a document. Start must run first. It caches the locator definition, its
' method object, the class and the viewer, restores the saved dialog size, fills the grid and
' loads the options, then shows the form. Adding, deleting and renaming subfields all pass through
' LocatorSignatureCanBeChanged, which may clear trained data, before they change the method object
' and raise Modified. SetDocNode supplies the document that Test locates in, and closing the form
' saves the definition and stores the dialog size.
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.UnstructuredExtractionLoc
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Shared
Imports Galtarix.Transformation
Imports Galtarix.Transformation.Shared.Registry
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinDataSource
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinTabControl

' Dialog to configure UEX locators.
Public Class dlgMain
    Implements ILocatorDialog

    Private _cscLocatorDef As CscLocatorDef
    ''' <summary>
    ''' The definition's LocatorMethod as assigned in Start; every subfield and option edit is
    ''' applied directly to this object.
    ''' </summary>
    Private _cscUnstructuredExtractionLocator As CscUnstructuredExtractionLocator
    ''' <summary>
    ''' Set only by SetDocNode from the node's "XDoc" representation; while it is Nothing, Test does
    ''' nothing and tab switches show no results.
    ''' </summary>
    Private _cscXDocument As Galtarix.Cascade.XDoc.CscXDocument
    Private _cscClass As CscClass
    ''' <summary>
    ''' May be Nothing, in which case the test results tab is hidden and testing is disabled.
    ''' </summary>
    Private _iDocumentViewer As IDocumentViewer
    ''' <summary>
    ''' Raised through ShowHelp for the General tab; the Advanced tab uses the next constant.
    ''' </summary>
    Private Const HELP_CONTEXT_ID_GENERAL As Integer = 1080
    Private Const HELP_CONTEXT_ID_ADVANCED As Integer = 1081

    ' The main tabs.
    Private Const TabGeneral As Integer = 0
    ''' <summary>
    ''' These indexes address tabLoc.Tabs directly, so they must match the tab order in the
    ''' designer.
    ''' </summary>
    Private Const TabAdvanced As Integer = 1
    Private Const TabTestresults As Integer = 2
    ''' <summary>
    ''' Prefix for the registry value names, giving for example "LocUELoc.Height" and
    ''' "LocUELoc.Width".
    ''' </summary>
    Private Const RegLocname = "LocUELoc"

    Public Event DialogGotFocus() Implements ILocatorDialog.DialogGotFocus
    Public Event DialogLostFocus() Implements ILocatorDialog.DialogLostFocus
    Public Event Modified() Implements ILocatorDialog.Modified
    Public Event SubfieldsChanged(sOldSubfieldName As String, sNewSubfieldName As String) Implements ILocatorDialog.SubfieldsChanged
    Public Event SubfieldDeleted(sSubfieldName As String) Implements ILocatorDialog.SubfieldDeleted
    Public Event ShowFormatter(formatterName As String) Implements ILocatorDialog.ShowFormatter
    Public Event ShowHelp(nHelpContextID As Integer) Implements ILocatorDialog.ShowHelp

    ''' <summary>
    ''' Stays True until Start has loaded the controls, so the change handlers ignore the values set
    ''' during loading instead of writing them back and raising Modified.
    ''' </summary>
    Dim _duringLoad As Boolean = True


    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent because it writes into tabs that the designer code
        ' creates.
        LocalizeControls()
    End Sub


    Public Sub SaveChanges() Implements ILocatorDialog.SaveChanges
        ' Edits are made in place on the method object, which is then assigned back to its own
        ' definition to commit them.
        _cscLocatorDef.AssignLocatorMethod(_cscLocatorDef.LocatorMethod)
    End Sub

    Public Sub SetDocNode(oDocNode As CscDocNode, bTextEditable As Boolean) Implements ILocatorDialog.SetDocNode
        ' Clears the previous document and test results first, so a node without an XDoc
        ' representation leaves nothing stale behind.
        _cscXDocument = Nothing
        CtlLocatorTest1.Clear(_cscLocatorDef)


        If oDocNode IsNot Nothing Then
            Dim oXDocNode As CscXDocNode = oDocNode.GetRepresentation("XDoc")

            If oXDocNode IsNot Nothing Then
                _cscXDocument = oXDocNode.XDoc
                ' Testing needs both a document and a viewer to show results in.
                EnableTestResults(_iDocumentViewer IsNot Nothing)
            Else
                EnableTestResults(False)
            End If
        Else
            EnableTestResults(False)
        End If
    End Sub

    Public Sub Start(cscProj As CscProject, cscClass As CscClass,
                     oTextLibLocs As List(Of String),
                     cscLocatorDef As CscLocatorDef,
                     iDocumentViewer As IDocumentViewer,
                     extTrainingSet As Galtarix.Transformation.IDocumentSetReadOnly) Implements ILocatorDialog.Start
        _cscLocatorDef = cscLocatorDef
        _cscUnstructuredExtractionLocator = _cscLocatorDef.LocatorMethod
        ' oTextLibLocs not needed.
        _cscClass = cscClass

        TestButtons1.SetSupportInputLocator(False)
        TestButtons1.Init(_cscLocatorDef.Name)

        Text = LocatorExt.PropertyDlgCaption(cscLocatorDef.LocatorMethod.DisplayName, cscLocatorDef.Name)

        Icon = System.Drawing.Icon.FromHandle(cscLocatorDef.LocatorMethod.DisplayIcon(True))

        ' The current size, formatted as a string, is the default, so the first run keeps the
        ' designer size.
        Dim iHeight As Integer = CInt(RegistryAccessor.Instance.GetValue(modInfo.REG_ROOT & "\\" & modInfo.REG_SEC_SETTINGS, RegLocname + "." & "Height", Me.Height.ToString))
        Dim iWidth As Integer = CInt(RegistryAccessor.Instance.GetValue(modInfo.REG_ROOT & "\\" & modInfo.REG_SEC_SETTINGS, RegLocname + "." & "Width", Me.Width.ToString))
        If Me.Height <> iHeight Then
            Me.Height = iHeight
        End If

        If Me.Width <> iWidth Then
            Me.Width = iWidth
        End If

        _iDocumentViewer = iDocumentViewer
        ' Makes the viewer show both input zones and located zones during tests.
        If _iDocumentViewer IsNot Nothing Then _iDocumentViewer.ZoneInformation = IDocumentViewer.eZoneInformation.eInputAndLocated

        ' Test availability here depends only on the viewer; SetDocNode later also takes the
        ' document into account.
        If _iDocumentViewer Is Nothing Then
            EnableTestResults(False)
        Else
            EnableTestResults(True)
        End If

        FillGrid()
        ' These assignments fire ValueChanged and CheckedChanged, which return early because
        ' _duringLoad is still True.
        nudMaximumNumberOfDocs.Value = _cscUnstructuredExtractionLocator.MaxNumberOfTrainingDocuments
        chkCollect.Checked = _cscUnstructuredExtractionLocator.CollectDocuments

        SetButtonState()

        CtlLocatorTest1.Clear(cscLocatorDef)
        CtlLocatorTest1.HighlightAllAlternatives = False
        _duringLoad = False
        ' Shows the form modelessly; the dialog is driven afterwards through its events and the
        ' ILocatorDialog methods.
        MyBase.Show()
    End Sub


    Private Sub FillGrid()
        Dim iSubFieldNr As Integer
        ' Rows are added in subfield index order, so grid row i is subfield i; delete and rename
        ' rely on this mapping.
        For iSubFieldNr = 0 To _cscUnstructuredExtractionLocator.SubFieldCount - 1
            AddSubFieldToGrid(_cscUnstructuredExtractionLocator.SubFieldName(iSubFieldNr), False)
        Next iSubFieldNr
    End Sub

    Private Sub AddSubFieldToGrid(sSubFieldName As String, bIsNewSubfield As Boolean)
        ' One element per grid column; the data source has only the subfield name column.
        Dim sFieldData(0) As String
        sFieldData(0) = sSubFieldName

        dsSubFields.Rows.Add(sFieldData)

        Dim row As Integer = dsSubFields.Rows.Count - 1
        ' Activates the new last row and puts its cell into edit mode, so a newly added subfield
        ' can be renamed straight away.
        ugSubFieldGrid.Rows(row).Activate()
        ugSubFieldGrid.Rows(row).Cells(0).Activate()
        ugSubFieldGrid.PerformAction(UltraGridAction.EnterEditMode, False, False)

        If bIsNewSubfield Then
            ' Marks a row added in this session; a successful rename resets the tag to an empty
            ' string.
            ugSubFieldGrid.Rows(row).Tag = "new"
        End If
    End Sub

    Private Sub BtnAddClick(sender As System.Object, e As System.EventArgs) Handles btnAdd.Click
        ' Proceeds only if the locator is untrained or the user agreed to discard its training
        ' data.
        If LocatorSignatureCanBeChanged() Then
            Dim sSubFieldName As String = GetUniqueSubFieldName()
            _cscUnstructuredExtractionLocator.AddSubField(sSubFieldName)
            AddSubFieldToGrid(sSubFieldName, True)
            SetButtonState()
            ' Adding a subfield changes the subtype name, so conflicts with other locators are
            ' checked again.
            CheckTypeAndSubTypes()
            RaiseEvent Modified()
        End If
    End Sub


    Private Sub BtnDeleteClick(sender As System.Object, e As System.EventArgs) Handles btnDelete.Click
        If ugSubFieldGrid.Selected.Rows.Count = 0 Then
            Return
        End If
        ' At least one subfield must remain, so a selection covering every row is refused.
        If ugSubFieldGrid.Selected.Rows.Count = ugSubFieldGrid.Rows.Count Then
            MsgBox(My.Resources.dlgMain_lng.CannotDeleteAllRows, , modMain.AppTitle)
        Else
            If LocatorSignatureCanBeChanged() Then
                ' Sorting and then deleting from the highest index down keeps the lower indexes
                ' valid. For selected rows 1 and 3, row 3 goes first and row 1 keeps its index;
                ' deleting row 1 first would shift the old row 3 to index 2.
                ugSubFieldGrid.Selected.Rows.Sort()

                For i = ugSubFieldGrid.Selected.Rows.Count - 1 To 0 Step -1
                    _cscUnstructuredExtractionLocator.DeleteSubFieldByIndex(ugSubFieldGrid.Selected.Rows(i).Index)
                    ugSubFieldGrid.Selected.Rows(i).Delete(False)
                Next
                ugSubFieldGrid.Selected.Rows.Clear()

                ' Row 0 exists because at least one row always survives a delete.
                ugSubFieldGrid.Rows(0).Selected = True
                SetButtonState()
                CheckTypeAndSubTypes()
                RaiseEvent Modified()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Appends a counter to the localized prefix until the name is free: if NewField0 exists,
    ''' NewField1 is tried and returned when it is not taken.
    ''' </summary>
    Private Overloads Function GetUniqueSubFieldName() As String
        Dim i As Integer = 0
        Dim sSubFieldName As String
        Do
            sSubFieldName = My.Resources.dlgMain_lng.NewField & i.ToString
            i += 1
        Loop While _cscUnstructuredExtractionLocator.SubFieldNameExists(sSubFieldName)
        Return sSubFieldName
    End Function

    Private Sub SubFieldGridInitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugSubFieldGrid.InitializeLayout
        e.Layout.Bands(0).Columns(0).Header.Caption = My.Resources.dlgMain_lng.Subfield
    End Sub

    Private Sub UgSubFieldGridAfterSelectChange(sender As Object, e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles ugSubFieldGrid.AfterSelectChange
        ' Gives the grid an active row when rows are selected, since the edit and rename code
        ' works through ActiveRow and ActiveCell.
        If ugSubFieldGrid.ActiveRow Is Nothing And ugSubFieldGrid.Selected.Rows.Count > 0 Then
            ugSubFieldGrid.Selected.Rows(0).Activate()
        End If
        SetButtonState()
    End Sub

    ''' <summary>
    ''' Returns True for an untrained locator. For a trained one, Yes clears the extraction data and
    ''' returns True, while No and Cancel both return False and leave the data intact.
    ''' </summary>
    Private Function LocatorSignatureCanBeChanged() As Boolean
        Dim bDeleteExistingTrainingData As Boolean
        If _cscUnstructuredExtractionLocator.IsTrained Then
            Dim result As DialogResult = MessageBox.Show(My.Resources.dlgMain_lng.SubfieldSignatureChange, modMain.AppTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)
            If result = DialogResult.Yes Then
                _cscUnstructuredExtractionLocator.ClearExtractionData()
                bDeleteExistingTrainingData = True
            Else
                bDeleteExistingTrainingData = False
            End If
        Else
            bDeleteExistingTrainingData = True
        End If
        Return bDeleteExistingTrainingData
    End Function

    Private Sub SubFieldGridBeforeExitEditMode(sender As Object, e As Infragistics.Win.UltraWinGrid.BeforeExitEditModeEventArgs) Handles ugSubFieldGrid.BeforeExitEditMode
        If e.CancellingEditOperation Then  'the user hit ESC
            ugSubFieldGrid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
            If ugSubFieldGrid.ActiveRow IsNot Nothing Then
                ugSubFieldGrid.ActiveRow.Selected = True
            End If
        Else
            ' The old name is looked up by row index, which relies on grid rows and subfields
            ' sharing the same order.
            Dim sOldSubFieldName As String = _cscUnstructuredExtractionLocator.SubFieldName(ugSubFieldGrid.ActiveCell.Row.Index)
            ' Empty or unchanged text exits edit mode without renaming anything.
            If ugSubFieldGrid.ActiveCell.Text <> sOldSubFieldName And Len(ugSubFieldGrid.ActiveCell.Text) > 0 Then
                If LocatorSignatureCanBeChanged() Then
                    ' If the committed cell value already equals the edited text, there is nothing
                    ' to rename and the row is only reselected.
                    If CType(ugSubFieldGrid.ActiveCell.Value, String) = ugSubFieldGrid.ActiveCell.Text Then
                        ugSubFieldGrid.ActiveRow.Selected = True
                    Else
                        Try
                            ' A failed rename shows the exception message, and e.Cancel keeps the
                            ' cell in edit mode so the user can correct the name.
                            _cscUnstructuredExtractionLocator.RenameSubField(CType(ugSubFieldGrid.ActiveCell.Value, String), ugSubFieldGrid.ActiveCell.Text)
                            RaiseEvent SubfieldsChanged(sOldSubFieldName, ugSubFieldGrid.ActiveCell.Text)
                            RaiseEvent Modified()
                            ugSubFieldGrid.ActiveRow.Selected = True
                            ugSubFieldGrid.ActiveRow.Tag = ""
                        Catch ex As Exception
                            MessageBox.Show(ex.Message, modMain.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            e.Cancel = True
                        End Try
                    End If
                Else
                    ' When the user declines to discard training data, the edit is ended and no
                    ' rename is applied.
                    ugSubFieldGrid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                    e.Cancel = True
                    If ugSubFieldGrid.ActiveRow IsNot Nothing Then
                        ugSubFieldGrid.ActiveRow.Selected = True
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Delete is disabled when nothing is selected or when the only row is selected. A multi-row
    ''' selection enables it even if it covers every row, and BtnDeleteClick then refuses.
    ''' </summary>
    Private Sub SetButtonState()
        If ugSubFieldGrid.Selected.Rows.Count = 0 Then
            btnDelete.Enabled = False
        ElseIf ugSubFieldGrid.Selected.Rows.Count = 1 Then
            If ugSubFieldGrid.Rows.Count = 1 Then
                btnDelete.Enabled = False
            Else
                btnDelete.Enabled = True
            End If
        Else
            btnDelete.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Scans the other locators of the class (any index other than this one) for one whose subtype
    ''' name matches. The first match sets an error icon naming that locator; if none matches, the
    ''' error is cleared with an empty string.
    ''' </summary>
    Private Sub CheckTypeAndSubTypes()
        Dim sTypeName As String = _cscUnstructuredExtractionLocator.GetSubTypeName()

        Dim cscLocatorDef As CscLocatorDef
        Dim cscLocatorMethod As ICscExtractionMethod
        For i As Integer = 0 To _cscClass.Locators.Count - 1
            cscLocatorDef = _cscClass.Locators.Item(i)
            cscLocatorMethod = _cscClass.Locators.Item(i).LocatorMethod
            If cscLocatorMethod IsNot Nothing And _cscLocatorDef IsNot Nothing Then
                If cscLocatorMethod.GetSubTypeName = sTypeName And _cscLocatorDef.Index <> i Then
                    ErrorProvider2.SetIconAlignment(ugSubFieldParent, ErrorIconAlignment.BottomRight)
                    ErrorProvider2.SetError(ugSubFieldParent, String.Format(My.Resources.dlgMain_lng.LocatorTypeConflict, cscLocatorDef.Name))
                    Exit Sub
                End If
            End If
        Next
        ErrorProvider2.SetError(ugSubFieldParent, String.Empty)
    End Sub

    Private Sub EnableTestResults(bFlag As Boolean)
        TestButtons1.EnableTest(bFlag)

        ' Switches to General before hiding the test results tab, so the selected tab never
        ' becomes invisible.
        If Not bFlag AndAlso tabLoc.SelectedTab Is tabLoc.Tabs(TabTestresults) Then
            tabLoc.Tabs(TabGeneral).Selected = True
        End If
        tabLoc.Tabs(TabTestresults).Visible = bFlag
    End Sub

    Private Sub LocalizeControls()

        tabLoc.Tabs(TabGeneral).Text = My.Resources.dlgMain_lng.TabGeneral
        tabLoc.Tabs(TabAdvanced).Text = My.Resources.dlgMain_lng.TabAdvanced
        tabLoc.Tabs(TabTestresults).Text = My.Resources.dlgMain_lng.TabTestResults
    End Sub

    ''' <summary>
    ''' Forwards the form's activation state to the host through the interface events.
    ''' </summary>
    Private Sub DlgLocInvoiceDatesActivated(sender As Object, e As System.EventArgs) Handles MyBase.Activated
        RaiseEvent DialogGotFocus()
    End Sub

    Private Sub DlgLocInvoiceDatesDeactivate(sender As Object, e As System.EventArgs) Handles MyBase.Deactivate
        RaiseEvent DialogLostFocus()
    End Sub

    ' The user selected Test in the TestButtons.
    Private Sub Test()
        ' Without a document from SetDocNode there is nothing to locate in.
        If _cscXDocument Is Nothing Then
            Exit Sub
        End If

        Try
            Cursor = Cursors.WaitCursor
            CtlLocatorTest1.Clear(_cscLocatorDef)

            ' Runs only this locator by its index; the results are then read from the document's
            ' locators at the same index.
            _cscClass.Locate(_cscXDocument, _cscLocatorDef.Index)
            CtlLocatorTest1.HighlightAllAlternatives = False
            CtlLocatorTest1.DisplayAlternatives(_iDocumentViewer, _cscLocatorDef, _cscXDocument.Locators.ItemByIndex(_cscLocatorDef.Index))
        Catch ex As Exception
            ' Resets the cursor before the error dialog so it does not show a wait cursor; Finally
            ' resets it again on every path.
            Cursor = Cursors.Default
            dlgErrorMessage.ShowErrorEx(ex, Me, modMain.AppTitle, "")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub DlgMainFormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Saves the definition on every close and stores the size under the same registry keys
        ' that Start reads.
        SaveChanges()

        RegistryAccessor.Instance.SetValue(modInfo.REG_ROOT & "\\" & modInfo.REG_SEC_SETTINGS, RegLocname + "." & "Height", Me.Height.ToString)
        RegistryAccessor.Instance.SetValue(modInfo.REG_ROOT & "\\" & modInfo.REG_SEC_SETTINGS, RegLocname + "." & "Width", Me.Width.ToString)
    End Sub

    Private Sub DlgGeneralGroupLocKeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

    Private Sub InternalShowHelp()
        ' The test results tab raises a literal context id rather than a named constant.
        Select Case tabLoc.SelectedTab.Index()
            Case TabGeneral
                RaiseEvent ShowHelp(HELP_CONTEXT_ID_GENERAL)

            Case TabAdvanced
                RaiseEvent ShowHelp(HELP_CONTEXT_ID_ADVANCED)

            Case TabTestresults
                RaiseEvent ShowHelp(1002)
        End Select
    End Sub

    Private Sub TabLocSelectedTabChanged(sender As Object, e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tabLoc.SelectedTabChanged
        If tabLoc.SelectedTab IsNot Nothing Then
            ' Redisplays existing results for this locator, found by name here and by index in
            ' Test, each time the tab changes.
            If _cscXDocument IsNot Nothing Then
                If _cscXDocument.Locators.Exists(_cscLocatorDef.Name) Then
                    CtlLocatorTest1.DisplayAlternatives(_iDocumentViewer, _cscLocatorDef, _cscXDocument.Locators.ItemByName(_cscLocatorDef.Name))
                End If
            End If
        End If
    End Sub

    Private Sub NudMaximumNumberOfDocsValueChanged(sender As Object, e As System.EventArgs) Handles nudMaximumNumberOfDocs.ValueChanged
        If _duringLoad Then
            Return
        End If
        ' The numeric control holds a Decimal, so it is converted to Int32 for the locator
        ' property.
        _cscUnstructuredExtractionLocator.MaxNumberOfTrainingDocuments = Convert.ToInt32(nudMaximumNumberOfDocs.Value)
        RaiseEvent Modified()
    End Sub

    Private Sub ChkCollectCheckedChanged(sender As Object, e As System.EventArgs) Handles chkCollect.CheckedChanged
        If _duringLoad Then
            Return
        End If
        _cscUnstructuredExtractionLocator.CollectDocuments = chkCollect.Checked
        RaiseEvent Modified()
    End Sub

    Private Sub TestButtons1_CloseClicked() Handles TestButtons1.CloseClicked
        Me.Close()
    End Sub

    Private Sub TestButtons1_HelpClicked() Handles TestButtons1.HelpClicked
        InternalShowHelp()
    End Sub


    Private Sub TestButtons1_TestClicked(eMode As ILocatorDialog.eTestExecutionMode) Handles TestButtons1.TestClicked
        ' Commits the definition before locating so the test uses the current settings, then
        ' selects the results tab to show the outcome.
        SaveChanges()
        Me.Test()
        tabLoc.SelectedTab = tabLoc.Tabs(TabTestresults)
    End Sub
End Class
