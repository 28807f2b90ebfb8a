' A user control that edits the invoice-type settings held by a CscGerAmountExtraction object:
' three result texts, a minimum confidence, an enabled flag, and a grid of keywords, each with a
' weight and an invoice or credit type. Init must hand over the extraction object before the
' control's Load event, because Load fills the controls from it through LoadConfig; Save writes
' every control back through SaveConfig. LoadConfig and SaveConfig convert between stored type ids
' and the localized dropdown texts that the grid's InitializeLayout handler puts into m_ValueList.
' The m_bInitializing flag stays set while LoadConfig fills controls, so change handlers raise
' Modified only for user edits.
Imports System.Resources
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Galtarix.Shared
Imports Galtarix.Cascade.InvoiceLoc

Public Class ctlInvoiceType
    ''' <summary>
    ''' Supplies the localized strings: type names, column headers, the default keyword and the
    ''' error messages.
    ''' </summary>
    Private m_ResMgr As ResourceManager = New ResourceManager("Galtarix.Locator.Invoice.ctlInvoiceType_lng", GetType(ctlAmountsGeneral).Module.Assembly)

#Region "Variables"
    ''' <summary>
    ''' Set by Init, read when the control loads and written by Save; LoadConfig fails if Init has
    ''' not run first.
    ''' </summary>
    Private m_AmountLoc As CscGerAmountExtraction
    ''' <summary>
    ''' Holds exactly two items, the invoice text at index 0 and the credit text at index 1, so an
    ''' item's index equals type id minus one.
    ''' </summary>
    Private m_ValueList As Infragistics.Win.ValueList
    Private m_bInitializing As Boolean = False

    ''' <summary>
    ''' These texts are shown in the type dropdown, and SaveConfig compares cell values against them
    ''' to recover the type id.
    ''' </summary>
    Private m_TextInvoice As String
    Private m_TextCredit As String

    ''' <summary>
    ''' Captured in BeforeRowsDeleted so AfterRowsDeleted can select a neighbouring row.
    ''' </summary>
    Private m_LastActiveRowIndex As Integer

    ''' <summary>
    ''' These bounds are enforced three times: by the grid column, by CheckWeight while editing, and
    ''' by clamping in SaveConfig.
    ''' </summary>
    Private Const MAX_KEYWORDWEIGHT As Integer = 100
    Private Const MIN_KEYWORDWEIGHT As Integer = -100

    ' Events
    Public Event Modified()

#End Region
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.SetStyle(System.Windows.Forms.ControlStyles.UserPaint Or _
            System.Windows.Forms.ControlStyles.SupportsTransparentBackColor, True)
        ' A transparent back color is only accepted because SupportsTransparentBackColor is set
        ' just above.
        Me.BackColor = System.Drawing.Color.Transparent

        RefreshColor()

    End Sub

#Region "Public Memebers"
    ''' <summary>
    ''' Only stores the reference; the controls are filled later, when the control loads.
    ''' </summary>
    Public Sub Init(ByVal AmountLoc As CscGerAmountExtraction)

        m_AmountLoc = AmountLoc
    End Sub

    Public Sub Save()

        SaveConfig()
    End Sub
#End Region

