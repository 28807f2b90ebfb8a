' Lets the user edit one anchor zone of the advanced zone locator, switching between structural,
' graphic, text and locator anchor settings and previewing the zone's image. Init copies the zone
' into a working proxy and builds one proxy per anchor type, loads the reference page, then checks
' the radio button for the zone's type, which runs OnTypeChanged to place the matching settings
' control in PanelType. Position, cleanup profile and page changes from CtlAnchorGeneral re-crop
' the preview, recheck the graphic size warning and notify the active type control. OK writes the
' working proxy back to the zone only when something changed. _isInitializing suppresses these
' handlers while Init sets up the controls.
Imports Galtarix.Cascade.AdvZoneLoc
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Locator.AdvZone.Anchoring
Imports Galtarix.Locator.Common
Imports Galtarix.Locator.Viewer
Imports Galtarix.Memphis.Forms
Imports Galtarix.Memphis.Viewer
Imports Galtarix.Shared

Public Class dlgAnchorProperties

#Region "Members"

    ''' <summary>
    ''' The help context id of the dialog.
    ''' </summary>
    Private Const HELP_CONTEXT_ID As Integer = 1206


    ''' <summary>
    ''' Constant representing the coding of the structure anchor type
    ''' </summary>
    Private Const TYPE_STRUCTURAL As Integer = 0

    ''' <summary>
    ''' Constant representing the coding of the graphic anchor type
    ''' </summary>
    Private Const TYPE_GRAPHIC As Integer = 1

    ''' <summary>
    ''' Constant representing the coding of the text anchor type
    ''' </summary>
    Private Const TYPE_TEXT As Integer = 2

    ''' <summary>
    ''' Constant representing the coding of the locator anchor type
    ''' </summary>
    Private Const TYPE_LOCATOR As Integer = 3

    ''' <summary>
    ''' Prefix for reading dialog settings from the registry.
    ''' </summary>
    Private Const REGISTRY_KEY_PREFIX As String = "LocAdvZoneLoc.AnchorProperties"

    ''' <summary>
    ''' Set while the initializing is in progress to disable event handling.
    ''' </summary>
    Private _isInitializing As Boolean = True

    ''' <summary>
    ''' The advZoneLoc anchor zone which properties has to be edited.
    ''' </summary>
    Private _anchorWrapper As AnchorZoneWrapper

    ''' <summary>
    ''' The reference page which zone is to be anchored.
    ''' </summary>
    Private ReadOnly _referencePage As New ReferencePage

    ''' <summary>
    ''' The zone locator.
    ''' </summary>
    Private _advZoneLoc As CscAdvZoneLocator

    ''' <summary>
    ''' The proxy for the current anchor zone.
    ''' </summary>
    Private _anchorZoneProxy As AnchorZoneProxy = Nothing

    ''' <summary>
    ''' The proxy for the anchor zones of the current types.
    ''' </summary>
    Private ReadOnly _anchorZoneProxies As List(Of AnchorZoneProxy) = New List(Of AnchorZoneProxy)

    ''' <summary>
    ''' The project.
    ''' </summary>
    Private _cscProject As CscProject

    ''' <summary>
    ''' The reference document of the anchor.
    ''' </summary>
    Private _referenceXDoc As Galtarix.Cascade.XDoc.CscXDocument

    ''' <summary>
    ''' Identify the image cleanup profile options should be shown.
    ''' </summary>
    Private _showImageCleanup As Boolean = True

#End Region ' Members

#Region "Events"

    ''' <summary>
    ''' Event is fired on request to show help.
    ''' </summary>
    Public Event ShowHelp(ByVal topicId As Integer)

#End Region

