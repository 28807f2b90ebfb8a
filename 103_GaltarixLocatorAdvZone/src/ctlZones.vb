' Lists the zones of an advanced zone locator in a four-column tree grid and lets the user add,
' rename, copy as voting child, delete and configure them. The host supplies the project, class
' name, locator definition, owning dialog and zone viewer through write-only properties, then
' calls InitialUpdate. Grid row i is built from zone i in the locator's zone list, and handlers
' rely on that to map a clicked row back to its zone. Each change is applied directly to the zone
' objects, pushed to the owning dialog, and announced through the Modified event. A sample
' document for the class decides whether insert, settings and the zone wizard are allowed.
Imports Galtarix.Cascade.AdvZoneLoc
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Locator.ZoneWizard
Imports Galtarix.Locator.ZoneWizard.Profiling
Imports Galtarix.Locator.ZoneWizard.Interfaces
Imports Galtarix.Locator.AdvZone.Converter
Imports Galtarix.Shared


Public Class ctlZones
    Implements ILocZoneControl

#Region "Constants"

    ''' <summary>
    ''' Number of pages offered in the page combo when no sample document is loaded.
    ''' </summary>
    Private Const CONST_DEF_PAGES As Integer = 10
    ''' <summary>
    ''' Separates entries in the strings passed to the grid's combo editor and used to build them.
    ''' </summary>
    Private Const COMBO_DELIMITER As String = "|"
    'Lowest number of sample images for startup of the Zone Wizard
    Private Const MIN_SAMPLES_COUNT_FOR_WIZARD As Integer = 5
#End Region


#Region "Private member attributes"

    ''' <summary>
    ''' Maps each page combo entry to its zero-based page number, with "Last" mapped to -1. It is
    ''' rebuilt whenever the page combo opens and read back in TreeGrid_PostEdit.
    ''' </summary>
    Private ReadOnly _hashComboPage As New Dictionary(Of String, Integer)
    ''' <summary>
    ''' Maps each profile combo entry to the profile id stored on the zone. It is rebuilt whenever
    ''' the profile combo opens and read back in TreeGrid_PostEdit.
    ''' </summary>
    Private ReadOnly _hashComboProfile As New Dictionary(Of String, Integer)
    Private _cscProject As CscProject
    Private _className As String
    Private _locatorDef As CscLocatorDef
    Private _advZoneLoc As CscAdvZoneLocator
    Private _mpsRecogProfiles As Galtarix.Memphis.Forms.MpsRecogProfiles
    ''' <summary>
    ''' Sample document for the current class, reloaded by CheckForSample. Nothing means no sample
    ''' exists, which blocks inserting zones and the wizard.
    ''' </summary>
    Private _xDoc As CscXDocument
    Private _dlgLocZone As dlgLocZone
    Private _zoneViewer As frmZoneView
    ''' <summary>
    ''' Reused for every wizard run; ZonesCreated tells afterwards whether the grid must be rebuilt.
    ''' </summary>
    Private ReadOnly _advZoneCreator As New AdvancedZoneCreator()

#End Region


#Region "Construction, destruction, and initialization"

    ''' <summary>
    ''' Transparency is enabled as a control style before BackColor is set, because WinForms rejects
    ''' a transparent BackColor unless SupportsTransparentBackColor is on.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        SetStyle(ControlStyles.UserPaint Or _
                 ControlStyles.SupportsTransparentBackColor, _
                 True)
        BackColor = Color.Transparent
    End Sub

#End Region


