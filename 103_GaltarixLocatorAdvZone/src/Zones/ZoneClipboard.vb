Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Memphis.Forms
Imports Galtarix.Cascade.AdvZoneLoc
Imports Galtarix.Locator.AdvZone.Converter
Imports Galtarix.Locator.AdvZone.Globals

Namespace Zones
    ''' <summary>
    ''' Holds the zones, child zones, mappings and subfields taken by CopyZones until PasteZones;
    ''' each successful CopyZones call replaces all of it.
    ''' </summary>
    Public Class ZoneClipboard
        Private ReadOnly _zoneTemplates As New Dictionary(Of Integer, ZoneTemplate)
        Private ReadOnly _subfieldTemplates As New Dictionary(Of Integer, CscAdvZoneLocSubfield)
        Private ReadOnly _mappingTemplates As New List(Of CscAdvZoneLocMapping)
        Private ReadOnly _childZoneIds As New List(Of Integer)
        Private ReadOnly _positionsForNextPastedZones As New ZonePositionsOnPages
        Private ReadOnly _imageCleanupProfilesWrapper As ImageCleanupProfilesWrapper
        Private ReadOnly _recognitionProfilesWrapper As RecognitionProfilesWrapper
        ''' <summary>
        ''' A PageNr of -1 marks a zone that sits on whatever the last page is.
        ''' </summary>
        Const LAST_PAGE As Integer = -1
        Private ReadOnly _zoneLocator As CscAdvZoneLocator = Nothing

        Public Sub New(mpsRecogProfiles As Cascade.Project.IMpsRecogProfiles,
                       mpsImageCleanupProfiles As Cascade.Project.IMpsImageCleanupProfiles, cscAdvZoneLocator As CscAdvZoneLocator)
            _recognitionProfilesWrapper = New RecognitionProfilesWrapper(mpsRecogProfiles)
            _imageCleanupProfilesWrapper = New ImageCleanupProfilesWrapper(mpsImageCleanupProfiles)
            _zoneLocator = cscAdvZoneLocator
        End Sub

        Public Function CopyZones(currentXDoc As CscXDocument, currentPageIndex As Integer, selectedZoneIds As List(Of Integer)) As Boolean
            'the zone template content is filled with the selected zone
            'for every page the x and y position of the selected zone (or the parent zone) will be calculated and saved in _positionsForNextPastedZones
            'the zones will have relative positions to each other
            'if copied zones consists of text and image zone, then text zone (bounding box of the child zones) location will be taken as the base
            If currentXDoc Is Nothing Then
                Return False
            End If
            ' Clearing happens only after the document check, so a call without a document leaves
            ' the previous clipboard intact.
            _zoneTemplates.Clear()
            _subfieldTemplates.Clear()
            _mappingTemplates.Clear()
            _childZoneIds.Clear()
            Dim numPages = currentXDoc.CDoc.Pages.Count
            ' Init makes numPages + 1 entries, e.g. keys 0 to 3 for 3 pages, leaving room for one
            ' page added later.
            _positionsForNextPastedZones.Init(numPages)
            Dim cscZones = _zoneLocator.Zones

            For Each selectedId In selectedZoneIds
                If cscZones.ItemExistsById(selectedId) Then
                    Dim copiedZone = cscZones.ItemById(selectedId).Copy
                    For pageIndex = 0 To numPages
                        Dim position As New ZonePosition(copiedZone)
                        ' Only the current page's start position is offset, so the first paste
                        ' there does not cover the original; other pages start at the original
                        ' position.
                        If pageIndex = currentPageIndex Then
                            CalcNewZonePosition(copiedZone, position, currentXDoc, currentPageIndex)
                        End If
                        _positionsForNextPastedZones(pageIndex)(copiedZone.Id) = position
                    Next
                    ' ZoneTemplate is a structure, so Nothing is a zeroed value whose fields can
                    ' be set directly.
                    Dim zoneTemplate As ZoneTemplate = Nothing
                    zoneTemplate.CopiedZone = copiedZone
                    zoneTemplate.ChildZones = New List(Of CscAdvZoneLocZone)
                    zoneTemplate.IsText = _recognitionProfilesWrapper.GetRecogProfile(copiedZone.RecogProfileId).Subtype = Galtarix.Memphis.FR.MpsRecogSubtype.mpsRecogSubtypeText
                    ' selectedZoneIds must not repeat an id, because Dictionary.Add throws on a
                    ' duplicate key.
                    _zoneTemplates.Add(copiedZone.Id, zoneTemplate)
                End If
            Next
            ' Children are gathered in a second pass, after every selected parent is already a key
            ' in _zoneTemplates.
            For index = 0 To cscZones.Count - 1
                Dim cscZone = cscZones(index)
                If AdvancedZoneConverter.IsChildZone(cscZone) AndAlso _zoneTemplates.ContainsKey(cscZone.ParentId) Then
                    ' The indexer returns a copy of the structure, but ChildZones is a reference
                    ' to the same list, so the child is added to the stored template.
                    _zoneTemplates(cscZone.ParentId).ChildZones.Add(cscZone)
                    _childZoneIds.Add(cscZone.Id)
                End If
            Next
            Dim cscMappings = _zoneLocator.Mappings
            Dim cscSubfields = _zoneLocator.Subfields
            For index = 0 To cscMappings.Count - 1
                Dim cscMapping = cscMappings(index)
                ' Mappings of selected zones and of their children are kept; a subfield shared by
                ' several mappings is stored once, keyed by its id.
                If _zoneTemplates.ContainsKey(cscMapping.ZoneId) OrElse _childZoneIds.Contains(cscMapping.ZoneId) Then
                    _mappingTemplates.Add(cscMapping.Copy())
                    If Not _subfieldTemplates.ContainsKey(cscMapping.SubfieldId) Then
                        _subfieldTemplates.Add(cscMapping.SubfieldId, cscSubfields.ItemById(cscMapping.SubfieldId).Copy())
                    End If
                End If
            Next
            ' False when none of the selected ids exists in the locator.
            Return _zoneTemplates.Count > 0
        End Function

        Public Function CanPasteZones() As Boolean
            ' Positions stay empty until a copy has taken place.
            If _zoneTemplates.Count = 0 Or _positionsForNextPastedZones.Count = 0 Then
                Return False
            End If
            Return True
        End Function

        Public Function PasteZones(currentXDoc As CscXDocument, currentPageIndex As Integer, zoneIdsToSelect As List(Of Integer)) As Boolean
            'all zones from the template will be pasted in the list of zones at the next free id
            'a new name will be create for every pasted zone
            'the zone (or parent zone) will be pasted at the position saved in _positionsForNextPastedZones
            'the page number from the copied zone will be changed to current page
            'all pasted zones will be selected
            'a local image clean up profile will be added for the pasted zones
            'all subfields which are used in the clipboard will be copied and a pasted subfield get a new name
            If currentXDoc Is Nothing Then
                Return False
            End If
            If Not CanPasteZones() Then
                Return False
            End If
            If Not _positionsForNextPastedZones.Keys.Contains(currentPageIndex) Then
                'next page was created in the page list while _positionsForNextPastedZones was filling so the positon for the new page will be set
                _positionsForNextPastedZones.Add(currentPageIndex, New Dictionary(Of Integer, ZonePosition))
                _positionsForNextPastedZones(currentPageIndex) = New Dictionary(Of Integer, ZonePosition)(_positionsForNextPastedZones.Values.First())
            End If
            ' Maps each template zone id, parent or child, to its pasted id, so mappings can be
            ' pointed at the new zones afterwards.
            Dim zoneIdsConversion As New Dictionary(Of Integer, Integer)
            Dim cscZones = _zoneLocator.Zones
            For Each zoneTemplate In _zoneTemplates.Values
                Dim copiedZone = zoneTemplate.CopiedZone
                ' A selected child of a selected parent is pasted together with that parent.
                If _childZoneIds.Contains(copiedZone.Id) Then
                    Continue For
                End If
                Dim pastedZone = copiedZone.Copy
                pastedZone.Id = cscZones.GetNextId
                zoneIdsConversion.Add(copiedZone.Id, pastedZone.Id)
                Dim pos = _positionsForNextPastedZones(currentPageIndex)(copiedZone.Id)
                pastedZone.Left = pos.Left
                pastedZone.Top = pos.Top
                If pastedZone.ParentId >= 0 Then
                    pastedZone.ParentId = pastedZone.Id
                End If
                ' Only a zone that led its own group leads a group again, under its new id; every
                ' other pasted zone gets -1.
                If copiedZone.Id = copiedZone.GroupId Then
                    pastedZone.GroupId = pastedZone.Id
                Else
                    pastedZone.GroupId = -1
                End If
                'page number of the copied zone will not be changed
                'if it is the last page in pages list and the zone was created on the last page
                Dim isCurrentPage = pastedZone.PageNr = currentPageIndex 'current page is a page where end user want to change zone property
                ' A zone on the last page counts as current only when the current page is the
                ' document's last, e.g. index 3 of 4 pages.
                If (pastedZone.PageNr = LAST_PAGE) Then
                    Dim numPagesInXDoc = currentXDoc.CDoc.Pages.Count
                    isCurrentPage = (currentPageIndex = numPagesInXDoc - 1)
                End If
                SetRecogProfile(zoneTemplate.IsText, pastedZone)
                SetCleanupProfile(copiedZone, pastedZone)
                ' Anchor links are duplicated only when the zone stays on its page; a zone moved
                ' to another page loses them.
                If isCurrentPage Then
                    'keep anchor mappings
                    Dim cscAnchorMappings = _zoneLocator.AnchorMappings
                    ' The For bound is evaluated once, so mappings appended inside the loop are
                    ' not visited again.
                    For i = 0 To cscAnchorMappings.Count - 1
                        Dim locAnchorTemplate = cscAnchorMappings(i)
                        If copiedZone.Id = locAnchorTemplate.ZoneId Then
                            Dim locAnchor As New CscAdvZoneLocAnchorMapping
                            locAnchor.ZoneId = pastedZone.Id
                            locAnchor.AnchorZoneId = locAnchorTemplate.AnchorZoneId
                            cscAnchorMappings.Append(locAnchor)
                        End If
                    Next
                Else
                    ' This also turns a LAST_PAGE zone into one fixed to the current page.
                    pastedZone.PageNr = currentPageIndex
                End If
                Dim uniqueName = copiedZone.Name
                pastedZone.Name = UniqueNameCreator.GetUniqueZoneNameCopy(_zoneLocator, uniqueName)
                cscZones.Append(pastedZone)
                'add child zones (child zones of a text zone)
                For Each locChildZoneTemplate In zoneTemplate.ChildZones
                    Dim locNewChild = locChildZoneTemplate.Copy
                    locNewChild.Id = cscZones.GetNextId
                    zoneIdsConversion.Add(locChildZoneTemplate.Id, locNewChild.Id)
                    locNewChild.Name = UniqueNameCreator.GetUniqueZoneNameCopy(_zoneLocator, locChildZoneTemplate.Name)
                    locNewChild.ParentId = pastedZone.Id
                    ' Children take the parent's text or image kind when their profile has to be
                    ' replaced.
                    SetRecogProfile(zoneTemplate.IsText, locNewChild)
                    'will be added to the list of the zones for this reason no SetCleanupProfile(locChildZoneTemplate, locNewChild)
                    cscZones.Append(locNewChild)
                Next
                'pasted zone will be selected
                zoneIdsToSelect.Add(pastedZone.Id)
                ' Advancing the stored position makes the next paste of the same clipboard on this
                ' page land a step further on.
                CalcNewZonePosition(pastedZone, pos, currentXDoc, currentPageIndex)
                _positionsForNextPastedZones(currentPageIndex)(copiedZone.Id) = pos
            Next
            Dim subfieldIdsConversion As New Dictionary(Of Integer, Integer)
            Dim cscSubfields = _zoneLocator.Subfields
            ' Every clipboard subfield is duplicated under a new name and id on each paste.
            For Each cscSubfield In _subfieldTemplates.Values
                Dim pastedSubfield = cscSubfield.Copy()
                pastedSubfield.Name = UniqueNameCreator.GetUniqueSubfieldNameCopy(_zoneLocator, cscSubfield.Name)
                pastedSubfield.Id = _zoneLocator.Subfields.GetNextId
                cscSubfields.Append(pastedSubfield)
                subfieldIdsConversion.Add(cscSubfield.Id, pastedSubfield.Id)
            Next
            Dim cscMappings = _zoneLocator.Mappings
            For index = 0 To _mappingTemplates.Count - 1
                Dim mappingTemplate = _mappingTemplates(index)
                Dim newMapping = mappingTemplate.Copy()
                ' Each template zone id is a pasted parent or child, so the conversion lookup
                ' finds it.
                newMapping.ZoneId = zoneIdsConversion(mappingTemplate.ZoneId)
                newMapping.SubfieldId = subfieldIdsConversion(mappingTemplate.SubfieldId)
                cscMappings.Append(newMapping)
            Next
            Return True
        End Function

        ''' <summary>
        ''' Keeps the zone's recognition profile if it still exists; otherwise assigns a fixed id
        ''' chosen by text or image.
        ''' </summary>
        Private Sub SetRecogProfile(isText As Boolean, copiedZone As CscAdvZoneLocZone)
            If Not _recognitionProfilesWrapper.RecognitionProfiles.ItemExistsById(copiedZone.RecogProfileId) Then
                If isText Then
                    copiedZone.RecogProfileId = -2
                Else
                    copiedZone.RecogProfileId = -3
                End If
            End If
        End Sub

        Private Sub SetCleanupProfile(copiedZone As CscAdvZoneLocZone, pastedZone As CscAdvZoneLocZone)
            ' Child zones get no copy of a local cleanup profile.
            If AdvancedZoneConverter.IsChildZone(copiedZone) Then
                Return
            End If
            ' The local profile is found only by the name built from the locator GUID and the
            ' original zone id; a zone without one gets none.
            Dim profileName = _imageCleanupProfilesWrapper.GetLocalImageCleanupProfileName(_zoneLocator.GUID, copiedZone.Id)
            If Not _imageCleanupProfilesWrapper.ImageCleanupProfiles.ItemExistsByName(profileName) Then
                Return
            End If
            Dim icp = _imageCleanupProfilesWrapper.ImageCleanupProfiles.ItemByName(profileName)

            ' copy an profile
            Dim newIcp = New MpsImageCleanupProfile()
            newIcp.DataXML = icp.DataXML
            ' Naming the copy after the pasted zone's id binds it to the new zone, not the
            ' original.
            newIcp.Name = _imageCleanupProfilesWrapper.GetLocalImageCleanupProfileName(_zoneLocator.GUID, pastedZone.Id)
            ' assign a new id to the profile
            newIcp.ID = _imageCleanupProfilesWrapper.ImageCleanupProfiles.GetNextId(True)

            _imageCleanupProfilesWrapper.ImageCleanupProfiles.Append(newIcp)
        End Sub

        ''' <summary>
        ''' Moves pos 5 millimetres right and down, or less so the far edge stops at the page edge.
        ''' Example: page 210 wide, left 170, width 50 gives right 220, so left becomes 160.
        ''' </summary>
        Private Shared Sub CalcNewZonePosition(zoneToCopy As CscAdvZoneLocZone, ByRef pos As ZonePosition, currentXDoc As CscXDocument, currentDisplayPage As Integer)
            Dim right As Double
            Dim top As Double

            right = pos.Left + zoneToCopy.Width
            top = pos.Top + zoneToCopy.Height

            ' Size and resolution come from the displayed page and are converted to millimetres
            ' for the bounds check.
            Dim pageHeight As Integer = currentXDoc.CDoc.Pages.ItemByIndex(currentDisplayPage).Height
            Dim pageWidth As Integer = currentXDoc.CDoc.Pages.ItemByIndex(currentDisplayPage).Width
            Dim xRes As Integer = currentXDoc.CDoc.Pages.ItemByIndex(currentDisplayPage).XRes
            Dim yRes As Integer = currentXDoc.CDoc.Pages.ItemByIndex(currentDisplayPage).YRes

            ' W/H of the page on the screen
            Dim pageWidthMillimeters As Double = Viewer.UnitOfMeasurementConverter.ToMillimeter(pageWidth, xRes)
            Dim pageHeightMillimeters As Double = Viewer.UnitOfMeasurementConverter.ToMillimeter(pageHeight, yRes)

            ' for "Left position" of the Zone
            If right + 5.0 < pageWidthMillimeters Then
                pos.Left = pos.Left + 5.0
            Else
                pos.Left = pos.Left + (pageWidthMillimeters - right)
            End If

            ' "Top position" of the Zone
            If top + 5.0 < pageHeightMillimeters Then
                pos.Top = pos.Top + 5.0
            Else
                pos.Top = pos.Top + (pageHeightMillimeters - top)
            End If
        End Sub

        ''' <summary>
        ''' One copied zone together with its children and whether its recognition profile is of
        ''' text subtype.
        ''' </summary>
        Structure ZoneTemplate
            Dim CopiedZone As CscAdvZoneLocZone
            Dim ChildZones As List(Of CscAdvZoneLocZone)
            Dim IsText As Boolean
        End Structure

    End Class
End Namespace
