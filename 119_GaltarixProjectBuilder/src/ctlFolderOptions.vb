' Edits, through one checkbox, whether a folder definition can contain documents.
' InitializeControlItems stores the project and folder, then fills the checkbox from the folder
' while a load flag is set, so that filling it raises no notification. After loading, toggling the
' checkbox raises SettingsChanged. The folder is only updated when SaveChanges copies the checkbox
' state back, so InitializeControlItems must run first.
Option Strict Off
Option Explicit On

Imports Galtarix.Cascade
Imports Galtarix.Cascade.Project
Imports Galtarix.Util
Imports Galtarix.Locator
Imports Galtarix.Memphis.Forms
Imports Galtarix.ProjectBuilder.ProjUtils
Imports Galtarix.ProjectBuilder.CultureInfoUtils

Partial Public Class ctlFolderOptions

       Public Sub New()
           MyBase.New()

           'This call is required by the Windows Form Designer.
           InitializeComponent()

       End Sub

#Region " Declarations "

       Private m_Project As CscProject         ' the csc project
       Private m_Folder As CscFolderDef         ' the current folderdef

       ''' <summary>
       ''' Starts True so checkbox events fired before InitializeControlItems finishes raise no
       ''' SettingsChanged.
       ''' </summary>
       Private m_bDuringLoad As Boolean = True ' just what it says
       Private m_SubClsMinConf As Double       ' keep current settings - no UI for this
       Private m_SubClsMinDist As Double       ' keep current settings - no UI for this

       Private m_PageRecognizing As MpsPageRecognizing
       Private m_PageRecogProfileRegistry As MpsPageRecogProfileRegistry
       Private m_Profiles As Galtarix.Cascade.Project.MpsRecogProfiles
       Dim m_oResMgr As System.Resources.ResourceManager = New System.Resources.ResourceManager("Galtarix.ProjectBuilder.ctlFolderOptions_lng", GetType(frmMain).Module.Assembly)

#End Region

#Region " Events "

       Public Event SettingsChanged()

#End Region

       Public Sub InitializeControlItems(ByVal Project As CscProject, _
                                         ByVal Folder As CscFolderDef)

           m_Project = Project
           m_Folder = Folder

           '-- start the load
           m_bDuringLoad = True

           LocalizeControls()

           ' Setting Checked here fires CheckedChanged, which the load flag keeps from being
           ' reported as a change.
           InitControlsFromFolder()

           '-- end of load
           m_bDuringLoad = False

       End Sub

	''' <summary>
	''' Writes the checkbox state into m_Folder, which must already be set.
	''' </summary>
	Public Sub SaveChanges()
		SaveChangesBackToProject()
	End Sub

	Private Sub InitControlsFromFolder()
		chkCanContainDocs.Checked = m_Folder.CanContainDocuments
		UpdateControls()
	End Sub

	Private Sub SaveChangesBackToProject()
		m_Folder.CanContainDocuments = chkCanContainDocs.Checked
	End Sub

	Private Sub chkCanContainDocs_CheckChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCanContainDocs.CheckedChanged
           ' Skips changes made while loading from the folder.
           If m_bDuringLoad Then
               Exit Sub
           End If 

           RaiseEvent SettingsChanged()
	End Sub

	Private Sub UpdateControls()
	End Sub

	Private Sub LocalizeControls()
	End Sub

End Class
