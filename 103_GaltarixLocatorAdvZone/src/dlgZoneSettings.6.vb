' Manages the zone dialog's background removal, its blank-out regions, its preprocessing preview
' and its test run. LoadBackgroundRemoval resets its state and reads the segmentation and
' background-removal form definitions from the sample folder. It then picks out their
' AutoFormsPrep methods and finds the deletion zone that matches the parent zone.
' UpdateBackgroundRemoval then replaces that one deletion zone, and SaveBackgroundRemoval writes
' it to a per-locator file that PerformPreprocessing and btnTest_Click save before each preview or
' test. The m_Prog, m_UpdateViewerZones and m_bEditing flags are set while code drives viewer
' zones or checkboxes itself, so the event handlers here skip that work.
Option Explicit On
Imports System.Environment
Imports System.Runtime.InteropServices
Imports Galtarix.Cascade
Imports K = Galtarix.Cascade.AdvZoneLoc
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Memphis.Forms
Imports Galtarix.Cascade.AutoFormsPreProc
Imports Galtarix.Cascade.Image
Imports WPF = System.Windows
Imports System.Windows.Interop
Imports Galtarix.Locator.ZoneWizard
Imports Galtarix.Locator.AdvZone.My.Resources.dlgZoneSettings_lng
Imports Galtarix.Memphis.Viewer
Imports Galtarix.Locator.Viewer
Imports System.IO
Imports Galtarix.Memphis
Imports Galtarix.Locator.AdvZone.My.Resources
Imports Galtarix.Shared.modMain

Partial Public Class dlgZoneSettings
    Inherits System.Windows.Forms.Form

#Region "Members"

#End Region
#Region "Enumerations"
    Enum RecTypeOfZone
        TextZone = 0
        OMRZone = 1
        OMRGroupZone = 2
        OMRGroupMember = 3
    End Enum
#End Region

