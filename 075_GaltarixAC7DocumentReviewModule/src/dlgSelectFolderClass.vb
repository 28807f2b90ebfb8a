Imports Infragistics.Win.Misc
Imports Galtarix.AC7.BatchDef
Imports Galtarix.Shared
Imports Galtarix.OEM

Public Class dlgSelectFolderClass

#Region "constants"

    Const nCONTEXTID As Integer = 4005

#End Region

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.KeyPreview = True
    End Sub

    ''' <summary>
    ''' Display dialog listing the ACFolderClasses in config.obj 
    ''' </summary>
    '''
    ''' <param name="oACSetup">ACSetup object, used to get ACFolderClasses collection </param>
    ''' <param name="bCanceled">cancel indicator</param>
    ''' <param name="pOwnerForm">owning form </param> 
    ''' <param name="sSelectedFolderClass"> the name of the selected folder class or Null string  </param> 
    '''
    ''' <returns>String containing name of ACFolderClass selected in treeview</returns>

    Public Function SelectFolderClass( _
                            ByVal oACSetup As ACSetup, _
                            ByRef bCanceled As Boolean, _
                            ByVal pOwnerForm As System.Windows.Forms.Form, _
                            Optional ByVal sSelectedFolderClass As String = "" _
                            ) As String

        bCanceled = False

        Dim nPrompt As Integer = 0
        ''use to set default selection to current index value which is passed in
        Dim SelectedNode As TreeNode = Nothing
        ' Indexes run from 1 to FolderClassesCount inclusive, so a count of 3 reads indexes 1, 2
        ' and 3. Nodes are appended without clearing the tree, so call this once per dialog
        ' instance.
        For nPrompt = 1 To oACSetup.FolderClassesCount()
            Dim oACFolderClass As ACFolderClass = oACSetup.GetACFolderClassByIndex(nPrompt)

            Dim node As TreeNode = trvFolderClasses.Nodes.Add(oACFolderClass.Name)
            ' If two classes share the name, the later node wins the preselection.
            If oACFolderClass.Name = sSelectedFolderClass Then
                SelectedNode = node
            End If

            ' Only the node Text is returned; the Tag keeps the class object with its node.
            node.Tag = oACFolderClass

        Next nPrompt
        'set the default selection to sSelectedFolderClass which is provided on the call
        'if sSelectedFolderClass is empty, then set to the first node (to make sure that at least one node is selected)
        'If no BC passed in and only one node in tree, then will select the first node
        If Len(sSelectedFolderClass) = 0 Then
            'no folder class was passed in
            If trvFolderClasses.Nodes.Count > 0 Then
                ' With no name passed in, the first class is preselected.
                trvFolderClasses.SelectedNode = trvFolderClasses.Nodes(0)
            End If
        Else
            ' there is a folder class passed in
            If SelectedNode IsNot Nothing Then
                'use the selected node that was determined in the previous code
                trvFolderClasses.SelectedNode = SelectedNode
            End If
        End If

        'select the node to make sure that the existing selected node is highlighted
        trvFolderClasses.Select()

        ' The Cancel button and closing the window both give Cancel; any other result, including a
        ' double-click, counts as a choice.
        If Me.ShowDialog(pOwnerForm) = Windows.Forms.DialogResult.Cancel Then bCanceled = True
        If trvFolderClasses.SelectedNode Is Nothing Then bCanceled = True

        If bCanceled Then
            ' Callers should test bCanceled rather than an empty return.
            Return ""

        End If

        ''Return the selected node name to calling routine
        Return trvFolderClasses.SelectedNode.Text


    End Function

    Private Sub utrFolderClasses_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        If e.Clicks = 2 And e.Button = MouseButtons.Left Then
            ' for a double mouse click,
            ' act as if they clicked OK
            DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub trvFolderClasses_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trvFolderClasses.DoubleClick

        ' if a double click
        ' act as if they clicked OK
        DialogResult = DialogResult.OK
        ' This closes with OK, returning whichever node is selected.
        Me.Close()

    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub InternalShowHelp()
        modHelp.ShowHelp(0, nCONTEXTID, System.Reflection.Assembly.GetEntryAssembly, m_IOEM.MsgBoxTitle, m_sPrivateFolder)
    End Sub

    Private Sub dlgSelectFolderClass_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F1 opens the same context help as the Help button.
        If (e.KeyCode = Keys.F1) Then InternalShowHelp()
    End Sub
End Class
