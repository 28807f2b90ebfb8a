' Lets the user manage a project's image cleanup profiles on a cloned working copy. Initialize
' clones the project's profiles and records the project's next id. Add, copy, rename, import and
' property edits change only that clone, and Save copies it back into the project. Removing a
' profile whose id is below the recorded id also removes it from the project straight away. After
' each change the list is rebuilt from the clone, the selection is restored by id or by position,
' the buttons follow the row count, and SettingsChanged tells the host there is something to save.
#Region " Imports statements "
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Memphis
Imports System.Windows.Forms
Imports Galtarix.IPP
Imports Galtarix.Memphis.Forms
Imports Galtarix.OEM
Imports Galtarix.TransConf.Repository.Interface

#End Region

#Region " Namespace declaration "
#End Region

Partial Public Class ctlImageCleanupProfiles
    Inherits System.Windows.Forms.UserControl
    Implements IProjectSettingsTabViewModel
#Region " Constants "

    ''' <summary>
    ''' Profiles whose names start with this prefix stay in the collection but are skipped when
    ''' ProfileList_Update fills the list, so the user cannot see or select them.
    ''' </summary>
    Private Const LOCAL_PROFILE_PREFIX As String = "__LOCAL_PROFILE_"

#End Region

#Region " Locals "
    Private m_Project As CscProject
    ''' <summary>
    ''' Working copy of the project's profiles; every lookup from a list row goes through it by the
    ''' id kept in that row's ItemData.
    ''' </summary>
    Private m_CleanupProfiles As MpsImageCleanupProfiles
    ''' <summary>
    ''' The project's next id at Initialize time. Ids below it came from the project's own
    ''' collection, so btnRemove_Click must also remove those from the project. Ids at or above it
    ''' were created here and exist only in the working copy.
    ''' </summary>
    Private m_CleanupProfilesNewMinId As Integer

    ''' <summary>
    ''' True only while Initialize fills the controls.
    ''' </summary>
    Private m_bDuringLoad As Boolean
    ''' <summary>
    ''' Column that ProfileList_Update sorts by on each rebuild. Setup resets it to 0, the name
    ''' column, and header clicks change it.
    ''' </summary>
    Private m_SortColumn As Integer
    ''' <summary>
    ''' Sample document for the preview dialog. While it is Nothing, or has no first page with a
    ''' bitonal image, DoProperties opens the plain profile dialog instead.
    ''' </summary>
    Private m_XDoc As CscXDocument
#End Region

#Region " Events "
    ''' <summary>
    ''' Raised after a remove, a successful rename, an import or an accepted properties dialog, but
    ''' not after an export, which leaves the working copy unchanged.
    ''' </summary>
    Public Event SettingsChanged()
    Public Event ShowHelp(ByVal topicId As Integer)
#End Region

    Public Sub New()
        InitializeComponent()

        ' Required for transparent background
        SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint, True)
        BackColor = Color.Transparent
    End Sub

#Region " Public methods "

    ''' <summary>
    ''' Order matters here: the clone and the id limit are taken first, the list is cleared and
    ''' given its columns, and only then filled. Update(-1, -1) selects the first row if there is
    ''' one, and the later UpdateButtonStates call sees the filled list.
    ''' </summary>
    Public Sub Initialize(
            project As CscProject, ioem As IOEM_ProjectBuilder, projectType As ProjectType) _
            Implements IProjectSettingsTabViewModel.Initialize

        m_Project = project
        m_XDoc = Nothing

        ' Create a working copy of the cleanup profiles
        m_CleanupProfiles = project.ImageCleanupProfiles.Clone

        ' Set the new Id minimum
        m_CleanupProfilesNewMinId = project.ImageCleanupProfiles.GetNextId(False)

        m_bDuringLoad = True
        InitControlsFromProject()
        ProfileList_Setup()

        ProfileList_Update(-1, -1)

        UpdateButtonStates()

        m_bDuringLoad = False

    End Sub

    ''' <summary>
    ''' Edits here are always reported as reversible.
    ''' </summary>
    Public Function AreChangesIrreversible() As Boolean Implements IProjectSettingsTabViewModel.AreChangesIrreversible
        Return False
    End Function

    ''' <summary>
    ''' Overwrites the project's collection with the working copy. Until this runs, only removals of
    ''' pre-existing profiles have reached the project.
    ''' </summary>
    Public Sub Save() Implements IProjectSettingsTabViewModel.Save
        m_Project.ImageCleanupProfiles.Copy(m_CleanupProfiles)
    End Sub