#Region "Background Removal"

    ''' <summary>
    ''' Converts the parent zone from millimetres to pixels at the page image's resolution and swaps
    ''' the previous deletion zone for a new one that includes the automatic-border-fitting margins.
    ''' It does nothing until a segmentation definition and its AutoFormsPrep method are loaded,
    ''' because AddDeletionZone needs m_AFPPSeg.
    ''' </summary>
    Private Sub UpdateBackgroundRemoval()
        If m_XDoc Is Nothing OrElse m_FDSeg Is Nothing OrElse m_AFPPSeg Is Nothing Then Return
        Dim pageNr As Integer = m_dlgLocZone.PageToInt(m_XDoc, m_ZoneParent.PageNr)
        Dim inputImage As CscImage = DirectCast(m_XDoc.CDoc.Pages.ItemByIndex(pageNr).GetImage(), CscImage)
        Dim xres As Integer = CInt(inputImage.XResolution)
        Dim yres As Integer = CInt(inputImage.YResolution)
        If m_FDBR Is Nothing Then
            m_FDBR = New MpsFormDef
        End If
        ' BR
        If (m_AFPPBR Is Nothing) Then
            ' Created and attached only once; later calls reuse the same method, so this path adds
            ' one AutoForms step to the BR definition.
            m_AFPPBR = New CscAutoFormsPreprocessing
            m_FDBR.Preprocessing.AddPrepMethod(m_AFPPBR)
        End If
        Dim left As Integer = UnitOfMeasurementConverter.ToPixel(m_ZoneParent.Left, xres)
        Dim top As Integer = UnitOfMeasurementConverter.ToPixel(m_ZoneParent.Top, yres)
        Dim width As Integer = UnitOfMeasurementConverter.ToPixel(m_ZoneParent.Width, xres)
        Dim height As Integer = UnitOfMeasurementConverter.ToPixel(m_ZoneParent.Height, yres)
        ' -1 means this dialog has no deletion zone yet; deleting first keeps a single zone per
        ' parent zone instead of adding one on every update.
        If m_BRZoneId <> -1 Then
            m_AFPPBR.DelBDZ(m_BRZoneId)
        End If
        BackgroundRemoval.AddDeletionZone(m_AFPPBR, m_AFPPSeg, inputImage.Width, inputImage.Height, left, top, width, height, m_ZoneParent.ABFLeft, m_ZoneParent.ABFTop, m_ZoneParent.ABFRight, m_ZoneParent.ABFBottom)
        ' The new zone's index is taken as the last position: if three zones exist after the add,
        ' m_BRZoneId becomes 2, and the next update deletes zone 2.
        m_BRZoneId = m_AFPPBR.GetBDZCount() - 1
    End Sub

    Private Sub SaveBackgroundRemoval()
        ' The deletion zone is refreshed before saving, so the file always reflects the current
        ' parent-zone rectangle; with no sample folder only the in-memory definition changes.
        UpdateBackgroundRemoval()
        If m_SamplePath = "" Then Return
        If m_FDBR Is Nothing Then Return
        ' Save errors are shown to the user, and the preview still runs on the in-memory definition.
        Try
            ' The name holds the locator GUID and the page string, so each locator keeps its own
            ' BR file per page.
            m_FDBR.FileName = m_SamplePath & "\BR_" & m_ZoneLoc.GUID & "_" & m_dlgLocZone.PageToString(m_ZoneParent.PageNr) & ".mfd"
            m_FDBR.Save()
        Catch ex As Exception
            MessageBox.Show(ex.Message, AppTitle)
        End Try
    End Sub

    Private Sub LoadBackgroundRemoval()
        ' All four fields and the zone index are cleared first, so nothing from a previously
        ' edited zone survives an early return or a failed load.
        m_BRZoneId = -1
        m_FDSeg = Nothing
        m_FDBR = Nothing
        m_AFPPSeg = Nothing
        m_AFPPBR = Nothing
        If m_XDoc Is Nothing Then Return
        If m_SamplePath = "" Then Return
        Dim pageName As String = m_dlgLocZone.PageToString(m_ZoneParent.PageNr)
        Dim pageNr As Integer = m_dlgLocZone.PageToInt(m_XDoc, m_ZoneParent.PageNr)
        Dim fileName As String
        Try
            fileName = m_SamplePath & "\Seg_" & pageName & ".mfd"
            If System.IO.File.Exists(fileName) Then
                m_FDSeg = New MpsFormDef
                m_FDSeg.Load(fileName)
            End If
        Catch ex As Exception
            ' A missing or unreadable segmentation file leaves m_FDSeg Nothing, which later makes
            ' UpdateBackgroundRemoval a no-op.
            m_FDSeg = Nothing
        End Try

        Try
            ' The locator-specific file wins; the shared per-page BR_ file is only a fallback for
            ' reading, since saving always writes the GUID-specific name.
            fileName = m_SamplePath & "\BR_" & m_ZoneLoc.GUID & "_" & pageName & ".mfd"
            If Not System.IO.File.Exists(fileName) Then
                fileName = m_SamplePath & "\BR_" & pageName & ".mfd"
            End If
            If System.IO.File.Exists(fileName) Then
                m_FDBR = New MpsFormDef
                m_FDBR.Load(fileName)
            End If
        Catch ex As Exception
            m_FDBR = Nothing
        End Try

        If Not m_FDSeg Is Nothing Then
            ' Only the first preprocessing method named AutoFormsPrep is used, and it is cast to
            ' the concrete class.
            For i As Integer = 0 To m_FDSeg.Preprocessing.GetPrepMethodCount - 1
                Dim pp As IMpsFormPreprocessingMethod = m_FDSeg.Preprocessing.GetPrepMethod(i)
                If pp.Name = "AutoFormsPrep" Then
                    m_AFPPSeg = DirectCast(pp, CscAutoFormsPreprocessing)
                    Exit For
                End If
            Next
        End If

        If Not m_FDBR Is Nothing Then
            For i As Integer = 0 To m_FDBR.Preprocessing.GetPrepMethodCount - 1
                Dim pp As IMpsFormPreprocessingMethod = m_FDBR.Preprocessing.GetPrepMethod(i)
                If pp.Name = "AutoFormsPrep" Then
                    m_AFPPBR = DirectCast(pp, CscAutoFormsPreprocessing)
                    Exit For
                End If
            Next
        End If
        Dim inputImage As CscImage = DirectCast(m_XDoc.CDoc.Pages.ItemByIndex(pageNr).GetImage(), CscImage)
        Dim xres As Integer = CInt(inputImage.XResolution)
        Dim yres As Integer = CInt(inputImage.YResolution)
        Dim overviewParentSearchZoneLeft As Integer = UnitOfMeasurementConverter.ToPixel(m_ZoneParent.Left, xres)
        Dim overviewParentSearchZoneTop As Integer = UnitOfMeasurementConverter.ToPixel(m_ZoneParent.Top, yres)
        Dim overviewParentSearchZoneWidth As Integer = UnitOfMeasurementConverter.ToPixel(m_ZoneParent.Width, xres)
        Dim overviewParentSearchZoneHeight As Integer = UnitOfMeasurementConverter.ToPixel(m_ZoneParent.Height, yres)
        ' A stored deletion zone is matched only by exact pixel equality with the current parent
        ' zone; if the zone was moved or the resolution differs, the index stays -1 and the next
        ' update adds a zone without deleting the old one.
        If Not m_AFPPBR Is Nothing Then
            Dim count As Integer = m_AFPPBR.GetBDZCount()
            For i As Integer = 0 To count - 1
                Dim left As Integer
                Dim top As Integer
                Dim width As Integer
                Dim height As Integer
                m_AFPPBR.GetBDZ(i, left, top, width, height)
                If left = overviewParentSearchZoneLeft And top = overviewParentSearchZoneTop And width = overviewParentSearchZoneWidth And height = overviewParentSearchZoneHeight Then
                    m_BRZoneId = i
                    Exit For
                End If
            Next
        End If
        ' Blank-out regions are seeded from segmentation only for a new zone that has neither
        ' regions nor a matched deletion zone.
        If m_BlankoutRegions.Count = 0 And m_BRZoneId = -1 And m_bIsNewZone Then
            AddBlankoutRegionsFromFormdef(overviewParentSearchZoneLeft, overviewParentSearchZoneTop, overviewParentSearchZoneWidth, overviewParentSearchZoneHeight)
        End If
    End Sub

    ''' <summary>
    ''' Takes the segmentation entries of type 3 that overlap the zone, moves them into
    ''' zone-relative pixels, clips them to the zone and appends them as millimetre blank-out
    ''' regions.
    ''' </summary>
    Private Sub AddBlankoutRegionsFromFormdef(ByVal zoneLeft As Integer, ByVal zoneTop As Integer, ByVal zoneWidth As Integer, ByVal zoneHeight As Integer)
        Dim pageNr As Integer = m_dlgLocZone.PageToInt(m_XDoc, m_ZoneParent.PageNr)
        Dim xres As Integer = CInt(m_XDoc.CDoc.Pages.ItemByIndex(pageNr).GetImage().XResolution)
        Dim yres As Integer = CInt(m_XDoc.CDoc.Pages.ItemByIndex(pageNr).GetImage().YResolution)

        If m_AFPPSeg Is Nothing Then Return

        For j As Integer = 0 To m_AFPPSeg.GetGBDICount() - 1
            Dim left As Integer
            Dim top As Integer
            Dim width As Integer
            Dim height As Integer
            Dim type As Integer
            m_AFPPSeg.GetGBDI(j, left, top, width, height, type)

            If (type = 3) AndAlso IntersectsZone(left, top, width, height, zoneLeft, zoneTop, zoneWidth, zoneHeight) Then

                'translate in that way, that topleft of regions  at zonein top left of zone
                left -= zoneLeft
                top -= zoneTop
                'make sure Region is fully in zone
                If left < 0 Then
                    width += left
                    left = 0
                End If
                If top < 0 Then
                    height += top
                    top = 0
                End If
                ' Right and bottom edges are clipped after the left and top shifts, so the region
                ' never extends past the zone's width or height.
                If left + width > zoneWidth Then
                    width = zoneWidth - left
                End If
                If top + height > zoneHeight Then
                    height = zoneHeight - top
                End If

                Dim bmr = New K.CscAdvZoneLocBlankoutRegion
                bmr.Left = UnitOfMeasurementConverter.ToMillimeter(left, xres)
                bmr.Top = UnitOfMeasurementConverter.ToMillimeter(top, yres)
                bmr.Width = UnitOfMeasurementConverter.ToMillimeter(width, xres)
                bmr.Height = UnitOfMeasurementConverter.ToMillimeter(height, yres)
                m_BlankoutRegions.Append(bmr)
            End If
        Next
    End Sub

    ''' <summary>
    ''' True only when the overlap has positive area; shared edges don't count: an info rectangle at
    ''' left 0 with width 100 and a zone at left 100 give xMin = xMax = 100, which is false.
    ''' </summary>
    Private Function IntersectsZone(ByVal infoLeft As Integer, ByVal infoTop As Integer, ByVal infoWidth As Integer, ByVal infoHeight As Integer, ByVal zoneLeft As Integer, ByVal zoneTop As Integer, ByVal zoneWidth As Integer, ByVal zoneHeight As Integer) As Boolean
        Dim xMin As Integer = Math.Max(infoLeft, zoneLeft)
        Dim xMax As Integer = Math.Min(infoLeft + infoWidth, zoneLeft + zoneWidth)
        Dim yMin As Integer = Math.Max(infoTop, zoneTop)
        Dim yMax As Integer = Math.Min(infoTop + infoHeight, zoneTop + zoneHeight)

        Return xMin < xMax And yMin < yMax
    End Function

    ''' <summary>
    ''' Runs the single-zone registration with the requested steps and succeeds only if all three
    ''' images were produced; on failure all three are cleared, so none is left half-updated.
    ''' </summary>
    Private Function GenerateZoneFormsOut(ByVal withBackgroundRemoval As Boolean, ByVal withImagePreProcessing As Boolean, ByVal withAutomaticBorderFitting As Boolean, ByVal withBlankOutRegions As Boolean) As Boolean
        TestSingleZoneRegistration(True, withBackgroundRemoval, withImagePreProcessing, withAutomaticBorderFitting, withBlankOutRegions)
        If m_Image Is Nothing Or m_ZoneImageSmall Is Nothing Or m_ZoneImageSmallRotated Is Nothing Then
            m_Image = Nothing
            m_ZoneImageSmall = Nothing
            m_ZoneImageSmallRotated = Nothing
            Return False
        Else
            Return True
        End If
    End Function

#End Region

#Region "Varia"
    Private Sub Viewer_ZoneAdded(ByVal sender As Object, ByVal e As Galtarix.Memphis.Viewer._IMpsViewerEvents_ZoneAddedEvent) Handles Viewer.ZoneAdded
        ' Viewer zone events act only when neither m_UpdateViewerZones nor m_Prog is set, so zones
        ' changed by code are not handled as user edits.
        If (Not m_UpdateViewerZones) AndAlso (Not m_Prog) Then AddZone(e.zoneIndex)
    End Sub

    Private Sub Viewer_ZoneDeleted(ByVal sender As Object, ByVal e As Galtarix.Memphis.Viewer._IMpsViewerEvents_ZoneDeletedEvent) Handles Viewer.ZoneDeleted
        If (Not m_UpdateViewerZones) AndAlso (Not m_Prog) Then DeleteBlanckOutRegions(e.zoneIndex, True)
    End Sub

    Private Sub Viewer_ZoneMoved(ByVal sender As Object, ByVal e As Galtarix.Memphis.Viewer._IMpsViewerEvents_ZoneMovedEvent) Handles Viewer.ZoneMoved
        If (Not m_UpdateViewerZones) AndAlso (Not m_Prog) Then RepositionZone(e.zoneIndex)
    End Sub

    Private Sub Viewer_ZoneResized(ByVal sender As Object, ByVal e As Galtarix.Memphis.Viewer._IMpsViewerEvents_ZoneResizedEvent) Handles Viewer.ZoneResized
        If (Not m_UpdateViewerZones) AndAlso (Not m_Prog) Then RepositionZone(e.zoneIndex)
    End Sub

    Private Sub Viewer_ZoneSelectionChanged(ByVal sender As Object, ByVal e As Galtarix.Memphis.Viewer._IMpsViewerEvents_ZoneSelectionChangedEvent) Handles Viewer.ZoneSelectionChanged
        If Not m_Prog AndAlso Not m_bEditing Then
            ' The viewer zone's LongTag is used directly as the GridBOR row index, so tags must
            ' stay in step with the grid rows.
            Dim MpsZone As MpsSelectionZone = Viewer.Zones.Item(e.zoneIndex)
            Me.GridBOR.ListIndex = MpsZone.LongTag
            Me.GridBOR.Selected(MpsZone.LongTag) = True
        End If
    End Sub
    ''' <summary>
    ''' Text that fails to parse becomes 0, and the result is clamped to ±100000; for example
    ''' "250000" yields 100000.
    ''' </summary>
    Private Function ConvertToDouble(ByVal s As String) As Double
        Dim d As Double
        Try
            d = CDbl(s)
        Catch ex As Exception
            d = 0
        End Try
        Return Math.Max(Math.Min(d, 100000), -100000)
    End Function

    ''' <summary>
    ''' Takes the resolution from the viewer's loaded document, then from m_Image, and returns 0
    ''' when neither is available.
    ''' </summary>
    Private Function GetXResolution() As Double
        If Me.Viewer.Document IsNot Nothing Then
            Return Me.Viewer.DocProps.XRes
        ElseIf m_Image IsNot Nothing Then
            Return CType(m_Image, Galtarix.Cascade.Image.ICscImage).XResolution
        End If
        Return 0
    End Function

    Private Function GetYResolution() As Double
        If Me.Viewer.Document IsNot Nothing Then
            Return Me.Viewer.DocProps.YRes
        ElseIf m_Image IsNot Nothing Then
            Return m_Image.YResolution
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Maps a pixel rectangle between unrotated and rotated zone coordinates; rotations 0 and 1
    ''' leave it unchanged, and 2 and 4 also swap width and height. The size comes from the parent
    ''' zone at the viewer's resolution, and the max values are inclusive last-pixel indexes.
    ''' </summary>
    Private Sub RotateCoords(ByVal toViewer As Boolean, ByRef corordinateLeft As Integer, ByRef corordinateTop As Integer, ByRef corordinateWidth As Integer, ByRef corordinateHeight As Integer)
        If (m_ZoneParent.Rotation = 0 Or m_ZoneParent.Rotation = 1) Then Return
        'Rotation = 3: Rotated by -180, top left = bottom right
        Dim widthPixels As Integer = CInt(UnitOfMeasurementConverter.ToPixel(m_ZoneParent.Width, Me.Viewer.DocProps.XRes))
        Dim heightPixels As Integer = CInt(UnitOfMeasurementConverter.ToPixel(m_ZoneParent.Height, Me.Viewer.DocProps.YRes))
        Dim widthMax As Integer = widthPixels - 1
        Dim heightMax As Integer = heightPixels - 1

        'original RectCOOrd
        Dim x0 As Integer = corordinateLeft
        Dim y0 As Integer = corordinateTop
        Dim w0 As Integer = corordinateWidth
        Dim h0 As Integer = corordinateHeight
        Dim x1 As Integer = x0 + w0 - 1
        Dim y1 As Integer = y0 + h0 - 1

        If toViewer Then ' Lastangabe gedreht -> OriginalLastangabe (nur screen)
            Select Case m_ZoneParent.Rotation
                Case 2 ' mal 90
                    corordinateLeft = y0
                    corordinateTop = widthMax - x1
                    corordinateWidth = h0
                    corordinateHeight = w0
                Case 3 ' mal -180
                    ' Example: a zone of 200x100 px gives widthMax 199 and heightMax 99; the
                    ' rectangle (10,20,30,40) has x1 39 and y1 59, so it maps to (160,40) with the
                    ' same size.
                    corordinateLeft = widthMax - x1
                    corordinateTop = heightMax - y1
                Case 4 ' mal -90, mal 270
                    corordinateLeft = heightMax - y1
                    corordinateTop = x0
                    corordinateWidth = h0
                    corordinateHeight = w0
            End Select
        Else ' OriginalAngabe gedreht -> Lastangabe (z.B. viewerselectionzone -> svcCoordiinates für RepositionZone)
            Select Case m_ZoneParent.Rotation
                Case 2
                    corordinateLeft = widthMax - y1
                    corordinateTop = x0
                    corordinateWidth = h0
                    corordinateHeight = w0
                Case 3
                    corordinateLeft = widthMax - x1
                    corordinateTop = heightMax - y1
                Case 4
                    corordinateLeft = y0
                    corordinateTop = heightMax - x1
                    corordinateWidth = h0
                    corordinateHeight = w0
            End Select
        End If
    End Sub