#Region "ILocZoneControl implementation"

    Public Event Modified As ILocZoneControl.ModifiedEventHandler Implements ILocZoneControl.Modified

    ''' <summary>
    ''' Sets the columns before filling rows. LocatorDef must already be set, because the grid reads
    ''' every zone of the locator, and Project and DlgLocZone are needed as soon as any zone exists.
    ''' </summary>
    Public Sub InitialUpdate() Implements Galtarix.Locator.AdvZone.ILocZoneControl.InitialUpdate
        CheckForSample()
        TreeGridInit()

        UpdateControls()
        TreeGridUpdateAll()
    End Sub

    ''' <summary>
    ''' Enables buttons by selection count: with none only Insert, with one every button, with
    ''' several Delete, Insert and Settings. Rename and Copy as Child need exactly one zone.
    ''' </summary>
    Public Sub UpdateControls() Implements Galtarix.Locator.AdvZone.ILocZoneControl.UpdateControls
        If TreeGrid.SelCount = 0 Then
            btnDelete.Enabled = False
            btnInsert.Enabled = True

            btnRename.Enabled = False

            btnSettings.Enabled = False
            btnCopyAsChild.Enabled = False
        ElseIf TreeGrid.SelCount = 1 Then
            btnDelete.Enabled = True
            btnInsert.Enabled = True

            btnRename.Enabled = True

            btnSettings.Enabled = True
            btnCopyAsChild.Enabled = True
        ElseIf TreeGrid.SelCount > 1 Then
            btnDelete.Enabled = True
            btnInsert.Enabled = True

            btnRename.Enabled = False

            btnSettings.Enabled = True
            btnCopyAsChild.Enabled = False
        End If

        ' Loads the sample on first use so the protection check below can run.
        If _xDoc Is Nothing Then
            CheckForSample()
        End If

        If _xDoc IsNot Nothing Then
            ' A protected sample overrides the selection rules and turns off insert, settings and
            ' the wizard, whatever is selected.
            If _xDoc.IsProtected Then
                btnInsert.Enabled = False
                btnSettings.Enabled = False
                ShowWizardButton.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Refreshes buttons and rows only when the control becomes active; deactivation leaves
    ''' everything as it is.
    ''' </summary>
    Public Sub Activate(ByVal activate As Boolean) Implements Galtarix.Locator.AdvZone.ILocZoneControl.Activate
        If activate Then
            UpdateControls()
            TreeGridUpdateAll()
        End If
    End Sub

    ''' <summary>
    ''' Does nothing; every edit in this control is written to the zone objects when it happens.
    ''' </summary>
    Public Sub Save() Implements ILocZoneControl.Save
    End Sub

    ''' <summary>
    ''' The locator method of the definition is cast to the advanced zone locator, whose zone list
    ''' feeds every grid operation.
    ''' </summary>
    Public WriteOnly Property LocatorDef() As CscLocatorDef
        Set(ByVal value As CscLocatorDef)
            _locatorDef = value
            _advZoneLoc = CType(_locatorDef.LocatorMethod, CscAdvZoneLocator)
        End Set
    End Property

    ''' <summary>
    ''' Keeps the project's recognition profiles as the forms profile collection, which is used to
    ''' name profiles in column 2 and to fill the profile combo.
    ''' </summary>
    Public WriteOnly Property Project() As CscProject
        Set(ByVal value As CscProject)
            _cscProject = value
            _mpsRecogProfiles = DirectCast(_cscProject.RecogProfiles, Galtarix.Memphis.Forms.MpsRecogProfiles)
        End Set
    End Property

    Public WriteOnly Property ClassName() As String
        Set(ByVal value As String)
            _className = value
        End Set
    End Property

    Public WriteOnly Property DlgLocZone() As dlgLocZone
        Set(ByVal value As dlgLocZone)
            _dlgLocZone = value
        End Set
    End Property

    Public WriteOnly Property ZoneViewer() As frmZoneView
        Set(ByVal value As frmZoneView)
            _zoneViewer = value
        End Set
    End Property

    Public Event ShowHelp(ByVal topicId As Integer)

#End Region


#Region "Private methods"

    ''' <summary>
    ''' Creates a standalone 50 by 50 zone at the top left of the page shown in the viewer, using
    ''' the default OCR placeholder profile. It gives the zone a unique name and next id, registers
    ''' its subfield mapping, and selects its row.
    ''' </summary>
    Private Sub AddZone()
        Dim name As String = UniqueNameCreator.GetUniqueZoneName(_advZoneLoc, ZoneType.Custom)
        Dim subfieldName As String = UniqueNameCreator.GetUniqueSubfieldName(_advZoneLoc, name)

        Dim newAdvZone As CscAdvZoneLocZone = New CscAdvZoneLocZoneClass()

        newAdvZone.Id = CType(_advZoneLoc.Zones, ICscAdvZoneLocZones).GetNextId()
        newAdvZone.Name = name
        newAdvZone.RecogProfileId = RecogProfilesConst.RECOG_PROFILE_ID_USE_ZRVR_OCR
        newAdvZone.PageNr = _zoneViewer.CurrentDisplayPage
        newAdvZone.Left = 0.0
        newAdvZone.Top = 0.0
        newAdvZone.Width = 50.0
        newAdvZone.Height = 50.0

        CType(_advZoneLoc.Zones, ICscAdvZoneLocZones).Append(newAdvZone)
        AdvancedZoneCreator.UpdateMapping(_advZoneLoc, newAdvZone, subfieldName)

        UpdateControls()
        TreeGridUpdateAll()

        ' Selects the last row, Count - 1. With three zones after the append, row 2 is
        ' highlighted.
        Dim treeGridIndex = CType(_advZoneLoc.Zones, ICscAdvZoneLocZones).Count - 1
        TreeGrid.ListIndex = treeGridIndex
        TreeGrid.Selected(treeGridIndex) = True

        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' Adds a voting copy of a zone, always hanging it under the top of the voting pair. A
    ''' standalone zone, with ParentId -1, first becomes a parent by taking its own Id as ParentId.
    ''' A child is replaced by its parent, and the copy is dropped if that parent no longer exists.
    ''' Example: zone Id 4 with ParentId -1 gets ParentId 4, and the copy gets the next id with
    ''' ParentId 4.
    ''' </summary>
    Private Sub CopyZoneAsChild(ByVal treeGridIndex As Integer)
        If treeGridIndex >= 0 Then
            Dim newAdvZone As CscAdvZoneLocZone = TreeGrid.ItemDataTag(treeGridIndex)
            If newAdvZone IsNot Nothing Then
                If newAdvZone.ParentId = -1 Then
                    newAdvZone.ParentId = newAdvZone.Id
                ElseIf newAdvZone.ParentId <> newAdvZone.Id Then
                    If CType(_advZoneLoc.Zones, ICscAdvZoneLocZones).ItemExistsById(newAdvZone.ParentId) Then
                        newAdvZone = CType(_advZoneLoc.Zones, ICscAdvZoneLocZones).ItemById(newAdvZone.ParentId)
                    Else
                        Return
                    End If
                End If

                Dim name As String = UniqueNameCreator.GetUniqueZoneNameForVotingCopy(_advZoneLoc, newAdvZone.Name)
                Dim subfieldName As String = UniqueNameCreator.GetUniqueSubfieldName(_advZoneLoc, name)

                ' The child gets only a name, id, profile and parent link. No page or geometry is
                ' set here, and the grid shows "-" for a child's page.
                Dim advZone As CscAdvZoneLocZone = New CscAdvZoneLocZoneClass
                advZone.Id = CType(_advZoneLoc.Zones, ICscAdvZoneLocZones).GetNextId()
                advZone.Name = name
                advZone.RecogProfileId = newAdvZone.RecogProfileId
                advZone.ParentId = newAdvZone.Id

                CType(_advZoneLoc.Zones, ICscAdvZoneLocZones).Append(advZone)
                AdvancedZoneCreator.UpdateMapping(_advZoneLoc, advZone, subfieldName)

                UpdateControls()
                TreeGridUpdateAll()

                treeGridIndex = CType(_advZoneLoc.Zones, ICscAdvZoneLocZones).Count - 1
                TreeGrid.ListIndex = treeGridIndex
                TreeGrid.Selected(treeGridIndex) = True

                RaiseEvent Modified()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the settings dialog for the selected zones unless the sample is protected. With
    ''' several rows selected it gathers zones by row index, relying on rows matching zone order.
    ''' With one it takes the current row and remembers the old name so the subfield can be renamed
    ''' afterwards.
    ''' </summary>
    Private Sub DoSettings()
        If Not (_xDoc IsNot Nothing AndAlso _xDoc.IsProtected) Then
            Dim aZoneList As New List(Of CscAdvZoneLocZone)
            Dim myName As String = ""
            Dim myPages As List(Of Integer)
            Dim zone As CscAdvZoneLocZone

            If TreeGrid.SelCount > 1 Then
                For i As Integer = 0 To TreeGrid.ListCount - 1
                    If TreeGrid.Selected(i) Then
                        zone = CType(_advZoneLoc.Zones, ICscAdvZoneLocZones).Item(i)
                        aZoneList.Add(zone)
                    End If
                Next i
            Else
                aZoneList.Add(CType(_advZoneLoc.Zones, ICscAdvZoneLocZones).Item(CInt(TreeGrid.ListIndex)))
                myName = aZoneList.Item(0).Name
            End If

            ' Reloads the sample so the dialog gets the current document.
            CheckForSample()
            ' Holds the first zone's page before the dialog. If the dialog moves it, the new page
            ' is added, so group members on both the old and the new page get updated.
            myPages = New List(Of Integer)(New Integer() {aZoneList.Item(0).PageNr})

            Dim settingsDialog As New dlgZoneSettings
            settingsDialog.Init(aZoneList, _advZoneLoc, _xDoc, _cscProject, _dlgLocZone, False)
            AddHandler settingsDialog.ShowHelp, AddressOf OnShowHelp
            settingsDialog.ShowDialog(Me)

            If settingsDialog.Modified Then
                If myPages.Item(0) <> aZoneList.Item(0).PageNr Then
                    myPages.Add(aZoneList.Item(0).PageNr)
                End If
                ' Subfield renaming follows only a single-zone edit; myName stays empty when
                ' several zones were edited.
                If aZoneList.Count = 1 Then
                    _dlgLocZone.AdjustSubfieldName(aZoneList.Item(0), myName)
                End If
                _dlgLocZone.UpdateGroupZoneMembersForPages(myPages)
                _dlgLocZone.UpdateZones(False, True)
                RaiseEvent Modified()
            End If
            ' The help handler is detached before disposal so the dialog's event no longer refers
            ' to this control.
            aZoneList.Clear()
            RemoveHandler settingsDialog.ShowHelp, AddressOf OnShowHelp
            settingsDialog.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Forwards help requests from the settings dialog to whoever hosts this control.
    ''' </summary>
    Private Sub OnShowHelp(ByVal topicId As Integer)
        RaiseEvent ShowHelp(topicId)
    End Sub

    ''' <summary>
    ''' Reloads the first sample document of the current class. The wizard button is enabled only
    ''' when a sample exists and is not protected; without a project, _xDoc stays Nothing.
    ''' </summary>
    Private Sub CheckForSample()
        _xDoc = Nothing

        If _cscProject IsNot Nothing Then
            _xDoc = _cscProject.GetSampleDoc(_className, 0)
        End If

        ShowWizardButton.Enabled = _xDoc IsNot Nothing
        If _xDoc IsNot Nothing AndAlso _xDoc.IsProtected Then
            ShowWizardButton.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Sets up four columns for name, page, profile and type. Name and profile get extra width
    ''' beyond their optimal size, and the horizontal extent is the sum of all four widths so the
    ''' grid can scroll sideways.
    ''' </summary>
    Private Sub TreeGridInit()
        TreeGrid.Clear()

        TreeGrid.Columns = 4

        TreeGrid.ColumnText(0) = My.Resources.ctlZones_lng.TGridHeaderName
        TreeGrid.ColumnText(1) = My.Resources.ctlZones_lng.TGridHeaderPage
        TreeGrid.ColumnText(2) = My.Resources.ctlZones_lng.TGridHeaderProfile
        TreeGrid.ColumnText(3) = My.Resources.ctlZones_lng.TGridHeaderType

        TreeGrid.ColumnWidth(0) = TreeGrid.CalcOptimalColumnWidth(0) + 80
        TreeGrid.ColumnWidth(1) = TreeGrid.CalcOptimalColumnWidth(1)
        TreeGrid.ColumnWidth(2) = TreeGrid.CalcOptimalColumnWidth(2) + 100

        TreeGrid.RowHeaderAppearance = Galtarix.Memphis.TreeGrid.RowHeaderAppearanceConstants.mpsRowHeaderAppearanceNone
        TreeGrid.NoFocusStyle = Galtarix.Memphis.TreeGrid.NoFocusStyleConstants.mpsNoFocusStyleHighlightOnly
        TreeGrid.OpenEnded = True
        TreeGrid.MultiSelect = Galtarix.Memphis.TreeGrid.MultiSelectConstants.mpsMultiSelectOn

        Dim dTotalExtent As Integer = 0
        For i As Short = 0 To CShort(TreeGrid.Columns - 1)
            dTotalExtent = CInt(dTotalExtent + TreeGrid.ColumnWidth(i))
        Next i
        TreeGrid.HorizontalExtent = dTotalExtent
    End Sub

    ''' <summary>
    ''' Rebuilds every row from the zone list inside a bulk update, then restores the previous
    ''' selection clamped to the new row count. Example: old index 5 with 4 rows left selects row 3,
    ''' and -1 selects row 0. With no rows nothing is selected.
    ''' </summary>
    Private Sub TreeGridUpdateAll()
        TreeGrid.BulkUpdate = True

        Dim oldIndex = TreeGrid.ListIndex
        TreeGrid.Clear()

        For i As Integer = 0 To CType(_advZoneLoc.Zones, ICscAdvZoneLocZones).Count - 1
            TreeGridUpdate(i, True)
        Next i

        If TreeGrid.ListCount > 0 Then
            If oldIndex = -1 Then
                TreeGrid.ListIndex = 0
                TreeGrid.Selected(0) = True
            Else
                If oldIndex >= TreeGrid.ListCount Then
                    TreeGrid.ListIndex = TreeGrid.ListCount - 1
                    TreeGrid.Selected(TreeGrid.ListCount - 1) = True
                Else
                    TreeGrid.ListIndex = oldIndex
                    TreeGrid.Selected(oldIndex) = True
                End If
            End If
        End If

        TreeGrid.BulkUpdate = False
        UpdateControls()
    End Sub

    ''' <summary>
    ''' Fills one row from the zone at the same index. A new row is tagged with the zone object
    ''' itself, which delete and copy read back through ItemDataTag. Otherwise only the name cell of
    ''' the existing row is rewritten.
    ''' </summary>
    Private Sub TreeGridUpdate(ByVal zoneIndex As Integer, ByVal isNew As Boolean)
        Dim zone As CscAdvZoneLocZone = CType(_advZoneLoc.Zones, ICscAdvZoneLocZones).Item(zoneIndex)
        Dim treeGridIndex As Integer

        If isNew Then
            treeGridIndex = TreeGrid.AddItem(zone.Name)
            TreeGrid.ItemDataTag(treeGridIndex) = zone
        Else
            treeGridIndex = zoneIndex
            TreeGrid.CellText(treeGridIndex, 0) = zone.Name
        End If

        Dim pageString As String = ""

        ' Only standalone zones, with ParentId -1, and voting parents, whose ParentId is their own
        ' Id, own a page; children show "-".
        If (zone.ParentId = -1 Or zone.ParentId = zone.Id) Then
            pageString = _dlgLocZone.PageToStringGUI(zone.PageNr)
        Else
            pageString = "-"
        End If

        TreeGrid.CellText(treeGridIndex, 1) = pageString

        ' Group member zones show no profile. The placeholder ids are resolved to the current
        ' default OCR or OMR profile so the row shows which profile they stand for. Any real
        ' profile that happens to be a default is marked with that default's label.
        If AdvancedZoneConverter.IsMemberZone(zone) Then
            TreeGrid.CellText(treeGridIndex, 2) = "-"
        Else
            Dim prof As Galtarix.Memphis.FR.IMpsRecogProfile

            If zone.RecogProfileId = RecogProfilesConst.RECOG_PROFILE_ID_USE_ZRVR_OCR Then
                prof = _mpsRecogProfiles.ItemById(_mpsRecogProfiles.DefaultProfileIdZrOcr)
                TreeGrid.CellText(treeGridIndex, 2) = "<" & My.Resources.ctlZones_lng.DefaultOcr & "> (" & prof.Name & ")"
            ElseIf zone.RecogProfileId = RecogProfilesConst.RECOG_PROFILE_ID_USE_ZRVR_OMR Then
                prof = _mpsRecogProfiles.ItemById(_mpsRecogProfiles.DefaultProfileIdZrOmr)
                TreeGrid.CellText(treeGridIndex, 2) = "<" & My.Resources.ctlZones_lng.DefaultOmr & "> (" & prof.Name & ")"
            Else
                prof = _mpsRecogProfiles.ItemById(zone.RecogProfileId)
                If _mpsRecogProfiles.DefaultProfileIdZrOcr = prof.ID Then
                    TreeGrid.CellText(treeGridIndex, 2) = prof.Name & " (" & prof.Displayname & ") (" & My.Resources.ctlZones_lng.DefaultOcr & ")"
                ElseIf _mpsRecogProfiles.DefaultProfileIdZrOmr = prof.ID Then
                    TreeGrid.CellText(treeGridIndex, 2) = prof.Name & " (" & prof.Displayname & ") (" & My.Resources.ctlZones_lng.DefaultOmr & ")"
                Else
                    TreeGrid.CellText(treeGridIndex, 2) = prof.Name & " (" & prof.Displayname & ")"
                End If
            End If

            ' The profile id is also stored as row data, set only for rows that show a profile.
            TreeGrid.ItemData(treeGridIndex) = zone.RecogProfileId
        End If

        Dim isParent As Boolean = AdvancedZoneConverter.IsParentZone(zone)
        Dim isChild As Boolean = AdvancedZoneConverter.IsChildZone(zone)
        Dim isGroup As Boolean = AdvancedZoneConverter.IsGroupZone(zone)
        Dim isMember As Boolean = AdvancedZoneConverter.IsMemberZone(zone)
        Dim votingOrGroupString As String = String.Empty

        ' The labels are appended in turn, so a zone matching more than one role shows all of them
        ' together. Child and member labels look up the named parent or group by id.
        If isParent Then
            votingOrGroupString += My.Resources.ctlZones_lng.Voting
        End If
        If isChild Then
            votingOrGroupString += My.Resources.ctlZones_lng.VotingWith & " " & _
                CType(_advZoneLoc.Zones, ICscAdvZoneLocZones).ItemById(zone.ParentId).Name
        End If
        If isGroup Then
            votingOrGroupString += My.Resources.ctlZones_lng.Group
        End If
        If isMember Then
            votingOrGroupString += My.Resources.ctlZones_lng.MemberOf & " " & _
                CType(_advZoneLoc.Zones, ICscAdvZoneLocZones).ItemById(zone.GroupId).Name
        End If

        TreeGrid.CellText(treeGridIndex, 3) = votingOrGroupString

        ' Child and member rows get a gray page cell, marking that their page is not edited there.
        If isChild Or isMember Then
            TreeGrid.CellBackColor(treeGridIndex, 1) = Convert.ToUInt32(RGB(220, 220, 220))
        End If
    End Sub

    Private Sub TreeGrid_KeyUpEvent(ByVal sender As Object, _
                                    ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_KeyUpEvent) Handles TreeGrid.KeyUpEvent

        ' Delete removes every selected zone, not only the focused one.
        If e.keyCode = Keys.Delete And TreeGrid.ListIndex <> -1 Then
            DeleteSelectedZones()
        End If
    End Sub

    ''' <summary>
    ''' A second left click on a selected cell starts in-place editing. Column 0 opens a text edit.
    ''' Column 1 opens the page combo only for standalone or parent zones. Column 2 opens the
    ''' profile combo except for group members; other columns are not editable.
    ''' </summary>
    Private Sub TreeGrid_ItemClickAgain(ByVal sender As Object, _
                                        ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemClickAgainEvent) Handles TreeGrid.ItemClickAgain
        If e.button = Galtarix.Memphis.TreeGrid.ButtonConstants.mpsButtonLeft Then
            Select Case e.colNum
                Case 0
                    TreeGrid.StartEdit(e.index, e.colNum)
                Case 1
                    Dim zone As CscAdvZoneLocZone = CType(_advZoneLoc.Zones, ICscAdvZoneLocZones).Item(e.index)
                    If zone.ParentId = -1 Or zone.ParentId = zone.Id Then
                        Dim comboString As String = GetPageComboString()
                        TreeGrid.StartCombo(e.index, e.colNum, comboString, COMBO_DELIMITER)
                    End If
                Case 2
                    Dim zone As CscAdvZoneLocZone = CType(_advZoneLoc.Zones, ICscAdvZoneLocZones).Item(e.index)

                    If Not AdvancedZoneConverter.IsMemberZone(zone) Then
                        Dim comboString As String = GetRecogProfileComboString(zone)
                        TreeGrid.StartCombo(e.index, e.colNum, comboString, COMBO_DELIMITER)
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Builds "Last" followed by one entry per page, each ending with the delimiter, and refills
    ''' the page map. Example with a 3-page sample: "Last|1|2|3|" with Last to -1, "1" to 0, "2" to
    ''' 1 and "3" to 2.
    ''' </summary>
    Private Function GetPageComboString() As String
        _hashComboPage.Clear()

        Dim pageCount As Integer

        If _xDoc Is Nothing Then
            pageCount = CONST_DEF_PAGES
        Else
            pageCount = _xDoc.CDoc.Pages.Count
        End If

        Dim pageString As String = My.Resources.ctlZones_lng.Last
        _hashComboPage.Add(pageString, -1)
        Dim comboString As String = pageString & COMBO_DELIMITER

        For i As Integer = 0 To pageCount - 1
            pageString = (i + 1).ToString
            _hashComboPage.Add(pageString, i)
            comboString = comboString & pageString & COMBO_DELIMITER
        Next i

        Return comboString
    End Function

    ''' <summary>
    ''' Builds the sorted profile list for the combo and refills the profile map. A zone in a voting
    ''' pair, with any ParentId other than -1, is offered neither the default OMR entry nor profiles
    ''' whose subtype is not Fr. Only profiles of type Fr are ever listed.
    ''' </summary>
    Private Function GetRecogProfileComboString(ByVal advZone As CscAdvZoneLocZone) As String
        _hashComboProfile.Clear()

        ' The default OCR placeholder is always offered and sorted together with the real
        ' profiles.
        Dim profileString As String = "<" & My.Resources.ctlZones_lng.DefaultOcr & "> (" & _mpsRecogProfiles.ItemById(_mpsRecogProfiles.DefaultProfileIdZrOcr).Name & ")"
        _hashComboProfile.Add(profileString, RecogProfilesConst.RECOG_PROFILE_ID_USE_ZRVR_OCR)
        Dim sortedComboStrings As New List(Of String)
        sortedComboStrings.Add(profileString)
        Dim parentZone As Boolean = (advZone.ParentId <> -1)


        If Not parentZone Then
            profileString = "<" & My.Resources.ctlZones_lng.DefaultOmr & "> (" & _mpsRecogProfiles.ItemById(_mpsRecogProfiles.DefaultProfileIdZrOmr).Name & ")"
            _hashComboProfile.Add(profileString, RecogProfilesConst.RECOG_PROFILE_ID_USE_ZRVR_OMR)
            sortedComboStrings.Add(profileString)
        End If

        For i As Integer = 0 To _mpsRecogProfiles.Count - 1
            Dim profile As Galtarix.Memphis.FR.IMpsRecogProfile = _mpsRecogProfiles.Item(i)

            If (profile.Type = Galtarix.Memphis.FR.MpsRecogType.mpsRecogTypeFr) AndAlso ((profile.Subtype = Galtarix.Memphis.FR.MpsRecogSubtype.mpsRecogSubtypeFr) Or (Not parentZone)) Then
                If _mpsRecogProfiles.DefaultProfileIdZrOcr = profile.ID Then
                    profileString = profile.Name & " (" & profile.Displayname & ") (" & My.Resources.ctlZones_lng.DefaultOcr & ")"
                ElseIf _mpsRecogProfiles.DefaultProfileIdZrOmr = profile.ID Then
                    profileString = profile.Name & " (" & profile.Displayname & ") (" & My.Resources.ctlZones_lng.DefaultOmr & ")"
                Else
                    profileString = profile.Name & " (" & profile.Displayname & ")"
                End If

                ' Display strings are the map keys, so they must be unique; Dictionary.Add throws
                ' ArgumentException on a repeated string.
                _hashComboProfile.Add(profileString, profile.ID)
                sortedComboStrings.Add(profileString)
            End If
        Next i

        sortedComboStrings.Sort()

        Dim comboString As String = String.Empty

        ' Entries are joined with the delimiter between them and no trailing delimiter, unlike the
        ' page combo string.
        For sIndex As Integer = 0 To sortedComboStrings.Count - 1
            If sIndex > 0 Then
                comboString = String.Concat(comboString, COMBO_DELIMITER)
            End If
            comboString = String.Concat(comboString, sortedComboStrings(sIndex))
        Next

        Return comboString
    End Function

    ''' <summary>
    ''' Commits an accepted edit to the zone at the edited row. Combo text is turned back into a
    ''' page number or profile id through the maps filled when the combo opened. Any exception, such
    ''' as text missing from a map, is caught and discarded, leaving the zone unchanged.
    ''' </summary>
    Private Sub TreeGrid_PostEdit(ByVal sender As Object, _
                                  ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_PostEditEvent) Handles TreeGrid.PostEdit
        Dim subfieldName As String
        If e.accepted Then
            Try
                Dim zone As CscAdvZoneLocZone = CType(_advZoneLoc.Zones, ICscAdvZoneLocZones).Item(e.index)

                Select Case e.colNum
                    Case 0
                        ' A rename also renames the zone's subfield, using the old name taken
                        ' before the new one is set.
                        If TreeGrid.CellText(e.index, 0) <> zone.Name Then
                            subfieldName = zone.Name
                            zone.Name = TreeGrid.CellText(e.index, 0)
                            _dlgLocZone.AdjustSubfieldName(zone, subfieldName)
                            _dlgLocZone.UpdateZones(False, True)
                            RaiseEvent Modified()
                        End If
                    Case 1
                        Dim myPages As List(Of Integer)
                        ' A page change reports both the old and the new page so group members on
                        ' each are updated.
                        If _hashComboPage.Item(TreeGrid.CellText(e.index, 1)) <> zone.PageNr Then
                            myPages = New List(Of Integer)(New Integer() {zone.PageNr})
                            zone.PageNr = _hashComboPage.Item(TreeGrid.CellText(e.index, 1))
                            myPages.Add(zone.PageNr)
                            _dlgLocZone.UpdateGroupZoneMembersForPages(myPages)
                            _dlgLocZone.UpdateZones(False, True)
                            RaiseEvent Modified()
                        End If
                    Case 2
                        If _hashComboProfile.Item(TreeGrid.CellText(e.index, 2)) <> zone.RecogProfileId Then
                            zone.RecogProfileId = _hashComboProfile.Item(TreeGrid.CellText(e.index, 2))
                            RaiseEvent Modified()
                        End If
                End Select
            Catch
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Validates a new name before the grid accepts it: empty names, names with a dot and names
    ''' already used by another zone are rejected with a message. Re-entering the current name
    ''' passes without checks.
    ''' </summary>
    Private Sub TreeGrid_AfterEdit(ByVal sender As Object, _
                                   ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_AfterEditEvent) Handles TreeGrid.AfterEdit
        If e.colNum = 0 Then
            If e.newString Is Nothing OrElse e.newString.Length = 0 Then
                MessageBox.Show(My.Resources.ctlZones_lng.NameEmpty, AppTitle)
                e.cancel = True
            ElseIf CType(_advZoneLoc.Zones, ICscAdvZoneLocZones).Item(e.index).Name <> e.newString Then
                If e.newString.Contains(".") Then
                    MessageBox.Show(My.Resources.ctlZones_lng.NameNoDotAllowed, AppTitle)
                    e.cancel = True
                ElseIf CType(_advZoneLoc.Zones, ICscAdvZoneLocZones).ItemExistsByName(e.newString) Then
                    MessageBox.Show(String.Format(My.Resources.ctlZones_lng.NameExists, e.newString), AppTitle)
                    e.cancel = True
                End If
            End If
        End If
    End Sub

    Private Sub TreeGrid_ItemDblClick(ByVal sender As Object, _
                                      ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemDblClickEvent) Handles TreeGrid.ItemDblClick
        If e.button = Galtarix.Memphis.TreeGrid.ButtonConstants.mpsButtonLeft Then
            DoSettings()
        End If
    End Sub

    ''' <summary>
    ''' Zones can be inserted only when the class has a sample document; otherwise the user is
    ''' warned and nothing is added.
    ''' </summary>
    Private Sub btnInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInsert.Click
        CheckForSample()

        If _xDoc IsNot Nothing Then
            AddZone()
            _dlgLocZone.UpdateZones(False, True)
        Else
            MessageBox.Show(My.Resources.ctlZones_lng.NoSampleDocument, AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Collects the selected rows' zones from the bottom row upwards, using the zone object tagged
    ''' on each row. Several zones get one Yes/No/Cancel prompt whose answer is passed to the
    ''' controller before Cancel is checked. A single zone is confirmed by the owning dialog
    ''' instead, and the same controller then drives each deletion.
    ''' </summary>
    Private Sub DeleteSelectedZones()
        If TreeGrid.ListIndex = -1 Then
            Return
        End If

        Dim deleteList As New List(Of CscAdvZoneLocZone)
        For i As Integer = TreeGrid.ListCount - 1 To 0 Step -1
            If TreeGrid.Selected(i) Then
                Dim zone As CscAdvZoneLocZone = TreeGrid.ItemDataTag(i)
                deleteList.Add(zone)
            End If
        Next i

        If deleteList.Count = 0 Then
            Return
        End If

        Dim deleteZoneController = New DeleteZoneController()

        If deleteList.Count > 1 Then
            Dim result As DialogResult = MessageBox.Show( _
                            deleteZoneController.GetDeletionMessage(New List(Of CscAdvZoneLocAnchorZone), deleteList), _
                            AppTitle, _
                            MessageBoxButtons.YesNoCancel)

            deleteZoneController.UpdateDeleteSubFields(result)

            If (result = Windows.Forms.DialogResult.Cancel) Then
                Return
            End If
        Else
            If Not _dlgLocZone.AskForDeleteZone(deleteList(0), deleteZoneController) Then
                Return
            End If
        End If

        For i As Integer = 0 To deleteList.Count - 1
            Dim zone As CscAdvZoneLocZone = deleteList(i)

            _dlgLocZone.DeleteZone(zone, deleteZoneController)
        Next i

        _dlgLocZone.UpdateZones(False, True)
        UpdateControls()
        TreeGridUpdateAll()

        RaiseEvent Modified()
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        DeleteSelectedZones()
    End Sub

    Private Sub btnRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRename.Click
        RenameSelectedZone()
    End Sub

    Private Sub btnSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSettings.Click
        DoSettings()
    End Sub

    Private Sub btnRecogProfiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRecogProfiles.Click
        ' The viewer is detached while the recognition profiles dialog is open and reattached
        ' afterwards. The grid is rebuilt because profile names and defaults shown in column 2 may
        ' have changed.
        modInfo.pApplicationWindow.SetViewerControl(Nothing)
        modInfo.pApplicationWindow.ShowRecogProfilesDialog()
        modInfo.pApplicationWindow.SetViewerControl(_zoneViewer)
        TreeGridUpdateAll()
    End Sub

    ''' <summary>
    ''' Voting copies are made only for the focused row when it is selected and its profile has the
    ''' Fr subtype; other profiles only get a message.
    ''' </summary>
    Private Sub btnCopyAsChild_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btnCopyAsChild.Click
        If TreeGrid.ListIndex <> -1 Then
            If TreeGrid.Selected(TreeGrid.ListIndex) Then
                Dim zone As CscAdvZoneLocZone = TreeGrid.ItemDataTag(TreeGrid.ListIndex)

                If _dlgLocZone.GetRecogProfile(zone.RecogProfileId).Subtype = Galtarix.Memphis.FR.MpsRecogSubtype.mpsRecogSubtypeFr Then
                    CopyZoneAsChild(TreeGrid.ListIndex)
                    _dlgLocZone.UpdateZones(False, True)
                Else
                    MessageBox.Show(My.Resources.ctlZones_lng.VotingOnlyForOcr, AppTitle)
                End If
            End If
        End If
    End Sub

    Private Sub TreeGrid_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeGrid.SelectionChanged
        UpdateControls()
    End Sub

    ''' <summary>
    ''' Warns when there are few samples but still runs the wizard. Zones are created at the
    ''' resolution of the first page of the viewer's reference document and use the default OMR and
    ''' OCR placeholders. Grid, dialog and Modified are refreshed only if the wizard created zones.
    ''' </summary>
    Private Sub ShowWizardButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ShowWizardButton.Click
        WarnIfNotEnoughSampleImages()
        Dim firstPage As ICscCDocPage = _zoneViewer.ReferenceDocument.CDoc.Pages.ItemByIndex(0)

        Dim Xres As Integer = firstPage.XRes
        Dim Yres As Integer = firstPage.YRes

        _advZoneCreator.Init(_advZoneLoc, Xres, Yres, RecogProfilesConst.RECOG_PROFILE_ID_USE_ZRVR_OMR, RecogProfilesConst.RECOG_PROFILE_ID_USE_ZRVR_OCR)
        ZoneWizardStarter.Startup(WizardDataSource.Create(_cscProject, _className, _advZoneLoc.Zones), _advZoneCreator, _dlgLocZone.Handle, AddressOf _dlgLocZone.OnWebHelp)

        If _advZoneCreator.ZonesCreated Then
            UpdateControls()
            TreeGridUpdateAll()
            _dlgLocZone.UpdateZones(False, True)
            RaiseEvent Modified()
        End If
    End Sub

    ''' <summary>
    ''' The warning shows when the class has fewer than MIN_SAMPLES_COUNT_FOR_WIZARD samples; it is
    ''' informational and does not stop the wizard.
    ''' </summary>
    Private Sub WarnIfNotEnoughSampleImages()
        If _cscProject.GetSampleDocCount(_className) < MIN_SAMPLES_COUNT_FOR_WIZARD Then
            MessageBox.Show(My.Resources.ctlZones_lng.WarnAboutTooFewSamples, AppTitle, MessageBoxButtons.OK, _
                MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
        End If
    End Sub

    Private Sub TreeGrid_KeyDownEvent(ByVal sender As System.Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_KeyDownEvent) Handles TreeGrid.KeyDownEvent
        ' F2 renames only when the Rename button is enabled, which means exactly one row is
        ' selected. Ctrl+A selects every row.
        If e.keyCode = Keys.F2 And btnRename.Enabled Then
            RenameSelectedZone()
        ElseIf e.keyCode = Keys.A And Keyboard.CtrlKeyPressed Then
            For i As Integer = 0 To TreeGrid.ListCount - 1
                TreeGrid.Selected(i) = True
                UpdateControls()
            Next
        End If
    End Sub

    ''' <summary>
    ''' Reloads the sample each time the control becomes visible, since samples may have changed
    ''' while it was hidden.
    ''' </summary>
    Private Sub on_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If TypeOf sender Is Control Then
            If CType(sender, Control).Visible Then
                CheckForSample()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lets the owning dialog refresh buttons and rows after changing zones itself.
    ''' </summary>
    Public Sub UpdateZones()
        UpdateControls()
        TreeGridUpdateAll()
    End Sub

    ''' <summary>
    ''' Closes any edit in progress before starting a name edit on the focused row.
    ''' </summary>
    Private Sub RenameSelectedZone()
        If TreeGrid.ListIndex >= 0 Then
            TreeGrid.EndEdit(False)
            TreeGrid.StartEdit(TreeGrid.ListIndex, 0)
        End If
    End Sub

#End Region

End Class
