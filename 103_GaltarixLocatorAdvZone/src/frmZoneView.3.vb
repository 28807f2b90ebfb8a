' Keeps an image viewer and an advanced zone locator definition in step for the current page, in
' both directions. UpdateViewerZones clears the viewer and rebuilds it from the locator's zones
' and from m_AnchorZones. Positions come from registration results when a registered document
' exists; otherwise stored millimeter geometry is converted to pixels. AddZone goes the other way:
' it turns a rectangle drawn in the viewer into a new locator zone, notifies the zone dialog and
' opens the settings dialog. ForeignId ties each viewer zone to its locator zone or anchor id, and
' the relabel passes rely on that link.
Imports Galtarix.Cascade.AdvZoneLoc
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Cascade.Forms
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Locator.AdvZone.Converter
Imports Galtarix.Locator.Viewer
Imports Galtarix.Locator.ZoneWizard
Imports Galtarix.Memphis.Forms
Imports Galtarix.Memphis.Viewer
Imports Galtarix.Shared

Partial Public Class frmZoneView
    Inherits System.Windows.Forms.Form
    Implements IViewerControl

#Region "Variables"

#End Region

    ''' <summary>
    ''' Sets every listed tool to the same state; because UpdateControls also sets ShowFO and
    ''' DoRegistration, whichever of the two runs last decides those tools.
    ''' </summary>
    Private Sub SetToolBarControlsEnabledState(ByVal enable As Boolean)

        UltraToolbarsManager1.Tools("PrevPage").SharedProps.Enabled = enable
        UltraToolbarsManager1.Tools("NextPage").SharedProps.Enabled = enable
        UltraToolbarsManager1.Tools("PrevDoc").SharedProps.Enabled = enable
        UltraToolbarsManager1.Tools("NextDoc").SharedProps.Enabled = enable
        UltraToolbarsManager1.Tools("ZoomIn").SharedProps.Enabled = enable
        UltraToolbarsManager1.Tools("ZoomOut").SharedProps.Enabled = enable
        UltraToolbarsManager1.Tools("Copy").SharedProps.Enabled = enable
        UltraToolbarsManager1.Tools("Paste").SharedProps.Enabled = enable
        UltraToolbarsManager1.Tools("Best Fit").SharedProps.Enabled = enable
        UltraToolbarsManager1.Tools("Selection Mode").SharedProps.Enabled = enable
        UltraToolbarsManager1.Tools("AddTextZone").SharedProps.Enabled = enable
        UltraToolbarsManager1.Tools("AddOmrZone").SharedProps.Enabled = enable
        UltraToolbarsManager1.Tools("AddOmrGroupZone").SharedProps.Enabled = enable
        UltraToolbarsManager1.Tools("AddAnchor").SharedProps.Enabled = enable
        UltraToolbarsManager1.Tools("ShowFO").SharedProps.Enabled = enable
        UltraToolbarsManager1.Tools("DoRegistration").SharedProps.Enabled = enable
        UltraToolbarsManager1.Tools("ShowBW").SharedProps.Enabled = enable


    End Sub

    Private Sub UpdatePage()
        ' Placeholders are written first so the panels still read "- / -" when there is no
        ' document or a page lookup throws, since the Catch swallows the error.
        StatusBarPanel2.Text = "- / -"
        StatusBarPanel3.Text = "- / -"
        If Not m_CurrentXDoc Is Nothing Then
            Try
                StatusBarPanel2.Text = CStr(m_CurrentXDoc.CDoc.Pages.ItemByIndex(m_CurrentDisplayPage).XRes) + "dpi / " + CStr(m_CurrentXDoc.CDoc.Pages.ItemByIndex(m_CurrentDisplayPage).YRes) + "dpi"
                ' The page counter is shown 1-based: display page 0 of a 3-page document reads "1
                ' / 3".
                StatusBarPanel3.Text = CStr(m_CurrentDisplayPage + 1) + " / " + CStr(m_CurrentXDoc.CDoc.Pages.Count)
            Catch
            End Try
        End If
    End Sub

    Private Sub UpdateControls()
        ' ShowFO needs both a non-color image and non-zero registration modes, while
        ' DoRegistration needs only the registration modes.
        UltraToolbarsManager1.Tools("ShowFO").SharedProps.Enabled = Not m_bCurrentImageIsColor And Not (m_ZoneLoc.RegModes = 0)
        UltraToolbarsManager1.Tools("DoRegistration").SharedProps.Enabled = Not (m_ZoneLoc.RegModes = 0)
    End Sub

    Private Sub UpdateZoneLabelsAndColors()
        ' Only defined zones are relabeled and recolored; their ForeignId is used to find the
        ' locator zone again.
        For i As Integer = 0 To m_Viewer.Zones.Count - 1
            Dim viewerZone As MpsSelectionZone = m_Viewer.Zones.Item(i)
            If viewerZone.ZoneType = MpsZoneType.MPS_FORMS_DEFINED_ZONE Then
                Dim advZone As CscAdvZoneLocZone
                advZone = m_ZoneLoc.Zones.ItemById(viewerZone.ForeignId)
                viewerZone.Text = UpdateViewerZoneLabel(advZone)
                UpdateViewerZoneColor(advZone, viewerZone)
            End If
        Next
    End Sub

    Public Sub UpdateAnchorLabels()
        Dim z As MpsSelectionZone
        Dim i As Integer
        Dim anchorZone As CscAdvZoneLocAnchorZone
        For i = 0 To m_Viewer.Zones.Count - 1
            z = m_Viewer.Zones.Item(i)
            ' Anchor labels are looked up in m_ZoneLoc.AnchorZones by ForeignId, whereas
            ' UpdateViewerZones draws anchors from m_AnchorZones.
            If z.ZoneType = MpsZoneType.MPS_FORMS_ANCHOR_ZONE Then
                anchorZone = m_ZoneLoc.AnchorZones.ItemById(z.ForeignId)
                z.Text = anchorZone.Name
            End If
        Next i

    End Sub

    Private Sub UpdateViewerZones()
        ' Leaves the viewer untouched when there are no zones, no current document, or m_bUpdating
        ' is set.
        If m_ZoneLoc.Zones Is Nothing OrElse m_CurrentXDoc Is Nothing OrElse m_bUpdating Then
            Return
        End If

        ' Marks the rebuild as in progress until the flag is cleared at the end.
        m_UpdateViewerZones = True
        ' Everything is cleared, so both defined zones and anchors are re-appended below.
        m_Viewer.Zones.Clear()
        For i As Integer = 0 To (m_ZoneLoc.Zones.Count - 1)
            Dim zone As CscAdvZoneLocZone = m_ZoneLoc.Zones.Item(i)
            ' Child zones get no rectangle of their own, and only zones whose page maps to the
            ' current display page are drawn.
            If Not AdvancedZoneConverter.IsChildZone(zone) AndAlso m_dlgLocZone.PageToInt(m_CurrentXDoc, zone.PageNr) = m_CurrentDisplayPage Then
                Dim left As Integer
                Dim top As Integer
                Dim width As Integer
                Dim height As Integer

                ' With a registered document, the registered position is used; if it cannot be
                ' read, the error is shown and only that zone is skipped.
                If Not _registeredZonesXDocument Is Nothing Then
                    Try
                        m_ZoneLoc.GetRegistrationResult(zone.Id, left, top, width, height)
                    Catch exception As Exception
                        MessageBox.Show(exception.Message, AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Continue For
                    End Try
                Else
                    ' Millimeter geometry becomes pixels, using XRes for horizontal values and
                    ' YRes for vertical ones.
                    left = zone.Left.ToPixel(m_Viewer.DocProps.XRes)
                    top = zone.Top.ToPixel(m_Viewer.DocProps.YRes)
                    width = zone.Width.ToPixel(m_Viewer.DocProps.XRes)
                    height = zone.Height.ToPixel(m_Viewer.DocProps.YRes)
                End If
                Dim txtLabel As String = UpdateViewerZoneLabel(zone)
                Dim viewerZone As MpsSelectionZone = m_Viewer.Zones.Append(left, top, width, height, txtLabel)
                UpdateViewerZoneColor(zone, viewerZone)
                ' This link lets UpdateZoneLabelsAndColors find the locator zone later.
                viewerZone.ForeignId = zone.Id
                viewerZone.ZoneType = MpsZoneType.MPS_FORMS_DEFINED_ZONE
            End If
        Next i

        ' The anchor drawer is emptied here, refilled by DrawAnchor, and shown by the Update call
        ' after the loop.
        m_AnchorDrawer.Clear()
        For i As Integer = 0 To (m_AnchorZones.Count - 1)
            If m_dlgLocZone.PageToInt(m_CurrentXDoc, m_AnchorZones.Item(i).Page) = m_CurrentDisplayPage Then
                Dim anchorZone As CscAdvZoneLocAnchorZone = m_AnchorZones.Item(i)
                ' Anchor position is mapped using the page width or height as well as the
                ' resolution, while its size is a plain pixel conversion.
                Dim left As Integer = anchorZone.GetMappedLeft(m_Viewer.DocProps.Width, m_Viewer.DocProps.XRes)
                Dim top As Integer = anchorZone.GetMappedTop(m_Viewer.DocProps.Height, m_Viewer.DocProps.YRes)
                Dim width As Integer = anchorZone.Width.ToPixel(m_Viewer.DocProps.XRes)
                Dim height As Integer = anchorZone.Height.ToPixel(m_Viewer.DocProps.YRes)
                Dim viewerZone As MpsSelectionZone = m_Viewer.Zones.Append(left, top, width, height, GetZoneLabel(anchorZone))

                SetAnchorZoneColor(viewerZone, anchorZone.IsInvalid())
                ' For an anchor whose id is -1, the foreign id comes from the item that
                ' m_AnchorZones.ItemById(-1) returns.
                If anchorZone.Id = -1 Then
                    viewerZone.ForeignId = m_AnchorZones.ItemById(-1).Id
                Else
                    viewerZone.ForeignId = anchorZone.Id
                End If
                viewerZone.ZoneType = MpsZoneType.MPS_FORMS_ANCHOR_ZONE
                ' Anchor patterns are drawn only for a registered document, offset to the anchor's
                ' top-left corner in pixels.
                If Not _registeredZonesXDocument Is Nothing Then
                    DrawAnchor(m_AnchorZones.Item(i).Id, left, top)
                End If
            End If
        Next i

        m_AnchorDrawer.Update()

        UpdateControls()

        m_UpdateViewerZones = False
    End Sub

    Private Sub UpdateViewerZoneColor(ByVal advZone As CscAdvZoneLocZone, ByVal viewerZone As MpsSelectionZone)
        ' Group zones take the group colors and skip the recognition profile lookup; other zones
        ' are colored as text or as OMR by profile subtype.
        If AdvancedZoneConverter.IsGroupZone(advZone) Then
            viewerZone.BackgroundColor = ZoneBackColorOmrGroup
            viewerZone.BorderColor = ZoneBorderColorOmrGroup
            Exit Sub
        End If
        Dim rp As Galtarix.Memphis.FR.IMpsRecogProfile = m_dlgLocZone.GetRecogProfile(advZone.RecogProfileId)
        If rp.Subtype = Galtarix.Memphis.FR.MpsRecogSubtype.MPS_RECOG_SUBTYPE_TEXT Then
            viewerZone.BackgroundColor = ZoneBackColorText
            viewerZone.BorderColor = ZoneBorderColorText
        Else
            viewerZone.BackgroundColor = ZoneBackColorOmr
            viewerZone.BorderColor = ZoneBorderColorOmr
        End If
    End Sub

    ''' <summary>
    ''' Builds the label from the zone name, adding the group's name for member zones and "
    ''' (Voting)" for child zones. For example, member zone "Q1" in group "Answers" is shown as "Q1
    ''' (Answers)", and when both tests hold, both suffixes are added in that order.
    ''' </summary>
    Private Function UpdateViewerZoneLabel(ByVal advZone As CscAdvZoneLocZone) As String
        Dim txtLabel As String = advZone.Name
        If AdvancedZoneConverter.IsMemberZone(advZone) Then
            txtLabel &= " (" & m_ZoneLoc.Zones.ItemById(advZone.GroupId).Name & ")"
        End If
        If AdvancedZoneConverter.IsChildZone(advZone) Then
            txtLabel &= " (Voting)"
        End If

        Return txtLabel

    End Function

    ''' <summary>
    ''' Draws anchor in the viewer
    ''' </summary>
    ''' <param name="AnchorZoneId">
    ''' Advanced zone anchor zone id
    ''' </param>
    ''' <param name="OffsetX">
    ''' Pattern origin coordinate
    ''' </param>
    ''' <param name="OffsetY">
    ''' Pattern origin coordinate   
    ''' </param>
    Private Sub DrawAnchor(ByVal AnchorZoneId As Integer, ByVal OffsetX As Integer, ByVal OffsetY As Integer)

        ' Finders are tried in a fixed order: line pattern, solid box, blob, text, then
        ' alternatives. The first one holding exactly one result is drawn and the rest are
        ' skipped, so if none qualifies nothing is drawn.
        Dim LinePatternFinder As CscLinePatternFinder
        Dim BoxFinder As CscSolidBlackBoxFinder
        Dim BlobFinder As CscBlobFinder
        Dim TextFinder As MpsTextFinder
        Dim LocatorAlternativesFinder As CscLocatorAlternativesFinder

        'Updating pattern
        LinePatternFinder = CType(m_ZoneLoc.GetPatternFinder(AnchorZoneId), CscLinePatternFinder)
        ' A count of zero or more than one falls through to the next finder.
        If (Not LinePatternFinder Is Nothing) AndAlso (LinePatternFinder.LinePatternCount = 1) Then
            m_AnchorDrawer.AddResultsFromLinePatternFinder(LinePatternFinder, OffsetX, OffsetY)
            Exit Sub
        End If

        'Updating solid black box
        BoxFinder = CType(m_ZoneLoc.GetBoxFinder(AnchorZoneId), CscSolidBlackBoxFinder)
        If (Not BoxFinder Is Nothing) AndAlso (BoxFinder.BoxCount = 1) Then
            m_AnchorDrawer.AddResultsFromBoxFinder(BoxFinder, OffsetX, OffsetY)
            Exit Sub
        End If

        'Updating blob
        BlobFinder = CType(m_ZoneLoc.GetBlobFinder(AnchorZoneId), CscBlobFinder)
        If (Not BlobFinder Is Nothing) AndAlso (BlobFinder.TemplateMatchCount = 1) Then
            m_AnchorDrawer.AddResultsFromBlobFinder(BlobFinder, OffsetX, OffsetY)
            Exit Sub
        End If

        'Updating text
        TextFinder = CType(m_ZoneLoc.GetTextFinder(AnchorZoneId), MpsTextFinder)
        If (Not TextFinder Is Nothing) AndAlso (TextFinder.TemplateMatchCount = 1) Then
            m_AnchorDrawer.AddResultsFromTextFinder(TextFinder, OffsetX, OffsetY)
            Exit Sub
        End If

        'Updating alternatives
        LocatorAlternativesFinder = CType(m_ZoneLoc.GetLocatorAlternativesFinder(AnchorZoneId), CscLocatorAlternativesFinder)
        If (Not LocatorAlternativesFinder Is Nothing) AndAlso (LocatorAlternativesFinder.AlternativeCount = 1) Then
            ' Only the first alternative is drawn, wrapped in a one-item list.
            Dim Alternatives As List(Of CscLocatorAlternative) = New List(Of CscLocatorAlternative)
            Alternatives.Add(LocatorAlternativesFinder.GetAlternative(0))
            ' The threshold is scaled by 100 to a whole number, for example 0.75 becomes 75.
            m_AnchorDrawer.AddLocatorAlternatives(Alternatives, OffsetX, OffsetY, CLng(LocatorAlternativesFinder.Threshold * 100))
        End If

    End Sub

    ''' <summary>
    ''' Takes the index of a rectangle already in the viewer, creates a matching locator zone, and
    ''' returns that zone's new id.
    ''' </summary>
    Private Function AddZone(ByVal viewerZoneIndex As Integer) As Integer
        Dim newZoneType As ZoneType = GetZoneTypeByCursorMode(_cursorMode)
        ' The unique name depends on the zone type derived from the cursor mode.
        Dim newZoneName As String = UniqueNameCreator.GetUniqueZoneName(m_ZoneLoc, newZoneType)
        Dim advZone As New CscAdvZoneLocZone

        advZone.Id = m_ZoneLoc.Zones.GetNextId()
        advZone.Name = newZoneName
        Dim viewerZone As MpsSelectionZone = m_Viewer.Zones.Item(viewerZoneIndex)
        viewerZone.Text = advZone.Name
        ' Links the viewer rectangle to the new zone before the zone is appended.
        viewerZone.ForeignId = advZone.Id

        'set recognition profile and zone colors
        If _cursorMode = CursorMode.AddText Then
            'text zone:
            '-selects ICR profile
            advZone.RecogProfileId = -2
            viewerZone.BackgroundColor = ZoneBackColorText
            viewerZone.BorderColor = ZoneBorderColorText
        ElseIf _cursorMode = CursorMode.AddOmr Then
            'OMR zone:
            '-selects OMR profile
            advZone.RecogProfileId = -3
            viewerZone.BackgroundColor = ZoneBackColorOmr
            viewerZone.BorderColor = ZoneBorderColorOmr
        ElseIf _cursorMode = CursorMode.AddOmrGroup Then
            'OMR group zone:
            '-selects OMR profile
            '-group id is the zone's own id
            advZone.RecogProfileId = -3
            ' A group zone is its own group, so its GroupId equals its Id; for any cursor mode
            ' other than the three handled here, no profile or colors are set.
            advZone.GroupId = advZone.Id
            viewerZone.BackgroundColor = ZoneBackColorOmrGroup
            viewerZone.BorderColor = ZoneBorderColorOmrGroup
        End If

        'set zone position and size in millimeters
        advZone.Left = viewerZone.Left.ToMillimeter(m_Viewer.DocProps.XRes)
        advZone.Top = viewerZone.Top.ToMillimeter(m_Viewer.DocProps.YRes)
        advZone.Width = viewerZone.Width.ToMillimeter(m_Viewer.DocProps.XRes)
        advZone.Height = viewerZone.Height.ToMillimeter(m_Viewer.DocProps.YRes)

        ' The current display index is stored directly, while UpdateViewerZones reads PageNr back
        ' through PageToInt.
        advZone.PageNr = m_CurrentDisplayPage
        m_ZoneLoc.Zones.Append(advZone)

        ' Group zones are checked only after an OMR or group zone is added, not a text zone.
        If _cursorMode <> CursorMode.AddText Then
            'OMR or group zone has been added, check the group zones
            CheckGroupZones()
        End If

        'keeps zone viewer and zone dialog in sync
        m_dlgLocZone.ModifiedFromViewer()
        Dim list As New List(Of CscAdvZoneLocZone)
        list.Add(advZone)
        ' The new zone is edited on its own in the modal settings dialog, and the returned
        ' modified flag is ignored here.
        ShowZoneSettings(list)
        ' The mapping is updated only after the settings dialog has closed.
        AdvancedZoneCreator.UpdateMapping(m_ZoneLoc, advZone, "")

        Return advZone.Id
    End Function

    ''' <summary>
    ''' Runs the dialog modally and returns whether it reports changes. Help requests are forwarded
    ''' only while it is open, and Modified is read before Dispose.
    ''' </summary>
    Private Function ShowZoneSettings(ByVal advZoneLocZones As List(Of CscAdvZoneLocZone)) As Boolean
        Dim dlg As New dlgZoneSettings()
        AddHandler dlg.ShowHelp, AddressOf OnShowHelp
        dlg.Init(advZoneLocZones, m_ZoneLoc, m_CurrentXDoc, m_Project, m_dlgLocZone, True)
        dlg.ShowDialog(Me)

        Dim modified As Boolean = dlg.Modified

        RemoveHandler dlg.ShowHelp, AddressOf OnShowHelp
        dlg.Dispose()

        Return modified
    End Function

    Private Sub OnShowHelp(ByVal topicId As Integer)
        ' Re-raises the dialog's help request from this form.
        RaiseEvent ShowHelp(topicId)
    End Sub

    ''' <summary>
    ''' Any cursor mode other than AddText or AddOmr maps to OmrGroup.
    ''' </summary>
    Private Shared Function GetZoneTypeByCursorMode(ByVal cursorMode As CursorMode) As ZoneType
        Dim newZoneType As ZoneType

        If cursorMode = CursorMode.AddText Then
            'text zone
            newZoneType = ZoneType.IcrZone
        ElseIf cursorMode = CursorMode.AddOmr Then
            'OMR zone
            newZoneType = ZoneType.OmrZone
        Else
            'OMR group zone
            newZoneType = ZoneType.OmrGroup
        End If

        Return newZoneType
    End Function

End Class
