' Edits an address evaluator locator and runs a test locate on the current document. The locator
' is set up from a delimited text import file, a field mapping and two minimum confidence
' thresholds. Start must run first: it stores the class, locator definition and viewer, and
' restores the saved window size. It also loads the thresholds as percentages, initialises the
' database and mapping controls, and detects fields if the stored import file exists.
' InternalDetectFields rebuilds a DataSet with table "T", binds it to both grids, previews rows
' through DisplayDatabaseHeader and passes the field names to the mapping grid. The shared flag
' m_bImportDatabase marks a pending import, which closing or testing carries out before the
' evaluator is assigned back to the locator definition.
Imports System.IO
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports Galtarix.Cascade.AddrEvaluator
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.RecSearch
Imports Galtarix.Shared
Imports Galtarix.Transformation.Shared.Registry
Imports Galtarix.Transformation

''' <summary>
''' Main dialog for LocatorAddressEval.Manages tabs and other dialogs.
''' </summary>
Public Class dlgEvalAddress
    Inherits Form
    Implements ILocatorDialog

#Region "Private Members"

    ''' <summary>
    ''' Locator definition given to Start; its Index selects which locator Locate fills and the test
    ''' view reads, and it gets the evaluator back through AssignLocatorMethod after each import.
    ''' </summary>
    Private MyLocDef As CscLocatorDef
    Private mDocNode As CscDocNode
    Private mClass As CscClass
    Private mDocView As IDocumentViewer
    ''' <summary>
    ''' XDoc representation of the current document node, set by SetDocNode; while it is Nothing the
    ''' test tab is hidden and a test click does nothing.
    ''' </summary>
    Private MyXDoc As CscXDocument
    ''' <summary>
    ''' Field names given to the mapping grid; InternalDetectFields sizes it to the detected count
    ''' and fills "Field0", "Field1" and so on, and DisplayDatabaseHeader overwrites entries with
    ''' the caption line when that option is checked.
    ''' </summary>
    Dim strFieldNames() As String
    ''' <summary>
    ''' Evaluator taken from the locator definition in Start; it stores thresholds as fractions,
    ''' while the text boxes and trackbars show percent.
    ''' </summary>
    Private WithEvents m_oAddressEval As CscAddressEvaluator
    ''' <summary>
    ''' Rebuilt on every InternalDetectFields call; DisplayDatabaseHeader reads its table "T", so it
    ''' must run only after the table exists.
    ''' </summary>
    Private mDatabaseDataSource As DataSet
    ''' <summary>
    ''' Pending import flag, set by picking a new file, by field detection from the database
    ''' control, or by a mapping-grid database change. Only closing or a test click clears it, after
    ''' handling the import.
    ''' </summary>
    Private m_bImportDatabase As Boolean = False
    ''' <summary>
    ''' True when the import file was picked while the file box was empty; closing then imports
    ''' without asking.
    ''' </summary>
    Private m_bFirstImport As Boolean = False
    Private m_oResMgr As New System.Resources.ResourceManager("Galtarix.Locator.AddressEval.dlgEvalAddress_lng", _
        GetType(dlgEvalAddress).Module.Assembly)
    ''' <summary>
    ''' Keeps the threshold text and trackbar handlers from writing to the evaluator or raising
    ''' Modified while Start fills the controls.
    ''' </summary>
    Private mDuringLoad As Boolean = True
    Const HELP_CONTEXT_ID_DATABASE As Integer = 1170
    Const HELP_CONTEXT_ID_MAP As Integer = 1171
    ''' <summary>
    ''' Tab indices used with Tabs(...); InternalShowHelp relies on the same order through its
    ''' literal cases 0, 1 and 2.
    ''' </summary>
    Const TAB_DATABASE As Integer = 0
    Const TAB_MAP As Integer = 1
    Const TAB_TEST As Integer = 2
    Const REG_LOCNAME As String = "LocAdressEval"

#End Region

#Region "Dialog Events"

    Public Event DialogGotFocus() Implements ILocatorDialog.DialogGotFocus
    Public Event DialogLostFocus() Implements ILocatorDialog.DialogLostFocus
    Public Event Modified() Implements ILocatorDialog.Modified
    Public Event SubfieldsChanged(ByVal oldSubfieldName As String, ByVal newSubfieldName As String) Implements ILocatorDialog.SubfieldsChanged
    Public Event SubfieldDeleted(ByVal sFieldName As String) _
        Implements ILocatorDialog.SubfieldDeleted
    Public Event ShowFormatter(ByVal formatterName As String) _
        Implements ILocatorDialog.ShowFormatter
    Public Event ShowHelp(ByVal nContextID As Integer) _
        Implements ILocatorDialog.ShowHelp

#End Region

    ''' <summary>
    ''' Forwards form activation to the host as DialogGotFocus, and deactivation as DialogLostFocus
    ''' below.
    ''' </summary>
    Private Sub dlgEvalAddress_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        RaiseEvent DialogGotFocus()
    End Sub

    Private Sub dlgEvalAddress_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        RaiseEvent DialogLostFocus()
    End Sub

    ''' <summary>
    ''' Saves the window size under the settings key; Start reads the same two values back, using
    ''' the current size as the default.
    ''' </summary>
    Private Sub dlgEvalAddress_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        RegistryAccessor.Instance.SetValue(modInfo.REG_ROOT & "\\" & modInfo.REG_SEC_SETTINGS, "LocAdressEval.Height", Height.ToString)
        RegistryAccessor.Instance.SetValue(modInfo.REG_ROOT & "\\" & modInfo.REG_SEC_SETTINGS, "LocAdressEval.Width", Width.ToString)
    End Sub

    Private Sub dlgEvalAddress_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

    ''' <summary>
    ''' Looks tabs up by key and replaces their captions with localized text from the dialog's
    ''' resource set.
    ''' </summary>
    Private Sub dlgEvalAddress_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        UltraTabControl1.Tabs("General").Text = m_oResMgr.GetString("TabGeneral")
        UltraTabControl1.Tabs("Mapping").Text = m_oResMgr.GetString("TabMapping")
        UltraTabControl1.Tabs("Test Results").Text = m_oResMgr.GetString("TabTestResults")
    End Sub

    Public Sub SaveChanges() Implements ILocatorDialog.SaveChanges
    End Sub

    ''' <summary>
    ''' Each call clears the test view and drops the previous XDoc. The test tab is offered only
    ''' when the node exists and has an "XDoc" representation; otherwise testing is disabled.
    ''' </summary>
    Public Sub SetDocNode(ByVal oDocNode As CscDocNode, ByVal bTextEditable As Boolean) _
        Implements ILocatorDialog.SetDocNode

        MyXDoc = Nothing
        mDocNode = oDocNode
        CtlLocatorTest1.Clear(MyLocDef)

        If Not mDocNode Is Nothing Then
            Dim oXDocNode As CscXDocNode = mDocNode.GetRepresentation("XDoc")

            If Not oXDocNode Is Nothing Then
                MyXDoc = oXDocNode.XDoc
                EnableTestResults(True)
            Else
                EnableTestResults(False)
            End If
        Else
            EnableTestResults(False)
        End If
    End Sub

    ''' <summary>
    ''' Order matters: the controls are filled while mDuringLoad is still True, so their change
    ''' handlers ignore the values, and only then is the flag cleared and the form shown.
    ''' </summary>
    Public Sub Start( _
        ByVal oProj As CscProject, _
        ByVal oClass As CscClass, _
        ByVal s As List(Of String), _
        ByVal oLocDef As CscLocatorDef, _
        ByVal oDocView As IDocumentViewer, _
        ByVal extTrainingSet As IDocumentSetReadOnly) _
        Implements ILocatorDialog.Start

        mClass = oClass
        MyLocDef = oLocDef
        TestButtons1.SetSupportInputLocator(False)
        TestButtons1.Init(oLocDef.Name)
        Me.Text = LocatorExt.PropertyDlgCaption(oLocDef.LocatorMethod.DisplayName, oLocDef.Name)
        Me.Icon = System.Drawing.Icon.FromHandle(oLocDef.LocatorMethod.DisplayIcon(True))

        ' When no value is stored yet, the default is the current size, so the designer size is
        ' kept; the returned strings are converted to Integer on assignment.
        Dim iRegValueHeight As Integer = RegistryAccessor.Instance.GetValue(modInfo.REG_ROOT & "\\" & modInfo.REG_SEC_SETTINGS, "LocAdressEval.Height", Me.Height.ToString)
        Dim iRegValueWidth As Integer = RegistryAccessor.Instance.GetValue(modInfo.REG_ROOT & "\\" & modInfo.REG_SEC_SETTINGS, "LocAdressEval.Width", Me.Width.ToString)

        If Me.Height <> iRegValueHeight Then
            Me.Height = iRegValueHeight
        End If
        If Me.Width <> iRegValueWidth Then
            Me.Width = iRegValueWidth
        End If

        mDocView = oDocView
        m_oAddressEval = oLocDef.LocatorMethod

        ' Fractions become percent for display, e.g. 0.85 gives trackbar 85 and text "85".
        tbMinConfOtherText.Value = m_oAddressEval.MinimumThresholdForOtherTextField * 100
        txtMinConfOtherText.Text = (m_oAddressEval.MinimumThresholdForOtherTextField * 100).ToString

        tbMinConfNumeric.Value = m_oAddressEval.MinimumThresholdForNumericField * 100
        txtMinConfNumeric.Text = (m_oAddressEval.MinimumThresholdForNumericField * 100).ToString

        CtrlEvaluatorDatabase11.Intialize(m_oAddressEval)
        CtrlMappingGrid2.Init(oProj, oClass, s, oLocDef)

        ' A stored name whose file is missing shows the error icon, disables the mapping grid and
        ' shows the warning. An existing file is detected with bMustReimport False, so just
        ' opening the dialog does not queue an import. An empty name skips both branches.
        txtImportFile.Text = m_oAddressEval.DatabaseName
        If Len(txtImportFile.Text) > 0 Then
            If System.IO.File.Exists(txtImportFile.Text) = False Then
                Call SetImportError(True)
                CtrlMappingGrid2.Enabled = False
                lblMappingWarning.Visible = True
            Else
                Call SetImportError(False)
                InternalDetectFields(False)
            End If
        End If

        CtlLocatorTest1.Clear(oLocDef)

        mDuringLoad = False
        Me.Show()
    End Sub

    ''' <summary>
    ''' When testing is disabled while the test tab is selected, the database tab is selected first,
    ''' so the hidden tab is not left active.
    ''' </summary>
    Private Sub EnableTestResults(ByVal bFlag As Boolean)
        TestButtons1.EnableTest(bFlag)

        If Not bFlag AndAlso UltraTabControl1.SelectedTab Is UltraTabControl1.Tabs(TAB_TEST) Then
            UltraTabControl1.Tabs(TAB_DATABASE).Selected = True
        End If

        UltraTabControl1.Tabs(TAB_TEST).Visible = bFlag
    End Sub

    Private Sub btnTest_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Fills the preview table from the import file. It optionally reads one caption line, then at
    ''' most 20 further lines, skipping empty ones but still counting them. Each line is split on
    ''' the delimiter from the database control. If the file cannot be opened, or any other error
    ''' occurs, it returns with whatever rows were already added; the reader is closed in Finally.
    ''' </summary>
    Private Sub DisplayDatabaseHeader()
        Dim nCnt As Integer
        Dim sBuffer As String
        Dim nFields As Integer
        Dim nCount As Integer
        Dim obj() As String
        Dim oRows As System.Data.DataRowCollection
        Dim oTextReader As CscTextReader
        Dim oRecFilter As CscRecordFilter

        ' Read before the empty-name check, so mDatabaseDataSource must already hold table "T";
        ' only InternalDetectFields calls this, right after building it.
        oRows = mDatabaseDataSource.Tables("T").Rows

        If Len(txtImportFile.Text) = 0 Then
            Exit Sub
        End If

        Try
            oTextReader = New CscTextReaderClass
            oRecFilter = New CscRecordFilterClass

            oTextReader.ConvertToLower = False

            Try
                oTextReader.Open(txtImportFile.Text)
            Catch ex As Exception
                Me.Cursor = System.Windows.Forms.Cursors.Default
                oTextReader = Nothing
                Exit Sub
            End Try

            oRecFilter.ConvertToLower = False
            oRecFilter.KeepEmptyFields = True
            oRecFilter.RemoveChars = ""
            oRecFilter.DelimiterChars = CtrlEvaluatorDatabase11.txtFieldDelimiter.Text

            ' The caption line sets both the column captions shown in the grid and the names
            ' handed to the mapping grid, by position.
            If CtrlEvaluatorDatabase11.chkFirstLineHasCaption.Checked Then
                sBuffer = oTextReader.ReadNextLine

                If Len(sBuffer) > 0 Then
                    obj = oRecFilter.SplitLine(sBuffer)
                    With mDatabaseDataSource.Tables("T").Columns
                        For iFieldIndex As Integer = 0 To obj.GetLength(0) - 1
                            .Item(iFieldIndex).Caption = obj(iFieldIndex)
                            strFieldNames(iFieldIndex) = obj(iFieldIndex)
                        Next
                    End With
                End If
            End If

            For nCnt = 0 To 19
                sBuffer = oTextReader.ReadNextLine

                If Len(sBuffer) > 0 Then
                    obj = oRecFilter.SplitLine(sBuffer)
                    nFields = obj.GetLength(0)

                    ' Extra fields are cut to the grid's column count, e.g. with 3 columns the
                    ' line "a;b;c;d" becomes the row a, b, c.
                    If DatabaseUltraGrid1.DisplayLayout.Bands(0).Columns.Count < nFields Then
                        nFields = DatabaseUltraGrid1.DisplayLayout.Bands(0).Columns.Count
                    End If

                    Dim obj2(nFields - 1) As String

                    For nCount = 0 To nFields - 1
                        obj2(nCount) = obj(nCount)
                    Next

                    oRows.Add(obj2)
                End If
            Next
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
        Finally
            If Not oTextReader Is Nothing Then
                oTextReader.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing when no file is named. It asks CscDatabase for the field count under the
    ''' current delimiter and caption setting. It then builds one read-only String column per field,
    ''' named "Field 0", "Field 1" and so on, while the mapping names use "Field0", "Field1" without
    ''' the space. Errors are shown in the error dialog, and in that case the mapping grid is not
    ''' re-enabled.
    ''' </summary>
    Private Sub InternalDetectFields(ByVal bMustReimport As Boolean)
        If txtImportFile.Text = "" Then
            Exit Sub
        End If
        Dim iFields As Integer
        Dim oDatabase As CscDatabase

        Try
            oDatabase = New CscDatabase
            oDatabase.Name = "InternalAddressEvalDatabase"
            oDatabase.DatabaseType = CscDatabaseType.cscUseTextFile
            oDatabase.ImportFilename = txtImportFile.Text
            oDatabase.FirstLineIsCaption = CtrlEvaluatorDatabase11.chkFirstLineHasCaption.Checked

            iFields = oDatabase.DetectFieldCount(CtrlEvaluatorDatabase11.txtFieldDelimiter.Text)

            ' A fresh DataSet each time, so columns from a previous file or delimiter do not
            ' remain.
            mDatabaseDataSource = New DataSet()
            mDatabaseDataSource.Tables.Add("T")

            Dim oTable As DataColumnCollection

            oTable = mDatabaseDataSource.Tables("T").Columns
            ReDim strFieldNames(iFields - 1)

            Dim nCnt As Integer
            For nCnt = 0 To iFields - 1
                strFieldNames(nCnt) = "Field" & nCnt.ToString
                oTable.Add("Field " & nCnt.ToString, GetType(String), "").ReadOnly = True
            Next

            ' Both grids share the same DataSet; cells are set to NoEdit after binding, because
            ' the band columns exist only once the data source is assigned.
            DatabaseUltraGrid1.DataSource = mDatabaseDataSource
            DatabaseUltraGrid.DataSource = mDatabaseDataSource

            For nCnt = 0 To iFields - 1
                DatabaseUltraGrid1.DisplayLayout.Bands(0).Columns(nCnt).CellActivation = Activation.NoEdit
                DatabaseUltraGrid1.DisplayLayout.Bands(0).Columns(nCnt).CellActivation = Activation.NoEdit
                DatabaseUltraGrid.DisplayLayout.Bands(0).Columns(nCnt).CellActivation = Activation.NoEdit
                DatabaseUltraGrid.DisplayLayout.Bands(0).Columns(nCnt).CellActivation = Activation.NoEdit
            Next

            DisplayDatabaseHeader()
            CtrlMappingGrid2.RefreshGrid(strFieldNames)
            ' ORed, so a call with False never clears an import already queued by an earlier
            ' change.
            m_bImportDatabase = m_bImportDatabase Or bMustReimport
            CtrlMappingGrid2.Enabled = True
            lblMappingWarning.Visible = False

        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            dlgErrorMessage.ShowErrorEx(ex, Me, AppTitle, "")
        End Try
    End Sub

    ''' <summary>
    ''' Takes the extension after the last dot of the current path, lowercased, to preselect the
    ''' filter: "C:\data\zip.CSV" gives "csv" and index 2. Paths whose last dot is at position 0 or
    ''' absent count as "txt", and other extensions keep the dialog's previous index.
    ''' </summary>
    Private Sub btnSelImportFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelImportFile.Click
        Dim strExt As String
        Dim lPos As Integer

        lPos = txtImportFile.Text.LastIndexOf(".")
        If lPos > 0 Then
            strExt = LCase(txtImportFile.Text.Substring(lPos + 1))
        Else
            strExt = "txt"
        End If

        With OpenFileDialog1
            Dim result As DialogResult

            .CheckFileExists = True
            .FileName = txtImportFile.Text
            .Filter = m_oResMgr.GetString("FileFilter")

            If strExt = "txt" Then
                .FilterIndex = 1
            ElseIf strExt = "csv" Then
                .FilterIndex = 2
            End If

            result = .ShowDialog(Me)

            ' Only a different file is taken. It records whether this is the first file, clears
            ' the error icon and detects fields with reimport queued.
            If result <> DialogResult.Cancel Then
                If (txtImportFile.Text <> .FileName) Then
                    If txtImportFile.Text = String.Empty Then
                        m_bFirstImport = True
                    Else
                        m_bFirstImport = False
                    End If

                    txtImportFile.Text = .FileName
                    SetImportError(False)
                    InternalDetectFields(True)
                    RaiseEvent Modified()
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' With an error, the text box is narrowed by the icon width so the error icon fits before the
    ''' browse button; both branches keep a 6-pixel gap.
    ''' </summary>
    Private Sub SetImportError(ByVal b As Boolean)
        If b Then
            txtImportFile.Width = btnSelImportFile.Left - txtImportFile.Left - ep1.Icon.Width - 6
            ep1.SetError(txtImportFile, m_oResMgr.GetString("Import file not found"))
        Else
            txtImportFile.Width = btnSelImportFile.Left - txtImportFile.Left - 6
            ep1.SetError(txtImportFile, "")
        End If
    End Sub

    Private Sub UltraTabControl1_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles UltraTabControl1.SelectedTabChanged
        Dim oTab As Infragistics.Win.UltraWinTabControl.UltraTab

        oTab = UltraTabControl1.SelectedTab
    End Sub

    ''' <summary>
    ''' Raised by the database control for a field re-detection; the new field layout queues a
    ''' reimport.
    ''' </summary>
    Private Sub CtrlEvaluatorDatabase11_DetectFields() Handles CtrlEvaluatorDatabase11.DetectFields
        Call InternalDetectFields(True)
        RaiseEvent Modified()
    End Sub

    Private Sub CtrlMappingGrid2_Changed() Handles CtrlMappingGrid2.Changed
        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' A database change in the mapping grid queues a reimport without re-detecting fields.
    ''' </summary>
    Private Sub CtrlMappingGrid2_DatabaseChanged() Handles CtrlMappingGrid2.DatabaseChanged
        m_bImportDatabase = True
        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' With an import pending, a Yes/No/Cancel prompt is shown unless this is the first import,
    ''' which counts as Yes. Cancel keeps the dialog open. On Yes, a False result from Save(True)
    ''' shows the "NoZipCity" message and keeps the dialog open. Otherwise it stores the file name,
    ''' saves the database control, runs the import and assigns the evaluator back. No exits without
    ''' saving the mapping or clearing the flag.
    ''' </summary>
    Private Sub dlgEvalAddress_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If m_bImportDatabase = True Then
            Dim oResult As DialogResult

            If m_bFirstImport = False Then
                oResult = MessageBox.Show(m_oResMgr.GetString("ImportAgain"), AppTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            Else
                oResult = DialogResult.Yes
            End If

            If oResult = DialogResult.Cancel Then
                e.Cancel = True
                Exit Sub
            ElseIf oResult = DialogResult.Yes Then
                If CtrlMappingGrid2.Save(True) = False Then
                    MessageBox.Show(m_oResMgr.GetString("NoZipCity"), AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    e.Cancel = True
                    Exit Sub
                Else
                    m_oAddressEval.DatabaseName = txtImportFile.Text
                    CtrlEvaluatorDatabase11.Save()
                    Dim dlgImportDB As New dlgImportDatabase

                    dlgImportDB.StartDatabaseImport(Me, m_oAddressEval)
                    MyLocDef.AssignLocatorMethod(m_oAddressEval)
                End If
            ElseIf oResult = DialogResult.No Then
                Exit Sub
            End If
        Else
            ' With no import pending, the mapping is still saved, with False.
            CtrlMappingGrid2.Save(False)
        End If

        m_bImportDatabase = False
    End Sub

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        InternalShowHelp()
    End Sub

    ''' <summary>
    ''' Picks the help context from the selected tab's index; other indices raise no event.
    ''' </summary>
    Private Sub InternalShowHelp()
        Dim iCurrentTab As Integer = UltraTabControl1.SelectedTab.Index
        Select Case iCurrentTab
            Case 0
                RaiseEvent ShowHelp(HELP_CONTEXT_ID_DATABASE)
            Case 1
                RaiseEvent ShowHelp(HELP_CONTEXT_ID_MAP)
            Case 2
                RaiseEvent ShowHelp(1002)
        End Select
    End Sub

    Private Sub txtMinConfOtherText_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMinConfOtherText.TextChanged
        If Not mDuringLoad Then
            Try
                Dim iValue As Double
                Dim bErrorFlag As Boolean = True
                iValue = Convert.ToDouble(txtMinConfOtherText.Text)
                If iValue < 0 Or iValue > 100 Then
                    bErrorFlag = False
                    ErrorProvider1.SetError(txtMinConfOtherText, m_oResMgr.GetString("InvalidConfidence"))
                End If
                If bErrorFlag Then
                    ErrorProvider1.SetError(txtMinConfOtherText, "")
                    tbMinConfOtherText.Value = Convert.ToInt32(iValue)
                    Dim dblNewValue As Double = txtMinConfOtherText.Text / 100

                    m_oAddressEval.MinimumThresholdForOtherTextField = dblNewValue
                    RaiseEvent Modified()
                End If
            Catch ex As Exception
                ErrorProvider1.SetError(txtMinConfOtherText, m_oResMgr.GetString("InvalidConfidence"))
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same checks and conversion as the other-text threshold, applied to the numeric-field
    ''' threshold and its own trackbar and error.
    ''' </summary>
    Private Sub txtMinConfNumeric_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMinConfNumeric.TextChanged
        If Not mDuringLoad Then
            Try
                Dim iValue As Double
                Dim bErrorFlag As Boolean = True
                iValue = Convert.ToDouble(txtMinConfNumeric.Text)
                If iValue < 0 Or iValue > 100 Then
                    bErrorFlag = False
                    ErrorProvider1.SetError(txtMinConfNumeric, m_oResMgr.GetString("InvalidConfidence"))
                End If
                If bErrorFlag Then
                    ErrorProvider1.SetError(txtMinConfNumeric, "")
                    tbMinConfNumeric.Value = Convert.ToInt32(iValue)
                    Dim dblNewValue As Double = txtMinConfNumeric.Text / 100

                    m_oAddressEval.MinimumThresholdForNumericField = dblNewValue
                    RaiseEvent Modified()
                End If
            Catch ex As Exception
                ErrorProvider1.SetError(txtMinConfNumeric, m_oResMgr.GetString("InvalidConfidence"))
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Writing the text first re-enters the text handler, which stores the same value and raises
    ''' Modified a second time. Here 60 becomes 0.6.
    ''' </summary>
    Private Sub tbMinConfNumeric_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbMinConfNumeric.Scroll
        If Not mDuringLoad Then
            Dim dblNewValue As Double
            txtMinConfNumeric.Text = tbMinConfNumeric.Value.ToString
            dblNewValue = tbMinConfNumeric.Value / 100
            m_oAddressEval.MinimumThresholdForNumericField = dblNewValue
            ErrorProvider1.SetError(txtMinConfNumeric, "")
            RaiseEvent Modified()
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the numeric trackbar for the other-text threshold, with the same double Modified
    ''' through the text handler.
    ''' </summary>
    Private Sub tbMinConfOtherText_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbMinConfOtherText.Scroll
        If Not mDuringLoad Then
            Dim dblNewValue As Double
            txtMinConfOtherText.Text = tbMinConfOtherText.Value.ToString
            dblNewValue = tbMinConfOtherText.Value / 100
            m_oAddressEval.MinimumThresholdForOtherTextField = dblNewValue
            ErrorProvider1.SetError(txtMinConfOtherText, "")
            RaiseEvent Modified()
        End If
    End Sub

    ''' <summary>
    ''' Closing raises the Closing handler, so any pending import is resolved there.
    ''' </summary>
    Private Sub TestButtons1_CloseClicked() Handles TestButtons1.CloseClicked
        Me.Close()
    End Sub

    Private Sub TestButtons1_HelpClicked() Handles TestButtons1.HelpClicked
        InternalShowHelp()
    End Sub

    ''' <summary>
    ''' Runs only with a document loaded. A pending import gets an OK/Cancel prompt, with no option
    ''' to skip. It then follows the same save and import steps as closing, except that DatabaseName
    ''' is set before the mapping is saved. Afterwards it locates with this definition's index,
    ''' highlights all alternatives and shows them on the test tab. Errors go to the error dialog,
    ''' and Finally restores the cursor.
    ''' </summary>
    Private Sub TestButtons1_TestClicked(ByVal eMode As ILocatorDialog.eTestExecutionMode) Handles TestButtons1.TestClicked
        If Not MyXDoc Is Nothing Then
            Try
                If m_bImportDatabase = True Then
                    If MessageBox.Show(m_oResMgr.GetString("ImportAgain"), AppTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.Cancel Then
                        Exit Sub
                    End If
                    m_oAddressEval.DatabaseName = txtImportFile.Text
                    If CtrlMappingGrid2.Save(True) = False Then
                        MessageBox.Show(m_oResMgr.GetString("NoZipCity"), AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    Else
                        CtrlEvaluatorDatabase11.Save()
                        Dim dlgImportDB As New dlgImportDatabase
                        dlgImportDB.StartDatabaseImport(Me, m_oAddressEval)
                        MyLocDef.AssignLocatorMethod(m_oAddressEval)
                    End If
                Else
                    CtrlMappingGrid2.Save(False)
                End If
                ' Cleared before Locate, so the import is not requested again even if locating
                ' fails.
                m_bImportDatabase = False
                Me.Cursor = Cursors.WaitCursor
                mClass.Locate(MyXDoc, MyLocDef.Index)
                mDocView.HighlightMode = eHighlightMode.ehlMarkAllAlternatives
                CtlLocatorTest1.DisplayAlternatives(mDocView, MyLocDef, MyXDoc.Locators.ItemByIndex(MyLocDef.Index))
                UltraTabControl1.SelectedTab = UltraTabControl1.Tabs(TAB_TEST)
            Catch ex As Exception
                Me.Cursor = Cursors.Default
                dlgErrorMessage.ShowErrorEx(ex, Me, AppTitle, "")
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

End Class
