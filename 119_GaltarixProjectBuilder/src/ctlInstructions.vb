' Shows the instructions of an instruction classifier for one selected class in a two-column tree
' grid, with the phrase text and the relevance, and lets the user add, delete, edit, import,
' export and drop text to create instructions. The host passes in the project with SetProject and
' the class with SetClass or DisplayInstructions; DisplayInstructions also stores the classifier,
' filters its instructions to the class ID and rebuilds the grid through UpdateInstructions. Each
' grid row keeps in its ItemData the position of its instruction in the filtered Instructions
' collection, so OnDelete and OnProperties still find the right instruction after the rows are
' sorted. A single dlgInstruction is shared by adding and editing, and it is closed whenever the
' class or project changes. Every change to the collection raises Changed.
Imports Galtarix.Cascade.AFC
Imports Galtarix.Memphis.TreeGrid
Imports Galtarix.Cascade.Project

Public Class ctlInstructions
    Inherits System.Windows.Forms.UserControl
    ''' <summary>
    ''' Raised by a text drop when no classifier is set; the drop goes on only if a handler has
    ''' supplied one by then (for example through DisplayInstructions), otherwise it is abandoned.
    ''' </summary>
    Public Event InstructionClassifierNeeded()
    ''' <summary>
    ''' Raised after a drop, add, delete, import or accepted property edit has changed the
    ''' classifier's instructions.
    ''' </summary>
    Public Event Changed()

    ''' <summary>
    ''' Row order of the grid; a column header click chooses it, and every rebuild applies it again.
    ''' </summary>
    Private Enum InstructionSorting
        InstructionSortingByPhrase = 0
        InstructionSortingByRelevance = 1
    End Enum

    Private Const vbCFFiles As Integer = 15
    ''' <summary>
    ''' Standard Windows clipboard format number for plain text; drops are only accepted and read in
    ''' this format.
    ''' </summary>
    Private Const vbCFText As Integer = 1

    Private m_oResMgr As System.Resources.ResourceManager
    ''' <summary>
    ''' Nothing means no class is selected: the toolbar is disabled, and drops, Add and Import are
    ''' refused with a message.
    ''' </summary>
    Private m_oClass As CscClass
    Private m_oInstructionClassifier As CscInstructionClassifier
    ''' <summary>
    ''' Only used by OnProperties to look up a class by its ID.
    ''' </summary>
    Private m_oProject As CscProject

    Private m_nPaintCount As Integer = 0
    ''' <summary>
    ''' Declared WithEvents so its Closing and Closed handlers below can detach the dialog and reset
    ''' this field; Nothing whenever no dialog is open.
    ''' </summary>
    Private WithEvents m_oDlgInstruction As dlgInstruction

    ''' <summary>
    ''' Starts as phrase order and keeps its value across rebuilds and class changes.
    ''' </summary>
    Private m_InstructionSorting As InstructionSorting = InstructionSorting.InstructionSortingByPhrase

    ''' <summary>
    ''' The resource manager has to exist before LocalizeMenu runs, because every caption is read
    ''' from it.
    ''' </summary>
    Public Sub New()

        'get the Resource Manager for localized strings
        m_oResMgr = New System.Resources.ResourceManager("Galtarix.ProjectBuilder.ctlInstructions_lng", GetType(frmMain).Module.Assembly)

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Applied again in the SystemColorsChanged handler at the end of the class.
        Call RefreshUltraLabel(lblHeader)
        ' Add any initialization after the InitializeComponent() call
        Call LocalizeMenu()
    End Sub

    ''' <summary>
    ''' Tools are looked up by fixed keys that ToolClick and EnableToolbar also use; only the
    ''' visible captions change with the language. Accelerator keys are then defined from the
    ''' language settings under the given registry path.
    ''' </summary>
    Private Sub LocalizeMenu()
        'Get each tool used in this control, change the text, then put it back in the tools collection.

        'Add Instruction
        utmInstructions.Tools.Item("Add Instruction").SharedProps.Caption = m_oResMgr.GetString("TOOL_AddInstruction")

        'Delete Instruction
        utmInstructions.Tools.Item("Delete Instruction").SharedProps.Caption = m_oResMgr.GetString("TOOL_DeleteInstruction")

        'Import
        utmInstructions.Tools.Item("Import").SharedProps.Caption = m_oResMgr.GetString("TOOL_Import")

        'Export
        utmInstructions.Tools.Item("Export").SharedProps.Caption = m_oResMgr.GetString("TOOL_Export")

        'properties
        utmInstructions.Tools.Item("Properties").SharedProps.Caption = m_oResMgr.GetString("TOOL_Properties")

        'Get all shortcut keys according to current language
        Call Galtarix.Shared.modToolbar.DefineAcceleratorKeys(utmInstructions, "SOFTWARE\Galtarix\Transformation\4.0\Languages")
    End Sub


    ''' <summary>
    ''' Unlike SetClass, the header text and the toolbar state are left as they were.
    ''' </summary>
    Public Sub Clear()
        ''''''''''''''''''''''''''''''''''''''''''''''''''''
        '
        '       Empty the Tree.  Note that it's important to set m_oClass
        '       to Nothing as we use that to indicate that we have no instruction
        '       classifier (which we do in this case).
        '
        ''''''''''''''''''''''''''''''''''''''''''''''''''''

        Tree_Instructions.Clear()
        m_oClass = Nothing
        m_oInstructionClassifier = Nothing
        'make sure to hide the Dialog
        If Not m_oDlgInstruction Is Nothing Then
            ' Closing fires the Closing and Closed handlers below; the field is still reset
            ' explicitly afterwards.
            Call m_oDlgInstruction.Close()
            m_oDlgInstruction = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Only the header, the dialog and the toolbar are updated here; the grid keeps its rows until
    ''' DisplayInstructions or a rebuild runs. For a class named Invoice the header becomes a
    ''' leading space plus the ClassificationDesignFor text formatted with Invoice.
    ''' </summary>
    Public Sub SetClass(ByVal oClass As CscClass)
        m_oClass = oClass
        'make sure to hide the Dialog
        If Not m_oDlgInstruction Is Nothing Then
            Call m_oDlgInstruction.Close()
            m_oDlgInstruction = Nothing
        End If
        If m_oClass Is Nothing Then
            lblHeader.Text = " " & m_oResMgr.GetString("ClassificationDesign")
        Else
            lblHeader.Text = " " & String.Format(m_oResMgr.GetString("ClassificationDesignFor"), m_oClass.Name)
        End If

        EnableToolbar()
    End Sub

    ''' <summary>
    ''' Closes any open instruction dialog, because that dialog may belong to the previous project.
    ''' </summary>
    Public Sub SetProject(ByVal oProject As CscProject)
        m_oProject = oProject
        'make sure to hide the Dialog
        If Not m_oDlgInstruction Is Nothing Then
            Call m_oDlgInstruction.Close()
            m_oDlgInstruction = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The grid is set up on load, not in the constructor, and the header falls back to the text
    ''' shown when no class is selected.
    ''' </summary>
    Private Sub ctlInstructions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitTree()
        EnableToolbar()
        lblHeader.Text = " " & m_oResMgr.GetString("ClassificationDesign")
    End Sub

    ''' <summary>
    ''' Column 0 holds the joined phrase text and column 1 the relevance, the layout
    ''' UpdateInstructions fills. With manual OLE drop, only the OLEDragOver and OLEDragDrop
    ''' handlers decide what is accepted. OnDelete depends on simple multi-select, reading every
    ''' selected row through SelCount.
    ''' </summary>
    Private Sub InitTree()
        'with Tree_Instructions
        With Tree_Instructions
            .Clear()

            'set column parameter for TreeGrid
            .Columns = 2

            'use openEnded column for easer dragNdrop
            .OpenEnded = True

            .set_ColumnText(0, m_oResMgr.GetString("TreeHeaderInstruction"))
            .set_ColumnText(1, m_oResMgr.GetString("TreeHeaderRelevance"))

            'set row display options
            .RowColText = "  "
            .RowHeaderAppearance = RowHeaderAppearanceConstants.mpsNoFrame

            'selection behaviour
            .SelectStyle = SelectStyleConstants.mpsSelectWholeRow

            'show column headers
            .ColHeaderAppearance = HeaderAppearanceConstants.mpsThreeD

            'allow OLE drop
            .OLEDropMode = OLEDropModeConstants.mpsOLEDropManual

            'OLEStuff
            .DropHighlightStyle = DropHighlightStyleConstants.mpsThreeDNone
            .NoFocusStyle = NoFocusStyleConstants.mpsNoFocusDotted
            .MultiSelect = MultiSelectConstants.mpsSimpleMulti

        End With
    End Sub

    ''' <summary>
    ''' A missing class gives class ID 0, which clears the grid. For class ID 7 the filter becomes
    ''' "7", so Count and Item on Instructions only see that class's instructions, and the ItemData
    ''' indices stored in UpdateInstructions are positions in that filtered list.
    ''' </summary>
    Public Sub DisplayInstructions( _
        ByVal oClass As CscClass, _
        ByVal InstrCls As CscInstructionClassifier)

        Dim nClassID As Integer
        m_oClass = oClass

        'determine the class ID for filtering the instructions
        If Not oClass Is Nothing Then
            nClassID = oClass.ClassID
        End If

        'if a ctlInstructions is used with a classifier for the first time, 
        'ClassifierClass.Instructions() has to filter class ID as well,
        'because TreeGrid in ctlInstructions calls Instructions via an index
        If Tree_Instructions.ListCount > 0 Then
            ' Moves the grid back to its first row before the filter changes the number of
            ' instructions it can index.
            Tree_Instructions.TopIndex = 0
            Tree_Instructions.ListIndex = 0
        End If

        m_oInstructionClassifier = InstrCls
        If Not m_oInstructionClassifier Is Nothing AndAlso nClassID > 0 Then
            ' The cast reaches the Filter property; with class ID 0 the filter keeps its previous
            ' value.
            CType(m_oInstructionClassifier.Instructions, ICscInstructions).Filter = CStr(nClassID)
        End If

        If m_oInstructionClassifier Is Nothing OrElse nClassID = 0 Then
            Tree_Instructions.Clear()
        Else
            UpdateInstructions()
        End If

        ' Turns classifier debugging on, tagged with the class ID, only when a class is shown;
        ' when InstrCls is Nothing, the previous classifier's debugging state is not touched.
        If Not InstrCls Is Nothing Then
            'turn Debugging on or off
            If nClassID > 0 Then
                InstrCls.DebuggingActive = True
                InstrCls.DebuggingTag = "CDeb"
                InstrCls.DebuggingClassId = nClassID
            Else
                InstrCls.DebuggingActive = False
            End If
        End If

        EnableToolbar()
    End Sub

    ''' <summary>
    ''' With no class all five tools are off. With a class but an empty grid, only Add Instruction
    ''' and Import stay enabled, because both can create a missing classifier and neither needs an
    ''' existing row.
    ''' </summary>
    Private Sub EnableToolbar()
        If m_oClass Is Nothing Then
            ' Disabled toolbar.
            utmInstructions.Tools.Item("Add Instruction").SharedProps.Enabled = False
            utmInstructions.Tools.Item("Delete Instruction").SharedProps.Enabled = False
            utmInstructions.Tools.Item("Properties").SharedProps.Enabled = False
            utmInstructions.Tools.Item("Import").SharedProps.Enabled = False
            utmInstructions.Tools.Item("Export").SharedProps.Enabled = False
        Else
            ' Enable toolbar.
            utmInstructions.Tools.Item("Add Instruction").SharedProps.Enabled = True
            utmInstructions.Tools.Item("Delete Instruction").SharedProps.Enabled = True
            utmInstructions.Tools.Item("Properties").SharedProps.Enabled = True
            utmInstructions.Tools.Item("Import").SharedProps.Enabled = True
            utmInstructions.Tools.Item("Export").SharedProps.Enabled = True

            If Tree_Instructions.ListCount = 0 Then
                utmInstructions.Tools.Item("Delete Instruction").SharedProps.Enabled = False
                utmInstructions.Tools.Item("Properties").SharedProps.Enabled = False
                utmInstructions.Tools.Item("Export").SharedProps.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds every row from the filtered collection. Each row joins the instruction's phrases
    ''' with " + " and puts "! " before each negated phrase. For example, "invoice" followed by a
    ''' negated "credit" shows as "invoice + ! credit". BulkUpdate holds back redrawing while the
    ''' rows are added.
    ''' </summary>
    Private Sub UpdateInstructions()
        Try
            If m_oInstructionClassifier Is Nothing Then Exit Sub ' No instructions at all.
            If m_oClass Is Nothing Then Exit Sub ' No class, no instructions.
            Dim nClassID As Integer = m_oClass.ClassID
            ' Scroll position and selection are stored as row positions, so after a resort or a
            ' deletion the same position may show a different instruction.
            Dim nOldTopIndex As Integer = Tree_Instructions.TopIndex
            Dim nOldIndex As Integer = Tree_Instructions.ListIndex

            Tree_Instructions.BulkUpdate = True
            Tree_Instructions.Clear()

            Dim nCount As Integer = m_oInstructionClassifier.Instructions.Count
            Dim i As Integer
            For i = 0 To nCount - 1
                Dim Instruction As CscInstruction = m_oInstructionClassifier.Instructions.Item(i)

                Dim nNumOfPhrases As Integer = Instruction.Phrases.Count
                Dim sInstruction As String = ""
                Dim nCount2 As Integer
                For nCount2 = 0 To nNumOfPhrases - 1
                    If Instruction.Phrases.Item(nCount2).NotFlag = True Then
                        sInstruction = sInstruction & "! "
                    End If
                    sInstruction = sInstruction & Instruction.Phrases.Item(nCount2).Phrase
                    If nCount2 < nNumOfPhrases - 1 Then
                        sInstruction = sInstruction & " + "
                    End If
                Next

                Dim nIndex As Integer = Tree_Instructions.AddItem(sInstruction)
                Tree_Instructions.set_CellText(nIndex, 1, CStr(Instruction.Relevance))
                Tree_Instructions.set_ItemData(nIndex, i)
            Next

            ' Sort according to context menu selection.
            Call SortInstructions()

            Tree_Instructions.MakeRowHeaderOptimal()
            Tree_Instructions.BulkUpdate = False

            Tree_Instructions.TopIndex = nOldTopIndex
            ' Clamps the old row to the new row count: an old index of 5 with 3 rows becomes 2. An
            ' empty grid gives -1, which, like a previous no-selection value of -1, becomes 0.
            If nOldIndex >= Tree_Instructions.ListCount Then
                nOldIndex = Tree_Instructions.ListCount - 1
            End If
            If nOldIndex = -1 Then
                nOldIndex = 0
            End If
            Tree_Instructions.ListIndex = nOldIndex
            Tree_Instructions.set_Selected(nOldIndex, True)
        Catch ex As Exception
            ' Resets the cursor and reports the error instead of letting it escape the event that
            ' triggered the rebuild.
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Call Galtarix.Shared.dlgErrorMessage.ShowErrorEx(ex, "", "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Relevance is stored as cell text, so the relevance column needs the numeric sort type; a
    ''' text sort would put "10" before "9".
    ''' </summary>
    Private Sub SortInstructions()
        Select Case m_InstructionSorting
            Case InstructionSorting.InstructionSortingByPhrase
                Tree_Instructions.SortDependents(-1, 0, SortTypeConstants.mpsSortAlphaNoCase)
            Case InstructionSorting.InstructionSortingByRelevance
                Tree_Instructions.SortDependents(-1, 1, SortTypeConstants.mpsSortNumericLong)
        End Select
    End Sub

    ''' <summary>
    ''' Lets the host close the shared instruction dialog without changing the class or project.
    ''' </summary>
    Public Sub HideInstructionProperties()
        'make sure to hide the Dialog
        If Not m_oDlgInstruction Is Nothing Then
            Call m_oDlgInstruction.Close()
            m_oDlgInstruction = Nothing
        End If
    End Sub

    Private Sub Tree_Instructions_ItemClick(ByVal eventSender As System.Object, ByVal eventArgs As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemClickEvent) Handles Tree_Instructions.ItemClick
        ' A row index of -1 with a column number means the click was on a column header. Header
        ' clicks change the stored sort order, so later rebuilds keep it.
        If eventArgs.index = -1 And eventArgs.colNum >= 0 Then
            ' Clicked on a column header. Deal with sorting.
            If eventArgs.colNum = 0 Then
                m_InstructionSorting = InstructionSorting.InstructionSortingByPhrase
                Call SortInstructions()
            ElseIf eventArgs.colNum = 1 Then
                m_InstructionSorting = InstructionSorting.InstructionSortingByRelevance
                Call SortInstructions()
            End If
        ElseIf eventArgs.button = 2 And eventArgs.areaType <> AreaTypeConstants.mpsOnRowHeader Then
            ' Right-click over instruction. Show local popup menu.
            utmInstructions.Tools.Item("Delete Instruction").SharedProps.Enabled = True
            ' Re-enables the two row tools before the popup appears, whatever EnableToolbar set
            ' last.
            utmInstructions.Tools.Item("Properties").SharedProps.Enabled = True

            utmInstructions.ShowPopup("CMenuInstruction")
        End If
    End Sub

    ''' <summary>
    ''' Edits the instruction of the current row, the same as the Properties tool.
    ''' </summary>
    Private Sub Tree_Instructions_ItemDblClick(ByVal eventSender As System.Object, ByVal eventArgs As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemDblClickEvent) Handles Tree_Instructions.ItemDblClick
        ''''''''''''''''''''''''''''''''''''''''''''''''''
        '   A doubleclick in the InstructionTree: Show the
        '   properties of the selected instruction
        ''''''''''''''''''''''''''''''''''''''''''''''''''
        OnProperties()
    End Sub

    ''' <summary>
    ''' Checks run in order: a class must be selected, then a classifier must exist or be supplied
    ''' through InstructionClassifierNeeded. Then only plain text is accepted, for a class ID above
    ''' 0. The dropped text becomes a new one-phrase instruction for the class. It is appended, the
    ''' grid is rebuilt, its row is selected and scrolled into view, and the properties dialog opens
    ''' for it.
    ''' </summary>
    Private Sub Tree_Instructions_OLEDragDrop(ByVal eventSender As System.Object, ByVal eventArgs As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_OLEDragDropEvent) Handles Tree_Instructions.OLEDragDrop
        If m_oClass Is Nothing Then
            MessageBox.Show(m_oResMgr.GetString("MsgBoxSelectClass"), m_IOEM.MsgBoxTitle)
            Exit Sub
        End If

        If m_oInstructionClassifier Is Nothing Then
            RaiseEvent InstructionClassifierNeeded()
            If m_oInstructionClassifier Is Nothing Then
                Exit Sub
            End If
        End If

        eventArgs.effect = DROPEFFECT_NONE
        Dim nClassID As Integer = m_oClass.ClassID

        If nClassID > 0 And eventArgs.pData.GetFormat(vbCFText) Then
            ' Value 1 is the standard OLE copy effect; without it the drop is refused.
            eventArgs.effect = 1
            'retrieve the dropped value from the clipboard
            Dim strPhrase As String = CStr(eventArgs.pData.GetData(vbCFText))

            'creating a WordGroup account for the Instruction
            Dim CscInstructionPhrase As New CscInstructionPhrase
            CscInstructionPhrase.Phrase = strPhrase

            'creating the Instruction
            Dim CscInstruction As New CscInstruction
            Dim sClassName As String = m_oClass.Name
            CscInstruction.Phrases.Append(CscInstructionPhrase)
            CscInstruction.ClassID = nClassID

            'adding the new instruction to the Instructions collection
            m_oInstructionClassifier.Instructions.Append(CscInstruction)

            'Update list
            Call UpdateInstructions()
            RaiseEvent Changed()

            ' An appended instruction is last in the filtered collection, so its ItemData equals
            ' the highest row index. For example, 4 instructions before the drop give it ItemData
            ' 4, and the search finds whichever row it landed on after sorting.
            Dim nNewIndex As Integer = FindItemData(Tree_Instructions.ListCount - 1)
            Tree_Instructions.set_Selected(nNewIndex, True)
            Tree_Instructions.ListIndex = nNewIndex
            Tree_Instructions.MakeCellVisible(nNewIndex, 0)

            Call OnProperties()
        End If
    End Sub

    ''' <summary>
    ''' Linear search from an instruction index to its current row; returns -1 when no row holds
    ''' that value.
    ''' </summary>
    Private Function FindItemData(ByVal DataValue As Integer) As Integer
        Dim i As Integer
        For i = 0 To Tree_Instructions.ListCount - 1
            If Tree_Instructions.get_ItemData(i) = DataValue Then
                Return i
            End If
        Next
        Return -1
    End Function

    Private Sub Tree_Instructions_OLEDragOver(ByVal eventSender As System.Object, ByVal eventArgs As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_OLEDragOverEvent) Handles Tree_Instructions.OLEDragOver
        ' Only the data format is checked here; a missing class or classifier is handled in the
        ' drop handler.
        eventArgs.effect = DROPEFFECT_NONE
        If eventArgs.pData.GetFormat(vbCFText) Then
            eventArgs.effect = 1
        End If
    End Sub

    ''' <summary>
    ''' Returns 1 when the first value is smaller and -1 when it is larger, the reverse of the usual
    ''' sign order. For "10" against "9" the result is -1. Text that does not convert to an integer
    ''' compares as equal.
    ''' </summary>
    Private Sub Tree_Instructions_SortCompare(ByVal eventSender As System.Object, ByVal eventArgs As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_SortCompareEvent) Handles Tree_Instructions.SortCompare
        'Do a numeric compare in Relevance column.
        Try
            Dim lValue1 As Integer = CInt(eventArgs.stringVal1)
            Dim lValue2 As Integer = CInt(eventArgs.stringVal2)
            If lValue1 < lValue2 Then
                eventArgs.retVal = 1
            ElseIf lValue1 > lValue2 Then
                eventArgs.retVal = -1
            Else
                eventArgs.retVal = 0
            End If
        Catch ex As Exception
            eventArgs.retVal = 0
        End Try
    End Sub

    Private Sub utmInstructions_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles utmInstructions.ToolClick
        ' These keys must match the ones used in LocalizeMenu and EnableToolbar; renaming a tool
        ' needs all three changed.
        Select Case e.Tool.Key
            Case "Add Instruction"
                OnAdd()
            Case "Delete Instruction"
                OnDelete()
            Case "Properties"
                OnProperties()
            Case "Import"
                OnImport()
            Case "Export"
                OnExport()
        End Select
    End Sub

    Private Sub utmInstructions_BeforeToolbarListDropdown(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.BeforeToolbarListDropdownEventArgs) Handles utmInstructions.BeforeToolbarListDropdown
        ' The toolbar's list dropdown is always cancelled, so it never opens.
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Selected rows are turned into instruction indices through ItemData, sorted in ascending
    ''' order and removed from the highest down. For selected indices 5, 2 and 7, removal runs 7, 5,
    ''' 2; removing 2 first would shift 5 to 4 and 7 to 6. The toolbar is refreshed even when the
    ''' user cancels or an error is reported.
    ''' </summary>
    Public Sub OnDelete()
        Dim i As Integer
        Try
            If m_oInstructionClassifier Is Nothing Then Exit Sub 'no InstructionClassifier -> we have no instructions

            ' Determine what instructions to delete. We turn them into a list of index numbers into m_oInstructionClassifier.
            ' If the user selects a row in the TreeGrid, that index is stored in the ItemData. To accomodate sort order,
            ' we fill a list here with these ItemData values.
            Dim nInstrList As New System.Collections.Generic.List(Of Integer)
            ' First fill the list with values.
            For i = 0 To Tree_Instructions.SelCount - 1
                Dim nListIndex As Integer = Tree_Instructions.get_ListSelection(i)
                Dim nInstrIndex As Integer = Tree_Instructions.get_ItemData(nListIndex)
                nInstrList.Add(nInstrIndex)
            Next

            If nInstrList.Count > 0 Then
                If MessageBox.Show(m_oResMgr.GetString("DelInstruction"), m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNo) = DialogResult.Yes Then
                    ' Sort index list in increasing value.
                    nInstrList.Sort()

                    ' Now delete instructions; delete from the end of list, so
                    ' that indices aren't affected by deletions of lower indices.
                    For i = nInstrList.Count - 1 To 0 Step -1
                        Dim nInstrIndex As Integer = nInstrList.Item(i)
                        Dim Instruction As CscInstruction = m_oInstructionClassifier.Instructions.Item(nInstrIndex)
                        m_oInstructionClassifier.Instructions.Remove(nInstrIndex)
                    Next

                    Call UpdateInstructions()
                    RaiseEvent Changed()
                End If
            End If

        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Galtarix.Shared.dlgErrorMessage.ShowErrorEx(ex, "", "", False)
        End Try
        EnableToolbar()
    End Sub

    ''' <summary>
    ''' Returns the current class's ID and, through InstructionIndex, the ItemData of the current
    ''' row; both are -1 when no row is current. With a current row it reads m_oClass, so a class
    ''' must be set.
    ''' </summary>
    Public Function GetInstructionProperties(ByRef InstructionIndex As Integer) As Integer
        If Tree_Instructions.ListIndex >= 0 Then
            Dim nListIndex As Integer = Tree_Instructions.ListIndex
            InstructionIndex = Tree_Instructions.get_ItemData(nListIndex)
            Return m_oClass.ClassID
        Else
            InstructionIndex = -1
            Return -1
        End If
    End Function

    ''' <summary>
    ''' A missing classifier is first requested from pfrmMain; the append below uses
    ''' m_oInstructionClassifier, so that request has to have set it. The new instruction belongs to
    ''' the current class and is only appended when the dialog leaves Cancel False. The shared
    ''' dialog is created on first use and reused.
    ''' </summary>
    Public Sub OnAdd()
        Dim Cancel As Boolean
        Try
            If m_oClass Is Nothing Then
                MessageBox.Show(m_oResMgr.GetString("MsgBoxSelectClass"), m_IOEM.MsgBoxTitle)
                Exit Sub
            End If

            If m_oInstructionClassifier Is Nothing Then
                If pfrmMain.InsertInstructionClassifier() = False Then
                    Exit Sub
                End If
            End If

            Dim Instruction As CscInstruction = New CscInstructionClass
            Instruction.ClassID = m_oClass.ClassID

            If m_oDlgInstruction Is Nothing Then
                m_oDlgInstruction = New dlgInstruction
            End If
            m_oDlgInstruction.DisplayInstruction(Instruction, Cancel)
            If Cancel = False Then
                m_oInstructionClassifier.Instructions.Append(Instruction)
                Call UpdateInstructions()
                RaiseEvent Changed()
            End If

        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Galtarix.Shared.dlgErrorMessage.ShowErrorEx(ex, "", "", False)
        End Try
        EnableToolbar()
    End Sub

    ''' <summary>
    ''' Without a class, class number 0 is passed and the file name comes from the AllClasses text;
    ''' otherwise a class named Invoice suggests Invoice.ins. Export does not change the
    ''' instructions, so no Changed event is raised.
    ''' </summary>
    Public Sub OnExport()
        If m_oInstructionClassifier Is Nothing Then
            Exit Sub 'no InstructionClassifier -> we have no instructions
        End If

        Dim nClassNumber As Integer
        Dim sClassName As String

        If m_oClass Is Nothing Then
            'Export all instructions for all classes
            nClassNumber = 0
            sClassName = m_oResMgr.GetString("AllClasses")
        Else
            'only export instructions for current class
            nClassNumber = m_oClass.ClassID
            sClassName = m_oClass.Name
        End If

        With sfDlg
            .DefaultExt = ".ins"
            .Title = m_oResMgr.GetString("ExportInstructions")
            .FileName = sClassName + ".ins"
            .Filter = m_oResMgr.GetString("InstructionFilter")
            If .ShowDialog() = DialogResult.Cancel Then
                Exit Sub
            End If
        End With

        Dim sFilePath As String = sfDlg.FileName

        Try
            m_oInstructionClassifier.ExportXML(sFilePath, nClassNumber)
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Galtarix.Shared.dlgErrorMessage.ShowErrorEx(ex, "", "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Imported instructions go to the current class ID, which is why a class is required.
    ''' Cancelling the file dialog returns before the toolbar refresh, while an import error still
    ''' reaches it.
    ''' </summary>
    Public Sub OnImport()
        Dim nClassNumber As Integer

        If m_oClass Is Nothing Then
            MessageBox.Show(m_oResMgr.GetString("MsgBoxSelectClass"), m_IOEM.MsgBoxTitle)
            Exit Sub
        End If

        If m_oInstructionClassifier Is Nothing Then
            If pfrmMain.InsertInstructionClassifier() = False Then
                Exit Sub
            End If
        End If

        nClassNumber = m_oClass.ClassID

        With ofDlg
            .DefaultExt = ".ins"
            .Title = m_oResMgr.GetString("ImportInstructions")
            .FileName = ""
            .Filter = m_oResMgr.GetString("InstructionFilter")
            If .ShowDialog() = DialogResult.Cancel Then
                Exit Sub
            End If
        End With
        Dim sFilePath As String = ofDlg.FileName

        Try
            m_oInstructionClassifier.ImportXml(sFilePath, nClassNumber)
            UpdateInstructions()
            RaiseEvent Changed()
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Galtarix.Shared.dlgErrorMessage.ShowErrorEx(ex, "", "", False)
        End Try

        EnableToolbar()
    End Sub

    ''' <summary>
    ''' The dialog is created before the classifier check. The row's instruction index comes from
    ''' GetInstructionProperties, and m_oProject must be set for the class lookup. The grid is
    ''' rebuilt and Changed raised only when the dialog returns True and Cancel stays False.
    ''' </summary>
    Public Sub OnProperties()
        Try
            If m_oDlgInstruction Is Nothing Then
                m_oDlgInstruction = New dlgInstruction
            End If
            If m_oInstructionClassifier Is Nothing Then
                Exit Sub 'no InstructionClassifier -> we have no instructions
            End If

            Dim sClassName As String
            Dim Instruction As CscInstruction

            Dim nInstructionIndex As Integer
            Dim nClassNumber As Integer = GetInstructionProperties(nInstructionIndex)
            If nClassNumber >= 0 Then
                Instruction = m_oInstructionClassifier.Instructions.Item(nInstructionIndex)
                sClassName = m_oProject.ClassByID(nClassNumber).Name
                Dim Cancel As Boolean = False
                Dim bProperties As Boolean = m_oDlgInstruction.DisplayInstruction(Instruction, Cancel)
                If bProperties = True And Cancel = False Then
                    Call UpdateInstructions()
                    RaiseEvent Changed()
                End If
            End If
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Galtarix.Shared.dlgErrorMessage.ShowErrorEx(ex, "", "", False)
        End Try

    End Sub

    Private Sub m_oDlgInstruction_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_oDlgInstruction.Closed
        'erase the variable when the window has been closed
        '  in case of a Clear, the variable will also be erased;
        '  this is accounted for in the Clear function
        m_oDlgInstruction = Nothing
    End Sub

    Private Sub m_oDlgInstruction_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles m_oDlgInstruction.Closing
        'remove the InstructionDialog as a child object of the ProjectBuilder
        If Not m_oDlgInstruction Is Nothing Then
            ' Removes the dialog from the owned forms of the form hosting this control, so that
            ' form no longer keeps it as an owned window.
            Me.ParentForm.RemoveOwnedForm(m_oDlgInstruction)
        End If
    End Sub

    Private Sub lblHeader_SystemColorsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblHeader.SystemColorsChanged
        ' Applies the label's look again when the system colors change.
        Call RefreshUltraLabel(lblHeader)
    End Sub
End Class
