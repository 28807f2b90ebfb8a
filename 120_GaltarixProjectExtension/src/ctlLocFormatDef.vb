Imports System.Drawing
Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports Galtarix.Memphis.TreeGrid
Imports Galtarix.Cascade.Project
Imports Galtarix.Shared.modMain
Imports Galtarix.Shared.modToolbar
Imports Galtarix.Shared.modTooltip

''' <summary>
''' User control that edits the list of regular expressions held by one CscRegExpValidation, plus
''' its allow-empty flag and error description. Tree rows and collection items share the same index,
''' and the fields show the selected row.
''' </summary>
Public Class ctlLocFormatDef
    Inherits System.Windows.Forms.UserControl

    ' regexp templates
    Private Const TMPL_ONE_OR_MORE_NUMBERS = "\d+"              ' one or more numbers
    Private Const TMPL_N_NUMBERS = "\d{n}"                      ' n numbers
    Private Const TMPL_NUMBER = "\d"                            ' a single number
    Private Const TMPL_OPTIONAL_NUMBER = "\d?"                  ' an optional number
    Private Const TMPL_BETWEEN_M_AND_N_NUMBERS = "\d{m,n}"      ' betw. m and n numbers
    Private Const TMPL_ONE_OR_MORE_CHARS = ".+"                 ' one or more characters
    Private Const TMPL_N_CHARS = ".{n}"                         ' n characters
    Private Const TMPL_ANYCHAR = "."                            ' a single character
    Private Const TMPL_OPTIONAL_CHAR = ".?"                     ' an optional character
    Private Const TMPL_BETWEEN_M_AND_N_CHARS = ".{m,n}"         ' betw. m and n characters

    ' columns of treegrid control
    Private Const COL_EXP = 0
    Private Const COL_DESC = 1
    Private Const COL_IGNORECASE = 2
    Private Const COL_IGNOREBLANKS = 3
    Private Const COL_IGNORECHARS = 4

    Private m_oRegExp As CscRegExpValidation    ' regexp object
    Private m_oProj As CscProject               ' project object
    Private m_bDirty As Boolean = False         ' has changes?
    Private m_bValid As Boolean = True          ' is shown regular expression valid?
    ' do not run custom code after updates of UI
    Private m_bCheckEventEnabled As Boolean = False
    Private m_bEvalChangeEvents As Boolean = False

    Public Event Modified()
    Public Event LocalizationsModified()

    Public Sub New()
        MyBase.New()

        '
        ' This call is required by the windows form designer
        '
        InitializeComponent()

        ' Color.Transparent is accepted as BackColor only after SupportsTransparentBackColor is
        ' set, so this order is required.
        SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint, True)
        BackColor = Color.Transparent
    End Sub


    '
    ' exports a property for the change status of this control
    '
    Public ReadOnly Property Changed() As Boolean
        Get
            ' True while the fields differ from every entry, a row is selected and the expression
            ' is not empty.
            Changed = btnModifyRegExp.Enabled
        End Get
    End Property


    ' Init
    '
    ' initializes the control
    '
    ' in       oProj            CscProject object
    ' in       oRegExp          CscRegExpValidation object
    '
    Public Sub Init(ByVal oProj As CscProject, ByVal oRegExp As CscRegExpValidation, ByVal isTDMode As Boolean)
        ' Handlers are kept quiet during setup, so checkbox and text changes made by
        ' InitTree_RegExps neither write back to m_oRegExp nor raise Modified.
        m_bCheckEventEnabled = False
        m_oRegExp = oRegExp
        m_oProj = oProj
        InitTree_RegExps()
        If Not isTDMode Then
            Dim Info As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo( _
                String.Format(ctlLocFormatDef_lng.TOOLTIP_Localizations, m_oRegExp.Name), _
                Infragistics.Win.ToolTipImage.Info, _
                ctlLocFormatDef_lng.TOOLTIPTITLE_Localization, _
                Infragistics.Win.DefaultableBoolean.True)

            UltraToolTipManager1.SetUltraToolTip(btnLocalizations, Info)

        Else
            ' Without the localizations button, the error text box is widened to fill its place.
            UltraToolTipManager1.SetUltraToolTip(btnLocalizations, Nothing)
            'D0037
            btnLocalizations.Visible = False
            txtErrorDescription.Width = txtDescription.Width
        End If

        m_bCheckEventEnabled = True
        m_bEvalChangeEvents = True
    End Sub

    ' AddRegExp
    '
    ' Adds a regular expression object to the list of regexp objects
    '
    ' in       RegExp           regular expression string
    ' in       Description      description string         
    ' in       IgnoreChars      ignore chars
    ' in       bIgnoreCase      flag to determine whether to ignore case
    ' in       bIgnoreBlanks    flag to determine whether to ignore blanks
    ' in       bHighPerformance high performance flag
    '
    Private Sub AddRegExp(ByVal RegExp As String, ByVal Description As String, ByVal IgnoreChars As String, _
     ByVal bIgnoreCase As Boolean, ByVal bIgnoreBlanks As Boolean, ByVal bHighPerformance As Boolean)

        ' An empty expression is rejected before the collection is touched.
        If RegExp.Length = 0 Then
            MsgBox(ctlLocFormatDef_lng.Please_enter_a_valid_expression_, _
             MsgBoxStyle.Information, AppTitle)
            Exit Sub
        End If

        Try
            m_oRegExp.RegularExpressions.Add(RegExp)
            ' Add appends the new item, so it is at Count - 1.
            m_oRegExp.RegularExpressions.ItemByIndex(m_oRegExp.RegularExpressions.Count - 1).Description = Description
            m_oRegExp.RegularExpressions.ItemByIndex(m_oRegExp.RegularExpressions.Count - 1).IgnoreChars = IgnoreChars
            m_oRegExp.RegularExpressions.ItemByIndex(m_oRegExp.RegularExpressions.Count - 1).IgnoreCase = bIgnoreCase
            m_oRegExp.RegularExpressions.ItemByIndex(m_oRegExp.RegularExpressions.Count - 1).IgnoreBlanks = bIgnoreBlanks
            m_oRegExp.RegularExpressions.ItemByIndex(m_oRegExp.RegularExpressions.Count - 1).HighPerformance = bHighPerformance
        Catch
            MsgBox(Err.Description, MsgBoxStyle.OkOnly, AppTitle)
            Exit Sub
        End Try

        ' ListCount before the rebuild equals the new item's index. Example: 2 rows, add, row 2 is
        ' selected.
        InitTree_RegExps(Tree_RegExps.ListCount)
        RaiseEvent Modified()
        AddOrModifyRegExp()
        m_bDirty = True
    End Sub

    ' ModifyRegExp
    '
    ' Modifies an existing regular expression object
    '
    ' in       RegExp           regular expression string
    ' in       Description      description string         
    ' in       IgnoreChars      ignore chars
    ' in       bIgnoreCase      flag to determine whether to ignore case
    ' in       bIgnoreBlanks    flag to determine whether to ignore blanks
    ' in       bHighPerformance high performance flag
    '
    Private Sub ModifyRegExp(ByVal RegExp As String, ByVal Description As String, ByVal IgnoreChars As String, _
     ByVal bIgnoreCase As Boolean, ByVal bIgnoreBlanks As Boolean, ByVal bHighPerformance As Boolean)

        If RegExp.Length = 0 Then
            MsgBox(ctlLocFormatDef_lng.Please_enter_a_valid_expression_, MsgBoxStyle.Information, AppTitle)
            Exit Sub
        End If

        ' With no row selected, nothing is written and Modified is not raised.
        If Tree_RegExps.ListIndex > -1 Then
            Try
                m_oRegExp.RegularExpressions.ItemByIndex(Tree_RegExps.ListIndex).RegularExpression = RegExp
                m_oRegExp.RegularExpressions.ItemByIndex(Tree_RegExps.ListIndex).Description = Description
                m_oRegExp.RegularExpressions.ItemByIndex(Tree_RegExps.ListIndex).IgnoreChars = IgnoreChars
                m_oRegExp.RegularExpressions.ItemByIndex(Tree_RegExps.ListIndex).IgnoreCase = bIgnoreCase
                m_oRegExp.RegularExpressions.ItemByIndex(Tree_RegExps.ListIndex).IgnoreBlanks = bIgnoreBlanks
                m_oRegExp.RegularExpressions.ItemByIndex(Tree_RegExps.ListIndex).HighPerformance = bHighPerformance
            Catch ex As Exception
                MsgBox(Err.Description, MsgBoxStyle.OkOnly, AppTitle)
                Exit Sub
            End Try

            InitTree_RegExps(Tree_RegExps.ListIndex)
            RaiseEvent Modified()
        End If

        m_bDirty = False
    End Sub

    ' DeleteRegExp
    '
    ' Removes a regular expression object from the list of regexp objects 
    '
    Private Sub DeleteRegExp()

        ' Only Yes deletes. No and Cancel both leave the list unchanged.
        If MsgBox(ctlLocFormatDef_lng.Are_you_sure_you_want_to_delete_the_format_, MsgBoxStyle.YesNoCancel, AppTitle) = MsgBoxResult.Yes Then
            Try
                ' If Remove throws, nothing is rebuilt and Modified is not raised.
                m_oRegExp.RegularExpressions.Remove(Tree_RegExps.ListIndex)
                RaiseEvent Modified()
            Catch
                Exit Sub
            End Try

            ' The tree has not been rebuilt yet, so ListIndex and ListCount still describe the old
            ' list. Example with 3 rows: deleting row 2 selects row 1, and deleting row 0 selects
            ' index 0, the former row 1. Deleting the only row passes -1, which selects row 0.
            If Tree_RegExps.ListIndex = Tree_RegExps.ListCount - 1 Then
                InitTree_RegExps(Tree_RegExps.ListCount - 2)
            Else
                InitTree_RegExps(Tree_RegExps.ListIndex)
            End If
            m_bDirty = True
        End If

    End Sub

    ' InitTree_RegExps
    '
    ' Initializes the tree control of this control on startup
    ' 
    ' in       SelectIndex      Index to select after initilaization
    '
    Private Sub InitTree_RegExps(Optional ByVal SelectIndex As Integer = -1)
        Dim Index As Integer
        'bug87885
        If m_oRegExp.AllowEmptyField Then
            chkAllowEmptyField.Checked = True
        Else
            chkAllowEmptyField.Checked = False
        End If
        txtErrorDescription.Text = m_oRegExp.ErrorDescriptionLocalizations.Default

        If m_oRegExp.RegularExpressions.Count = 0 Then
            btnDeleteRegExp.Enabled = False
        Else
            btnDeleteRegExp.Enabled = True
        End If

        Try
            Tree_RegExps.Clear()
        Catch
            MsgBox(Err.Description, MsgBoxStyle.OkOnly, AppTitle)
        End Try

        ' Five columns, matching COL_EXP through COL_IGNORECHARS (0 to 4).
        Tree_RegExps.Columns = 5
        ' labels
        Tree_RegExps.RowHeaderAppearance = RowHeaderAppearanceConstants.refRowHeaderFlat
        Tree_RegExps.OpenEnded = True
        Tree_RegExps.ColumnText(COL_EXP) = ctlLocFormatDef_lng.Format
        Tree_RegExps.ColumnText(COL_DESC) = ctlLocFormatDef_lng.Description
        Tree_RegExps.ColumnText(COL_IGNORECASE) = ctlLocFormatDef_lng.Ignore_Case
        Tree_RegExps.ColumnText(COL_IGNOREBLANKS) = ctlLocFormatDef_lng.Ignore_Blanks
        Tree_RegExps.ColumnText(COL_IGNORECHARS) = ctlLocFormatDef_lng.Ignore_Chars
        SetCellPictures()

        ' The ignore-chars column keeps its width. The other four are sized to their content.
        Tree_RegExps.MakeColumnOptimal(COL_EXP)
        Tree_RegExps.MakeColumnOptimal(COL_DESC)
        Tree_RegExps.MakeColumnOptimal(COL_IGNORECASE)
        Tree_RegExps.MakeColumnOptimal(COL_IGNOREBLANKS)

        Index = 0
        ' The summed widths set the horizontal scroll extent. Example: 120 + 200 + 60 + 60 + 80 =
        ' 520.
        For i = 0 To Tree_RegExps.Columns - 1
            Index = Index + Tree_RegExps.ColumnWidth(i)
        Next

        Tree_RegExps.HorizontalExtent = Index

        ' now select something
        If SelectIndex > -1 Then
            ' -1 means no explicit index, in which case the first row is selected.
            Tree_RegExps.ListIndex = SelectIndex
        Else
            Tree_RegExps.Selected(0) = True
        End If

        UpdateRegExp()

    End Sub

    ' SetCellPictures
    '
    ' Assigns images to the tree controls columns
    '
    Private Sub SetCellPictures()
        Dim Index As Integer

        For i = 0 To m_oRegExp.RegularExpressions.Count - 1
            ' Rows are added in collection order, so a row index equals its ItemByIndex index.
            ' Modify, Delete and UpdateRegExp rely on this.
            Index = Tree_RegExps.AddItem("")
            ' Flags are hidden only when the stored flag is set and the expression is a lone
            ' existing dictionary. The stored flag alone is not enough.
            If m_oRegExp.RegularExpressions.ItemByIndex(i).HighPerformance And HighPerformanceEnabled(i) Then
                ' clear images for high performance columns
                Tree_RegExps.CellPicture(Index, COL_IGNORECASE) = Nothing
                Tree_RegExps.CellPicture(Index, COL_IGNOREBLANKS) = Nothing
                Tree_RegExps.CellText(Index, COL_IGNORECHARS) = ""
            Else
                ' set images for ignore case/blanks checkboxes and ignore chars column
                If m_oRegExp.RegularExpressions.ItemByIndex(i).IgnoreCase Then
                    Tree_RegExps.CellPicture(Index, COL_IGNORECASE) = picYes.Image
                Else
                    Tree_RegExps.CellPicture(Index, COL_IGNORECASE) = picNo.Image
                End If

                If m_oRegExp.RegularExpressions.ItemByIndex(i).IgnoreBlanks Then
                    Tree_RegExps.CellPicture(Index, COL_IGNOREBLANKS) = picYes.Image
                Else
                    Tree_RegExps.CellPicture(Index, COL_IGNOREBLANKS) = picNo.Image
                End If

                Tree_RegExps.CellText(Index, COL_IGNORECHARS) = m_oRegExp.RegularExpressions.ItemByIndex(i).IgnoreChars

            End If
            ' set regexp and description column images
            Tree_RegExps.CellText(Index, COL_EXP) = m_oRegExp.RegularExpressions.ItemByIndex(i).RegularExpression
            Tree_RegExps.CellPicture(Index, COL_EXP) = picRegExp.Image
            Tree_RegExps.CellText(Index, COL_DESC) = m_oRegExp.RegularExpressions.ItemByIndex(i).Description

        Next

    End Sub

    ' tree event handler
    Private Sub Tree_RegExps_CaretChange(ByVal sender As Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_CaretChangeEvent) Handles Tree_RegExps.CaretChange
        UpdateRegExp()
    End Sub

    ' tree event handler
    Private Sub Tree_RegExps_KeyDownEvent(ByVal sender As Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_KeyDownEvent) Handles Tree_RegExps.KeyDownEvent
        ' Delete removes the selected format after confirmation.
        If e.keyCode = Keys.Delete Then
            DeleteRegExp()
        End If
    End Sub


    ' CountChar
    '
    ' Counts the number of occurences of a char c in the string s
    '
    ' in       s                string to be searched
    ' in       c                char to count
    '
    Private Function CountChar(ByVal s As String, ByVal c As String) As Integer
        If Len(s) = 0 Then
            CountChar = 0
        Else
            ' Counts the characters removed, which equals the number of occurrences only when c is
            ' one character. Example: "§a§b" gives 4 - 2 = 2.
            CountChar = s.Length - Replace(s, c, "").Length
        End If
    End Function

    ' AddOrModifyRegExp
    '
    ' Checks whether 
    '   - the enter format was already added or
    '   - the shown format matches a format in the list in order to add
    '     or enable the "modify" button and the "add" button respectively.
    '
    '
    Private Sub AddOrModifyRegExp()
        If m_bEvalChangeEvents Then
            ' Add and Modify stay off while the fields exactly match an existing entry or the
            ' dictionary reference is invalid.
            If RegExpDataSetEqual() Or Not m_bValid Then
                btnAddRegExp.Enabled = False
                btnModifyRegExp.Enabled = False
            Else
                btnAddRegExp.Enabled = True

                If Tree_RegExps.ListIndex > -1 Then
                    btnModifyRegExp.Enabled = True
                Else
                    btnModifyRegExp.Enabled = False
                End If
            End If

            ' An empty expression disables both buttons, overriding the branch above.
            If txtRegExp.TextLength = 0 Then
                btnModifyRegExp.Enabled = False
                btnAddRegExp.Enabled = False
            End If
        End If
    End Sub

    ' UpdateRegExp
    '
    ' Updates the regexp boxes after selection
    '
    Private Sub UpdateRegExp()

        If Tree_RegExps.ListIndex < 0 Then
            AddOrModifyRegExp()
            Exit Sub
        End If
        
        ' Filling the fields raises TextChanged and CheckedChanged. With the flag off, these
        ' handlers do not react to half-filled fields.
        m_bEvalChangeEvents = False

        txtRegExp.Text = Tree_RegExps.CellText(Tree_RegExps.ListIndex, COL_EXP)
        txtDescription.Text = Tree_RegExps.CellText(Tree_RegExps.ListIndex, COL_DESC)
        txtIgnoreChars.Text = m_oRegExp.RegularExpressions.ItemByIndex( _
         Tree_RegExps.ListIndex).IgnoreChars

        If m_oRegExp.RegularExpressions.ItemByIndex(Tree_RegExps.ListIndex).IgnoreCase Then
            chkIgnoreCase.Checked = True
        Else
            chkIgnoreCase.Checked = False
        End If

        If m_oRegExp.RegularExpressions.ItemByIndex(Tree_RegExps.ListIndex).IgnoreBlanks Then
            chkIgnoreBlanks.Checked = True
        Else
            chkIgnoreBlanks.Checked = False
        End If

        If m_oRegExp.RegularExpressions.ItemByIndex(Tree_RegExps.ListIndex).HighPerformance Then
            chkHighPerformance.Checked = True
        Else
            ' low performance expression
            chkHighPerformance.Checked = False
        End If
        ' ColorizeDictionary below sets chkHighPerformance.Enabled again. This value stays only
        ' when txtRegExp is empty and ColorizeDictionary exits early.
        chkHighPerformance.Enabled = HighPerformanceEnabled(Tree_RegExps.ListIndex)
        ' disable ignore char, case, and blanks, since in HP mode, these
        ' properties are unused
        lblIgnoreChars.Enabled = Not (chkHighPerformance.Enabled And chkHighPerformance.Checked)
        txtIgnoreChars.Enabled = Not (chkHighPerformance.Enabled And chkHighPerformance.Checked)
        chkIgnoreBlanks.Enabled = Not (chkHighPerformance.Enabled And chkHighPerformance.Checked)
        chkIgnoreCase.Enabled = Not (chkHighPerformance.Enabled And chkHighPerformance.Checked)

        ' Colourizing moves the caret through SelectAll, Select and DeselectAll, so the caret
        ' position is saved and restored around it.
        Dim nStart As Integer = txtRegExp.SelectionStart
        ColorizeDictionary()
        txtRegExp.SelectionStart = nStart
        txtRegExp.Focus()

        AddOrModifyRegExp()
        m_bEvalChangeEvents = True
    End Sub

    ' RegExpDataSetEqual
    '
    ' Checks whether the format data from the fields equals one of the
    ' formats in the regex object list.
    '
    ' return   true if equal, false if not 
    '
    Private Function RegExpDataSetEqual() As Boolean
        Dim i As Integer

        For i = 0 To m_oRegExp.RegularExpressions.Count - 1
            ' All six fields must match. A change to any one of them counts as a new data set.
            If (m_oRegExp.RegularExpressions.ItemByIndex(i).RegularExpression = txtRegExp.Text) And _
             (m_oRegExp.RegularExpressions.ItemByIndex(i).Description = txtDescription.Text) And _
             (m_oRegExp.RegularExpressions.ItemByIndex(i).IgnoreChars = txtIgnoreChars.Text) And _
             (m_oRegExp.RegularExpressions.ItemByIndex(i).IgnoreCase = chkIgnoreCase.Checked) And _
             (m_oRegExp.RegularExpressions.ItemByIndex(i).IgnoreBlanks = chkIgnoreBlanks.Checked) And _
             (m_oRegExp.RegularExpressions.ItemByIndex(i).HighPerformance = chkHighPerformance.Checked) Then
                RegExpDataSetEqual = True
                Exit Function
            End If
        Next

        RegExpDataSetEqual = False
    End Function

    ' GetRegExpIndex
    '
    ' Searches the regex object list for a specific regexpression and returns it's index
    '
    ' in       RegExp           regular expression string
    '
    Private Function GetRegExpIndex(ByVal RegExp As String) As Integer
        ' Returns the first exact match, or -1 when none matches.
        Dim i As Integer

        For i = 0 To m_oRegExp.RegularExpressions.Count - 1
            If (m_oRegExp.RegularExpressions.ItemByIndex(i).RegularExpression = RegExp) Then
                GetRegExpIndex = i
                Exit Function
            End If
        Next

        GetRegExpIndex = -1
    End Function

    ' InsertTemplate
    '
    ' Inserts a template into the regex field
    '
    ' in       Templ            Template string
    ' in       bCheckBoxes      Flag for setting default values for
    '                           blank ignore and case ignore
    ' in       bClear           Flag to determine whether to clear the fields before
    '                           template insertion
    '
    Private Sub InsertTemplate(ByVal Templ As String, Optional ByVal bCheckBoxes As Boolean = False, Optional ByVal bClear As Boolean = False)
        Dim nStart As Integer

        ' Ignore-case is always checked on insertion, and ignore-blanks only when bCheckBoxes is
        ' True.
        If (bCheckBoxes) Then
            chkIgnoreBlanks.Checked = True
        End If

        chkIgnoreCase.Checked = True

        If (bClear) Then
            txtRegExp.Clear()
            txtIgnoreChars.Clear()
        End If

        ' Inserts at the caret and moves the caret past the inserted text. Example: "AB" with the
        ' caret at 1 and "\d+" gives "A\d+B" with the caret at 4.
        nStart = txtRegExp.SelectionStart
        txtRegExp.Text = txtRegExp.Text.Insert(nStart, Templ)
        txtRegExp.SelectionStart = nStart + Templ.Length
    End Sub

    ' ColorizeDictionary
    '
    ' Checks whether a selection within a regex is a dictionary and if it is,
    ' it highlights it.
    '
    Private Sub ColorizeDictionary()

        ' Empty text leaves the colours and the high-performance checkbox as they are.
        If txtRegExp.Text Is Nothing OrElse txtRegExp.Text.Length = 0 Then Exit Sub
        Dim s As String
        Dim i As Integer
        Dim inDict As Boolean
        Dim DictStart, DictEnd As Integer

        m_bValid = True

        ' Only exactly two "§" marks are treated as a dictionary reference. With zero, one or
        ' three marks nothing is highlighted and m_bValid stays True.
        If CountChar(txtRegExp.Text, "§") = 2 Then
            'One opening, one closing delimiter
            s = ""
            inDict = False

            ' Collects the text between the first and second "§". Example: "§Cities§\d+" gives
            ' DictStart 0, DictEnd 7 and s = "Cities".
            For i = 0 To txtRegExp.Text.Length - 1
                If Not inDict And txtRegExp.Text.Chars(i) = "§" Then
                    inDict = True
                    DictStart = i
                ElseIf inDict And txtRegExp.Text.Chars(i) <> "§" Then
                    s = s & txtRegExp.Text.Chars(i)
                ElseIf inDict And txtRegExp.Text.Chars(i) = "§" Then
                    DictEnd = i
                    Exit For
                End If
            Next

            ' An unknown dictionary name makes m_bValid False, which keeps Add and Modify disabled
            ' in AddOrModifyRegExp.
            m_bValid = DictExists(s)
            FormatRegexp(DictStart, DictEnd, m_bValid)
        Else
            FormatRegexp(0, 0, m_bValid)
        End If
    End Sub

    ' FormatRegexp
    '
    ' Highlights and formats a region within a regexp
    '
    ' in       DictStart        start position of the selection to be highlighted
    ' in       DictEnd          end position of the selection to be highlighted
    ' in       bValid           is the passed region a dictionary?
    '
    Private Sub FormatRegexp(ByVal DictStart As Integer, ByVal DictEnd As Integer, ByVal bValid As Boolean)

        If DictStart < 0 Then DictStart = 0
        If DictEnd < 0 Then DictEnd = 0
        ' The checkbox is switched off first and switched back on only for a valid dictionary that
        ' spans the whole text. Each toggle raises EnabledChanged.
        chkHighPerformance.Enabled = False
        ' Resets the whole text to black so a highlight from an earlier edit does not remain.
        txtRegExp.SelectAll()
        txtRegExp.SelectionColor = Color.Black
        txtRegExp.DeselectAll()

        ' Calls with (0, 0) only reset the colour and select nothing.
        If DictStart < DictEnd Then
            ' The length counts both delimiters. Example: 0..7 selects 8 characters.
            txtRegExp.Select(DictStart, DictEnd - DictStart + 1)
            If bValid Then
                txtRegExp.SelectionColor = Color.Orange
                ' Make font non bold
                If Not (txtRegExp.SelectionFont Is Nothing) Then
                    txtRegExp.SelectionFont = New Font(txtRegExp.SelectionFont, FontStyle.Regular)
                End If
                ' if there is only one dictionary, enable HP button
                If DictStart = 0 And DictEnd = txtRegExp.TextLength - 1 Then
                    ' Example: "§Cities§" has length 8 and DictEnd 7 = 8 - 1, so high performance
                    ' is offered. "§Cities§\d" is not.
                    chkHighPerformance.Enabled = True
                Else
                    chkHighPerformance.Enabled = False
                End If
            Else
                txtRegExp.SelectionColor = Color.Red
                ' Make font strikeout
                If Not (txtRegExp.SelectionFont Is Nothing) Then
                    txtRegExp.SelectionFont = _
                     New Font(txtRegExp.SelectionFont, FontStyle.Strikeout)
                End If
            End If
            txtRegExp.DeselectAll()
        End If
    End Sub

    ' dropdown proc
    Private Sub UltraToolbarsManager1_BeforeToolDropdown(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.BeforeToolDropdownEventArgs) Handles UltraToolbarsManager1.BeforeToolDropdown
        ' Only the Dictionaries menu is filled on demand, because its content depends on the
        ' project.
        If e.Tool.Key = "Dictionaries" Then
            FillDictionaryLists()
        End If
    End Sub

    ' FillDictionaryLists
    '
    ' Adds lists of the respective types of fields to menus of type 
    ' "Dictionary" and "References"
    '
    Private Sub FillDictionaryLists()
        Dim btMenu As Infragistics.Win.UltraWinToolbars.PopupMenuTool
        Dim btSub As Infragistics.Win.UltraWinToolbars.ButtonTool
        Dim i As Integer

        btMenu = UltraToolbarsManager1.Tools("Dictionaries")
        ' The menu is rebuilt on every dropdown so added or renamed dictionaries appear.
        btMenu.Tools.Clear()

        For i = 0 To m_oProj.Dictionaries.Count - 1
            btSub = New Infragistics.Win.UltraWinToolbars.ButtonTool(m_oProj.Dictionaries.Item(i).Name)
            btSub.SharedProps.Caption = m_oProj.Dictionaries.Item(i).Name
            ' A menu entry refers to a root tool with the same key in the manager. The check stops
            ' repeated dropdowns from adding a duplicate key.
            If Not UltraToolbarsManager1.Tools.Exists(btSub.Key) Then
                UltraToolbarsManager1.Tools.Add(btSub)
            End If
            btMenu.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ButtonTool() {btSub})
        Next

        For i = 0 To m_oProj.Dictionaries.Count - 1
            ' The "@@@" prefix keeps the refresh tools' keys apart from the insert tools, which
            ' use the plain dictionary name.
            btSub = New Infragistics.Win.UltraWinToolbars.ButtonTool("@@@" & m_oProj.Dictionaries.Item(i).Name)
            btSub.SharedProps.Caption = String.Format(ctlLocFormatDef_lng.Refresh, _
             m_oProj.Dictionaries.Item(i).Name
            )
            If Not UltraToolbarsManager1.Tools.Exists(btSub.Key) Then
                UltraToolbarsManager1.Tools.Add(btSub)
            End If
            btMenu.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ButtonTool() {btSub})
            If i = 0 Then
                ' Starts a new group, so a separator divides the insert entries from the refresh
                ' entries.
                btMenu.Tools("@@@" & m_oProj.Dictionaries.Item(i).Name).InstanceProps.IsFirstInGroup = True
            End If
            btMenu.Tools("@@@" & m_oProj.Dictionaries.Item(i).Name).InstanceProps.AppearancesSmall.Appearance.Image = Galtarix.ProjectExtension.My.Resources.Resources.DictionaryImport
        Next
    End Sub

    ' main toolbar handler
    Private Sub UltraToolbarsManager1_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick
        Dim strDescr As String
        Dim sDic As String

        ' The caption is cut at its first run of three spaces and the rest becomes the
        ' description. Example: "X   Y" becomes "X€Y", then "Y". A caption with no such run has
        ' IndexOf = -1, so the whole caption is used. A caption that already contains "€" is cut
        ' there instead.
        strDescr = Replace(e.Tool.SharedProps.Caption, "   ", "€")
        txtDescription.Text = (strDescr.Substring(strDescr.IndexOf("€") + 1))

        Select Case e.Tool.Key

            Case "Delete"
                ' ok

            Case "Test"
                ' ok

                ' templates
            Case "Number"
                InsertTemplate(TMPL_NUMBER)
            Case "One or more numbers"
                InsertTemplate(TMPL_ONE_OR_MORE_NUMBERS)
            Case "Between m and n numbers"
                InsertTemplate(TMPL_BETWEEN_M_AND_N_NUMBERS)

            Case "Any single character"
                InsertTemplate(TMPL_ANYCHAR)
            Case "Any character n times"
                InsertTemplate(TMPL_N_CHARS)
            Case "Any character between m and n times"
                InsertTemplate(TMPL_BETWEEN_M_AND_N_CHARS)
            Case "Any character one or more times"
                InsertTemplate(TMPL_ONE_OR_MORE_CHARS)
            Case "n numbers"
                InsertTemplate(TMPL_N_NUMBERS)
            Case "Optional character"
                InsertTemplate(TMPL_OPTIONAL_CHAR)
            Case "Optional number"
                InsertTemplate(TMPL_OPTIONAL_NUMBER)


            Case Else
                ' dictionary import proc
                If e.Tool.Key.StartsWith("@@@") Then
                    ' Strips the three-character prefix. Example: "@@@Cities" becomes "Cities".
                    sDic = e.Tool.Key.Substring(3, e.Tool.Key.Length - 3)
                    Cursor = Cursors.WaitCursor
                    m_oProj.Dictionaries.ItemByName(sDic).ImportDictionary()
                    Cursor = Cursors.Default
                    ' insert dictionary template into the expression
                ElseIf DictExists(e.Tool.Key) Then
                    ' Keys that match no dictionary, such as the menu keys, insert nothing.
                    InsertTemplate("§" & e.Tool.Key & "§")
                End If
                ' The dictionary and refresh tools clear the description that was set from the
                ' caption above.
                txtDescription.Text = ""

        End Select

    End Sub

    ' HighPerformanceEnabled
    '
    ' Determines whether the high performance checkbox should be enabled or disabled
    '
    ' in       Index            Index of the selected regexpression
    '
    Private Function HighPerformanceEnabled(ByVal Index As Integer) As Boolean
        Dim s As String
        s = m_oRegExp.RegularExpressions.ItemByIndex(Index).RegularExpression

        ' Length > 2 requires at least one character between the delimiters, so "§§" is rejected.
        ' Example: "§Cities§" is checked as "Cities".
        If (s.Length > 2) And (s.StartsWith("§")) And (s.EndsWith("§")) Then
            s = s.Remove(0, 1)
            s = s.Remove(s.Length - 1, 1)
            If DictExists(s) Then
                HighPerformanceEnabled = True
                Exit Function
            End If
        End If
        HighPerformanceEnabled = False
    End Function

    ' DictExists
    '
    ' Checks whether a dictionary exists, given its name
    '
    ' in       DictName         dictionary name
    '
    Private Function DictExists(ByVal DictName As String) As Boolean
        Dim Dict As CscDictionary
        Dim i As Integer
        ' Check if passed text is a dictionary name
        For i = 0 To m_oProj.Dictionaries.Count - 1
            Dict = m_oProj.Dictionaries.Item(i)
            If Dict.Name = DictName Then
                DictExists = True
                Exit Function
            End If
        Next
        DictExists = False
    End Function

    ' InitToolbar
    '
    ' Sets the captions to localized versions depending on the current culture
    '
    Private Sub InitToolbar()
        ' captions
        UltraToolbarsManager1.Tools("Delete").SharedProps.Caption = _
         ctlLocFormatDef_lng.TOOL_Delete
        UltraToolbarsManager1.Tools("Test").SharedProps.Caption = _
         ctlLocFormatDef_lng.TOOL_Test

        ' templates
        UltraToolbarsManager1.Tools("Number").SharedProps.Caption = _
         ctlLocFormatDef_lng.TOOL_Number
        UltraToolbarsManager1.Tools("One or more numbers").SharedProps.Caption = _
         ctlLocFormatDef_lng.TOOL_One_or_more_numbers
        UltraToolbarsManager1.Tools("Between m and n numbers").SharedProps.Caption = _
         ctlLocFormatDef_lng.TOOL_Between_m_and_n_numbers

        UltraToolbarsManager1.Tools("Any single character").SharedProps.Caption = _
         ctlLocFormatDef_lng.TOOL_Any_single_character
        UltraToolbarsManager1.Tools("Any character n times").SharedProps.Caption = _
         ctlLocFormatDef_lng.TOOL_Any_character_n_times
        UltraToolbarsManager1.Tools("Any character between m and n times").SharedProps.Caption = _
         ctlLocFormatDef_lng.TOOL_Any_character_between_m_and_n_times
        UltraToolbarsManager1.Tools("Any character one or more times").SharedProps.Caption = _
         ctlLocFormatDef_lng.TOOL_Any_character_one_or_more_times
        UltraToolbarsManager1.Tools("n numbers").SharedProps.Caption = _
         ctlLocFormatDef_lng.TOOL_n_numbers
        UltraToolbarsManager1.Tools("Optional character").SharedProps.Caption = _
         ctlLocFormatDef_lng.TOOL_Optional_character
        UltraToolbarsManager1.Tools("Optional number").SharedProps.Caption = _
         ctlLocFormatDef_lng.TOOL_Optional_number

        ' main menu
        UltraToolbarsManager1.Tools("Numbers").SharedProps.Caption = _
         ctlLocFormatDef_lng.TOOL_Numbers
        UltraToolbarsManager1.Tools("Characters").SharedProps.Caption = _
         ctlLocFormatDef_lng.TOOL_Characters
        UltraToolbarsManager1.Tools("Dictionaries").SharedProps.Caption = _
         ctlLocFormatDef_lng.TOOL_Dictionaries

        DefineAcceleratorKeys(UltraToolbarsManager1, "SOFTWARE\Galtarix\Transformation\4.0\Languages")

        ' tooltips
        Call SetTooltip(UltraToolTipManager1, chkHighPerformance, _
         ctlLocFormatDef_lng.TOOLTIP_Title_Dir, _
         ctlLocFormatDef_lng.TOOLTIP_Message_Dir, _
         Infragistics.Win.ToolTipImage.Info)

    End Sub

    ' cbTemplates control event handler
    Private Sub btnTemplates_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnTemplates.MouseDown
        Dim ptLocation As System.Drawing.Point

        ' The popup opens at the button's top-right corner, in screen coordinates.
        ptLocation.X = btnTemplates.Width
        ptLocation.Y = 0
        ptLocation = btnTemplates.PointToScreen(ptLocation)
        UltraToolbarsManager1.ShowPopup("PopupMenuTemplates", ptLocation, Me)
    End Sub

    ' btnAddRegExp control event handler
    Private Sub btnAddRegExp_Click _
    (ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles btnAddRegExp.Click
        AddRegExp(txtRegExp.Text, _
            txtDescription.Text, _
            txtIgnoreChars.Text, _
             chkIgnoreCase.Checked, chkIgnoreBlanks.Checked, chkHighPerformance.Checked _
        )
    End Sub

    ' btnDeleteRegExp control event handler
    Private Sub btnDeleteRegExp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles btnDeleteRegExp.Click
        DeleteRegExp()
    End Sub

    ' btnLocalizations control event handler
    Private Sub btnLocalizations_Click _
    (ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btnLocalizations.Click

        Dim sCaption, sPrefix, sDefAlias As String
        Dim frmLoc As dlgLocalizations

        ' set caption
        sCaption = String.Format( _
                 ctlLocFormatDef_lng.CAPTION_DlgLocalizations, m_oRegExp.Name)
        ' set prefix
        sPrefix = Label2.Text
        ' preserve default error description
        sDefAlias = m_oRegExp.ErrorDescriptionLocalizations.Default
        ' The unsaved text is written into Default so the dialog shows it. On cancel the earlier
        ' value is restored below.
        m_oRegExp.ErrorDescriptionLocalizations.Default = txtErrorDescription.Text

        frmLoc = New dlgLocalizations()
        AddHandler frmLoc.ShowHelp, AddressOf modMain.ShowHelp
        If frmLoc.Start(ParentForm, m_oProj, _
         m_oRegExp.ErrorDescriptionLocalizations, modMain.MsgBoxTitle, _
         sCaption, sPrefix) Then
            txtErrorDescription.Text = _
             m_oRegExp.ErrorDescriptionLocalizations.Default
            RaiseEvent Modified()
            ' raise LocalizationsModified event in order for
            ' Cascade_Project_Manager.vb to place the 
            ' Translation Administration on top after OK was
            ' clicked. Yes, it's a hack...
            RaiseEvent LocalizationsModified()
            ' D0044
            m_bDirty = True
        Else
            m_oRegExp.ErrorDescriptionLocalizations.Default = sDefAlias
        End If
        ' The handler is detached before Dispose so the dialog holds no reference to
        ' modMain.ShowHelp.
        RemoveHandler frmLoc.ShowHelp, AddressOf modMain.ShowHelp
        frmLoc.Dispose()

    End Sub


    ' btnClearRegExp control event handler          
    Private Sub btnClearRegExp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearRegExp.Click
        Dim bValue As Boolean
        
        m_bEvalChangeEvents = False

        txtRegExp.Text = ""
        txtDescription.Text = ""
        txtIgnoreChars.Text = ""
        chkIgnoreCase.Checked = False
        chkIgnoreBlanks.Checked = False

        bValue = chkHighPerformance.Enabled
        If (bValue) Then
            chkHighPerformance.Checked = False
        End If

        chkIgnoreBlanks.Checked = False
        m_bEvalChangeEvents = True

        m_bDirty = True
    End Sub


    ' btnModifyRegExp control event handler
    Private Sub btnModifyRegExp_Click _
    (ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModifyRegExp.Click
        ModifyRegExp(txtRegExp.Text, _
          txtDescription.Text, _
          txtIgnoreChars.Text, _
          chkIgnoreCase.Checked, chkIgnoreBlanks.Checked, chkHighPerformance.Checked _
        )

        btnModifyRegExp.Enabled = False
        btnAddRegExp.Enabled = False
    End Sub

    ' txtDescription control event handler
    Private Sub txtDescription_TextChanged _
    (ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDescription.TextChanged
        If m_bEvalChangeEvents Then _
         AddOrModifyRegExp()
    End Sub

    ' txtIgnoreChars control event handler
    Private Sub txtIgnoreChars_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIgnoreChars.KeyDown
        ' The Space keystroke is suppressed, so typing cannot enter a space.
        If e.KeyCode = Keys.Space Then
            e.SuppressKeyPress = True
        End If
    End Sub
    ' txtIgnoreChars control event handler
    Private Sub txtIgnoreChars_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIgnoreChars.TextChanged
        If m_bEvalChangeEvents Then _
         AddOrModifyRegExp()
    End Sub

    ' chkIgnoreCase control event handler
    Private Sub chkIgnoreCase_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
      Handles chkIgnoreCase.CheckedChanged
        If m_bEvalChangeEvents Then _
         AddOrModifyRegExp()
    End Sub
     
    ' chkDeleteIgnoreChars control event handler
    Private Sub chkDeleteIgnoreChars_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ' chkIgnoreBlanks control event handler
    Private Sub chkIgnoreBlanks_CheckedChanged _
      (ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIgnoreBlanks.CheckedChanged
        If m_bEvalChangeEvents Then _
         AddOrModifyRegExp()
    End Sub
     
    ' chkExact control event handler
    Private Sub chkExact_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If m_bEvalChangeEvents Then _
         AddOrModifyRegExp()
    End Sub

    ' txtRegExp control event handler
    Private Sub txtRegExp_TextChanged _
    (ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRegExp.TextChanged
        Dim nStart As Integer
        If m_bEvalChangeEvents Then
            ' The caret is saved and restored for the same reason as in UpdateRegExp. Otherwise
            ' typing would jump to the end of the text.
            nStart = txtRegExp.SelectionStart
            ColorizeDictionary()
            txtRegExp.SelectionStart = nStart
            txtRegExp.Focus()
            AddOrModifyRegExp()
        End If
    End Sub

    ' control event handler
    Private Sub ctlLocFormatDef_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        InitToolbar()
    End Sub

    Private Sub chkAllowEmptyField_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllowEmptyField.CheckedChanged
        If m_bEvalChangeEvents Then
            ' Written straight to the object, without the Add or Modify buttons.
            m_oRegExp.AllowEmptyField = chkAllowEmptyField.Checked
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub txtErrorDescription_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtErrorDescription.TextChanged
        If m_bEvalChangeEvents Then
            m_oRegExp.ErrorDescription = txtErrorDescription.Text()
        End If
    End Sub

    Private Sub chkHighPerformance_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHighPerformance.CheckedChanged
        ' The ignore controls are enabled unless high performance is both enabled and checked.
        If m_bEvalChangeEvents Then
            ' disable ignore char, case, and blanks, since in HP mode, these
            ' properties are unused
            lblIgnoreChars.Enabled = Not (chkHighPerformance.Enabled And chkHighPerformance.Checked)
            txtIgnoreChars.Enabled = Not (chkHighPerformance.Enabled And chkHighPerformance.Checked)
            chkIgnoreBlanks.Enabled = Not (chkHighPerformance.Enabled And chkHighPerformance.Checked)
            chkIgnoreCase.Enabled = Not (chkHighPerformance.Enabled And chkHighPerformance.Checked)
            AddOrModifyRegExp()
        End If
    End Sub

    ''' <summary>
    ''' Raised by FormatRegexp and UpdateRegExp, which toggle Enabled whenever the text or the
    ''' selection changes.
    ''' </summary>
    Private Sub chkHighPerformance_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHighPerformance.EnabledChanged
        ' This is done upon select on tree...
        If m_bEvalChangeEvents Then
            ' disable ignore char, case, and blanks, since in HP mode, these
            ' properties are unused
            lblIgnoreChars.Enabled = Not (chkHighPerformance.Enabled And chkHighPerformance.Checked)
            txtIgnoreChars.Enabled = Not (chkHighPerformance.Enabled And chkHighPerformance.Checked)
            chkIgnoreBlanks.Enabled = Not (chkHighPerformance.Enabled And chkHighPerformance.Checked)
            chkIgnoreCase.Enabled = Not (chkHighPerformance.Enabled And chkHighPerformance.Checked)
        End If
    End Sub

End Class
