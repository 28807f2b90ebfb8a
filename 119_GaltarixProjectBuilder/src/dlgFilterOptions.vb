' Fills a grid with one row per distinct filter option of a TrainDocFilterOptions and takes the
' edited values back into those same option objects. SaveToDataSet is called only after OK.
' GetFilterOptions builds the rows and m_Options in the same order, so row i belongs to
' m_Options(i), and TakeValues depends on that pairing. OK and Apply both go through TakeValues,
' which converts each cell by the option's field type and stops at the first value that will not
' convert.
Imports Galtarix.Mailroom.NewSamples

''' <summary>
''' Edits the filter of the new-samples list: each filter option of the set with its active flag and value (a date
''' range takes two values). OK writes the set back (FilterOptions2.xml) and returns True; Apply raises
''' OnApplyFilterOptions so the list is filtered while the dialog stays open.
''' </summary>
Public Class dlgFilterOptions
    Inherits System.Windows.Forms.Form

    Public Event OnApplyFilterOptions()

    Private ReadOnly m_Grid As New DataGridView
    Private ReadOnly m_Options As New List(Of FilterOption)
    Private m_FilterOptions As TrainDocFilterOptions
    ''' <summary>
    ''' Help settings used by the Help button; they are Nothing until GetFilterOptions stores them.
    ''' </summary>
    Private m_HelpModule As String
    Private m_HelpRegRoot As String
    Private m_HelpValueName As String

    Public Property HelpContextID As Integer

    Public Sub New()
        Dim pnlButtons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 36}
        Dim btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
        ' OK has no DialogResult of its own: its handler sets one only after TakeValues succeeds,
        ' so a value that will not convert keeps the dialog open.
        Dim btnOK As New Button With {.Text = "OK"}
        Dim btnApply As New Button With {.Text = "Apply"}
        Dim btnHelp As New Button With {.Text = "Help"}
        pnlButtons.Controls.AddRange(New Control() {btnCancel, btnOK, btnApply, btnHelp})
        AddHandler btnOK.Click, Sub() If TakeValues() Then DialogResult = DialogResult.OK
        ' Apply writes values into the option objects without saving them; those values remain in
        ' the objects even if the dialog is cancelled afterwards.
        AddHandler btnApply.Click, Sub() If TakeValues() Then RaiseEvent OnApplyFilterOptions()
        AddHandler btnHelp.Click, Sub() Galtarix.Shared.modHelp.ShowWebHelp(HelpContextID, m_HelpModule, m_HelpRegRoot, m_HelpValueName, Text)

        m_Grid.Dock = DockStyle.Fill
        m_Grid.AllowUserToAddRows = False
        m_Grid.AllowUserToDeleteRows = False
        m_Grid.RowHeadersVisible = False
        m_Grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        m_Grid.Columns.Add(New DataGridViewCheckBoxColumn With {.Name = "Active", .HeaderText = "", .FillWeight = 15})
        m_Grid.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "Option", .HeaderText = "Option", .ReadOnly = True})
        m_Grid.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "Value1", .HeaderText = "Value"})
        m_Grid.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "Value2", .HeaderText = "To"})

        Controls.Add(m_Grid)
        Controls.Add(pnlButtons)
        AcceptButton = btnOK
        CancelButton = btnCancel
        FormBorderStyle = FormBorderStyle.SizableToolWindow
        StartPosition = FormStartPosition.CenterParent
        Size = New Size(520, 360)
    End Sub

    ''' <summary>
    ''' Shows the options of oFilterOptions; True when they were changed and written back with OK.
    ''' </summary>
    Public Function GetFilterOptions(ByVal oFilterOptions As TrainDocFilterOptions, ByVal oNewSamplesDB As NewSamplesDatabase, _
                                     ByVal sMsgBoxTitle As String, ByVal sPrivateFolder As String, ByVal sCaption As String, _
                                     ByVal sHelpModule As String, ByVal sHelpRegRoot As String, ByVal sHelpValueName As String) As Boolean
        m_FilterOptions = oFilterOptions
        m_HelpModule = sHelpModule
        m_HelpRegRoot = sHelpRegRoot
        m_HelpValueName = sHelpValueName
        ' sMsgBoxTitle is used when no caption is given; Text is also the title of the message
        ' boxes TakeValues shows.
        Text = If(String.IsNullOrEmpty(sCaption), sMsgBoxTitle, sCaption)

        m_Options.Clear()
        m_Grid.Rows.Clear()
        ' Each enum type is asked for its option. A type without one is skipped, and an object
        ' already listed under another type is not added twice.
        For Each eType As FilterOption.FilterOptionType In [Enum].GetValues(GetType(FilterOption.FilterOptionType))
            Dim oOption As FilterOption = oFilterOptions.GetByType(eType)
            If oOption Is Nothing OrElse m_Options.Contains(oOption) Then Continue For
            m_Options.Add(oOption)
            Dim nRow As Integer = m_Grid.Rows.Add(oOption.Active, oOption.Name, Convert.ToString(oOption.Value1), Convert.ToString(oOption.Value2))
            ' Only a date option gets an editable "To" cell, for the end of its range; every other
            ' option keeps Value2 read-only.
            m_Grid.Rows(nRow).Cells("Value2").ReadOnly = oOption.DBFieldType <> FilterOption.FieldType.DBDateTime
        Next

        If ShowDialog() <> DialogResult.OK Then Return False
        oFilterOptions.SaveToDataSet()
        Return True
    End Function

    ''' <summary>
    ''' Writes the grid into the options; a value that does not fit its column's type is refused with a message.
    ''' </summary>
    Private Function TakeValues() As Boolean
        ' EndEdit commits the cell still being edited, so its text is in Value when the rows are
        ' read.
        m_Grid.EndEdit()
        For i As Integer = 0 To m_Options.Count - 1
            Dim oRow As DataGridViewRow = m_Grid.Rows(i)
            Dim oOption As FilterOption = m_Options(i)
            ' On a failure the earlier rows are already written, and so is this row's Value1 if
            ' only Value2 failed; Active is set only after both values convert.
            Try
                oOption.Value1 = ToValue(oOption.DBFieldType, oRow.Cells("Value1").Value)
                oOption.Value2 = ToValue(oOption.DBFieldType, oRow.Cells("Value2").Value)
            Catch ex As Exception
                MessageBox.Show(oOption.Name & ": " & ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End Try
            oOption.Active = CBool(oRow.Cells("Active").Value)
        Next
        Return True
    End Function

    Private Shared Function ToValue(ByVal eType As FilterOption.FieldType, ByVal oValue As Object) As Object
        Dim sValue As String = Convert.ToString(oValue)
        ' An empty cell becomes Nothing, whatever the field type.
        If sValue = "" Then Return Nothing
        Select Case eType
            Case FilterOption.FieldType.DBInteger
                ' Conversions follow VB rules and the current culture: "42" gives 42, while "abc"
                ' throws and TakeValues shows the exception's message. CDate parses dates in the
                ' culture's format.
                Return CInt(sValue)
            Case FilterOption.FieldType.DBLogical
                Return CBool(sValue)
            Case FilterOption.FieldType.DBDateTime
                Return CDate(sValue)
            Case Else
                Return sValue
        End Select
    End Function

End Class