#End Region

#Region " Private methods "

    Private Sub ProfileList_Setup()
        'Initialize the list box with two columns
        ProfileList.Clear()
        ProfileList.Columns = 2
        ProfileList.OpenEnded = True
        ProfileList.ColumnText(0) = ctlImageCleanupProfiles_lng.ListColName
        ProfileList.ColumnText(1) = ctlImageCleanupProfiles_lng.ListColMethods
        ProfileList.ColHeaderAppearance = Galtarix.Memphis.TreeGrid.HeaderAppearanceConstants.mpsThreeD
        ProfileList.RowHeaderAppearance = Galtarix.Memphis.TreeGrid.RowHeaderAppearanceConstants.mpsRowHeaderAppearanceNone
        ' Each new setup starts sorted by name again.
        m_SortColumn = 0
    End Sub

    Private Sub InitControlsFromProject()
        UpdateButtonStates()
    End Sub

    ''' <summary>
    ''' Appends one row and stores the profile ID in its ItemData; every handler maps a row back to
    ''' its profile through that id, never through the row index. Returns the new row's index.
    ''' </summary>
    Private Function ProfileList_Add(Profile As Galtarix.Memphis.Forms.IMpsImageCleanupProfile) As Integer

        ' Add the item
        Dim i As Integer = ProfileList.AddItem(Profile.Name)
        Dim Desc As String
        ProfileList.ItemData(i) = Profile.ID
        ProfileList.CellText(i, 0) = Profile.Name
        Desc = Profile.Description

        ' Len of Nothing is 0 in VB, so a missing description also gets the "no cleanup methods"
        ' text.
        If Len(Desc) > 0 Then
            ProfileList.CellText(i, 1) = Desc
        Else
            ProfileList.CellText(i, 1) = ctlImageCleanupProfiles_lng.NoCleanupMethods
        End If

        Return i

    End Function

    ''' <summary>
    ''' Rebuilds the list from the working copy and chooses a selection. A non -1 Id selects the row
    ''' holding that id. Otherwise LastIndex keeps the position, clamped to the last row. If both
    ''' are -1, the first row is selected. If the id is not found, for example because the profile
    ''' is hidden, no row is selected.
    ''' </summary>
    Private Sub ProfileList_Update(Id As Integer, LastIndex As Integer)
        ProfileList.Clear()
        ' Count holds the last index, so an empty collection gives -1 and the loop does not run.
        Dim Count As Integer = m_CleanupProfiles.Count - 1
        Dim i As Integer

        Dim profile As Galtarix.Memphis.Forms.IMpsImageCleanupProfile
        For i = 0 To Count
            profile = m_CleanupProfiles.Item(i)
            If Not profile.Name.StartsWith(LOCAL_PROFILE_PREFIX) Then

                Dim index As Integer = ProfileList_Add(profile)

                ' Do not put an icon in the list item.
                ProfileList.CellPicture(index, 0) = Nothing
            End If
        Next i

        ' Make sure the list is sorted on ID
        ProfileList.SortDependents(-1, m_SortColumn)

        ' Selection by id has to run after the sort, because sorting moves rows.
        If Id <> -1 Then
            Dim Item As Integer
            Dim Last As Integer = ProfileList.ListCount - 1
            Dim itemdata As Integer
            For Item = 0 To Last
                itemdata = ProfileList.ItemData(Item)
                If itemdata = Id Then
                    ProfileList.ListIndex = Item
                    ProfileList.Selected(Item) = True
                    Return
                End If
            Next Item
        Else
            If LastIndex <> -1 Then
                If ProfileList.ListCount > 0 Then
                    ' Example: after removing row 4 of 5, LastIndex is 4 but only rows 0 to 3
                    ' remain, so row 3 is selected.
                    If LastIndex > ProfileList.ListCount - 1 Then
                        ProfileList.ListIndex = ProfileList.ListCount - 1
                        ProfileList.Selected(ProfileList.ListCount - 1) = True
                    Else
                        ProfileList.ListIndex = LastIndex
                        ProfileList.Selected(LastIndex) = True
                    End If
                End If
            Else
                If ProfileList.ListCount > 0 Then
                    ProfileList.ListIndex = 0
                    ProfileList.Selected(0) = True
                End If
            End If
        End If

    End Sub

    Private Sub ProfileList_KeyDownEvent(sender As Object, e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_KeyDownEvent) _
            Handles ProfileList.KeyDownEvent
        ' Enter opens the properties of the selected row, the same as a double-click.
        If e.keyCode = System.Windows.Forms.Keys.Enter Then
            DoProperties(ProfileList.ItemData(ProfileList.ListIndex), False)
        End If
    End Sub

    ''' <summary>
    ''' The profile is appended before the dialog opens because DoProperties finds it by id. The
    ''' list is refreshed only when the dialog returns OK, so a cancelled new profile never shows as
    ''' a row.
    ''' </summary>
    Private Sub btnAdd_Click(sender As Object, e As System.EventArgs) _
            Handles btnAdd.Click

        'Add a new profile
        Dim CleanupProfile As Galtarix.Memphis.Forms.IMpsImageCleanupProfile = Nothing
        CleanupProfile = New MpsImageCleanupProfileClass
        CleanupProfile.Name = ctlImageCleanupProfiles_lng.ProfileName

        'Make sure the profile name is unique
        m_CleanupProfiles.GetUniqueName(CleanupProfile.Name)

        'Get a new unique Id
        CleanupProfile.ID = m_CleanupProfiles.GetNextId(True)

        'Add it to the collection
        m_CleanupProfiles.Append(CleanupProfile)

        ' On cancel the new profile is taken out again, so the working copy ends up as it was
        ' before the click.
        If (DoProperties(CleanupProfile.ID, True) <> Windows.Forms.DialogResult.OK) Then
            m_CleanupProfiles.RemoveById(CleanupProfile.ID)
        End If

    End Sub

    ''' <summary>
    ''' Only Yes proceeds; No and Cancel both leave everything as it is.
    ''' </summary>
    Private Sub btnRemove_Click(sender As System.Object, e As System.EventArgs) _
            Handles btnRemove.Click
        'Delete the selected profile
        Dim ProfileName As String
        Dim index As Integer
        index = ProfileList.ListIndex
        If index >= 0 Then
            Dim Id As Integer = ProfileList.ItemData(index)
            ProfileName = m_CleanupProfiles.ItemById(Id).Name

            If MsgBox(String.Format(ctlImageCleanupProfiles_lng.DeleteProfile, ProfileName), _
                    MsgBoxStyle.YesNoCancel, MsgBoxTitle) = vbYes Then
                Try
                    'Remove it from the collection
                    If Id < m_CleanupProfilesNewMinId Then

                        ' Ids at or above the limit exist only in the working copy, so the project
                        ' is not asked to remove them.
                        m_Project.ImageCleanupProfilesRemoveItemById(Id, False)
                    End If
                    m_CleanupProfiles.RemoveById(Id)

                    'Cause something to be saved
                    RaiseEvent SettingsChanged()

                    ' Passing the old index selects the row that now takes its place, or the last
                    ' row if the removed row was last.
                    ProfileList_Update(-1, index)
                    UpdateButtonStates()

                Catch oExp As Exception
                    MsgBox(String.Format(ctlImageCleanupProfiles_lng.ImageCleanupProfileInUse, ProfileName) & oExp.Message, _
                        MsgBoxStyle.OkOnly, MsgBoxTitle)
                End Try
            End If
        End If

    End Sub

    ''' <summary>
    ''' Makes a duplicate of the selected profile with the same DataXML, a new id, a new GUID and a
    ''' unique name built from the copy text plus the original name. It is then handled like Add:
    ''' appended, edited, and removed again if the dialog is not accepted.
    ''' </summary>
    Private Sub btnCopy_Click(sender As System.Object, e As System.EventArgs) Handles btnCopy.Click

        Dim profileName As String
        Dim index As Integer
        index = ProfileList.ListIndex

        If index >= 0 Then

            Dim profileId As Integer = ProfileList.ItemData(index)

            Dim existingProfile As Galtarix.Memphis.Forms.IMpsImageCleanupProfile = m_CleanupProfiles.ItemById(profileId)
            profileName = ctlImageCleanupProfiles_lng.CopyOf & existingProfile.Name

            Dim newProfile As Galtarix.Memphis.Forms.IMpsImageCleanupProfile = New MpsImageCleanupProfileClass

            newProfile.DataXML = existingProfile.DataXML
            ' profileId is reused here and now holds the new profile's id, not the selected one.
            profileId = m_CleanupProfiles.GetNextId(True)
            newProfile.ID = profileId
            newProfile.GUID = System.Guid.NewGuid.ToString()


            m_CleanupProfiles.GetUniqueName(profileName)
            newProfile.Name = profileName

            'Add it to the collection
            m_CleanupProfiles.Append(newProfile)

            If (DoProperties(newProfile.ID, True) <> Windows.Forms.DialogResult.OK) Then
                m_CleanupProfiles.RemoveById(newProfile.ID)
            End If


        End If
    End Sub

    ''' <summary>
    ''' Only starts an in-place edit; the new name is checked and applied in ProfileList_AfterEdit.
    ''' </summary>
    Private Sub btnRename_Click(sender As System.Object, e As System.EventArgs) _
            Handles btnRename.Click
        If ProfileList.ListIndex >= 0 Then
            Try
                'Start editing the name
                ProfileList.StartEdit(ProfileList.ListIndex)
            Catch exp As Exception
                'If there is no profile to edit, this will just throw an exception.
                'There are no rename menu items enabled when there are no selected items.
            End Try
        End If
    End Sub

    Private Sub btnProperties_Click(sender As System.Object, e As System.EventArgs) _
            Handles btnProperties.Click

        'Change the properties of the selected profile
        DoProperties(ProfileList.ItemData(ProfileList.ListIndex), False)
    End Sub

    ''' <summary>
    ''' Imports an .icp file into the working copy. The id that Import returns is used to select the
    ''' imported profile after the list is rebuilt.
    ''' </summary>
    Private Sub btnImport_Click(sender As System.Object, e As System.EventArgs) _
            Handles btnImport.Click

        With OpenFileDialog
            .Title = ctlImageCleanupProfiles_lng.ImportTitle
            .Filter = ctlImageCleanupProfiles_lng.Filter
            .FileName = "*.icp"
        End With

        ' Only Cancel aborts; any other result goes on to read the chosen file name.
        If OpenFileDialog.ShowDialog(Me) = DialogResult.Cancel Then Return

        Dim FileName As String = OpenFileDialog.FileName

        Dim Id As Integer = m_CleanupProfiles.Import(FileName)

        RaiseEvent SettingsChanged()

        ProfileList_Update(Id, -1)

        UpdateButtonStates()

    End Sub

    ''' <summary>
    ''' Writes the selected profile to an .icp file by its id. The working copy is unchanged, so no
    ''' SettingsChanged is raised.
    ''' </summary>
    Private Sub btnExport_Click(sender As System.Object, e As System.EventArgs) _
            Handles btnExport.Click

        Dim FileName As String
        Dim Id As Integer

        ' With no selected row there is nothing to export, so the dialog is not shown.
        If ProfileList.ListIndex = -1 Then Return

        With SaveFileDialog
            .Title = ctlImageCleanupProfiles_lng.ExportTitle
            .Filter = ctlImageCleanupProfiles_lng.Filter
            .FileName = "*.icp"
            .OverwritePrompt = True
            .DefaultExt = "icp"
            .AddExtension = True
        End With

        If SaveFileDialog.ShowDialog(Me) = DialogResult.Cancel Then Return

        FileName = SaveFileDialog.FileName

        Id = ProfileList.ItemData(ProfileList.ListIndex)

        m_CleanupProfiles.Export(FileName, Id)

    End Sub

    Private Sub ProfileList_ItemDblClick(sender As Object, _
            e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemDblClickEvent) _
            Handles ProfileList.ItemDblClick
        Dim Id As Integer = ProfileList.ItemData(ProfileList.ListIndex)

        DoProperties(Id, False)
    End Sub

    Private Sub ProfileList_ItemClickAgain(sender As Object, _
            e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemClickAgainEvent) _
            Handles ProfileList.ItemClickAgain
        ' Clicking an already selected row again edits it in place, but only in the name column;
        ' the methods column is never edited this way.
        If e.index >= 0 And e.colNum = 0 Then
            ProfileList.StartEdit(e.index, e.colNum)
        End If

    End Sub

    ''' <summary>
    ''' Validates an in-place rename before applying it to the working copy. Setting e.cancel
    ''' rejects the edit for an empty name, a name that already exists, or an exception thrown while
    ''' renaming.
    ''' </summary>
    Private Sub ProfileList_AfterEdit(sender As Object, _
            e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_AfterEditEvent) _
            Handles ProfileList.AfterEdit
        Dim profileId As Integer = ProfileList.ItemData(e.index)
        Dim profile As Galtarix.Memphis.Forms.IMpsImageCleanupProfile = m_CleanupProfiles.ItemById(profileId)

        Dim oldName As String = profile.Name
        Dim newName As String = Trim(e.newString)

        ' The check runs after trimming, so renaming "A" to " A " counts as unchanged and is
        ' accepted without raising SettingsChanged.
        If oldName = newName Then Return

        If Len(Trim(newName)) = 0 Then
            MsgBox(ctlImageCleanupProfiles_lng.EmptyProfileName, _
                MsgBoxStyle.OkOnly, MsgBoxTitle)
            e.cancel = True
            Return
        End If

        Try
            If (m_CleanupProfiles.ItemExistsByName(newName)) Then
                e.cancel = True
                MsgBox(String.Format(ctlImageCleanupProfiles_lng.ProfileExists, oldName), _
                        MsgBoxStyle.OkOnly, MsgBoxTitle)
            Else
                ' The rename goes into the working copy only. The refresh reselects by ID,
                ' not by row position.
                profile.Name = newName

                'Cause something to be saved
                RaiseEvent SettingsChanged()

                ProfileList_Update(profileId, -1)
            End If

        Catch oExp As Exception
            e.cancel = True
            MsgBox(oExp.Message, MsgBoxStyle.OkOnly, MsgBoxTitle)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the editing dialog for one profile and returns only OK or Cancel; Add and Copy rely on
    ''' Cancel to drop their new profile. DataXML is saved first, and on any non-OK result the
    ''' profile's DataXML is set back to that saved string.
    ''' </summary>
    Private Function DoProperties(Id As Integer, AlwaysUpdate As Boolean) As DialogResult
        Dim profile As Galtarix.Memphis.Forms.IMpsImageCleanupProfile = m_CleanupProfiles.ItemById(Id)
        Dim dataXML As String = profile.DataXML

        Dim clean As DialogResult
        ' AndAlso stops at the first failing check, so each later step only runs when the
        ' document, its page collection and a first page exist.
        If Not m_XDoc Is Nothing AndAlso Not m_XDoc.CDoc Is Nothing AndAlso m_XDoc.CDoc.Pages.Count > 0 AndAlso m_XDoc.CDoc.Pages.ItemByIndex(0).GetBitonalImage(m_Project.ColorConversion) IsNot Nothing Then
            With New dlgIPPPreview()
                ' The handler lives only while the dialog is open and is removed before Dispose,
                ' so the host receives help requests only during ShowDialog.
                AddHandler .ShowHelp, AddressOf OnShowHelp
                .Text = String.Format(ctlImageCleanupProfiles_lng.dlgIPPProfileTitle, profile.Name)
                .IPP = profile.IPP
                .Image = m_XDoc.CDoc.Pages.ItemByIndex(0).GetBitonalImage(m_Project.ColorConversion)

                clean = .ShowDialog(Me)
                RemoveHandler .ShowHelp, AddressOf OnShowHelp
                .Dispose()
            End With

        Else
            With New dlgIPPProfile()
                AddHandler .ShowHelp, AddressOf OnShowHelp
                .Text = String.Format(ctlImageCleanupProfiles_lng.dlgIPPProfileTitle, profile.Name)
                .IPP = profile.IPP

                clean = .ShowDialog(Me)
                RemoveHandler .ShowHelp, AddressOf OnShowHelp
                .Dispose()
            End With
        End If
        ' On OK the list is rebuilt with the edited profile selected by id, because its
        ' description, and so its sort position, may have changed.
        If clean = DialogResult.OK Then
            'Cause something to be saved
            RaiseEvent SettingsChanged()

            ProfileList_Update(profile.ID, -1)

            UpdateButtonStates()

            Return Windows.Forms.DialogResult.OK
        Else
            profile.DataXML = dataXML
            Return Windows.Forms.DialogResult.Cancel
        End If

    End Function

    ''' <summary>
    ''' Passes help requests from the profile dialogs on to the host.
    ''' </summary>
    Private Sub OnShowHelp(topicId As Integer)
        RaiseEvent ShowHelp(topicId)
    End Sub

    ''' <summary>
    ''' Enables the five buttons that act on a selected row only when the list has at least one row;
    ''' Add and Import are not touched here.
    ''' </summary>
    Private Sub UpdateButtonStates()
        If ProfileList.ListCount > 0 Then
            btnRemove.Enabled = True
            btnRename.Enabled = True
            btnCopy.Enabled = True
            btnProperties.Enabled = True
            btnExport.Enabled = True
        Else
            btnRemove.Enabled = False
            btnRename.Enabled = False
            btnCopy.Enabled = False
            btnProperties.Enabled = False
            btnExport.Enabled = False
        End If

    End Sub

    Private Sub ProfileList_ItemClick(sender As Object, _
           e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemClickEvent) _
           Handles ProfileList.ItemClick
        ' Only header clicks re-sort, and the clicked column becomes the sort column for
        ' later refreshes. The selected profile is then found again by ID, because sorting moves
        ' rows.
        If e.areaType = Galtarix.Memphis.TreeGrid.AreaTypeConstants.mpsHeaderArea Then
            m_SortColumn = e.colNum
            ' The id is read before the sort so the same profile can be found again afterwards.
            Dim prevId As Integer = ProfileList.ItemData(ProfileList.ListIndex)
            ProfileList.SortDependents(-1, e.colNum)
            Dim i As Integer = 0
            For i = 0 To ProfileList.ListCount - 1
                If ProfileList.ItemData(i) = prevId Then
                    ProfileList.ListIndex = i
                    ProfileList.Selected(i) = True
                    Exit For
                End If
            Next
        End If
    End Sub

#End Region

End Class ' End class ctlImageCleanupProfiles
