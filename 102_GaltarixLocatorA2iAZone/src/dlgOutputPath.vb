' Lets the user pick or type a dotted output path into a reflected tree of the fields of `Output`,
' and checks it against the kind of path being edited. On load the tree is built by reflection,
' and the text box and tree are synchronised. Selecting a node writes its path into the text box.
' Typing or validating the text box looks the path up in the tree. Every text or selection change
' re-runs the checks, which set a warning (confirmable) or an error (blocking) that OK reads
' before storing `OutputPath`.
Imports Infragistics.Win.UltraWinTree
Imports System.Text.RegularExpressions
Imports Galtarix.Locator.A2iAZone.A2iA
Imports Infragistics.Win
Imports System.ComponentModel
Imports Galtarix.Shared

Public Class dlgOutputPath

#Region "Member Variables"

    Private Const lCONTEXTID_OUTPUTPATH As Integer = 7100
    Private Const lCONTEXTID_LOCATION As Integer = 7101
    Private Const lCONTEXTID_CONFIDENCE As Integer = 7102

    Private Const ArrayIndicator As String = "[]"
    Private Const ArrayUnknownIndicator As String = "[?]"
    ''' <summary>
    ''' Captures an optional word character and everything from the first '[' to the last ']', so
    ''' replacing with "$1" turns "items[3]" into "items".
    ''' </summary>
    Private ReadOnly _regexArray As New Regex("(\w?)(\[.*\])")
    Private _resMgr As New Resources.ResourceManager("Galtarix.Locator.A2iAZone.dlgOutputPath_lng",
                                       GetType(dlgOutputPath).Module.Assembly)
    ''' <summary>
    ''' Number of times one type may be expanded along a single tree branch; with 1, a field whose
    ''' type already appears above it gets a node but no children.
    ''' </summary>
    Private _maxCircularDepth As Int32 = 1

#End Region

#Region "Properties"

    Public Property OutputPath As String
    Public Property SubfieldName As String
    Public Property PathType As OutputPathType
    Public Property Label As String

#End Region

#Region "Help Event"

    Public Event ShowHelp(topicId As Integer)

#End Region


