''' <summary>
''' A user control for editing a list of weighted keywords, where each entry is either a plain text
''' expression or the name of a project dictionary. Init stores the project and list and fills the
''' grid. Selecting a row copies its keyword, weight and kind into the edit fields, and those fields
''' decide whether the Add and Modify buttons are enabled. Add, Modify and Delete change the list,
''' rebuild the grid with a chosen row selected, and raise Modified. Weights are typed as
''' percentages from -100 to 100 and stored divided by 100, and m_bEvalChangeEvents suspends change
''' handling while several fields are set together.
''' </summary>
Public Class ctlKeywords

    ''' <summary>
    ''' Strings are looked up with their English text as the resource key, so changing a message
    ''' text also changes the key it is found under.
    ''' </summary>
    Private m_oResMgr As New System.Resources.ResourceManager("Galtarix.Locator.InvHeader.dlgLocInvHeader_lng", GetType(ctlKeywords).Module.Assembly)
    Private m_oProj As Cascade.Project.CscProject
    Private m_oDocNode As Cascade.Project.CscDocNode
    Private m_AppTitle As String
    ''' <summary>
    ''' The list being edited; the grid is always rebuilt from it, and grid row i shows list item i.
    ''' </summary>
    Private m_oKeywordList As Cascade.InvHeaderLoc.CscInvHeaderLocKeywords
    Private m_OnInit As Boolean

    ''' <summary>
    ''' Cleared while Init fills the grid and set again once Init has finished.
    ''' </summary>
    Private m_bCheckEventEnabled As Boolean = False
    ''' <summary>
    ''' When False, the text-change handlers and AddOrModifyKeyword return at once, so fields can be
    ''' reset together without re-evaluating the buttons for each intermediate value.
    ''' </summary>
    Private m_bEvalChangeEvents As Boolean = True

    ''' <summary>
    ''' Grid column indexes: the keyword text and the weight shown as a whole percentage.
    ''' </summary>
    Private Const COL_KEYWORD As Int16 = 0
    Private Const COL_WEIGHT As Int16 = 1

    ''' <summary>
    ''' Raised after each add, modify or delete that actually changed the list.
    ''' </summary>
    Public Event Modified()

    Public Sub New()
        InitializeComponent()
        ' User painting with a transparent back color lets the parent's background show through
        ' the control.
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
        Me.BackColor = Color.Transparent
    End Sub

    ''' <summary>
    ''' Must run before any other use, because the grid, dictionary checks and edit methods all read
    ''' m_oProj and m_oKeywordList. Both are stored before InitTree_Keywords, which needs them to
    ''' fill and color the rows.
    ''' </summary>
    Public Sub Init(ByVal oProj As Cascade.Project.CscProject, _
                    ByVal oKeywordList As Cascade.InvHeaderLoc.CscInvHeaderLocKeywords, _
                    ByVal AppTitle As String, ByVal GroupTitle As String)
        m_AppTitle = AppTitle
        m_bCheckEventEnabled = False
        m_oKeywordList = oKeywordList
        Me.grbKeywords.Text = GroupTitle
        m_oProj = oProj
        InitTree_Keywords()

        ' Set the caret to the first item.
        If Tree_Keywords.ListCount > 0 Then
            ' The caret handler is called directly with row 0 so that the edit fields and the
            ' textbox color show the first entry as soon as the control opens.
            Tree_Keywords_CaretChange(Tree_Keywords, New Memphis.TreeGrid._IMpsTreeGridEvents_CaretChangeEvent(0))
        End If
        m_bCheckEventEnabled = True
    End Sub

    ''' <summary>
    ''' Linear search over the project's dictionaries, compared by name with =; with no dictionaries
    ''' it returns False, so every dictionary entry is then shown as missing.
    ''' </summary>
    Private Function DictExists(ByVal DictName As String) As Boolean
        ' Return "true" if the dictionary name exists in the project,
        ' else return "false"

        Dim iDictNr As Integer
        For iDictNr = 0 To m_oProj.Dictionaries.Count - 1
            If m_oProj.Dictionaries(iDictNr).Name = DictName Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Checks in order: empty, not numeric, out of range. It shows a message and returns False at
    ''' the first failure. For example "" fails the first test, "abc" the second and "150" the
    ''' third, while "-100" and "100" pass because both bounds are inclusive.
    ''' </summary>
    Private Function CheckWeight(ByVal val As String) As Boolean

        If val.Length = 0 Then
            MsgBox(m_oResMgr.GetString("Empty entry not accepted!"), MsgBoxStyle.OkOnly, m_AppTitle)
            Return False
        ElseIf Not (IsNumeric(val)) Then
            MsgBox(m_oResMgr.GetString("Please enter a decimal number!"), MsgBoxStyle.OkOnly, m_AppTitle)
            Return False
        ElseIf CDbl(val) < -100 Or CDbl(val) > 100 Then
            MsgBox(m_oResMgr.GetString("Please enter a decimal number between -100 and 100!"), MsgBoxStyle.OkOnly, m_AppTitle)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Appends a new entry after validating the inputs. A weight of "50" is stored as 0.5. The new
    ''' item is the last one, so Count - 1 addresses it. In dictionary mode (option index 1) the
    ''' keyword text is also stored as the dictionary name. ListCount is read before the rebuild, so
    ''' it equals the new row's index: with 3 rows, ListCount is 3 and the new entry becomes row 3.
    ''' </summary>
    Private Sub AddKeyword(ByVal Keyword As String, ByVal Weight As String)

        If Keyword.Length = 0 Then
            MsgBox(m_oResMgr.GetString("Please enter a valid expression!"), MsgBoxStyle.Information, m_AppTitle)
            Exit Sub
        ElseIf Not CheckWeight(Weight) Then
            Exit Sub
        End If

        m_oKeywordList.Add(txtKeyword.Text, CDbl(Weight) / 100)

        If optDict.CheckedIndex = 1 Then
            m_oKeywordList.ItemByIndex(m_oKeywordList.Count - 1).Dictionary = txtKeyword.Text
        Else
            m_oKeywordList.ItemByIndex(m_oKeywordList.Count - 1).Dictionary = ""
        End If

        InitTree_Keywords(CInt(Tree_Keywords.ListCount))

        RaiseEvent Modified()
    End Sub


    ''' <summary>
    ''' Rewrites the selected entry in place, relying on grid row index matching list index. It
    ''' returns without a message when no row is selected. The keyword, the dictionary name (the
    ''' keyword itself in dictionary mode, empty in text mode) and the weight divided by 100 are
    ''' set, and the grid is rebuilt with the same row still selected.
    ''' </summary>
    Private Sub ModifyKeyword(ByVal Keyword As String, ByVal Weight As String)

        If Keyword.Length = 0 Then
            MsgBox(m_oResMgr.GetString("Please enter a valid expression!"), MsgBoxStyle.Information, m_AppTitle)
            Exit Sub
        ElseIf Not CheckWeight(Weight) Then
            Exit Sub
        ElseIf Tree_Keywords.ListIndex <= -1 Then
            Exit Sub
        End If

        If optDict.CheckedIndex = 0 Then
            ' Text expression selected
            m_oKeywordList.ItemByIndex(Tree_Keywords.ListIndex).Keyword = Keyword
            m_oKeywordList.ItemByIndex(Tree_Keywords.ListIndex).Dictionary = ""
        Else
            ' Dictionary selected
            m_oKeywordList.ItemByIndex(Tree_Keywords.ListIndex).Keyword = Keyword
            m_oKeywordList.ItemByIndex(Tree_Keywords.ListIndex).Dictionary = Keyword
        End If

        m_oKeywordList.ItemByIndex(Tree_Keywords.ListIndex).Weight = CDbl(Weight) / 100

        InitTree_Keywords(CInt(Tree_Keywords.ListIndex))

        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' An entry counts as existing only if both its keyword and its weight match. The weight is
    ''' read from the weight field rather than from a parameter. Example: an entry "Total" stored at
    ''' 0.5 matches keyword "Total" with weight field "50" but not "60", so the same keyword may be
    ''' added again with a different weight. A non-numeric weight field gives False.
    ''' </summary>
    Private Function KeywordExists(ByVal Keyword As String) As Boolean

        ' Return "true" if the keyword already exists in the keywordlist,
        ' else return "false"

        If Not IsNumeric(txtWeight.Text) Then
            Return False
        End If

        Dim i As Integer
        For i = 0 To m_oKeywordList.Count - 1
            If m_oKeywordList.ItemByIndex(i).Keyword = Keyword And m_oKeywordList.ItemByIndex(i).Weight = CDbl(txtWeight.Text) / 100 Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Matches on keyword only, ignoring weight, and returns the first matching index or -1 when
    ''' nothing matches.
    ''' </summary>
    Private Function GetKeywordIndex(ByVal Keyword As String) As Integer

        ' Return the index of a given keyword in m_oKeywordList
        ' If the keyword is not found in the keywordlist,
        ' return -1

        Dim i As Integer
        For i = 0 To m_oKeywordList.Count - 1
            If m_oKeywordList.ItemByIndex(i).Keyword = Keyword Then
                Return i
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Loads the selected row into the edit fields. With no selection it only re-evaluates the
    ''' buttons. Setting the texts fires their change handlers, which recolor the box and sync the
    ''' trackbar.
    ''' </summary>
    Private Sub UpdateKeyword()

        If Tree_Keywords.ListIndex < 0 Then
            AddOrModifyKeyword()
            Exit Sub
        End If

        ' Keyword and weight come from the grid cells, so the weight is the rounded percentage and
        ' CInt below always receives a whole number.
        txtKeyword.Text = Tree_Keywords.CellText(Tree_Keywords.ListIndex, COL_KEYWORD)
        txtWeight.Text = Tree_Keywords.CellText(Tree_Keywords.ListIndex, COL_WEIGHT)

        ' Set trackbar
        trbWeight.Value = CInt(txtWeight.Text)

        ' The kind of entry is read from the list item, since the grid shows it only through color
        ' and icon.
        If m_oKeywordList.ItemByIndex(Tree_Keywords.ListIndex).Dictionary.Length > 0 Then
            optDict.CheckedIndex = 1
        Else
            optDict.CheckedIndex = 0
        End If

        AddOrModifyKeyword()

    End Sub

    ''' <summary>
    ''' Both buttons are disabled for empty text or for a keyword and weight pair that already
    ''' exists. Otherwise Add is enabled, and Modify is enabled only when a row is selected.
    ''' </summary>
    Private Sub AddOrModifyKeyword()

        ' Enable/disable the "Add" and "Modify" button
        ' depending on wether the keyword in the textfield
        ' already exists in the list

        If m_bEvalChangeEvents = False Then
            Exit Sub
        End If

        If txtKeyword.Text = "" Then
            btnModifyKeyword.Enabled = False
            btnAddKeyword.Enabled = False
            Exit Sub
        End If

        If KeywordExists(txtKeyword.Text) Then
            btnAddKeyword.Enabled = False
            btnModifyKeyword.Enabled = False
        Else
            btnAddKeyword.Enabled = True

            If Tree_Keywords.ListIndex > -1 Then
                btnModifyKeyword.Enabled = True
            End If

        End If

    End Sub

    ''' <summary>
    ''' Only a Yes answer continues; No and Cancel both abort. If Remove throws, the exception is
    ''' swallowed and the grid is not rebuilt.
    ''' </summary>
    Private Sub DeleteKeyword()

        If MsgBox(m_oResMgr.GetString("Are you sure you want to delete the keyword?"), MsgBoxStyle.YesNoCancel, m_AppTitle) <> MsgBoxResult.Yes Then
            Exit Sub
        End If
        Try
            m_oKeywordList.Remove(Tree_Keywords.ListIndex)
            RaiseEvent Modified()
        Catch
            Exit Sub
        End Try

        ' ListIndex and ListCount still describe the grid before deletion. Example: with 4 rows
        ' and row 3 deleted, the rebuild selects row 2, the new last row. Otherwise the same index
        ' is kept, which now holds the following entry. With a single row this passes -1, which
        ' takes the default selection path in InitTree_Keywords.
        If Tree_Keywords.ListIndex = Tree_Keywords.ListCount - 1 Then
            'Last item selected, then set focus on the second last item
            InitTree_Keywords(Tree_Keywords.ListCount - 2)
        Else
            InitTree_Keywords(Tree_Keywords.ListIndex)
        End If

    End Sub

    ''' <summary>
    ''' Sorting is switched off, so rows keep list order, and Modify and Delete depend on that to
    ''' map a row to its list item. The Delete button is enabled only when the list has entries.
    ''' After filling, the requested row, or row 0 for -1, is selected and loaded into the edit
    ''' fields.
    ''' </summary>
    Private Sub InitTree_Keywords(Optional ByVal SelectIndex As Integer = -1)
        ' Purpose
        '   Fill the Keywordtree with the keywords
        '   of the keyword list
        ' Method
        '   Fill one tree node for each keyword contained
        '   in the keyword list

        Dim iPos As Integer
        Dim i As Integer

        ' Delete everything from tree
        Tree_Keywords.Clear()

        If m_oKeywordList.Count = 0 Then
            btnDeleteKeyword.Enabled = False
        Else
            btnDeleteKeyword.Enabled = True
        End If

        Tree_Keywords.RowHeaderAppearance = Memphis.TreeGrid.RowHeaderAppearanceConstants.TGR_NoAutoExpand
        Tree_Keywords.OpenEnded = True

        ' Sort options:
        Tree_Keywords.ColumnSort = Memphis.TreeGrid.ColumnSortConstants.TGS_NoSort
        Tree_Keywords.Sorted = Memphis.TreeGrid.TriStateConstants.TGT_False

        Tree_Keywords.Columns = 2

        Tree_Keywords.ColumnText(COL_KEYWORD) = m_oResMgr.GetString("Keyword")
        Tree_Keywords.ColumnText(COL_WEIGHT) = m_oResMgr.GetString("Weight")

        For i = 0 To m_oKeywordList.Count - 1
            ' AddItem returns the new row's position, which is then used to set the other cells of
            ' that row.
            iPos = Tree_Keywords.AddItem(m_oKeywordList.ItemByIndex(i).Keyword)
            'Weight is always shown in % and is rounded
            Tree_Keywords.CellText(iPos, COL_WEIGHT) = Format(m_oKeywordList.ItemByIndex(i).Weight * 100, "0")

            ' Entries with a dictionary name are shown orange with a dictionary icon if the
            ' dictionary exists, and red, struck out, with a different icon if it does not. Text
            ' expressions are black. Example: a stored weight of 0.456 is shown as "46".
            If m_oKeywordList.ItemByIndex(i).Dictionary.Length > 0 Then
                ' Selected dictionary entry 
                If DictExists(m_oKeywordList.ItemByIndex(i).Dictionary) Then
                    ' Dictionary does exist 
                    Tree_Keywords.CellForeColor(iPos, COL_KEYWORD) = Convert.ToUInt32(RGB(255, 110, 0))
                    SetFontInKeywordTree(iPos, COL_KEYWORD, False)
                    Tree_Keywords.CellPicture(iPos, COL_KEYWORD) = picDict.Image
                Else
                    ' Selected dictionary does not exist
                    Tree_Keywords.CellForeColor(iPos, COL_KEYWORD) = Convert.ToUInt32(RGB(255, 0, 0))
                    SetFontInKeywordTree(iPos, COL_KEYWORD, True)
                    Tree_Keywords.CellPicture(iPos, COL_KEYWORD) = picNoDict.Image
                End If
            Else
                ' Text expression
                Tree_Keywords.CellForeColor(iPos, COL_KEYWORD) = Convert.ToUInt32(RGB(0, 0, 0))
            End If

        Next i

        ' Set Column-Appearance
        Tree_Keywords.ColumnWidth(COL_KEYWORD) = CInt(Tree_Keywords.Width / 2)
        ' The keyword column takes half the grid width; the weight column is centered.
        Tree_Keywords.ColumnTextStyle(COL_KEYWORD) = Memphis.TreeGrid.TextStyleConstants.TGS_AutoExpand
        Tree_Keywords.ColumnTextStyle(COL_WEIGHT) = Memphis.TreeGrid.TextStyleConstants.TGS_Center

        ' Set the MpsTreeGrid Horizontal Extent ("Horizontal scroll bar")
        Dim BarWidth As Integer
        Dim i_Col As Integer
        BarWidth = 0
        ' The horizontal extent is the sum of all column widths, so the scroll bar covers both
        ' columns.
        For i_Col = 0 To Tree_Keywords.Columns - 1
            BarWidth = BarWidth + Tree_Keywords.ColumnWidth(i_Col)
        Next
        Tree_Keywords.HorizontalExtent = BarWidth

        ' A negative index selects the first row instead.
        If SelectIndex > -1 Then
            Tree_Keywords.ListIndex = SelectIndex
        Else
            Tree_Keywords.Selected(0) = True
        End If

        ' Update TextBoxes
        UpdateKeyword()

        m_OnInit = False

    End Sub

    ''' <summary>
    ''' The Delete key in the grid goes through the same confirmation as the Delete button.
    ''' </summary>
    Private Sub Tree_Keywords_KeyDownEvent(ByVal sender As Object, ByVal e As Memphis.TreeGrid._IMpsTreeGridEvents_KeyDownEvent) Handles Tree_Keywords.KeyDownEvent
        If (e.keyCode) = Keys.Delete Then
            DeleteKeyword()
        End If
    End Sub

    ''' <summary>
    ''' UpdateKeyword sets both the keyword text and the kind option. The final UpdateTextbox then
    ''' colors the box for that combination.
    ''' </summary>
    Private Sub Tree_Keywords_CaretChange(ByVal sender As Object, ByVal e As Memphis.TreeGrid._IMpsTreeGridEvents_CaretChangeEvent) Handles Tree_Keywords.CaretChange
        UpdateKeyword()
        UpdateTextbox()
    End Sub

    ''' <summary>
    ''' Resets the fields to an empty keyword, weight 100 and text mode with change handling
    ''' suspended. The trackbar's ValueChanged still rewrites the weight text, but the weight
    ''' handler returns early, so the buttons keep their current state.
    ''' </summary>
    Private Sub btnClearKeyword_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClearKeyword.Click
        m_bEvalChangeEvents = False
        txtKeyword.Text = ""
        txtWeight.Text = "100"

        ' Reset trackbar
        trbWeight.Value = 100

        optDict.CheckedIndex = 0
        m_bEvalChangeEvents = True
    End Sub

    ''' <summary>
    ''' Up and Down move the grid selection while the user is typing. The caret handler is called
    ''' directly so the fields follow the new row, and Handled stops the textbox from acting on the
    ''' key. At the first or last row the key passes through unchanged.
    ''' </summary>
    Private Sub txtKeyword_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtKeyword.KeyDown
        ' Purpose:
        '   Control UpArrow and Down
        ' Preconditions:
        '   None
        ' Postconditions:
        '   None
        ' Returns:
        '   None

        Select Case e.KeyCode
            Case Keys.Up
                If Tree_Keywords.ListIndex > 0 Then
                    Tree_Keywords.ListIndex -= 1
                    Tree_Keywords_CaretChange(Tree_Keywords, New Memphis.TreeGrid._IMpsTreeGridEvents_CaretChangeEvent(Tree_Keywords.ListIndex))
                    txtKeyword.SelectAll()
                    e.Handled = True
                End If
            Case Keys.Down
                If Tree_Keywords.ListIndex < Tree_Keywords.ListCount - 1 Then
                    Tree_Keywords.ListIndex += 1
                    Tree_Keywords_CaretChange(Tree_Keywords, New Memphis.TreeGrid._IMpsTreeGridEvents_CaretChangeEvent(Tree_Keywords.ListIndex))
                    txtKeyword.SelectAll()
                    e.Handled = True
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Enter and Ctrl+Enter in the keyword box add or modify an entry through ApplyKeyPress.
    ''' </summary>
    Private Sub txtKeyword_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKeyword.KeyPress
        ApplyKeyPress(e.KeyChar)
    End Sub

    ''' <summary>
    ''' Recolors the box and re-evaluates the buttons on each edit.
    ''' </summary>
    Private Sub txtKeyword_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKeyword.TextChanged
        If m_bEvalChangeEvents = False Then
            Exit Sub
        End If

        UpdateTextbox()
        AddOrModifyKeyword()
    End Sub

    ''' <summary>
    ''' Uses the same color scheme as the grid: dark orange for an existing dictionary, red and
    ''' struck out for a missing one, and black for a text expression.
    ''' </summary>
    Private Sub UpdateTextbox()
        ' Set foreground color
        If optDict.CheckedIndex = 1 Then
            If DictExists(txtKeyword.Text) Then
                ' keyword = dictionary
                txtKeyword.ForeColor = Color.DarkOrange
                SetFontInTxtKeyword(False)
            Else
                ' keyword can not be found in a dictionary
                txtKeyword.ForeColor = Color.Red
                SetFontInTxtKeyword(True)
            End If
        Else
            ' txtKeyword is text expression
            txtKeyword.ForeColor = Color.Black
            SetFontInTxtKeyword(False)
        End If
    End Sub

    Private Sub btnDeleteKeyword_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDeleteKeyword.Click
        DeleteKeyword()
    End Sub

    Private Sub btnAddKeyword_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddKeyword.Click
        AddKeyword(txtKeyword.Text, txtWeight.Text)
    End Sub

    Private Sub btnModifyKeyword_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnModifyKeyword.Click
        ModifyKeyword(txtKeyword.Text, txtWeight.Text)
    End Sub

    Private Sub txtWeight_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtWeight.KeyPress
        ApplyKeyPress(e.KeyChar)
    End Sub

    ''' <summary>
    ''' Validates as the user types and shows problems with the error provider instead of a message
    ''' box. Empty text skips validation. CInt("") then throws, the exception is swallowed, and the
    ''' trackbar and any shown error stay unchanged. Setting the trackbar writes its value back as
    ''' text. A typed "50.5" becomes 50 under CInt and is rewritten as "50" if the trackbar held a
    ''' different value. The second pass sets an unchanged trackbar value, which ends the loop.
    ''' </summary>
    Private Sub txtWeight_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWeight.TextChanged
        Dim sMessage As String = ""
        Dim bError As Boolean = False
        If m_bEvalChangeEvents = False Then
            Exit Sub
        End If

        If txtWeight.Text.Length <> 0 Then
            If Not IsNumeric(txtWeight.Text) Then
                sMessage = m_oResMgr.GetString("Please enter a decimal number!")
                bError = True
            ElseIf CDbl(txtWeight.Text) < -100 Or CDbl(txtWeight.Text) > 100 Then
                sMessage = m_oResMgr.GetString("Please enter a decimal number between -100 and 100!")
                bError = True
            Else
                AddOrModifyKeyword()
            End If
        End If

        If bError Then
            ' invalid value
            epWeight.SetIconAlignment(txtWeight, ErrorIconAlignment.MiddleRight)
            epWeight.SetError(txtWeight, sMessage)
        Else
            ' set trackbar
            Try
                trbWeight.Value = CInt(txtWeight.Text)
                epWeight.SetError(txtWeight, "")
            Catch
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Enter handling on the trackbar also goes through ApplyKeyPress.
    ''' </summary>
    Private Sub trbWeight_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles trbWeight.KeyPress
        ApplyKeyPress(e.KeyChar)
    End Sub

    ''' <summary>
    ''' Trackbar moves reach validation and button state through the weight text's change handler.
    ''' </summary>
    Private Sub trbWeight_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles trbWeight.ValueChanged
        txtWeight.Text = trbWeight.Value.ToString
    End Sub

    ''' <summary>
    ''' "Dictionary Settings" opens the dictionary dialog, then recolors the textbox and rebuilds
    ''' the grid so that colors and icons reflect the project's dictionaries. Any other key is a
    ''' dictionary name from the popup: it switches to dictionary mode and puts the name into the
    ''' keyword box if that dictionary exists.
    ''' </summary>
    Private Sub UltraToolbarsManager1_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick
        Select Case e.Tool.Key
            Case "Dictionary Settings"
                pApplicationWindow.ShowDictionaryDialog()

                UpdateTextbox()
                InitTree_Keywords(Tree_Keywords.ListIndex)
            Case Else
                optDict.CheckedIndex = 1
                If DictExists(e.Tool.Key) Then
                    txtKeyword.Text = e.Tool.Key
                End If
        End Select
    End Sub

    ''' <summary>
    ''' The popup is rebuilt on each press: the settings entry first, then one button per project
    ''' dictionary. A tool is registered with the manager only when its key is not already there,
    ''' because keys there must be unique. The first dictionary starts a new group, and the menu
    ''' opens at the button's right edge in screen coordinates.
    ''' </summary>
    Private Sub btnDictionaries_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnDictionaries.MouseDown
        Dim APoint As System.Drawing.Point
        APoint.X = btnDictionaries.Width
        APoint.Y = 0
        APoint = btnDictionaries.PointToScreen(APoint)

        Dim oPopupMenu As Infragistics.Win.UltraWinToolbars.PopupMenuTool = _
            CType(UltraToolbarsManager1.Tools("Dictionaries"), Infragistics.Win.UltraWinToolbars.PopupMenuTool)
        Dim oButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool

        oPopupMenu.Tools.Clear()
        oPopupMenu.Tools.AddTool("Dictionary Settings")

        Dim i As Integer
        For i = 0 To m_oProj.Dictionaries.Count - 1
            oButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool(m_oProj.Dictionaries(i).Name)
            oButtonTool.SharedProps.Caption = m_oProj.Dictionaries(i).Name

            If Not UltraToolbarsManager1.Tools.Exists(oButtonTool.Key) Then
                UltraToolbarsManager1.Tools.Add(oButtonTool)
            End If

            oPopupMenu.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ButtonTool() {oButtonTool})

            If i = 0 Then
                oPopupMenu.Tools(m_oProj.Dictionaries(i).Name).InstanceProps.IsFirstInGroup = True
            End If
        Next i

        UltraToolbarsManager1.ShowPopup("Dictionaries", APoint, Me)
    End Sub

    ''' <summary>
    ''' Uses the default control font family and size; strikeout marks an entry whose dictionary is
    ''' missing.
    ''' </summary>
    Private Sub SetFontInKeywordTree(ByVal row As Integer, ByVal col As Integer, ByVal bStrikeOut As Boolean)
        If bStrikeOut Then
            Tree_Keywords.CellFont(row, CType(col, Short)) = New Font(Control.DefaultFont.Name, Control.DefaultFont.Size, FontStyle.Strikeout)
        Else
            Tree_Keywords.CellFont(row, CType(col, Short)) = New Font(Control.DefaultFont.Name, Control.DefaultFont.Size)
        End If
    End Sub

    ''' <summary>
    ''' Same font rule as SetFontInKeywordTree, applied to the keyword box.
    ''' </summary>
    Private Sub SetFontInTxtKeyword(ByVal bStrikeOut As Boolean)
        If bStrikeOut Then
            txtKeyword.Font = New Font(Control.DefaultFont.Name, Control.DefaultFont.Size, FontStyle.Strikeout)
        Else
            txtKeyword.Font = New Font(Control.DefaultFont.Name, Control.DefaultFont.Size)
        End If
    End Sub

    ''' <summary>
    ''' Enter handling on the option set also goes through ApplyKeyPress.
    ''' </summary>
    Private Sub optDict_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles optDict.KeyPress
        ApplyKeyPress(e.KeyChar)
    End Sub

    ''' <summary>
    ''' Switching between text and dictionary mode recolors the keyword box for the current text.
    ''' </summary>
    Private Sub optDict_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDict.ValueChanged
        UpdateTextbox()
    End Sub

    Private Sub Tree_Keywords_MouseMoveEvent(ByVal sender As Object, ByVal e As Memphis.TreeGrid._IMpsTreeGridEvents_MouseMoveEvent) Handles Tree_Keywords.MouseMoveEvent
    End Sub

    Private Sub Tree_Keywords_MouseUpEvent(ByVal sender As Object, ByVal e As Memphis.TreeGrid._IMpsTreeGridEvents_MouseUpEvent) Handles Tree_Keywords.MouseUpEvent
    End Sub

    ''' <summary>
    ''' Option index 0 is the text expression and index 1 the dictionary; the code elsewhere tests
    ''' CheckedIndex against these indexes.
    ''' </summary>
    Private Sub ctlKeywords_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        optDict.Items(0).DisplayText = m_oResMgr.GetString("Keyword")
        optDict.Items(1).DisplayText = m_oResMgr.GetString("Dictionary")
    End Sub

    ''' <summary>
    ''' Enter (CR) adds whenever Add is enabled, even if Ctrl is held. The modify branch accepts LF
    ''' as well as CR together with Ctrl, and runs only when the add branch did not. After either
    ''' action the keyword text is selected so the next entry can be typed straight over it.
    ''' </summary>
    Private Sub ApplyKeyPress(ByVal c As Char)
        If c = Microsoft.VisualBasic.vbCr And btnAddKeyword.Enabled Then
            'Add (not Modify) &  Enter 
            AddKeyword(txtKeyword.Text, txtWeight.Text)
            txtKeyword.SelectAll()
        ElseIf ((c = Microsoft.VisualBasic.vbCr) Or (c = Microsoft.VisualBasic.vbLf)) And _
            Galtarix.Shared.Keyboard.CtrlKeyPressed() And btnModifyKeyword.Enabled Then
            'Modify & Ctrl & Enter 
            ModifyKeyword(txtKeyword.Text, txtWeight.Text)
            txtKeyword.SelectAll()
        End If
    End Sub

End Class