#Region "Properties"
    ''' <summary>
    ''' Reads the working proxy, which stays Nothing until Init has run. Because Init checks a radio
    ''' button after clearing _isInitializing, OnTypeChanged has already set IsModified to True by
    ''' the time Init returns.
    ''' </summary>
    Public ReadOnly Property Modified() As Boolean
        Get
            Return _anchorZoneProxy.IsModified
        End Get
    End Property

    ''' <summary>
    ''' Returns the id of the selected anchor type
    ''' </summary>
    Private ReadOnly Property SelectedId() As Integer
        Get
            ' Any state with none of the other three buttons checked falls through to structural,
            ' including the moment in Init when all four are cleared.
            If rbGraphicType.Checked = True Then
                Return TYPE_GRAPHIC
            ElseIf rbTextType.Checked = True Then
                Return TYPE_TEXT
            ElseIf rbLocatorType.Checked = True Then
                Return TYPE_LOCATOR
            Else
                Return TYPE_STRUCTURAL
            End If
        End Get
    End Property

    ''' <summary>
    ''' Relies on OnTypeChanged having made the active type control the panel's first child.
    ''' </summary>
    Private ReadOnly Property SelectedAnchorTypeControl() As IAnchorPropertiesControl
        Get
            Return PanelType.Controls.Item(0)
        End Get
    End Property

#End Region

    Public Function Init(advZoneLocAnchor As CscAdvZoneLocAnchorZone, xDoc As Galtarix.Cascade.XDoc.CscXDocument, cscProject As CscProject, anchorType As CscAdvZoneLocAnchorType, advZoneLoc As CscAdvZoneLocator, zoneViewer As frmZoneView) As Boolean
        ' Keeps the CheckedChanged and CtlAnchorGeneral handlers inert while the form is being
        ' filled.
        _isInitializing = True
        DialogSizeFromUserRegistry.Load(Me, MODINFO.REG_ROOT, MODINFO.REG_SEC_SETTINGS, REGISTRY_KEY_PREFIX)
        _anchorWrapper = New AnchorZoneWrapper(advZoneLocAnchor)
        _referenceXDoc = xDoc
        ' The preview and the page count both come from this page, loaded at the anchor's own page
        ' index with the project's color conversion.
        _referencePage.InitFromXDocument(xDoc, _anchorWrapper.PageIndex, cscProject.ColorConversion)
        _cscProject = cscProject
        _advZoneLoc = advZoneLoc
        ' Working proxy in pixel units of the reference page; CtlAnchorGeneral and every type
        ' control edit it, and OK copies it back into the zone.
        _anchorZoneProxy = New AnchorZoneProxy(_anchorWrapper.AnchorZone.Id, _referencePage.XResolution, _referencePage.YResolution)
        _anchorZoneProxy.FromAnchorZone(_anchorWrapper.AnchorZone)

        ' Fills _anchorZoneProxies so that its index equals the TYPE_ constants, because
        ' OnTypeChanged looks proxies up with SelectedId. Only the slot of the zone's current type
        ' is loaded from the zone; the others start from new zones. For a text zone, slot 2 holds
        ' its settings, slot 0 an ALAT_None zone, slot 1 a blob zone with threshold 0.7 and slot 3
        ' a locator zone.
        For i = 0 To 3
            If i = TYPE_STRUCTURAL Then
                Dim anchorZoneProxy As New AnchorZoneProxy(_anchorWrapper.AnchorZone.Id, _referencePage.XResolution, _referencePage.YResolution)
                ' Any anchor type other than blob, text or locator counts as structural here,
                ' matching the fallback in the radio button selection below.
                If _anchorWrapper.AnchorZone.AnchorType <> CscAdvZoneLocAnchorType.ALAT_Blob And _anchorWrapper.AnchorZone.AnchorType <> CscAdvZoneLocAnchorType.ALAT_Text And _anchorWrapper.AnchorZone.AnchorType <> CscAdvZoneLocAnchorType.ALAT_Locator Then
                    anchorZoneProxy.FromAnchorZone(_anchorWrapper.AnchorZone)
                Else
                    Dim _cscAnchorZone As CscAdvZoneLocAnchorZone = New CscAdvZoneLocAnchorZone
                    _cscAnchorZone.AnchorType = CscAdvZoneLocAnchorType.ALAT_None
                    anchorZoneProxy.FromAnchorZone(_cscAnchorZone)
                End If
                _anchorZoneProxies.Add(anchorZoneProxy)
            ElseIf i = TYPE_GRAPHIC Then
                Dim anchorZoneProxy As New AnchorZoneProxy(_anchorWrapper.AnchorZone.Id, _referencePage.XResolution, _referencePage.YResolution)
                If _anchorWrapper.AnchorZone.AnchorType = CscAdvZoneLocAnchorType.ALAT_Blob Then
                    anchorZoneProxy.FromAnchorZone(_anchorWrapper.AnchorZone)
                Else
                    Dim _cscAnchorZone As CscAdvZoneLocAnchorZone = New CscAdvZoneLocAnchorZone
                    _cscAnchorZone.Threshold = 0.7
                    _cscAnchorZone.AnchorType = CscAdvZoneLocAnchorType.ALAT_Blob
                    anchorZoneProxy.FromAnchorZone(_cscAnchorZone)
                End If
                _anchorZoneProxies.Add(anchorZoneProxy)
            ElseIf i = TYPE_TEXT Then
                Dim anchorZoneProxy As New AnchorZoneProxy(_anchorWrapper.AnchorZone.Id, _referencePage.XResolution, _referencePage.YResolution)
                If _anchorWrapper.AnchorZone.AnchorType = CscAdvZoneLocAnchorType.ALAT_Text Then
                    anchorZoneProxy.FromAnchorZone(_anchorWrapper.AnchorZone)
                Else
                    Dim _cscAnchorZone As CscAdvZoneLocAnchorZone = New CscAdvZoneLocAnchorZone
                    _cscAnchorZone.AnchorType = CscAdvZoneLocAnchorType.ALAT_Text
                    anchorZoneProxy.FromAnchorZone(_cscAnchorZone)
                End If
                _anchorZoneProxies.Add(anchorZoneProxy)
            ElseIf i = TYPE_LOCATOR Then
                Dim anchorZoneProxy As New AnchorZoneProxy(_anchorWrapper.AnchorZone.Id, _referencePage.XResolution, _referencePage.YResolution)
                If _anchorWrapper.AnchorZone.AnchorType = CscAdvZoneLocAnchorType.ALAT_Locator Then
                    anchorZoneProxy.FromAnchorZone(_anchorWrapper.AnchorZone)
                Else
                    Dim _cscAnchorZone As CscAdvZoneLocAnchorZone = New CscAdvZoneLocAnchorZone
                    _cscAnchorZone.AnchorType = CscAdvZoneLocAnchorType.ALAT_Locator
                    anchorZoneProxy.FromAnchorZone(_cscAnchorZone)
                End If
                _anchorZoneProxies.Add(anchorZoneProxy)
            End If
        Next

        CtlAnchorGeneral.CountPages = _referencePage.DocumentPageCount
        ' The general control is given the working proxy for both proxy arguments.
        CtlAnchorGeneral.Initialize(_cscProject, advZoneLoc, _anchorZoneProxy, _anchorZoneProxy, Viewer)
        Text = String.Format(My.Resources.dlgAnchorProperties_lng.DlgAnchorSettings, _anchorWrapper.AnchorZone.Name)

        ToolTipManager.ToolTipTextStyle = Infragistics.Win.ToolTipTextStyle.Formatted

        Dim ToolTipInfoStructural = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("TTI_Header", Infragistics.Win.ToolTipImage.Info, My.Resources.dlgAnchorProperties_lng.TTI_GraphicRB, Infragistics.Win.DefaultableBoolean.True)
        Dim ToolTipInfoBLOB = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("TTI_Header", Infragistics.Win.ToolTipImage.Info, My.Resources.dlgAnchorProperties_lng.TTI_BlobRB, Infragistics.Win.DefaultableBoolean.True)
        Dim ToolTipInfoText = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("TTI_Header", Infragistics.Win.ToolTipImage.Info, My.Resources.dlgAnchorProperties_lng.TTI_TextRB, Infragistics.Win.DefaultableBoolean.True)

        ToolTipManager.SetUltraToolTip(rbStructuralType, ToolTipInfoStructural)
        ToolTipManager.SetUltraToolTip(rbGraphicType, ToolTipInfoBLOB)
        ToolTipManager.SetUltraToolTip(rbTextType, ToolTipInfoText)

        ' Cleared while _isInitializing is still True, so these changes do not create type
        ' controls.
        rbGraphicType.Checked = False
        rbTextType.Checked = False
        rbStructuralType.Checked = False
        rbLocatorType.Checked = False
        ' Cleared before the preview is built and before the button is checked, so that checking
        ' it below runs OnTypeChanged exactly once.
        _isInitializing = False

        UpdateImage()

        ' Setting one button raises CheckedChanged and loads the type control for the zone's
        ' current type.
        If _anchorWrapper.AnchorZone.AnchorType = CscAdvZoneLocAnchorType.ALAT_Blob Then
            rbGraphicType.Checked = True
        ElseIf _anchorWrapper.AnchorZone.AnchorType = CscAdvZoneLocAnchorType.ALAT_Text Then
            rbTextType.Checked = True
        ElseIf _anchorWrapper.AnchorZone.AnchorType = CscAdvZoneLocAnchorType.ALAT_Locator Then
            rbLocatorType.Checked = True
        Else
            rbStructuralType.Checked = True
        End If
    End Function

    ''' <summary>
    ''' Refuses to close while the active type control reports itself invalid, leaving the dialog
    ''' open for correction.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK_Button.Click
        If SelectedAnchorTypeControl.IsInvalid Then
            MessageBox.Show(String.Format(My.Resources.dlgAnchorProperties_lng.NoAnchorDefined), AppTitle)
            Exit Sub
        End If
        ' Save runs before the working proxy is copied into the zone, so whatever the control
        ' stores is in place when ToAnchorZone runs.
        If _anchorZoneProxy.IsModified OrElse SelectedAnchorTypeControl.Modified Then
            SelectedAnchorTypeControl.Save()
            _anchorZoneProxy.ToAnchorZone(_anchorWrapper.AnchorZone)
            frmZoneView.ZoneViewer.UpdateAnchorRefs(_anchorWrapper.AnchorZone)
        End If
        ' Runs on every accepted OK, even when nothing was written back.
        Me._anchorWrapper.AnchorZone.ResetInvalid()

        DialogResult = DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' Crops the zone rectangle out of the bitonal page into a new image of the same size and
    ''' resolution. For a rectangle at (100,200) sized 300x50, the preview is 300x50 and its pixel
    ''' (0,0) is page pixel (100,200). The cleaned crop becomes Viewer.Document, while Viewer.Tag
    ''' keeps the full page image.
    ''' </summary>
    Private Sub UpdateImage()
        Viewer.Clear()
        Viewer.Document = Nothing
        Dim img As CscImage = _referencePage.BitonalImage
        Dim tmpImage As CscImage = New CscImage
        Dim rect As Rectangle = _anchorZoneProxy.RectangleInPixel
        tmpImage.CreateImage(1, rect.Width, rect.Height, img.XResolution, img.YResolution)
        tmpImage.CopyRectSafe(img, rect.Left, rect.Top, 0, 0, rect.Width, rect.Height, True)
        Dim ImageCleanupProfile As MpsImageCleanupProfile = CtlAnchorGeneral.CleanupProfile
        If ImageCleanupProfile IsNot Nothing Then
            ' When a cleanup profile is set, its preprocessing output replaces the crop, so the
            ' preview and the size check both see the cleaned image.
            tmpImage = CType(CType(CType(ImageCleanupProfile, Memphis.Forms.IMpsImageCleanupProfile).IPP, IMpsImagePreprocessing).Preprocess(CType(tmpImage, Galtarix.Cascade.Image.ICscImage)), CscImage)
        End If
        Viewer.Document = tmpImage
        Viewer.Tag = img
        Viewer.ZoomMode = MpsZoomMode.ZOOM_MODE_ZOOM_TO_FIT
        ' Called last, once the new document and zoom are in place.
        CtlAnchorGeneral.OnViewerDocumentChanged()
    End Sub

    ''' <summary>
    ''' Runs only after Init has cleared _isInitializing. Every run marks the working proxy modified
    ''' and builds a new control for the selected type.
    ''' </summary>
    Private Sub OnTypeChanged()
        If Not _isInitializing Then
            _anchorZoneProxy.IsModified = True
            Dim bShowControlProperty As Boolean = True
            Dim ctrlAnchor As IAnchorPropertiesControl
            Select Case SelectedId
                Case TYPE_GRAPHIC
                    ctrlAnchor = New ctlGraphicAnchorType
                Case TYPE_TEXT
                    ctrlAnchor = New ctlTextAnchorType
                Case TYPE_LOCATOR
                    ' Locator anchors hide the image cleanup section of the general control.
                    bShowControlProperty = False
                    ctrlAnchor = New ctlLocatorAnchorType
                Case Else
                    ctrlAnchor = New ctlStructureAnchorType
            End Select

            ' The old control is deinitialized before the new one is initialized against the same
            ' working proxy.
            If PanelType.Controls.Count > 0 Then
                CType(PanelType.Controls.Item(0), IAnchorPropertiesControl).Deinitialize()
            End If
            ' The control gets the per-type proxy from the list plus the shared working proxy.
            ' Returning to a type reuses its slot, so its earlier edits remain for as long as the
            ' dialog is open.
            ctrlAnchor.Initialize(_cscProject, _advZoneLoc, _anchorZoneProxies(SelectedId), _anchorZoneProxy, Viewer)

            AddHandler ctrlAnchor.ShowHelp, AddressOf OnShowHelp

            Me.CtlAnchorGeneral.ActiveAnchorTypeControl = ctrlAnchor

            ' _showImageCleanup records whether the cleanup area is currently shown, so the layout
            ' shifts by HeightOfImageCleanupControl only on a real change. Structural to locator
            ' shrinks the general control and grows the panel, locator to text reverses that, and
            ' text to graphic matches neither condition, which keeps the sizes from drifting.
            If (_showImageCleanup And bShowControlProperty = False) Then
                Me.CtlAnchorGeneral.Size = New System.Drawing.Size(Me.CtlAnchorGeneral.Size.Width, CtlAnchorGeneral.Height - Me.CtlAnchorGeneral.HeightOfImageCleanupControl)
                Me.PanelType.Top = PanelType.Top - Me.CtlAnchorGeneral.HeightOfImageCleanupControl
                Me.PanelType.Size = New System.Drawing.Size(Me.PanelType.Size.Width, PanelType.Height + Me.CtlAnchorGeneral.HeightOfImageCleanupControl)
            End If
            If (Not _showImageCleanup And bShowControlProperty = True) Then
                Me.CtlAnchorGeneral.Size = New System.Drawing.Size(Me.CtlAnchorGeneral.Size.Width, CtlAnchorGeneral.Height + Me.CtlAnchorGeneral.HeightOfImageCleanupControl)
                Me.PanelType.Top = PanelType.Top + Me.CtlAnchorGeneral.HeightOfImageCleanupControl
                Me.PanelType.Size = New System.Drawing.Size(PanelType.Size.Width, PanelType.Height - Me.CtlAnchorGeneral.HeightOfImageCleanupControl)
            End If

            _showImageCleanup = bShowControlProperty

            ' Each type control must also be a UserControl so it can be docked into the panel.
            Dim ctlControl = CType(ctrlAnchor, UserControl)
            ctlControl.Dock = DockStyle.Fill
            Me.PanelType.Controls.Clear()
            Me.PanelType.Controls.Add(ctlControl)
            ' Rechecked for the new type; any type other than graphic just clears the warning.
            Me.UpdateBlobSizeErrorProvider()
        End If
    End Sub


    Private Sub OnShowHelp(ByVal topicId As Integer)
        RaiseEvent ShowHelp(topicId)
    End Sub

    ''' <summary>
    ''' Same lookup as SelectedAnchorTypeControl, with an explicit cast.
    ''' </summary>
    Private Function GetAnchorTypePropertyControl() As IAnchorPropertiesControl
        Return CType(PanelType.Controls(0), IAnchorPropertiesControl)
    End Function

    ''' <summary>
    ''' The preview is rebuilt first because the size check reads Viewer.Document.
    ''' </summary>
    Private Sub OnAnchorZonePositionChanged() Handles CtlAnchorGeneral.AnchorZonePositionChanged
        If Not _isInitializing Then
            UpdateImage()
            UpdateBlobSizeErrorProvider()
            GetAnchorTypePropertyControl().OnChangeAnchorZoneCoordinates()
        End If
    End Sub

    Private Sub OnCleanupProfileChanged() Handles CtlAnchorGeneral.CleanupProfileChanged
        If Not _isInitializing Then
            UpdateImage()
            UpdateBlobSizeErrorProvider()
            GetAnchorTypePropertyControl().OnChangeAnchorZoneImageCleanupProfiles()
        End If
    End Sub

    ''' <summary>
    ''' The page is reloaded at the new index before cropping, so the preview comes from the
    ''' selected page.
    ''' </summary>
    Private Sub OnPageChanged(pageIndex As Integer) Handles CtlAnchorGeneral.PageChanged
        If Not _isInitializing Then
            _referencePage.InitFromXDocument(_referenceXDoc, pageIndex, _cscProject.ColorConversion)
            UpdateImage()
            UpdateBlobSizeErrorProvider()
            GetAnchorTypePropertyControl().OnChangeAnchorZonePageIndex()
        End If
    End Sub

    ''' <summary>
    ''' Nothing is written back; all edits stay in the proxies, which the zone never sees.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel_Button.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        Help()
    End Sub

    ''' <summary>
    ''' Releases the reference page once the dialog has closed; FormClosing has already saved the
    ''' dialog size.
    ''' </summary>
    Private Sub dlgAnchorProperties_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        _referencePage.Dispose()
    End Sub

    Private Sub dlgAnchorProperties_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        DialogSizeFromUserRegistry.Save(Me, MODINFO.REG_ROOT, MODINFO.REG_SEC_SETTINGS, REGISTRY_KEY_PREFIX)
    End Sub

    Private Sub Help()
        RaiseEvent ShowHelp(HELP_CONTEXT_ID)
    End Sub

    Private Sub dlgAnchorProperties_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F1 Then
            Help()
        End If
    End Sub

    ''' <summary>
    ''' Warns only for the graphic type (SelectedId 1 is TYPE_GRAPHIC). The preview's width and
    ''' height are converted to millimeters at the proxy's resolutions and rounded up, and either
    ''' one reaching 150 sets the warning. Because of the rounding, a converted 149.2 becomes 150
    ''' and already warns.
    ''' </summary>
    Private Sub UpdateBlobSizeErrorProvider()
        'If not graphic type is selected clear the error provider
        If Me.SelectedId <> 1 Then
            ErrorProvider.Clear()
            Exit Sub
        End If

        ' Measures the preview image, whose size equals the zone rectangle, rather than the full
        ' page in Viewer.Tag.
        Dim CscImgAnchorRf As CscImage = CType(Viewer.Document, CscImage)
        Dim width As Double = Math.Ceiling(UnitOfMeasurementConverter.ToMillimeter(CscImgAnchorRf.Width, _anchorZoneProxy.XRes))
        Dim height As Double = Math.Ceiling(UnitOfMeasurementConverter.ToMillimeter(CscImgAnchorRf.Height, _anchorZoneProxy.YRes))

        If (width >= 150 Or height >= 150) Then
            Me.ErrorProvider.SetError(Me.rbGraphicType, My.Resources.dlgAnchorProperties_lng.BLOBNotification)
            Me.ErrorProvider.SetIconAlignment(Me.rbGraphicType, System.Windows.Forms.ErrorIconAlignment.MiddleRight)
        Else
            ErrorProvider.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Handling only the button that became checked means OnTypeChanged runs once per switch, not
    ''' once for each of the two buttons involved.
    ''' </summary>
    Private Sub OnAnchorTypeCheckedChanged(sender As Object, e As EventArgs) Handles rbTextType.CheckedChanged, rbGraphicType.CheckedChanged, rbStructuralType.CheckedChanged, rbLocatorType.CheckedChanged
        'Following the guidance on Msdn for the RadioButtons: When the Checked property value changes, the CheckedChanged event is raised twice,
        'first for the RadioButton that is clearing its Checked property value, and then for the RadioButton that is setting its Checked property value to true.
        If DirectCast(sender, RadioButton).Checked Then
            OnTypeChanged()
        End If
    End Sub

End Class
