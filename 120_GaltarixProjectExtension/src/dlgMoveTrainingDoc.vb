Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Infragistics.Win
Imports Galtarix.Mailroom.Common
Imports Galtarix.Shared
Imports System.Resources

''' <summary>
''' Asks for a move target, either a subfolder of a base folder or a project class, and leaves the
''' source out of the list.
''' </summary>
Public Class dlgMoveTrainingDoc
    'This instantiates the Resource Manager
    Private m_oResMgr As ResourceManager = New ResourceManager("Galtarix.ProjectExtension.dlgMoveTrainingDoc_lng", _
        GetType(dlgMoveTrainingDoc).Module.Assembly)

    ''' <summary>
    ''' Help context passed to ShowWebHelp by both the help button and F1.
    ''' </summary>
    Private Const lCONTEXTID As Integer = 2071
    'this allows the combo box to learn the most recently used combo box option
    ' otherwise, the combo box will default back to the first one and
    ' commonly, even if the user chooses the first item in the list,
    ' this is used as a class move for several subsequent docs. When every
    ' class but the first option is chosen by the user for the second doc,
    ' the second doc often moves to the highest likelihood class with-out
    ' the user even seeing the choice modal in most instances.
    Private Shared m_LastFolder As String

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' TargetFolder is set only when True is returned. An empty string means the "&lt;Default&gt;"
    ''' entry was picked.
    ''' </summary>
    Public Overloads Function DisplayMoveDialog(ByVal BaseFolder As String, ByVal oParent As IWin32Window, ByVal SrcFolder As String, _
        ByRef TargetFolder As String) As Boolean

        'this version of DLGMOVE displays the batch folder
        If InitializeComboBox(BaseFolder, SrcFolder) = False Then
            'none available, problem
            MsgBox(m_oResMgr.GetString("NoFolder"), , oIApplication.MsgBoxTitle)
            Return False
        End If

        If Me.ShowDialog(oParent) = Windows.Forms.DialogResult.OK AndAlso cmbTrainingFolder.SelectedItem IsNot Nothing Then
            'return the selected item
            m_LastFolder = CType(cmbTrainingFolder.SelectedItem.DataValue, String)
            TargetFolder = CType(cmbTrainingFolder.SelectedItem.DataValue, String)
            Return True
        End If

        Return False

    End Function

    ''' <summary>
    ''' TargetClass is set only when True is returned.
    ''' </summary>
    Public Overloads Function DisplayMoveDialog(ByVal SrcClassName As String, ByVal oParent As IWin32Window, ByVal oProject As CscProject, ByRef TargetClass As String) As Boolean
        ' Only this overload replaces the label text.
        lblMsg.Text = m_oResMgr.GetString("ClassLabel")

        'this version of DLGMOVE displays the classes
        If InitializeComboBoxWithClasses(oProject, SrcClassName) = False Then
            'none available, problem
            MsgBox(m_oResMgr.GetString("NoClass"), , oIApplication.MsgBoxTitle)
            Return False
        End If

        If Me.ShowDialog(oParent) = Windows.Forms.DialogResult.OK AndAlso cmbTrainingFolder.SelectedItem IsNot Nothing Then
            'return the selected item
            m_LastFolder = cmbTrainingFolder.SelectedItem.DisplayText
            TargetClass = cmbTrainingFolder.SelectedItem.DisplayText
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Returns False only when BaseFolder has no subfolders. It returns before anything is added to
    ''' the list.
    ''' </summary>
    Private Function InitializeComboBox(ByVal BaseFolder As String, ByVal SrcFolder As String) As Boolean
        Dim I As Integer
        Dim DefItem As ValueListItem = Nothing
        Dim di As New System.IO.DirectoryInfo(BaseFolder)
        Dim diArr As System.IO.DirectoryInfo() = di.GetDirectories()

        If diArr.GetLength(0) = 0 Then
            ' no folders exist, which is a problem
            Return False
        End If

        ' add special "<Default>" entry if it was not a source folder
        If Len(SrcFolder) > 0 Then
            ' An empty SrcFolder means the document is already in the default location, so this
            ' entry is offered only otherwise.
            Dim DefaultItem As ValueListItem = New ValueListItem
            DefaultItem.DataValue = ""
            DefaultItem.DisplayText = m_oResMgr.GetString("<Default>")
            cmbTrainingFolder.Items.Add(DefaultItem)

            ' Len treats Nothing and "" alike, so the default entry is preselected both before any
            ' choice and after "<Default>" itself was the last choice.
            If (Len(m_LastFolder) = 0) Then
                ' nothing has been chosen yet for this batch, so
                ' if default folder is chosen, it will remain the default
                DefItem = DefaultItem
            End If
        End If

        ' add a combo box item for every folder found, other than the source folder
        For I = 0 To diArr.GetLength(0) - 1
            ' This skips the source folder ignoring case, but the match against the last choice
            ' below is case-sensitive.
            If String.Compare(diArr(I).Name, SrcFolder, True) <> 0 Then
                ' folder does not match source folder
                Dim newItem As ValueListItem = New ValueListItem
                newItem.DataValue = diArr(I).Name
                newItem.DisplayText = diArr(I).Name
                cmbTrainingFolder.Items.Add(newItem)
                If diArr(I).Name = m_LastFolder Then
                    ' have chosen a folder in this batch, so last folder remains the
                    ' default
                    DefItem = newItem
                End If
            End If
        Next

        If DefItem IsNot Nothing Then
            'display the most recently selected item to the user
            cmbTrainingFolder.SelectedItem = DefItem
        Else
            'select the first item
            cmbTrainingFolder.SelectedIndex = 0
        End If

        Return True
    End Function

    Private Function InitializeComboBoxWithClasses(ByVal oProject As CscProject, ByVal SrcClass As String) As Boolean
        Dim I As Integer
        Dim DefItem As ValueListItem = Nothing
        Dim oClass As CscClass

        ' Needs at least two classes because the source class is left out.
        If oProject.ClassCount <= 1 Then
            Return False
        End If

        'add all of the classes to the combo box
        For I = 0 To oProject.ClassCount - 1
            oClass = oProject.ClassByIndex(I)

            'don't add the source class
            If oClass.Name <> SrcClass Then
                Dim newItem As ValueListItem = cmbTrainingFolder.Items.Add(oClass.Name)

                If oClass.Name = m_LastFolder Then
                    DefItem = newItem
                End If
            End If
        Next

        If DefItem IsNot Nothing Then
            'pick a smart default, based on the most recently selected class
            cmbTrainingFolder.SelectedItem = DefItem
        Else
            'select the first item
            cmbTrainingFolder.SelectedIndex = 0
        End If

        Return True
    End Function

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub InternalShowHelp()
        ShowWebHelp(lCONTEXTID, oIApplication.WebHelp_Modulename, Galtarix.Mailroom.Common.modMain.GetWebHelpRegistryPath(oIApplication.WebHelp_RegRoot), oIApplication.WebHelp_ValueName, oIApplication.MsgBoxTitle)
    End Sub

    ''' <summary>
    ''' KeyPreview is on, so F1 reaches the form even while the combo box has focus.
    ''' </summary>
    Private Sub dlgMoveTrainingDoc_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Handle F1 pressing
        Select Case e.KeyCode
            Case Windows.Forms.Keys.F1
                InternalShowHelp()
            Case Else
                ' Do nothing
        End Select
    End Sub
End Class
