''' <summary>
''' Lets a user pick a validation-script event and one or more form items, then writes a matching
''' empty event-handler skeleton into a text box for copying into a project script. One of two
''' ShowScriptWizardDialog overloads first fixes the mode. The mode is either a class's validation
''' form chosen by instance index or a folder's validation panel, and the overload stores the
''' handler prefix and type-name parts that the generators read. FillEventTypeCombobox offers the
''' events for that mode, and UpdateScriptItems refills the item list with the kind of element the
''' chosen event concerns. UpdateScriptCode then dispatches by event name to a generator that writes
''' one Case per selected item. Changing the event or the item selection regenerates the text, and
''' the shared Display helpers create, show modally and dispose an instance.
''' </summary>
Public Class dlgValidationScriptWizard
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Index of the class's local validation form, handed to LocalValidationForm; only class mode
    ''' sets it.
    ''' </summary>
    Private _instance As Integer
    ''' <summary>
    ''' Prefix written before the underscore of each generated Sub name: "ValidationForm" in class
    ''' mode and "ValidationPanel" in folder mode. Both Show overloads overwrite the empty default
    ''' before any generator runs.
    ''' </summary>
    Private _objectName As String = ""
    ''' <summary>
    ''' Short type-name part, used for the generated document parameter name and the field type:
    ''' class mode yields pXDoc and CscXDocField, folder mode pXFolder and CscXFolderField.
    ''' </summary>
    Private _typeNameShort As String = ""
    ''' <summary>
    ''' Long type-name part, used for the document parameter's type: CscXDocument in class mode and
    ''' CscXFolder in folder mode, where short and long are the same.
    ''' </summary>
    Private _typeNameLong As String = ""


    ''' <summary>
    ''' Mode switch. FillEventTypeCombobox reads it to choose the event list, FillItemListWithTables
    ''' to return early for folders, and btnScript_Click to choose which script window to open.
    ''' </summary>
    Private _parentType As ParentType

    ''' <summary>
    ''' In class mode _cscClass and _cscValidationForm are set and the folder pair stays Nothing;
    ''' folder mode is the reverse. The item-list fills test _cscValidationForm Is Nothing to take
    ''' their folder branch, so the pair that is set has to agree with _parentType.
    ''' </summary>
    Private _cscClass As Galtarix.Cascade.Project.CscClass
    Private _cscValidationForm As Galtarix.Cascade.Project.CscValidationForm
    Private _cscFolderDef As Galtarix.Cascade.Project.CscFolderDef
    Private _cscFolderValidationPanel As Galtarix.Cascade.Project.CscFolderValidationPanel


    ''' <summary>
    ''' Help context handed to ShowWebHelp by InternalHelp, shared by the Help button and the F1
    ''' key.
    ''' </summary>
    Private Const CONTEXTID As Integer = 3004

    ''' <summary>
    ''' Kind of owner the dialog was opened for; the shown code only compares these values and never
    ''' uses the numbers themselves.
    ''' </summary>
    Private Enum ParentType
        FolderDef = 0
        ClassDef = 1
    End Enum

#Region "Windows Form Designer generated code "

    ''' <summary>
    ''' Builds the controls only. The mode fields that drive generation stay at their defaults until
    ''' a ShowScriptWizardDialog overload runs, so an instance is meant to be opened through those
    ''' overloads.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    ''' <summary>
    ''' Creates a throwaway dialog for a class's validation form, runs it modally and disposes it
    ''' afterwards. A form shown with ShowDialog is only hidden when closed, so the explicit Dispose
    ''' is what releases its window and controls.
    ''' </summary>
    Public Shared Sub DisplayScriptWizardDialog(ByVal oParent As IWin32Window, ByVal oClass As Galtarix.Cascade.Project.CscClass, ByVal instance As Integer)
        Dim wndScriptWizard As New dlgValidationScriptWizard

        wndScriptWizard.ShowScriptWizardDialog(oParent, oClass, instance)

        wndScriptWizard.Dispose()


    End Sub

    ''' <summary>
    ''' Folder counterpart with the same create, show and dispose sequence. If the folder has no
    ''' validation panel the overload returns after a message without showing anything, and Dispose
    ''' still runs.
    ''' </summary>
    Public Shared Sub DisplayScriptWizardDialog(ByVal oParent As IWin32Window, ByVal oFolderDef As Galtarix.Cascade.Project.CscFolderDef)
        Dim wndScriptWizard As New dlgValidationScriptWizard
        wndScriptWizard.ShowScriptWizardDialog(oParent, oFolderDef)
        wndScriptWizard.Dispose()
    End Sub

    ''' <summary>
    ''' Class-mode entry. Every mode field is assigned before the fill calls, because
    ''' FillEventTypeCombobox reads _parentType and the item fills read _cscValidationForm. Once
    ''' _cscValidationForm is set, every fill method takes its tab-based branch.
    ''' </summary>
    Public Sub ShowScriptWizardDialog(ByVal oParent As IWin32Window, ByVal oClass As Galtarix.Cascade.Project.CscClass, ByVal instance As Integer)
        'Set the dialog properties from the datasource
        'NOTE: We can safely make _class "global" for this dialog because this
        'dialog is never called recurively as most of the other dialogs are.
        _instance = instance
        _parentType = ParentType.ClassDef
        _objectName = "ValidationForm"
        _typeNameShort = "XDoc"
        _typeNameLong = "XDocument"
        _cscClass = oClass

        ' The tabs, fields, groups, buttons and tables of this form are what every item list in
        ' class mode enumerates.
        _cscValidationForm = _cscClass.LocalValidationForm(_instance)

        Me.Text = My.Resources.dlgValidationScriptWizard_lng.Caption
        ' Order matters: the event list must exist with index 0 selected before UpdateScriptItems
        ' reads its Text to choose the item list and generator.
        FillEventTypeCombobox()
        FillItemListWithFields()
        UpdateScriptItems()
        ' Blocks until the form closes. Nothing is read back from the dialog afterwards; its only
        ' output is text the user copies.
        ShowDialog()
    End Sub

    ''' <summary>
    ''' Folder-mode entry, set up like the class overload but taking the panel from the folder
    ''' definition. Folder mode offers only field, combo box and button events, so none of the table
    ''' paths are reached.
    ''' </summary>
    Public Sub ShowScriptWizardDialog(ByVal oParent As IWin32Window, ByVal oFolderDef As Galtarix.Cascade.Project.CscFolderDef)
        _parentType = ParentType.FolderDef
        _objectName = "ValidationPanel"
        _typeNameShort = "XFolder"
        _typeNameLong = "XFolder"
        _cscFolderDef = oFolderDef

        _cscFolderValidationPanel = _cscFolderDef.FolderValidationPanel
        Me.Text = My.Resources.dlgValidationScriptWizard_lng.CaptionFolder


        ' Every folder-branch fill dereferences _cscFolderValidationPanel, so this check has to
        ' come before them. A folder without a panel therefore never gets the dialog shown.
        If _cscFolderValidationPanel Is Nothing Then
            MsgBox("_cscFolderDef.LocalValidationPanel is nothing")
            Exit Sub
        End If

        Me.FillEventTypeCombobox()
        Me.FillItemListWithFields()
        Me.UpdateScriptItems()
        Me.ShowDialog()
    End Sub

    ''' <summary>
    ''' Fills the event combo box for the current mode, with 22 names for a class validation form
    ''' and 8 for a folder panel. The strings double as keys in UpdateScriptItems and
    ''' UpdateScriptCode, so a new event needs the same text in all three places.
    ''' </summary>
    Private Sub FillEventTypeCombobox()
        ' Clearing first keeps a second call from stacking a second copy of the names.
        Me.uceEventType.Items.Clear()

        If Me._parentType = ParentType.ClassDef Then
            Me.uceEventType.Items.Add("AfterComboboxItemSelected")
            Me.uceEventType.Items.Add("AfterFieldChanged")
            Me.uceEventType.Items.Add("AfterFieldConfirmed")
            Me.uceEventType.Items.Add("AfterTableCellComboBoxItemSelected")
            Me.uceEventType.Items.Add("AfterTableCellConfirmed")
            Me.uceEventType.Items.Add("AfterTableCellChanged")
            Me.uceEventType.Items.Add("AfterTableRowAdded")
            Me.uceEventType.Items.Add("AfterViewerLassoDrawn")
            Me.uceEventType.Items.Add("InitializeComboBox")
            Me.uceEventType.Items.Add("InitializeTableComboBox")
            Me.uceEventType.Items.Add("BeforeComboBoxDropDown")
            Me.uceEventType.Items.Add("BeforeFieldGetFocus")
            Me.uceEventType.Items.Add("BeforeTableCellComboBoxDropDown")
            Me.uceEventType.Items.Add("BeforeTableCellGetFocus")
            Me.uceEventType.Items.Add("BeforeTableRowDeleted")
            Me.uceEventType.Items.Add("ButtonClicked")
            Me.uceEventType.Items.Add("ButtonDialogClosed")
            Me.uceEventType.Items.Add("FieldGotFocus")
            Me.uceEventType.Items.Add("TableCellGotFocus")
            Me.uceEventType.Items.Add("TableSelectionChanged")
            Me.uceEventType.Items.Add("TableActiveCellChanged")
            Me.uceEventType.Items.Add("TabIndexChanged")
        Else
            Me.uceEventType.Items.Add("AfterComboboxItemSelected")
            Me.uceEventType.Items.Add("AfterFieldChanged")
            Me.uceEventType.Items.Add("AfterFieldConfirmed")
            Me.uceEventType.Items.Add("InitializeComboBox")
            Me.uceEventType.Items.Add("BeforeComboBoxDropDown")
            Me.uceEventType.Items.Add("ButtonClicked")
            Me.uceEventType.Items.Add("ButtonDialogClosed")
            Me.uceEventType.Items.Add("FieldGotFocus")
        End If

        ' Both lists are non-empty, so index 0 always exists and AfterComboboxItemSelected becomes
        ' the initial event. Callers follow this with UpdateScriptItems to build the item list and
        ' the code for it.
        Me.uceEventType.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Lists the FieldName of each validation table, tab by tab across the class form. Only tables
    ''' held directly by a tab are read, not tables inside groups. Every table-related event and
    ''' TabIndexChanged use this list.
    ''' </summary>
    Private Sub FillItemListWithTables()
        Dim cscValidationTable As Galtarix.Cascade.Project.CscValidationTable
        Dim x As Integer
        Dim y As Integer

        ' None of the eight folder events route here, and the guard keeps a folder call away from
        ' the Nothing _cscValidationForm. The list is not cleared on this path.
        If Me._parentType = ParentType.FolderDef Then
            Exit Sub
        End If

        Me.lbEventItems.Items.Clear()
        For x = 0 To Me._cscValidationForm.ValidationTabs.Count - 1
            For y = 0 To Me._cscValidationForm.ValidationTabs.ItemByIndex(x).ValidationTables.Count - 1
                cscValidationTable = Me._cscValidationForm.ValidationTabs.ItemByIndex(x).ValidationTables.ItemByIndex(y)
                lbEventItems.Items.Add(cscValidationTable.FieldName)
            Next
        Next

        ' Preselecting the first entry gives the generator at least one Case. SetSelected raises
        ' SelectedIndexChanged, which regenerates the code. An empty list stays unselected, and
        ' the generator then emits a Select Case with no Case lines.
        If Me.lbEventItems.Items.Count > 0 Then
            Me.lbEventItems.SetSelected(0, True)
        End If
    End Sub

    ''' <summary>
    ''' Lists the FieldName of every validation field. Class mode takes each tab's direct fields,
    ''' then the fields of each of its groups, before moving to the next tab. For example, tab 0
    ''' with fields A and B and a group holding C, then tab 1 with D, gives A, B, C, D. Names are
    ''' added as they are, so a name that occurs twice is listed twice.
    ''' </summary>
    Private Sub FillItemListWithFields()
        Dim cscValidationField As Galtarix.Cascade.Project.CscValidationField
        Dim x As Integer
        Dim y As Integer
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer

        Me.lbEventItems.Items.Clear()
        ' The branch is chosen by whether the class form was set, not by _parentType. Folder mode
        ' lists the panel's direct fields first, then the fields of each group.
        If Me._cscValidationForm Is Nothing Then
            For x = 0 To Me._cscFolderValidationPanel.ValidationFields.Count - 1
                cscValidationField = Me._cscFolderValidationPanel.ValidationFields.ItemByIndex(x)
                Me.lbEventItems.Items.Add(cscValidationField.FieldName)
            Next

            For y = 0 To Me._cscFolderValidationPanel.ValidationGroups.Count - 1
                For i = 0 To Me._cscFolderValidationPanel.ValidationGroups.ItemByIndex(y).ValidationFields.Count - 1
                    cscValidationField = Me._cscFolderValidationPanel.ValidationGroups.ItemByIndex(y).ValidationFields.ItemByIndex(i)
                    Me.lbEventItems.Items.Add(cscValidationField.FieldName)
                Next
            Next
        Else
            For x = 0 To Me._cscValidationForm.ValidationTabs.Count - 1
                For y = 0 To Me._cscValidationForm.ValidationTabs.ItemByIndex(x).ValidationFields.Count - 1
                    cscValidationField = Me._cscValidationForm.ValidationTabs.ItemByIndex(x).ValidationFields.ItemByIndex(y)
                    Me.lbEventItems.Items.Add(cscValidationField.FieldName)
                Next

                For j = 0 To Me._cscValidationForm.ValidationTabs.ItemByIndex(x).ValidationGroups.Count - 1
                    For k = 0 To Me._cscValidationForm.ValidationTabs.ItemByIndex(x).ValidationGroups.ItemByIndex(j).ValidationFields.Count - 1
                        cscValidationField = Me._cscValidationForm.ValidationTabs.ItemByIndex(x).ValidationGroups.ItemByIndex(j).ValidationFields.ItemByIndex(k)
                        Me.lbEventItems.Items.Add(cscValidationField.FieldName)
                    Next
                Next
            Next
        End If

        If Me.lbEventItems.Items.Count > 0 Then
            Me.lbEventItems.SetSelected(0, True)
        End If
    End Sub

    ''' <summary>
    ''' Uses the same walk order as FillItemListWithFields, but over buttons by Name, keeping only
    ''' those whose Type is the DB lookup button type. It backs ButtonDialogClosed.
    ''' </summary>
    Private Sub FillItemListWithDBLookupButtons()
        Dim cscValidationButton As Galtarix.Cascade.Project.CscValidationButton
        Dim x As Integer
        Dim y As Integer
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer

        Me.lbEventItems.Items.Clear()
        If Me._cscValidationForm Is Nothing Then
            For x = 0 To Me._cscFolderValidationPanel.ValidationButtons.Count - 1
                cscValidationButton = Me._cscFolderValidationPanel.ValidationButtons.ItemByIndex(x)
                ' Buttons of any other type are skipped, so a panel with only ordinary buttons
                ' gives an empty list and a ButtonDialogClosed skeleton with no Case lines.
                If cscValidationButton.Type = Galtarix.Cascade.Project.CscValidationButtonType.cscButtonDBLookupButton Then
                    Me.lbEventItems.Items.Add(cscValidationButton.Name)
                End If
            Next

            For y = 0 To Me._cscFolderValidationPanel.ValidationGroups.Count - 1
                For i = 0 To Me._cscFolderValidationPanel.ValidationGroups.ItemByIndex(y).ValidationButtons.Count - 1
                    cscValidationButton = Me._cscFolderValidationPanel.ValidationGroups.ItemByIndex(y).ValidationButtons.ItemByIndex(i)
                    If cscValidationButton.Type = Galtarix.Cascade.Project.CscValidationButtonType.cscButtonDBLookupButton Then
                        Me.lbEventItems.Items.Add(cscValidationButton.Name)
                    End If
                Next
            Next
        Else
            For x = 0 To Me._cscValidationForm.ValidationTabs.Count - 1
                For y = 0 To Me._cscValidationForm.ValidationTabs.ItemByIndex(x).ValidationButtons.Count - 1
                    cscValidationButton = Me._cscValidationForm.ValidationTabs.ItemByIndex(x).ValidationButtons.ItemByIndex(y)
                    If cscValidationButton.Type = Galtarix.Cascade.Project.CscValidationButtonType.cscButtonDBLookupButton Then
                        Me.lbEventItems.Items.Add(cscValidationButton.Name)
                    End If
                Next

                For j = 0 To Me._cscValidationForm.ValidationTabs.ItemByIndex(x).ValidationGroups.Count - 1
                    For k = 0 To Me._cscValidationForm.ValidationTabs.ItemByIndex(x).ValidationGroups.ItemByIndex(j).ValidationButtons.Count - 1
                        cscValidationButton = Me._cscValidationForm.ValidationTabs.ItemByIndex(x).ValidationGroups.ItemByIndex(j).ValidationButtons.ItemByIndex(k)
                        If cscValidationButton.Type = Galtarix.Cascade.Project.CscValidationButtonType.cscButtonDBLookupButton Then
                            Me.lbEventItems.Items.Add(cscValidationButton.Name)
                        End If
                    Next
                Next
            Next
        End If

        If Me.lbEventItems.Items.Count > 0 Then
            Me.lbEventItems.SetSelected(0, True)
        End If
    End Sub

    ''' <summary>
    ''' Unfiltered version of FillItemListWithDBLookupButtons. It lists every button's Name from the
    ''' panel, or from each tab and its groups, for the ButtonClicked event.
    ''' </summary>
    Private Sub FillItemListWithButtons()
        Dim cscValidationButton As Galtarix.Cascade.Project.CscValidationButton
        Dim x As Integer
        Dim y As Integer
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer

        Me.lbEventItems.Items.Clear()
        If Me._cscValidationForm Is Nothing Then
            For x = 0 To Me._cscFolderValidationPanel.ValidationButtons.Count - 1
                cscValidationButton = Me._cscFolderValidationPanel.ValidationButtons.ItemByIndex(x)
                Me.lbEventItems.Items.Add(cscValidationButton.Name)
            Next

            For y = 0 To Me._cscFolderValidationPanel.ValidationGroups.Count - 1
                For i = 0 To Me._cscFolderValidationPanel.ValidationGroups.ItemByIndex(y).ValidationButtons.Count - 1
                    cscValidationButton = Me._cscFolderValidationPanel.ValidationGroups.ItemByIndex(y).ValidationButtons.ItemByIndex(i)
                    Me.lbEventItems.Items.Add(cscValidationButton.Name)
                Next
            Next
        Else
            For x = 0 To Me._cscValidationForm.ValidationTabs.Count - 1
                For y = 0 To Me._cscValidationForm.ValidationTabs.ItemByIndex(x).ValidationButtons.Count - 1
                    cscValidationButton = Me._cscValidationForm.ValidationTabs.ItemByIndex(x).ValidationButtons.ItemByIndex(y)
                    Me.lbEventItems.Items.Add(cscValidationButton.Name)
                Next

                For j = 0 To Me._cscValidationForm.ValidationTabs.ItemByIndex(x).ValidationGroups.Count - 1
                    For k = 0 To Me._cscValidationForm.ValidationTabs.ItemByIndex(x).ValidationGroups.ItemByIndex(j).ValidationButtons.Count - 1
                        cscValidationButton = Me._cscValidationForm.ValidationTabs.ItemByIndex(x).ValidationGroups.ItemByIndex(j).ValidationButtons.ItemByIndex(k)
                        Me.lbEventItems.Items.Add(cscValidationButton.Name)
                    Next
                Next
            Next
        End If

        If Me.lbEventItems.Items.Count > 0 Then
            Me.lbEventItems.SetSelected(0, True)
        End If
    End Sub

    ''' <summary>
    ''' Uses the same walk as FillItemListWithFields but keeps only fields whose FieldStyle is the
    ''' combo box style. The three combo box events therefore offer only combo box fields.
    ''' </summary>
    Private Sub FillItemListWithComboBoxes()
        Dim cscValidationField As Galtarix.Cascade.Project.CscValidationField
        Dim x As Integer
        Dim y As Integer
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer

        Me.lbEventItems.Items.Clear()
        If Me._cscValidationForm Is Nothing Then
            For x = 0 To Me._cscFolderValidationPanel.ValidationFields.Count - 1
                cscValidationField = Me._cscFolderValidationPanel.ValidationFields.ItemByIndex(x)
                If cscValidationField.FieldStyle = Galtarix.Cascade.Project.CscValidationFieldStyle.cscFieldComboBox Then
                    Me.lbEventItems.Items.Add(cscValidationField.FieldName)
                End If
            Next

            For y = 0 To Me._cscFolderValidationPanel.ValidationGroups.Count - 1
                For i = 0 To Me._cscFolderValidationPanel.ValidationGroups.ItemByIndex(y).ValidationFields.Count - 1
                    cscValidationField = Me._cscFolderValidationPanel.ValidationGroups.ItemByIndex(y).ValidationFields.ItemByIndex(i)
                    If cscValidationField.FieldStyle = Galtarix.Cascade.Project.CscValidationFieldStyle.cscFieldComboBox Then
                        Me.lbEventItems.Items.Add(cscValidationField.FieldName)
                    End If
                Next
            Next
        Else
            For x = 0 To Me._cscValidationForm.ValidationTabs.Count - 1
                For y = 0 To Me._cscValidationForm.ValidationTabs.ItemByIndex(x).ValidationFields.Count - 1
                    cscValidationField = Me._cscValidationForm.ValidationTabs.ItemByIndex(x).ValidationFields.ItemByIndex(y)
                    If cscValidationField.FieldStyle = Galtarix.Cascade.Project.CscValidationFieldStyle.cscFieldComboBox Then
                        Me.lbEventItems.Items.Add(cscValidationField.FieldName)
                    End If
                Next

                For j = 0 To Me._cscValidationForm.ValidationTabs.ItemByIndex(x).ValidationGroups.Count - 1
                    For k = 0 To Me._cscValidationForm.ValidationTabs.ItemByIndex(x).ValidationGroups.ItemByIndex(j).ValidationFields.Count - 1
                        cscValidationField = Me._cscValidationForm.ValidationTabs.ItemByIndex(x).ValidationGroups.ItemByIndex(j).ValidationFields.ItemByIndex(k)
                        If cscValidationField.FieldStyle = Galtarix.Cascade.Project.CscValidationFieldStyle.cscFieldComboBox Then
                            Me.lbEventItems.Items.Add(cscValidationField.FieldName)
                        End If
                    Next
                Next
            Next
        End If

        If Me.lbEventItems.Items.Count > 0 Then
            Me.lbEventItems.SetSelected(0, True)
        End If
    End Sub

    ''' <summary>
    ''' Dispatches on the current event name to the generator that rebuilds txtScriptCode from the
    ''' selected items. An event name with no branch here leaves the text box unchanged. It runs
    ''' after every item-list refill and on every change of the item selection.
    ''' </summary>
    Private Sub UpdateScriptCode()
        Dim sSelectedScriptMethod As String = Me.uceEventType.Text

        If sSelectedScriptMethod = "AfterComboboxItemSelected" Then
            Me.GenerateAfterComboboxItemSelectedCode()
        ElseIf sSelectedScriptMethod = "AfterFieldChanged" Then
            Me.GenerateAfterFieldChangedCode()
        ElseIf sSelectedScriptMethod = "AfterFieldConfirmed" Then
            Me.GenerateAfterFieldConfirmedCode()
        ElseIf sSelectedScriptMethod = "AfterTableCellConfirmed" Then
            Me.GenerateAfterTableCellConfirmedCode()
        ElseIf sSelectedScriptMethod = "AfterTableCellChanged" Then
            Me.GenerateAfterTableCellChangedCode()
        ElseIf sSelectedScriptMethod = "AfterTableRowAdded" Then
            Me.GenerateAfterTableRowAddedCode()
        ElseIf sSelectedScriptMethod = "AfterViewerLassoDrawn" Then
            Me.GenerateAfterViewerLassoDrawnCode()
        ElseIf sSelectedScriptMethod = "BeforeTableRowDeleted" Then
            Me.GenerateBeforeTableRowDeletedCode()
        ElseIf sSelectedScriptMethod = "InitializeComboBox" Then
            Me.GenerateInitializeComboBoxCode()
        ElseIf sSelectedScriptMethod = "InitializeTableComboBox" Then
            Me.GenerateInitializeTableComboBoxCode()
        ElseIf sSelectedScriptMethod = "BeforeComboBoxDropDown" Then
            Me.GenerateBeforeComboBoxDropDownCode()
        ElseIf sSelectedScriptMethod = "BeforeFieldGetFocus" Then
            Me.GenerateBeforeFieldGetFocusCode()
        ElseIf sSelectedScriptMethod = "BeforeTableCellGetFocus" Then
            Me.GenerateBeforeTableCellGetFocusCode()
        ElseIf sSelectedScriptMethod = "ButtonClicked" Then
            Me.GenerateButtonClickedCode()
        ElseIf sSelectedScriptMethod = "ButtonDialogClosed" Then
            Me.GenerateButtonDialogClosedCode()
        ElseIf sSelectedScriptMethod = "FieldGotFocus" Then
            Me.GenerateFieldGotFocusCode()
        ElseIf sSelectedScriptMethod = "TableCellGotFocus" Then
            Me.GenerateTableCellGotFocusCode()
        ElseIf sSelectedScriptMethod = "TableSelectionChanged" Then
            Me.GenerateTableSelectionChanged()
        ElseIf sSelectedScriptMethod = "TableActiveCellChanged" Then
            Me.GenerateTableActiveCellChanged()
        ElseIf sSelectedScriptMethod = "TabIndexChanged" Then
            Me.GenerateTabIndexChanged()
        ElseIf sSelectedScriptMethod = "BeforeTableCellComboBoxDropDown" Then
            Me.GenerateBeforeTableCellComboBoxDropDownCode()
        ElseIf sSelectedScriptMethod = "AfterTableCellComboBoxItemSelected" Then
            Me.GenerateAfterTableCellComboBoxItemSelectedCode()
        End If
    End Sub

    ''' <summary>
    ''' Only a committed choice of a new event refills the item list. The refill then regenerates
    ''' the code.
    ''' </summary>
    Private Sub uceEventType_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uceEventType.SelectionChangeCommitted
        UpdateScriptItems()
    End Sub

    ''' <summary>
    ''' Maps the event to its item list. The three combo box events get combo box fields, and the
    ''' field events, including AfterViewerLassoDrawn, get all fields. ButtonDialogClosed gets DB
    ''' lookup buttons and ButtonClicked gets all buttons. Every table-cell, table-row and
    ''' table-selection event, and TabIndexChanged, gets tables.
    ''' </summary>
    Private Sub UpdateScriptItems()
        Dim sSelectedScriptMethod As String

        sSelectedScriptMethod = Me.uceEventType.Text
        If sSelectedScriptMethod = "AfterComboboxItemSelected" Then
            Me.FillItemListWithComboBoxes()
        ElseIf sSelectedScriptMethod = "AfterFieldConfirmed" Then
            Me.FillItemListWithFields()
        ElseIf sSelectedScriptMethod = "AfterFieldChanged" Then
            Me.FillItemListWithFields()
        ElseIf sSelectedScriptMethod = "AfterTableCellConfirmed" Then
            Me.FillItemListWithTables()
        ElseIf sSelectedScriptMethod = "AfterTableCellChanged" Then
            Me.FillItemListWithTables()
        ElseIf sSelectedScriptMethod = "AfterTableRowAdded" Then
            Me.FillItemListWithTables()
        ElseIf sSelectedScriptMethod = "AfterViewerLassoDrawn" Then
            Me.FillItemListWithFields()
        ElseIf sSelectedScriptMethod = "BeforeTableRowDeleted" Then
            Me.FillItemListWithTables()
        ElseIf sSelectedScriptMethod = "InitializeComboBox" Then
            Me.FillItemListWithComboBoxes()
        ElseIf sSelectedScriptMethod = "InitializeTableComboBox" Then
            Me.FillItemListWithTables()
        ElseIf sSelectedScriptMethod = "BeforeComboBoxDropDown" Then
            Me.FillItemListWithComboBoxes()
        ElseIf sSelectedScriptMethod = "BeforeFieldGetFocus" Then
            Me.FillItemListWithFields()
        ElseIf sSelectedScriptMethod = "BeforeTableCellGetFocus" Then
            Me.FillItemListWithTables()
        ElseIf sSelectedScriptMethod = "ButtonClicked" Then
            Me.FillItemListWithButtons()
        ElseIf sSelectedScriptMethod = "ButtonDialogClosed" Then
            Me.FillItemListWithDBLookupButtons()
        ElseIf sSelectedScriptMethod = "FieldGotFocus" Then
            Me.FillItemListWithFields()
        ElseIf sSelectedScriptMethod = "TableCellGotFocus" Then
            Me.FillItemListWithTables()
        ElseIf sSelectedScriptMethod = "TableSelectionChanged" Then
            Me.FillItemListWithTables()
        ElseIf sSelectedScriptMethod = "TableActiveCellChanged" Then
            Me.FillItemListWithTables()
        ElseIf sSelectedScriptMethod = "TabIndexChanged" Then
            Me.FillItemListWithTables()
        ElseIf sSelectedScriptMethod = "BeforeTableCellComboBoxDropDown" Then
            Me.FillItemListWithTables()
        ElseIf sSelectedScriptMethod = "AfterTableCellComboBoxItemSelected" Then
            Me.FillItemListWithTables()
        End If

        ' When the list has entries, the fill's SetSelected already regenerates the code through
        ' SelectedIndexChanged. This explicit call also covers a list left empty.
        Me.UpdateScriptCode()
    End Sub

    ''' <summary>
    ''' Every generator with a Case list follows this shape. It writes a Sub header, then a Select
    ''' Case on the event's name argument. Each selected item, in selection order, adds a quoted
    ''' Case and a placeholder comment, and End select and End Sub close the text. Lines are joined
    ''' with CRLF and indented with tabs.
    ''' </summary>
    Private Sub GenerateAfterComboboxItemSelectedCode()
        Dim i As Integer
        Dim sCode As String
        Dim iMax As Integer

        ' In class mode this gives ValidationForm_AfterComboboxItemSelected with ComboboxName,
        ' pXDoc typed CscXDocument, SelectedIndex and SelectedText. In folder mode it gives
        ' ValidationPanel_AfterComboboxItemSelected with pXFolder typed CscXFolder.
        sCode = "Private Sub " & _objectName & "_AfterComboboxItemSelected(ByVal ComboboxName As String, ByVal p" & _typeNameShort & " As CASCADELib.Csc" & _typeNameLong & ", ByVal SelectedIndex As Long, ByVal SelectedText As String)" & vbCrLf
        sCode = sCode & vbTab & "select case ComboboxName" & vbCrLf

        ' With "Vendor" and "Total" selected, the loop adds case "Vendor" and case "Total", each
        ' followed by a placeholder line. With nothing selected, only the select case and End
        ' select lines remain between the header and End Sub.
        iMax = Me.lbEventItems.SelectedItems.Count
        For i = 0 To iMax - 1
            ' Chr(34) wraps each item name in double quotes so it becomes a string literal in the
            ' generated Case.
            sCode = sCode & vbTab & vbTab & "case " & Chr(34) & CStr(Me.lbEventItems.SelectedItems.Item(i)) & Chr(34) & vbCrLf
            sCode = sCode & vbTab & vbTab & vbTab & "' handle combobox here" & vbCrLf
        Next i
        sCode = sCode & vbTab & "End select" & vbCrLf

        sCode = sCode & "End Sub"

        Me.txtScriptCode.Text = sCode
    End Sub

    ''' <summary>
    ''' Switches on pField.Name. The field type joins the short part with Field, giving CscXDocField
    ''' in class mode and CscXFolderField in folder mode.
    ''' </summary>
    Private Sub GenerateAfterFieldConfirmedCode()
        Dim i As Integer
        Dim sCode As String
        Dim iMax As Integer

        sCode = "Private Sub " & _objectName & "_AfterFieldConfirmed(ByVal p" & _typeNameShort & " As CASCADELib.Csc" & _typeNameLong & ", ByVal pField As CASCADELib.Csc" & _typeNameShort & "Field)" & vbCrLf
        sCode = sCode & vbTab & "select case pField.Name" & vbCrLf

        iMax = Me.lbEventItems.SelectedItems.Count
        For i = 0 To iMax - 1
            sCode = sCode & vbTab & vbTab & "case " & Chr(34) & CStr(Me.lbEventItems.SelectedItems.Item(i)) & Chr(34) & vbCrLf
            sCode = sCode & vbTab & vbTab & vbTab & "' handle field here" & vbCrLf
        Next i
        sCode = sCode & vbTab & "End select" & vbCrLf

        sCode = sCode & "End Sub"

        Me.txtScriptCode.Text = sCode
    End Sub

    ''' <summary>
    ''' Offered only in class mode. The header adds page index, lasso position and size, and a ByRef
    ''' cancel flag. Like the field events it switches on pField.Name, so its list holds field
    ''' names.
    ''' </summary>
    Private Sub GenerateAfterViewerLassoDrawnCode()
        Dim i As Integer
        Dim sCode As String
        Dim iMax As Integer

        sCode = "Private Sub " & _objectName & "_AfterViewerLassoDrawn(ByVal p" & _typeNameShort & " As CASCADELib.Csc" & _typeNameLong & ", ByVal PageIndex As Long, ByVal pField As CASCADELib.Csc" & _typeNameShort & "Field, ByVal TopPos As Long, ByVal LeftPos As Long, ByVal Width As Long, ByVal Height As Long, ByRef bCancel As Boolean)" & vbCrLf
        sCode = sCode & vbTab & "select case pField.Name" & vbCrLf

        iMax = Me.lbEventItems.SelectedItems.Count
        For i = 0 To iMax - 1
            sCode = sCode & vbTab & vbTab & "case " & Chr(34) & CStr(Me.lbEventItems.SelectedItems.Item(i)) & Chr(34) & vbCrLf
            sCode = sCode & vbTab & vbTab & vbTab & "' handle field here" & vbCrLf
        Next i
        sCode = sCode & vbTab & "End select" & vbCrLf

        sCode = sCode & "End Sub"

        Me.txtScriptCode.Text = sCode
    End Sub

    ''' <summary>
    ''' Produces the same text as GenerateAfterFieldConfirmedCode except for the handler name.
    ''' </summary>
    Private Sub GenerateAfterFieldChangedCode()
        Dim i As Integer
        Dim sCode As String
        Dim iMax As Integer

        sCode = "Private Sub " & _objectName & "_AfterFieldChanged(ByVal p" & _typeNameShort & " As CASCADELib.Csc" & _typeNameLong & ", ByVal pField As CASCADELib.Csc" & _typeNameShort & "Field)" & vbCrLf
        sCode = sCode & vbTab & "select case pField.Name" & vbCrLf

        iMax = Me.lbEventItems.SelectedItems.Count
        For i = 0 To iMax - 1
            sCode = sCode & vbTab & vbTab & "case " & Chr(34) & CStr(Me.lbEventItems.SelectedItems.Item(i)) & Chr(34) & vbCrLf
            sCode = sCode & vbTab & vbTab & vbTab & "' handle field here" & vbCrLf
        Next i
        sCode = sCode & vbTab & "End select" & vbCrLf

        sCode = sCode & "End Sub"

        Me.txtScriptCode.Text = sCode
    End Sub

    ''' <summary>
    ''' The table generators write the ValidationForm prefix and XDoc types literally instead of
    ''' using the mode fields, which matches table events being listed only in class mode. The Case
    ''' labels are table names, compared against pField.Name.
    ''' </summary>
    Private Sub GenerateAfterTableCellConfirmedCode()
        Dim i As Integer
        Dim sCode As String
        Dim iMax As Integer

        sCode = "Private Sub ValidationForm_AfterTableCellConfirmed(pXDoc As CASCADELib.CscXDocument, pField As CASCADELib.CscXDocField, ByVal RowIndex As Long, ByVal ColumnIndex As Long)" & vbCrLf
        sCode = sCode & vbTab & "select case pField.Name" & vbCrLf

        iMax = Me.lbEventItems.SelectedItems.Count
        For i = 0 To iMax - 1
            sCode = sCode & vbTab & vbTab & "case " & Chr(34) & CStr(Me.lbEventItems.SelectedItems.Item(i)) & Chr(34) & vbCrLf
            sCode = sCode & vbTab & vbTab & vbTab & "' handle table here" & vbCrLf
        Next i
        sCode = sCode & vbTab & "End select" & vbCrLf

        sCode = sCode & "End Sub"

        Me.txtScriptCode.Text = sCode
    End Sub

    Private Sub GenerateAfterTableCellChangedCode()
        Dim i As Integer
        Dim sCode As String
        Dim iMax As Integer

        ' Adds NewText to the row and column indices.
        sCode = "Private Sub ValidationForm_AfterTableCellChanged(pXDoc As CASCADELib.CscXDocument, pField As CASCADELib.CscXDocField, ByVal RowIndex As Long, ByVal ColumnIndex As Long, ByVal NewText as String)" & vbCrLf
        sCode = sCode & vbTab & "select case pField.Name" & vbCrLf

        iMax = Me.lbEventItems.SelectedItems.Count
        For i = 0 To iMax - 1
            sCode = sCode & vbTab & vbTab & "case " & Chr(34) & CStr(Me.lbEventItems.SelectedItems.Item(i)) & Chr(34) & vbCrLf
            sCode = sCode & vbTab & vbTab & vbTab & "' handle table here" & vbCrLf
        Next i
        sCode = sCode & vbTab & "End select" & vbCrLf

        sCode = sCode & "End Sub"

        Me.txtScriptCode.Text = sCode
    End Sub

    Private Sub GenerateAfterTableRowAddedCode()
        Dim i As Integer
        Dim sCode As String
        Dim iMax As Integer

        ' Passes only RowIndex beyond the document and the table field.
        sCode = "Private Sub ValidationForm_AfterTableRowAdded(pXDoc As CASCADELib.CscXDocument, pField As CASCADELib.CscXDocField, ByVal RowIndex As Long)" & vbCrLf
        sCode = sCode & vbTab & "select case pField.Name" & vbCrLf

        iMax = Me.lbEventItems.SelectedItems.Count
        For i = 0 To iMax - 1
            sCode = sCode & vbTab & vbTab & "case " & Chr(34) & CStr(Me.lbEventItems.SelectedItems.Item(i)) & Chr(34) & vbCrLf
            sCode = sCode & vbTab & vbTab & vbTab & "' handle table here" & vbCrLf
        Next i
        sCode = sCode & vbTab & "End select" & vbCrLf

        sCode = sCode & "End Sub"

        Me.txtScriptCode.Text = sCode
    End Sub

    Private Sub GenerateBeforeTableRowDeletedCode()
        Dim i As Integer
        Dim sCode As String
        Dim iMax As Integer

        ' Same header shape as AfterTableRowAdded, for the moment before a row is deleted.
        sCode = "Private Sub ValidationForm_BeforeTableRowDeleted(pXDoc As CASCADELib.CscXDocument, pField As CASCADELib.CscXDocField, ByVal RowIndex As Long)" & vbCrLf
        sCode = sCode & vbTab & "select case pField.Name" & vbCrLf

        iMax = Me.lbEventItems.SelectedItems.Count
        For i = 0 To iMax - 1
            sCode = sCode & vbTab & vbTab & "case " & Chr(34) & CStr(Me.lbEventItems.SelectedItems.Item(i)) & Chr(34) & vbCrLf
            sCode = sCode & vbTab & vbTab & vbTab & "' handle table here" & vbCrLf
        Next i
        sCode = sCode & vbTab & "End select" & vbCrLf

        sCode = sCode & "End Sub"

        Me.txtScriptCode.Text = sCode
    End Sub

    ''' <summary>
    ''' Uses _objectName but switches on a FieldName string and passes ComboboxItems ByRef, so the
    ''' skeleton is where the handler supplies the combo box content. Its list holds combo box
    ''' fields.
    ''' </summary>
    Private Sub GenerateInitializeComboBoxCode()
        Dim i As Integer
        Dim sCode As String
        Dim iMax As Integer

        sCode = "Private Sub " & _objectName & "_InitializeComboBox(ByVal FieldName As String, ByRef ComboboxItems As String)" & vbCrLf
        sCode = sCode & vbTab & "select case FieldName" & vbCrLf

        iMax = Me.lbEventItems.SelectedItems.Count
        For i = 0 To iMax - 1
            sCode = sCode & vbTab & vbTab & "case " & Chr(34) & CStr(Me.lbEventItems.SelectedItems.Item(i)) & Chr(34) & vbCrLf
            sCode = sCode & vbTab & vbTab & vbTab & "' fill combobox here" & vbCrLf
        Next i
        sCode = sCode & vbTab & "End select" & vbCrLf

        sCode = sCode & "End Sub"

        Me.txtScriptCode.Text = sCode
    End Sub

    Private Sub GenerateInitializeTableComboBoxCode()
        Dim i As Integer
        Dim sCode As String
        Dim iMax As Integer

        ' Offered only in class mode, where _objectName is ValidationForm. Its list holds table
        ' names, and the header adds ColumnIndex.
        sCode = "Private Sub " & _objectName & "_InitializeTableComboBox(ByVal FieldName As String, ByVal ColumnIndex as Long, ByRef ComboboxItems As String)" & vbCrLf
        sCode = sCode & vbTab & "select case FieldName" & vbCrLf

        iMax = Me.lbEventItems.SelectedItems.Count
        For i = 0 To iMax - 1
            sCode = sCode & vbTab & vbTab & "case " & Chr(34) & CStr(Me.lbEventItems.SelectedItems.Item(i)) & Chr(34) & vbCrLf
            sCode = sCode & vbTab & vbTab & vbTab & "' fill combobox here" & vbCrLf
        Next i
        sCode = sCode & vbTab & "End select" & vbCrLf

        sCode = sCode & "End Sub"

        Me.txtScriptCode.Text = sCode
    End Sub

    Private Sub GenerateBeforeComboBoxDropDownCode()
        Dim i As Integer
        Dim sCode As String
        Dim iMax As Integer

        ' Switches on ComboboxName rather than a field object. ComboboxItems is written without
        ' ByVal or ByRef in the generated header.
        sCode = "Private Sub " & _objectName & "_BeforeComboBoxDropDown(ByVal ComboboxName As String, ByVal p" & _typeNameShort & " As CASCADELib.Csc" & _typeNameLong & ", ComboboxItems As String)" & vbCrLf
        sCode = sCode & vbTab & "select case ComboboxName" & vbCrLf

        iMax = Me.lbEventItems.SelectedItems.Count
        For i = 0 To iMax - 1
            sCode = sCode & vbTab & vbTab & "case " & Chr(34) & CStr(Me.lbEventItems.SelectedItems.Item(i)) & Chr(34) & vbCrLf
            sCode = sCode & vbTab & vbTab & vbTab & "' handle combobox here" & vbCrLf
        Next i
        sCode = sCode & vbTab & "End select" & vbCrLf

        sCode = sCode & "End Sub"

        Me.txtScriptCode.Text = sCode
    End Sub

    Private Sub GenerateBeforeFieldGetFocusCode()
        Dim i As Integer
        Dim sCode As String
        Dim iMax As Integer

        ' Switches on NextFocusField, the field about to get focus, so the selected names are
        ' matched against that field and not against LastFocusField.
        sCode = "Private Sub ValidationForm_BeforeFieldGetFocus(ByVal LastFocusField As String, ByVal NextFocusField As String, ByVal pXDoc As CASCADELib.CscXDocument)" & vbCrLf
        sCode = sCode & vbTab & "select case NextFocusField" & vbCrLf

        iMax = Me.lbEventItems.SelectedItems.Count
        For i = 0 To iMax - 1
            sCode = sCode & vbTab & vbTab & "case " & Chr(34) & CStr(Me.lbEventItems.SelectedItems.Item(i)) & Chr(34) & vbCrLf
            sCode = sCode & vbTab & vbTab & vbTab & "' handle field here" & vbCrLf
        Next i
        sCode = sCode & vbTab & "End select" & vbCrLf

        sCode = sCode & "End Sub"

        Me.txtScriptCode.Text = sCode
    End Sub

    Private Sub GenerateBeforeTableCellGetFocusCode()
        Dim i As Integer
        Dim sCode As String
        Dim iMax As Integer

        ' Table counterpart of the focus events, switching on pField.Name with row and column
        ' indices.
        sCode = "Private Sub ValidationForm_BeforeTableCellGetFocus(pXDoc As CASCADELib.CscXDocument, pField As CASCADELib.CscXDocField, ByVal RowIndex As Long, ByVal ColumnIndex As Long)" & vbCrLf
        sCode = sCode & vbTab & "select case pField.Name" & vbCrLf

        iMax = Me.lbEventItems.SelectedItems.Count
        For i = 0 To iMax - 1
            sCode = sCode & vbTab & vbTab & "case " & Chr(34) & CStr(Me.lbEventItems.SelectedItems.Item(i)) & Chr(34) & vbCrLf
            sCode = sCode & vbTab & vbTab & vbTab & "' handle table here" & vbCrLf
        Next i
        sCode = sCode & vbTab & "End select" & vbCrLf

        sCode = sCode & "End Sub"

        Me.txtScriptCode.Text = sCode
    End Sub

    ''' <summary>
    ''' Switches on ButtonName; its item list holds only DB lookup buttons.
    ''' </summary>
    Private Sub GenerateButtonDialogClosedCode()
        Dim i As Integer
        Dim sCode As String
        Dim iMax As Integer

        sCode = "Private Sub " & _objectName & "_ButtonDialogClosed(ByVal ButtonName As String, ByVal p" & _typeNameShort & " As CASCADELib.Csc" & _typeNameLong & ")" & vbCrLf
        sCode = sCode & vbTab & "select case ButtonName" & vbCrLf

        iMax = Me.lbEventItems.SelectedItems.Count
        For i = 0 To iMax - 1
            sCode = sCode & vbTab & vbTab & "case " & Chr(34) & CStr(Me.lbEventItems.SelectedItems.Item(i)) & Chr(34) & vbCrLf
            sCode = sCode & vbTab & vbTab & vbTab & "' handle button here" & vbCrLf
        Next i
        sCode = sCode & vbTab & "End select" & vbCrLf

        sCode = sCode & "End Sub"

        Me.txtScriptCode.Text = sCode
    End Sub

    ''' <summary>
    ''' Same shape as GenerateButtonDialogClosedCode, but its list holds every button.
    ''' </summary>
    Private Sub GenerateButtonClickedCode()
        Dim i As Integer
        Dim sCode As String
        Dim iMax As Integer

        sCode = "Private Sub " & _objectName & "_ButtonClicked(ByVal ButtonName As String, ByVal p" & _typeNameShort & " As CASCADELib.Csc" & _typeNameLong & ")" & vbCrLf
        sCode = sCode & vbTab & "select case ButtonName" & vbCrLf

        iMax = Me.lbEventItems.SelectedItems.Count
        For i = 0 To iMax - 1
            sCode = sCode & vbTab & vbTab & "case " & Chr(34) & CStr(Me.lbEventItems.SelectedItems.Item(i)) & Chr(34) & vbCrLf
            sCode = sCode & vbTab & vbTab & vbTab & "' handle button here" & vbCrLf
        Next i
        sCode = sCode & vbTab & "End select" & vbCrLf

        sCode = sCode & "End Sub"

        Me.txtScriptCode.Text = sCode
    End Sub

    ''' <summary>
    ''' Field focus handler built from the mode fields and switching on pField.Name.
    ''' </summary>
    Private Sub GenerateFieldGotFocusCode()
        Dim i As Integer
        Dim sCode As String
        Dim iMax As Integer

        sCode = "Private Sub " & _objectName & "_FieldGotFocus(ByVal p" & _typeNameShort & " As CASCADELib.Csc" & _typeNameLong & ", ByVal pField As CASCADELib.Csc" & _typeNameShort & "Field)" & vbCrLf
        sCode = sCode & vbTab & "select case pField.Name" & vbCrLf

        iMax = Me.lbEventItems.SelectedItems.Count
        For i = 0 To iMax - 1
            sCode = sCode & vbTab & vbTab & "case " & Chr(34) & CStr(Me.lbEventItems.SelectedItems.Item(i)) & Chr(34) & vbCrLf
            sCode = sCode & vbTab & vbTab & vbTab & "' handle field here" & vbCrLf
        Next i
        sCode = sCode & vbTab & "End select" & vbCrLf

        sCode = sCode & "End Sub"

        Me.txtScriptCode.Text = sCode
    End Sub

    ''' <summary>
    ''' This generator and the next three build no Select Case: they emit a header, one blank line
    ''' and End Sub. Their output therefore does not change with the item selection.
    ''' </summary>
    Private Sub GenerateTableCellGotFocusCode()
        Dim sCode As String = "Private Sub ValidationForm_TableCellGotFocus(pXDoc As CASCADELib.CscXDocument, pField As CASCADELib.CscXDocField, ByVal RowIndex As Long, ByVal ColumnIndex As Long)" & vbCrLf
        sCode = sCode & vbCrLf & "End Sub"
        Me.txtScriptCode.Text = sCode
    End Sub

    Private Sub GenerateTableSelectionChanged()
        ' The table arrives as a name string here rather than as a field object.
        Dim sCode As String = "Private Sub ValidationForm_TableSelectionChanged(ByVal TableName As String, pXDoc As CASCADELib.CscXDocument)" & vbCrLf
        sCode = sCode & vbCrLf & "End Sub"
        Me.txtScriptCode.Text = sCode
    End Sub

    Private Sub GenerateTableActiveCellChanged()
        Dim sCode As String = "Private Sub ValidationForm_TableActiveCellChanged(ByVal TableName As String, pXDoc As CASCADELib.CscXDocument)" & vbCrLf
        sCode = sCode & vbCrLf & "End Sub"
        Me.txtScriptCode.Text = sCode
    End Sub

    ''' <summary>
    ''' Takes only the document, with no table or field argument.
    ''' </summary>
    Private Sub GenerateTabIndexChanged()
        Dim sCode As String = "Private Sub ValidationForm_TabIndexChanged(pXDoc As CASCADELib.CscXDocument)" & vbCrLf
        sCode = sCode & vbCrLf & "End Sub"
        Me.txtScriptCode.Text = sCode
    End Sub

    Private Sub GenerateBeforeTableCellComboBoxDropDownCode()
        Dim i As Integer
        Dim sCode As String
        Dim iMax As Integer

        ' Switches on pField.Name for the table and passes ComboboxItems ByRef so the handler can
        ' supply the cell's entries.
        sCode = "Private Sub ValidationForm_BeforeTableCellComboBoxDropDown(ByVal pXDoc As CASCADELib.CscXDocument, ByVal pField As CASCADELib.CscXDocField, ByVal RowIndex As Long, ByVal ColumnIndex As Long, ByRef ComboboxItems As String)" & vbCrLf
        sCode = sCode & vbTab & "select case pField.Name" & vbCrLf

        iMax = Me.lbEventItems.SelectedItems.Count
        For i = 0 To iMax - 1
            sCode = sCode & vbTab & vbTab & "case " & Chr(34) & CStr(Me.lbEventItems.SelectedItems.Item(i)) & Chr(34) & vbCrLf
            sCode = sCode & vbTab & vbTab & vbTab & "' handle table here" & vbCrLf
        Next i
        sCode = sCode & vbTab & "End select" & vbCrLf

        sCode = sCode & "End Sub"

        Me.txtScriptCode.Text = sCode
    End Sub

    Private Sub GenerateAfterTableCellComboBoxItemSelectedCode()
        Dim i As Integer
        Dim sCode As String
        Dim iMax As Integer

        ' Adds the chosen index and text of the cell's combo box to the row and column indices.
        sCode = "Private Sub ValidationForm_AfterTableCellComboBoxItemSelected(ByVal pXDoc As CASCADELib.CscXDocument, ByVal pField As CASCADELib.CscXDocField, ByVal RowIndex As Long, ByVal ColumnIndex As Long, ByVal SelectedIndex As Long, ByVal SelectedText As String)" & vbCrLf
        sCode = sCode & vbTab & "select case pField.Name" & vbCrLf

        iMax = Me.lbEventItems.SelectedItems.Count
        For i = 0 To iMax - 1
            sCode = sCode & vbTab & vbTab & "case " & Chr(34) & CStr(Me.lbEventItems.SelectedItems.Item(i)) & Chr(34) & vbCrLf
            sCode = sCode & vbTab & vbTab & vbTab & "' handle table here" & vbCrLf
        Next i
        sCode = sCode & vbTab & "End select" & vbCrLf

        sCode = sCode & "End Sub"

        Me.txtScriptCode.Text = sCode
    End Sub

    ''' <summary>
    ''' Every change in the item selection regenerates the skeleton for the current event, so the
    ''' Case lines track the selected items.
    ''' </summary>
    Private Sub lbEventItems_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbEventItems.SelectedIndexChanged
        Me.UpdateScriptCode()
    End Sub

    ''' <summary>
    ''' Closing a form shown with ShowDialog ends the modal loop and only hides the form; the
    ''' Display helpers dispose it.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the application's script window for the object the wizard was opened on. That is the
    ''' class by name in class mode and the folder by name otherwise, so the generated text can be
    ''' pasted there.
    ''' </summary>
    Private Sub btnScript_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnScript.Click
        Select Case Me._parentType
            Case ParentType.ClassDef
                Galtarix.Locator.modInfo.pApplicationWindow.ShowScriptWindow(Me._cscClass.Name)
            Case Else
                Galtarix.Locator.modInfo.pApplicationWindow.ShowFolderScriptWindow(Me._cscFolderDef.Name)
        End Select
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalHelp()
    End Sub

    ''' <summary>
    ''' Copying takes only the selected text, so selecting all first copies the whole skeleton.
    ''' </summary>
    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        Me.txtScriptCode.SelectAll()
    End Sub

    Private Sub btnCopyToClipboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyToClipboard.Click
        Dim sSelectedText As String

        sSelectedText = Me.txtScriptCode.SelectedText
        ' The True argument keeps the text on the clipboard after the application exits.
        Clipboard.SetDataObject(sSelectedText, True)
    End Sub

    ''' <summary>
    ''' Opens web help at CONTEXTID. The registry path comes from GetWebHelpRegistryPath for the
    ''' section in modMain._oem, and modMain's message box title is passed along.
    ''' </summary>
    Private Sub InternalHelp()
        Galtarix.Shared.modHelp.ShowWebHelp(CONTEXTID, "ProjectBuilder", Galtarix.Mailroom.Common.modMain.GetWebHelpRegistryPath(modMain._oem.RegSection), "HelpRootPath", modMain.m_sMsgBoxTitle)
    End Sub
    ''' <summary>
    ''' F1 opens the same help as the Help button.
    ''' </summary>
    Private Sub dlgValidationScriptWizard_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F1 Then
            InternalHelp()
        End If
    End Sub
End Class
