' Shows one document at a time in the viewer control and decides what the user may do with it.
' Init must run first: it sets captions, tooltips and the Source list, and creates the anchor
' drawer and the zone clipboard. ShowXDoc is the entry point. It stores the document in the
' reference, sample or test slot chosen by its flags, then reaches DisplayXDocPage through
' DisplayXDoc and DisplayCurrentXDoc. DisplayXDocPage loads the page image, restores the scroll
' position, refreshes zones and notifies the observer. MainLocZoneDialog must be set before
' ShowXDoc, because DisplayXDoc reads the dialog's anchor control.
Imports Infragistics.Win.UltraWinToolbars
Imports Galtarix.Cascade.AdvZoneLoc
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Locator.AdvZone.Zones
Imports Galtarix.Memphis.Viewer
Imports Galtarix.Shared

Partial Public Class frmZoneView
    Inherits System.Windows.Forms.Form
    Implements IViewerControl

    ' Observer can be notified automatically

    Public ReadOnly Property CurrentFilename() As String
        Get
            Return m_CurrentFilename
        End Get
    End Property

    Public ReadOnly Property CurrentDisplayPage() As Integer
        Get
            Return m_CurrentDisplayPage
        End Get
    End Property

    Public ReadOnly Property PageCount() As Integer
        Get
            ' With no document loaded the count is 0, so callers can treat "nothing shown" like an
            ' empty document.
            If m_CurrentXDoc Is Nothing Then
                Return 0
            Else
                Return m_CurrentXDoc.CDoc.Pages.Count
            End If
        End Get
    End Property

    Public ReadOnly Property Viewer() As AxMpsViewer
        Get
            Return m_Viewer
        End Get
    End Property

    Public ReadOnly Property IsSample() As Boolean
        Get
            Return m_IsSample
        End Get
    End Property

    ''' <summary>
    ''' DisplayXDoc and CheckEditable reach the owning dialog through this field, so it has to be
    ''' assigned before any document is shown.
    ''' </summary>
    Public WriteOnly Property MainLocZoneDialog() As dlgLocZone
        Set(ByVal Value As dlgLocZone)
            m_dlgLocZone = Value
        End Set
    End Property

    Public Sub Init(ByVal ZoneLoc As CscAdvZoneLocator, ByVal Project As CscProject, ByVal oClass As CscClass, ByVal BR As BackgroundRemoval)
        m_ZoneLoc = ZoneLoc
        m_Project = Project
        m_Class = oClass
        m_BR = BR

        m_AnchorZones = m_ZoneLoc.AnchorZones
        ' When the locator holds no anchor zone collection, the form works on a new empty one so
        ' later code never sees Nothing.
        If m_AnchorZones Is Nothing Then m_AnchorZones = New CscAdvZoneLocAnchorZonesClass()

        UltraToolbarsManager1.Tools("Delete").SharedProps.Caption = My.Resources.frmZoneView_lng.DeleteZone
        UltraToolbarsManager1.Tools("Settings").SharedProps.Caption = My.Resources.frmZoneView_lng.ZoneSettings

        UltraToolbarsManager1.Tools("Copy").SharedProps.Caption = My.Resources.frmZoneView_lng.MenuCopyZones
        UltraToolbarsManager1.Tools("Paste").SharedProps.Caption = My.Resources.frmZoneView_lng.MenuPasteZones

        modTooltip.SetTooltip(UltraToolbarsManager1.Tools("PrevPage"), My.Resources.frmZoneView_lng.TT_PrevPage_Title, My.Resources.frmZoneView_lng.TT_PrevPage_Text)
        modTooltip.SetTooltip(UltraToolbarsManager1.Tools("NextPage"), My.Resources.frmZoneView_lng.TT_NextPage_Title, My.Resources.frmZoneView_lng.TT_NextPage_Text)
        modTooltip.SetTooltip(UltraToolbarsManager1.Tools("PrevDoc"), My.Resources.frmZoneView_lng.TT_PrevDoc_Title, My.Resources.frmZoneView_lng.TT_PrevDoc_Text)
        modTooltip.SetTooltip(UltraToolbarsManager1.Tools("NextDoc"), My.Resources.frmZoneView_lng.TT_NextDoc_Title, My.Resources.frmZoneView_lng.TT_NextDoc_Text)
        modTooltip.SetTooltip(UltraToolbarsManager1.Tools("Selection Mode"), My.Resources.frmZoneView_lng.TT_SelectionMode_Title, My.Resources.frmZoneView_lng.TT_SelectionMode_Text)
        modTooltip.SetTooltip(UltraToolbarsManager1.Tools("AddTextZone"), My.Resources.frmZoneView_lng.TT_AddTextZone_Title, My.Resources.frmZoneView_lng.TT_AddTextZone_Text)
        modTooltip.SetTooltip(UltraToolbarsManager1.Tools("AddOmrZone"), My.Resources.frmZoneView_lng.TT_AddOmrZone_Title, My.Resources.frmZoneView_lng.TT_AddOmrZone_Text)
        modTooltip.SetTooltip(UltraToolbarsManager1.Tools("AddOmrGroupZone"), My.Resources.frmZoneView_lng.TT_AddOmrGroupZone_Title, My.Resources.frmZoneView_lng.TT_AddOmrGroupZone_Text)
        modTooltip.SetTooltip(UltraToolbarsManager1.Tools("ZoomIn"), My.Resources.frmZoneView_lng.TT_ZoomIn_Title, My.Resources.frmZoneView_lng.TT_ZoomIn_Text)
        modTooltip.SetTooltip(UltraToolbarsManager1.Tools("ZoomOut"), My.Resources.frmZoneView_lng.TT_ZoomOut_Title, My.Resources.frmZoneView_lng.TT_ZoomOut_Text)
        modTooltip.SetTooltip(UltraToolbarsManager1.Tools("Best Fit"), My.Resources.frmZoneView_lng.TT_BestFit_Title, My.Resources.frmZoneView_lng.TT_BestFit_Text)
        modTooltip.SetTooltip(UltraToolbarsManager1.Tools("ShowFO"), My.Resources.frmZoneView_lng.TT_ShowFO_Title, My.Resources.frmZoneView_lng.TT_ShowFO_Text)
        modTooltip.SetTooltip(UltraToolbarsManager1.Tools("ShowBW"), My.Resources.frmZoneView_lng.TT_ShowBW_Title, My.Resources.frmZoneView_lng.TT_ShowBW_Text)
        modTooltip.SetTooltip(UltraToolbarsManager1.Tools("DoRegistration"), My.Resources.frmZoneView_lng.TT_DoRegistration_Title, My.Resources.frmZoneView_lng.TT_DoRegistration_Text)
        modTooltip.SetTooltip(UltraToolbarsManager1.Tools("Source"), My.Resources.frmZoneView_lng.TT_Source_Title, My.Resources.frmZoneView_lng.TT_Source_Text)
        modTooltip.SetTooltip(UltraToolbarsManager1.Tools("Help"), My.Resources.frmZoneView_lng.TT_Help_Title, My.Resources.frmZoneView_lng.TT_Help_Text)
        modTooltip.SetTooltip(UltraToolbarsManager1.Tools("AddAnchor"), My.Resources.frmZoneView_lng.TT_AddAnchor_Title, My.Resources.frmZoneView_lng.TT_AddAnchor_Text)

        modTooltip.SetTooltip(UltraToolbarsManager1.Tools("Copy"), My.Resources.frmZoneView_lng.TT_CopyZones_Title, My.Resources.frmZoneView_lng.TT_CopyZones_Text)
        modTooltip.SetTooltip(UltraToolbarsManager1.Tools("Paste"), My.Resources.frmZoneView_lng.TT_PasteZones_Title, My.Resources.frmZoneView_lng.TT_PasteZones_Text)

        ' The three entries use indices 0, 1 and 2 for reference, sample and test documents, and
        ' DisplaySource selects by these same indices.
        Dim boxTool As ComboBoxTool = DirectCast(UltraToolbarsManager1.Tools("Source"), ComboBoxTool)
        If boxTool IsNot Nothing Then
            boxTool.ValueList.ValueListItems.Add(0, My.Resources.frmZoneView_lng.ReferenceDoc)
            boxTool.ValueList.ValueListItems.Add(1, My.Resources.frmZoneView_lng.SampleDocuments)
            boxTool.ValueList.ValueListItems.Add(2, My.Resources.frmZoneView_lng.TestDocuments)
            boxTool.SelectedIndex = 0
        End If

        m_SamplePosition = 1

        UpdateControls()

        UpdateCopyPasteTools()
        m_Viewer.ShowLabelBelow = False

        InitializeAnchorDrawer()

        ' The clipboard is built from the project's recognition and image-cleanup profiles, so
        ' Init needs a non-null Project.
        _zoneClipboard = New Galtarix.Locator.AdvZone.Zones.ZoneClipboard(m_Project.RecogProfiles, _
            m_Project.ImageCleanupProfiles, m_ZoneLoc)

        ' The flag is set last, only after tools, drawer and clipboard all exist.
        m_bInitialized = True
    End Sub

    Private Sub OnZoomChangedEvent() Handles m_Viewer.ZoomChanged
        Dim bfTool As Infragistics.Win.UltraWinToolbars.StateButtonTool = DirectCast(UltraToolbarsManager1.Tools("Best Fit"), Infragistics.Win.UltraWinToolbars.StateButtonTool)
        ' The Best Fit button mirrors the viewer's zoom mode; InitializeChecked changes its state
        ' without treating the change as a user click.
        If m_Viewer.ZoomMode = MpsZoomMode.mpsZoomCurrent Then
            bfTool.InitializeChecked(True)
        Else
            bfTool.InitializeChecked(False)
        End If
    End Sub

    Private Sub InitializeAnchorDrawer()
        m_AnchorDrawer = New AnchorDrawer(m_Viewer)
        m_AnchorDrawer.HideText = True
        m_AnchorDrawer.BorderWidth = 2
        ' The same blue is used for normal and selected anchors, so selecting an anchor does not
        ' change its color; RGB's Integer is converted to the UInt32 the drawer takes.
        m_AnchorDrawer.Color = Convert.ToUInt32(RGB(58, 95, 205))
        m_AnchorDrawer.SelectedColor = Convert.ToUInt32(RGB(58, 95, 205))
    End Sub

    Public Property ReferenceDocument() As CscXDocument
        Get
            Return m_SampleRefXDoc
        End Get
        Set(ByVal Value As CscXDocument)
            m_SampleRefXDoc = Value
        End Set
    End Property

    Public Sub ShowXDoc(ByVal XDoc As CscXDocument, ByVal IsSample As Boolean, ByVal IsReference As Boolean)
        m_IsSample = IsSample
        m_IsReference = IsReference

        Dim file As String

        If XDoc IsNot Nothing Then
            file = XDoc.FileName
            ' When the document has no file name, or is the generic xdoc.xdc, the name of its
            ' first source file is shown instead.
            If file = "" OrElse IO.Path.GetFileName(file) = "xdoc.xdc" Then
                file = XDoc.CDoc.SourceFiles.ItemByIndex(0).FileName
            End If
        Else
            file = ""
            ' With no document, both status panels show "- / -".
            StatusBarPanel2.Text = "- / -"
            StatusBarPanel3.Text = "- / -"
        End If

        ' The steps run in this order: zones are registered for the new document, then it becomes
        ' current and its page is drawn. DisplaySource reads the two flags set at the top of this
        ' method.
        RegisterZones(XDoc)
        DisplayXDoc(XDoc)
        DisplayFilename(file)
        DisplaySource()

        CheckEditable(XDoc)

        ' Protected documents are cleared of zones and anchors after the page is displayed,
        ' because DisplayXDocPage redraws zones through UpdateViewerZones.
        If XDoc IsNot Nothing AndAlso XDoc.IsProtected Then
            m_Viewer.Zones.Clear()
            m_AnchorDrawer.Clear()
        End If
    End Sub

    Public Sub ClearZonesAndAnchors()
        m_Viewer.Zones.Clear()
        m_AnchorDrawer.Clear()
    End Sub

    Private Sub DisplaySource()
        ' The flag stays raised while the selection is changed from code, marking the change as
        ' programmatic.
        m_bUpdating = True
        Dim boxTool As ComboBoxTool = DirectCast(UltraToolbarsManager1.Tools("Source"), ComboBoxTool)
        If boxTool IsNot Nothing Then
            If m_IsSample Then
                If m_IsReference Then
                    boxTool.SelectedIndex = 0
                Else
                    boxTool.SelectedIndex = 1
                End If
            Else
                boxTool.SelectedIndex = 2
            End If
        End If
        m_bUpdating = False
    End Sub

    Private Sub CheckEditable(ByVal XDoc As CscXDocument)
        ' A document is editable only when project, locator and document exist, it is not
        ' protected, and its file name equals the class sample path plus "\Sample0.xdc", compared
        ' case-insensitively.
        If m_Project Is Nothing OrElse m_ZoneLoc Is Nothing OrElse XDoc Is Nothing OrElse XDoc.IsProtected Then
            m_bEditable = False
        Else
            Dim sPath As String = m_dlgLocZone.GetSamplePath(m_ZoneLoc.ClassId)
            m_bEditable = XDoc IsNot Nothing AndAlso String.Compare(XDoc.FileName, sPath & "\Sample0.xdc", True) = 0
        End If

        UltraToolbarsManager1.Tools("AddTextZone").SharedProps.Enabled = m_bEditable
        UltraToolbarsManager1.Tools("AddOmrZone").SharedProps.Enabled = m_bEditable
        UltraToolbarsManager1.Tools("AddOmrGroupZone").SharedProps.Enabled = m_bEditable
        UltraToolbarsManager1.Tools("AddAnchor").SharedProps.Enabled = m_bEditable

        ' On a read-only document the Selection Mode button is forced on, since the add-zone tools
        ' were just disabled.
        If Not m_bEditable Then
            Dim tool As Infragistics.Win.UltraWinToolbars.StateButtonTool = DirectCast(UltraToolbarsManager1.Tools("Selection Mode"), Infragistics.Win.UltraWinToolbars.StateButtonTool)
            If tool IsNot Nothing Then
                If tool.Checked = False Then tool.Checked = True
            End If
        End If

        m_Viewer.AllowDeletion = m_bEditable
        m_Viewer.AllowInsert = m_bEditable
        m_Viewer.AllowMove = m_bEditable
        m_Viewer.AllowResize = m_bEditable
        ' Selection stays allowed even on read-only documents, so zones can still be picked but
        ' not changed.
        m_Viewer.AllowSelection = True
    End Sub

    ''' <summary>
    ''' PageNr is ByRef, and -1 means the current page. A value past the end is clamped to the last
    ''' page, and the caller sees the adjusted value: with 3 pages, 7 becomes 2. Other negatives, or
    ''' a document with no pages (where clamping gives -1), fail the range check and nothing
    ''' happens. The image is reloaded only when the page changes or bLoadImage is True.
    ''' </summary>
    Public Sub DisplayXDocPage(ByRef PageNr As Int32, Optional ByVal bLoadImage As Boolean = False)
        Dim scrollX, scrollY As Integer

        If PageNr = -1 Then PageNr = m_CurrentDisplayPage

        ShowFONormal(False)

        If m_CurrentXDoc Is Nothing Then Exit Sub
        If PageNr >= m_CurrentXDoc.CDoc.Pages.Count Then PageNr = m_CurrentXDoc.CDoc.Pages.Count - 1
        If PageNr >= 0 And PageNr < m_CurrentXDoc.CDoc.Pages.Count Then
            If m_CurrentDisplayPage <> PageNr Or bLoadImage = True Then
                Dim bwTool As Infragistics.Win.UltraWinToolbars.StateButtonTool = DirectCast(UltraToolbarsManager1.Tools("ShowBW"), Infragistics.Win.UltraWinToolbars.StateButtonTool)

                ' The scroll offsets are saved before Document is replaced and restored
                ' afterwards, so a page switch keeps the visible position.
                scrollX = m_Viewer.ScrollOffsetX
                scrollY = m_Viewer.ScrollOffsetY

                ' In black-and-white mode the bitonal image is built with the project's color
                ' conversion. The BW button is disabled and unchecked when the page image is
                ' already binary.
                If bwTool.Checked Then
                    m_Viewer.Document = m_CurrentXDoc.CDoc.Pages.ItemByIndex(PageNr).GetBitonalImage(m_Project.ColorConversion)
                    m_bCurrentImageIsColor = False

                    bwTool.SharedProps.Enabled = Not m_CurrentXDoc.CDoc.Pages.ItemByIndex(PageNr).GetImage.IsBinary
                    If m_CurrentXDoc.CDoc.Pages.ItemByIndex(PageNr).GetImage.IsBinary Then
                        bwTool.Checked = False
                    End If
                Else
                    Dim iDocument As Integer = m_CurrentXDoc.CDoc.Pages.ItemByIndex(PageNr).IndexOfSourceFile

                    ' For a PDF source the viewer gets the whole source PDF and picks the page
                    ' through DisplayPage, given the page index within that source file. PDF pages
                    ' are always treated as color.
                    If m_CurrentXDoc.CDoc.SourceFiles.ItemByIndex(iDocument).FileType.ToUpper = "PDF" Then
                        m_Viewer.Document = m_CurrentXDoc.CDoc.SourceFiles.ItemByIndex(iDocument).PDFDocument
                        m_Viewer.DisplayPage = m_CurrentXDoc.CDoc.Pages.ItemByIndex(PageNr).PageIndexInSourceFile
                        m_bCurrentImageIsColor = True
                    Else
                        ' Other sources show the page image. It counts as color only when it
                        ' exists and is not binary.
                        m_Viewer.Document = m_CurrentXDoc.CDoc.Pages.ItemByIndex(PageNr).GetImage()
                        If m_Viewer.Document IsNot Nothing Then
                            m_bCurrentImageIsColor = Not m_CurrentXDoc.CDoc.Pages.ItemByIndex(PageNr).GetImage.IsBinary
                        Else
                            m_bCurrentImageIsColor = False
                        End If
                    End If

                    ' Black-and-white display is offered only for color images.
                    bwTool.SharedProps.Enabled = m_bCurrentImageIsColor
                End If

                m_Viewer.ScrollTo(scrollX, scrollY)

                m_CurrentDisplayPage = PageNr
            End If

            ' The page and zone displays are refreshed even when the image was not reloaded.
            UpdatePage()
            UpdateViewerZones()

            Dim bNext As Boolean = False
            Dim bPrev As Boolean = False

            ' For 3 pages: on page 0 only Next is enabled, on page 2 only Prev is enabled, and
            ' with a single page neither is.
            If PageNr > 0 Then bPrev = True
            If PageNr < m_CurrentXDoc.CDoc.Pages.Count - 1 Then bNext = True

            UltraToolbarsManager1.Tools("PrevPage").SharedProps.Enabled = bPrev
            UltraToolbarsManager1.Tools("NextPage").SharedProps.Enabled = bNext

            If m_ViewerObserver IsNot Nothing Then m_ViewerObserver.ViewerImageChanged()
            ' Both observer calls are made on every valid call, whether or not the image was
            ' reloaded.
            If m_ViewerObserver IsNot Nothing Then m_ViewerObserver.ViewerPageChanged(PageNr, m_CurrentXDoc.CDoc.Pages.Count)
        End If
    End Sub

    ''' <summary>
    ''' Page -1 on an anchor zone means the last page of the reference document. Nothing happens
    ''' when no reference document is set.
    ''' </summary>
    Public Sub UpdateAnchorRefs(ByVal anchorZone As ICscAdvZoneLocAnchorZone)
        If m_SampleRefXDoc Is Nothing Then Exit Sub
        Dim page As Int32 = anchorZone.Page

        If page = -1 Then
            page = m_SampleRefXDoc.CDoc.Pages.Count - 1
        End If

        Dim img As Galtarix.Cascade.XDoc.ICscImage = m_SampleRefXDoc.CDoc.Pages.ItemByIndex(page).GetImage()
        ' The reference page's pixel size is converted with its own X and Y resolutions before
        ' being passed to UpdateRefs.
        Dim ImageWidth As Double = Galtarix.Locator.Viewer.UnitOfMeasurementConverter.ToMillimeter(img.Width, img.XResolution)
        Dim ImageHeight As Double = Galtarix.Locator.Viewer.UnitOfMeasurementConverter.ToMillimeter(img.Height, img.YResolution)

        anchorZone.UpdateRefs(ImageWidth, ImageHeight)
    End Sub

    Public Overloads Sub Show()
        MyBase.Show()
        ' The event is raised after the base call, so listeners see the new visibility.
        RaiseEvent ShowOrHideCalled(True)
    End Sub

    Public Overloads Sub Hide()
        MyBase.Hide()
        RaiseEvent ShowOrHideCalled(False)
    End Sub

    ''' <summary>
    ''' The previous document's page index is carried over, so the new document opens at the same
    ''' page number. DisplayXDocPage clamps it: leaving page 4 for a 2-page document shows page 1.
    ''' The old document's images are unloaded first.
    ''' </summary>
    Private Sub DisplayXDoc(ByRef XDoc As CscXDocument)
        Dim PageIndex As Integer

        If m_CurrentXDoc IsNot Nothing Then
            PageIndex = m_CurrentDisplayPage
            m_CurrentXDoc.CDoc.UnloadImages()
        Else
            PageIndex = 0
        End If

        ' The document goes into the slot chosen by the flags. The reference slot is passed to the
        ' anchors control on every call, even when the new document is not the reference.
        If m_IsSample Then
            If m_IsReference Then
                m_SampleRefXDoc = XDoc
            Else
                m_SampleXDoc = XDoc
            End If
        Else
            m_TestXDoc = XDoc
        End If

        m_CurrentXDoc = XDoc

        m_dlgLocZone.CtlAnchors.XDoc = m_SampleRefXDoc

        DisplayCurrentXDoc(PageIndex)
    End Sub

    Private Sub DisplayCurrentXDoc(ByVal PageIndex As Integer)
        If m_CurrentXDoc IsNot Nothing Then
            If m_CurrentXDoc.IsProtected Then
                SetToolBarControlsEnabledState(False)
            Else
                SetToolBarControlsEnabledState(True)
            End If

            ' bLoadImage is True because the carried-over index may equal the current one, and the
            ' new document's image must still be loaded.
            DisplayXDocPage(PageIndex, True)

        Else
            ' With no document the viewer is emptied and page navigation is disabled.
            m_Viewer.Document = Nothing

            UltraToolbarsManager1.Tools("PrevPage").SharedProps.Enabled = False
            UltraToolbarsManager1.Tools("NextPage").SharedProps.Enabled = False
        End If

    End Sub

End Class