#End Region
#Region "Help"

    Public Delegate Sub ShowHelpEventHandler(ByVal topicId As Integer)

    ''' <summary>
    ''' Tab 1 opens the image-cleanup help, tab 2 the anchor-mapping help, and any other tab the
    ''' general topic.
    ''' </summary>
    Private Sub InternalShowHelp()
        Dim pageIndex As Integer = tabLocZone.ActiveTab.Index
        If pageIndex = 1 Then
            RaiseEvent ShowHelp(HELP_CONTEXT_ID_IMAGECLEANUP)
        ElseIf pageIndex = 2 Then
            RaiseEvent ShowHelp(HELP_CONTEXT_ID_ANCHORMAPPING)
        Else
            RaiseEvent ShowHelp(HELP_CONTEXT_ID_GENERAL)
        End If
    End Sub

#End Region

    Private Sub PerformPreprocessing(ByVal withBackgroundRemoval As Boolean, ByVal withImagePreProcessing As Boolean, ByVal withAutomaticBorderFitting As Boolean, ByVal withBlankOutRegions As Boolean)
        ' Runs only when exactly one zone is selected; background removal is saved first so the
        ' generated image uses the current deletion zone.
        If m_vSelectedZones.Count <> 1 Then Return
        Cursor = Cursors.WaitCursor
        If withBackgroundRemoval Then SaveBackgroundRemoval()
        ' Cleared first, so the viewer shows only an image produced by this run, or nothing.
        m_ZoneImageFOSmallRotated = Nothing
        If Not GenerateZoneFormsOut(withBackgroundRemoval, withImagePreProcessing, withAutomaticBorderFitting, withBlankOutRegions) Then
            ' On failure the test checkboxes are unchecked; when m_bEditing is not already set it
            ' is raised around the change and then cleared, so the caller's editing state is kept.
            If m_bEditing Then
                chkBRTest.Checked = False
                chkIPPTest.Checked = False
                chkABFTest.Checked = False
            Else
                m_bEditing = True
                chkBRTest.Checked = False
                chkIPPTest.Checked = False
                chkABFTest.Checked = False
                m_bEditing = False
            End If
            Viewer.Document = m_ZoneImageSmallRotated
        Else
            Viewer.Document = m_ZoneImageFOSmallRotated
        End If
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Unchecks every test option under m_bEditing and reruns preprocessing with all steps off,
    ''' which puts the plain zone image back in the viewer.
    ''' </summary>
    Private Sub CancelTestMode()
        m_bEditing = True
        chkBRTest.Checked = False
        chkABFTest.Checked = False
        chkIPPTest.Checked = False
        PerformPreprocessing(False, False, False, False)
        m_bEditing = False
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
#Region "Test"

    ''' <summary>
    ''' Needs the locator, the document and both zones. It turns the test options on when automatic
    ''' border fitting is off, with background removal only when that is enabled, and then runs the
    ''' full preprocessing preview and the locator test.
    ''' </summary>
    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click
        If m_ZoneLoc Is Nothing Then Return
        If m_XDoc Is Nothing Then Return
        If m_ZoneParent Is Nothing Or m_ZoneChild Is Nothing Then Return
        Cursor = Cursors.WaitCursor
        tbTest.Clear()
        Dim ResultText As String

        Dim ResultConfidence As Double

        If Not chkABFTest.Checked Then
            m_bEditing = True
            If chkBREnable.Checked Then chkBRTest.Checked = True
            chkIPPTest.Checked = True
            chkABFTest.Checked = True
            m_bEditing = False
        End If
        ' All four steps are requested here whatever the checkboxes show.
        PerformPreprocessing(True, True, True, True)
        ' Kept set during the locator call so viewer selection events raised meanwhile don't move
        ' the grid row.
        m_bEditing = True
        SaveBackgroundRemoval()
        ResultText = ""
        Dim ResultExplain As String = ""
        Try
            m_ZoneLoc.TestSingleZone(m_XDoc, m_XDoc.CDoc.Pages.ItemByIndex(m_dlgLocZone.PageToInt(m_XDoc, m_ZoneParent.PageNr)).GetImage, m_ZoneChild, ResultText, ResultConfidence, ResultExplain)
        Catch ex As Exception
            MessageBox.Show(String.Format(ErrorLocateTest, ex.Message), AppTitle)
        End Try
        m_bEditing = False
        If ResultExplain.Length > 0 Then
            ' Confidence is shown as a percentage with two decimals, e.g. 0.873 becomes 87.30%,
            ' and the explanation line appears only when the locator returns one.
            tbTest.Text = Confidence & ": " & ResultConfidence.ToString("0.00%") & NewLine & ResultExplain & NewLine & Result & ": " & ResultText
        Else
            tbTest.Text = Confidence & ": " & ResultConfidence.ToString("0.00%") & NewLine & ResultText
        End If
        Me.Cursor = Cursors.Default
    End Sub

#End Region

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub CtlAnchorMapping_Modified() Handles CtlAnchorMapping.Modified
        ' Any change in the anchor-mapping control marks the dialog as modified.
        Modified = True
    End Sub
End Class
