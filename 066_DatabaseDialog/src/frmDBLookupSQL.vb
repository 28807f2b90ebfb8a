' Runs a modal lookup dialog: the user types criteria into the top row of a grid, the dialog
' queries one table over an ADODB connection taken from a DBLookupODBC object, and it returns the
' chosen record's column values as a string array. Callers set the Friend properties, then call
' ShowSearchDialog. It either queries at once from FieldValues or shows the form, whose grid
' InitTreeGrid builds from a one-row schema query. GetSQLQuery turns grid row 0 into a WHERE
' clause, DisplaySearchResults rebuilds the rows below it, and the Closing handler copies the
' picked row into m_Results. m_StartColumn is shared by the key, click and edit handlers as the
' current criterion cell.
Imports System.Reflection
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Mailroom.Common
Imports Galtarix.Validation
Imports Galtarix.Shared
Imports Galtarix.Memphis.TreeGrid
''' <summary>
''' Row 0 of Tree_Alternatives is kept as the criteria row throughout: it is tagged with ItemData
''' 42, and it is rebuilt at index 0 after every clear or sort, so row indexes above 0 are result
''' records.
''' </summary>
Friend Class frmDBLookupSQL
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set by KeyPressEvent when a typed key should open the editor. The next KeyUp clears it and
    ''' calls StartEdit, so editing begins only after the key is released.
    ''' </summary>
    Dim m_bEdit As Boolean = False

    ''' <summary>
    ''' Source of every message, status and caption string shown by the dialog, looked up by
    ''' resource key.
    ''' </summary>
    Private m_oResMgr As System.Resources.ResourceManager

    ''' <summary>
    ''' Section and subsection passed to ApplicationSettings, which restores the form's settings in
    ''' ShowSearchDialog and saves them in the Closing handler.
    ''' </summary>
    Dim m_sSection As String = "SOFTWARE\Galtarix\Transformation\4.0\DatabaseDialogs\"
    Dim m_sSubSection As String = "DBLookupSQL"


    Private m_Caption As String
    Private m_CaptionGroupBox As String
    ''' <summary>
    ''' Index of the grid row selected when the form closes with OK. A value of 0 means the criteria
    ''' row, which the Closing handler rejects.
    ''' </summary>
    Dim m_SelectedAlternative As Integer
    ''' <summary>
    ''' Supplies the connection, its IsConnected state and the IsSqlServer flag used when building
    ''' queries.
    ''' </summary>
    Private m_oClassSelDlg As DBLookupODBC
    Private m_DBConnection As ADODB.Connection


    ''' <summary>
    ''' Decides where GetSQLQuery adds a % around text criteria. WCNone leaves the text as typed.
    ''' </summary>
    Private m_Wildcard As Main.enumWildcard = Main.enumWildcard.WCNone
    Private m_DatabaseType As Main.enumDatabaseType = Main.enumDatabaseType.Microsoft
    Private m_SearchImmediately As Boolean = False
    Private m_bSingleResult As Boolean = False
    ''' <summary>
    ''' True only while ExecuteInitialQuery runs. DisplaySearchResults uses it so the single-result
    ''' shortcut applies only to the automatic first query, not to later manual searches.
    ''' </summary>
    Private m_bInitialQuery As Boolean = False
    ''' <summary>
    ''' Only when this is False does the Closing handler build m_Results from the selected row on an
    ''' OK close.
    ''' </summary>
    Private m_bCloseDlg As Boolean = False
    Private m_VisibleColumns As String = ""
    ''' <summary>
    ''' Initial criteria, matched in order to the visible columns (not to column indexes) by
    ''' InitInitialFieldValues.
    ''' </summary>
    Private m_FieldValues() As String
    Private m_TableName As String = ""
    ''' <summary>
    ''' Column index of the highlighted criterion cell in row 0. F2, Delete, typing and the arrow
    ''' keys all act on it, and InitTreeGrid resets it to 0 when it is out of range.
    ''' </summary>
    Private m_StartColumn As Integer = 0
    ''' <summary>
    ''' Criterion text saved before a key-triggered edit replaces it. PostEdit writes it back when
    ''' the edit ends without AfterEdit firing.
    ''' </summary>
    Private m_sOrgValue As String = ""
    ''' <summary>
    ''' Characters typed in the grid before KeyUp. KeyUpEvent writes them into the cell as the start
    ''' of the edit, so several fast key presses arrive together.
    ''' </summary>
    Private m_sTypedText As String = ""
    ''' <summary>
    ''' Reset to True after every edit by PostEdit and cleared by AfterEdit, so at PostEdit time
    ''' True means the edit was abandoned.
    ''' </summary>
    Private m_bEditCanceled As Boolean = True
    ''' <summary>
    ''' Row limit for GetSQLQuery. Only values above 0 add TOP n or rownum, so the default -1 and 0
    ''' both mean no limit.
    ''' </summary>
    Private m_MaxResults As Integer = -1
    ''' <summary>
    ''' Replaced in ShowSearchDialog by a screen-width share, and used as the floor for each visible
    ''' column's width.
    ''' </summary>
    Private m_MinColumnWidth As Integer = 80

    ''' <summary>
    ''' Sort direction flag toggled between 0 and 1 on every header click. Because it starts at 1,
    ''' the first click sorts with 0.
    ''' </summary>
    Private m_SortTypeConstants As SortTypeConstants = CType(1, SortTypeConstants)
    ''' <summary>
    ''' One flag per grid column saying whether it is shown, searched and filled from FieldValues.
    ''' Built by SetVisibleColumnsBool with one spare slot past the last column.
    ''' </summary>
    Private m_oVisibleColumnsBool() As Boolean
    ''' <summary>
    ''' Result handed back to the caller: one string per grid column, or an empty array when nothing
    ''' was chosen.
    ''' </summary>
    Private m_Results() As String
    ''' <summary>
    ''' ADODB type of each column, read from the schema query. GetSQLQuery uses it to choose between
    ''' LIKE matching for character types and equality for all others.
    ''' </summary>
    Private m_DBFieldType() As ADODB.DataTypeEnum

    ''' <summary>
    ''' Help context number passed to ShowCHMHelp.
    ''' </summary>
    Private Const nCONTEXTID As Integer = 2


    ''' <summary>
    ''' Becomes the window title, and is restored after the temporary "Searching..." and "Connect to
    ''' database..." suffixes.
    ''' </summary>
    Friend Property Caption() As String
        Get
            Return Me.m_Caption
        End Get
        Set(ByVal Value As String)
            Me.m_Caption = Value
        End Set
    End Property

    Friend Property CaptionGroupBox() As String
        Get
            Return Me.m_CaptionGroupBox
        End Get
        Set(ByVal Value As String)
            Me.m_CaptionGroupBox = Value
        End Set
    End Property


    ''' <summary>
    ''' Set above 0 to cap the number of rows a query returns.
    ''' </summary>
    Friend Property MaxResults() As Integer
        Get
            Return m_MaxResults
        End Get
        Set(ByVal Value As Integer)
            m_MaxResults = Value
        End Set
    End Property

    ''' <summary>
    ''' Semicolon-separated zero-based column indexes, e.g. "0;2" shows only columns 0 and 2. An
    ''' empty string shows every column.
    ''' </summary>
    Friend Property VisibleColumns() As String
        Get
            Return Me.m_VisibleColumns
        End Get
        Set(ByVal Value As String)
            Me.m_VisibleColumns = Value
        End Set
    End Property

    Friend Property FieldValues() As String()
        Get
            Return Me.m_FieldValues
        End Get
        Set(ByVal Value() As String)
            Me.m_FieldValues = Value
        End Set
    End Property

    ''' <summary>
    ''' When True and FieldValues holds at least one non-empty value, ShowSearchDialog queries
    ''' before showing the form and may return without showing it.
    ''' </summary>
    Friend Property SearchImmediately() As Boolean
        Get
            Return Me.m_SearchImmediately
        End Get
        Set(ByVal Value As Boolean)
            Me.m_SearchImmediately = Value
        End Set
    End Property

    ''' <summary>
    ''' Column that is highlighted first in the criteria row.
    ''' </summary>
    Friend Property StartColumn() As Integer
        Get
            Return Me.m_StartColumn
        End Get
        Set(ByVal Value As Integer)
            Me.m_StartColumn = Value
        End Set
    End Property


    Friend Property TableName() As String
        Get
            Return Me.m_TableName
        End Get
        Set(ByVal Value As String)
            Me.m_TableName = Value
        End Set
    End Property


    Friend Property Wildcard() As Main.enumWildcard
        Get
            Return Me.m_Wildcard
        End Get
        Set(ByVal Value As Main.enumWildcard)
            Me.m_Wildcard = Value
        End Set
    End Property

    ''' <summary>
    ''' Microsoft produces bracketed names and TOP n; any other value produces unbracketed names and
    ''' rownum limits.
    ''' </summary>
    Friend Property DatabaseType() As Main.enumDatabaseType
        Get
            Return Me.m_DatabaseType
        End Get
        Set(ByVal Value As Main.enumDatabaseType)
            Me.m_DatabaseType = Value
        End Set
    End Property


    ''' <summary>
    ''' Entry point. It returns the selected row's values, or an empty array when the connection or
    ''' grid setup fails or the user cancels. With SearchImmediately and exactly one match, it
    ''' returns that row without ever showing the form.
    ''' </summary>
    Friend Function ShowSearchDialog(ByVal oClassSelDlg As DBLookupODBC) As String()
        Dim result As DialogResult
        Dim bSuccess As Boolean = True

        ' Restored before the caption and layout work, so the saved form settings apply both to
        ' the shown dialog and to the immediate-search path.
        ApplicationSettings.RestoreApplicationSettings(Me, m_sSection, m_sSubSection)

        'Set the Window Text because when the Dialog is shown, the Caption isn't visible in the TitleBar
        Me.Text = m_Caption
        Me.GroupBox.Text = m_CaptionGroupBox

        ' Each visible column is at least 1/15 of the primary screen width. For example, a
        ' 1920-pixel screen gives 2*1920/30 = 128.
        m_MinColumnWidth = 2 * Screen.PrimaryScreen.Bounds.Size.Width / 30

        'Reference to the main object
        m_oClassSelDlg = oClassSelDlg


        'If SearchImmediately is set do not show the dialog
        If m_SearchImmediately = True Then
            ' With nothing to search for, the immediate path is abandoned, and the flag is cleared
            ' so Load performs the normal interactive setup.
            If Me.InitialFieldValuesAreEmpty Then
                m_SearchImmediately = False
            Else
                Cursor.Current = Cursors.WaitCursor
                Dim bRet As Boolean = False

                bRet = ConnectToDatabase()
                If Not bRet Then
                    Dim message As String
                    message = String.Format(m_oResMgr.GetString("NoDBConnection"), m_oResMgr.GetString("ConnectionNotInitialized"))
                    MsgBox(message, MsgBoxStyle.Exclamation, Me.Text)

                    ' ReDim with upper bound -1 produces a zero-length array, the value callers
                    ' receive for "no result".
                    ReDim m_Results(-1)
                    Return m_Results
                End If

                bRet = InitTreeGrid()
                If Not bRet Then
                    ReDim m_Results(-1)
                    Return m_Results
                End If

                ' When exactly one record matches, DisplaySearchResults has already filled
                ' m_Results and set m_bSingleResult, so the form is never shown.
                ExecuteInitialQuery()
                If m_bSingleResult Then Return m_Results
                Cursor.Current = Cursors.Default
            End If
        End If

        result = ShowDialog()
        ' m_Results holds the selected row only if the Closing handler accepted the OK close.
        ' Every other result returns an empty array.
        If (result = DialogResult.OK) Then
            Return m_Results
        Else
            ReDim m_Results(-1)
            Return m_Results
        End If
    End Function


    ''' <summary>
    ''' Returns True for a missing array, a zero-length array, or an array whose entries are all
    ''' empty strings. A single non-empty entry is enough to return False.
    ''' </summary>
    Private Function InitialFieldValuesAreEmpty() As Boolean
        If m_FieldValues Is Nothing Then Return True
        Dim i As Integer
        For i = 0 To m_FieldValues.Length - 1
            If Not m_FieldValues(i) = "" Then Return False
        Next i

        Return True
    End Function


    ''' <summary>
    ''' Builds the grid's columns and the criteria row from the table schema, then sizes the
    ''' columns. It returns False after showing a message when the schema query fails.
    ''' </summary>
    Private Function InitTreeGrid() As Boolean

        Dim i As Integer
        Dim bRet As Boolean
        Dim sSql As String


        ' BulkUpdate stays on while the grid is rebuilt and is turned off at the end.
        Tree_Alternatives.BulkUpdate = True

        'Assign space character to cell, otherwise second column is always selected with zero-length string cell
        Tree_Alternatives.RowColText = " "

        Tree_Alternatives.CellEventHandling = False
        Tree_Alternatives.SelectStyle = CType(2, SelectStyleConstants)
        Tree_Alternatives.Clear()

        Tree_Alternatives.NoFocusStyle = CType(1, NoFocusStyleConstants)
        Tree_Alternatives.TreeLineStyle = CType(0, TreeLineStyleConstants)
        Tree_Alternatives.ColHeaderAppearance = CType(1, HeaderAppearanceConstants)
        Tree_Alternatives.GridStyle = CType(1, GridStyleConstants)

        'Do not use TOP 1 for Oracle databases, use rownum instead
        If Me.DatabaseType = Main.enumDatabaseType.Microsoft Then
            ' Only the column names and types are needed here, so the query asks for at most one
            ' row.
            sSql = "SELECT TOP 1 * FROM [" & m_TableName & "] "
        Else
            sSql = "SELECT * FROM " & m_TableName & " WHERE rownum <=1"
        End If

        Dim oRecordset As ADODB.Recordset
        Dim nCounter As Integer
        Dim nInsert As Integer
        Try
            oRecordset = m_DBConnection.Execute(sSql)
        Catch exError As Exception
            UltraStatusBar1.Text = ""
            MsgBox(String.Format(m_oResMgr.GetString("WrongTableNameOrDatabaseType"), m_TableName), vbExclamation, MyBase.Text)
            bRet = False
            ' Exit Function leaves the function's return value at its default, False, so the
            ' callers close the form or return an empty result.
            Exit Function
        End Try

        Tree_Alternatives.Columns = oRecordset.Fields.Count

        ' add first empty row for search criteria
        nInsert = Tree_Alternatives.AddItem("")
        Tree_Alternatives.ItemData(nInsert) = 42 ' Format on this row set via PropertyBag
        ' One entry per field plus a spare slot, indexed by grid column because grid columns map
        ' one-to-one onto the recordset fields.
        ReDim m_DBFieldType(oRecordset.Fields.Count)

        For nCounter = 0 To oRecordset.Fields.Count - 1
            m_DBFieldType(nCounter) = oRecordset.Fields(nCounter).Type
            Tree_Alternatives.ColumnText(nCounter) = oRecordset.Fields(nCounter).Name
            Tree_Alternatives.CellBackColor(nInsert, nCounter) = RGB(195, 220, 240)
        Next
        If Not oRecordset Is Nothing Then
            If oRecordset.State = 1 Then ' 1 = ADODB.ObjectStateEnum.adStateOpen Then
                oRecordset.Close()
            End If
        End If
        ' Must run after the grid has its column count, because the flag array is sized from
        ' Tree_Alternatives.Columns.
        SetVisibleColumnsBool()

        'Even if VisibleColumns are set we must have a start column
        If m_StartColumn < 0 Or m_StartColumn >= Tree_Alternatives.Columns Then
            m_StartColumn = 0
        End If

        ' Pre-fills the criteria row, so in interactive mode the user sees the caller's values,
        ' ready to search or edit.
        If Not InitialFieldValuesAreEmpty() Then
            InitInitialFieldValues()
        End If

        Tree_Alternatives.ListIndex = nInsert
        Tree_Alternatives.Selected(nInsert) = True

        Tree_Alternatives.OpenEnded = False

        Dim nWidth As Integer = 0
        ' Visible columns get their optimal width but never less than m_MinColumnWidth, and hidden
        ' columns get width 0. For example, optimal widths of 60 and 150 with a minimum of 128
        ' give an extent of 128 + 150 = 278.
        Tree_Alternatives.MakeRowHeaderOptimal()
        For i = 0 To Tree_Alternatives.Columns - 1
            If (m_oVisibleColumnsBool(i)) Then
                Tree_Alternatives.MakeColumnOptimal(i)
                If (Tree_Alternatives.ColumnWidth(i) < m_MinColumnWidth) Then
                    Tree_Alternatives.ColumnWidth(i) = m_MinColumnWidth
                End If
                nWidth = nWidth + CInt(Tree_Alternatives.ColumnWidth(i))
            Else
                Tree_Alternatives.ColumnWidth(i) = 0
            End If
        Next
        Tree_Alternatives.HorizontalExtent = nWidth
        SetCellSelection(m_StartColumn)

        Tree_Alternatives.BulkUpdate = False

        Return True

    End Function

    ''' <summary>
    ''' Does not open anything itself: it takes the connection object owned by DBLookupODBC and
    ''' reports that object's IsConnected state.
    ''' </summary>
    Private Function ConnectToDatabase() As Boolean

        m_DBConnection = m_oClassSelDlg.DBConnection
        Return m_oClassSelDlg.IsConnected

    End Function

    ''' <summary>
    ''' Fills the criteria row from FieldValues and runs one query with it. m_bInitialQuery brackets
    ''' the call so that only this query may trigger the single-result shortcut.
    ''' </summary>
    Private Sub ExecuteInitialQuery()

        m_bInitialQuery = True
        InitInitialFieldValues()

        Dim oRecordset As ADODB.Recordset
        Dim sSql As String
        sSql = GetSQLQuery(m_oClassSelDlg.IsSqlServer)

        oRecordset = Nothing
        Try
            oRecordset = m_DBConnection.Execute(sSql)
        Catch exSql As Exception
            ' On failure, the recordset stays Nothing, so DisplaySearchResults still rebuilds the
            ' criteria row and reports that nothing matched.
            MsgBox(m_oResMgr.GetString("InvalidQuery") & vbNewLine & exSql.Message & vbNewLine & vbNewLine & m_oResMgr.GetString("SQLStatement") & vbNewLine & sSql, MsgBoxStyle.Exclamation, Me.Caption)
        End Try

        DisplaySearchResults(oRecordset)
        m_bInitialQuery = False
    End Sub

    ''' <summary>
    ''' Visible columns take FieldValues in order, and surplus values are ignored. For example,
    ''' VisibleColumns "1;3" with values {"A","B"} puts "A" in column 1 and "B" in column 3. Needs
    ''' m_FieldValues to be non-null.
    ''' </summary>
    Private Sub InitInitialFieldValues()

        Dim nCounter As Integer = 0
        Dim i As Integer

        For i = 0 To Tree_Alternatives.Columns - 1
            If (m_oVisibleColumnsBool(i) And nCounter <= m_FieldValues.Length - 1) Then
                Tree_Alternatives.CellText(0, i) = m_FieldValues(nCounter)
                nCounter = nCounter + 1
            End If
        Next

    End Sub

    ''' <summary>
    ''' Clears the grid and keeps the criteria text, then adds one row per record. Even-numbered
    ''' rows get the shaded background, and columns are resized as in InitTreeGrid. If the recordset
    ''' is Nothing, only the criteria row remains.
    ''' </summary>
    Private Sub DisplaySearchResults(ByVal oRecordset As ADODB.Recordset)

        Dim i As Integer
        Dim oSearchStrings(Tree_Alternatives.Columns) As String
        Dim nInsert As Integer
        Dim nColumn As Integer
        Dim nWidth As Integer


        Tree_Alternatives.BulkUpdate = True

        ' copy the search criterias to Let them show up after the clear
        For i = 0 To Tree_Alternatives.Columns - 1
            oSearchStrings(i) = Tree_Alternatives.CellText(0, i)
        Next

        ' Clear removes the criteria row as well, which is why the criteria text was copied into
        ' oSearchStrings first.
        Tree_Alternatives.Clear()

        ' add first empty row for search criterias
        nInsert = Tree_Alternatives.AddItem("")
        Tree_Alternatives.ItemData(nInsert) = 42 ' Format on this row set via PropertyBag

        For i = 0 To Tree_Alternatives.Columns - 1
            Tree_Alternatives.CellText(nInsert, i) = oSearchStrings(i)
            Tree_Alternatives.CellBackColor(nInsert, i) = RGB(195, 220, 240)
        Next

        If Not oRecordset Is Nothing Then

            While Not oRecordset.EOF

                nInsert = Tree_Alternatives.AddItem("")

                For nColumn = 0 To oRecordset.Fields.Count - 1
                    ' NULL and Nothing values leave the cell empty instead of being converted to
                    ' text.
                    If Not IsDBNull(oRecordset.Fields(nColumn).Value) Then
                        If Not oRecordset.Fields(nColumn).Value Is Nothing Then
                            Tree_Alternatives.CellText(nInsert, nColumn) = CStr(oRecordset.Fields(nColumn).Value)
                        End If
                    End If

                    If nInsert Mod 2 = 0 Then
                        Tree_Alternatives.CellBackColor(nInsert, nColumn) = RGB(245, 245, 245)
                    End If

                Next

                oRecordset.MoveNext()
            End While
            ' Closed only once every row has been read, so the recordset is not held open while
            ' the user browses.
            If oRecordset.State = 1 Then ' 1 = ADODB.ObjectStateEnum.adStateOpen Then
                oRecordset.Close()
            End If

            ' ListCount 2 means the criteria row plus exactly one record. That record is taken as
            ' the answer, and the method exits before the layout and status steps because the form
            ' will not be shown.
            If m_SearchImmediately And m_bInitialQuery = True And Tree_Alternatives.ListCount = 2 Then
                m_bSingleResult = True
                ReDim m_Results(Tree_Alternatives.Columns - 1)
                For nColumn = 0 To Tree_Alternatives.Columns - 1
                    m_Results(nColumn) = Tree_Alternatives.CellText(1, nColumn)
                Next nColumn

                Exit Sub
            End If

        End If

        SetCellSelection(m_StartColumn)

        nWidth = 0
        Tree_Alternatives.MakeRowHeaderOptimal()
        For i = 0 To Tree_Alternatives.Columns - 1

            If m_oVisibleColumnsBool(i) = True Then
                Tree_Alternatives.MakeColumnOptimal(i)
                If (Tree_Alternatives.ColumnWidth(i) < m_MinColumnWidth) Then
                    Tree_Alternatives.ColumnWidth(i) = m_MinColumnWidth
                End If
                nWidth = nWidth + CInt(Tree_Alternatives.ColumnWidth(i))
            Else
                Tree_Alternatives.ColumnWidth(i) = 0
            End If

        Next

        Tree_Alternatives.HorizontalExtent = nWidth
        ' Selects the first record and calls the selection handler directly, so the grid switches
        ' to row selection the same way a user click would.
        If Tree_Alternatives.ListCount > 1 Then
            Tree_Alternatives.ListIndex = 1
            Tree_Alternatives.Selected(1) = True
            Tree_Alternatives_SelectionChanged(Nothing, New System.EventArgs)
        End If
        Tree_Alternatives.BulkUpdate = False

        ' nInsert is still the criteria row's index when no record was added. A value of 0
        ' therefore means no match, and a value above 0 means at least one record was listed.
        If nInsert = 0 Then
            UltraStatusBar1.Text = m_oResMgr.GetString("NoMatchesFound")
        ElseIf nInsert > 0 Then
            UltraStatusBar1.Text = m_oResMgr.GetString("SelectRecord")
        Else
            UltraStatusBar1.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' In immediate mode the grid was already built by ShowSearchDialog, so Load does nothing.
    ''' Otherwise it builds the grid now, or defers to timerInit when DBLookupODBC is not yet
    ''' connected.
    ''' </summary>
    Private Sub frmDBLookupSQL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles MyBase.Load

        Dim bRet As Boolean

        If m_SearchImmediately <> True Then
            If m_oClassSelDlg.IsConnected <> True Then
                Me.Cursor = Cursors.WaitCursor
                MyBase.Text = m_Caption & " (Connect to database...)"
                ' The connection attempt moves to the timer tick, so Load can return with the
                ' "Connect to database..." caption set first.
                timerInit.Enabled = True
            Else
                bRet = ConnectToDatabase()
                If Not bRet Then
                    UltraStatusBar1.Text = ""
                    Dim message As String
                    message = String.Format(m_oResMgr.GetString("NoDBConnection"), m_oResMgr.GetString("ConnectionNotInitialized"))
                    MsgBox(message, MsgBoxStyle.Exclamation, MyBase.Text)
                    Me.Close()
                    Exit Sub
                End If

                bRet = InitTreeGrid()
                If Not bRet Then
                    Me.Close()
                    Exit Sub
                End If
            End If

            UltraStatusBar1.Text = m_oResMgr.GetString("EnterQuery")
        End If

    End Sub


    ''' <summary>
    ''' Runs once: the timer is disabled first, and the tick repeats Load's connect and grid steps,
    ''' closing the form if either fails.
    ''' </summary>
    Private Sub timerInit_Tick(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles timerInit.Tick

        Dim bRet As Boolean

        timerInit.Enabled = False
        Me.Cursor = Cursors.Default
        MyBase.Text = m_Caption

        bRet = ConnectToDatabase()
        If Not bRet Then
            UltraStatusBar1.Text = ""
            Dim message As String
            message = String.Format(m_oResMgr.GetString("NoDBConnection"), m_oResMgr.GetString("ConnectionNotInitialized"))
            MsgBox(message, MsgBoxStyle.Exclamation, MyBase.Text)
            Me.Close()
            Exit Sub
        End If

        bRet = InitTreeGrid()
        If Not bRet Then
            Me.Close()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Saves the form's settings on every close. On an OK close it refuses to finish when the
    ''' criteria row is selected and otherwise copies the selected row into m_Results.
    ''' </summary>
    Private Sub frmDBLookupSQL_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
    Handles MyBase.Closing

        Dim nCounter As Integer

        timerInit.Enabled = False
        ' Settings are saved before the row check, so they are saved even when the close is then
        ' cancelled.
        ApplicationSettings.SaveApplicationSettings(Me, m_sSection, m_sSubSection)

        If Not m_bCloseDlg And Me.DialogResult = System.Windows.Forms.DialogResult.OK Then

            m_SelectedAlternative = Tree_Alternatives.ListIndex

            If m_SelectedAlternative = 0 Then
                MsgBox(m_oResMgr.GetString("NoRecordSelected"), MsgBoxStyle.Exclamation, Me.Text)
                ' Cancelling keeps the dialog open so the user can pick a record row instead.
                e.Cancel = True
                Exit Sub
            End If

            ReDim m_Results(Tree_Alternatives.Columns - 1)
            For nCounter = 0 To Tree_Alternatives.Columns - 1
                m_Results(nCounter) = Tree_Alternatives.CellText(m_SelectedAlternative, nCounter)
            Next

        End If
    End Sub


    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btnSearch.Click

        Search()

    End Sub

    ''' <summary>
    ''' Numbers pass through unchanged, and text already wrapped in exactly one pair of quotes is
    ''' kept. Anything else is quoted with inner quotes doubled. For example, 42 stays 42, 'abc'
    ''' stays 'abc', and O'Neil becomes 'O''Neil'.
    ''' </summary>
    Private Function GetSqlLiteral(ByVal sText As String) As String
        If IsNumeric(sText) Then Return sText
        ' IndexOf from position 1 finds the first quote after the opening one, so the text is kept
        ' only when that quote is the last character. For example, 'a'b' fails this test and is
        ' re-quoted.
        If sText.Length > 1 AndAlso sText.StartsWith("'") AndAlso sText.EndsWith("'") AndAlso sText.IndexOf("'"c, 1) = sText.Length - 1 Then Return sText
        Return "'" & sText.Replace("'", "''") & "'"
    End Function

    ''' <summary>
    ''' Builds a SELECT over m_TableName with one ANDed condition per visible column whose criterion
    ''' is non-empty. Character columns use LIKE with wildcard translation, and other columns use =
    ''' with GetSqlLiteral. isSqlServer only decides the N prefix.
    ''' </summary>
    Private Function GetSQLQuery(ByVal isSqlServer As Boolean) As String

        Dim nColumn As Integer
        Dim sSearchText As String

        Dim sSql As String
        Dim bAppend As Boolean = False
        Dim sSqlType As String
        Dim bUnicode As Boolean


        If Me.DatabaseType = Main.enumDatabaseType.Microsoft Then

            If m_MaxResults > 0 Then
                sSql = "SELECT TOP " & m_MaxResults.ToString() & " * FROM [" & m_TableName & "] WHERE "
            Else
                sSql = "SELECT * FROM [" & m_TableName & "] WHERE "
            End If

            For nColumn = 0 To Tree_Alternatives.Columns - 1

                ' Only these five ADODB character types are matched with LIKE, and every other
                ' type uses equality.
                If m_DBFieldType(nColumn) = ADODB.DataTypeEnum.adBSTR Or m_DBFieldType(nColumn) = ADODB.DataTypeEnum.adChar Or
                    m_DBFieldType(nColumn) = ADODB.DataTypeEnum.adWChar Or m_DBFieldType(nColumn) = ADODB.DataTypeEnum.adVarChar Or
                    m_DBFieldType(nColumn) = ADODB.DataTypeEnum.adVarWChar Then

                    If m_oVisibleColumnsBool(nColumn) Then
                        sSearchText = Tree_Alternatives.CellText(0, nColumn)

                        'This if-condition decides if an input search field is an empty String. 
                        If sSearchText <> "" Then

                            ' The user types * and ? as wildcards, which become SQL % and _. A
                            ' quote becomes _, so it matches any single character and cannot end
                            ' the literal.
                            sSearchText = Replace(sSearchText, "*", "%")
                            sSearchText = Replace(sSearchText, "?", "_")
                            sSearchText = Replace(sSearchText, "'", "_")

                            ' Applied after the translation. For example, "Mi?er" with WCLast
                            ' becomes "Mi_er%".
                            If Wildcard = Main.enumWildcard.WCFirst Then
                                sSearchText = "%" & sSearchText
                            ElseIf Wildcard = Main.enumWildcard.WCLast Then
                                sSearchText = sSearchText & "%"
                            ElseIf Wildcard = Main.enumWildcard.WCFirstLast Then
                                sSearchText = "%" & sSearchText & "%"
                            End If

                            ' bAppend records that a condition is already in the clause, so " AND
                            ' " is written only between conditions and never before the first one.
                            If bAppend Then
                                sSql = sSql & " AND "
                                bAppend = False
                            End If

                            sSqlType = String.Empty

                            If isSqlServer Then
                                ' Only nchar and nvarchar columns get the N prefix, so the pattern
                                ' is sent as a Unicode literal.
                                bUnicode = (m_DBFieldType(nColumn) = ADODB.DataTypeEnum.adVarWChar) _
                                           OrElse (m_DBFieldType(nColumn) = ADODB.DataTypeEnum.adWChar)

                                If bUnicode Then
                                    sSqlType = "N"
                                End If

                            End If


                            sSql = sSql & "([" & Tree_Alternatives.ColumnText(nColumn) & "] Like " & sSqlType & "'" & sSearchText & "')"

                            bAppend = True
                        End If
                    End If
                Else
                    If (m_oVisibleColumnsBool(nColumn)) Then
                        sSearchText = Tree_Alternatives.CellText(0, nColumn)

                        If sSearchText <> "" Then
                            If bAppend Then
                                sSql = sSql & " AND "
                                bAppend = False
                            End If
                            sSql = sSql & "([" & Tree_Alternatives.ColumnText(nColumn) & "] = " & GetSqlLiteral(sSearchText) & ")"
                            bAppend = True
                        End If
                    End If
                End If
            Next

        Else
            If m_MaxResults > 0 Then
                ' rownum is written as the first condition, and the trailing AND joins it to the
                ' criteria appended below.
                sSql = "SELECT * FROM " & m_TableName & " WHERE rownum <=" & m_MaxResults.ToString() & " AND "
            Else
                sSql = "SELECT * FROM " & m_TableName & " WHERE "
            End If

            For nColumn = 0 To Tree_Alternatives.Columns - 1

                If m_DBFieldType(nColumn) = ADODB.DataTypeEnum.adBSTR Or m_DBFieldType(nColumn) = ADODB.DataTypeEnum.adChar Or
                    m_DBFieldType(nColumn) = ADODB.DataTypeEnum.adWChar Or m_DBFieldType(nColumn) = ADODB.DataTypeEnum.adVarChar Or
                    m_DBFieldType(nColumn) = ADODB.DataTypeEnum.adVarWChar Then

                    If m_oVisibleColumnsBool(nColumn) Then
                        sSearchText = Tree_Alternatives.CellText(0, nColumn)

                        'This if-condition decides if an input search field is an empty String. 
                        If sSearchText <> "" Then

                            sSearchText = Replace(sSearchText, "*", "%")
                            sSearchText = Replace(sSearchText, "?", "_")
                            sSearchText = Replace(sSearchText, "'", "_")

                            If Wildcard = Main.enumWildcard.WCFirst Then
                                sSearchText = "%" & sSearchText
                            ElseIf Wildcard = Main.enumWildcard.WCLast Then
                                sSearchText = sSearchText & "%"
                            ElseIf Wildcard = Main.enumWildcard.WCFirstLast Then
                                sSearchText = "%" & sSearchText & "%"
                            End If

                            If bAppend Then
                                sSql = sSql & " AND "
                                bAppend = False
                            End If
                            ' Column names in this branch are written without square brackets.
                            sSql = sSql & "(" & Tree_Alternatives.ColumnText(nColumn) & " Like '" & sSearchText & "')"
                            bAppend = True
                        End If
                    End If
                Else
                    If (m_oVisibleColumnsBool(nColumn)) Then
                        sSearchText = Tree_Alternatives.CellText(0, nColumn)

                        If sSearchText <> "" Then
                            If bAppend Then
                                sSql = sSql & " AND "
                                bAppend = False
                            End If
                            sSql = sSql & "(" & Tree_Alternatives.ColumnText(nColumn) & " = " & GetSqlLiteral(sSearchText) & ")"
                            bAppend = True
                        End If
                    End If
                End If
            Next
        End If
        Return sSql
    End Function


    ''' <summary>
    ''' Rebuilds the visibility flags. Every column is visible when VisibleColumns is empty, and
    ''' otherwise only the listed indexes are. With SearchImmediately, the number of listed columns
    ''' must equal the number of FieldValues, otherwise an exception is thrown.
    ''' </summary>
    Friend Sub SetVisibleColumnsBool()

        Dim nCounter As Integer
        Dim sVisibleColumns() As String

        ReDim m_oVisibleColumnsBool(Tree_Alternatives.Columns)

        For nCounter = 0 To m_oVisibleColumnsBool.Length - 1
            m_oVisibleColumnsBool(nCounter) = False
        Next

        If m_VisibleColumns <> "" Then
            sVisibleColumns = m_VisibleColumns.Split(";"c)
            If m_SearchImmediately AndAlso sVisibleColumns.Length <> m_FieldValues.Length Then
                Throw New Exception(m_oResMgr.GetString("WrongNumberOfFieldValues"))
            End If
            For nCounter = 0 To sVisibleColumns.Length - 1
                ' Each entry is converted with CInt and used directly as an array index.
                m_oVisibleColumnsBool(CInt(sVisibleColumns(nCounter))) = True
            Next
        Else
            For nCounter = 0 To m_oVisibleColumnsBool.Length - 1
                m_oVisibleColumnsBool(nCounter) = True
            Next
        End If

    End Sub


    ''' <summary>
    ''' Restores the criteria background on the previously highlighted cell, then highlights ColNum
    ''' in row 0 and makes it the new m_StartColumn. A value of -1 for either skips that cell.
    ''' </summary>
    Private Sub SetCellSelection(ByVal ColNum As Integer)

        'Set unselected cell back to normal color
        If (m_StartColumn > -1) Then
            Tree_Alternatives.CellBackColor(0, m_StartColumn) = RGB(195, 220, 240)
        End If

        m_StartColumn = ColNum

        'Set selected cell to selected color
        If (m_StartColumn > -1) Then
            Tree_Alternatives.CellBackColor(0, m_StartColumn) = RGB(255, 255, 128)
        End If

    End Sub


    ''' <summary>
    ''' Row 0 uses cell selection so that a single criterion cell can be highlighted, and result
    ''' rows use row selection.
    ''' </summary>
    Private Sub Tree_Alternatives_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles Tree_Alternatives.SelectionChanged


        'The condition decides when to have selected row and when to select cells.
        If Tree_Alternatives.ListIndex = 0 Then
            Tree_Alternatives.SelectStyle = CType(2, SelectStyleConstants)
            ' Save and highlight cell that we are moving to
            SetCellSelection(m_StartColumn)

        Else
            'Select by rows all other than first search record row.
            Tree_Alternatives.SelectStyle = CType(0, SelectStyleConstants)
        End If
    End Sub


    ''' <summary>
    ''' OK is reported only when at least one result row exists. With an empty list the close
    ''' becomes a Cancel, so Closing skips the result copy.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btnOK.Click

        If Tree_Alternatives.ListCount > 1 Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If

        Me.Close()
    End Sub

    Private Sub Tree_Alternatives_ItemDblClick(
    ByVal sender As System.Object,
    ByVal e As _IMpsTreeGridEvents_ItemDblClickEvent) _
    Handles Tree_Alternatives.ItemDblClick

        ' Index 0 is the criteria row, so double-clicking it does not confirm the dialog.
        If (e.index > 0) Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub Tree_Alternatives_ItemClickAgain(
        ByVal sender As System.Object,
        ByVal e As _IMpsTreeGridEvents_ItemClickAgainEvent) _
        Handles Tree_Alternatives.ItemClickAgain

        ' A second click on a criteria cell opens it for editing. Clicks on result rows are
        ' ignored.
        If (e.index = 0) Then
            Tree_Alternatives.StartEdit(0, e.colNum)
        End If

    End Sub


    Private Sub Tree_Alternatives_ItemClick(
    ByVal sender As System.Object,
    ByVal e As _IMpsTreeGridEvents_ItemClickEvent) _
    Handles Tree_Alternatives.ItemClick

        ' A click in the criteria row moves the highlight, so later typing, F2 and Delete act on
        ' that column.
        If e.index = 0 Then
            SetCellSelection(e.colNum)
        End If

        ' Index -1 with button 1 sorts by the clicked column. The criteria row is sorted along
        ' with the records, so it is found again by its ItemData tag, removed, and reinserted at
        ' index 0.
        If (e.index = -1 And e.button = CType(1, ButtonConstants)) Then

            'Sort on column e.colNum
            Dim i, nCurrentRow, nCounter, index As Integer
            Dim oSearchStrings(Tree_Alternatives.Columns) As String

            Tree_Alternatives.BulkUpdate = True

            ' copy the search criterias to Let them show up after the clear
            For i = 0 To Tree_Alternatives.Columns - 1
                oSearchStrings(i) = Tree_Alternatives.CellText(0, i)
            Next i

            ' Save which row we are on
            nCurrentRow = Tree_Alternatives.ListIndex
            If (m_SortTypeConstants = CType(0, SortTypeConstants)) Then
                m_SortTypeConstants = CType(1, SortTypeConstants)
            ElseIf (m_SortTypeConstants = CType(1, SortTypeConstants)) Then
                m_SortTypeConstants = CType(0, SortTypeConstants)
            End If
            Tree_Alternatives.SortDependents(-1, e.colNum, m_SortTypeConstants)

            ' remove the first row ( search criterias )
            index = Tree_Alternatives.FindItemData(0, 42)
            Tree_Alternatives.RemoveItem(index)

            ' add first empty row for search criterias
            Tree_Alternatives.InsertItem(0, "")


            For nCounter = 0 To Tree_Alternatives.Columns - 1
                Tree_Alternatives.CellText(0, nCounter) = oSearchStrings(nCounter)
                Tree_Alternatives.CellBackColor(0, nCounter) = RGB(195, 220, 240)
            Next nCounter

            SetCellSelection(m_StartColumn)
            Tree_Alternatives.ItemData(0) = 42 ' Format on this row set via PropertyBag

            ' The whole list is restriped after sorting, because rows moved: even rows are shaded
            ' and odd rows are set back to white.
            For i = 1 To Tree_Alternatives.ListCount - 1
                For nCounter = 0 To Tree_Alternatives.Columns - 1
                    If i Mod 2 = 0 Then
                        Tree_Alternatives.CellBackColor(i, nCounter) = RGB(245, 245, 245)
                    Else
                        Tree_Alternatives.CellBackColor(i, nCounter) = RGB(255, 255, 255)
                    End If
                Next nCounter
            Next i
            ' The row position is restored by index, so after a sort it may point at a different
            ' record.
            Tree_Alternatives.ListIndex = nCurrentRow

            Tree_Alternatives.BulkUpdate = False
        End If

    End Sub


    ''' <summary>
    ''' Form-level keys: Escape closes and F2 edits the current criterion. Left and Right move the
    ''' highlight to the nearest visible column, or re-apply it in place when there is none.
    ''' Ctrl+Enter confirms, plain Enter searches when the criteria row is selected, and Delete
    ''' clears the current criterion.
    ''' </summary>
    Private Sub frmDBLookupSQL_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        Dim i As Integer
        Dim bColumnFound As Boolean = False

        If (eventArgs.KeyCode = System.Windows.Forms.Keys.Escape) Then
            Me.Close()

        ElseIf (eventArgs.KeyCode = System.Windows.Forms.Keys.F2) Then
            Tree_Alternatives.StartEdit(0, m_StartColumn)

        ElseIf (eventArgs.KeyCode = &H25) Then  'VK_LEFT
            If (m_StartColumn > 0) Then

                i = 1
                ' Walks left past hidden columns. For example, from column 3 with column 2 hidden
                ' and column 1 visible, i reaches 2 and column 1 is selected.
                Do While m_StartColumn - i >= 0
                    If (m_oVisibleColumnsBool(m_StartColumn - i)) Then
                        bColumnFound = True
                        Exit Do
                    End If
                    i = i + 1
                Loop

                If (bColumnFound = True) Then
                    SetCellSelection(m_StartColumn - i)
                Else
                    SetCellSelection(m_StartColumn)
                End If

            End If

        ElseIf (eventArgs.KeyCode = &H27) Then  'VK_RIGHT
            If (m_StartColumn < Tree_Alternatives.Columns - 1) Then

                i = 1
                Do While m_StartColumn + i < Tree_Alternatives.Columns
                    If (m_oVisibleColumnsBool(m_StartColumn + i)) Then
                        bColumnFound = True
                        Exit Do
                    End If
                    i = i + 1
                Loop

                If (bColumnFound = True) Then
                    SetCellSelection(m_StartColumn + i)
                Else
                    SetCellSelection(m_StartColumn)
                End If

            End If

        ElseIf (eventArgs.KeyCode = System.Windows.Forms.Keys.Enter) Then

            ' Ctrl+Enter sets OK and closes, and the Closing handler still checks that a record
            ' row is selected.
            If eventArgs.Control Then
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            End If

            If Not eventArgs.Shift And Not eventArgs.Control Then
                If (Tree_Alternatives.Selected(0)) Then
                    Search()
                End If
            End If

        ElseIf (eventArgs.KeyCode = 46) Then 'VK_DELETE

            Tree_Alternatives.CellText(0, m_StartColumn) = ""

        End If

    End Sub


    ''' <summary>
    ''' Handles the same keys when the grid has focus, but also scrolls the new cell into view and
    ''' leaves the highlight unchanged when no visible column exists in that direction. Enter is
    ''' handled in KeyPressEvent.
    ''' </summary>
    Private Sub Tree_Alternatives_KeyDownEvent(
    ByVal sender As System.Object,
    ByVal e As _IMpsTreeGridEvents_KeyDownEvent) _
    Handles Tree_Alternatives.KeyDownEvent

        Dim i As Integer
        Dim bColumnFound As Boolean = False

        If (e.keyCode = Keys.Escape) Then
            Me.Close()

        ElseIf (e.keyCode = Keys.F2) Then
            Tree_Alternatives.StartEdit(0, m_StartColumn)

        ElseIf (e.keyCode = Keys.Left) Then
            If (m_StartColumn > 0) Then

                i = 1
                Do While m_StartColumn - i >= 0
                    If (m_oVisibleColumnsBool(m_StartColumn - i)) Then
                        bColumnFound = True
                        Exit Do
                    End If
                    i = i + 1
                Loop

                If (bColumnFound = True) Then
                    SetCellSelection(m_StartColumn - i)
                    Tree_Alternatives.MakeCellVisible(0, m_StartColumn)
                End If

            End If

        ElseIf (e.keyCode = Keys.Right) Then
            If (m_StartColumn < Tree_Alternatives.Columns - 1) Then

                i = 1
                Do While m_StartColumn + i < Tree_Alternatives.Columns
                    If (m_oVisibleColumnsBool(m_StartColumn + i)) Then
                        bColumnFound = True
                        Exit Do
                    End If
                    i = i + 1
                Loop

                If (bColumnFound = True) Then
                    SetCellSelection(m_StartColumn + i)
                    Tree_Alternatives.MakeCellVisible(0, m_StartColumn)
                End If

            End If

        ElseIf (e.keyCode = Keys.Delete) Then

            Tree_Alternatives.CellText(0, m_StartColumn) = ""

        End If

    End Sub


    ''' <summary>
    ''' Turns key presses in the grid into criterion edits. The key is swallowed by setting keyAscii
    ''' to 0, and the edit starts on KeyUp through m_bEdit.
    ''' </summary>
    Private Sub Tree_Alternatives_KeyPressEvent(
    ByVal sender As System.Object,
    ByVal e As _IMpsTreeGridEvents_KeyPressEvent) _
    Handles Tree_Alternatives.KeyPressEvent

        Select Case e.keyAscii
            Case Asc(vbBack)
                ' Backspace clears the whole criterion and saves the old text, so PostEdit can
                ' restore it if the edit is abandoned.
                m_sOrgValue = Tree_Alternatives.CellText(0, m_StartColumn)
                Tree_Alternatives.CellText(0, m_StartColumn) = ""
                'Prevent display of selection
                Tree_Alternatives.SetCellEditSelection(1, 1)
                m_bEdit = True
                e.keyAscii = 0
            Case Asc(vbTab)
                e.keyAscii = 0
            ' Ctrl+Enter arrives as a line feed and is treated like OK.
            Case Asc(vbLf)

                '10 = line feed (CTRL + Enter), same action as OK
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            Case Asc(vbCr)
                ' Enter key
                Search()
            Case Else
                ' Printable keys are collected here instead of reaching the grid, and KeyUpEvent
                ' writes them into the cell.
                m_sTypedText = m_sTypedText & Chr(e.keyAscii).ToString()
                e.keyAscii = 0
                m_bEdit = True
        End Select

    End Sub

    ''' <summary>
    ''' Opens the editor on the current criterion when a key press flagged an edit, without writing
    ''' the collected text into the cell.
    ''' </summary>
    Private Sub frmDBLookupSQL_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        If m_bEdit = True Then
            m_bEdit = False
            Tree_Alternatives.StartEdit(0, m_StartColumn)
        End If
    End Sub

    Private Sub Tree_Alternatives_KeyUpEvent(
    ByVal sender As System.Object,
    ByVal e As _IMpsTreeGridEvents_KeyUpEvent) _
    Handles Tree_Alternatives.KeyUpEvent

        ' Replaces the criterion with the collected text, moves the caret to its end, and opens
        ' the editor. The previous text is kept in m_sOrgValue for PostEdit.
        If m_bEdit = True Then
            m_bEdit = False
            m_sOrgValue = Tree_Alternatives.CellText(0, m_StartColumn)
            Tree_Alternatives.CellText(0, m_StartColumn) = m_sTypedText
            'Set cursor to end of string

            Tree_Alternatives.SetCellEditSelection(Len(m_sTypedText), Len(m_sTypedText))
            Tree_Alternatives.StartEdit(0, m_StartColumn)
        End If

    End Sub

    Private Sub GroupBox_KeyDown(
    ByVal eventSender As System.Object,
    ByVal eventArgs As System.Windows.Forms.KeyEventArgs) _
    Handles GroupBox.KeyDown

        If eventArgs.KeyCode = Keys.Escape Then
            Me.Close()
        End If

    End Sub


    ''' <summary>
    ''' Refuses to query when every criteria cell is empty, including hidden columns. Otherwise it
    ''' runs GetSQLQuery and shows the rows, and on a query error it shows the SQL text and restores
    ''' the caption and status.
    ''' </summary>
    Private Sub Search()

        Dim oRecordset As ADODB.Recordset
        Dim bSelected As Boolean = False
        Dim nColumn As Integer

        ' The scan checks all columns and does not stop at the first non-empty cell.
        For nColumn = 0 To Tree_Alternatives.Columns - 1
            If Not Tree_Alternatives.CellText(0, nColumn) = "" Then
                bSelected = True
            End If
        Next

        If Not bSelected Then
            MsgBox(m_oResMgr.GetString("NoQuery"), MsgBoxStyle.Exclamation, Me.Text)
            Tree_Alternatives.Focus()
            Exit Sub
        Else
            Cursor = Cursors.WaitCursor
            Me.Text = m_Caption & " (Searching...)"

            Dim sSql As String
            sSql = GetSQLQuery(m_oClassSelDlg.IsSqlServer)

            Try
                oRecordset = m_DBConnection.Execute(sSql)
            Catch exSql As Exception
                UltraStatusBar1.Text = ""
                MsgBox(m_oResMgr.GetString("InvalidQuery") & vbNewLine & exSql.Message & vbNewLine & vbNewLine & m_oResMgr.GetString("SQLStatement") & vbNewLine & sSql, MsgBoxStyle.Exclamation, Me.Caption)
                UltraStatusBar1.Text = m_oResMgr.GetString("EnterQuery")
                Cursor = Cursors.Default
                Me.Text = m_Caption
                Exit Sub
            End Try

            DisplaySearchResults(oRecordset)
            Cursor = Cursors.Default
            Me.Text = m_Caption
        End If
    End Sub

    Private Sub Tree_Alternatives_AfterEdit(
    ByVal sender As System.Object,
    ByVal e As _IMpsTreeGridEvents_AfterEditEvent) _
    Handles Tree_Alternatives.AfterEdit

        m_bEditCanceled = False

    End Sub

    ''' <summary>
    ''' Runs after every edit. It restores the saved text when the edit was abandoned and there was
    ''' text to restore, then resets the per-edit state for the next edit.
    ''' </summary>
    Private Sub Tree_Alternatives_PostEdit(
    ByVal sender As System.Object,
    ByVal e As _IMpsTreeGridEvents_PostEditEvent) _
    Handles Tree_Alternatives.PostEdit

        If m_bEditCanceled = True And Len(m_sOrgValue) > 0 Then
            Tree_Alternatives.CellText(0, m_StartColumn) = m_sOrgValue
        End If

        m_bEditCanceled = True
        m_sOrgValue = ""
        m_sTypedText = ""

        UltraStatusBar1.Text = m_oResMgr.GetString("StartSearch")

    End Sub


    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub InternalShowHelp()
        ' Opens the help file at nCONTEXTID, using the executing assembly and the dialog caption.
        modHelp.ShowCHMHelp(0, nCONTEXTID, System.Reflection.Assembly.GetExecutingAssembly, Me.Caption, "")
    End Sub


End Class
