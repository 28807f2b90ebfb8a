Option Strict On
Option Explicit On
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Memphis.Viewer

''' <summary>
''' The validation editor of one document: an editor for each field of the document (its name, and its text
''' in the colour of its state, TextColorValid or TextColorInvalid; a table field in a grid) beside the viewer,
''' which shows the page of the focused field with the field's place marked. The user changes a text and
''' confirms the field with Enter (a table field by tabbing out of its last cell): the text goes to the
''' document and the field is valid. When no invalid field is left, the document is valid (DocumentValid).
''' With AutomaticFocus a confirmed field hands the focus on to the next invalid field.
''' </summary>
Public Class ctlValidation
    Inherits System.Windows.Forms.UserControl

    Public Event ClassChanged(ByVal oClass As CscClass)
    Public Event PageChanged(ByVal PageIndex As Integer)
    Public Event DocumentValid()
    ''' <summary>The help of a lookup dialog that a validation script opened was asked for.</summary>
    Public Event DBLookupHelpCalled(ByVal HelpID As Integer)

    Private ReadOnly m_Split As New SplitContainer With {.Dock = DockStyle.Fill, .FixedPanel = FixedPanel.Panel1}
    Private ReadOnly m_cboClass As New ComboBox With {.Dock = DockStyle.Top, .DropDownStyle = ComboBoxStyle.DropDownList, .Name = "cboClass"}
    Private ReadOnly m_Fields As New TableLayoutPanel With {.Dock = DockStyle.Top, .AutoSize = True, .ColumnCount = 2, .Name = "pnlFields"}
    Private ReadOnly m_Viewer As New AxMpsViewer With {.Dock = DockStyle.Fill, .Name = "Viewer"}
    ''' <summary>The editor of each field of the document, by the field's index.</summary>
    Private ReadOnly m_Editors As New List(Of Control)

    Private m_oProject As CscProject
    Private m_InstanceID As Integer = -1
    Private m_oClass As CscClass
    Private m_oXDoc As CscXDocument
    Private m_PageIndex As Integer = -1
    Private m_bReady As Boolean
    Private m_bFilling As Boolean
    Private m_bInsertMode As Boolean = True
    Private m_bShowClassCombo As Boolean = True
    Private m_TextColorValid As Color = Color.Green
    Private m_TextColorInvalid As Color = Color.Red
    Private m_ViewerZoomValue As Double = 100
    ''' <summary>The index of the field shown last (focused or confirmed), -1 without one.</summary>
    Private m_nCurrentField As Integer = -1
    ''' <summary>The text that a field of each name was confirmed with last, in this document or one before.</summary>
    Private ReadOnly m_LastValues As New Dictionary(Of String, String)

    Public Sub New()
        m_Fields.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
        m_Fields.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        m_Split.Panel1.AutoScroll = True
        m_Split.Panel1.Controls.Add(m_Fields)
        m_Split.Panel1.Controls.Add(m_cboClass)
        m_Split.Panel2.Controls.Add(m_Viewer)
        Controls.Add(m_Split)
        AddHandler m_cboClass.SelectionChangeCommitted, AddressOf cboClass_SelectionChangeCommitted
        AddHandler DBLookupSQL.HelpCalled, AddressOf LookupHelpCalled
        AddHandler DBLookupFuzzy.HelpCalled, AddressOf LookupHelpCalled
        AddHandler LocatorAlternatives.HelpCalled, AddressOf LookupHelpCalled
    End Sub

    ''' <summary>The fields take two fifths of the width that the window shows (once it is laid out), the viewer the rest.</summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        BeginInvoke(New MethodInvoker(Sub() If Width > 0 Then m_Split.SplitterDistance = Width * 2 \ 5))
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            RemoveHandler DBLookupSQL.HelpCalled, AddressOf LookupHelpCalled
            RemoveHandler DBLookupFuzzy.HelpCalled, AddressOf LookupHelpCalled
            RemoveHandler LocatorAlternatives.HelpCalled, AddressOf LookupHelpCalled
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region "Properties"

    ''' <summary>False: a typed character replaces the one after the caret (overwrite mode).</summary>
    Public Property InsertMode() As Boolean
        Get
            Return m_bInsertMode
        End Get
        Set(ByVal value As Boolean)
            m_bInsertMode = value
        End Set
    End Property

    ''' <summary>True once the user has changed the document (a text, its class or a field's state).</summary>
    Public Property Modified() As Boolean

    Public Property ShowClassCombo() As Boolean
        Get
            Return m_bShowClassCombo
        End Get
        Set(ByVal value As Boolean)
            m_bShowClassCombo = value
            m_cboClass.Visible = value
        End Set
    End Property

    ''' <summary>Kept for the host; the viewer shows the page image that the document holds.</summary>
    Public Property ShowColorImage() As Boolean

    ''' <summary>Kept for the host; the viewer marks the focused field's place.</summary>
    Public Property ShowWordPointer() As Boolean

    Public Property TextColorValid() As Color
        Get
            Return m_TextColorValid
        End Get
        Set(ByVal value As Color)
            m_TextColorValid = value
            ShowFieldStates()
        End Set
    End Property

    Public Property TextColorInvalid() As Color
        Get
            Return m_TextColorInvalid
        End Get
        Set(ByVal value As Color)
            m_TextColorInvalid = value
            ShowFieldStates()
        End Set
    End Property

    ''' <summary>The colour (OLE, BGR) that marks a valid field's place in the viewer.</summary>
    Public Property ViewerHighlightColorValid() As UInteger

    Public Property ViewerHighlightColorInvalid() As UInteger

    ''' <summary>The step of zooming in and out, in percent.</summary>
    Public Property ViewerZoomStep() As Double
        Get
            Return m_Viewer.ZoomStep
        End Get
        Set(ByVal value As Double)
            m_Viewer.ZoomStep = value
        End Set
    End Property

    ''' <summary>The viewer's zoom, in percent of the page's size.</summary>
    Public Property ViewerZoomValue() As Double
        Get
            Return m_ViewerZoomValue
        End Get
        Set(ByVal value As Double)
            m_ViewerZoomValue = value
            If value > 0 Then m_Viewer.Zoom = value / 100
        End Set
    End Property

    ''' <summary>A confirmed field hands the focus on to the next invalid field.</summary>
    Public Property AutomaticFocus() As Boolean

    ''' <summary>The viewer zooms to the place of the field shown (else it only scrolls the place into view).</summary>
    Public Property AutomaticZoom() As Boolean

    ''' <summary>True while a document is loaded.</summary>
    Public ReadOnly Property IsReadyToDisplay() As Boolean
        Get
            Return m_bReady
        End Get
    End Property

#End Region

#Region "Document"

    ''' <summary>The project (and the validation instance) whose classes the class combo offers.</summary>
    Public Sub InitForInstance(ByVal oProject As CscProject, ByVal nInstanceID As Integer)
        m_oProject = oProject
        m_InstanceID = nInstanceID
        m_cboClass.Items.Clear()
        If oProject Is Nothing Then Return
        For i As Integer = 0 To oProject.ClassCount - 1
            m_cboClass.Items.Add(oProject.get_ClassByIndex(i).Name)
        Next
        SelectClass()
    End Sub

    ''' <summary>Shows a document of a class (Nothing: unclassified) for validation.</summary>
    Public Sub ValidateDoc(ByVal oClass As CscClass, ByVal oXDoc As CscXDocument)
        Clear()
        m_oClass = oClass
        m_oXDoc = oXDoc
        Modified = False
        SelectClass()

        m_bFilling = True
        m_Fields.SuspendLayout()
        For i As Integer = 0 To oXDoc.Fields.Count - 1
            Dim oField As CscXDocField = oXDoc.Fields(i)
            Dim editor As Control
            If oField.Table.Columns.Count > 0 Then
                Dim grid As New ctlGrid()
                grid.Init(oField.Table, i)
                AddHandler grid.RequestFireAfterTableCellChanged, AddressOf Grid_CellChanged
                AddHandler grid.PageNeeded, AddressOf Grid_PageNeeded
                AddHandler grid.TabFromLastCell, AddressOf Grid_TabFromLastCell
                AddHandler grid.TabFromFirstCell, AddressOf Grid_TabFromFirstCell
                editor = grid
            Else
                Dim text As New TextBox With {.Text = oField.Text}
                AddHandler text.KeyDown, AddressOf Editor_KeyDown
                AddHandler text.KeyPress, AddressOf Editor_KeyPress
                AddHandler text.TextChanged, AddressOf Editor_TextChanged
                AddHandler text.Leave, AddressOf Editor_Leave
                editor = text
            End If
            editor.Name = oField.Name
            editor.Tag = i
            editor.Dock = DockStyle.Fill
            AddHandler editor.Enter, AddressOf Editor_Enter
            m_Editors.Add(editor)
            m_Fields.RowStyles.Add(New RowStyle(SizeType.AutoSize))
            m_Fields.Controls.Add(New Label With {.Text = oField.Name, .AutoSize = True, .Anchor = AnchorStyles.Left}, 0, i)
            m_Fields.Controls.Add(editor, 1, i)
        Next
        m_Fields.ResumeLayout()
        m_bFilling = False

        ShowFieldStates()
        m_bReady = True
        DisplayPage(0)
    End Sub

    ''' <summary>Removes the document: no fields, no page.</summary>
    Public Sub Clear()
        m_bReady = False
        m_oXDoc = Nothing
        m_PageIndex = -1
        m_nCurrentField = -1
        m_Editors.Clear()
        ' The focus leaves an editor before it goes, so that the next document's field can take it.
        If m_Fields.ContainsFocus Then m_cboClass.Focus()
        For Each oControl As Control In m_Fields.Controls.Cast(Of Control)().ToList()
            oControl.Dispose()
        Next
        m_Fields.Controls.Clear()
        m_Fields.RowStyles.Clear()
        m_Fields.RowCount = 0
        m_Viewer.Clear()
    End Sub

    Private Sub SelectClass()
        If m_oClass Is Nothing Then
            m_cboClass.SelectedIndex = -1
        Else
            m_cboClass.SelectedItem = m_oClass.Name
        End If
    End Sub

    Private Sub cboClass_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs)
        If m_oProject Is Nothing OrElse m_oXDoc Is Nothing OrElse m_cboClass.SelectedItem Is Nothing Then Return
        Dim sClass As String = CStr(m_cboClass.SelectedItem)
        If m_oClass IsNot Nothing AndAlso m_oClass.Name = sClass Then Return
        m_oClass = m_oProject.get_ClassByName(sClass)
        m_oXDoc.ExtractionClass = sClass
        Modified = True
        RaiseEvent ClassChanged(m_oClass)
    End Sub

