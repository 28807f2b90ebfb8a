' Handles editing, clicking, key and drag-and-drop events for the class tree and the folder tree
' of the main form, and keeps the detail controls in step with the selected class or folder. A
' rename or insert runs in two steps: AfterEdit trims and checks the typed name and changes the
' project (add or rename), then PostEdit settles the tree item by removing an aborted placeholder,
' selecting and sorting the item, resizing columns and saving. The form fields m_bAddClass,
' m_bAddFolder and m_bRenamed carry state from AfterEdit to PostEdit, so the PostEdit handlers
' rely on AfterEdit having run first for the same edit. SelectClass and SelectFolderDef push the
' chosen class or folder, or the project root when there is none, into the detail controls and
' switch the class menu items. Drag and drop uses the private format 666 to move classes inside
' the tree, and text or file formats to add documents to a class's training data.
Option Explicit On

Imports System.IO

Imports Galtarix.Cascade.Stat
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTree
Imports Galtarix.Transformation
Imports Galtarix.Cascade.InvoiceLoc
Imports Galtarix.Cascade.Image
Imports Galtarix.Recognizer
Imports Galtarix.Mailroom.Common
Imports Galtarix.Mailroom.Shared
Imports Galtarix.Shared
Imports Galtarix.Shared.FileFunctions
Imports Galtarix.ProjectBuilder.ClsEvents
Imports Galtarix.Cascade.AFC
Imports Galtarix.Cascade.AxStat
Imports Galtarix.ProjectExtension
Imports Galtarix.Memphis.TreeGrid


Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Controls"
#End Region

#Region "Private Constants"
    ' --- Includes constants for file types
#End Region

#Region "Private variables"
    ' --- Holds currently selected class

    ' --- Holds the InstructionClassifier object

    ' --- holds the class name for copy and paste

#End Region