#Region "Common Methods"

    Private Sub LocalizeControls()

        m_TextInvoice = m_ResMgr.GetString("Invoice")
        m_TextCredit = m_ResMgr.GetString("Credit")
    End Sub

    Private Sub LoadConfig()

        Dim oText As String = ""
        Dim nIndex As Integer

        m_bInitializing = True

        txtInvoice.Text = m_AmountLoc.ITA_TextInvoice
        txtCredit.Text = m_AmountLoc.ITA_TextCredit
        txtUnknown.Text = m_AmountLoc.ITA_TextUnknown
        ' Confidence is stored as a fraction and shown as a percentage, so 0.75 becomes 75 on the
        ' trackbar and in the text box.
        trkConfMin.Value = m_AmountLoc.ITA_ConfMin * 100

        txtConfMin.Text = m_AmountLoc.ITA_ConfMin * 100

        chkEnabled.Checked = m_AmountLoc.ITA_Enabled

        For nIndex = 0 To m_AmountLoc.ITA_KeywordCount - 1

            Dim oKeyword As String
            Dim nWeight As Integer
            Dim nTypeId As Integer

            m_AmountLoc.ITA_KeywordGet(nIndex, oKeyword, nWeight, nTypeId)

            ' Any type id outside 1..2 is treated as invoice, which keeps the ValueListItems index
            ' below within 0..1.
            If nTypeId < 1 OrElse nTypeId > 2 Then
                nTypeId = 1
            End If

            Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow = GridKeywords.DisplayLayout.Bands(0).AddNew()

            Row.Cells(0).Value = oKeyword
            Row.Cells(1).Value = nWeight.ToString()
            ' The cell holds the display text, not the id; SaveConfig maps the text back to 1 or
            ' 2.
            Row.Cells(2).Value = m_ValueList.ValueListItems(nTypeId - 1).DisplayText

        Next nIndex

        If m_AmountLoc.ITA_KeywordCount = 0 Then
            btnDel.Enabled = False
        End If

        m_bInitializing = False
    End Sub

    Private Sub SaveConfig()

        ' Commits any cell still being edited so the value being typed is included in the rows
        ' read below.
        GridKeywords.PerformAction(UltraGridAction.ExitEditMode, False, False)

        m_AmountLoc.ITA_TextInvoice = txtInvoice.Text
        m_AmountLoc.ITA_TextCredit = txtCredit.Text
        m_AmountLoc.ITA_TextUnknown = txtUnknown.Text
        ' Converts the percentage back to a fraction, so a trackbar value of 75 is saved as 0.75.
        m_AmountLoc.ITA_ConfMin = trkConfMin.Value / 100
        m_AmountLoc.ITA_Enabled = chkEnabled.Checked

        ' Save the Keywords
        m_AmountLoc.ITA_KeywordClear()
        Dim nIndex As Integer
        ' The stored list was just cleared, so it is rebuilt from the grid rows in their current
        ' order.
        For nIndex = 0 To GridKeywords.Rows.Count - 1

            Dim oRow As Infragistics.Win.UltraWinGrid.UltraGridRow = GridKeywords.Rows(nIndex)
            Dim oKeyword As String = CType(oRow.Cells(0).Value, String)
            Dim nWeight As Integer

            Try
                ' A non-numeric weight throws and is saved as 0; out-of-range values are clamped,
                ' so 250 becomes 100 and -300 becomes -100.
                nWeight = CType(oRow.Cells(1).Value, Integer)

                If nWeight < MIN_KEYWORDWEIGHT Then
                    nWeight = MIN_KEYWORDWEIGHT
                End If

                If nWeight > MAX_KEYWORDWEIGHT Then
                    nWeight = MAX_KEYWORDWEIGHT
                End If

            Catch ex As Exception
                nWeight = 0
            End Try

            Dim nTypeId As Integer
            ' Any text that matches neither localized type is saved as invoice.
            If oRow.Cells(2).Value.Equals(m_TextInvoice) Then
                nTypeId = 1
            ElseIf oRow.Cells(2).Value.Equals(m_TextCredit) Then
                nTypeId = 2
            Else
                nTypeId = 1
            End If

            m_AmountLoc.ITA_KeywordAppend(oKeyword, nWeight, nTypeId)
        Next nIndex
    End Sub

    ''' <summary>
    ''' Every editing control follows the enabled checkbox, and delete also needs at least one row.
    ''' </summary>
    Private Sub UpdateControls()

        grpResultTexts.Enabled = chkEnabled.Checked
        GridKeywords.Enabled = chkEnabled.Checked
        btnAdd.Enabled = chkEnabled.Checked
        btnDel.Enabled = chkEnabled.Checked AndAlso GridKeywords.Rows.Count > 0
    End Sub

    Private Sub RefreshColor()

        Galtarix.Locator.modColorLabel.RefreshUltraWinGrid(GridKeywords)
    End Sub

#End Region

#Region "Control Events"
    Private Sub ctlInvoiceType_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' In the designer there is no extraction object to read, so loading is skipped.
        If Me.DesignMode Then Exit Sub

        LoadConfig()
        UpdateControls()

    End Sub

    Private Sub ctlInvoiceType_SystemColorsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SystemColorsChanged
        RefreshColor()
    End Sub

    Private Sub GridKeywords_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles GridKeywords.InitializeLayout

        LocalizeControls()

        ' The order of these two Add calls defines the mapping between type id and item index that
        ' LoadConfig relies on.
        m_ValueList = New ValueList()
        m_ValueList.ValueListItems.Add(m_TextInvoice)
        m_ValueList.ValueListItems.Add(m_TextCredit)

        e.Layout.Bands(0).Columns(0).Header.Caption = m_ResMgr.GetString("Keyword")
        e.Layout.Bands(0).Columns(1).Header.Caption = m_ResMgr.GetString("Weight")
        e.Layout.Bands(0).Columns(2).Header.Caption = m_ResMgr.GetString("Type")

        e.Layout.Bands(0).Columns(0).DefaultCellValue = m_ResMgr.GetString("Keyword")
        ' New rows default to the maximum weight, 100, and the type defaults to invoice.
        e.Layout.Bands(0).Columns(1).DefaultCellValue = "100"

        e.Layout.Bands(0).Columns(1).MaxValue = MAX_KEYWORDWEIGHT
        e.Layout.Bands(0).Columns(1).MinValue = MIN_KEYWORDWEIGHT

        e.Layout.Bands(0).Columns(2).ValueList = m_ValueList
        ' DropDownList limits the type cell to the two value-list texts.
        e.Layout.Bands(0).Columns(2).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        e.Layout.Bands(0).Columns(2).ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        e.Layout.Bands(0).Columns(2).DefaultCellValue = m_TextInvoice
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click

        ' The new row gets a placeholder keyword, weight 100 and invoice type, then opens its
        ' keyword cell for editing at once.
        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow = GridKeywords.DisplayLayout.Bands(0).AddNew()
        Row.Cells(0).Value = m_ResMgr.GetString("Keyword")
        Row.Cells(1).Value = "100"
        Row.Cells(2).Value = m_TextInvoice
        Row.Activate()
        Row.Cells(0).Activate()
        GridKeywords.PerformAction(UltraGridAction.EnterEditMode, False, False)

        btnDel.Enabled = True

        RaiseEvent Modified()
    End Sub

    Private Sub btnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDel.Click

        Dim nIndex As Integer

        Dim selectedRowIndex As Integer = -1

        If GridKeywords.ActiveRow IsNot Nothing Then
            ' Only proceed if the row is selected. If the grid is sorted, then the active row may not 
            ' be visible in the selected state.
            If GridKeywords.Rows(GridKeywords.ActiveRow.Index).Selected Then

                ' Enumerate backwards and delete from the end of the selection, so that
                ' deleting a row does not shift the indexes of the rows still to be deleted
                For nIndex = Me.GridKeywords.Selected.Rows.Count - 1 To 0 Step -1

                    ' After the loop this holds the index of Selected.Rows(0). Example: with rows
                    ' 0 to 4 and rows 1 and 3 selected, row 3 is deleted, then row 1, and the row
                    ' that moves into index 1 (formerly row 2) is selected.
                    selectedRowIndex = GridKeywords.Selected.Rows(nIndex).Index
                    ' Passing False deletes without the grid's confirmation prompt.
                    GridKeywords.Selected.Rows(nIndex).Delete(False)
                Next nIndex

                ' If the deleted rows were at the end, the index is pulled back to the new last
                ' row; with 3 rows and row 2 deleted, index 2 becomes 1.
                If selectedRowIndex >= GridKeywords.Rows.Count Then
                    selectedRowIndex = GridKeywords.Rows.Count - 1
                End If

                If selectedRowIndex > -1 Then
                    ' These only get reassigned if a valid selection was made and the item was 
                    ' successfully deleted.
                    GridKeywords.Rows(selectedRowIndex).Selected = True
                    GridKeywords.Rows(selectedRowIndex).Activate()
                End If

                If GridKeywords.Rows.Count = 0 Then
                    btnDel.Enabled = False
                End If

                RaiseEvent Modified()
            End If
        End If
    End Sub

    Private Sub GridKeywords_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles GridKeywords.KeyPress
        If Not GridKeywords.ActiveCell Is Nothing Then
            ' The decimal point is swallowed because weights are whole numbers; Enter commits the
            ' current cell edit.
            If e.KeyChar = "." Then
                e.Handled = True
            ElseIf e.KeyChar = ChrW(13) Then
                GridKeywords.PerformAction(UltraGridAction.ExitEditMode, False, False)
            End If
        End If
    End Sub

    Private Sub trkConfMin_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles trkConfMin.Scroll
        ' The trackbar value is already a percentage, so it is shown unchanged.
        txtConfMin.Text = trkConfMin.Value.ToString

        If m_bInitializing = False Then
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub txtConfMin_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtConfMin.TextChanged

        If m_bInitializing = False Then

            Try
                Dim bIsOk As Boolean = True
                Dim nConf As Double
                nConf = Convert.ToDouble(txtConfMin.Text)

                ' Accepts 0 to 100 inclusive. A valid value moves the trackbar after rounding, so
                ' 42.6 becomes 43. Non-numeric text lands in the Catch and shows the same error.
                If nConf < 0 Or nConf > 100 Then
                    bIsOk = False
                    Me.ErrorProvider1.SetError(Me.txtConfMin, m_ResMgr.GetString("InvalidConfidence"))
                End If

                If bIsOk = True Then
                    Me.ErrorProvider1.SetError(Me.txtConfMin, "")
                    trkConfMin.Value = Convert.ToInt32(nConf)
                    RaiseEvent Modified()
                End If
            Catch ex As Exception
                Me.ErrorProvider1.SetError(Me.txtConfMin, m_ResMgr.GetString("InvalidConfidence"))
            End Try
        Else
            ' While LoadConfig runs, any earlier error marker is cleared instead of validating.
            Me.ErrorProvider1.SetError(Me.txtConfMin, "")
        End If

        If m_bInitializing = False Then
            RaiseEvent Modified()
        End If

    End Sub

    Private Sub chkEnabled_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkEnabled.CheckedChanged
        UpdateControls()

        If m_bInitializing = False Then
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub txtCredit_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCredit.TextChanged
        If m_bInitializing = False Then
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub txtInvoice_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtInvoice.TextChanged
        If m_bInitializing = False Then
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub txtUnknown_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUnknown.TextChanged
        If m_bInitializing = False Then
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub GridKeywords_BeforeExitEditMode(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeExitEditModeEventArgs) Handles GridKeywords.BeforeExitEditMode
        If Not GridKeywords.ActiveCell Is Nothing Then
            If GridKeywords.ActiveCell.Column.Index = 1 Then
                CheckWeight(GridKeywords.ActiveCell, True)
            ElseIf GridKeywords.ActiveCell.Column.Index = 0 Then
                ' An empty keyword is rejected, and e.Cancel keeps the cell in edit mode until a
                ' keyword is entered.
                If Len(GridKeywords.ActiveCell.Text) = 0 Then
                    MessageBox.Show(m_ResMgr.GetString("Error_KeywordNotEmpty"), AppTitle, MessageBoxButtons.OK)
                    GridKeywords.ActiveCell.Value = GridKeywords.ActiveCell.Value
                    e.Cancel = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' bEndEdit is True when the cell is leaving edit mode. While typing (False), an empty cell or
    ''' a lone "-" counts as unfinished input for a negative number and shows no message.
    ''' </summary>
    Private Sub CheckWeight(ByVal oCell As Infragistics.Win.UltraWinGrid.UltraGridCell, ByVal bEndEdit As Boolean)
        Dim nWeight As Integer

        Try
            nWeight = CInt(oCell.Text)
        Catch ex As Exception
            If bEndEdit Or (oCell.Text <> "-" And oCell.Text <> "") Then
                MessageBox.Show(m_ResMgr.GetString("Error_InvalidWeight"), AppTitle, MessageBoxButtons.OK)
                oCell.Value = oCell.Value
            End If
            Exit Sub
        End Try

        ' A parsed value outside -100..100, such as 150, shows the weight error.
        If (nWeight > MAX_KEYWORDWEIGHT Or nWeight < MIN_KEYWORDWEIGHT) Then
            MessageBox.Show(m_ResMgr.GetString("Error_InvalidWeight"), AppTitle, MessageBoxButtons.OK)
            oCell.Value = oCell.Value
        End If
    End Sub

    ''' <summary>
    ''' CellChange fires as the user edits, so weights are checked while they are typed, not only
    ''' when the cell is left.
    ''' </summary>
    Private Sub GridKeywords_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles GridKeywords.CellChange
        If m_bInitializing = False Then
            If e.Cell.Column.Index = 1 Then
                CheckWeight(e.Cell, False)
            End If
            RaiseEvent Modified()
        End If
    End Sub

#End Region

    Private Sub GridKeywords_BeforeRowsDeleted(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeRowsDeletedEventArgs) Handles GridKeywords.BeforeRowsDeleted
        ' Turns off the grid's own delete prompt, so deleting rows asks no confirmation.
        e.DisplayPromptMsg = False
        m_LastActiveRowIndex = -1
        If Not (GridKeywords.ActiveRow Is Nothing) Then
            m_LastActiveRowIndex = GridKeywords.ActiveRow.Index
        End If
    End Sub

    Private Sub GridKeywords_AfterRowsDeleted(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridKeywords.AfterRowsDeleted
        If GridKeywords.Rows.Count = 0 Then
            btnDel.Enabled = False
        Else
            ' Applies the same clamping as btnDel_Click, so the selection moves to the new last
            ' row when the old index no longer exists.
            If m_LastActiveRowIndex >= GridKeywords.Rows.Count Then
                m_LastActiveRowIndex = GridKeywords.Rows.Count - 1
            End If
            If m_LastActiveRowIndex > -1 Then
                GridKeywords.Rows(m_LastActiveRowIndex).Selected = True
                GridKeywords.Rows(m_LastActiveRowIndex).Activate()
            End If
        End If
    End Sub
End Class