#End Region

#Region "Fields"

    ''' <summary>
    ''' Focuses the first field from nStartIndex on (after the last field it goes on with the first): the first
    ''' invalid one with bInvalidOnly, else the first one.
    ''' </summary>
    Public Sub FocusFirstField(ByVal bInvalidOnly As Boolean, ByVal nStartIndex As Integer)
        If m_oXDoc Is Nothing OrElse m_Editors.Count = 0 Then Return
        For n As Integer = 0 To m_Editors.Count - 1
            Dim i As Integer = (nStartIndex + n) Mod m_Editors.Count
            If Not bInvalidOnly OrElse Not m_oXDoc.Fields(i).Valid Then
                m_Editors(i).Select()
                ShowField(i)
                Return
            End If
        Next
    End Sub

    ''' <summary>Shows the first field: its page, with its place marked.</summary>
    Public Sub DisplayFirstField()
        If m_Editors.Count > 0 Then ShowField(0)
    End Sub

    ''' <summary>
    ''' The field is confirmed: its text goes to the document and it is valid. With no invalid field left the
    ''' document is valid.
    ''' </summary>
    Private Sub ConfirmField(ByVal nIndex As Integer)
        Dim oField As CscXDocField = m_oXDoc.Fields(nIndex)
        Dim text As TextBox = TryCast(m_Editors(nIndex), TextBox)
        If text IsNot Nothing AndAlso oField.Text <> text.Text Then oField.Text = text.Text
        oField.Valid = True
        Modified = True
        m_LastValues(oField.Name) = oField.Text
        ShowFieldStates()
        ShowField(nIndex)

        For i As Integer = 0 To m_oXDoc.Fields.Count - 1
            If Not m_oXDoc.Fields(i).Valid Then
                If AutomaticFocus Then FocusFirstField(True, nIndex + 1)
                Return
            End If
        Next
        m_oXDoc.Valid = True
        RaiseEvent DocumentValid()
    End Sub

    Private Sub ShowFieldStates()
        If m_oXDoc Is Nothing Then Return
        For i As Integer = 0 To m_Editors.Count - 1
            m_Editors(i).ForeColor = If(m_oXDoc.Fields(i).Valid, m_TextColorValid, m_TextColorInvalid)
        Next
    End Sub

    ''' <summary>Shows the page of a field with the field's place marked.</summary>
    Private Sub ShowField(ByVal nIndex As Integer)
        Dim oField As CscXDocField = m_oXDoc.Fields(nIndex)
        m_nCurrentField = nIndex
        If oField.PageIndex >= 0 AndAlso oField.PageIndex <> m_PageIndex Then DisplayPage(oField.PageIndex)
        m_Viewer.Zones.Clear()
        If oField.Width > 0 AndAlso oField.Height > 0 AndAlso oField.PageIndex = m_PageIndex Then
            Dim zone As MpsSelectionZone = m_Viewer.Zones.Append(oField.Left, oField.Top, oField.Width, oField.Height)
            zone.BackgroundColor = If(oField.Valid, ViewerHighlightColorValid, ViewerHighlightColorInvalid)
            If AutomaticZoom Then
                m_Viewer.ZoomToRectangle(oField.Left, oField.Top, oField.Width, oField.Height)
            Else
                m_Viewer.MakeRectangleVisible(oField.Left, oField.Top, oField.Width, oField.Height, 20)
            End If
        End If
    End Sub

    ''' <summary>Focuses the field after the one shown (after the last: the first).</summary>
    Public Sub NextField()
        FocusField(m_nCurrentField + 1)
    End Sub

    ''' <summary>Focuses the field before the one shown (before the first: the last).</summary>
    Public Sub PreviousField()
        FocusField(m_nCurrentField - 1)
    End Sub

    Private Sub FocusField(ByVal nIndex As Integer)
        If m_oXDoc Is Nothing OrElse m_Editors.Count = 0 Then Return
        nIndex = (nIndex + m_Editors.Count) Mod m_Editors.Count
        m_Editors(nIndex).Select()
        ShowField(nIndex)
    End Sub

    ''' <summary>Resets the field shown: its text is emptied and it is to be confirmed again.</summary>
    Public Sub ClearCurrentField()
        If m_oXDoc Is Nothing OrElse m_nCurrentField < 0 Then Return
        ResetField(m_nCurrentField)
        ShowFieldStates()
    End Sub

    ''' <summary>Resets every field of the document (a table keeps its cells).</summary>
    Public Sub ClearAllFields()
        If m_oXDoc Is Nothing Then Return
        For i As Integer = 0 To m_Editors.Count - 1
            ResetField(i)
        Next
        ShowFieldStates()
    End Sub

    Private Sub ResetField(ByVal nIndex As Integer)
        Dim text As TextBox = TryCast(m_Editors(nIndex), TextBox)
        If text Is Nothing Then Return
        text.Text = String.Empty
        m_oXDoc.Fields(nIndex).Text = String.Empty
        m_oXDoc.Fields(nIndex).Valid = False
        m_oXDoc.Valid = False
        Modified = True
    End Sub

    ''' <summary>The field shown takes the text that a field of its name was confirmed with last.</summary>
    Public Sub InsertLastValue()
        If m_oXDoc Is Nothing OrElse m_nCurrentField < 0 Then Return
        Dim text As TextBox = TryCast(m_Editors(m_nCurrentField), TextBox)
        Dim sValue As String = Nothing
        If text IsNot Nothing AndAlso m_LastValues.TryGetValue(m_oXDoc.Fields(m_nCurrentField).Name, sValue) Then text.Text = sValue
    End Sub

    ''' <summary>Every field is confirmed as its editor shows it: the document is valid.</summary>
    Public Sub ConfirmAllFields()
        If m_oXDoc Is Nothing Then Return
        For i As Integer = 0 To m_Editors.Count - 1
            Dim oField As CscXDocField = m_oXDoc.Fields(i)
            Dim text As TextBox = TryCast(m_Editors(i), TextBox)
            If text IsNot Nothing AndAlso oField.Text <> text.Text Then oField.Text = text.Text
            oField.Valid = True
            m_LastValues(oField.Name) = oField.Text
        Next
        ShowFieldStates()
        m_oXDoc.Valid = True
        Modified = True
        RaiseEvent DocumentValid()
    End Sub

    Private Sub Editor_Enter(ByVal sender As Object, ByVal e As EventArgs)
        ShowField(CInt(DirectCast(sender, Control).Tag))
    End Sub

    Private Sub Editor_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            e.SuppressKeyPress = True
            ConfirmField(CInt(DirectCast(sender, Control).Tag))
        End If
    End Sub

    Private Sub Editor_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim text As TextBox = DirectCast(sender, TextBox)
        ' Overwrite mode: the typed character takes the place of the one after the caret.
        If Not m_bInsertMode AndAlso Not Char.IsControl(e.KeyChar) AndAlso text.SelectionLength = 0 AndAlso text.SelectionStart < text.TextLength Then
            text.SelectionLength = 1
        End If
    End Sub

    Private Sub Editor_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
        If Not m_bFilling Then Modified = True
    End Sub

    ''' <summary>A changed text goes to the document when its field is left; the field keeps its state.</summary>
    Private Sub Editor_Leave(ByVal sender As Object, ByVal e As EventArgs)
        If m_oXDoc Is Nothing Then Return
        Dim text As TextBox = DirectCast(sender, TextBox)
        Dim oField As CscXDocField = m_oXDoc.Fields(CInt(text.Tag))
        If oField.Text <> text.Text Then oField.Text = text.Text
    End Sub

    Private Sub Grid_CellChanged(ByVal TableFieldIndex As Integer, ByVal RowIndex As Integer, ByVal ColIndex As Integer, ByVal NewText As String)
        Modified = True
    End Sub

    Private Sub Grid_PageNeeded(ByVal PageIndex As Integer, ByVal bHighlightCurrentField As Boolean)
        DisplayPage(PageIndex)
    End Sub

    ''' <summary>Tabbing out of a table's last cell confirms the table field.</summary>
    Private Sub Grid_TabFromLastCell(ByVal sender As ctlGrid)
        ConfirmField(CInt(sender.Tag))
        If Not AutomaticFocus AndAlso CInt(sender.Tag) + 1 < m_Editors.Count Then m_Editors(CInt(sender.Tag) + 1).Select()
    End Sub

    Private Sub Grid_TabFromFirstCell(ByVal sender As ctlGrid)
        If CInt(sender.Tag) > 0 Then m_Editors(CInt(sender.Tag) - 1).Select()
    End Sub

    Private Sub LookupHelpCalled(ByVal HelpID As Integer)
        If m_bReady Then RaiseEvent DBLookupHelpCalled(HelpID)
    End Sub

