' A Windows Forms user control that edits a working clone of a project's recognition profiles in a
' three-column grid and writes the clone back to the project only when Save is called. Initialize
' clones the collection, records the first id that new profiles will get, creates the page and
' zone registries and fills the grid. After that, the add, copy, remove, rename, import,
' set-default and properties actions change the clone, rebuild the grid through ProfileList_Update
' and raise SettingsChanged. Row rows map back to profiles through the profile ID stored in each
' row's ItemData, because sorting reorders the rows. Selection changes call
' CheckReadOnlyProfileStatus, which blocks some actions for profiles whose engine was unavailable
' at Initialize. The deletion check calls Save before it tries a removal on the project itself.
Imports System.Collections.Generic
Imports System.Windows.Forms

Imports Galtarix.Memphis.Extensions
Imports Galtarix.Memphis.Forms
Imports Galtarix.Memphis.FR
Imports Galtarix.OEM
Imports Galtarix.Recognizer.View
Imports Galtarix.Recognizer.Interfaces
Imports Galtarix.Shared
Imports Galtarix.TransConf.Repository.Interface

Public Class ctlProfiles
    Implements Galtarix.ProjectExtension.IProjectSettingsTabViewModel

    ''' <summary>
    ''' Raised with no arguments after an action has changed the working copy or the project, so the
    ''' listener only learns that something changed, not what.
    ''' </summary>
    Public Delegate Sub SettingsChangedEventHandler()
    Public Event SettingsChanged As SettingsChangedEventHandler
    ''' <summary>
    ''' Carries the help topic id from a profile settings dialog; OnShowHelp relays it.
    ''' </summary>
    Public Delegate Sub ShowHelpEventHandler(ByVal topicId As Integer)
    Public Event ShowHelp As ShowHelpEventHandler

    ''' <summary>
    ''' The project whose RecogProfiles collection Save overwrites. The deletion paths and the
    ''' OCR-error and paragraph dialogs also act on it directly.
    ''' </summary>
    Private _cscProject As Galtarix.Cascade.Project.CscProject
    ''' <summary>
    ''' Working clone that every edit in this control changes; the project sees it only through
    ''' Save.
    ''' </summary>
    Private _mpsRecogProfiles As MpsRecogProfiles
    ''' <summary>
    ''' Taken from the project's collection before anything is added. btnRemove_Click treats ids at
    ''' or above it as profiles created since Initialize.
    ''' </summary>
    Private _profilesNewMinId As Integer
    Private _zoneRecogProfileRegistry As MpsZoneRecogProfileRegistry
    Private _pageRecogProfileRegistry As MpsPageRecogProfileRegistry
    ''' <summary>
    ''' Grid column index used for sorting. Setup sets it to 1 (the type column) and a header click
    ''' replaces it.
    ''' </summary>
    Private _sortColumn As Integer
    Private _iOem As IOEM_ProjectBuilder
    ''' <summary>
    ''' Class names of profiles whose engine was not available. It is filled once in Initialize and
    ''' consulted for rename and button states.
    ''' </summary>
    Private _readOnlyRecognizers As New HashSet(Of String)

    ''' <summary>
    ''' Class names given to newly created page and zone profiles by the two add buttons.
    ''' </summary>
    Private Const DEFAULT_RECOG_PAGE As String = "RECOG_PAGE_OCR_OMNIPAGE"
    Private Const DEFAULT_RECOG_ZONE_OCR As String = "RECOG_ZONE_OCR_OMNIPAGE"

    Public Sub New()
        InitializeComponent()
        ' WinForms rejects a transparent BackColor unless SupportsTransparentBackColor is set, so
        ' this must come before the next line.
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
        Me.BackColor = Color.Transparent
    End Sub

    Public Sub Initialize(ByVal project As Galtarix.Cascade.Project.CscProject, _
                              ByVal ioem As IOEM_ProjectBuilder, ByVal projectType As ProjectType) Implements Galtarix.ProjectExtension.IProjectSettingsTabViewModel.Initialize
        _cscProject = project
        _iOem = ioem

        ' Cloning keeps the project untouched until Save; cancelling the settings leaves only the
        ' changes made by the deletion paths.
        _mpsRecogProfiles = CType(_cscProject.RecogProfiles.Clone(), MpsRecogProfiles)
        ' Read from the project's own collection, so the value marks where ids handed out during
        ' this session begin.
        _profilesNewMinId = _cscProject.RecogProfiles.GetNextId(False)

        _pageRecogProfileRegistry = New MpsPageRecogProfileRegistry()
        _zoneRecogProfileRegistry = New MpsZoneRecogProfileRegistry()

        InitControlsFromProject()

        ' Setup must run before Update because Update fills the columns that Setup defines and
        ' sorts by the column Setup resets.
        ProfileList_Setup()
        ProfileList_Update()

        ' Called again after the grid is filled, so that enabling follows the real row count.
        UpdateButtonStates()
        ' The default selection from ProfileList_Update is row 0, so the read-only check below
        ' starts on that row.
        _readOnlyRecognizers = InitReadOnlyRecognizers(_mpsRecogProfiles)
        If ProfileList.ListCount > 0 Then
            CheckReadOnlyProfileStatus(ProfileList.ItemData(ProfileList.ListIndex))
        End If
    End Sub

    Public Function AreChangesIrreversible() As Boolean Implements Galtarix.ProjectExtension.IProjectSettingsTabViewModel.AreChangesIrreversible
        Return False
    End Function

    Public Sub Save() Implements Galtarix.ProjectExtension.IProjectSettingsTabViewModel.Save
        ' Overwrites the project's profiles with the working clone's contents.
        _cscProject.RecogProfiles.Copy(_mpsRecogProfiles)
    End Sub


    ' List of profiles
    Private Sub ProfileList_Setup()
        Dim sColNames As String
        ProfileList.Clear()
        ' Column 0 holds the name and the default-marker picture, column 1 the type text and
        ' column 2 the profile's display name.
        ProfileList.Columns = 3
        ProfileList.OpenEnded = True

        sColNames = ctlProfiles_lng.ListColName
        ProfileList.ColumnText(0) = sColNames
        ProfileList.ColumnWidth(0) = 225

        sColNames = ctlProfiles_lng.ListColType
        ProfileList.ColumnText(1) = sColNames
        sColNames = ctlProfiles_lng.ListColClass
        ProfileList.ColumnText(2) = sColNames

        ProfileList.ColHeaderAppearance = Galtarix.Memphis.TreeGrid.HeaderAppearanceConstants.mpsColHeaderFlat
        ProfileList.RowHeaderAppearance = Galtarix.Memphis.TreeGrid.RowHeaderAppearanceConstants.mpsRowHeaderNone

        ' Initial sort is by the type column; ProfileList_Update re-applies whatever column is
        ' stored here.
        _sortColumn = 1
    End Sub

    Private Sub InitControlsFromProject()
        UpdateButtonStates()
    End Sub

    ''' <summary>
    ''' Appends one row and returns its index. ItemData keeps the profile ID for later lookups. A
    ''' page profile is labelled as page, a zone profile with the OCR subtype as zone OCR, and any
    ''' other zone subtype as zone OMR.
    ''' </summary>
    Private Function ProfileList_Add(ByVal profile As IMpsRecogProfile) As Integer
        Dim nIndex As Integer
        nIndex = ProfileList.AddItem(profile.Name)
        ProfileList.ItemData(nIndex) = profile.ID
        If (profile.Type = MpsRecogType.mpsRecogTypePage) Then
            ProfileList.CellText(nIndex, 1) = ctlProfiles_lng.ProfileTypePage
        Else
            Select Case profile.Subtype
                Case MpsRecogSubtype.mpsRecogSubtypeOcr
                    ProfileList.CellText(nIndex, 1) = ctlProfiles_lng.ProfileTypeZoneOCR
                Case Else
                    ProfileList.CellText(nIndex, 1) = ctlProfiles_lng.ProfileTypeZoneOMR
            End Select
        End If
        ProfileList.CellText(nIndex, 2) = profile.Displayname
        Return nIndex
    End Function

    Private _imgDefault2 As Object
    ''' <summary>
    ''' Converted to an OLE picture on first use and cached, since the grid takes pictures as
    ''' IDispatch objects through CellPictureIDispatch.
    ''' </summary>
    Private ReadOnly Property IconDefault2() As Object
        Get
            If _imgDefault2 Is Nothing Then
                _imgDefault2 = OLECvt.ToOLE_IPictureDisp(picDefault2.Image)
            End If
            Return _imgDefault2
        End Get
    End Property

    Private _imgEmpty As Object
    Private ReadOnly Property IconEmpty() As Object
        Get
            If _imgEmpty Is Nothing Then
                _imgEmpty = OLECvt.ToOLE_IPictureDisp(picEmpty.Image)
            End If
            Return _imgEmpty
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds all rows from the clone and chooses the selection. A given id wins; otherwise
    ''' lastIndex is clamped to the last row; otherwise row 0 is used. For example, removing row 4
    ''' of 5 passes lastIndex 4, which is above the new last index 3, so row 3 is selected.
    ''' </summary>
    Private Sub ProfileList_Update(Optional ByVal id As Integer = -1, Optional ByVal lastIndex As Integer = -1)
        ' list of availabe profiles
        Dim index As Integer
        Dim i As Integer

        ProfileList.Clear()

        For i = 0 To _mpsRecogProfiles.Count - 1
            index = ProfileList_Add(_mpsRecogProfiles.Item(i))

            ' A profile gets the default marker if it is the default for any of the three roles:
            ' page, zone OCR or zone OMR.
            If ((_mpsRecogProfiles.Item(i).ID = _mpsRecogProfiles.DefaultProfileIdPr) Or _
                (_mpsRecogProfiles.Item(i).ID = _mpsRecogProfiles.DefaultProfileIdZrOcr) Or _
                (_mpsRecogProfiles.Item(i).ID = _mpsRecogProfiles.DefaultProfileIdZrOmr)) Then
                SetCellPictureIDispatch(ProfileList, 0, index, IconDefault2)
            Else
                SetCellPictureIDispatch(ProfileList, 0, index, IconEmpty)
            End If

        Next i
        ' Rows are added in collection order, so they are sorted again after each rebuild to keep
        ' the user's chosen column order.
        ProfileList.SortDependents(-1, CShort(_sortColumn), Galtarix.Memphis.TreeGrid.SortTypeConstants.mpsSortNone)

        ' The id is searched in ItemData rather than used as a position, because sorting has moved
        ' the rows.
        If id <> -1 Then
            For i = 0 To ProfileList.ListCount - 1
                If ProfileList.ItemData(i) = id Then
                    ProfileList.ListIndex = i
                    ProfileList.Selected(i) = True
                    Exit For
                End If
            Next
        ElseIf lastIndex <> -1 Then
            If ProfileList.ListCount > 0 Then
                If lastIndex > ProfileList.ListCount - 1 Then
                    ProfileList.ListIndex = ProfileList.ListCount - 1
                    ProfileList.Selected(ProfileList.ListCount - 1) = True
                Else
                    ProfileList.ListIndex = lastIndex
                    ProfileList.Selected(lastIndex) = True
                End If
            End If
        Else
            ' ensure that one is selected
            If ProfileList.ListCount > 0 Then
                ProfileList.ListIndex = 0
                ProfileList.Selected(0) = True
            End If
        End If

    End Sub

    Private Sub ProfileList_KeyDownEvent(ByVal sender As System.Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_KeyDownEvent) Handles ProfileList.KeyDownEvent
        ' The button states are checked for the neighbouring row the key moves towards.
        If (e.keyCode = Keys.Enter) Then
            ' Enter opens the properties without alwaysUpdate, so the grid refreshes only if the
            ' dialog reports a modification.
            DoProperties(ProfileList.ItemData(ProfileList.ListIndex), False)
        End If

        ' The ListIndex bounds guard keeps the neighbour index inside the list at the top and
        ' bottom rows.
        If (e.keyCode = Keys.Up Or e.keyCode = Keys.PageUp) AndAlso ProfileList.ListIndex > 0 Then
            CheckReadOnlyProfileStatus(ProfileList.ItemData(ProfileList.ListIndex - 1))
        End If

        If (e.keyCode = Keys.Down Or e.keyCode = Keys.PageDown) AndAlso ProfileList.ListIndex < ProfileList.ListCount - 1 Then
            CheckReadOnlyProfileStatus(ProfileList.ItemData(ProfileList.ListIndex + 1))
        End If
    End Sub

    ''' <summary>
    ''' Creates a page profile of the default class with the default name and the next id, and
    ''' appends it before the dialog opens. If the user does not confirm, the profile is removed
    ''' again. With an empty registry nothing is created and no dialog opens.
    ''' </summary>
    Private Sub btnAddPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddPage.Click
        Dim profile As IMpsRecogProfile = Nothing

        If _pageRecogProfileRegistry.Count > 0 Then
            profile = _pageRecogProfileRegistry.CreatePageRecogProfileByClassname(DEFAULT_RECOG_PAGE)
            profile.Name = ctlProfiles_lng.ProfileName
            _mpsRecogProfiles.GetUniqueName(profile.Name)
            profile.ID = _mpsRecogProfiles.GetNextId(True)
            _mpsRecogProfiles.Append(profile)
        End If

        ' alwaysUpdate is True because the appended profile is not in the grid yet. An OK without
        ' changes must still rebuild the list and raise SettingsChanged.
        If profile IsNot Nothing AndAlso DoProperties(profile.ID, True) <> DialogResult.OK Then
            _mpsRecogProfiles.RemoveById(profile.ID)
        End If
    End Sub

    ''' <summary>
    ''' Default profiles are refused. After a Yes confirmation, one of three paths runs depending on
    ''' whether the profile is new this session and whether it has an existing fallback profile.
    ''' </summary>
    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Dim index As Integer = ProfileList.ListIndex
        If index < 0 Then
            Return
        End If

        Dim profileId As Integer = ProfileList.ItemData(index)
        Dim profile As IMpsRecogProfile = _mpsRecogProfiles.ItemById(profileId)
        Dim profileName As String = profile.Name

        If ((_mpsRecogProfiles.DefaultProfileIdPr = profile.ID) Or (_mpsRecogProfiles.DefaultProfileIdZrOcr = profile.ID) Or (_mpsRecogProfiles.DefaultProfileIdZrOmr = profile.ID)) Then
            MessageBox.Show(String.Format(ctlProfiles_lng.CannotDeleteDefaultProfile, profileName), MsgBoxTitle, MessageBoxButtons.OK)
            Return
        End If

        ' Both No and Cancel abort; only Yes continues.
        If DialogResult.Yes <> MessageBox.Show(String.Format(ctlProfiles_lng.DeleteProfile, profileName), MsgBoxTitle, MessageBoxButtons.YesNoCancel) Then
            Return
        End If
        ' Profiles created this session are removed from the clone without the in-use check.
        If profileId >= _profilesNewMinId Then
            ' the user created profile
            _mpsRecogProfiles.RemoveById(profileId)
        Else
            ' already in  collection because application restart
            If Not String.IsNullOrEmpty(_mpsRecogProfiles.GetFallBackGuid(profile.ID)) AndAlso _mpsRecogProfiles.ItemExistsByGuid(_mpsRecogProfiles.GetFallBackGuid(profile.ID)) Then
                Dim strError As String
                ' The message is non-empty when the project refused the trial removal, or when
                ' other profiles use this one as a fallback.
                strError = CheckErrorInDeletion(profile.ID)
                If (Not String.IsNullOrEmpty(strError)) Then
                    If (DialogResult.Yes <> MessageBox.Show(String.Format(ctlProfiles_lng.DeleteAndReplaceWithFallBack, profileName), MsgBoxTitle, MessageBoxButtons.YesNoCancel)) Then
                        Return
                    End If
                    ' The project removal here passes True as its third argument, where the trial
                    ' removal in CheckErrorInDeletion passes False.
                    _cscProject.RecogProfilesRemoveItemById(profile.ID, False, True)
                    'Need to do because fallbackguid is checked in RemoveById method
                    Dim _oGuid As String = _mpsRecogProfiles.GetFallBackGuid(profile.ID)
                    Dim _id As Integer = _mpsRecogProfiles.ItemByGuid(_oGuid).ID
                    Dim _name As String = profile.Name
                    ' The fallback is merged into the deleted profile's place. If profile "A" with
                    ' id 3 names "B" with id 7 as fallback, both are removed and a clone of B is
                    ' appended, named "A" and keeping id 7 and B's GUID.
                    Dim _profile As IMpsRecogProfile = _mpsRecogProfiles.ItemByGuid(_oGuid).Clone()
                    _mpsRecogProfiles.RemoveById(profile.ID)
                    ' The fallback's id is found again through its GUID, after the deleted profile
                    ' has been removed first.
                    _mpsRecogProfiles.RemoveById(_mpsRecogProfiles.ItemByGuid(_oGuid).ID)
                    _profile.Name = _name
                    _profile.ID = _id
                    _profile.GUID = _oGuid
                    _mpsRecogProfiles.Append(_profile)
                Else
                    _mpsRecogProfiles.RemoveById(profile.ID)
                End If

            Else
                ' Without a usable fallback, any in-use or fallback message is shown and nothing
                ' is removed.
                Dim strError As String
                strError = CheckErrorInDeletion(profile.ID)
                If String.IsNullOrEmpty(strError) Then
                    _mpsRecogProfiles.RemoveById(profile.ID)
                Else
                    MsgBox(strError, MsgBoxStyle.OkOnly, MsgBoxTitle)
                    Return
                End If
            End If

        End If

        RaiseEvent SettingsChanged()
        ' Keeps the old row position; ProfileList_Update clamps it if the removed row was last.
        ProfileList_Update(, index)
        UpdateButtonStates()

    End Sub

    ''' <summary>
    ''' Returns an empty string if the profile can be deleted, otherwise a message. Save runs first,
    ''' so the project receives the whole working copy even when the check passes. Then a trial
    ''' removal on the project reports whether the profile is in use.
    ''' </summary>
    Private Function CheckErrorInDeletion(ByVal profileId As Integer) As String
        Dim strError As String = String.Empty
        Save()
        Try
            _cscProject.RecogProfilesRemoveItemById(profileId, False, False)
        Catch e As Exception
            ' A refused removal yields the page or zone in-use text followed by the exception
            ' message, and the fallback scan is skipped.
            If _mpsRecogProfiles.ItemById(profileId).Type = MpsRecogType.mpsRecogTypePage Then
                strError = String.Format(ctlProfiles_lng.PageProfileInUse, _mpsRecogProfiles.ItemById(profileId).Name) + e.Message
            Else
                strError = String.Format(ctlProfiles_lng.ZoneProfileInUse, _mpsRecogProfiles.ItemById(profileId).Name) + e.Message
            End If
            Return strError
        End Try
        Dim i As Integer
        For i = 0 To _mpsRecogProfiles.Count - 1
            ' Collects every profile whose fallback GUID is this profile's GUID. If X is the
            ' fallback of P and Q, the message is formatted with X and P and then gets ", Q"
            ' appended.
            If (_mpsRecogProfiles.ItemById(profileId).GUID = _mpsRecogProfiles.GetFallBackGuid(_mpsRecogProfiles.Item(i).ID)) Then
                If strError.Length <= 0 Then
                    strError = String.Format(ctlProfiles_lng.ProfileUsedAsFallback, _mpsRecogProfiles.ItemById(profileId).Name, _mpsRecogProfiles.Item(i).Name)
                Else
                    strError = String.Concat(strError, ", ")
                    strError = String.Concat(strError, _mpsRecogProfiles.Item(i).Name)
                End If
            End If
        Next
        Return strError
    End Function

    ''' <summary>
    ''' A fresh profile of the same class is created only to obtain a new GUID. The copy is a clone
    ''' of the original carrying that GUID, so the two profiles do not share one.
    ''' </summary>
    Private Sub btnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopy.Click
        Dim index As Integer = ProfileList.ListIndex
        If index < 0 Then
            Return
        End If

        Dim profileId As Integer = ProfileList.ItemData(index)
        Dim origProfile As IMpsRecogProfile = _mpsRecogProfiles.ItemById(profileId)
        Dim profileClassname As String = origProfile.ClassName
        Dim profileName As String = String.Format(ctlProfiles_lng.CopyOf, origProfile.Name)

        Dim copyProfile As IMpsRecogProfile
        If origProfile.Type = MpsRecogType.mpsRecogTypePage Then
            copyProfile = _pageRecogProfileRegistry.CreatePageRecogProfileByClassname(profileClassname)
        Else
            copyProfile = _zoneRecogProfileRegistry.CreateZoneRecogProfileByClassname(profileClassname)
        End If

        Dim guid As String = copyProfile.GUID
        copyProfile = origProfile.Clone()
        copyProfile.GUID = guid

        ' CopyProfile receives the "copy of" name. The copy's ID is then used to open its
        ' properties and, if the user does not confirm, to remove it from the clone.
        _mpsRecogProfiles.CopyProfile(origProfile, copyProfile, profileName)

        If (DoProperties(copyProfile.ID, True) <> DialogResult.OK) Then
            _mpsRecogProfiles.RemoveById(copyProfile.ID)
        End If

    End Sub

    Private Sub btnRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRename.Click
        If ProfileList.ListIndex < 0 Then
            Return
        End If
        Try
            ' Starts in-place editing of the name cell; ProfileList_AfterEdit validates the
            ' result. Exceptions from the grid are swallowed.
            ProfileList.StartEdit(ProfileList.ListIndex, 0)
        Catch exc As Exception

        End Try
    End Sub

    Private Sub btnProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProperties.Click
        ' There is no ListIndex guard here; UpdateButtonStates disables this button when the list
        ' is empty.
        DoProperties(ProfileList.ItemData(ProfileList.ListIndex), False)
    End Sub

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        With OpenFileDialog
            .Title = ctlProfiles_lng.ImportTitle
            .Filter = ctlProfiles_lng.Filter
            .FileName = "*.rp"

            If .ShowDialog(Me) = DialogResult.Cancel Then
                Return
            End If
        End With

        Dim strFileName As String
        strFileName = OpenFileDialog.FileName

        Dim newProfileID As Integer
        ' Import returns the new profile's id, or -1, which is answered with the deprecated-engine
        ' warning and no grid change.
        newProfileID = _mpsRecogProfiles.Import(strFileName)

        If newProfileID = -1 Then
            MessageBox.Show(ctlProfiles_lng.DeprecateEngineImportWarningMessage,
                MsgBoxTitle,
                MessageBoxButtons.OK,
                MessageBoxIcon.Warning)
            Return
        End If

        RaiseEvent SettingsChanged()

        ' Selects the imported profile by its id.
        ProfileList_Update(newProfileID)

        UpdateButtonStates()

    End Sub

    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click

        If (ProfileList.ListIndex = -1) Then
            Return
        End If

        ' The save dialog prompts before overwriting and appends the .rp extension when the user
        ' omits it.
        With SaveFileDialog
            .Title = ctlProfiles_lng.ExportTitle
            .Filter = ctlProfiles_lng.Filter
            .FileName = "*.rp"
            .OverwritePrompt = True
            .DefaultExt = "rp"
            .AddExtension = True

            If .ShowDialog(Me) = DialogResult.Cancel Then
                Return
            End If
        End With

        Dim strFileName As String
        strFileName = SaveFileDialog.FileName

        Dim profileId As Integer = ProfileList.ItemData(ProfileList.ListIndex)
        ' Only the selected profile is written, identified by the ID in its row's ItemData.
        _mpsRecogProfiles.Export(strFileName, profileId)

    End Sub

    Private Sub ProfileList_ItemDblClick(ByVal sender As System.Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemDblClickEvent) Handles ProfileList.ItemDblClick
        Dim profileId As Integer = ProfileList.ItemData(ProfileList.ListIndex)
        ' Opens the properties without alwaysUpdate, so an unmodified OK leaves the grid as it is.
        DoProperties(profileId)
    End Sub

    ''' <summary>
    ''' A second click on the selected row starts a rename of its name cell, unless the profile's
    ''' class is in the read-only set.
    ''' </summary>
    Private Sub ProfileList_ItemClickAgain(ByVal sender As System.Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemClickAgainEvent) Handles ProfileList.ItemClickAgain
        Dim profileId As Integer = ProfileList.ItemData(ProfileList.ListIndex)
        Dim profile As IMpsRecogProfile = _mpsRecogProfiles.ItemById(profileId)

        ' start edit only on editable profiles
        If _readOnlyRecognizers.Contains(profile.ClassName) Then
            Return
        End If

        If e.index >= 0 And e.colNum = 0 Then
            ProfileList.StartEdit(e.index, e.colNum)
        End If

    End Sub

    ''' <summary>
    ''' Trims the entered name. An unchanged name does nothing, so "  Foo " over "Foo" is a no-op.
    ''' An empty name or a duplicate sets e.cancel and shows a message, and so does an exception
    ''' from the lookup or the name setter. A valid rename raises SettingsChanged and reselects the
    ''' same profile.
    ''' </summary>
    Private Sub ProfileList_AfterEdit(ByVal sender As System.Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_AfterEditEvent) Handles ProfileList.AfterEdit
        Dim profileId As Integer = ProfileList.ItemData(e.index)
        Dim _profile As IMpsRecogProfile = _mpsRecogProfiles.ItemById(profileId)
        Dim oldName As String = _profile.Name
        Dim newName As String = Trim(e.newString)

        If (oldName <> newName) Then

            If (Len(Trim(newName)) = 0) Then
                MessageBox.Show(ctlProfiles_lng.EmptyProfileName, MsgBoxTitle, MessageBoxButtons.OK)
                e.cancel = True
            Else
                Try
                    If (_mpsRecogProfiles.ItemExistsByName(newName)) Then
                        e.cancel = True
                        MessageBox.Show(String.Format(ctlProfiles_lng.ProfileExists, oldName), MsgBoxTitle, MessageBoxButtons.OK)
                    Else
                        _profile.Name = newName
                        RaiseEvent SettingsChanged()
                        ProfileList_Update(profileId)
                    End If
                Catch exc As Exception
                    e.cancel = True
                    MsgBox(exc.Message, MsgBoxStyle.OkOnly, MsgBoxTitle)
                End Try

            End If
        End If
    End Sub

    ''' <summary>
    ''' Collects the class names of profiles whose IsEngineAvailable is False. The casts to
    ''' IMpsRecogProfiles give access to Count and Item.
    ''' </summary>
    Private Shared Function InitReadOnlyRecognizers(ByVal profiles As MpsRecogProfiles) As HashSet(Of String)
        Dim classNames As New HashSet(Of String)
        For i = 0 To CType(profiles, IMpsRecogProfiles).Count - 1
            Dim profile As IMpsRecogProfile = CType(profiles, IMpsRecogProfiles).Item(i)
            If Not profile.IsEngineAvailable Then
                classNames.Add(profile.ClassName)
            End If
        Next
        Return classNames
    End Function

    ''' <summary>
    ''' Opens the page or zone settings dialog on the profile itself, after cloning a backup. If the
    ''' dialog is not confirmed, the backup is copied back and Cancel is returned. An unmodified OK
    ''' without alwaysUpdate returns OK at once, without a refresh or SettingsChanged.
    ''' </summary>
    Private Function DoProperties(ByVal profileId As Integer, _
                                  Optional ByVal alwaysUpdate As Boolean = False) As DialogResult

        Dim profile As IMpsRecogProfile
        profile = _mpsRecogProfiles.ItemById(profileId)

        Dim backupProfile As IMpsRecogProfile = profile.Clone()

        Dim tmpProfile As IMpsRecogProfile

        If profile.Type = MpsRecogType.mpsRecogTypePage Then
            Using dialog = New PageRecogProfileSettingsDialogStarter()
                AddHandler dialog.ShowHelp, AddressOf OnShowHelp
                ' The page dialog also receives the registry size test and the OEM product name.
                dialog.Init(_pageRecogProfileRegistry, profile, _pageRecogProfileRegistry.Count = 1, _mpsRecogProfiles, _iOem.ProductName)
                If (dialog.ShowDialog(Me) <> DialogResult.OK) Then ' pressing cancel
                    profile.Copy(backupProfile)
                    Return DialogResult.Cancel
                Else
                    If Not dialog.Modified And Not alwaysUpdate Then
                        Return DialogResult.OK
                    End If
                    tmpProfile = dialog.Profile
                End If
                ' The early returns above still leave through Using, which disposes the dialog.
                RemoveHandler dialog.ShowHelp, AddressOf OnShowHelp
            End Using
        Else
            Using dialog = New ZoneRecogProfileSettingsDialogStarter()
                AddHandler dialog.ShowHelp, AddressOf OnShowHelp

                ' The default zone OCR and zone OMR profiles cannot change their recognizer class
                ' in the dialog.
                Dim mayChangeRecognizerClass As Boolean = Not (profile.ID = _mpsRecogProfiles.DefaultProfileIdZrOcr _
                                                               Or profile.ID = _mpsRecogProfiles.DefaultProfileIdZrOmr)

                dialog.Init(_zoneRecogProfileRegistry, profile, mayChangeRecognizerClass, True, False, _mpsRecogProfiles)
                If (dialog.ShowDialog(Me) <> DialogResult.OK) Then ' pressing cancel
                    profile.Copy(backupProfile)
                    Return DialogResult.Cancel
                Else
                    If Not dialog.Modified And Not alwaysUpdate Then
                        Return DialogResult.OK
                    End If
                    tmpProfile = dialog.Profile
                End If
                RemoveHandler dialog.ShowHelp, AddressOf OnShowHelp
            End Using
        End If

        ' A changed class means the dialog produced a different profile object. The old entry,
        ' found by the backup's id, is removed and the new one appended. The backup is compared
        ' because the profile itself may have been edited in place.
        If tmpProfile.ClassName <> backupProfile.ClassName Then
            _mpsRecogProfiles.RemoveById(backupProfile.ID)
            _mpsRecogProfiles.Append(tmpProfile)
        End If
        RaiseEvent SettingsChanged()
        ProfileList_Update(profile.ID)
        UpdateButtonStates()
        Return DialogResult.OK

    End Function

    Private Sub OnShowHelp(ByVal sender As Object, ByVal args As ShowHelpEventArgs)
        RaiseEvent ShowHelp(args.TopicId)
    End Sub

    ''' <summary>
    ''' An empty list disables the six profile-dependent buttons. The paragraph and OCR-error
    ''' buttons are only ever enabled here, never disabled.
    ''' </summary>
    Private Sub UpdateButtonStates()
        If ProfileList.ListCount > 0 Then
            btnRemove.Enabled = True
            btnRename.Enabled = True
            btnCopy.Enabled = True
            btnSetDefault.Enabled = True
            btnProperties.Enabled = True
            btnExport.Enabled = True
            btnParagraphsDetectionParams.Enabled = True
            btnOCRErrors.Enabled = True
        Else
            btnRemove.Enabled = False
            btnRename.Enabled = False
            btnCopy.Enabled = False
            btnSetDefault.Enabled = False
            btnProperties.Enabled = False
            btnExport.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Makes the selected profile the default for its role: page, zone OCR or zone OMR. If setting
    ''' the zone OCR default throws, its message is shown and nothing else changes.
    ''' </summary>
    Private Sub btnSetDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetDefault.Click
        Dim index As Integer = ProfileList.ListIndex
        If index < 0 Then
            Return
        End If

        Dim profileId As Integer = ProfileList.ItemData(index)
        Dim profile As IMpsRecogProfile = _mpsRecogProfiles.ItemById(profileId)

        If profile.Type = MpsRecogType.mpsRecogTypePage Then
            _mpsRecogProfiles.DefaultProfileIdPr = profile.ID
        Else
            If (profile.Subtype = MpsRecogSubtype.mpsRecogSubtypeOcr) Then
                Try
                    _mpsRecogProfiles.DefaultProfileIdZrOcr = profile.ID
                Catch ex As Exception
                    MessageBox.Show(ex.Message, MsgBoxTitle, MessageBoxButtons.OK)
                    Return
                End Try
            Else
                _mpsRecogProfiles.DefaultProfileIdZrOmr = profile.ID
            End If
        End If

        RaiseEvent SettingsChanged()

        ' Rebuilds the grid so the default marker moves to the new default, keeping the profile
        ' selected.
        ProfileList_Update(profileId)

    End Sub

    ''' <summary>
    ''' Works like btnAddPage_Click, but for a zone profile of the default OCR class.
    ''' </summary>
    Private Sub btnAddZone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddZone.Click
        Dim profile As IMpsRecogProfile = Nothing

        If _zoneRecogProfileRegistry.Count > 0 Then
            profile = _zoneRecogProfileRegistry.CreateZoneRecogProfileByClassname(DEFAULT_RECOG_ZONE_OCR)
            profile.Name = ctlProfiles_lng.ProfileName
            _mpsRecogProfiles.GetUniqueName(profile.Name)
            profile.ID = _mpsRecogProfiles.GetNextId(True)
            _mpsRecogProfiles.Append(profile)
        End If

        If profile IsNot Nothing AndAlso DoProperties(profile.ID, True) <> DialogResult.OK Then
            _mpsRecogProfiles.RemoveById(profile.ID)
        End If

    End Sub

    Private Sub ProfileList_ItemClick(ByVal sender As System.Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemClickEvent) Handles ProfileList.ItemClick
        ' The profile ID is read before any header sort so the same profile can be reselected
        ' after the rows move.
        Dim profileId As Integer = ProfileList.ItemData(ProfileList.ListIndex)
        CheckReadOnlyProfileStatus(profileId)
        ' A header click stores the column so later rebuilds keep that order, then sorts and
        ' restores the selection.
        If e.areaType = Galtarix.Memphis.TreeGrid.AreaTypeConstants.mpsHeaderArea Then
            _sortColumn = e.colNum
            ProfileList.SortDependents(-1, e.colNum, Galtarix.Memphis.TreeGrid.SortTypeConstants.mpsSortNone)

            Dim i As Integer
            For i = 0 To ProfileList.ListCount - 1
                If ProfileList.ItemData(i) = profileId Then
                    ProfileList.ListIndex = i
                    ProfileList.Selected(i) = True
                    Exit For
                End If
            Next
        End If
    End Sub

    Private Sub btnOCRErrors_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOCRErrors.Click
        Using dlgOCR = New dlgOCRErrors()
            ' These dialogs receive the project rather than the working clone. SettingsChanged is
            ' raised only when Start returns True.
            Dim result = dlgOCR.Start(Me, _cscProject)
            dlgOCR.Dispose()
            If result Then
                RaiseEvent SettingsChanged()
            End If
        End Using
    End Sub

    Private Sub btnParagraphsDetectionParams_Click(sender As Object, e As EventArgs) Handles btnParagraphsDetectionParams.Click
        Using dlgParagraphs = New dlgParagraphsDetectionParams()
            Dim result = dlgParagraphs.Start(Me, _cscProject)
            dlgParagraphs.Dispose()
            If result Then
                RaiseEvent SettingsChanged()
            End If
        End Using
    End Sub

    ''' <summary>
    ''' A profile of a read-only class disables copy, rename and set-default. Any other profile
    ''' restores the states from UpdateButtonStates, which depend only on the row count.
    ''' </summary>
    Private Sub CheckReadOnlyProfileStatus(ByVal profileId As Integer)
        Dim profile As IMpsRecogProfile = _mpsRecogProfiles.ItemById(profileId)
        If _readOnlyRecognizers.Contains(profile.ClassName) Then
            btnCopy.Enabled = False
            btnRename.Enabled = False
            btnSetDefault.Enabled = False
        Else
            UpdateButtonStates()
        End If
    End Sub
    ''' <summary>
    ''' Sets a cell picture only when the column index is below the grid's column count; otherwise
    ''' it does nothing.
    ''' </summary>
    Private Sub SetCellPictureIDispatch(ByVal tree As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid, ByVal nColumn As Integer, ByVal index As Integer, ByVal oIcon As Object)
        If (nColumn < tree.Columns) Then
            If oIcon Is Nothing Then
                tree.CellPictureIDispatch(index, CShort(nColumn)) = Nothing
            Else
                tree.CellPictureIDispatch(index, CShort(nColumn)) = oIcon
            End If
        End If
    End Sub

End Class
