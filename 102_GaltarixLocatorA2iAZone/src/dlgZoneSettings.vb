' Provides a settings dialog for one zone of a zone locator. It shows the zone's area of a
' document page in a viewer, lets the user edit the name, page, position and size (in millimetres)
' and the BR flag, and runs a locate test. Init sorts the zone into standalone, parent or child.
' It then loads the per-page Seg and BR form definitions from the sample folder, cuts out and
' rotates the zone image, and fills the controls. Geometry edits are written straight into the
' parent zone object and trigger a redraw, while m_UpdateData and m_bEditing keep control events
' raised by code from being treated as user edits. On test and on close, the BR form definition is
' rebuilt from the zone rectangle and saved; on close the name is also checked for uniqueness
' before it is written to the zone.
Option Strict Off
Option Explicit On

Imports Galtarix.Cascade
Imports Galtarix.Memphis.Forms
Imports Galtarix.Memphis.Viewer
Imports System.Runtime.InteropServices
Imports Galtarix.Cascade.Forms
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Shared.modMain
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.AutoFormsPreProc
Imports System.IO

Public Class dlgZoneSettings
    Inherits System.Windows.Forms.Form

    Private Const RESOLUTION_A2IA As Double = 200.0
    ''' <summary>
    ''' Millimetres per inch; every mm-to-pixel conversion here is mm * resolution / 25.4, so 50.8
    ''' mm at 200 dpi gives 400 pixels.
    ''' </summary>
    Private Const CONST_INCH As Double = 25.4
    ''' <summary>
    ''' Number of page entries offered in the page combo when there is no document to count pages
    ''' from.
    ''' </summary>
    Private Const CONST_DEF_PAGES As Integer = 10
    Private Const CONST_WIDTH_MM As Double = 297.0
    Private Const CONST_HEIGHT_MM As Double = 297.0

    Private ZoneBackColor As UInteger = Convert.ToUInt32(RGB(255, 255, 192))
    Private ZoneBorderColor As UInteger = Convert.ToUInt32(RGB(128, 128, 128))
    Private m_ResMgr As New System.Resources.ResourceManager("Galtarix.Locator.A2iAZone.dlgZoneSettings_lng", GetType(dlgZoneSettings).Module.Assembly)
    ''' <summary>
    ''' Maps a page combo index to the stored page number: index 0 maps to -1 (the "Last" entry),
    ''' and index k maps to page k - 1.
    ''' </summary>
    Private m_HashComboPage As New Hashtable
    Private m_ZoneLoc As A2iAZoneLoc.CscA2iAZoneLocator
    Private m_dlgLocZone As dlgLocZone
    Private m_Zones As A2iAZoneLoc.CscA2iAZoneLocZones
    ''' <summary>
    ''' Zone whose page, geometry, rotation and BR flag this dialog reads and edits; it is the same
    ''' object as m_ZoneChild unless a child zone was passed to Init.
    ''' </summary>
    Private m_ZoneParent As A2iAZoneLoc.CscA2iAZoneLocZone
    ''' <summary>
    ''' Zone passed to Init; it supplies the name, is renamed on close and is the zone used by the
    ''' locate test.
    ''' </summary>
    Private m_ZoneChild As A2iAZoneLoc.CscA2iAZoneLocZone
    Private m_XDoc As CscXDocument
    Private m_Image As Image.CscImage
    Private m_ZoneImageSmall As Image.CscImage
    Private m_ZoneImageSmallRotated As Image.CscImage               'used to display ZoneImageSmall (ZoneImage rotated)
    Private m_ZoneName As String
    Private m_Modified As Boolean
    ''' <summary>
    ''' While True, value-changed handlers return at once, so that control values written by code
    ''' are not taken as edits.
    ''' </summary>
    Private m_UpdateData As Boolean                                 'set to true during update procedure, in order to avoit addition events occurrence
    ''' <summary>
    ''' Reentrancy guard around changes to the BR test checkbox; when code unticks the box with this
    ''' set, chkBRTest_CheckedChanged does nothing.
    ''' </summary>
    Private m_bEditing As Boolean = False
    Private m_bInitialized As Boolean
    Private m_Project As CscProject
    Private m_SamplePath As String                                  'path to directory with project files
    Private m_bEditable As Boolean                                  'denotes if it's possible to edit XDocument - it's possible only for sample 0
    Private m_bIsNewZone As Boolean
    Private m_ZoneRecognizing As MpsZoneRecognizing
    Private m_IsChild As Boolean                                    'set to true if zone child is edited (special logic)
    Private m_IsMember As Boolean                                   'set to true if zone is a group member
    Private m_IsParent As Boolean                                   'set to true if zone parent is edited
    Private m_IsGroup As Boolean                                    'set to true if zone is a group
    Private m_FDSeg As MpsFormDef
    Private m_FDBR As MpsFormDef
    Private m_AFPPSeg As CscAutoFormsPreprocessing
    Private m_AFPPBR As CscAutoFormsPreprocessing
    Private m_ZoneImageFOLarge As Image.CscImage                     ' front only, larger image created with perspective correction
    Private m_ZoneImageFOSmall As Image.CscImage
    Private m_ZoneImageFOSmallRotated As Image.CscImage
    ''' <summary>
    ''' Index of the BR box inside m_AFPPBR that matches the zone rectangle; -1 means no match, and
    ''' UpdateBR then appends a box without deleting one.
    ''' </summary>
    Private m_BRZoneId As Integer                                    'in project BR zone corresponding to child zone
    ''' <summary>
    ''' The four registered rectangle fields are in pixels of the page image and are shared by
    ''' UpdateImage, GenerateZoneFO and PerformABF.
    ''' </summary>
    Private m_ZLeftR As Integer                                      'left corrdinated after registration recalculation
    Private m_ZTopR As Integer                                       'top corrdinates after registration recalculation
    Private m_ZWidthR As Integer                                     'width after registration recalculation
    Private m_ZHeightR As Integer                                    'heigh tafter registration recalculation
    Private m_OMRProc As CscOMRProcessing                            'used during ABF
    Private Const lCONTEXTID As Integer = 1253

    '-------------------------------------------------------------------
    'PUBLIC INTERFACE
    '-------------------------------------------------------------------

    Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Must be called before the dialog is shown; it binds the zone and its context, works out the
    ''' zone's role, loads BR data and fills all controls.
    ''' </summary>
    Public Sub Init(ByVal Zone As A2iAZoneLoc.CscA2iAZoneLocZone, _
                    ByVal ZoneLoc As A2iAZoneLoc.CscA2iAZoneLocator, _
                    ByVal XDoc As CscXDocument, _
                    ByVal Project As CscProject, _
                    ByVal dlgLocZone As dlgLocZone, _
                    ByVal bIsNewZone As Boolean)

        m_bInitialized = False

        m_ZoneLoc = ZoneLoc
        ' ParentId -1 marks a standalone zone and a ParentId equal to the zone's own Id marks a
        ' parent; in both cases parent and child fields point to the same zone.
        m_Zones = m_ZoneLoc.Zones

        'check if the zone is the parent one
        If (Zone.ParentId = -1) Then
            m_ZoneParent = Zone
            m_ZoneChild = Zone
            m_IsChild = False
            m_IsParent = False
        ElseIf (Zone.ParentId = Zone.Id) Then
            m_ZoneParent = Zone
            m_ZoneChild = Zone
            m_IsChild = False
            m_IsParent = True
        Else
            ' For a child, geometry is taken from and written to the parent zone found by id,
            ' while the name stays with the child.
            m_ZoneParent = m_Zones.ItemById(Zone.ParentId)
            m_ZoneChild = Zone
            m_IsChild = True
            m_IsParent = False
        End If

        'check if the zone is a group member
        If (Zone.GroupId = -1) Then
            m_IsMember = False
            m_IsGroup = False
        ElseIf (Zone.GroupId = Zone.Id) Then
            m_IsMember = False
            m_IsGroup = True
        Else
            ' Any GroupId other than -1 or the zone's own Id makes the zone a member of another
            ' zone's group.
            m_IsMember = True
            m_IsGroup = False
        End If

        m_XDoc = XDoc
        m_Project = Project
        m_dlgLocZone = dlgLocZone
        m_bIsNewZone = bIsNewZone

        m_ZoneName = m_ZoneChild.Name

        ' Every path that does not find a class sample folder leaves m_SamplePath empty, which
        ' disables editing here and also makes LoadBR and SaveBR skip all file access.
        If (Not m_Project Is Nothing) Then
            If (Not m_ZoneLoc Is Nothing) Then
                If (m_ZoneLoc.ClassID <> 0) Then
                    m_SamplePath = m_dlgLocZone.GetSamplePath(m_ZoneLoc.ClassID)
                    'XDoc is editable if it's from Sample 0
                    m_bEditable = (Not XDoc Is Nothing) AndAlso (XDoc.FileName = m_SamplePath & "\Sample0.xdc")
                Else
                    m_SamplePath = ""
                    m_bEditable = False
                End If
            Else
                m_SamplePath = ""
                m_bEditable = False
            End If
        Else
            m_SamplePath = ""
            m_bEditable = False
        End If

        If m_IsMember Then
            Dim Group As A2iAZoneLoc.CscA2iAZoneLocZone
            Group = m_Zones.ItemById(Zone.GroupId)
        End If

        Me.Text = String.Format(m_ResMgr.GetString("SettingsForZone"), m_ZoneName)

        m_Modified = False
        m_UpdateData = False

        ' LoadBR must run before UpdateControls, because CheckBRControls decides from the loaded
        ' Seg data whether BR can be used.
        LoadBR()

        UpdateImage()
        UpdateControls()

        ' UpdateData runs last, under its own m_UpdateData guard, so filling the controls does not
        ' mark the zone as modified.
        UpdateData()

        m_bInitialized = True
    End Sub

    ''' <summary>
    ''' Becomes True on any edit of the name, page, geometry or BR flag, and stays True for the life
    ''' of the dialog.
    ''' </summary>
    Public ReadOnly Property Modified() As Boolean
        Get
            Return m_Modified
        End Get
    End Property

    'update Bor viewer with current image
    Private Sub UpdateImage()
        Dim iPage As Integer
        Dim AR As CscAutoRegistration = Nothing
        Dim MatchResult As CscMatchResult = Nothing

        ' Viewer and image fields are cleared first, so each early exit below leaves an empty
        ' viewer and no stale zone image.
        ViewerBOR.Clear()
        ViewerBOR.Document = Nothing
        m_Image = Nothing

        m_ZoneImageSmall = Nothing
        m_ZoneImageSmallRotated = Nothing

        If m_XDoc Is Nothing Then Exit Sub
        If m_ZoneParent Is Nothing Or m_ZoneChild Is Nothing Then Exit Sub
        ' Converts the zone's stored page number into an index into the document's pages, and the
        ' image of that page is the one used.
        iPage = m_dlgLocZone.PageToInt(m_XDoc, m_ZoneParent.PageNr)
        m_Image = m_XDoc.CDoc.Pages.ItemByIndex(iPage).GetImage
        If (m_Image Is Nothing) Then Exit Sub

        Dim iX As Integer, iY As Integer, iR As Integer, iB As Integer
        Dim iW As Integer, iH As Integer
        ' Zone geometry is held in millimetres; for example, Left 25.4 mm on a 300 dpi image gives
        ' iX = 300 pixels.
        iX = CInt(m_ZoneParent.Left * m_Image.XResolution / CONST_INCH)
        iY = CInt(m_ZoneParent.Top * m_Image.YResolution / CONST_INCH)
        iW = CInt(m_ZoneParent.Width * m_Image.XResolution / CONST_INCH)
        iH = CInt(m_ZoneParent.Height * m_Image.YResolution / CONST_INCH)

        ' Looks up the registration for this page; if either result comes back Nothing, the
        ' unregistered rectangle is used as it is.
        m_dlgLocZone.GetAR.GetRegistration(m_Image, m_XDoc, m_ZoneParent.PageNr, AR, MatchResult)

        m_ZLeftR = iX
        m_ZTopR = iY
        If MatchResult Is Nothing Or AR Is Nothing Then
            m_ZWidthR = iW
            m_ZHeightR = iH
            MatchResult = New CscMatchResult
        Else
            ' Corners are inclusive: Left 400 with width 100 gives right 499, and after mapping
            ' the width is recomputed as right - left + 1.
            iR = m_ZLeftR + iW - 1
            iB = m_ZTopR + iH - 1
            If (m_ZoneLoc.Registration <> A2iAZoneLoc.CscA2iAZoneLocRegType.A2iAZLRegNone) AndAlso _
              m_ZoneLoc.RegistrationLocalMatch Then
                ' Errors from local matching are ignored, which leaves the corners unregistered
                ' but still usable.
                Try
                    AR.LocalMatchZone2(m_Image, MatchResult, m_ZLeftR, m_ZTopR, iR, iB)
                Catch ex As Exception
                End Try
            Else
                ' Without local matching, both corners are mapped through the match result, so a
                ' rotated or shifted page can change width and height.
                MatchResult.ProjectCoordinates(m_ZLeftR, m_ZTopR)
                MatchResult.ProjectCoordinates(iR, iB)
            End If
            m_ZWidthR = iR - m_ZLeftR + 1
            m_ZHeightR = iB - m_ZTopR + 1
        End If

        ' The rectangle is clipped to the image, first at the right and bottom, then at the left
        ' and top, then at the right and bottom again; for example, left -10 and width 100 become
        ' left 0 and width 90.
        If (m_ZLeftR + m_ZWidthR) > m_Image.Width Then
            m_ZWidthR = m_Image.Width - m_ZLeftR
        End If
        If (m_ZTopR + m_ZHeightR) > m_Image.Height Then
            m_ZHeightR = m_Image.Height - m_ZTopR
        End If
        If (m_ZLeftR < 0) Then
            m_ZWidthR = m_ZWidthR + m_ZLeftR
            m_ZLeftR = 0
        End If
        If (m_ZTopR < 0) Then
            m_ZHeightR = m_ZHeightR + m_ZTopR
            m_ZTopR = 0
        End If
        If (m_ZLeftR + m_ZWidthR) > m_Image.Width Then
            m_ZWidthR = m_Image.Width - m_ZLeftR
        End If
        If (m_ZTopR + m_ZHeightR) > m_Image.Height Then
            m_ZHeightR = m_Image.Height - m_ZTopR
        End If

        ' An empty or fully off-page rectangle produces no zone image, and the viewer then shows
        ' nothing.
        If (m_ZWidthR > 0 And m_ZHeightR > 0) Then
            m_ZoneImageSmall = New Image.CscImage
            m_ZoneImageSmall.CreateImage(XDoc.CscImageColorFormat.A2iACF_BINARY, m_ZWidthR, m_ZHeightR, m_Image.XResolution, m_Image.YResolution)

            m_ZoneImageSmall.CopyRectSafe(m_Image, m_ZLeftR, m_ZTopR, 0, 0, m_ZWidthR, m_ZHeightR, True)

            m_ZoneImageSmallRotated = New Image.CscImage
            m_ZoneImageSmallRotated.CreateImage(XDoc.CscImageColorFormat.A2iACF_BINARY, m_ZWidthR, m_ZHeightR, m_Image.XResolution, m_Image.YResolution)
            ' The rotated image is a separate copy, so rotating it leaves m_ZoneImageSmall in page
            ' orientation.
            m_ZoneImageSmallRotated.CopyRectSafe(m_ZoneImageSmall, 0, 0, 0, 0, m_ZWidthR, m_ZHeightR, False)
            ' Rotation 90 turns the image left and 270 turns it right; rotation 0 and any other
            ' value leave the copy unrotated.
            Select Case m_ZoneParent.Rotation
                Case A2iAZoneLoc.CscA2iAZoneLocZoneRotation.A2IAZL_ROTATION_90
                    m_ZoneImageSmallRotated.RotateImage(XDoc.CscRotationInfo.A2iAINFO_ROTATE_LEFT)
                Case A2iAZoneLoc.CscA2iAZoneLocZoneRotation.A2IAZL_ROTATION_180
                    m_ZoneImageSmallRotated.RotateImage(XDoc.CscRotationInfo.A2iAINFO_ROTATE_180)
                Case A2iAZoneLoc.CscA2iAZoneLocZoneRotation.A2IAZL_ROTATION_270
                    m_ZoneImageSmallRotated.RotateImage(XDoc.CscRotationInfo.A2iAINFO_ROTATE_RIGHT)
            End Select
        Else
            m_ZoneImageSmall = Nothing
            m_ZoneImageSmallRotated = Nothing
        End If

        ViewerBOR.Document = m_ZoneImageSmallRotated
        ViewerBOR.ZoomMode = MpsZoomMode.A2iAVIEWER_ZOOM_WINDOW
    End Sub

    'update controls
    Private Sub UpdateControls()
        ' Position, size and page can be edited only for the editable sample document.
        lblLeft.Enabled = m_bEditable
        nudLeft.Enabled = m_bEditable
        lblTop.Enabled = m_bEditable
        nudTop.Enabled = m_bEditable
        lblWidth.Enabled = m_bEditable
        nudWidth.Enabled = m_bEditable
        lblHeight.Enabled = m_bEditable
        nudHeight.Enabled = m_bEditable
        cmbPage.Enabled = m_bEditable

		BOR_UpdateControls()

		CheckBRControls()

        btnTest.Enabled = True

		' A child zone borrows its geometry and BR settings from its parent, so these groups are
		' locked when a child is edited.
		grpGeneral.Enabled = Not m_IsChild
		grpBR.Enabled = Not m_IsChild

		' These assignments run after BOR_UpdateControls and override its viewer permissions, so a
		' child zone can never be changed in the viewer.
		ViewerBOR.AllowDeletion = Not m_IsChild And m_bEditable
		ViewerBOR.AllowInsert = Not m_IsChild And m_bEditable
		ViewerBOR.AllowMove = Not m_IsChild And m_bEditable
		ViewerBOR.AllowResize = Not m_IsChild And m_bEditable
		ViewerBOR.AllowSelection = Not m_IsChild And m_bEditable
	End Sub

    Private Sub BOR_UpdateControls()
        ' The placeholder label is shown instead of the viewer when the page image could not be
        ' obtained.
        lblBOR.Visible = m_Image Is Nothing
        ViewerBOR.Visible = Not lblBOR.Visible
        ViewerBOR.AllowDeletion = m_bEditable
        ViewerBOR.AllowInsert = m_bEditable
        ViewerBOR.AllowMove = m_bEditable
        ViewerBOR.AllowResize = m_bEditable
        ViewerBOR.AllowSelection = m_bEditable
    End Sub

    'set real values into edit and combo controls
    Private Sub UpdateData()
        If m_ZoneParent Is Nothing Or m_ZoneChild Is Nothing Then Exit Sub

        ' The page combo is rebuilt by InitPageCombo after its text is set, and the final
        ' selection comes from the stored page number.
        m_UpdateData = True

        tbName.Text = m_ZoneName
        chkBREnable.Checked = m_ZoneParent.PerformBR
        CheckBRControls()

        nudLeft.Value = m_ZoneParent.Left
        nudTop.Value = m_ZoneParent.Top
        nudWidth.Value = m_ZoneParent.Width
        nudHeight.Value = m_ZoneParent.Height
        cmbPage.Text = m_dlgLocZone.PageToStringGUI(m_ZoneParent.PageNr)
        InitPageCombo(m_ZoneParent.PageNr)

        m_UpdateData = False
    End Sub

    Private Sub CheckMinMax()
    End Sub

    Private Sub InitPageCombo(ByVal MP As Integer)
        Dim i As Integer, iCount As Integer, iIndexSel As Integer

        ' Example: with 3 pages and MP = 1, the items are "Last", "1", "2", "3", the hash maps
        ' 0→-1, 1→0, 2→1, 3→2, and index 2 is selected; if MP matches nothing, the selection stays
        ' -1.
        If (m_XDoc Is Nothing) Then iCount = CONST_DEF_PAGES Else iCount = m_XDoc.CDoc.Pages.Count
        iIndexSel = -1
        m_HashComboPage.Clear()
        cmbPage.Items.Clear()
        m_HashComboPage.Add(0, -1)
        cmbPage.Items.Add(m_ResMgr.GetString("Last"))
        If (MP = -1) Then
            iIndexSel = 0
        End If
        For i = 0 To iCount - 1
            m_HashComboPage.Add(i + 1, i)
            cmbPage.Items.Add((i + 1).ToString)
            If (i = MP) Then
                iIndexSel = i + 1
            End If
        Next
        cmbPage.SelectedIndex = iIndexSel
    End Sub

    'set focus to a name control, if this form is used to create new zone
    Private Sub dlgZoneSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only a new zone gets the focus in the name box, so a name can be typed at once.
        If m_bIsNewZone Then
            tbName.Focus()
            tbName.Select()
        End If
    End Sub

	Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Call InternalShowHelp()
	End Sub

	Private Sub dlgZoneSettings_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		If (e.KeyCode = Keys.F1) Then
			'F1
            Call InternalShowHelp()
		End If
	End Sub

    Private Sub chkBRTest_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBRTest.CheckedChanged
        ' When the box was changed by code inside a guarded section, the preprocessing already
        ' running is not started again.
        If m_bEditing Then Exit Sub
        m_bEditing = True
        PerformPreprocessing()
        m_bEditing = False
    End Sub

    Private Sub chkBREnable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBREnable.CheckedChanged
        If m_ZoneParent Is Nothing Or m_ZoneChild Is Nothing Then Exit Sub
        ' Setting the checkbox from UpdateData must not change the zone.
        If m_UpdateData Then Exit Sub
        m_bEditing = True
        m_ZoneParent.PerformBR = chkBREnable.Checked
        m_Modified = True
        CheckBRControls()
        ' The test view depends on the old BR setting, so it is switched off; m_bEditing stops its
        ' handler, and PerformPreprocessing then redraws the plain image.
        If chkBRTest.Checked Then chkBRTest.Checked = False
        PerformPreprocessing()
        m_bEditing = False
    End Sub

    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click
        Dim dConfidence As Double
        Dim bstrValue As String = "", bstrInitial As String = ""
        Dim oEx As Exception

        If m_ZoneLoc Is Nothing Then Exit Sub
        If m_XDoc Is Nothing Then Exit Sub

        If m_ZoneParent Is Nothing Or m_ZoneChild Is Nothing Then Exit Sub

        Me.Cursor = Cursors.WaitCursor
        ' A2i zone result subfield
        Dim oXDocSF As New XDoc.CscXDocSubField
        tbTest.Clear()

        ' SaveBR rebuilds the BR box from the current rectangle and writes it before LocateTest,
        ' so the test sees the latest setup.
        m_bEditing = True
        SaveBR()
        Try
            ' Errors are shown but not rethrown; the result box is then filled with whatever value
            ' and confidence remain, at first an empty value and 0.
            m_ZoneLoc.LocateTest(m_XDoc, m_ZoneChild, bstrValue, dConfidence, bstrInitial)
        Catch oEx
            MessageBox.Show(oEx.Message, AppTitle)
        End Try
        m_bEditing = False

        ' Confidence is shown as a percentage (0.8734 becomes "87.34%"), and a non-empty initial
        ' value is shown on its own line before the result.
        If bstrInitial.Length > 0 Then
            tbTest.Text = m_ResMgr.GetString("Confidence") & ": " & dConfidence.ToString("0.00%") & vbCrLf & _
                            bstrInitial & vbCrLf & m_ResMgr.GetString("Result") & ": " & bstrValue
        Else
            tbTest.Text = m_ResMgr.GetString("Confidence") & ": " & dConfidence.ToString("0.00%") & vbCrLf & bstrValue
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Close()
    End Sub

    Private Sub tbName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbName.TextChanged
        If m_ZoneParent Is Nothing Or m_ZoneChild Is Nothing Then Exit Sub
        If m_UpdateData Then Exit Sub
        ' The typed name is only kept here; it is checked and written to the zone when the dialog
        ' closes.
        m_ZoneName = tbName.Text
        m_Modified = True
    End Sub

    Private Sub cmbPage_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPage.SelectionChanged
        If m_ZoneParent Is Nothing Or m_ZoneChild Is Nothing Then Exit Sub
        If m_UpdateData Then Exit Sub

        If cmbPage.SelectedIndex >= 0 Then
            ' The page is looked up through the hash; for example, index 0 ("Last") stores -1. The
            ' BR files and image are reloaded for that page.
            m_ZoneParent.PageNr = CInt(m_HashComboPage(cmbPage.SelectedIndex))
            LoadBR()
            UpdateImage()
            CheckBRControls()
            CheckMinMax()
        End If
        m_Modified = True
	End Sub

    Private Sub nudLeft_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudLeft.ValueChanged
        Dim dDif As Double
        If m_ZoneParent Is Nothing Or m_ZoneChild Is Nothing Then Exit Sub
        If m_UpdateData Then Exit Sub
		CheckMinMax()
        ' The new value is in millimetres and is written straight into the parent zone, so it
        ' stays changed even if the dialog is later closed without any other action.
        dDif = m_ZoneParent.Left
        m_ZoneParent.Left = Convert.ToDouble(nudLeft.Value)
        dDif = dDif - m_ZoneParent.Left
        ' m_UpdateData is set while the test view is cancelled, so control changes made by that
        ' step are not handled as edits.
        m_UpdateData = True
        CancelTestMode()
        m_UpdateData = False
        m_Modified = True
    End Sub

    Private Sub nudTop_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudTop.ValueChanged
        Dim dDif As Double
        If m_ZoneParent Is Nothing Or m_ZoneChild Is Nothing Then Exit Sub
        If m_UpdateData Then Exit Sub
		CheckMinMax()
        dDif = m_ZoneParent.Top
        m_ZoneParent.Top = Convert.ToDouble(nudTop.Value)
        dDif = dDif - m_ZoneParent.Top
        m_UpdateData = True
        CancelTestMode()
        m_UpdateData = False
        m_Modified = True
    End Sub

    Private Sub nudWidth_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudWidth.ValueChanged
        If m_ZoneParent Is Nothing Or m_ZoneChild Is Nothing Then Exit Sub
        If m_UpdateData Then Exit Sub
		CheckMinMax()
        ' Width and height follow the same pattern as Left and Top, and CancelTestMode redraws the
        ' zone with the new size.
        m_ZoneParent.Width = Convert.ToDouble(nudWidth.Value)
        m_UpdateData = True
        CancelTestMode()
        m_UpdateData = False
        m_Modified = True
    End Sub

    Private Sub nudHeight_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudHeight.ValueChanged
        If m_ZoneParent Is Nothing Or m_ZoneChild Is Nothing Then Exit Sub
        If m_UpdateData Then Exit Sub
        CheckMinMax()
        m_ZoneParent.Height = Convert.ToDouble(nudHeight.Value)
        m_UpdateData = True
        CancelTestMode()
        m_UpdateData = False
        m_Modified = True
    End Sub

    Private Sub dlgZoneSettings_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim ZoneExists As A2iAZoneLoc.CscA2iAZoneLocZone
        ' Closing is allowed only if no other zone has the typed name; the zone's own current name
        ' does not count as a clash.
        If m_Zones.ItemExistsByName(m_ZoneName) Then
            ZoneExists = m_Zones.ItemByName(m_ZoneName)
        Else
            ZoneExists = Nothing
        End If
        If (Not ZoneExists Is Nothing AndAlso ZoneExists.Id <> m_ZoneChild.Id) Then
            ' Cancelling keeps the dialog open; UpdateData refreshes the controls and the name is
            ' selected so it can be retyped.
            e.Cancel = True
            MessageBox.Show(String.Format(m_ResMgr.GetString("NameExists"), m_ZoneName), AppTitle)
            UpdateData()
            tbName.Focus()
            tbName.SelectAll()
        Else
            ' The name is written to the zone only here, and the BR setup is saved as the dialog
            ' closes.
            m_ZoneChild.Name = m_ZoneName
            'in order to be sure that the user do not have undosaved changes in BR
            SaveBR()
        End If
    End Sub

    Private Sub CheckBRControls()
        Dim bEnabled As Boolean
        bEnabled = False

        ' Checks run in order and the first failure picks the status message; BR needs a zone, a
        ' document, Seg data and a registration type other than none.
        If m_ZoneParent Is Nothing Then
            lblBRStatus.Text = m_ResMgr.GetString("BRNotApplicable")
        ElseIf m_XDoc Is Nothing Then
            lblBRStatus.Text = m_ResMgr.GetString("BRNotApplicable")
        ElseIf Not SegInfoAvailable() Then
            lblBRStatus.Text = m_ResMgr.GetString("BRInfoNotAvailable")
        ElseIf m_ZoneLoc.Registration = A2iAZoneLoc.CscA2iAZoneLocRegType.A2iAZLRegNone Then
            lblBRStatus.Text = m_ResMgr.GetString("BROnlyWithReg")
        Else
            bEnabled = True
        End If

        If bEnabled Then
            ' The test checkbox is offered only while BR is switched on for the zone.
            chkBRTest.Enabled = m_ZoneParent.PerformBR
            chkBREnable.Enabled = True
            lblBRStatus.Visible = False
        Else
            chkBRTest.Enabled = False
            chkBREnable.Enabled = False
            lblBRStatus.Visible = True
        End If
    End Sub

    Private Function SegInfoAvailable() As Boolean
        ' BR data counts as available only when the Seg form definition was loaded and contains an
        ' AutoFormsPrep method.
        If Not m_FDSeg Is Nothing AndAlso Not m_AFPPSeg Is Nothing Then
            Return True
        End If
        Return False
    End Function

    Private Sub UpdateBR()
        Dim iPage As Integer
        Dim iHres As Integer, iVres As Integer

        If m_XDoc Is Nothing Then Exit Sub
        If m_FDSeg Is Nothing Then Exit Sub
        If m_AFPPSeg Is Nothing Then Exit Sub

        ' Pixel coordinates use the resolution of the zone's page image, the same conversion
        ' LoadBR uses to match existing boxes.
        iPage = m_dlgLocZone.PageToInt(m_XDoc, m_ZoneParent.PageNr)
        iHres = CInt(m_XDoc.CDoc.Pages.ItemByIndex(iPage).GetImage.XResolution)
        iVres = CInt(m_XDoc.CDoc.Pages.ItemByIndex(iPage).GetImage.YResolution)

        ' If no BR file was loaded, a new form definition is created, and it gets an AutoFormsPrep
        ' method so that boxes can be added.
        If m_FDBR Is Nothing Then
            m_FDBR = New MpsFormDef
        End If

        If m_AFPPBR Is Nothing Then
            m_AFPPBR = New CscAutoFormsPreprocessing
            m_FDBR.Preprocessing.AddPrepMethod(m_AFPPBR)
        End If

        Dim iLeft As Integer, iTop As Integer, iWidth As Integer, iHeight As Integer
        iLeft = CInt(m_ZoneParent.Left * iHres / CONST_INCH)
        iTop = CInt(m_ZoneParent.Top * iVres / CONST_INCH)
        iWidth = CInt(m_ZoneParent.Width * iHres / CONST_INCH)
        iHeight = CInt(m_ZoneParent.Height * iVres / CONST_INCH)

        ' The box matched or added earlier is replaced, so repeated saves keep one box for this
        ' zone and not one box per save.
        If (m_BRZoneId <> -1) Then m_AFPPBR.DelBDZ(m_BRZoneId)
        m_AFPPBR.BDZAdd(m_AFPPSeg, iLeft, iTop, iWidth, iHeight)
        ' BDZAdd appends, so the new box is the last one and its index is count - 1.
        m_BRZoneId = m_AFPPBR.GetBDZCount - 1
    End Sub

    Private Sub SaveBR()
        ' UpdateBR runs even without a sample folder, so the in-memory BR definition always
        ' follows the current rectangle.
        UpdateBR()
        ' Without a sample folder the setup stays in memory only. The file is BR_<locator
        ' GUID>_<page>.mfd, and save errors are shown to the user.
        If Me.m_SamplePath = "" Then Exit Sub
        If Not m_FDBR Is Nothing Then
            Try
                m_FDBR.FileName = m_SamplePath & "\BR_" & m_ZoneLoc.GUID.ToString & "_" & m_dlgLocZone.PageToString(m_ZoneParent.PageNr) & ".mfd"
                m_FDBR.Save()
            Catch ex As Exception
                MessageBox.Show(ex.Message, AppTitle)
            End Try
        End If
    End Sub

    Private Sub LoadBR()
        ' All BR state is reset first, so a missing or unreadable file for the new page leaves
        ' nothing from the previous page.
        m_BRZoneId = -1
        m_FDSeg = Nothing
        m_FDBR = Nothing
        m_AFPPSeg = Nothing
        m_AFPPBR = Nothing

        Dim I As Integer, Prep As IMpsFormPreprocessingMethod
        Dim sFile As String, iPage As Integer, sPageID As String
        Dim iPrepMethodCount As Integer, iLeft As Integer, iTop As Integer, iRight As Integer, iBottom As Integer
        Dim iHres As Integer
        Dim iVres As Integer

        If m_XDoc Is Nothing Then Exit Sub
        If m_SamplePath = "" Then Exit Sub

        ' File names use the page as text, while the image lookup uses the page as an index.
        sPageID = m_dlgLocZone.PageToString(m_ZoneParent.PageNr)
        iPage = m_dlgLocZone.PageToInt(m_XDoc, m_ZoneParent.PageNr)

        Try
            ' Load errors are swallowed and leave the Seg definition Nothing, which
            ' CheckBRControls reports as BR info not available.
            sFile = m_SamplePath & "\Seg_" & sPageID & ".mfd"
            If File.Exists(sFile) Then
                m_FDSeg = New MpsFormDef
                m_FDSeg.Load(sFile)
            End If
        Catch ex As Exception
            m_FDSeg = Nothing
        End Try

        Try
            ' A BR file tied to this locator's GUID is preferred; if it is missing, the page-only
            ' BR file is tried.
            sFile = m_SamplePath & "\BR_" & m_ZoneLoc.GUID.ToString & "_" & sPageID & ".mfd"
            If Not File.Exists(sFile) Then
                sFile = m_SamplePath & "\BR_" & sPageID & ".mfd"
            End If
            If File.Exists(sFile) Then
                m_FDBR = New MpsFormDef
                m_FDBR.Load(sFile)
            End If
        Catch ex As Exception
            m_FDBR = Nothing
        End Try

        ' Only the first preprocessing method named "AutoFormsPrep" is used, in both the Seg and
        ' the BR definition.
        If Not m_FDSeg Is Nothing Then
            iPrepMethodCount = m_FDSeg.Preprocessing.GetPrepMethodCount
            For I = 0 To iPrepMethodCount - 1
                Prep = m_FDSeg.Preprocessing.GetPrepMethod(I)
                If Prep.Name = "AutoFormsPrep" Then
                    m_AFPPSeg = CType(Prep, CscAutoFormsPreprocessing)
                    Exit For
                End If
            Next
        End If

        If Not m_FDBR Is Nothing Then
            iPrepMethodCount = m_FDBR.Preprocessing.GetPrepMethodCount
            For I = 0 To iPrepMethodCount - 1
                Prep = m_FDBR.Preprocessing.GetPrepMethod(I)
                If Prep.Name = "AutoFormsPrep" Then
                    m_AFPPBR = CType(Prep, CscAutoFormsPreprocessing)
                    Exit For
                End If
            Next
        End If

        ' The last two values hold the zone's width and height in pixels, and they are compared
        ' with the third and fourth values that GetBDZ returns.
        iHres = CInt(m_XDoc.CDoc.Pages.ItemByIndex(iPage).GetImage.XResolution)
        iVres = CInt(m_XDoc.CDoc.Pages.ItemByIndex(iPage).GetImage.YResolution)
        iLeft = CInt(m_ZoneParent.Left * iHres / CONST_INCH)
        iTop = CInt(m_ZoneParent.Top * iVres / CONST_INCH)
        iRight = CInt(m_ZoneParent.Width * iHres / CONST_INCH)
        iBottom = CInt(m_ZoneParent.Height * iVres / CONST_INCH)

        ' Only an exact pixel match is taken as this zone's box; after any geometry change the
        ' next UpdateBR may find no match and append a new box.
        If Not m_AFPPBR Is Nothing Then
            For I = 0 To m_AFPPBR.GetBDZCount - 1
                Dim iLeft1 As Integer, iTop1 As Integer, iRight1 As Integer, iBottom1 As Integer
                m_AFPPBR.GetBDZ(I, iLeft1, iTop1, iRight1, iBottom1)
                If (iLeft1 = iLeft And iTop1 = iTop And iRight1 = iRight And iBottom1 = iBottom) Then
                    m_BRZoneId = I
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns True when two rectangles given as left, top, width and height overlap with a
    ''' positive area; for example, (0,0,10,10) and (10,0,5,5) only touch, so iLeft = iRight = 10
    ''' and the result is False.
    ''' </summary>
    Private Function IntersectsZone(ByVal Left As Integer, ByVal Top As Integer, ByVal Width As Integer, ByVal Height As Integer, _
                                    ByVal ZLeft As Integer, ByVal ZTop As Integer, ByVal ZWidth As Integer, ByVal ZHeight As Integer) As Boolean

        Dim iLeft As Integer, iTop As Integer, iRight As Integer, iBottom As Integer

        iLeft = System.Math.Max(Left, ZLeft)
        iRight = System.Math.Min(Left + Width, ZLeft + ZWidth)
        iTop = System.Math.Max(Top, ZTop)
        iBottom = System.Math.Min(Top + Height, ZTop + ZHeight)

        Return (iLeft < iRight) And (iTop < iBottom)
    End Function

    Private Function GenerateZoneFO() As Boolean
        Dim AR As CscAutoRegistration = Nothing
        Dim MatchResult As CscMatchResult = Nothing

        ' The rotated image is cached; PerformPreprocessing clears it before calling, so a rebuild
        ' happens only there.
        If Not m_ZoneImageFOSmallRotated Is Nothing Then Return True

        ' BR preprocessing needs the Seg form definition, so without it the test view cannot be
        ' built.
        If chkBREnable.Checked And m_FDSeg Is Nothing Then Return False

        Try
            Dim iX As Integer, iY As Integer, iR As Integer, iB As Integer
            Dim iW As Integer, iH As Integer
            ' MmToPixel uses the resolution of the image now shown in the viewer, and it returns 0
            ' if the viewer is empty.
            iX = MmToPixel(m_ZoneParent.Left, True)
            iY = MmToPixel(m_ZoneParent.Top, False)
            iW = MmToPixel(m_ZoneParent.Width, True)
            iH = MmToPixel(m_ZoneParent.Height, False)

            ' The registered rectangle is computed in the same way as in UpdateImage, and it
            ' overwrites the shared m_ZLeftR..m_ZHeightR fields.
            m_dlgLocZone.GetAR.GetRegistration(m_Image, m_XDoc, m_ZoneParent.PageNr, AR, MatchResult)

            m_ZLeftR = iX
            m_ZTopR = iY
            If MatchResult Is Nothing Or AR Is Nothing Then
                m_ZWidthR = iW
                m_ZHeightR = iH
                MatchResult = New CscMatchResult
            Else
                iR = m_ZLeftR + iW - 1
                iB = m_ZTopR + iH - 1
                If (m_ZoneLoc.Registration <> A2iAZoneLoc.CscA2iAZoneLocRegType.A2iAZLRegNone) AndAlso _
                  m_ZoneLoc.RegistrationLocalMatch Then
                    Try
                        AR.LocalMatchZone2(m_Image, MatchResult, m_ZLeftR, m_ZTopR, iR, iB)
                    Catch ex As Exception
                    End Try
                Else
                    MatchResult.ProjectCoordinates(m_ZLeftR, m_ZTopR)
                    MatchResult.ProjectCoordinates(iR, iB)
                End If
                m_ZWidthR = iR - m_ZLeftR + 1
                m_ZHeightR = iB - m_ZTopR + 1
            End If

            If chkBREnable.Checked Then
                Dim AF As CscAutoFormsPreprocessing = Nothing
                Dim Prep As IMpsFormPreprocessingMethod
                Dim iRes As Integer
                ' If Seg has no AutoFormsPrep method, AF stays Nothing and is passed on as it is.
                For iRes = 0 To m_FDSeg.Preprocessing.GetPrepMethodCount - 1
                    Prep = m_FDSeg.Preprocessing.GetPrepMethod(iRes)
                    If Prep.Name = "AutoFormsPrep" Then
                        AF = CType(Prep, CscAutoFormsPreprocessing)
                        Exit For
                    End If
                Next
                ' A temporary form definition holds a single box at the unregistered zone
                ' rectangle and copies the Seg registration, so only this zone is preprocessed.
                Dim FormDef As New MpsFormDef
                Dim Pre As CscAutoFormsPreprocessing = New CscAutoFormsPreprocessing()
                FormDef.Preprocessing.AddPrepMethod(Pre)
                Pre.BDZAdd(AF, iX, iY, iW, iH)
                ' copy registration from FormDef to FormDefAutoForms
                FormDef.Registration = m_FDSeg.Registration

                m_ZoneImageFOLarge = FormDef.Preprocessing.PreprocessZone2(m_Image, MatchResult, iX, iY, iW, iH, m_ZLeftR, m_ZTopR, m_ZWidthR, m_ZHeightR)
            Else
                ' Without BR, the large image is a plain binary copy of the whole page, so the
                ' cropping below works the same way.
                m_ZoneImageFOLarge = New Image.CscImage
                m_ZoneImageFOLarge.CreateImage(XDoc.CscImageColorFormat.A2iACF_BINARY, m_Image.Width, m_Image.Height, m_Image.XResolution, m_Image.YResolution)
                m_ZoneImageFOLarge.CopyRectSafe(m_Image, 0, 0, 0, 0, m_Image.Width, m_Image.Height, True)
            End If

            ' Clipping to the image is done in a single pass here, the left and top edges first,
            ' then the right and bottom edges.
            If (m_ZLeftR < 0) Then
                m_ZWidthR = m_ZWidthR + m_ZLeftR
                m_ZLeftR = 0
            End If
            If (m_ZTopR < 0) Then
                m_ZHeightR = m_ZHeightR + m_ZTopR
                m_ZTopR = 0
            End If
            If (m_ZLeftR + m_ZWidthR) > m_Image.Width Then
                m_ZWidthR = m_Image.Width - m_ZLeftR
            End If
            If (m_ZTopR + m_ZHeightR) > m_Image.Height Then
                m_ZHeightR = m_Image.Height - m_ZTopR
            End If

            ' Cropping and rotating follow UpdateImage, but the source is the preprocessed large
            ' image.
            If (m_ZWidthR > 0 And m_ZHeightR > 0) Then
                m_ZoneImageFOSmall = New Image.CscImage
                m_ZoneImageFOSmall.CreateImage(XDoc.CscImageColorFormat.A2iACF_BINARY, m_ZWidthR, m_ZHeightR, m_Image.XResolution, m_Image.YResolution)
                m_ZoneImageFOSmall.CopyRectSafe(m_ZoneImageFOLarge, m_ZLeftR, m_ZTopR, 0, 0, m_ZWidthR, m_ZHeightR, True)
                m_ZoneImageFOSmallRotated = New Image.CscImage
                m_ZoneImageFOSmallRotated.CreateImage(XDoc.CscImageColorFormat.A2iACF_BINARY, m_ZWidthR, m_ZHeightR, m_Image.XResolution, m_Image.YResolution)
                m_ZoneImageFOSmallRotated.CopyRectSafe(m_ZoneImageFOSmall, 0, 0, 0, 0, m_ZWidthR, m_ZHeightR, False)
                Select Case m_ZoneParent.Rotation
                    Case A2iAZoneLoc.CscA2iAZoneLocZoneRotation.A2IAZL_ROTATION_0

                    Case A2iAZoneLoc.CscA2iAZoneLocZoneRotation.A2IAZL_ROTATION_90
                        m_ZoneImageFOSmallRotated.RotateImage(XDoc.CscRotationInfo.A2iAINFO_ROTATE_LEFT)
                    Case A2iAZoneLoc.CscA2iAZoneLocZoneRotation.A2IAZL_ROTATION_180
                        m_ZoneImageFOSmallRotated.RotateImage(XDoc.CscRotationInfo.A2iAINFO_ROTATE_180)
                    Case A2iAZoneLoc.CscA2iAZoneLocZoneRotation.A2IAZL_ROTATION_270
                        m_ZoneImageFOSmallRotated.RotateImage(XDoc.CscRotationInfo.A2iAINFO_ROTATE_RIGHT)
                End Select
            Else
                m_ZoneImageFOLarge = Nothing
                m_ZoneImageFOSmall = Nothing
                m_ZoneImageFOSmallRotated = Nothing
                Return False
            End If
        Catch ex As Exception
            m_ZoneImageFOLarge = Nothing
            m_ZoneImageFOSmall = Nothing
            m_ZoneImageFOSmallRotated = Nothing
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Parses text as a double, uses 0 when parsing fails, and clamps the result to ±100000; for
    ''' example, "250000" gives 100000.
    ''' </summary>
    Private Function ConvertToDouble(ByVal s As String) As Double
        Try
            ConvertToDouble = CDbl(s)
        Catch ex As Exception
            ConvertToDouble = 0
        End Try
        ConvertToDouble = System.Math.Max(System.Math.Min(ConvertToDouble, 100000), -100000)
    End Function

    ''' <summary>
    ''' Converts millimetres to pixels with the viewer document's resolution, truncating through
    ''' CInt; for example, 10 mm at 200 dpi is 78.74, which gives 79.
    ''' </summary>
    Private Function MmToPixel(ByVal Value As Double, ByVal DirectionX As Boolean) As Integer
        Dim dPx As Double

        If ViewerBOR.Document Is Nothing Then
            Return 0
        End If

        If DirectionX Then
            dPx = CType(ViewerBOR.Document, Image.CscImage).XResolution / CONST_INCH
        Else
            dPx = CType(ViewerBOR.Document, Image.CscImage).YResolution / CONST_INCH
        End If

        Return CInt(Value * dPx)
    End Function

    ''' <summary>
    ''' Reverse of MmToPixel: 100 pixels at 200 dpi give 12.7 mm; an empty viewer gives 0.
    ''' </summary>
    Private Function PixelToMm(ByVal Value As Integer, ByVal DirectionX As Boolean) As Double
        Dim dPx As Double

        If ViewerBOR.Document Is Nothing Then
            Return 0
        End If

        If DirectionX Then
            dPx = CONST_INCH / CType(ViewerBOR.Document, Image.CscImage).XResolution
        Else
            dPx = CONST_INCH / CType(ViewerBOR.Document, Image.CscImage).YResolution
        End If

        Return Value * dPx
    End Function

    'Called only if zone is rotated by viewer and performs rotation of zone coordinated
    'or viewer coordinates (depending on ToViewer). This calculation is needed only if BOR zone isn't zero rotated,
    'so in this case viewer image and zone page image are automatically the same
    Private Sub RotateCoords(ByVal ToViewer As Boolean, ByRef Left As Integer, ByRef Top As Integer, ByRef Width As Integer, ByRef Height As Integer)
        ' Example at rotation 90 toward the viewer, with a zone 100 px wide: rectangle
        ' (10,5,20,10) gives X2 = 29 and Y2 = 14, and the result is Left 5, Top 99 - 29 = 70,
        ' Width 10, Height 20.
        Dim X1 As Integer, X2 As Integer, Y1 As Integer, Y2 As Integer, iOldExtW As Integer, iOldExtH As Integer, iNewExtW As Integer, iNewExtH As Integer
        Dim iOldWX As Integer, iOldWY As Integer

        If m_ZoneParent.Rotation = A2iAZoneLoc.CscA2iAZoneLocZoneRotation.A2IAZL_ROTATION_0 Then
            Exit Sub
        End If

        iOldWX = 0
        iOldWY = 0

        iOldExtW = MmToPixel(m_ZoneParent.Width, True)
        iOldExtH = MmToPixel(m_ZoneParent.Height, False)
        ' Extents minus one are the largest inclusive pixel index, which mirrored coordinates are
        ' taken from.
        iNewExtW = iOldExtW - 1
        iNewExtH = iOldExtH - 1

        X1 = Left
        Y1 = Top
        X2 = X1 + Width - 1
        Y2 = Y1 + Height - 1

        If ToViewer Then
            Select Case m_ZoneParent.Rotation
                Case A2iAZoneLoc.CscA2iAZoneLocZoneRotation.A2IAZL_ROTATION_90
                    Left = Y1
                    Top = iNewExtW - X2
                    Width = Y2 - Y1 + 1
                    Height = X2 - X1 + 1
                Case A2iAZoneLoc.CscA2iAZoneLocZoneRotation.A2IAZL_ROTATION_180
                    Left = iNewExtW - X2
                    Top = iNewExtH - Y2
                Case A2iAZoneLoc.CscA2iAZoneLocZoneRotation.A2IAZL_ROTATION_270
                    Left = iNewExtH - Y2
                    Top = X1
                    Width = Y2 - Y1 + 1
                    Height = X2 - X1 + 1
            End Select
        Else
            Select Case m_ZoneParent.Rotation
                Case A2iAZoneLoc.CscA2iAZoneLocZoneRotation.A2IAZL_ROTATION_90
                    Left = iNewExtW - Y2
                    Top = X1
                    Width = Y2 - Y1 + 1
                    Height = X2 - X1 + 1
                Case A2iAZoneLoc.CscA2iAZoneLocZoneRotation.A2IAZL_ROTATION_180
                    Left = iNewExtW - X2
                    Top = iNewExtH - Y2
                Case A2iAZoneLoc.CscA2iAZoneLocZoneRotation.A2IAZL_ROTATION_270
                    Left = Y1
                    Top = iNewExtH - X2
                    Width = Y2 - Y1 + 1
                    Height = X2 - X1 + 1
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Opens help for this dialog's fixed context id.
    ''' </summary>
    Private Sub InternalShowHelp()
        ShowHelp(0, lCONTEXTID, System.Reflection.Assembly.GetEntryAssembly(), AppTitle)
    End Sub

    ''' <summary>
    ''' Runs an automatic border fit on the registered zone and returns, through the Add parameters,
    ''' how far each edge moved; on an error they keep the values passed in.
    ''' </summary>
    Private Sub PerformABF(ByRef AddLeft As Integer, ByRef AddTop As Integer, ByRef AddWidth As Integer, ByRef AddHeight As Integer)
        Dim iLeft As Integer, iTop As Integer, iWidth As Integer, iHeight As Integer
        Dim XImage As Image.CscImage
        If m_OMRProc Is Nothing Then
            m_OMRProc = New CscOMRProcessing
        End If
        Dim dFlag As Boolean
        dFlag = chkBREnable.Checked

        Dim dDevX As Double, dDevY As Double
        ' The allowed deviation is a quarter of the zone width horizontally and half of its height
        ' vertically, in millimetres; for example, 200 px at 200 dpi gives 6.35 mm.
        dDevX = PixelToMm(CInt(m_ZWidthR / 4), True)
        dDevY = PixelToMm(CInt(m_ZHeightR / 2), False)
        Try
            iLeft = m_ZLeftR
            iTop = m_ZTopR
            iWidth = m_ZWidthR
            iHeight = m_ZHeightR

            ' The preprocessed test image is used when one exists; otherwise the raw page image is
            ' used.
            If Not m_ZoneImageFOLarge Is Nothing Then
                XImage = m_ZoneImageFOLarge
            Else
                XImage = m_Image
            End If
            ' The zone's left, right, top and bottom fit settings are passed in rotated order so
            ' that they match the page orientation of the zone.
            Select Case m_ZoneParent.Rotation
                Case A2iAZoneLoc.CscA2iAZoneLocZoneRotation.A2IAZL_ROTATION_0
                    m_OMRProc.DoAutomaticBorderFit(XImage, m_ZoneParent.ABFLeft, dDevX, m_ZoneParent.ABFRight, dDevX, m_ZoneParent.ABFTop, dDevY, m_ZoneParent.ABFBottom, dDevY, dFlag, iLeft, iTop, iWidth, iHeight)
                Case A2iAZoneLoc.CscA2iAZoneLocZoneRotation.A2IAZL_ROTATION_90
                    m_OMRProc.DoAutomaticBorderFit(XImage, m_ZoneParent.ABFBottom, dDevY, m_ZoneParent.ABFTop, dDevY, m_ZoneParent.ABFLeft, dDevX, m_ZoneParent.ABFRight, dDevX, dFlag, iLeft, iTop, iWidth, iHeight)
                Case A2iAZoneLoc.CscA2iAZoneLocZoneRotation.A2IAZL_ROTATION_180
                    m_OMRProc.DoAutomaticBorderFit(XImage, m_ZoneParent.ABFRight, dDevX, m_ZoneParent.ABFLeft, dDevX, m_ZoneParent.ABFBottom, dDevY, m_ZoneParent.ABFTop, dDevY, dFlag, iLeft, iTop, iWidth, iHeight)
                Case A2iAZoneLoc.CscA2iAZoneLocZoneRotation.A2IAZL_ROTATION_270
                    m_OMRProc.DoAutomaticBorderFit(XImage, m_ZoneParent.ABFTop, dDevY, m_ZoneParent.ABFBottom, dDevY, m_ZoneParent.ABFRight, dDevX, m_ZoneParent.ABFLeft, dDevX, dFlag, iLeft, iTop, iWidth, iHeight)
            End Select
            ' Deltas are the fitted rectangle minus the registered one; for example, a fitted left
            ' of 405 against 400 gives AddLeft 5.
            AddLeft = iLeft - m_ZLeftR
            AddTop = iTop - m_ZTopR
            AddWidth = iWidth - m_ZWidthR
            AddHeight = iHeight - m_ZHeightR
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Switches the viewer between the plain zone image and the BR test image, depending on the
    ''' test checkbox.
    ''' </summary>
    Private Sub PerformPreprocessing()
        Me.Cursor = Cursors.WaitCursor
        ' Cached test images are dropped so that GenerateZoneFO rebuilds them from the current
        ' geometry.
        m_ZoneImageFOLarge = Nothing
        m_ZoneImageFOSmall = Nothing
        m_ZoneImageFOSmallRotated = Nothing
        If chkBRTest.Checked Then
            If Not GenerateZoneFO() Then
                ' When the test image cannot be built, the box is unticked with m_bEditing set, so
                ' its handler does not run preprocessing again, and the plain image is shown.
                If m_bEditing Then
                    chkBRTest.Checked = False
                Else
                    m_bEditing = True
                    chkBRTest.Checked = False
                    m_bEditing = False
                End If
                ViewerBOR.Document = m_ZoneImageSmallRotated
            Else
                ViewerBOR.Document = m_ZoneImageFOSmallRotated
            End If
        Else
            ' With the test view off, the plain zone image is rebuilt, which also picks up
            ' geometry changes.
            UpdateImage()
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Switches off the test view and redraws; it is called after each geometry edit, because the
    ''' cached test image no longer matches the rectangle.
    ''' </summary>
    Private Sub CancelTestMode()
        m_bEditing = True
        chkBRTest.Checked = False
        PerformPreprocessing()
        m_bEditing = False
    End Sub
End Class
