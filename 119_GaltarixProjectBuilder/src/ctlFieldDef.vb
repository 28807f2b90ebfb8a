Option Strict Off
Option Explicit On

Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.AxStat
Imports Galtarix.Locator

Partial Public Class ctlFieldDef
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls' events, so assigning a new instance
    ''' to a field moves those handlers to that instance.
    ''' </summary>
    Friend WithEvents lblHeader As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents PanelMain As System.Windows.Forms.Panel
    Friend WithEvents _PanelMain_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _PanelMain_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _PanelMain_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents utmFieldDefs As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents PanelFieldDefs As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents _PanelFieldDefs_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _PanelFieldDefs_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _PanelFieldDefs_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _PanelFieldDefs_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents panelLocator As System.Windows.Forms.Panel
    Friend WithEvents utmLocators As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _panelLocator_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _panelLocator_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _panelLocator_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _panelLocator_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents FieldImageList As System.Windows.Forms.ImageList
    Friend WithEvents FieldLocImageList As System.Windows.Forms.ImageList
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents PanelFieldGrid As System.Windows.Forms.Panel
    Friend WithEvents panelFieldInfo As System.Windows.Forms.Panel
    Friend WithEvents PanelLocatorGrid As System.Windows.Forms.Panel
    Friend WithEvents PanelLocatorInfo As System.Windows.Forms.Panel
    Friend WithEvents LocatorGrid As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents lblLocatorInfo As System.Windows.Forms.LinkLabel
    Friend WithEvents lblFieldInfo As System.Windows.Forms.LinkLabel
    Friend WithEvents ImageList As System.Windows.Forms.ImageList
    Friend WithEvents FieldGrid As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents cmbLocators As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents m_ILocatorDlg As ILocatorDialog
    ''' <summary>The class's extraction training set that the open locator dialog got; Nothing where it got none.</summary>
    Private m_oExtractionTrainingSet As Galtarix.Transformation.DocumentSet

#Region "Class Variables..."
    Dim m_oProject As CscProject
    Dim m_oClass As CscClass

    Dim m_oViewer As frmDocView
    Dim m_oDocNode As CscDocNode
    Dim m_XDocFilename As String
    Dim m_oXDoc As CscXDocument
    Dim m_oExMethReg As CscExtractionMethodRegistry

    Dim m_nPaintCount As Integer = 0
    ''' <summary>
    ''' Starts at -1, which no grid row index can be, so the initial state refers to no locator.
    ''' </summary>
    Dim m_CurrentLocator As Integer = -1
    Dim m_ForbiddenChars As String = ". "
    Dim m_bLocatorCellListIsOpen As Boolean = False
    Dim m_bFieldCellListIsOpen As Boolean = False
    Dim m_bAutomaticUpdate As Boolean = False
    Dim CurrentlyOpenLocDlg As String = ""
    Dim m_MethodNameMapping As clsNameMapping
    Dim m_FieldToolbarClicked As Boolean = False
    Dim m_LocatorToolbarClicked As Boolean = False
    Dim m_LocatorPropertiesHasFocus As Boolean = False
    Dim m_FieldPropertiesOpen As Boolean = False

    Private Const INTERNAL_SCRIPT_NAME As String = "<Script>"

    Dim m_bDragging As Boolean = False
    Dim m_FieldGridColumnHeader As Infragistics.Win.UltraWinGrid.ColumnHeader = Nothing
    Dim m_LocatorGridColumnHeader As Infragistics.Win.UltraWinGrid.ColumnHeader = Nothing