#Region "Events ..."

    Private Sub dlgOutputPath_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

    ''' <summary>
    ''' Value paths fall through to the general output-path topic; only Location and Confidence have
    ''' their own help context.
    ''' </summary>
    Private Sub InternalShowHelp()
        Dim contextId As Integer = lCONTEXTID_OUTPUTPATH
        Select Case PathType
            Case OutputPathType.Location
                contextId = lCONTEXTID_LOCATION
            Case OutputPathType.Confidence
                contextId = lCONTEXTID_CONFIDENCE
        End Select

        RaiseEvent ShowHelp(contextId)
    End Sub

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub


    ''' <summary>
    ''' The AfterSelect handler is attached only after the tree is filled, so building the tree does
    ''' not overwrite the text box.
    ''' </summary>
    Private Sub dlgOutputPath_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Initialize the dialog
        Me.Text = String.Format(_resMgr.GetString("Title"), SubfieldName, Label)
        lbOutputPath.Text = Label & ":"
        InitializeTree()
        AddHandler treeOutputs.AfterSelect, AddressOf treeOutputs_AfterSelect
        tbOutputPath.Text = OutputPath
        SelectNodeFromTextBox()
        tbOutputPath.SelectAll()
        tbOutputPath.Select()
    End Sub

    Private Sub InitializeTree()
        Dim root As New UltraTreeNode
        root.Text = _resMgr.GetString("RootNodeName")
        treeOutputs.Nodes.Add(root)
        treeOutputs.BeginUpdate()

        ' The dictionary counts how often each type has been expanded on the current branch,
        ' starting empty at the root.
        GetPropertInfos(GetType(Output), root, New Dictionary(Of String, Int32))

        treeOutputs.EndUpdate()
        root.Expanded = True
    End Sub

    ''' <summary>
    ''' Adds one child node per declared instance field of `t` (public or not), tagged with its
    ''' FieldInfo, then recurses into the field's type. Each child gets its own copy of the counts,
    ''' so sibling branches do not limit each other. For example, an `Output` field inside `Output`
    ''' is counted 2 &gt; 1 and left unexpanded.
    ''' </summary>
    Private Sub GetPropertInfos(t As Type, node As UltraTreeNode, typeCount As Dictionary(Of String, Int32))

        If (typeCount.ContainsKey(t.FullName)) Then
            typeCount(t.FullName) += 1
        Else
            typeCount(t.FullName) = 1
        End If

        If (typeCount(t.FullName) <= _maxCircularDepth) Then
            If t.IsEnum = False Then
                If t.IsArray Then
                    ' For array fields the element type's fields are listed, while the "[]" suffix
                    ' on the node text marks the array.
                    t = t.GetElementType
                End If

                Dim fieldInfos As Reflection.FieldInfo() = t.GetFields(Reflection.BindingFlags.DeclaredOnly Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                For Each fieldInfo As Reflection.FieldInfo In fieldInfos
                    ' Fields declared in core-library types (e.g. inside String) are skipped, so
                    ' such fields end up as leaf nodes.
                    If (fieldInfo.Module.ScopeName <> "CommonLanguageRuntimeLibrary") Then
                        Dim subNode As New UltraTreeNode
                        subNode.Text = fieldInfo.Name
                        If fieldInfo.FieldType.IsArray Then
                            subNode.Text &= ArrayIndicator
                        End If
                        subNode.Tag = fieldInfo
                        node.Nodes.Add(subNode)
                        GetPropertInfos(fieldInfo.FieldType, subNode, New Dictionary(Of String, Int32)(typeCount))
                    End If
                Next
            End If
        End If

    End Sub

    Private Sub tbOutputPath_TextChanged(sender As Object, e As EventArgs) Handles tbOutputPath.TextChanged
        UpdateErrorProvider()
    End Sub

    ''' <summary>
    ''' Checks run in order: an unresolved path is only a warning, a wrong node kind is an error,
    ''' and then array indices are checked. Each failure returns early, so at most one message is
    ''' shown.
    ''' </summary>
    Private Sub UpdateErrorProvider()
        errorProvider.Clear()
        warningProvider.Clear()
        If Not String.IsNullOrEmpty(tbOutputPath.Text) Then
            Dim node As UltraTreeNode = FindNode()

            If node Is Nothing Then
                warningProvider.SetIconAlignment(lbOutputPath, ErrorIconAlignment.BottomRight)
                warningProvider.SetError(lbOutputPath, String.Format(_resMgr.GetString("WarningNoNodeSelected"), Label))
                Return
            End If

            Select Case PathType
                Case OutputPathType.Value, OutputPathType.Confidence
                    If Not IsLeafNode(node) Then
                        errorProvider.SetIconAlignment(lbOutputPath, ErrorIconAlignment.BottomRight)
                        errorProvider.SetError(lbOutputPath, _resMgr.GetString("ErrorLeafNodeRequired"))
                        Return
                    End If
                Case OutputPathType.Location
                    If Not IsLocationNode(node) Then
                        errorProvider.SetIconAlignment(lbOutputPath, ErrorIconAlignment.BottomRight)
                        errorProvider.SetError(lbOutputPath, _resMgr.GetString("ErrorInvalidLocation"))
                        Return
                    End If
            End Select

            If _regexArray.Match(tbOutputPath.Text).Success Then
                If Not ValidArray(tbOutputPath.Text) Then
                    errorProvider.SetIconAlignment(lbOutputPath, ErrorIconAlignment.BottomRight)
                    errorProvider.SetError(lbOutputPath, _resMgr.GetString("ErrorInvalidArrayIndex"))
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Every bracket pair must hold only digits. For example, "lines[?].text" fails until "?" is
    ''' replaced by a number, and "lines[12]" passes. Empty brackets "[]" also fail.
    ''' </summary>
    Private Function ValidArray(expr As String) As Boolean
        Dim reg As New Regex("\[(.*?)\]")
        For Each match As Match In reg.Matches(expr)
            If Not Regex.IsMatch(match.Groups(1).Value, "^\d+$") Then
                Return False
            End If
        Next
        Return True
    End Function

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If ValidateControls() Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub treeOutputs_AfterSelect(sender As Object, e As SelectEventArgs)
        If e.NewSelections.Count > 0 Then
            Dim node As UltraTreeNode = e.NewSelections(0)
            ' Strips the root's text plus one separator character from the full path. Selecting
            ' the root itself leaves the box empty.
            If node.FullPath.Length >= node.RootNode.Text.Length + 1 Then
                ' Array levels become "[?]", which ValidArray rejects, so the user must type a
                ' concrete index.
                tbOutputPath.Text = node.FullPath.Substring(node.RootNode.Text.Length + 1).Replace(ArrayIndicator, ArrayUnknownIndicator)
            Else
                tbOutputPath.Text = ""
            End If
        End If
        UpdateErrorProvider()
    End Sub

    'checks e.q. x_tl, x_br, y_tl, y_br, pageIndex properties
    Private Function IsLocationNode(node As UltraTreeNode) As Boolean
        If IsNothing(node) Then
            Return False
        End If
        Dim expectedNodeNames As String() = {"x_tl", "x_br", "y_tl", "y_br", "pageIndex"}
        ' A location node must have direct children with all five of these names, in any order;
        ' extra children are allowed.
        Return expectedNodeNames.All(Function(expectedNodeName) node.Nodes.Cast(Of Object).Where(Function(n) n.Text = expectedNodeName).Any)
    End Function

    Private Function IsLeafNode(node As UltraTreeNode) As Boolean
        If IsNothing(node) Then
            Return False
        End If
        Return node.Nodes.Count = 0
    End Function

    Private Function FindNode() As UltraTreeNode
        ' Empty segments are dropped, so "a..b" is searched as "a.b"; an empty text gives no parts
        ' and no node.
        Dim pathParts As String() = tbOutputPath.Text.Split(New Char() {"."c}, StringSplitOptions.RemoveEmptyEntries)
        Dim root As UltraTreeNode = treeOutputs.Nodes(0)
        Return FindNode(root, pathParts.ToList)
    End Function

    ''' <summary>
    ''' Consumes one path segment per level and matches it, with any array index removed, against
    ''' the FieldInfo name in each child's Tag. It returns Nothing as soon as a segment has no
    ''' matching child. The list passed in is mutated.
    ''' </summary>
    Private Function FindNode(node As UltraTreeNode, searchParts As List(Of String)) As UltraTreeNode
        If searchParts.Count = 0 Then
            Return Nothing
        End If

        Dim searchPart = searchParts(0)
        searchPart = _regexArray.Replace(searchPart, "$1")

        Dim resNode As UltraTreeNode = node.Nodes.Cast(Of Object).Where(Function(n) n.Tag.Name = searchPart).FirstOrDefault

        If resNode Is Nothing Then
            Return Nothing
        End If

        searchParts.RemoveAt(0)
        If searchParts.Count = 0 Then
            Return resNode
        Else
            Return FindNode(resNode, searchParts)
        End If
    End Function

    ''' <summary>
    ''' A warning needs the user's OK to continue, while any error always blocks. `OutputPath` is
    ''' only updated when both pass.
    ''' </summary>
    Private Function ValidateControls() As Boolean
        Dim retVal As Boolean = False
        Dim warning As String = warningProvider.GetError(lbOutputPath)
        If Not String.IsNullOrEmpty(warning) Then
            warning &= _resMgr.GetString("WarningOKCancelMessage")
            retVal = (MessageBox.Show(Me, warning, AppTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.OK)
            If Not retVal Then
                Return retVal
            End If
        End If

        Dim error1 As String = errorProvider.GetError(lbOutputPath)
        If Not String.IsNullOrEmpty(error1) Then
            MsgBox(error1, MsgBoxStyle.Critical, AppTitle)
        Else
            retVal = True
        End If

        If retVal Then
            OutputPath = tbOutputPath.Text
        End If
        Return retVal
    End Function

    Private Sub tbOutputPath_Validating(sender As Object, e As CancelEventArgs) Handles tbOutputPath.Validating
        SelectNodeFromTextBox()
    End Sub

    ''' <summary>
    ''' The handler is detached while selecting, otherwise AfterSelect would rewrite typed indices
    ''' such as "[3]" back to "[?]". It is reattached afterwards so the handler stays attached
    ''' exactly once.
    ''' </summary>
    Private Sub SelectNodeFromTextBox()
        RemoveHandler treeOutputs.AfterSelect, AddressOf treeOutputs_AfterSelect
        Dim node As UltraTreeNode = FindNode()
        If node IsNot Nothing Then
            node.Selected = True
            node.Expanded = True
            node.BringIntoView(True)
        End If
        AddHandler treeOutputs.AfterSelect, AddressOf treeOutputs_AfterSelect
    End Sub

#End Region
End Class
