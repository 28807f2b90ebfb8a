''' <summary>
''' Turns clicks in an explorer bar into events for the host form and lets the host adjust what the
''' bar shows. The host calls SetMode to show or hide project-only tasks, and SetRecentProject and
''' SetRecentGroupVisible to fill and show up to ten recent-project slots. Item clicks are
''' dispatched by item key. SetMode and SetRecentProject reach items by position in the first or
''' second group, so the designer order of items must match those positions. On Load, group and task
''' captions are replaced with localized strings looked up by their key names.
''' </summary>
Public Class ctlProjectExBar

    ''' <summary>
    ''' Localized captions come from the embedded resource set named here, looked up through this
    ''' control's own assembly; a missing key yields Nothing from GetString.
    ''' </summary>
    Private m_oResMgr As Resources.ResourceManager = New Resources.ResourceManager("Galtarix.ProjectBuilder.ctlProjectExBar_lng", GetType(ctlProjectExBar).Module.Assembly)

    Public Sub New()
        InitializeComponent()
    End Sub

#Region " Public Events "
    Public Event OnNewInvoiceProject()
    Public Event OnLoadProject()
    Public Event OnShowProjectScript()
    Public Event OnShowProjectSettings()
    Public Event OnShowKnowledgeBaseSettings()
    'Select a recent project
    Public Event OnRecentProject(ByVal index As Integer)
#End Region

#Region " Public Subs "

    ''' <summary>
    ''' Only items 2, 3 and 5 of group 0 are toggled; the other task items keep whatever visibility
    ''' the designer gave them.
    ''' </summary>
    Public Sub SetMode(ByVal bProjectLoaded As Boolean)
        If bProjectLoaded = False Then
            'There is no loaded project
            uebProject.Groups(0).Items(2).Visible = False 'Separator
            uebProject.Groups(0).Items(3).Visible = False 'Show Script
            uebProject.Groups(0).Items(5).Visible = False 'Project settings
        Else
            uebProject.Groups(0).Items(2).Visible = True 'Separator
            uebProject.Groups(0).Items(3).Visible = True 'Show Script
            uebProject.Groups(0).Items(5).Visible = True 'Project settings
        End If
    End Sub

    ''' <summary>
    ''' index is a position in group 1, not a key. For example, index 3 sets the fourth item, which
    ''' raises OnRecentProject(3) on click only if that item's key is "Project3".
    ''' </summary>
    Public Sub SetRecentProject(ByVal index As Integer, ByVal Name As String, ByVal bVisible As Boolean)
        uebProject.Groups(1).Items(index).Visible = bVisible
        uebProject.Groups(1).Items(index).Text = Name
    End Sub

    Public Sub SetRecentGroupVisible(ByVal bVisible As Boolean)
        uebProject.Groups(1).Visible = bVisible
    End Sub

#End Region

#Region " ItemClick "

    ''' <summary>
    ''' Keys not listed here, including separators, raise nothing. The recent-project index comes
    ''' from the key text, not from the item's position, so "Project7" always raises
    ''' OnRecentProject(7).
    ''' </summary>
    Private Sub uebProject_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles uebProject.ItemClick
        Select Case e.Item.Key
            Case "New Invoice Project" 'Tasks
                RaiseEvent OnNewInvoiceProject()
            Case "Open Project" 'Tasks
                RaiseEvent OnLoadProject()
            Case "Show Script" 'Tasks
                RaiseEvent OnShowProjectScript()
            Case "Knowledge Base" 'Tasks
                RaiseEvent OnShowKnowledgeBaseSettings()
            Case "Project Settings" 'Tasks
                RaiseEvent OnShowProjectSettings()
            Case "Project0" 'Project 0
                RaiseEvent OnRecentProject(0)
            Case "Project1" 'Project 1
                RaiseEvent OnRecentProject(1)
            Case "Project2" 'Project 2
                RaiseEvent OnRecentProject(2)
            Case "Project3" 'Project 3
                RaiseEvent OnRecentProject(3)
            Case "Project4" 'Project 4 
                RaiseEvent OnRecentProject(4)
            Case "Project5" 'Project 5
                RaiseEvent OnRecentProject(5)
            Case "Project6" 'Project 6
                RaiseEvent OnRecentProject(6)
            Case "Project7" 'Project 7
                RaiseEvent OnRecentProject(7)
            Case "Project8" 'Project 8
                RaiseEvent OnRecentProject(8)
            Case "Project9" 'Project 9
                RaiseEvent OnRecentProject(9)
        End Select
    End Sub

#End Region

#Region " Localize Explorer Bar "

    ''' <summary>
    ''' Groups and items are found by their keys, which stay unchanged, so only the displayed text
    ''' changes and ItemClick keeps matching.
    ''' </summary>
    Private Sub LocalizeExBar()
        uebProject.Groups("Tasks").Text = m_oResMgr.GetString("Tasks")
        uebProject.Groups("Recent Projects").Text = m_oResMgr.GetString("Recent Projects")

        uebProject.Groups("Tasks").Items("New Invoice Project").Text = m_oResMgr.GetString("New Invoice Project")
        uebProject.Groups("Tasks").Items("Open Project").Text = m_oResMgr.GetString("Open Project")
        uebProject.Groups("Tasks").Items("Show Script").Text = m_oResMgr.GetString("Show Script")
        uebProject.Groups("Tasks").Items("Project Settings").Text = m_oResMgr.GetString("Project Settings")
    End Sub


    ''' <summary>
    ''' Runs after InitializeComponent has built the groups and items, so the key lookups in
    ''' LocalizeExBar find them.
    ''' </summary>
    Private Sub ctlProjectExBar_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LocalizeExBar()
    End Sub

#End Region


End Class
