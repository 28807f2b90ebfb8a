' A user control that lists extraction results in a tree grid, either for one document's fields in
' four columns or for a folder's fields in three, and rebuilds the grid layout whenever the mode
' changes. SetDocnode and SetFolder set m_Mode and the source object, then refill the grid. In
' document mode, clicks and caret moves drive the linked viewer's highlight and page. A table
' dialog, created on double-click of a table field, follows the caret while it stays open.
' Highlighting does nothing until SetViewer has supplied a viewer, and the dialog reference is
' cleared by its own Closing event.
Imports Galtarix.Cascade.XDoc
Imports System.Resources
Imports Galtarix.Cascade.Project
Imports Infragistics.Win.UltraWinToolbars
Imports System.ComponentModel

Public Class ctlFieldView

#Region " Windows Form Designer generated code "


#End Region

    ''' <summary>
    ''' Selects which source the grid shows; the tooltip, double-click and highlight code return
    ''' early in modeFolder instead of reading m_oXDoc.
    ''' </summary>
    Public Enum eMode
        modeFolder
        modeXDoc
    End Enum
    Private m_oResMgr As ResourceManager

    Private m_oXDoc As CscXDocument
    Private m_oViewer As frmDocView
    Private m_ClassName As String
    Private m_nPaintCount As Integer = 0
    Private m_oProject As CscProject
    ''' <summary>
    ''' Declared WithEvents so its Closing event can drop form ownership and reset this reference,
    ''' letting the next double-click create a fresh dialog.
    ''' </summary>
    Private WithEvents m_oDlgTableView As Galtarix.ProjectExtension.dlgTableView
    Private m_oXFolder As CscXFolder
    ''' <summary>
    ''' Stays modeXDoc until SetFolder is called; SetDocnode switches it back.
    ''' </summary>
    Private m_Mode As eMode = eMode.modeXDoc

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Applies the label colors at construction; the SystemColorsChanged handler repeats this
        ' when the system palette changes.
        modColorLabel.RefreshUltraLabel(lblHeader)

        'Add any initialization after the InitializeComponent() call
        m_oResMgr = New ResourceManager("Galtarix.ProjectBuilder.ctlFieldView_lng", GetType(frmMain).Module.Assembly)
    End Sub

    ''' <summary>
    ''' Resetting ClassName to empty makes the text box show the localized "not classified"
    ''' placeholder.
    ''' </summary>
    Public Sub Clear()
        Tree_Results.Clear()
        ClassName = ""
    End Sub

    ''' <summary>
    ''' Switches to folder mode. With a null folder only the header text changes, and the grid keeps
    ''' whatever it showed before.
    ''' </summary>
    Public Sub SetFolder(ByVal oXFolder As CscXFolder, ByVal oProject As CscProject)
        m_Mode = eMode.modeFolder
        m_oXFolder = oXFolder
        m_oProject = oProject

        If oXFolder Is Nothing Then
            lblHeader.Text = " " & m_oResMgr.GetString("ExtractionResults")
        Else
            lblHeader.Text = " " & m_oResMgr.GetString("ExtractionResultsForFolder")
            Me.Enabled = True
            UpdateTree_ResultsFolder()
            ' Folders deeper than the project's maximum folder level still get their fields
            ' listed, but ClassName keeps its previous value.
            If oXFolder.Level > oProject.GetMaxFolderLevel Then
                Exit Sub
            End If
            Dim sClassName As String
            ' An empty display name falls back to the name of the project's folder definition at
            ' that level.
            If Len(oXFolder.Displayname) = 0 Then
                sClassName = oProject.FolderByLevel(oXFolder.Level).Name
            Else
                sClassName = oXFolder.Displayname
            End If
            ClassName = sClassName
        End If
    End Sub

    ''' <summary>
    ''' The class name comes from the argument unless the node has an "XDoc" representation, whose
    ''' ExtractionClass then overrides it. Without a node or representation, m_oXDoc becomes Nothing
    ''' and the grid ends up empty.
    ''' </summary>
    Public Sub SetDocnode(ByVal oDocNode As CscDocNode, ByVal sClassName As String, ByVal oProject As CscProject)

        Dim Text As String

        m_Mode = eMode.modeXDoc
        m_oProject = oProject

        If oDocNode Is Nothing Then
            m_oXDoc = Nothing
            Text = " " & m_oResMgr.GetString("ExtractionResults")
        Else
            Dim oXDocNode As CscXDocNode
            oXDocNode = CType(oDocNode.GetRepresentation("XDoc"), CscXDocNode)
            If oXDocNode Is Nothing Then
                m_oXDoc = Nothing
                Text = " " & m_oResMgr.GetString("ExtractionResults")
            Else
                m_oXDoc = oXDocNode.XDoc
                sClassName = m_oXDoc.ExtractionClass
                Text = " " & m_oResMgr.GetString("ExtractionResultsForDocument")
            End If
        End If
        ClassName = sClassName
        ' Runs before the header is set, because a layout rebuild in InitTree writes the generic
        ' header text and would otherwise overwrite the document-specific one.
        InitControl()
        lblHeader.Text = Text
    End Sub

    Public Sub SetViewer(ByVal oViewer As frmDocView)
        m_oViewer = oViewer
    End Sub


    ''' <summary>
    ''' Close may already raise Closing, whose handler clears the field; the explicit reset keeps
    ''' the field Nothing either way.
    ''' </summary>
    Public Sub CloseTableDialog()
        If Not m_oDlgTableView Is Nothing Then
            m_oDlgTableView.Close()
            m_oDlgTableView = Nothing
        End If

    End Sub

    Public Sub ClearTable()
        If Not m_oDlgTableView Is Nothing Then
            m_oDlgTableView.ClearTable()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the document grid from the current m_oXDoc, so callers can refresh after field
    ''' values change.
    ''' </summary>
    Public Sub InitControl()
        Me.Enabled = True
        UpdateTree_Results()
    End Sub

    ''' <summary>
    ''' Len treats Nothing as length 0, so both Nothing and "" show the placeholder.
    ''' </summary>
    Public Property ClassName() As String
        Get
            Return m_ClassName
        End Get
        Set(ByVal Value As String)
            m_ClassName = Value
            If Len(m_ClassName) = 0 Then
                txtClassName.Text = "< " & m_oResMgr.GetString("not classified") & " >"
            Else
                txtClassName.Text = m_ClassName
            End If
        End Set
    End Property

    ''' <summary>
    ''' Rebuilds the document grid and tries to restore the previous selection. Row indices equal
    ''' field indices because rows are added in field order. Example: row 5 was selected but the
    ''' document now has 4 fields, so 4 &gt; 5 fails, the dialog closes and the highlight is
    ''' cleared.
    ''' </summary>
    Private Sub UpdateTree_Results()
        Dim nField As Integer
        Dim nSelected As Integer

        ' Read before Clear, which resets the selection.
        nSelected = Tree_Results.ListIndex

        Tree_Results.Clear()
        ' Four columns marks the document layout, so headers are rebuilt only when coming from the
        ' folder layout or an uninitialized grid.
        If Tree_Results.Columns <> 4 Then InitTree()

        ClearTable()

        If m_oXDoc Is Nothing Then Exit Sub

        For nField = 0 To m_oXDoc.Fields.Count - 1
            AddFieldToTree_Results(m_oXDoc.Fields.ItemByIndex(nField))
        Next

        If nSelected > -1 And Tree_Results.ListCount > nSelected Then
            Tree_Results.ListIndex = nSelected
            If Not m_oDlgTableView Is Nothing Then
                If m_oXDoc.Fields.ItemByIndex(nSelected).FieldType = CscExtractionFieldType.cscFTTable Then
                    m_oDlgTableView.Display(m_oXDoc.Fields.ItemByIndex(nSelected), m_oProject, m_ClassName, ProjectExtension.modMain.oIApplication.MsgBoxTitle)
                Else
                    m_oDlgTableView.Close()
                End If
            End If
            DoHighlight(nSelected)
        Else
            If Not m_oDlgTableView Is Nothing Then
                m_oDlgTableView.Close()
            End If
            DoHighlight(-1)
        End If
    End Sub

    ''' <summary>
    ''' Folder counterpart of UpdateTree_Results; it restores no selection and does not touch the
    ''' table dialog's contents beyond ClearTable.
    ''' </summary>
    Private Sub UpdateTree_ResultsFolder()
        Dim nField As Integer

        Tree_Results.Clear()
        If Tree_Results.Columns <> 3 Then InitTreeFolder()
        ClearTable()

        If m_oXFolder Is Nothing Then Exit Sub

        For nField = 0 To m_oXFolder.Fields.Count - 1
            AddFolderFieldToTree_Results(m_oXFolder.Fields.ItemByIndex(nField))
        Next

        DoHighlight(-1)
    End Sub

    ''' <summary>
    ''' Document columns: 0 validity icon, 1 text or a table icon, 2 confidence, 3 forced-valid icon
    ''' with its description.
    ''' </summary>
    Private Sub AddFieldToTree_Results(ByVal oField As CscXDocField)
        Dim nRow As Integer
        With Tree_Results
            nRow = .AddItem(oField.Name)
            If oField.ForcedValid Then
                .CellPicture(nRow, 3) = picForce.Image
                If oField.ForcedValidDescription = "" Then
                    .CellText(nRow, 3) = m_oResMgr.GetString("This field was forced to be valid")
                Else
                    .CellText(nRow, 3) = oField.ForcedValidDescription
                End If
            End If
            If oField.FieldType = CscExtractionFieldType.cscFTTable Then
                .CellPicture(nRow, 1) = picTable.Image
            Else
                .CellText(nRow, 1) = oField.Text
            End If
            ' The percent format multiplies by 100, so a confidence of 0.8765 is shown as
            ' "87.65%".
            .CellText(nRow, 2) = Format(oField.Confidence, "0.00%")
            If oField.Valid Then
                .CellPicture(nRow, 0) = picValid.Image
            Else
                .CellPicture(nRow, 0) = picInvalid.Image
            End If
        End With
    End Sub

    ''' <summary>
    ''' The folder layout has no confidence column, so the forced-valid marker sits in column 2
    ''' instead of 3.
    ''' </summary>
    Private Sub AddFolderFieldToTree_Results(ByVal oField As CscXFolderField)
        Dim nRow As Integer
        With Tree_Results
            nRow = .AddItem(oField.Name)
            .CellText(nRow, 1) = oField.Text

            If oField.Valid Then
                .CellPicture(nRow, 0) = picValid.Image
            Else
                .CellPicture(nRow, 0) = picInvalid.Image
            End If
            If oField.ForcedValid Then
                .CellPicture(nRow, 2) = picForce.Image
                If oField.ForcedValidDescription = "" Then
                    .CellText(nRow, 2) = m_oResMgr.GetString("This field was forced to be valid")
                Else
                    .CellText(nRow, 2) = oField.ForcedValidDescription
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Acts only in document mode with a viewer set. It shows the chosen field's page: a table's
    ''' start page, or another field's PageIndex. Index -1 clears the keywords and passes page -1.
    ''' </summary>
    Private Sub DoHighlight(Optional ByVal Index As Integer = -1)
        If Not m_oViewer Is Nothing Then
            If m_Mode = eMode.modeFolder Then Exit Sub
            m_oViewer.HighlightMode = Galtarix.Locator.eHighlightMode.HIGHLIGHT_FIELD_VAL
            m_oViewer.CurrentFieldIndex = Index

            If Index <> -1 Then
                If m_oXDoc.Fields.ItemByIndex(Index).FieldType = CscExtractionFieldType.cscFTTable Then
                    m_oViewer.DisplayXDocPage(m_oXDoc.Fields.ItemByIndex(Index).Table.StartPage, False)
                Else
                    m_oViewer.DisplayXDocPage(m_oXDoc.Fields.ItemByIndex(Index).PageIndex, False)
                End If
            Else
                m_oViewer.SetKeywords("")
                m_oViewer.DisplayXDocPage(-1, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the document layout on load, matching the default modeXDoc.
    ''' </summary>
    Private Sub ctlFieldView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitTree()
    End Sub

    ''' <summary>
    ''' Also resets the header to the generic text, so any method that wants a specific header must
    ''' set it after this runs.
    ''' </summary>
    Private Sub InitTree()
        Tree_Results.Clear()
        With Me.Tree_Results

            .Columns = 4

            .ColumnText(0) = m_oResMgr.GetString("Field")

            .ColumnText(1) = m_oResMgr.GetString("Content")
            .ColumnText(2) = m_oResMgr.GetString("Confidence")
            .ColumnText(3) = m_oResMgr.GetString("ForcedValid")
            .RowHeaderAppearance = 0
            .ColumnStyle(1) = 8
            .OpenEnded = True
        End With
        lblHeader.Text = " " & m_oResMgr.GetString("ExtractionResults")
    End Sub

    Private Sub InitTreeFolder()
        Tree_Results.Clear()
        With Me.Tree_Results

            .Columns = 3

            .ColumnText(0) = m_oResMgr.GetString("Field")

            .ColumnText(1) = m_oResMgr.GetString("Content")
            .ColumnText(2) = m_oResMgr.GetString("ForcedValid")
            .RowHeaderAppearance = 0
            .ColumnStyle(1) = 8
            .OpenEnded = True
        End With
        lblHeader.Text = " " & m_oResMgr.GetString("ExtractionResults")
    End Sub

    ''' <summary>
    ''' Keeps the highlight and an open table dialog in step with the caret: the dialog shows table
    ''' fields and closes for any other field.
    ''' </summary>
    Private Sub Tree_Results_CaretChange(ByVal sender As System.Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_CaretChangeEvent) Handles Tree_Results.CaretChange
        DoHighlight(e.index)

        If Not m_oDlgTableView Is Nothing Then
            If m_oXDoc.Fields.ItemByIndex(e.index).FieldType = CscExtractionFieldType.cscFTTable Then
                m_oDlgTableView.Display(m_oXDoc.Fields.ItemByIndex(e.index), m_oProject, m_ClassName, ProjectExtension.modMain.oIApplication.MsgBoxTitle)
            Else
                m_oDlgTableView.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cancelling here stops the toolbar's list dropdown from ever opening.
    ''' </summary>
    Private Sub utmFieldView_BeforeToolbarListDropdown(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.BeforeToolbarListDropdownEventArgs) Handles utmFieldView.BeforeToolbarListDropdown
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' A tooltip appears only on the content column of a table field in document mode. It shows the
    ''' row count, inserted into a localized format string.
    ''' </summary>
    Private Sub Tree_Results_ToolTipCell(ByVal sender As System.Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ToolTipCellEvent) Handles Tree_Results.ToolTipCell
        If e.column <> 1 Or m_Mode = eMode.modeFolder Then
            e.text = ""
            Exit Sub
        End If
        If m_oXDoc.Fields.ItemByIndex(e.itemIndex).FieldType <> CscExtractionFieldType.cscFTTable Then
            e.text = ""
            Exit Sub
        End If
        Dim nColumns As Integer = m_oXDoc.Fields.ItemByIndex(e.itemIndex).Table.Columns.Count
        Dim nRows As Integer = m_oXDoc.Fields.ItemByIndex(e.itemIndex).Table.Rows.Count
        e.text = System.String.Format(m_oResMgr.GetString("Table Rows"), nRows)
    End Sub

    ''' <summary>
    ''' A double-click on a table field creates the dialog if needed, owned by the parent form, and
    ''' reuses the existing dialog on later double-clicks.
    ''' </summary>
    Private Sub Tree_Results_ItemDblClick(ByVal sender As System.Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemDblClickEvent) Handles Tree_Results.ItemDblClick
        If m_Mode = eMode.modeFolder Then Exit Sub
        If m_oXDoc.Fields.ItemByIndex(e.index).FieldType <> CscExtractionFieldType.cscFTTable Then Exit Sub

        If m_oDlgTableView Is Nothing Then
            m_oDlgTableView = New ProjectExtension.dlgTableView
            ' Settings locations are assigned once, before the dialog's first Display.
            m_oDlgTableView.RegRoot = Locator.modInfo.REG_ROOT
            m_oDlgTableView.RegSection = Locator.modInfo.REG_SEC_SETTINGS
            Me.ParentForm.AddOwnedForm(m_oDlgTableView)
        End If

        m_oDlgTableView.Display(m_oXDoc.Fields.ItemByIndex(e.index), m_oProject, m_ClassName, ProjectExtension.modMain.oIApplication.MsgBoxTitle)
    End Sub

    Private Sub lblHeader_SystemColorsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblHeader.SystemColorsChanged
        modColorLabel.RefreshUltraLabel(lblHeader)
    End Sub

    ''' <summary>
    ''' A plain click re-highlights even when the caret has not moved, so the viewer can be brought
    ''' back to that field.
    ''' </summary>
    Private Sub Tree_Results_ItemClick(ByVal sender As System.Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemClickEvent) Handles Tree_Results.ItemClick
        DoHighlight(e.index)
    End Sub

    ''' <summary>
    ''' Removes ownership and clears the reference, so the other methods treat the dialog as closed
    ''' and the next double-click builds a new one.
    ''' </summary>
    Private Sub m_oDlgTableView_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles m_oDlgTableView.Closing
        Me.ParentForm.RemoveOwnedForm(m_oDlgTableView)
        m_oDlgTableView = Nothing
    End Sub
End Class