#Region "Class tree control Event handlers"

    ' ==============================================================================================
    ' Class Tree Ctl
    ' ==============================================================================================

    Private Sub ClassTree_AfterEdit(ByVal eventSender As Object, ByVal eventArgs As _IMpsTreeGridEvents_AfterEditEvent) Handles ClassTree.AfterEdit
        Dim Class_Renamed As CscClass
        Dim strParent As String


        ' An empty parent name means the edited item sits at the top level, and AddClass then
        ' receives an empty parent.
        strParent = ""
        ' Assumed renamed up front; only the unchanged-name branch below clears it, and
        ' ClassTree_PostEdit reads it to decide whether to save the project file.
        m_bRenamed = True

        ' The trimmed text is written back into the event args, so every check below and the name
        ' passed to AddClass or RenameClass use it; for example "  Invoice " becomes "Invoice".
        eventArgs.newString = eventArgs.newString.Trim()

        ' Reserved file names are refused before the add or rename logic runs, and the edit is
        ' cancelled in both modes.
        If ReservedFileNameTool.IsReservedFileName(eventArgs.newString) = True Then
            MessageBox.Show(String.Format(FrmMainResources.frmMain_lng.WARNING_ReservedFilename, eventArgs.newString), m_IOEM.MsgBoxTitle)
            Me.Cursor = Cursors.Default
            eventArgs.cancel = True
        Else
            ' Only items deeper than level 1 get a parent name, taken from the column-0 text of
            ' the parent item; it becomes the parent of a newly added class.
            If ClassTree.ItemLevel(eventArgs.index) > 1 Then
                ' --- Determine parent of edited class item (this will be used as a default parent for new added classes)
                strParent = ClassTree.CellText(ClassTree.ParentItem(eventArgs.index), 0S)
            End If

            ' --- Check for edit operation by insert
            If m_bAddClass Then
                ' --- Insert operation cannot be paused!
                ' --- Add the classname to the class list
                If Len(eventArgs.newString) <= 0 Then
                    ' An insert with a name that is empty after trimming is cancelled;
                    ' ClassTree_PostEdit then removes the placeholder item if its text still
                    ' equals m_CurrentAddClass.
                    eventArgs.cancel = True
                ElseIf m_Project.ClassByName(eventArgs.newString) IsNot Nothing Then
                    ' Classes are found by name across the whole project, so a new name already
                    ' used anywhere is rejected and the insert is cancelled.
                    MessageBox.Show(String.Format(FrmMainResources.frmMain_lng.WARNING_ClassAlreadyExists, eventArgs.newString), m_IOEM.MsgBoxTitle)
                    Me.Cursor = Cursors.Default
                    eventArgs.cancel = True
                Else
                    ' If AddClass throws, the message is shown, the edit is cancelled and Exit Sub
                    ' skips ProjectModified, so the project is not flagged as changed.
                    Try
                        ' --- Add new class
                        m_Project.AddClass(eventArgs.newString, strParent)
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle)
                        eventArgs.cancel = True
                        Exit Sub
                    End Try
                    Class_Renamed = m_Project.ClassByName(eventArgs.newString)
                    ' --- Set project modified flag
                    ProjectModified()
                End If
            Else
                If Len(eventArgs.newString) > 0 Then
                    Dim strCutClassName As String
                    ' The item's current text is compared with the new name, giving three
                    ' outcomes: a different, unused name goes through RenameClass; a different
                    ' name owned by another class shows the duplicate warning and cancels; an
                    ' identical name is accepted as is.
                    strCutClassName = ClassTree.CellText(eventArgs.index, 0S)
                    ' --- If changed class is a known class
                    If eventArgs.newString <> strCutClassName And m_Project.ClassByName(eventArgs.newString) Is Nothing Then
                        ' --- Class name has changed
                        If RenameClass(strCutClassName, eventArgs.newString) = False Then
                            ' A failed RenameClass cancels the edit, so the tree keeps the old
                            ' text.
                            eventArgs.cancel = True
                        Else
                            ' --- Set class to controls
                            If Not (m_SelectedClass Is Nothing) Then
                                ' After a successful rename the selected class is sent again to
                                ' all five detail controls, the same set that SelectClass fills.
                                CtlFieldDef.SetClass(m_SelectedClass)
                                CtlFileLists.SetClass(m_SelectedClass)
                                CtlValidationRules.SetClass(m_SelectedClass)
                                CtlDocumentReviewRules.SetClass(m_SelectedClass)
                                CtlInstructions.SetClass(m_SelectedClass)
                            End If
                            ' --- Set project modified flag
                            ProjectModified()
                        End If
                    ElseIf eventArgs.newString <> strCutClassName Then
                        ' The new name differs from the old one but belongs to another class, so
                        ' the rename is refused.
                        MessageBox.Show(String.Format(FrmMainResources.frmMain_lng.WARNING_ClassAlreadyExists, eventArgs.newString), m_IOEM.MsgBoxTitle)
                        Me.Cursor = Cursors.Default
                        eventArgs.cancel = True
                    Else
                        ' The name did not change: the edit is not cancelled, but clearing the
                        ' flag stops ClassTree_PostEdit from saving the project file.
                        m_bRenamed = False
                    End If
                Else
                    ' Clearing the name of an existing class is cancelled, keeping its old name.
                    eventArgs.cancel = True
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' A second left click on the name column starts an in-place rename, except when the selected
    ''' row is index 0, the project item that gets the project menu in ClassTree_ItemClick.
    ''' </summary>
    Private Sub ClassTree_ItemClickAgain(ByVal eventSender As Object, ByVal eventArgs As _IMpsTreeGridEvents_ItemClickAgainEvent) Handles ClassTree.ItemClickAgain
        ' --- Check for rename
        If eventArgs.button = ButtonConstants.eButtonLeft And ClassTree.ListIndex > 0 And eventArgs.colNum = 0 Then
            ClassTree.StartEdit(eventArgs.index, 0S)
        End If
    End Sub

    ''' <summary>
    ''' F2 renames the selected class with the same index-0 exclusion as a second click; F1 opens
    ''' help.
    ''' </summary>
    Private Sub ClassTree_KeyDownEvent(ByVal eventSender As Object, ByVal eventArgs As _IMpsTreeGridEvents_KeyDownEvent) Handles ClassTree.KeyDownEvent
        Select Case eventArgs.keyCode
            Case System.Windows.Forms.Keys.F2
                If ClassTree.ListIndex > 0 Then
                    ' --- Change class name
                    ClassTree.StartEdit(ClassTree.ListIndex, 0S)
                End If
            Case System.Windows.Forms.Keys.F1
                ShowHelpContent()
        End Select
    End Sub

    ''' <summary>
    ''' Follows the same two-mode flow as ClassTree_AfterEdit, but a new folder is created as a
    ''' child of a parent folder object, and an unchanged name needs no flag because
    ''' FolderTree_PostEdit does not save the project.
    ''' </summary>
    Private Sub FolderTree_AfterEdit(ByVal eventSender As Object, ByVal eventArgs As _IMpsTreeGridEvents_AfterEditEvent) Handles FolderTree.AfterEdit
        Dim Folder_Renamed As CscFolderDef
        Dim strParent As String
        strParent = ""

        eventArgs.newString = eventArgs.newString.Trim()

        ' For nested items the parent item's text names the folder that will receive a newly added
        ' child folder.
        If FolderTree.ItemLevel(eventArgs.index) > 1 Then
            ' --- Determine parent of edited folder item (this will be used as a default parent for new added classes)
            strParent = FolderTree.CellText(FolderTree.ParentItem(eventArgs.index), 0S)
        End If
        ' Insert mode: a top-level item is added under the project's RootFolder, any other under
        ' the folder looked up by the parent's name.
        If m_bAddFolder Then
            If strParent = "" Then
                Folder_Renamed = m_Project.RootFolder
            Else
                Folder_Renamed = m_Project.FolderByName(strParent)
            End If

            ' If the parent folder cannot be found, the insert is cancelled without a message.
            If Folder_Renamed Is Nothing Then
                eventArgs.cancel = True
                Exit Sub
            End If

            ' An empty name cancels the insert; a name used by any folder in the project shows the
            ' duplicate warning and cancels.
            If Len(eventArgs.newString) <= 0 Then
                eventArgs.cancel = True
            ElseIf m_Project.FolderByName(eventArgs.newString) IsNot Nothing Then
                MessageBox.Show(String.Format(FrmMainResources.frmMain_lng.WARNING_FolderAlreadyExists, eventArgs.newString), m_IOEM.MsgBoxTitle)
                Me.Cursor = Cursors.Default
                eventArgs.cancel = True
            Else
                ' CreateChildFolder is called on the parent; an exception is shown, cancels the
                ' edit and skips ProjectModified.
                Try
                    ' --- Add new folder
                    Folder_Renamed.CreateChildFolder(eventArgs.newString)
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle)
                    eventArgs.cancel = True
                    Exit Sub
                End Try
                ' --- Set project modified flag
                ProjectModified()
            End If
        Else
            If Len(eventArgs.newString) > 0 Then
                Dim strCutFolderName As String
                ' Same three-way comparison as for classes: a new unused name is renamed, a name
                ' owned by another folder is refused, an identical name falls into the empty Else
                ' and is accepted unchanged.
                strCutFolderName = FolderTree.CellText(eventArgs.index, 0S)
                ' --- If changed class is a known class
                If eventArgs.newString <> strCutFolderName And m_Project.FolderByName(eventArgs.newString) Is Nothing Then
                    ' --- Class name has changed
                    If RenameFolder(strCutFolderName, eventArgs.newString) = False Then
                        ' A failed RenameFolder cancels the edit, leaving the old folder name in
                        ' the tree.
                        eventArgs.cancel = True
                    Else
                        ' --- Set class to controls
                        If Not (m_SelectedFolderDef Is Nothing) Then
                            ' The renamed folder is sent again to the three folder controls; the
                            ' document review rules get it with False as second argument.
                            CtlFolderFieldDef.SetFolder(m_SelectedFolderDef)
                            CtlFolderValidationRules.SetFolder(m_SelectedFolderDef)
                            CtlDocReviewFolderRules.SetFolder(m_SelectedFolderDef, False)

                        End If
                        ' --- Set project modified flag
                        ProjectModified()
                    End If
                ElseIf eventArgs.newString <> strCutFolderName Then
                    MessageBox.Show(String.Format(FrmMainResources.frmMain_lng.WARNING_FolderAlreadyExists, eventArgs.newString), m_IOEM.MsgBoxTitle)
                    Me.Cursor = Cursors.Default
                    eventArgs.cancel = True
                Else

                End If
            Else
                ' A folder name cleared to empty is cancelled.
                eventArgs.cancel = True
            End If
        End If


    End Sub

    ''' <summary>
    ''' Right clicks over area types 4 and 5 open a context menu chosen by whether a project is
    ''' loaded and whether the project item or a class was hit; area type 6 opens the details menu.
    ''' Left clicks on a picture in the script or validation-form column open that item, and area
    ''' type 9 opens the display settings.
    ''' </summary>
    Private Sub ClassTree_ItemClick(ByVal eventSender As Object, ByVal eventArgs As _IMpsTreeGridEvents_ItemClickEvent) Handles ClassTree.ItemClick


        ' --- Determine action for that button
        Select Case eventArgs.button
            Case ButtonConstants.eButtonRight
                ' --- Show popup menu
                Select Case eventArgs.areaType
                    ' The enabled state of the "Project" tool is taken as the sign that a project
                    ' is loaded; index 0 gets the project menu, any class item gets the class menu
                    ' after InitClassTreePopupMenu prepares it.
                    Case 5S, 4S
                        ' --- Check for project is loaded
                        If utmMain.Tools("Project").SharedProps.Enabled Then
                            ' --- Menu for normal classes
                            If eventArgs.index = 0 Then
                                ' --- Selected project
                                utmMain.ShowPopup("CMenuProject", Control.MousePosition)
                            ElseIf eventArgs.index > 0 Then
                                InitClassTreePopupMenu(False, True)
                                utmMain.ShowPopup("CMenuClasses", Control.MousePosition)
                            End If
                        Else
                            ' Without a loaded project the popup is shown without a mouse
                            ' position.
                            utmMain.ShowPopup("CMenuNoProject")
                        End If
                    Case 6S
                        ' --- Popup menu for details (will not be realized here, because the object will display it, when returning false)
                        utmMain.ShowPopup("ChooseDetails")
                End Select

            Case ButtonConstants.eButtonLeft
                Try
                    If eventArgs.index >= 0 Then
                        ' A click opens the script or the validation form only when the clicked
                        ' cell in that column holds a picture; cells without one do nothing.
                        If eventArgs.areaType = 10S AndAlso eventArgs.colNum = COL_SCRIPT AndAlso _
                            ClassTree.CellPicture(eventArgs.index, COL_SCRIPT) IsNot Nothing Then
                            OnShowScript()
                        ElseIf eventArgs.areaType = 10S AndAlso eventArgs.colNum = COL_VALFORM_CLASS AndAlso _
                               ClassTree.CellPicture(eventArgs.index, COL_VALFORM_CLASS) IsNot Nothing Then
                            DisplayValidationFormOrMenu()
                        End If
                    End If
                Catch ex As Exception
                    ' If a cell is clicked at that quick that the tree didn't had the time
                    ' to dispose any objects on an adjacent area, an COM exception 
                    ' could be thrown. This avoids this exception to be displayed since no error.
                End Try
                ' This check sits after the Try block, so it runs even when the picture lookup
                ' threw and was swallowed.
                If eventArgs.areaType = 9S Then ClassDisplaySettings()
        End Select
        ' In extraction design mode the mode is re-applied with True after every click, whichever
        ' button or area was hit.
        If m_MainAreaMode = eMainAreaModes.modeExtractionDesign Then SetMainAreaMode(eMainAreaModes.modeExtractionDesign, True)
    End Sub


    ''' <summary>
    ''' Same layout as ClassTree_ItemClick, but before the folder menus open, AddFolder is enabled
    ''' only when the clicked folder has no ChildFolder, with the RootFolder standing for the
    ''' project item at index 0.
    ''' </summary>
    Private Sub FolderTree_ItemClick(ByVal eventSender As Object, ByVal eventArgs As _IMpsTreeGridEvents_ItemClickEvent) Handles FolderTree.ItemClick

        ' --- Determine action for that button
        Select Case eventArgs.button
            Case ButtonConstants.eButtonRight
                ' --- Show popup menu
                Select Case eventArgs.areaType
                    Case 5S, 4S
                        ' --- Check for project is loaded
                        If utmMain.Tools("Project").SharedProps.Enabled Then
                            If eventArgs.index = 0 Then
                                ' --- Selected project
                                If m_Project.RootFolder.ChildFolder Is Nothing Then
                                    utmMain.Tools("AddFolder").SharedProps.Enabled = True
                                Else
                                    utmMain.Tools("AddFolder").SharedProps.Enabled = False
                                End If
                                utmMain.ShowPopup("CMenuProjectFolder", Control.MousePosition)
                            ElseIf eventArgs.index > 0 Then
                                Dim Folder As CscFolderDef
                                Dim strFolderName As String

                                strFolderName = FolderTree.CellText(eventArgs.index, 0S)
                                Folder = m_Project.FolderByName(strFolderName)
                                ' A folder name that no longer resolves ends the handler without a
                                ' popup and without the extraction-design refresh at the end.
                                If Folder Is Nothing Then Exit Sub

                                If Folder.ChildFolder Is Nothing Then
                                    utmMain.Tools("AddFolder").SharedProps.Enabled = True
                                Else
                                    utmMain.Tools("AddFolder").SharedProps.Enabled = False
                                End If
                                utmMain.ShowPopup("CMenuFolders", Control.MousePosition)
                            End If
                        Else
                            utmMain.ShowPopup("CMenuNoProject")
                        End If
                    ' Area type 6 shows nothing for folders.
                    Case 6S
                        ' --- Popup menu for details (will not be realized here, because the object will display it, when returning false)
                End Select

            Case ButtonConstants.eButtonLeft
                Try
                    If eventArgs.index >= 0 Then
                        If eventArgs.areaType = 10S AndAlso eventArgs.colNum = COL_SCRIPT AndAlso _
                            FolderTree.CellPicture(eventArgs.index, COL_SCRIPT) IsNot Nothing Then
                            OnShowScript()
                        ElseIf eventArgs.areaType = 10S AndAlso eventArgs.colNum = COL_VALFORM_FOLDER AndAlso _
                        FolderTree.CellPicture(eventArgs.index, COL_VALFORM_FOLDER) IsNot Nothing Then
                            OnFolderValidationPanel()
                        End If
                    End If
                Catch ex As Exception
                    ' If a cell is clicked at that quick that the tree didn't had the time
                    ' to dispose any objects on an adjacent area, an COM exception 
                    ' could be thrown. This avoids this exception to be displayed since no error.
                End Try
                ' Unlike the class tree, every left click on the folder tree reapplies the folder
                ' display settings, whatever area was hit.
                FolderDisplaySettings()
        End Select
        If m_MainAreaMode = eMainAreaModes.modeExtractionDesign Then SetMainAreaMode(eMainAreaModes.modeExtractionDesign, True)
    End Sub


    ''' <summary>
    ''' The second-click rename here has no column check, so a second left click on any column of a
    ''' non-project row starts editing the name.
    ''' </summary>
    Private Sub FolderTree_ItemClickAgain(ByVal eventSender As Object, ByVal eventArgs As _IMpsTreeGridEvents_ItemClickAgainEvent) Handles FolderTree.ItemClickAgain
        ' --- Check for rename
        If eventArgs.button = ButtonConstants.eButtonLeft And FolderTree.ListIndex > 0 Then
            ' --- Change folder name
            FolderTree.StartEdit(eventArgs.index, 0S)
        End If
    End Sub

    ''' <summary>
    ''' F2 renames the selected folder unless it is the project item at index 0; F1 opens help.
    ''' </summary>
    Private Sub FolderTree_KeyDownEvent(ByVal eventSender As Object, ByVal eventArgs As _IMpsTreeGridEvents_KeyDownEvent) Handles FolderTree.KeyDownEvent
        Select Case eventArgs.keyCode
            Case System.Windows.Forms.Keys.F2
                If FolderTree.ListIndex > 0 Then
                    ' --- Change class name
                    FolderTree.StartEdit(FolderTree.ListIndex, 0S)
                End If
            Case System.Windows.Forms.Keys.F1
                ShowHelpContent()
        End Select
    End Sub


    ''' <summary>
    ''' Moving the caret reapplies the folder display settings for the new row.
    ''' </summary>
    Private Sub FolderTree_CaretChange(ByVal eventSender As Object, ByVal eventArgs As _IMpsTreeGridEvents_CaretChangeEvent) Handles FolderTree.CaretChange
        FolderDisplaySettings()
    End Sub

    ''' <summary>
    ''' Moving the caret reapplies the class display settings for the new row.
    ''' </summary>
    Private Sub ClassTree_CaretChange(ByVal eventSender As Object, ByVal eventArgs As _IMpsTreeGridEvents_CaretChangeEvent) Handles ClassTree.CaretChange
        ClassDisplaySettings()
    End Sub

    ''' <summary>
    ''' Column widths are recomputed whenever the user resizes a column.
    ''' </summary>
    Private Sub ClassTree_ColumnSize(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles ClassTree.ColumnSize
        SetClassTreeColumnWidth()
    End Sub


    ''' <summary>
    ''' Runs after FolderTree_AfterEdit and reads the committed, trimmed cell text, which matches
    ''' the trimmed name AfterEdit used to create or rename the folder.
    ''' </summary>
    Private Sub FolderTree_PostEdit(ByVal eventSender As Object, ByVal eventArgs As _IMpsTreeGridEvents_PostEditEvent) Handles FolderTree.PostEdit
        Dim strName As String
        Dim Folder As CscFolderDef
        strName = FolderTree.CellText(eventArgs.index, 0S)
        strName = strName.Trim()
        ' A rejected insert whose cell still holds the placeholder name m_CurrentAddFolder is
        ' removed and insert mode ends; a rejected rename only refreshes the folder naming in the
        ' batch view. A rejected insert whose text differs from the placeholder continues below
        ' like an accepted one.
        If Not eventArgs.accepted Then
            If m_bAddFolder Then
                ' --- Insert aborted, remove name again
                If strName = m_CurrentAddFolder Then
                    FolderTree.RemoveItem(eventArgs.index)
                    m_bAddFolder = False
                    Exit Sub
                End If
            Else
                CtlFileLists.BatchView.UpdateFolderNaming()
                Exit Sub
            End If
        End If

        ' Insert finished: the flag is cleared first, then the new folder is looked up by name,
        ' selected, given the folder icon and made the current row.
        If m_bAddFolder Then
            m_bAddFolder = False
            Folder = m_Project.FolderByName(strName)
            SelectFolderDef(Folder)
            FolderTree.ItemPicture(eventArgs.index) = My.Resources.Resources.Folder_16.ToBitmap
            FolderTree.ListIndex = eventArgs.index
        Else
            ' After a rename the folder field definition header shows the new name.
            CtlFolderFieldDef.UpdateFolderHeader(strName)
        End If

        ' The batch view refreshes its folder names after both inserts and renames.
        CtlFileLists.BatchView.UpdateFolderNaming()

        ' --- Resize tree column to show content
        SetFolderTreeWidth()

    End Sub

    ''' <summary>
    ''' Runs after ClassTree_AfterEdit: removes an aborted placeholder, or selects and fills a new
    ''' class, then re-sorts the siblings, reselects the item, resizes the columns and saves all
    ''' views.
    ''' </summary>
    Private Sub ClassTree_PostEdit(ByVal eventSender As Object, ByVal eventArgs As _IMpsTreeGridEvents_PostEditEvent) Handles ClassTree.PostEdit
        Dim strName As String
        Dim NewClass As CscClass
        Dim newIndex As Integer

        strName = ClassTree.CellText(eventArgs.index, 0S)
        strName = strName.Trim()

        ' A rejected insert still showing the placeholder name m_CurrentAddClass is removed; a
        ' rejected rename exits with no sort or save.
        If Not eventArgs.accepted Then
            If m_bAddClass Then
                ' --- Insert aborted, remove name again
                If strName = m_CurrentAddClass Then
                    ClassTree.RemoveItem(eventArgs.index)
                    m_bAddClass = False
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
        End If

        ' Insert finished: the new class is selected, which fills the detail controls, and its
        ' item gets the class information columns and its picture before sorting.
        If m_bAddClass Then
            m_bAddClass = False
            NewClass = m_Project.ClassByName(strName)
            SelectClass(NewClass)
            InsertClassInformation(ClassTree, m_SelectedClass, eventArgs.index)
            ClassTree.ItemPicture(eventArgs.index) = GetClassPicture(m_SelectedClass)

            ' The children of the parent item are sorted by column 0, literally and ascending;
            ' because sorting moves the item, it is found again by exact text from row 0 and
            ' selected only when found above the project row, e.g. "Alpha" added after "Beta"
            ' moves up one place and is reselected at its new index.
            newIndex = ClassTree.ParentItem(eventArgs.index)
            ClassTree.SortDependents(newIndex, 0S, SortTypeConstants.eSortLiteral Or SortTypeConstants.eSortAscending)
            newIndex = ClassTree.FindStringExact(0, 0S, strName)
            If newIndex > 0 Then ClassTree.ListIndex = newIndex

        Else
            ' Sort the new Classes
            newIndex = ClassTree.ParentItem(eventArgs.index)
            ' Renamed items are re-sorted and reselected the same way, as a new name can change
            ' their place among the siblings.
            ClassTree.SortDependents(newIndex, 0S, SortTypeConstants.eSortLiteral Or SortTypeConstants.eSortAscending)
            newIndex = ClassTree.FindStringExact(0, 0S, strName)
            If newIndex > 0 Then ClassTree.ListIndex = newIndex

            ' m_bRenamed comes from ClassTree_AfterEdit; it is False only when the name was left
            ' unchanged, which skips saving the project to its current file.
            If m_bRenamed Then
                SaveProject(m_Project.FileName)
            End If
        End If

        ' --- Resize tree column to show content
        SetClassTreeColumnWidth()

        ' --- Save the changed project
        SaveAllViews()

    End Sub

    ''' <summary>
    ''' Stores the folder as the current selection, unloads the document edit dialog and hands the
    ''' folder to the folder field and validation controls.
    ''' </summary>
    Private Sub SelectFolderDef(ByVal SelectedFolderDef As CscFolderDef)


        m_SelectedFolderDef = SelectedFolderDef

        ' --- Unload the document edit form
        UnloadDlgEditDocument()

        ' A level-0 folder and any other non-null folder are handled alike: both controls get the
        ' folder and the folder document review rules are switched off.
        If SelectedFolderDef.Level = 0 Then
            CtlFolderFieldDef.SetFolder(m_SelectedFolderDef)
            CtlFolderValidationRules.SetFolder(m_SelectedFolderDef)
            CtlDocReviewFolderRules.SetEnableDisable(False)
        Else
            If Not (m_SelectedFolderDef Is Nothing) Then
                CtlFolderFieldDef.SetFolder(m_SelectedFolderDef)
                CtlFolderValidationRules.SetFolder(m_SelectedFolderDef)
                CtlDocReviewFolderRules.SetEnableDisable(False)
            Else
                ' --- Set project to controls
                CtlFolderFieldDef.SetFolder(m_Project.RootFolder)
                CtlFolderValidationRules.SetFolder(m_Project.RootFolder)
                CtlDocReviewFolderRules.SetFolder(m_Project.RootFolder, False)

            End If
        End If
    End Sub


    ''' <summary>
    ''' Makes the given class current and fills every class-dependent control with it; with Nothing
    ''' the controls get the project's root class instead, the instructions are emptied, the folder
    ''' review rules are enabled for the root folder and the class menu items are disabled.
    ''' </summary>
    Private Sub SelectClass(ByVal SelectedClass As CscClass)


        ' --- Set the selected class
        m_SelectedClass = SelectedClass

        ' --- Unload the document edit form
        UnloadDlgEditDocument()

        ' --- Clear instructions form
        CtlInstructions.Clear()

        ' --- if the class is defined
        If Not (m_SelectedClass Is Nothing) Then

            ' --- Set class to controls
            CtlFieldDef.SetClass(m_SelectedClass)
            ' The file lists, validation rules and document review rules all receive the same
            ' class so the panels stay consistent.
            CtlFileLists.SetClass(m_SelectedClass)
            CtlValidationRules.SetClass(m_SelectedClass)

            CtlDocumentReviewRules.SetClass(m_SelectedClass)
            ' Document review mode is re-applied after its control got the new class, so that view
            ' is rebuilt for the selection.
            If Me.m_MainAreaMode = eMainAreaModes.modeDocumentReviewRules Then
                SetMainAreaMode(eMainAreaModes.modeDocumentReviewRules, True)
            End If
            CtlInstructions.SetClass(m_SelectedClass)

            ' --- enable the class menu items
            utmMain.Tools("ClassProperties").SharedProps.Enabled = True
            utmMain.Tools("CutClass").SharedProps.Enabled = True
            utmMain.Tools("RenameClass").SharedProps.Enabled = True
            utmMain.Tools("DeleteClass").SharedProps.Enabled = True
        Else
            ' --- Set project to controls
            CtlFieldDef.SetClass(m_Project.RootClass)
            CtlFileLists.SetClass(m_Project.RootClass)
            CtlValidationRules.SetClass(m_Project.RootClass)
            ' With no class selected the instruction control gets Nothing, while the other
            ' controls fall back to the root class.
            CtlInstructions.SetClass(Nothing)
            ' Without a selected class the review area switches to the folder-level rules of the
            ' root folder.
            CtlDocReviewFolderRules.SetEnableDisable(True)
            CtlDocReviewFolderRules.SetFolder(m_Project.RootFolder, True)

            If Me.m_MainAreaMode = eMainAreaModes.modeDocumentReviewRules Then
                SetMainAreaMode(eMainAreaModes.modeDocumentReviewRules, True)
            End If

            ' --- disable the class menu items
            utmMain.Tools("ClassProperties").SharedProps.Enabled = False
            utmMain.Tools("CutClass").SharedProps.Enabled = False
            utmMain.Tools("RenameClass").SharedProps.Enabled = False
            utmMain.Tools("DeleteClass").SharedProps.Enabled = False

        End If

        ' For both branches the file list mode is re-applied with its current source, so the list
        ' follows the new selection.
        SetFileListMode(CtlFileLists.FileListSource)

        ' --- Display the instructions for this class
        If Not (m_oInstructionClassifier Is Nothing) Then
            ' Instructions are displayed only once an instruction classifier exists;
            ' m_SelectedClass may be Nothing here.
            CtlInstructions.DisplayInstructions(m_SelectedClass, m_oInstructionClassifier)
        End If
    End Sub

#End Region

#Region "Class tree OLE control Event handlers"

    ''' <summary>
    ''' Drags start only from class items, never from the project item at index 0; the move format
    ''' 666 is announced with no data yet, and 2 is the OLE move effect.
    ''' </summary>
    Private Sub ClassTree_OLEStartDrag(ByVal eventSender As Object, ByVal eventArgs As _IMpsTreeGridEvents_OLEStartDragEvent) Handles ClassTree.OLEStartDrag
        ' --- if class "all" is selected, stop moving
        If ClassTree.ListIndex = 0 Then Exit Sub
        eventArgs.pData.SetData(System.Reflection.Missing.Value, 666)
        eventArgs.allowedEffects = 2

    End Sub

    ''' <summary>
    ''' When a drop target asks for format 666, the selected class name from column 0 is supplied;
    ''' with the project item selected nothing is provided.
    ''' </summary>
    Private Sub ClassTree_OLESetData(ByVal eventSender As Object, ByVal eventArgs As _IMpsTreeGridEvents_OLESetDataEvent) Handles ClassTree.OLESetData
        Dim strClass As String

        ' --- which type of data does the target want
        Select Case eventArgs.format
            Case 666
                If ClassTree.ListIndex > 0 Then
                    ' --- Class was selected earlier
                    strClass = ClassTree.CellText(ClassTree.ListIndex, 0S)
                    eventArgs.pData.SetData(strClass, 666)
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Handles three kinds of drop: a class moved within the tree (format 666), plain text added to
    ''' a class's learnset, and files, which open a popup offering the classification types they can
    ''' be used for.
    ''' </summary>
    Private Sub ClassTree_OLEDragDrop(ByVal eventSender As Object, ByVal eventArgs As _IMpsTreeGridEvents_OLEDragDropEvent) Handles ClassTree.OLEDragDrop
        Dim lDropClassId, lHightlightIndex As Integer
        Dim strDroopedClass, strMessage As String
        Dim FileCount As Integer
        Dim bAllowXDC, bAllowTxt, bAllowLoc As Boolean
        Dim FI As System.IO.FileInfo
        Dim oXDoc As CscXDocument
        ' DropHighlight is the item under the drop point; -1 means no item.
        lHightlightIndex = ClassTree.DropHighlight
        ' --- Check for paste of a class
        If eventArgs.pData.GetFormat(666) Then
            ' --- This operation is a move operation
            ' --- DropHighlight will only return 0 when the top of the tree is displayed
            m_CurrentCutClass = ClassTree.CellText(ClassTree.ListIndex, 0S)
            ' The moved class is the one currently selected; dropping it onto a different class
            ' asks for confirmation and pastes it under the target, while dropping it on itself or
            ' on empty space ends with no effect.
            If lHightlightIndex > -1 Then
                ' --- Class is dropped on a valid class
                strDroopedClass = ClassTree.CellText(lHightlightIndex, 0S)
                ' --- Check for valid operation
                If m_CurrentCutClass <> strDroopedClass Then
                    strMessage = String.Format(FrmMainResources.frmMain_lng.MESSAGE_Move, m_CurrentCutClass, strDroopedClass)
                    If MessageBox.Show(strMessage, m_IOEM.MsgBoxTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then
                        Call OnPasteClass(lHightlightIndex)
                    End If
                    ' The highlight is cleared whether or not the move was confirmed.
                    ClassTree.DropHighlight = -1
                    eventArgs.effect = DROPEFFECT_NONE
                    Exit Sub
                End If
            End If
            eventArgs.effect = DROPEFFECT_NONE
        Else
            ' The target class ID is read from the class-ID column only for items below the
            ' project row; otherwise it stays 0.
            If lHightlightIndex > 0 Then
                lDropClassId = CInt(ClassTree.CellText(lHightlightIndex, COL_CLASSID))
            End If
            ' --- Check for text data
            If eventArgs.pData.GetFormat(vbCFText) Then
                ' --- Check if drop is allowed
                If MessageBox.Show(String.Format(FrmMainResources.frmMain_lng.MESSAGE_AddTextToClass, m_Project.ClassByID(lDropClassId).Name), m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                    ' After the user confirms, text is added only when the learnset is managed as
                    ' a copy; a referenced learnset shows a warning, and a cancelled learnset
                    ' choice stops here.
                    eventArgs.effect = 1
                    Dim tmpLS As clsViewOptions = GetTextClassifier(True)
                    If tmpLS Is Nothing Then
                        Exit Sub ' User cancels opening
                    End If
                    If tmpLS.LearnsetManagement <> clsViewOptions.eLSManagement.eLSMCopy Then
                        ' --- Check fails, if referenced learnset is given
                        MessageBox.Show(FrmMainResources.frmMain_lng.WARNING_CannotAddIfLearnsetIsReferenced, m_IOEM.MsgBoxTitle)
                    Else
                        ' The dropped text is added to the learnset under the target class ID,
                        ' using the learnset path, file mask and root document from the chosen
                        ' view options.
                        modClsTrainSet.AddText2Trainset(m_Project, tmpLS.LearnsetPath, CStr(eventArgs.pData.GetData(vbCFText)), _
                                                        lDropClassId, tmpLS.ExistingLearnsetFilemask, tmpLS.Learnset.RootDoc)
                        ' The class information columns are refreshed only for a real class (ID
                        ' above 0).
                        If lDropClassId > 0 Then
                            ' --- Insert the class information
                            InsertClassInformation(ClassTree, m_Project.ClassByID(lDropClassId), lHightlightIndex)
                        End If
                        ' The learnset document list is refreshed only when the text went to the
                        ' class currently shown.
                        If Not m_SelectedClass Is Nothing AndAlso m_SelectedClass.ClassID = lDropClassId Then
                            CtlFileLists.DisplayLearnsetDocs(lDropClassId, 0)
                        End If
                        SaveAllViews()
                    End If
                Else
                    eventArgs.effect = DROPEFFECT_NONE
                End If
            ElseIf eventArgs.pData.GetFormat(vbCFFiles) Then
                ' Three flags collect which classification types the dropped files support; they
                ' decide which popup entries are enabled.
                bAllowXDC = False
                bAllowTxt = False
                bAllowLoc = False
                ' --- Get number of files
                If eventArgs.pData.Files.Count = 0 Then
                    Exit Sub
                End If
                ' ReDim to Count gives Count+1 slots in VB, e.g. 3 files fill indices 0 to 2 and
                ' index 3 stays empty; the names and m_DropClassId are kept in form fields instead
                ' of being passed to the popup.
                ReDim m_AddToTrainSetFilenames(eventArgs.pData.Files.Count)
                For FileCount = 0 To eventArgs.pData.Files.Count - 1
                    m_AddToTrainSetFilenames(FileCount) = eventArgs.pData.Files(FileCount)
                    FI = New FileInfo(m_AddToTrainSetFilenames(FileCount))
                    ' Extensions are compared in lower case: .xdc allows context classification,
                    ' and layout too unless its first page came from a .txt source (the document
                    ' is loaded to check); .txt allows context; .tif and .pdf allow layout; other
                    ' files set nothing.
                    If LCase(FI.Extension) = ".xdc" Then
                        oXDoc = New CscXDocument
                        oXDoc.Load(FI.FullName)
                        If LCase(oXDoc.CDoc.Pages.ItemByIndex(0).SourceFileName).EndsWith(".txt") <> True Then
                            bAllowLoc = True
                        End If
                        bAllowXDC = True
                    End If
                    If LCase(FI.Extension) = ".txt" Then
                        bAllowXDC = True
                    End If
                    If LCase(FI.Extension) = ".tif" Then
                        bAllowLoc = True
                    End If
                    If LCase(FI.Extension) = ".pdf" Then
                        bAllowLoc = True
                    End If
                Next
                m_DropClassId = lDropClassId

                ' --- Show add to trainset Popup
                utmMain.Tools("Use for context classification").SharedProps.Enabled = bAllowXDC
                utmMain.Tools("Use for layout classification").SharedProps.Enabled = bAllowLoc
                ' The combined entry needs both flags over the whole set, e.g. one .txt plus one
                ' .tif enables all three entries even though neither file supports both.
                utmMain.Tools("Use for both classification types").SharedProps.Enabled = bAllowXDC And bAllowLoc

                utmMain.ShowPopup("CMenuClassDrop", Control.MousePosition)

                ' The drop is reported as a copy (effect 1) once the popup has been shown.
                eventArgs.effect = 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Decides the drag cursor: a class move is allowed over any highlighted item including the
    ''' project row, while text or files are allowed only over an item whose class ID is above 0.
    ''' Errors are reported through the error dialog instead of being thrown.
    ''' </summary>
    Private Sub ClassTree_OLEDragOver(ByVal eventSender As Object, ByVal eventArgs As _IMpsTreeGridEvents_OLEDragOverEvent) Handles ClassTree.OLEDragOver
        Dim lDropClassId As Integer
        Dim lHighlightIndex As Integer

        Try

            ' The effect starts as none, so any format not handled below is refused.
            eventArgs.effect = DROPEFFECT_NONE
            ' --- Check for move of a class
            If eventArgs.pData.GetFormat(666) Then
                lHighlightIndex = ClassTree.DropHighlight
                If lHighlightIndex >= 0 Then
                    eventArgs.effect = 2
                End If
            ElseIf eventArgs.pData.GetFormat(vbCFFiles) OrElse eventArgs.pData.GetFormat(vbCFText) Then
                ' --- Check for add or delete image
                lHighlightIndex = ClassTree.DropHighlight
                If lHighlightIndex > 0 Then
                    lDropClassId = CInt(ClassTree.CellText(lHighlightIndex, COL_CLASSID))
                End If
                ' --- Check for "select" text files and add document to selected class
                If lDropClassId > 0 Then
                    eventArgs.effect = 1
                End If
            End If

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            dlgErrorMessage.ShowErrorEx(ex, "", "", False)
        End Try

    End Sub
#End Region

End Class