#End Region

    ''' <summary>
    ''' InitializeComponent must run first because it creates the header label and both grids; the
    ''' refresh calls below would otherwise get Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        modColorLabel.RefreshUltraLabel(lblHeader)
        modColorLabel.RefreshUltraWinGrid(FieldGrid)
        modColorLabel.RefreshUltraWinGrid(LocatorGrid)
    End Sub

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose, not from a finalizer. The
        ' field can be Nothing when the designer added no components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base class cleanup runs on both paths, so the control's handle and child controls
        ' are released even when there is nothing of our own to dispose.
        MyBase.Dispose(disposing)
    End Sub

#Region "Project, class and document"

    ''' <summary>The project whose classes the control shows; the grids are emptied.</summary>
    Public Sub SetProject(ByVal oProject As CscProject)
        m_oProject = oProject
        m_oExMethReg = New CscExtractionMethodRegistry
        m_MethodNameMapping = New clsNameMapping
        For i As Integer = 0 To m_oExMethReg.Count - 1
            m_MethodNameMapping.AddItem(m_oExMethReg.get_Name(i), m_oExMethReg.get_DisplayName(i))
        Next
        SetClass(Nothing)
    End Sub

    ''' <summary>Shows the fields and locators of a class (none for Nothing).</summary>
    Public Sub SetClass(ByVal oClass As CscClass)
        HideCurrentPropDlg()
        m_oClass = oClass
        m_CurrentLocator = -1
        FillGrids()
    End Sub

    ''' <summary>The viewer that a locator dialog shows its document in.</summary>
    Public Sub SetViewer(ByVal oViewer As frmDocView)
        m_oViewer = oViewer
    End Sub

    ''' <summary>The document a locator dialog tests on, and the file of its XDoc; an open dialog gets it too.</summary>
    Public Sub SetDocnode(ByVal oDocNode As CscDocNode, ByVal XDocFilename As String)
        m_oDocNode = oDocNode
        m_XDocFilename = XDocFilename
        If m_ILocatorDlg IsNot Nothing Then m_ILocatorDlg.SetDocNode(oDocNode, True)
    End Sub

    ''' <summary>Empties the grids and forgets the class.</summary>
    Public Sub Clear()
        SetClass(Nothing)
    End Sub

    ''' <summary>Ends the edits of the grids and of an open locator dialog, so that they are in the project.</summary>
    Public Sub SaveChanges()
        FieldGrid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode)
        LocatorGrid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode)
        If m_ILocatorDlg IsNot Nothing Then m_ILocatorDlg.SaveChanges()
    End Sub

    ''' <summary>Whether the open locator dialog has the focus.</summary>
    Public ReadOnly Property LocatorPropertiesHasFocus() As Boolean
        Get
            Return m_LocatorPropertiesHasFocus
        End Get
    End Property

    ''' <summary>Closes the open locator dialog (its changes are kept).</summary>
    Public Sub HideCurrentPropDlg()
        If m_ILocatorDlg Is Nothing Then Exit Sub
        m_ILocatorDlg.SaveChanges()
        Dim oDialog As Form = m_oLocatorPropDlg
        If oDialog IsNot Nothing Then
            oDialog.Close()
            oDialog.Dispose()
        End If
        m_oLocatorPropDlg = Nothing
        m_ILocatorDlg = Nothing
        CurrentlyOpenLocDlg = ""
        m_LocatorPropertiesHasFocus = False
    End Sub

    ''' <summary>Shows the help of the open locator dialog (F1 while it has the focus).</summary>
    Public Sub DisplayLocatorPropHelp()
        If m_oLocatorPropDlg IsNot Nothing Then
            Dim e As New HelpEventArgs(Control.MousePosition)
            m_oLocatorPropDlg.GetType().GetMethod("OnHelpRequested", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(m_oLocatorPropDlg, New Object() {e})
        End If
    End Sub

    Private Sub FillGrids()
        udsFields.Rows.Clear()
        udsLocators.Rows.Clear()
        If m_oClass Is Nothing Then Exit Sub
        For i As Integer = 0 To m_oClass.Fields.Count - 1
            Dim oField As CscFieldDef = m_oClass.Fields.Item(i)
            udsFields.Rows.Add(New Object() {oField.Name, DefinitionClassName(oField.Derived), LocatorText(oField)})
        Next
        For i As Integer = 0 To m_oClass.Locators.Count - 1
            Dim oLoc As CscLocatorDef = m_oClass.Locators.Item(i)
            udsLocators.Rows.Add(New Object() {oLoc.Name, MethodDisplayName(oLoc), DefinitionClassName(oLoc.Derived), ""})
        Next
    End Sub

    ''' <summary>The class a field or locator is defined in: this one, or (derived) a class above it.</summary>
    Private Function DefinitionClassName(ByVal bDerived As Boolean) As String
        If bDerived AndAlso m_oClass.ParentClass IsNot Nothing Then Return m_oClass.ParentClass.Name
        Return m_oClass.Name
    End Function

    ''' <summary>What the method cell shows for a locator: its method, the script, inherited or none.</summary>
    Private Function MethodDisplayName(ByVal oLoc As CscLocatorDef) As String
        If oLoc.LocatorMethod IsNot Nothing Then
            Dim sName As String = oLoc.LocatorMethod.Name
            Dim sDisplay As String = sName
            If m_oExMethReg IsNot Nothing AndAlso m_oExMethReg.ItemExists(sName) Then sDisplay = m_oExMethReg.get_DisplayName(m_oExMethReg.get_ItemIndex(sName))
            If String.IsNullOrEmpty(sDisplay) Then sDisplay = sName
            If m_MethodNameMapping.GetInternalNameByDisplayName(sDisplay) = "" Then m_MethodNameMapping.AddItem(sName, sDisplay)
            Return sDisplay
        End If
        If oLoc.FireScriptEvent Then Return ctlFieldDef_lng.LocScript
        If oLoc.Derived Then Return ctlFieldDef_lng.Inherited
        Return ctlFieldDef_lng.None
    End Function

    ''' <summary>Shows a locator's row again after its method changed.</summary>
    Private Sub UpdateLocator(ByVal nIndex As Integer)
        If m_oClass Is Nothing OrElse nIndex < 0 OrElse nIndex >= udsLocators.Rows.Count Then Exit Sub
        udsLocators.Rows(nIndex).SetCellValue(1, MethodDisplayName(m_oClass.Locators.Item(nIndex)))
    End Sub

    ''' <summary>Whether the locator of the row is one that the class takes over from the project (a class above it).</summary>
    Private Function IsDerivedProjectLocator(ByVal oClass As CscClass, ByVal nIndex As Integer) As Boolean
        Return oClass.Locators.Item(nIndex).Derived
    End Function

    ''' <summary>The internal name of a locator method from the name the method cell shows.</summary>
    Private Function GetExtractionNameFromDisplayName(ByVal sDisplayName As String) As String
        Dim sName As String = m_MethodNameMapping.GetInternalNameByDisplayName(sDisplayName)
        Return If(String.IsNullOrEmpty(sName), sDisplayName, sName)
    End Function

    ''' <summary>
    ''' Fills the drop-down of the method cell: none, the script, inherited (for a locator the class takes over)
    ''' and the methods of the registry and the locator's own method; sSelect, where given, is chosen.
    ''' </summary>
    Private Sub FillLocatorMethodCombo(ByVal oLoc As CscLocatorDef, ByVal sSelect As String)
        Dim oList As New Infragistics.Win.ValueList
        oList.ValueListItems.Add(ctlFieldDef_lng.None)
        oList.ValueListItems.Add(ctlFieldDef_lng.LocScript)
        If oLoc.Derived Then oList.ValueListItems.Add(ctlFieldDef_lng.Inherited)
        If oLoc.LocatorMethod IsNot Nothing Then MethodDisplayName(oLoc)
        For Each sDisplayName As String In Split(m_MethodNameMapping.GetComboString("|"), "|")
            If sDisplayName <> "" Then oList.ValueListItems.Add(sDisplayName)
        Next
        LocatorGrid.DisplayLayout.Bands(0).Columns(1).ValueList = oList
        If Len(sSelect) > 0 AndAlso LocatorGrid.ActiveRow IsNot Nothing Then LocatorGrid.ActiveRow.Cells(1).Value = sSelect
    End Sub

    ''' <summary>Fills the drop-down of a field's locator cell with the class's locators and their subfields.</summary>
    Private Sub GetLocatorList(ByVal oField As CscFieldDef)
        Dim oList As New Infragistics.Win.ValueList
        oList.ValueListItems.Add("")
        For i As Integer = 0 To m_oClass.Locators.Count - 1
            Dim oLoc As CscLocatorDef = m_oClass.Locators.Item(i)
            oList.ValueListItems.Add(oLoc.Name)
            For j As Integer = 0 To oLoc.SubFieldCount - 1
                oList.ValueListItems.Add(oLoc.Name & "." & oLoc.SubFieldName(j))
            Next
        Next
        FieldGrid.DisplayLayout.Bands(0).Columns(2).ValueList = oList
    End Sub

    ''' <summary>What a field's locator cell shows: its locator, or "Locator.SubField" where it takes a subfield.</summary>
    Private Function LocatorText(ByVal oField As CscFieldDef) As String
        If String.IsNullOrEmpty(oField.LocatorSubField) Then Return oField.Locator
        Return oField.Locator & "." & oField.LocatorSubField
    End Function

    ''' <summary>Shows the type of the active field (simple, group or table) on the field type button.</summary>
    Private Sub SetFieldTypeMenuButton(ByVal eFieldType As CscExtractionFieldType)
        Dim sKey As String = "Simple field"
        If eFieldType = CscExtractionFieldType.CscExtractionFieldTypeTable Then sKey = "Table field"
        If utmFieldDefs.Tools.Exists(sKey) Then
            utmFieldDefs.Tools(sKey).SharedProps.Enabled = True
        End If
    End Sub

#End Region

#Region "Locator dialogs"

    ''' <summary>Opens the dialog of the locator of the active row of the locator grid.</summary>
    Private Sub DisplayLocatorPropDialog()
        If LocatorGrid.ActiveRow Is Nothing Then Exit Sub
        DisplayLocatorDialog(m_oClass.Locators.Item(LocatorGrid.ActiveRow.Index).Name)
    End Sub

    ''' <summary>
    ''' Opens the dialog of a locator of the class, chosen by the locator's type: the dialog "dlgLoc" and the type
    ''' in the locator's assembly (Galtarix.Locator.Format holds Galtarix.Locator.Format.dlgLocFormat), or in the
    ''' advanced locator's (Galtarix.Locator.AdvZone holds the zone locator's dlgLocZone), or in the locator
    ''' core (Galtarix.Locator holds the script locator's dlgLocScript). It is started on the class and the
    ''' locator and its events are handled here; a locator of a type without a dialog gives a message.
    ''' </summary>
    Public Sub DisplayLocatorDialog(ByVal sLocatorName As String)
        If m_oClass Is Nothing OrElse Not m_oClass.Locators.ItemExists(sLocatorName) Then Exit Sub
        Dim oLoc As CscLocatorDef = m_oClass.Locators.ItemByName(sLocatorName)
        Dim sType As String
        If oLoc.LocatorMethod IsNot Nothing Then
            sType = oLoc.LocatorMethod.Name
        ElseIf oLoc.FireScriptEvent Then
            sType = "Script"
        Else
            MessageBox.Show(ctlFieldDef_lng.CannotDisplayLocatorDialog, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        HideCurrentPropDlg()
        Dim oDialog As Object = CreateLocatorDialog(sType)
        m_ILocatorDlg = TryCast(oDialog, ILocatorDialog)
        If m_ILocatorDlg Is Nothing Then
            MessageBox.Show(String.Format(ctlFieldDef_lng.CreateInstanceFailed, sType), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        m_oLocatorPropDlg = TryCast(oDialog, Form)
        m_CurrentLocator = m_oClass.Locators.ItemByName(sLocatorName).Index
        CurrentlyOpenLocDlg = sLocatorName
        ' The locators that run before this one are the ones its pages offer as input.
        Dim oInputLocators As New List(Of String)
        For i As Integer = 0 To m_CurrentLocator - 1
            oInputLocators.Add(m_oClass.Locators.Item(i).Name)
        Next
        m_ILocatorDlg.Start(m_oProject, m_oClass, oInputLocators, oLoc, m_oViewer, ExtractionTrainingSet(oLoc))
        If m_oDocNode IsNot Nothing Then m_ILocatorDlg.SetDocNode(m_oDocNode, True)
        If m_oLocatorPropDlg IsNot Nothing Then m_oLocatorPropDlg.Show(ParentForm)
    End Sub

    ''' <summary>
    ''' The class's extraction training set as the dialog of a trainable locator reads it (its Knowledge base tab trains
    ''' on it), Nothing for another locator: a document set in a folder of its own, with a subset for the class's training
    ''' folder ("&lt;Default&gt;") and one for each of its training folders, as the Extraction Training list offers them,
    ''' that is not excluded, each holding the documents of that folder as confirmed documents of the class. The set and
    ''' its folder go when the dialog closes.
    ''' </summary>
    Private Function ExtractionTrainingSet(ByVal oLoc As CscLocatorDef) As Galtarix.Transformation.IDocumentSetReadOnly
        ReleaseExtractionTrainingSet()
        If Not TypeOf oLoc.LocatorMethod Is ICscTrainableExtractionMethod Then Return Nothing
        Dim sRoot As String = GetExtractionTrainingPath(m_oProject, m_oClass, "")
        Dim sDefault As String = dlgConflictResolution_lng._Default_
        Dim sFolder As String = IO.Path.Combine(IO.Path.GetTempPath(), "Galtarix.ExtractionTrainingSet-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(sFolder)
        m_oExtractionTrainingSet = New Galtarix.Transformation.DocumentSet()
        m_oExtractionTrainingSet.Create(Galtarix.Transformation.eDocumentSetType.SQLite, sFolder, New Galtarix.Transformation.ImportDocSettings(False, Galtarix.Transformation.ImportMode.Automatic), sDefault, False)
        Dim TrainingFolders As New List(Of String) From {sRoot}
        If IO.Directory.Exists(sRoot) Then TrainingFolders.AddRange(IO.Directory.GetDirectories(sRoot))
        For Each sTrainingFolder As String In TrainingFolders
            If Not IO.Directory.Exists(sTrainingFolder) OrElse Galtarix.ProjectExtension.IsTrainFolderExcluded(sTrainingFolder) Then Continue For
            Dim oSubSet As Galtarix.Transformation.Interfaces.IDocumentSubSet = If(sTrainingFolder = sRoot, m_oExtractionTrainingSet.GetDocumentSubSet(sDefault),
                m_oExtractionTrainingSet.CreateDocumentSubSet(IO.Path.GetFileName(sTrainingFolder)))
            For Each sFile As String In IO.Directory.GetFiles(sTrainingFolder, "*.xdc")
                Dim oXDoc As New CscXDocument()
                oXDoc.Load(sFile)
                oSubSet.AddReference(m_oExtractionTrainingSet.Add(oXDoc, m_oClass.Name, True))
            Next
        Next
        Return m_oExtractionTrainingSet
    End Function

    ''' <summary>Forgets the training set made for the last dialog and deletes its folder.</summary>
    Private Sub ReleaseExtractionTrainingSet()
        If m_oExtractionTrainingSet Is Nothing Then Exit Sub
        Dim sFolder As String = m_oExtractionTrainingSet.BaseDir
        m_oExtractionTrainingSet.Dispose()
        m_oExtractionTrainingSet = Nothing
        IO.Directory.Delete(sFolder, True)
    End Sub

    ''' <summary>
    ''' The dialog of a locator type, or Nothing where no assembly holds one. The type is the method's name less its
    ''' "Csc" and "Locator" (CscFormatLocator: Format), also without a plural s (Tables: Table); an evaluator's assembly
    ''' may name it "Eval" (CscDatabaseEvaluator: Galtarix.Locator.DatabaseEval). The dialog is the assembly's
    ''' dlgLoc(type), else its one locator dialog (dlgStdEval, dlgEvalDatabase, ...). The invoice locators' dialogs share
    ''' Galtarix.Locator.Invoice under names of their own (InvoiceDialogs).
    ''' </summary>
    Public Shared Function CreateLocatorDialog(ByVal sMethodName As String) As Object
        Dim sType As String = sMethodName
        If sType.StartsWith("Csc") Then sType = sType.Substring(3)
        If sType.EndsWith("Locator") Then sType = sType.Substring(0, sType.Length - 7)
        If sType.EndsWith("Loc") Then sType = sType.Substring(0, sType.Length - 3)
        Dim Candidates As New List(Of String())
        If InvoiceDialogs.ContainsKey(sMethodName) Then Candidates.Add(New String() {"Galtarix.Locator.Invoice", "Galtarix.Locator.Invoice." & InvoiceDialogs(sMethodName)})
        Dim Names As New List(Of String) From {sType}
        If sType.EndsWith("s") Then Names.Add(sType.Substring(0, sType.Length - 1))
        If sType.EndsWith("Evaluator") Then Names.Add(sType.Substring(0, sType.Length - 5))
        For Each sName As String In Names
            Candidates.Add(New String() {"Galtarix.Locator." & sName, "Galtarix.Locator." & sName & ".dlgLoc" & sName})
            Candidates.Add(New String() {"Galtarix.Locator.Adv" & sName, "Galtarix.Locator.Adv" & sName & ".dlgLoc" & sName})
            Candidates.Add(New String() {"Galtarix.Locator", "Galtarix.Locator.dlgLoc" & sName})
        Next
        For Each Candidate As String() In Candidates
            Dim oAssembly As System.Reflection.Assembly
            Try
                oAssembly = System.Reflection.Assembly.Load(Candidate(0))
            Catch ex As Exception
                Continue For
            End Try
            Dim oType As Type = oAssembly.GetType(Candidate(1))
            If oType Is Nothing AndAlso Candidate(0) <> "Galtarix.Locator" Then
                Dim Dialogs As Type() = oAssembly.GetTypes().Where(Function(t) t.IsPublic AndAlso Not t.IsAbstract AndAlso GetType(Form).IsAssignableFrom(t) AndAlso GetType(ILocatorDialog).IsAssignableFrom(t)).ToArray()
                If Dialogs.Length = 1 Then oType = Dialogs(0)
            End If
            If oType IsNot Nothing Then Return Activator.CreateInstance(oType)
        Next
        Return Nothing
    End Function

    ''' <summary>The invoice locators' methods and their dialogs in Galtarix.Locator.Invoice.</summary>
    Private Shared ReadOnly InvoiceDialogs As New Dictionary(Of String, String) From {
        {"CscGerAmountExtraction", "dlgLocInvoiceAmounts"}, {"CscGerDatesExtraction", "dlgLocInvoiceDates"},
        {"CscGerOrderExtraction", "dlgLocOrderDates"}, {"CscGeneralGroupLocator", "dlgGeneralGroupLoc"}}

    ''' <summary>The shown dialog closed by its own button: the pane forgets it, as HideCurrentPropDlg does.</summary>
    Private Sub m_oLocatorPropDlg_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles m_oLocatorPropDlg.FormClosed
        ReleaseExtractionTrainingSet()
        m_oLocatorPropDlg = Nothing
        m_ILocatorDlg = Nothing
        CurrentlyOpenLocDlg = ""
        m_LocatorPropertiesHasFocus = False
    End Sub

    Private Sub m_ILocatorDlg_DialogGotFocus() Handles m_ILocatorDlg.DialogGotFocus
        m_LocatorPropertiesHasFocus = True
    End Sub

    Private Sub m_ILocatorDlg_DialogLostFocus() Handles m_ILocatorDlg.DialogLostFocus
        m_LocatorPropertiesHasFocus = False
    End Sub

    Private Sub m_ILocatorDlg_Modified() Handles m_ILocatorDlg.Modified
        RaiseEvent Changed()
        UpdateLocator(m_CurrentLocator)
    End Sub

    Private Sub m_ILocatorDlg_ShowHelp(ByVal nTopicId As Integer) Handles m_ILocatorDlg.ShowHelp
        Galtarix.ProjectExtension.modMain.ShowHelp(nTopicId)
    End Sub

#End Region

End Class