#End Region

#Region "Pages"

    Public Sub DisplayNextPage()
        If m_PageIndex + 1 < PageCount() Then DisplayPage(m_PageIndex + 1)
    End Sub

    Public Sub DisplayPreviousPage()
        If m_PageIndex > 0 Then DisplayPage(m_PageIndex - 1)
    End Sub

    Private Function PageCount() As Integer
        If m_oXDoc Is Nothing Then Return 0
        Return m_oXDoc.CDoc.Pages.Count
    End Function

    ''' <summary>Shows a page of the document (by its index).</summary>
    Public Sub DisplayPage(ByVal nPageIndex As Integer)
        If nPageIndex < 0 OrElse nPageIndex >= PageCount() Then Return
        m_PageIndex = nPageIndex
        m_Viewer.Zones.Clear()
        m_Viewer.Document = m_oXDoc.CDoc.Pages.ItemByIndex(nPageIndex).GetImage()
        RaiseEvent PageChanged(nPageIndex)
    End Sub

#End Region

#Region "Zoom"

    ''' <summary>A quarter of a page, which ZoomToPage shows.</summary>
    Public Enum ImageQuadrant
        TopLeft
        TopRight
        BottomLeft
        BottomRight
    End Enum

    Public Sub ViewerZoomIn()
        m_Viewer.ZoomIn()
    End Sub

    Public Sub ViewerZoomOut()
        m_Viewer.ZoomOut()
    End Sub

    ''' <summary>Best fit, fit to width or height.</summary>
    Public Sub SetViewerZoomMode(ByVal eZoomMode As MpsZoomMode)
        m_Viewer.ZoomMode = eZoomMode
    End Sub

    ''' <summary>Shows a quarter of a page: nPage 0 is the first page, -1 the page shown, -2 the last page.</summary>
    Public Sub ZoomToPage(ByVal eQuadrant As ImageQuadrant, ByVal nPage As Integer)
        If m_oXDoc Is Nothing Then Return
        If nPage = -1 Then
            nPage = m_PageIndex
        ElseIf nPage = -2 Then
            nPage = PageCount() - 1
        End If
        If nPage < 0 OrElse nPage >= PageCount() Then Return
        If nPage <> m_PageIndex Then DisplayPage(nPage)
        Dim oPage As ICscCDocPage = m_oXDoc.CDoc.Pages.ItemByIndex(nPage)
        Dim nWidth As Integer = oPage.Width \ 2
        Dim nHeight As Integer = oPage.Height \ 2
        Dim bRight As Boolean = eQuadrant = ImageQuadrant.TopRight OrElse eQuadrant = ImageQuadrant.BottomRight
        Dim bBottom As Boolean = eQuadrant = ImageQuadrant.BottomLeft OrElse eQuadrant = ImageQuadrant.BottomRight
        m_Viewer.ZoomToRectangle(If(bRight, nWidth, 0), If(bBottom, nHeight, 0), nWidth, nHeight)
    End Sub

#End Region

End Class
