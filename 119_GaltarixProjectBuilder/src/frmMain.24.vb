Imports Infragistics.Win.UltraWinExplorerBar
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.InvoiceLoc
Imports Galtarix.Mailroom.Common
Imports Galtarix.Locator
Imports Galtarix.ProjectBuilder.FrmMainResources
Imports Galtarix.Shared
Imports Infragistics.Win.UltraWinToolbars
Imports Galtarix.Memphis.Viewer
Imports Galtarix.Memphis.TreeGrid
Imports Galtarix.ProjectExtension

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form
    Implements Galtarix.Locator.IApplicationWindow, Galtarix.ProjectExtension.IApplication, IDisable

#Region "Private properties"

    'so far all added classes from UltraExplorerBarItems have no class registration 
    'therefore we must not verify this fact otherwise the click its back, see bug 6223

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Classifies the node and, when a class is found, extracts it. Without a loaded project
    ''' nothing happens. Errors from classification or extraction are shown in a message box and not
    ''' rethrown.
    ''' </summary>
    Public Sub ProcessDocument(ByVal oDocNode As CscDocNode)

        If m_Project Is Nothing Then
            Exit Sub
        End If

        Dim oXDocNode As CscXDocNode = CType(oDocNode.GetRepresentation("XDoc"), CscXDocNode)
        ' A node without an XDoc representation is only classified. Extraction runs only for nodes
        ' that have one and whose class GetClass resolves.
        If oXDocNode Is Nothing Then
            m_Project.ClassifyNode(oDocNode, Nothing, False)
        Else
            Dim oXDoc As Galtarix.Cascade.XDoc.CscXDocument
            Dim bToolsEnabled As Boolean
            Dim lFolderAccessPermissions As UInteger

            oXDoc = oXDocNode.XDoc
            If oXDoc Is Nothing = False Then
            Dim rootFolder As CscXFolder = HelperFunctions.GetRootFolder(oXDoc)
            ' The current permissions are saved here and written back in the Finally block, so the
            ' 0 set below holds only while classification and extraction run. Without a root
            ' folder, the XDoc itself carries the setting.
            If rootFolder Is Nothing Then
                lFolderAccessPermissions = oXDoc.GetFolderAccessPermissions
                oXDoc.SetFolderAccessPermissions(0)
            Else
                lFolderAccessPermissions = rootFolder.GetFolderAccessPermissions
                rootFolder.SetFolderAccessPermissions(0)
            End If

                'disable control manager for classification progress bar 
                'in extraction designer mode (viewer)
                bToolsEnabled = utmMain.Enabled
                ' The toolbar stays disabled and its events ignored while ClassifyXDoc runs. The
                ' earlier state is restored right after classification and again after the Try
                ' block, so the exception path also ends with the toolbar restored.
                utmMain.Enabled = False
                m_bIgnoreToolEvents = True

                Try
                    m_Project.ClassifyXDoc(oXDoc)
                    utmMain.Enabled = bToolsEnabled
                    ' Tool events stay ignored afterwards only if the toolbar was already disabled
                    ' before this call.
                    m_bIgnoreToolEvents = Not bToolsEnabled

                    modMain.CopyClsResult(m_Project, oDocNode, oXDocNode)
                    Dim oClass As CscClass = GetClass(oDocNode)
                    If Not oClass Is Nothing Then
                        ExtractDocument(oDocNode, oClass)
                    End If
                Catch Exc As Exception
                    Dim cursorTemp As System.Windows.Forms.Cursor

                    ' The cursor is switched to the default so the message box does not appear
                    ' under a wait cursor; the previous cursor comes back afterwards.
                    cursorTemp = Cursor
                    Cursor = Cursors.Default
                    MessageBox.Show(frmMain_lng.WARNING_ProcessingFailedBecause & Exc.Message, m_IOEM.MsgBoxTitle)
                    Cursor = cursorTemp
                Finally
                    If rootFolder Is Nothing Then
                        oXDoc.SetFolderAccessPermissions(lFolderAccessPermissions)
                    Else
                        rootFolder.SetFolderAccessPermissions(lFolderAccessPermissions)
                    End If
                End Try

                utmMain.Enabled = bToolsEnabled
                m_bIgnoreToolEvents = Not bToolsEnabled

                'JUN 6, 2011 Validation crash fix
                'To free memory
                'since the document is classified and validated but not closed and click on next doc unload docuemnt
                'when delete all documents the original code would check Doc Node count zero and crash the MB
                oXDoc.CDoc.UnloadImages()

            End If

        End If
    End Sub

#End Region

#Region "Private Methods"
#Region "dlgEditDocument"

    ''' <summary>
    ''' The ownership is removed before Dispose. Setting the WithEvents field to Nothing also
    ''' detaches its handlers.
    ''' </summary>
    Private Sub UnloadDlgEditDocument()
        If m_oDlgEditDocument Is Nothing = False Then
            RemoveOwnedForm(m_oDlgEditDocument)
            m_oDlgEditDocument.Dispose()
            m_oDlgEditDocument = Nothing
        End If
    End Sub

    Private Sub m_oDlgEditDocument_OnDocumentDeleted(ByVal oDeletedDoc As Galtarix.Transformation.Interfaces.IDocument, ByRef bAllowPrevious As Boolean, ByRef bAllowNext As Boolean, ByRef oXDoc As Galtarix.Transformation.Interfaces.IDocument, ByVal EditMode As dlgEditDocument.EditMode, ByRef bCancel As Boolean) Handles m_oDlgEditDocument.OnDocumentDeleted
        'Deletion affects the Batch View and the FileList views (combined into one control CtlFileLists)
        'We don't need to update the Extraction Training file list, since the training set is not affected by a test doc deletion
        If CtlFileLists.DocNodeCount > 0 Then
            ' The lists are updated first, because the index and count read below must reflect the
            ' removal.
            CtlFileLists.OnUpdateAfterDeletion(CtlFileLists.DocNodeIndex)
        End If

        'Repeated (below) the relevant code related to bAllowPrevious, bAllowNext, oXDoc and EditMode 
        If CtlFileLists.DocNodeCount > 0 Then
            ' Example: with 3 nodes and index 2, the dialog gets Next disabled and Previous
            ' enabled. With a single node, both are disabled.
            bAllowNext = CtlFileLists.DocNodeIndex < CtlFileLists.DocNodeCount - 1
            bAllowPrevious = CtlFileLists.DocNodeIndex > 0
            Dim oDocNode As CscDocNode = CtlFileLists.DocNode
            If Not oDocNode Is Nothing Then
                Dim oXDocNode As CscXDocNode = CType(oDocNode.GetRepresentation("XDoc"), CscXDocNode)
                If Not oXDocNode Is Nothing Then
                    'Released old doc before creating a new one to save memory!
                    oXDocNode.UnloadDocument()
                    oXDoc = New XDocDocument(oXDocNode.XDoc)
                    EditMode = dlgEditDocument.EditMode.Modify
                End If
            End If
        Else 'The last doc was deleted...
            'Critical Bug 1109 on Post-Beta list; 
            bAllowNext = False
            bAllowPrevious = False
            ' The caller receives no document once the list is empty.
            oXDoc = Nothing
        End If

    End Sub
    Private Sub m_oDlgEditDocument_OnNextDocument(ByRef bAllowPrevious As Boolean, ByRef bAllowNext As Boolean, ByRef oXDoc As Galtarix.Transformation.Interfaces.IDocument, ByVal EditMode As dlgEditDocument.EditMode) Handles m_oDlgEditDocument.OnNextDocument
        ' The list position must move before the flags and the document are read, since all of
        ' them come from the new current node.
        CtlFileLists.UpdateListsAfterNextDocClicked()

        bAllowNext = CtlFileLists.DocNodeIndex < CtlFileLists.DocNodeCount - 1
        bAllowPrevious = CtlFileLists.DocNodeIndex > 0

        Dim oDocNode As CscDocNode = CtlFileLists.DocNode
        If oDocNode Is Nothing = False Then
            Dim oXDocNode As CscXDocNode = oDocNode.GetRepresentation("XDoc")

            If oXDocNode Is Nothing = False Then
                'Released old doc before creating a new one to save memory!
                oXDocNode.UnloadDocument()

                oXDoc = New XDocDocument(oXDocNode.XDoc)
                EditMode = dlgEditDocument.EditMode.Modify
            End If
        End If

    End Sub
    Private Sub m_oDlgEditDocument_OnShowAbout() Handles m_oDlgEditDocument.OnShowAbout
        m_IOEM.ShowAbout(Me)
    End Sub
    ''' <summary>The document editor saves the edited document: its XDoc is written to its file and no longer marked modified.</summary>
    Private Sub m_oDlgEditDocument_OnSaveEditedDocument(ByVal oSelectedClass As CscClass, ByVal oDocument As Galtarix.Transformation.Interfaces.IDocument) Handles m_oDlgEditDocument.OnSaveEditedDocument
        oDocument.XDocument.Save()
        oDocument.SetXDocModified(False)
    End Sub
    ''' <summary>The document editor asks for a field's options: the field definitions' dialog on that field.</summary>
    Private Sub m_oDlgEditDocument_OnDisplayFieldProperties(ByVal cscFieldDef As CscFieldDef) Handles m_oDlgEditDocument.OnDisplayFieldProperties
        If Not CtlFieldDef.DisplayFieldProperties(New CscFieldDef() {cscFieldDef}, m_oDlgEditDocument) Then Exit Sub
        ProjectModified()
        TrainingPropsChanged()
    End Sub
    Private Sub m_oDlgEditDocument_OnPreviousDocument(ByRef bAllowPrevious As Boolean, ByRef bAllowNext As Boolean, ByRef oXDoc As Galtarix.Transformation.Interfaces.IDocument, ByVal EditMode As dlgEditDocument.EditMode) Handles m_oDlgEditDocument.OnPreviousDocument
        ' The list position must move before the flags and the document are read, since all of
        ' them come from the new current node.
        CtlFileLists.UpdateListsAfterPrevDocClicked()

        bAllowNext = CtlFileLists.DocNodeIndex < CtlFileLists.DocNodeCount - 1
        bAllowPrevious = CtlFileLists.DocNodeIndex > 0

        Dim oDocNode As CscDocNode = CtlFileLists.DocNode
        If oDocNode Is Nothing = False Then
            Dim oXDocNode As CscXDocNode = oDocNode.GetRepresentation("XDoc")
            If oXDocNode Is Nothing = False Then
                'Release old doc before creating a new one to save memory!
                oXDocNode.UnloadDocument()

                oXDoc = New XDocDocument(oXDocNode.XDoc)
                EditMode = dlgEditDocument.EditMode.Modify
            End If
        End If

    End Sub

    Private Sub m_oDlgEditDocument_OnAddToTrainingFolder(ByVal oDocument As Galtarix.Transformation.Interfaces.IDocument, ByVal oSelectedClass As CscClass, ByVal DocSource As DocumentSource, ByRef bCancel As Boolean) Handles m_oDlgEditDocument.OnAddToTrainingFolder
        Dim IsOCRProcessingActive As Boolean = False
        ' Training needs OCR words, so a document is accepted if any representation has at least
        ' one word. With no representations at all, the warning is shown and bCancel is left as
        ' the caller passed it.
        Dim oXDoc As Galtarix.Cascade.XDoc.CscXDocument = oDocument.XDocument
        For iPage As Integer = 0 To oXDoc.Representations.Count - 1
            If oXDoc.Representations(iPage).Words.Count > 0 Then ' added check to prevent error message from popping up
                IsOCRProcessingActive = True
            End If
        Next iPage

        If IsOCRProcessingActive Then
            AddCurrentDocumentToTrainingSet(oXDoc, CType(DocSource, eDocumentSource), bCancel)
        Else
            MessageBox.Show(frmMain_lng.WARNING_NoOCRforExtractionTraining, m_IOEM.MsgBoxTitle)
        End If
    End Sub
#End Region

    Private Sub LocalizeGroupHeader()
        ' Groups are looked up by key, so "Project", "Invoice" and "Templates" must match the keys
        ' set on the explorer bar.
        UltraExplorerBar1.Groups("Project").Text = frmMain_lng.COLUMNHEADER_HeaderProject
        UltraExplorerBar1.Groups("Invoice").Text = frmMain_lng.COLUMNHEADER_HeaderInvoice
        UltraExplorerBar1.Groups("Templates").Text = frmMain_lng.COLUMNHEADER_HeaderTemplate
    End Sub

#Region "ExplorerBars"

    Private Sub UltraExplorerBar1_ActiveGroupChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.GroupEventArgs) Handles UltraExplorerBar1.ActiveGroupChanged

        Dim oBaseClass As CscClass
        Dim oTemplClass As CscClass

        ' Group indexes follow the bar order: 0 clears the class selection, 1 selects the first
        ' base class, and 2 selects the checked template.
        Select Case e.Group.Index
            Case 0
                'Select project and disable menu items
                EnableInvoiceMenuItems(False)
                SelectClass(Nothing)
            Case 1
                If Not (m_Project Is Nothing) Then
                    'Get best class
                    EnableInvoiceMenuItems(False)
                    ' BaseClasses is indexed from 1, as the loop 1 To Count in InitializeTemplates
                    ' also shows.
                    oBaseClass = m_Project.BaseClasses(1)
                    SelectClass(oBaseClass)
                    ' m_SelectedClass is read here, so SelectClass must have stored the class
                    ' passed just above.
                    If HasLocalValidationForm(m_SelectedClass) Then
                        CtlInvoiceExBar.EnableDeleteValForm(True)
                    Else
                        CtlInvoiceExBar.EnableDeleteValForm(False)
                    End If
                End If
            Case 2
                If Not (m_Project Is Nothing) Then
                    'Get the first class
                    EnableInvoiceMenuItems(True)

                    If Not (UltraExplorerBar1.Groups("Templates").CheckedItem Is Nothing) Then

                        oTemplClass = m_Project.ClassByName(UltraExplorerBar1.Groups("Templates").CheckedItem.Key)
                        SelectClass(oTemplClass)

                    ElseIf UltraExplorerBar1.Groups("Templates").Items.Count > 0 Then

                        ' Checking the first item leaves selecting its class to
                        ' ItemCheckStateChanged. With no templates, nothing is selected and the
                        ' previous class stays.
                        UltraExplorerBar1.Groups("Templates").CheckedItem = UltraExplorerBar1.Groups("Templates").Items(0)

                    End If
                End If
        End Select

    End Sub

    Private Sub UltraExplorerBar1_SelectedGroupChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.GroupEventArgs) Handles UltraExplorerBar1.SelectedGroupChanged
        'exit edit mode of the selected UltraExplorerBarItem, if necessary. EBR544

        Dim iCount As Integer
        Dim editor As Infragistics.Win.EmbeddableEditorBase

        For iCount = 0 To UltraExplorerBar1.Groups("Templates").Items.Count - 1

            If Not UltraExplorerBar1.Groups("Templates").Items(iCount) Is Nothing Then

                editor = UltraExplorerBar1.Groups("Templates").Items(iCount).SettingsResolved.Editor()

                'check for the object has been disposed...so that it does not generate error
                If Not editor Is Nothing AndAlso editor.IsInEditMode Then
                    ' Forces edit mode to end without applying the edited text, so a pending
                    ' rename or new template name is discarded when the user switches groups.
                    editor.ExitEditMode(True, False)
                End If

            End If
        Next

    End Sub

    Private Sub UltraExplorerBar1_ItemCheckStateChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles UltraExplorerBar1.ItemCheckStateChanged
        Dim oClass As CscClass

        If e.Item.Group.Key = "Templates" Then
            ' Only the newly checked item is handled. The item that loses its check raises the
            ' event too and is ignored.
            If e.Item.Checked Then
                'get the class associated with this node (key of item = class name)
                oClass = m_Project.ClassByName(e.Item.Key)
                SelectClass(oClass)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Saves information if user hits escape key during rename action of UltraExplorerbarItem
    ''' </summary>
    Private Sub UltraExplorerBar1_ItemExitedEditMode(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles UltraExplorerBar1.ItemExitedEditMode
        ' The new item is removed only when it was being added and ItemExitingEditMode saw an
        ' empty name. Both flags are reset on every exit so the next edit starts clean.
        If m_bAddClass Then
            If m_bEscapePressed Then
                UltraExplorerBar1.Groups("Templates").Items.Remove(e.Item)
            End If
        End If
        m_bEscapePressed = False
        m_bAddClass = False

    End Sub

    '=============================================================================
    ' UltraExplorerBar Item EditMode
    ' --------------------------
    ' -Validation check for Rename action
    ' -Rename only Templates
    Private Sub UltraExplorerBar1_ItemExitingEditMode(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.CancelableItemExitingEditModeEventArgs) Handles UltraExplorerBar1.ItemExitingEditMode

        Dim bOK As Boolean
        Dim cursorTemp As System.Windows.Forms.Cursor
        Dim oBaseClass As CscClass
        Dim strOldName As String

        ' Len returns 0 for Nothing as well, so a missing text counts as empty.
        If Len(e.EditedText) = 0 Then
            'disable EMPTY edit/rename item - EBR244
            'EBR266:  ignore next Item.ExitingEditMode events 
            'once escape tested in next line if is not ignored: 
            If m_bEscapePressed Then
                Exit Sub
            End If

            'when user hit escape key, parameters are being passed to ItemExitedEditMode Event 
            If m_bAddClass Then
                m_bEscapePressed = True
            Else
                ' An empty rename keeps the current name instead of clearing it.
                e.EditedText = e.Item.Text
            End If

        Else
            'EBR266:     ignore further ExitingEditMode events while verified edited text
            If m_bEscapePressed Then
                Exit Sub
            End If
            ' user can add a new class only during EditMode
            If m_bAddClass Then

                ' checks if path is vaild 
                bOK = FileFunctions.IsLegalDirectoryName(e.EditedText)
                If Not bOK Then

                    ' raise error message
                    Cursor = Cursors.Default
                    MessageBox.Show(frmMain_lng.ERROR_IllegalDirName, m_IOEM.MsgBoxTitle)

                    ' Cancel keeps the item in edit mode so the user can correct the name.
                    e.Cancel = True

                Else

                    ' add the class to the project
                    Dim strClassName As String = e.EditedText

                    'Add the new class and refresh
                    If (m_Project.ClassByName(strClassName) Is Nothing) Then

                        oBaseClass = m_Project.BaseClasses(1)
                        ' New templates are always added as subclasses of the first base class,
                        ' which is what InitializeTemplates lists.
                        m_Project.AddClass(strClassName, oBaseClass.Name)
                        AddClassNodeInInvoiceMode(strClassName, oBaseClass.Name)
                        ' project was modified; save information to destroy the list
                        ProjectModified()
                        ' The key must follow the class name, since later lookups through
                        ' ClassByName use the item key.
                        e.Item.Key = strClassName

                    Else
                        ' class with same name already exits; show warning and not exit edit mode
                        Dim cursorBefore As System.Windows.Forms.Cursor = Cursor
                        Cursor = Cursors.Default
                        MessageBox.Show(String.Format(frmMain_lng.WARNING_ClassAlreadyExists, e.EditedText), m_IOEM.MsgBoxTitle)
                        Cursor = cursorBefore
                        e.Cancel = True

                    End If

                End If
            Else
                'If name hasnt changed then exit
                If e.EditedText = e.Item.Text Then Exit Sub

                strOldName = e.Item.Text

                ' Rename class
                If m_Project.ClassByName(e.EditedText) Is Nothing Then

                    ' Item exiting edit mode for class: 
                    ' - set cancel flag if the new name already used
                    ' - otherwise user can't escape nor change edited name to an allready used one; EBR 703
                    ' - otherwise locked menu Item 
                    ' - otherwise doesn't sync with project or inconsistenz checking template rename
                    If Not RenameClass(strOldName, e.EditedText) Then
                        e.Cancel = True
                        Exit Sub
                    End If

                    ' The key follows the renamed class for the same reason as when adding.
                    e.Item.Key = e.EditedText
                    ' project was modified; save information to destroy the list
                    ProjectModified()

                Else
                    ' class with same name already exits; show warning and not exit edit mode
                    cursorTemp = Me.Cursor
                    Me.Cursor = Cursors.Default
                    MessageBox.Show(String.Format(frmMain_lng.WARNING_ClassAlreadyExists, e.EditedText), m_IOEM.MsgBoxTitle)
                    Me.Cursor = cursorTemp
                    e.Cancel = True
                    'EBR260: Don't exit, then here would be a further event raising "EditMode"
                    ' the same way the first return is handled;
                End If
            End If

            'enable/disable InvoiceMenuItems on change of checked/selected item
            EnableInvoiceMenuItems(True)
        End If

    End Sub

    Private Sub UltraExplorerBar1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles UltraExplorerBar1.LostFocus
    End Sub

    Private Sub UltraExplorerBar1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles UltraExplorerBar1.MouseDown
        Dim ExpBarGroup As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim ExpBarItem As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem

        If e.Button = System.Windows.Forms.MouseButtons.Right Then

            ExpBarGroup = UltraExplorerBar1.GroupFromPoint(e.X, e.Y)

            If Not ExpBarGroup Is Nothing Then

                If ExpBarGroup.Key = "Templates" Then
                    ExpBarItem = UltraExplorerBar1.ItemFromPoint(e.X, e.Y)

                    If ExpBarItem Is Nothing Then

                        ' A right click on empty space in the Templates group offers only the
                        ' new-template menu.
                        utmMain.ShowPopup("ctxNewTemplate")

                    Else

                        ' Checking the item first selects its class through ItemCheckStateChanged,
                        ' so the popup commands act on the clicked template.
                        If Not ExpBarItem.Checked Then
                            ExpBarItem.Checked = True
                        End If

                        ' Both validation form commands are made visible every time before the
                        ' popup is shown.
                        CType(utmMain.Tools("Templates"), PopupMenuTool).Tools("Validation Form...").SharedProps.Visible = True
                        CType(utmMain.Tools("Templates"), PopupMenuTool).Tools("Delete Validation Form").SharedProps.Visible = True

                        utmMain.ShowPopup("Templates")
                    End If
                End If
            End If
        End If

    End Sub

#End Region

#Region "UltraExplorerBars Events"

    Private Sub CtlProjectExBar1_OnLoadProject() Handles CtlProjectExBar.OnLoadProject
        OnLoadProject()
    End Sub

    Private Sub CtlProjectExBar1_OnNewInvoiceProject() Handles CtlProjectExBar.OnNewInvoiceProject
        OnNewInvoiceProject()
    End Sub

    Private Sub CtlProjectExBar1_OnShowProjectScript() Handles CtlProjectExBar.OnShowProjectScript
        m_Project.ShowScriptWindow("")
    End Sub

    Private Sub CtlProjectExBar1_OnShowProjectSettings() Handles CtlProjectExBar.OnShowProjectSettings
        OnProjectSettings("General", True)
    End Sub

    Private Sub CtlProjectExBar1_OnShowKnowledgeBaseSettings() Handles CtlProjectExBar.OnShowKnowledgeBaseSettings
        OnProjectSettings("KnowledgeBase", True)
    End Sub

    Private Sub CtlProjectExBar1_OnRecentProject(ByVal index As Integer) Handles CtlProjectExBar.OnRecentProject
        OnRecentProj(index)
    End Sub

#End Region

#Region "InvoiceExBar"

    Private Sub CtlInvoiceExBar1_OnDefineValidationForm() Handles CtlInvoiceExBar.OnDefineValidationForm
        DisplayValidationFormDesigner(0)
        ' The delete command is enabled only if the selected class has an initialized validation
        ' form at index 0 once the designer returns. m_SelectedClass must be set.
        If m_SelectedClass.LocalValidationForm(0).Initialized Then
            CtlInvoiceExBar.EnableDeleteValForm(True)
        Else
            CtlInvoiceExBar.EnableDeleteValForm(False)
        End If
    End Sub

    Private Sub CtlInvoiceExBar1_OnDeleteValidationForm() Handles CtlInvoiceExBar.OnDeleteValidationForm
        DeleteValidationForm(0)
        If Not m_SelectedClass.LocalValidationForm(0).Initialized Then
            CtlInvoiceExBar.EnableDeleteValForm(False)
        Else
            CtlInvoiceExBar.EnableDeleteValForm(True)
        End If
    End Sub

    Private Sub CtlInvoiceExBar1_OnNewTemplate() Handles CtlInvoiceExBar.OnNewTemplate
        AddTemplate()
    End Sub

    Private Sub CtlInvoiceExBar1_OnShowProperties() Handles CtlInvoiceExBar.OnShowProperties
        OnClassProperties()
    End Sub

    Private Sub CtlInvoiceExBar1_OnShowScript() Handles CtlInvoiceExBar.OnShowScript
        OnShowScript()
    End Sub

#End Region

    Private Sub Splitter3_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Splitter3.DoubleClick
        If m_MainAreaMode = eMainAreaModes.modeExtractionDesign Then
            ' A double click on the splitter resizes only in extraction design mode, setting the
            ' upper panel to the field definition control's maximum height.
            PanelNonMatrixUpperHalf.Height = CtlFieldDef.GetMaxHeight
        End If
    End Sub

    ''' <summary>
    ''' initialize all templates
    ''' </summary>
    Private Sub InitializeTemplates()
        Dim iCntClass As Integer
        Dim oBaseClass As CscClass
        Dim oTemplClass As CscClass
        With UltraExplorerBar1.Groups("Templates")

            ' The group is cleared before the base class check, so a project without base classes
            ' shows an empty template list.
            .Items.Clear()

            If m_Project.BaseClasses.Count = 0 Then
                Exit Sub
            End If

            oBaseClass = m_Project.BaseClasses(1)
            ' Only direct subclasses of the first base class are listed, each with its name as
            ' both key and text.
            For iCntClass = 1 To oBaseClass.SubClasses.Count

                oTemplClass = oBaseClass.SubClasses(iCntClass)
                .Items.Add(oTemplClass.Name, oTemplClass.Name)

            Next

        End With


    End Sub

#End Region

#Region "Menu - Templates"

    Private Sub OnRenameTemplate()
        'Starts rename template
        If Not UltraExplorerBar1.CheckedItem Is Nothing Then
            UltraExplorerBar1.CheckedItem.Rename()
            ' The escape flag from an earlier edit is reset here so that ItemExitingEditMode does
            ' not ignore this rename.
            m_bEscapePressed = False
        End If
    End Sub

    Private Sub OnDeleteTemplate()
        'Delete Template
        Dim oTemplClass As CscClass
        Dim iItemIdx As Integer
        Dim strClassName As String

        If Not UltraExplorerBar1.CheckedItem Is Nothing Then

            strClassName = UltraExplorerBar1.CheckedItem.Text

            If MessageBox.Show(String.Format(frmMain_lng.MESSAGE_DeleteClass, strClassName), m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNo) = DialogResult.Yes Then

                'Delete class
                DeleteClass(strClassName)


                ' The index is taken before the item is removed and picks the neighbour to check
                ' next. Example: deleting index 2 of 3 items leaves 2, so index 1 is checked;
                ' deleting the only item leaves none, and the base class is selected instead.
                iItemIdx = UltraExplorerBar1.CheckedItem.Index

                With UltraExplorerBar1.Groups("Templates")
                    .Items.Remove(UltraExplorerBar1.CheckedItem)

                    If .Items.Count <= iItemIdx Then
                        If iItemIdx > 0 Then
                            iItemIdx -= 1
                        End If
                    End If

                    If .Items.Count > iItemIdx Then
                        .Items(iItemIdx).Checked = True
                    Else
                        oTemplClass = m_Project.BaseClasses(1)
                        SelectClass(oTemplClass)
                    End If

                End With

                'EBR008 when documents are cut they always affect all project and findings point to cleared project information 
                'if a document node with a given key of the cut class is external removed then the cut data becomes invalid and crazy consequences could happen
                m_CurrentCutClass = ""

                'EBR 7605
                utmMain.Tools("PasteClass").SharedProps.Enabled = False


            End If
        End If

        'enable/disable InvoiceMenuItems on change of checked/selected item
        EnableInvoiceMenuItems(True)
        'update template count
        UpdateTemplateCount()
    End Sub

    Private Sub OnTemplateProperties()
        'Template properties
        OnClassProperties()
    End Sub

    Private Sub OnAddTemplate()
        'Add template
        AddTemplate()
        'update template count 
        UpdateTemplateCount()
    End Sub

#End Region

#Region "Menu - Extraction Training"

    'Bug 1217

    Private Sub OnExtractionBenchmark(ByVal benchmarkOption As clsBenchmarkCommon.BenchmarkType)

        ' The benchmark dialog is created once and reused. As an owned form, it stays above the
        ' main window and is minimized and closed with it.
        If m_DlgExtractionBenchmark Is Nothing Then
            m_DlgExtractionBenchmark = New dlgExtractionBenchmark
            AddOwnedForm(m_DlgExtractionBenchmark)
        End If

        ' The XFolder file list mode is set before Init, since the dialog receives CtlFileLists in
        ' that mode.
        SetFileListMode(DocViewerSource.DocViewerFromXFolder)
        m_DlgExtractionBenchmark.Init(CtlFileLists, m_Project, Me, benchmarkOption)

    End Sub

    Private Sub m_DlgExtractionBenchmark_Hidden() Handles m_DlgExtractionBenchmark.Hidden
        ' Focus returns to the main window when the dialog hides.
        Me.Focus()
        Me.BringToFront()
    End Sub

    Private Sub m_DlgExtractionBenchmark_DisplayDocumentViewer(ByVal DocIndex As Integer, ByVal DocID As Integer) Handles m_DlgExtractionBenchmark.DisplayDocumentViewer
        ' This shows the node the file list currently points to, so the list must already be
        ' positioned on the benchmark document.
        m_ViewerControl.ShowDocNode(CtlFileLists.DocNode(), True)
    End Sub

    Private Sub m_DlgExtractionBenchmark_DocumentSelected(ByVal DocIndex As Integer, ByVal DocID As Integer) Handles m_DlgExtractionBenchmark.DocumentSelected

        ' Indexes outside the file list, such as -1, are ignored. The mode is switched first
        ' because DocIndex counts in the XFolder list.
        If DocIndex >= 0 AndAlso DocIndex < CtlFileLists.GetFileListCount Then
            'Show the status 
            SetFileListMode(DocViewerSource.DocViewerFromXFolder)
            CtlFileLists.BatchViewSelectObject(BatchEditing.ObjectType.Page, DocIndex, 0)
        End If

    End Sub

    Private Sub m_DlgExtractionBenchmark_DisplaySelectionList() Handles m_DlgExtractionBenchmark.DisplaySelectionList
        SetFileListMode(DocViewerSource.DocViewerFromSelection)
    End Sub

    Private Sub m_DlgExtractionBenchmark_HideSelectionList() Handles m_DlgExtractionBenchmark.HideSelectionList
        'Make sure a Selection List which is created for this extraction training session is cleaned up!

        'Clean up the selection list created for the benchmarking session (do not clean up all of the user-created selection lists!)
        CtlFileLists.CopySelNodesFromExtraction(Nothing, False)

        'now go back to the normal file list mode
        SetFileListMode(DocViewerSource.DocViewerFromXFolder)

    End Sub

#End Region

#Region "Private Methods"

    Private Sub UpdateProjectDetails()
        Dim oBaseClass As CscClass

        ' BaseClasses(1) must exist here, because these counters do not check for an empty
        ' project.
        oBaseClass = m_Project.BaseClasses(1)

        CtlInvoiceExBar.SetSampleDocDetails(GetSampleDocCount(oBaseClass))
        CtlInvoiceExBar.SetTemplateDetails(oBaseClass.SubClasses.Count)
        CtlInvoiceExBar.SetKnowledgeBaseDetails(GetKnowledgeBaseCount(oBaseClass))

    End Sub

    Private Sub UpdateTemplateCount()
        Dim oBaseClass As CscClass

        oBaseClass = m_Project.BaseClasses(1)
        CtlInvoiceExBar.SetTemplateDetails(oBaseClass.SubClasses.Count)

    End Sub

    Private Sub UpdateSampleDocCount()
        Dim oBaseClass As CscClass

        oBaseClass = m_Project.BaseClasses(1)
        CtlInvoiceExBar.SetSampleDocDetails(Me.GetSampleDocCount(oBaseClass))

    End Sub

    'This function returns the number of XDoc Files for a given class. This is used for the Project GUI
    Private Function GetSampleDocCount(ByVal oBaseClass As CscClass) As Integer

        Dim iCount As Integer
        Dim dirTrainingPath As IO.DirectoryInfo
        iCount = 0
        dirTrainingPath = New IO.DirectoryInfo(GetExtractionTrainingPath(m_Project, oBaseClass, ""))

        If dirTrainingPath.Exists Then
            ' GetFiles with a three-letter extension pattern also matches longer extensions that
            ' start with it, such as .xdcx.
            iCount = dirTrainingPath.GetFiles("*.xdc").GetLength(0)
            Dim subFolder As IO.DirectoryInfo
            ' Only one level of subfolders is counted. Example: 4 files in the folder and 2 and 3
            ' in two subfolders give 9. A missing folder gives 0.
            For Each subFolder In dirTrainingPath.GetDirectories()
                iCount += subFolder.GetFiles("*.xdc").GetLength(0)
            Next
        End If

        GetSampleDocCount = iCount

    End Function

    Private Function GetKnowledgeBaseCount(ByVal oBaseClass As CscClass) As Integer
        Dim iCount As Integer
        Dim iCountLocators As Integer
        iCount = 0
        iCountLocators = 0
        ' Locators are indexed from 0 here, unlike BaseClasses.
        For iCount = 0 To oBaseClass.Locators.Count - 1
            Dim oLocator As CscLocatorDef = oBaseClass.Locators(iCount)
            Dim locatorExtraction As ICscExtractionMethod = oLocator.LocatorMethod

            ' Locators without a method add nothing.
            If Not locatorExtraction Is Nothing Then
                ' Only amount, date and order locators add to the total. The method name decides
                ' the cast, so each name must belong to the matching extraction type. Example:
                ' amounts using 2 knowledge bases and dates using 1 give 3.
                Select Case locatorExtraction.Name
                    Case "GerAmounts"     'ID="Amounts" Caption is the displayed Name "Amounts"
                        Dim locatorAmounts As CscGerAmountExtraction = CType(locatorExtraction, CscGerAmountExtraction)
                        iCountLocators = iCountLocators + locatorAmounts.UsedKnowledgeBaseCount
                    Case "GerDates"      'ID="Dates" Caption is the displayed Name "Dates"
                        Dim locatorDates As CscGerDatesExtraction = CType(locatorExtraction, CscGerDatesExtraction)
                        iCountLocators = iCountLocators + locatorDates.UsedKnowledgeBaseCount
                    Case "GerOrder"
                        Dim locatorOrder As CscGerOrderExtraction = CType(locatorExtraction, CscGerOrderExtraction)
                        iCountLocators = iCountLocators + locatorOrder.UsedKnowledgeBaseCount
                    Case Else

                End Select
            End If
        Next

        Return iCountLocators
    End Function
#End Region


End Class
