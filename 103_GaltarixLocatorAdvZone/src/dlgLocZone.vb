' Hosts the tabbed editor for an advanced zone locator definition and connects it to the host
' application. Start stores the project, class, locator definition and viewer, then wires them
' into the registration, zones, subfields, anchoring and general tab controls. When the host
' viewer exposes its window properties, Start also swaps the host viewer for the dialog's own zone
' viewer window. SetDocNode supplies the current document, either an XDoc representation or one
' imported from a TIFF, which feeds the anchoring and general tabs and decides whether testing is
' offered. Test runs the input locators and this locator on that document, and the deletion
' helpers keep parent, child, group and subfield links consistent. Closing flushes the controls,
' saves, hands the viewer geometry back and stores the window size in the registry.
Imports System.IO
Imports System.ComponentModel
Imports Galtarix.Cascade.AdvZoneLoc
Imports Galtarix.Cascade.Project
Imports Galtarix.Shared
Imports Galtarix.Transformation.Shared.Registry
Imports Galtarix.Locator.AdvZone.Converter
Imports Galtarix.Locator.AdvZone.Recognizing
Imports Galtarix.Locator.AdvZone.Globals

Partial Public Class dlgLocZone
    Inherits Form
    Implements ILocatorDialog

    ' keep a reference to the viewer
    Private _project As CscProject
    Private _locatorDef As CscLocatorDef
    Private _class As CscClass
    ''' <summary>
    ''' Current test document, replaced on every SetDocNode call. It stays Nothing until a node with
    ''' an XDoc representation or a readable TIFF arrives, and Test returns at once while it is
    ''' Nothing.
    ''' </summary>
    Private _xDoc As Galtarix.Cascade.XDoc.CscXDocument
    Private _viewer As IDocumentViewer
    Private _viewerProps As IDocumentViewerProperties
    ''' <summary>
    ''' The dialog's own viewer window, created in Start only when the host viewer supports
    ''' IDocumentViewerProperties. In every other case it stays Nothing, so callers guard it, and
    ''' the Closing handler disposes it and resets it to Nothing.
    ''' </summary>
    Private _zoneViewer As frmZoneView

    ''' <summary>
    ''' Built in Start from the project, class and zone locator, and passed on to the zone viewer.
    ''' SaveBackgroundRemoval persists it, so Start must have run before Save, SaveChanges or the
    ''' test bar are used.
    ''' </summary>
    Private _backgroundRemoval As BackgroundRemoval

    ''' <summary>
    ''' Locator method of the definition, cast to the advanced zone type in Start. _advZones is its
    ''' Zones collection and is read by all the zone and group helpers further down.
    ''' </summary>
    Private _zoneLoc As CscAdvZoneLocator
    Private _advZones As CscAdvZoneLocZones

    ''' <summary>
    ''' Stays True until the first document with an XDoc representation reaches the zone viewer.
    ''' Later SetDocNode calls change _xDoc but leave the document shown in the viewer untouched.
    ''' </summary>
    Private _firstShowDocNode As Boolean

    'Constants for WebHelp (Help menu)
    Private Const HELP_CONTEXT_ID_GENERAL As Integer = 1200
    Private Const HELP_CONTEXT_ID_ZONES As Integer = 1201
    Private Const HELP_CONTEXT_ID_SUBFIELDS As Integer = 1202
    Private Const HELP_CONTEXT_ID_REGISTRATION As Integer = 1205
    Private Const HELP_CONTEXT_ID_ANCHOR As Integer = 1209

    ''' <summary>
    ''' Tab positions inside tabLocZone. LocalizeControls, EnableTestResult, InternalShowHelp and
    ''' OnTestBarTestClicked index tabs by these values, so they must follow the designer's tab
    ''' order.
    ''' </summary>
    Private Const TAB_GENERAL As Integer = 0
    Private Const TAB_REGISTRATION As Integer = 1
    Private Const TAB_ANCHORING As Integer = 2
    Private Const TAB_ZONES As Integer = 3
    Private Const TAB_SUBFIELDS As Integer = 4
    Private Const TAB_TESTRESULTS As Integer = 5

    ' registry section names
    Public Const REG_LOCNAME As String = "LocAdvZoneLoc"

    ' A minimum of 3 anchors needs to be registered
    Public Const MinimumAnchorsRequiredForRegistration As Int32 = 3

    ''' <summary>
    ''' Page sentinel meaning the document's final page. PageToInt resolves it against the actual
    ''' page count, while PageToString and PageToStringGUI display it as a word.
    ''' </summary>
    Public Const LAST_PAGE As Integer = -1

    ''' <summary>
    ''' These events relay changes, help requests and focus changes from the tab controls and the
    ''' zone viewer to the host, which only subscribes to this dialog.
    ''' </summary>
    Public Event DialogGotFocus As ILocatorDialog.DialogGotFocusEventHandler Implements ILocatorDialog.DialogGotFocus
    Public Event DialogLostFocus As ILocatorDialog.DialogLostFocusEventHandler Implements ILocatorDialog.DialogLostFocus
    Public Event Modified As ILocatorDialog.ModifiedEventHandler Implements ILocatorDialog.Modified
    Public Event SubfieldsChanged As ILocatorDialog.SubfieldsChangedEventHandler Implements ILocatorDialog.SubfieldsChanged
    Public Event SubfieldDeleted As ILocatorDialog.SubfieldDeletedEventHandler Implements ILocatorDialog.SubfieldDeleted
    Public Event ShowFormatter As ILocatorDialog.ShowFormatterEventHandler Implements ILocatorDialog.ShowFormatter
    Public Event ShowHelp As ILocatorDialog.ShowHelpEventHandler Implements ILocatorDialog.ShowHelp

    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent because it writes into tabs that the designer code
        ' creates.
        LocalizeControls()
    End Sub

    Public Sub OnWebHelp(ByVal topicId As Int32) Implements ILocatorDialog.OnWebHelp
        RaiseEvent ShowHelp(topicId)
    End Sub

    ''' <summary>
    ''' Update all zones
    ''' </summary>
    ''' <param name="onlyRegChanged">Indicates whether only the registration has changed</param>
    ''' <param name="forceUpdate">Indicates whether the update should be forced</param>
    Public Sub UpdateZones(ByVal onlyRegChanged As Boolean, ByVal forceUpdate As Boolean) Implements ILocatorDialog.UpdateZones
        ' The viewer refresh depends only on forceUpdate, and the tab refresh only on
        ' onlyRegChanged. A call with onlyRegChanged True and forceUpdate False therefore changes
        ' nothing.
        If Not _zoneViewer Is Nothing Then
            If forceUpdate Then
                ' update all stuff in viewer
                _zoneViewer.RefreshCurrentPage(False)
            End If
        End If

        ' update all controls that handle zones
        If Not onlyRegChanged Then
            CtlZones.UpdateZones()
            CtlSubfields.UpdateZones()
            CtlAnchors.UpdateAnchors()
        End If
    End Sub

    ''' <summary>
    ''' Check whether the anchors count had changed
    ''' </summary>
    ''' <param name="zoneLocatorToCheck">The zone locator that shall be checked</param>
    Public Shared Function GetAnchorsCountMissmatch(ByVal zoneLocatorToCheck As CscAdvZoneLocator) As Boolean
        ' Get the number of anchor zones that can be used for registration
        ' count all anchors used for registration
        Dim anchorsNr As System.Int32 = 0
        ' Counts anchor zones that are flagged for registration and not invalid, and stops
        ' counting once three are found. It returns True when fewer than three qualify. For
        ' example, five anchors of which two qualify give anchorsNr 2, so the mismatch is True.
        Dim anchorZones As CscAdvZoneLocAnchorZones = zoneLocatorToCheck.AnchorZones
        For i As Int32 = 0 To anchorZones.Count - 1
            Dim anchorZone As CscAdvZoneLocAnchorZone
            anchorZone = anchorZones.Item(i)
            If anchorZone.UseForRegistration AndAlso Not anchorZone.IsInvalid Then
                anchorsNr += 1
            End If
            ' Counting further cannot change the result once the minimum is reached.
            If anchorsNr >= MinimumAnchorsRequiredForRegistration Then Exit For
        Next
        Return anchorsNr < MinimumAnchorsRequiredForRegistration
    End Function

    ''' <summary>
    ''' Save all changes
    ''' </summary>
    Public Sub SaveChanges() Implements ILocatorDialog.SaveChanges
        ' de-activate the controls so that changed values are stored
        CtlRegistration.Save()
        ' The registration and zones tabs write their pending edits, and deactivating the
        ' subfields tab flushes its values. Save then runs after all of them so that it stores the
        ' updated locator method.
        CtlZones.Save()
        CtlSubfields.Activate(False)

        Save()
    End Sub

    ''' <summary>
    ''' Entry point for extension
    ''' </summary>
    ''' <param name="proj">Project object</param>
    ''' <param name="oClass">Class object</param>
    ''' <param name="locDef">Locator Definition object</param>
    ''' <param name="docView">Document Viewer object</param>
    Public Sub Start(ByVal proj As CscProject, ByVal oClass As CscClass, ByVal regionNames As List(Of String), ByVal locDef As CscLocatorDef, ByVal docView As IDocumentViewer, ByVal extTrainingSet As Galtarix.Transformation.IDocumentSetReadOnly) Implements ILocatorDialog.Start
        ' Entry point called by the host. The fields must be set first, because the tab controls
        ' and BackgroundRemoval read them during their initialisation below.
        _project = proj
        _locatorDef = locDef
        _class = oClass

        _viewer = docView
        ' A Nothing viewer leaves _viewerProps Nothing as well. That value later decides whether
        ' the dialog creates its own zone viewer.
        _viewerProps = CType(docView, IDocumentViewerProperties)
        ' initialize test bar
        _testBar.Init(_locatorDef.Name)


        ' The test bar and the test result tab are offered only when a viewer is present.
        ' SetDocNode and later checks can switch them off again.
        If _viewer Is Nothing Then
            EnableTestResult(False)
        Else
            EnableTestResult(True)
        End If


        _zoneLoc = CType(_locatorDef.LocatorMethod, CscAdvZoneLocator)
        _advZones = _zoneLoc.Zones

        Me.Text = LocatorExt.PropertyDlgCaption(locDef.LocatorMethod.DisplayName, locDef.Name)
        Icon = Icon.FromHandle(locDef.LocatorMethod.DisplayIcon(True))

        Dim vSize As Int32
        Dim hSize As Int32
        ' Reads the size that dlgLocZone_FormClosing stored. The current designer size is the
        ' default, so a first run keeps it, and the form is resized only when a stored value
        ' differs.
        vSize = CInt(RegistryAccessor.Instance.GetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_LOCNAME & ".Height", Me.Height.ToString()))
        hSize = CInt(RegistryAccessor.Instance.GetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_LOCNAME & ".Width", Me.Width.ToString()))
        If Not (Me.Height = vSize) Then
            Me.Height = vSize
        End If
        If Not (Me.Width = hSize) Then
            Me.Width = hSize
        End If

        ' clear test result page
        CtlTest.Clear(locDef)
        ' Resets the registration confidence label to its empty text, matching the cleared test
        ' page.
        lblRegInfo.Text = My.Resources.dlgLocZone_lng.RegInfoNullText
        ToolTip.SetToolTip(lblRegInfo, "")

        ' Must be created before _zoneViewer.Init, which receives this instance.
        _backgroundRemoval = New BackgroundRemoval(_project, _class, _zoneLoc, Me)
        If Not _viewerProps Is Nothing Then

            ' The zone viewer takes over the host viewer's position and size. If the host window
            ' was visible, it is hidden and the zone viewer is shown in its place.
            ' SetViewerControl then registers the zone viewer with the application window, and the
            ' Closing handler undoes each of these steps.
            _zoneViewer = New frmZoneView
            pApplicationWindow.AddOwnedForm(_zoneViewer)
            _zoneViewer.MainLocZoneDialog = Me

            ' add handler for web help
            AddHandler _zoneViewer.ShowHelp, AddressOf OnShowHelp

            Dim locAdvZone As CscAdvZoneLocator
            locAdvZone = CType(_locatorDef.LocatorMethod, CscAdvZoneLocator)
            _zoneViewer.Init(locAdvZone, _project, oClass, _backgroundRemoval)
            _zoneViewer.Left = _viewerProps.GetWindowLeft
            _zoneViewer.Top = _viewerProps.GetWindowTop
            _zoneViewer.Width = _viewerProps.GetWindowWidth
            _zoneViewer.Height = _viewerProps.GetWindowHeight
            If _viewerProps.GetWindowVisible Then
                _viewerProps.SetWindowVisible(False)
                _zoneViewer.Show()
            End If
            pApplicationWindow.SetViewerControl(_zoneViewer)
        End If

        _firstShowDocNode = True

        ' registration
        CtlRegistration.LocatorDef = locDef
        ' Each tab gets the zone viewer only when one was created; otherwise Nothing is assigned
        ' explicitly.
        If Not _viewerProps Is Nothing Then
            CtlRegistration.ZoneViewer = _zoneViewer
        Else
            CtlRegistration.ZoneViewer = Nothing
        End If
        CtlRegistration.AdvZoneLocDialog = Me
        CtlRegistration.InitialUpdate()

        ' zones
        CtlZones.Project = _project
        CtlZones.LocatorDef = locDef
        CtlZones.ClassName = _class.Name
        If Not _viewerProps Is Nothing Then
            CtlZones.ZoneViewer = _zoneViewer
        Else
            CtlZones.ZoneViewer = Nothing
        End If
        CtlZones.DlgLocZone = Me
        CtlZones.InitialUpdate()

        ' subfields
        CtlSubfields.ZoneLoc = CType(locDef.LocatorMethod, CscAdvZoneLocator)
        ' The subfields tab needs only the zone locator. The anchoring tab that follows gets
        ' _xDoc, which is Nothing until SetDocNode runs and reinitialises it.
        CtlSubfields.InitialUpdate()

        ' anchoring
        CtlAnchors.Init(_zoneLoc, _project, _class, _zoneViewer, CType(_xDoc, Galtarix.Cascade.XDoc.CscXDocument))

        ' general
        CtlGeneral.Project = _project
        CtlGeneral.CscClass = _class
        CtlGeneral.oLocZone = _zoneLoc
        If Not _viewerProps Is Nothing Then
            CtlGeneral.ZoneViewer = _zoneViewer
        Else
            CtlGeneral.ZoneViewer = Nothing
        End If
        CtlGeneral.dlgLocZone = Me
        CtlGeneral.InitialUpdate()

        ' Runs after the tabs are initialised, so a protected first sample document of the class
        ' overrides the EnableTestResult(True) call made earlier.
        If _project IsNot Nothing And _class IsNot Nothing AndAlso _project.GetSampleDoc(_class.Name, 0) IsNot Nothing AndAlso _project.GetSampleDoc(_class.Name, 0).IsProtected Then
            EnableTestResult(False)
        End If

        ' Shows the dialog modelessly, so Start returns while the dialog stays open.
        Show()
    End Sub

    ''' <summary>
    ''' Show the web help
    ''' </summary>
    ''' <param name="topicId">The topic to show</param>
    Private Sub OnShowHelp(topicId As Integer)

        ' Relays help requests from the zone viewer to the host through the same ShowHelp event
        ' the tabs use.
        RaiseEvent ShowHelp(topicId)
    End Sub

    ''' <summary>
    ''' Display specified Doc Node
    ''' </summary>
    ''' <param name="docNode">The doc node to show</param>
    ''' <param name="bTextEditable">Indicates whether the text is editable</param>
    Public Sub SetDocNode(ByVal docNode As CscDocNode, ByVal bTextEditable As Boolean) Implements ILocatorDialog.SetDocNode
        ' Forwards to the three-argument overload with isSample and initIsReference both False;
        ' bTextEditable is not passed on.
        SetDocNode(docNode, False, False)
    End Sub

    ''' <summary>
    ''' Loads the document behind docNode and refreshes every part that depends on it. A Nothing
    ''' node leaves _xDoc Nothing and disables testing.
    ''' </summary>
    Public Sub SetDocNode(ByVal docNode As CscDocNode, ByVal isSample As Boolean, ByVal initIsReference As Boolean) Implements ILocatorDialog.SetDocNode
        Cursor = Cursors.WaitCursor

        ' clear test result page
        CtlTest.Clear(_locatorDef)
        lblRegInfo.Text = My.Resources.dlgLocZone_lng.RegInfoNullText
        ToolTip.SetToolTip(lblRegInfo, "")

        ' Cleared first, so every path that finds no usable document ends with _xDoc set to
        ' Nothing.
        _xDoc = Nothing
        If Not docNode Is Nothing Then
            Dim xDocNode As Galtarix.Cascade.Project.CscXDocNode
            ' A node without an XDoc representation falls through to the TIFF branch below.
            xDocNode = DirectCast(docNode.GetRepresentation("XDoc"), Galtarix.Cascade.Project.CscXDocNode)
            If Not xDocNode Is Nothing Then
                _xDoc = xDocNode.XDoc
                If _firstShowDocNode AndAlso Not _zoneViewer Is Nothing Then
                    _zoneViewer.ShowDocNode(docNode, False, isSample, initIsReference)
                    _firstShowDocNode = False
                End If

                ' Protected documents disable testing, and the check at the end of this method
                ' then skips UpdateControls.
                EnableTestResult(Not _xDoc.IsProtected)
            Else
                Dim tiffRep As Galtarix.Cascade.ImageClassifier.CscTiffRepresentation = DirectCast(docNode.GetRepresentation("Tiff"), Galtarix.Cascade.ImageClassifier.CscTiffRepresentation)
                If Not tiffRep Is Nothing Then
                    If Not tiffRep.FileName Is Nothing Then
                        ' Builds a fresh XDoc from the TIFF file. A failed import leaves _xDoc
                        ' Nothing, and testing stays disabled for TIFF-based documents either way.
                        _xDoc = New Galtarix.Cascade.XDoc.CscXDocumentClass
                        Try
                            _xDoc.Import(tiffRep.FileName, "TIFF")

                        Catch exp As Exception
                            _xDoc = Nothing
                        End Try
                    End If
                End If
                EnableTestResult(False)
            End If
        Else
            EnableTestResult(False)
        End If

        ' The general and anchoring tabs always receive the new value, even Nothing, so neither
        ' tab keeps a stale document.
        CtlGeneral.XDoc = _xDoc
        CtlAnchors.Init(_zoneLoc, _project, _class, _zoneViewer, CType(_xDoc, Galtarix.Cascade.XDoc.CscXDocument))

        If Not _xDoc Is Nothing AndAlso _xDoc.IsProtected Then
            ' Exit Sub skips the final cursor reset, so the cursor is restored here.
            Cursor = Cursors.Default
            Exit Sub
        End If

        UpdateControls()


        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Localize controls
    ''' </summary>
    Private Sub LocalizeControls()
        ' Tab captions come from the dialog's resource strings, indexed by the TAB_ constants.
        tabLocZone.Tabs(TAB_GENERAL).Text = My.Resources.dlgLocZone_lng.TabGeneral
        tabLocZone.Tabs(TAB_REGISTRATION).Text = My.Resources.dlgLocZone_lng.TabRegistration
        tabLocZone.Tabs(TAB_ANCHORING).Text = My.Resources.dlgLocZone_lng.TabAnchoring
        tabLocZone.Tabs(TAB_ZONES).Text = My.Resources.dlgLocZone_lng.TabZones
        tabLocZone.Tabs(TAB_SUBFIELDS).Text = My.Resources.dlgLocZone_lng.TabSubfields
        tabLocZone.Tabs(TAB_TESTRESULTS).Text = My.Resources.dlgLocZone_lng.TabTestResults
    End Sub

    ''' <summary>
    ''' Enable/Disable test results
    ''' </summary>
    ''' <param name="bFlag">Indicates whether the test results are enabled or disabled</param>
    Private Sub EnableTestResult(ByVal bFlag As Boolean)
        ' When disabling, the General tab is selected, so the test result tab is never the
        ' selected tab while it is hidden.
        _testBar.EnableTest(bFlag)
        tabLocZone.Tabs(TAB_TESTRESULTS).Visible = bFlag
        If Not bFlag Then tabLocZone.Tabs(TAB_GENERAL).Selected = True
    End Sub

    ''' <summary>
    ''' Check if the document needs OCR and perform it
    ''' </summary>
    Public Sub CheckXDocForOCR(ByVal xDoc As Galtarix.Cascade.XDoc.CscXDocument)
        If xDoc Is Nothing Then
            Exit Sub
        End If

        Dim savedCursor As Cursor
        savedCursor = Cursor
        Cursor = Cursors.WaitCursor

        ' The document needs OCR when it has no suitable representation or when any page lacks
        ' OCRPerformed. A fully recognised document is left untouched.
        Dim needToRecognize As Boolean = Not OcrChecker.HasSomeRepresentation(xDoc)
        If Not needToRecognize Then
            For i As Int32 = 0 To xDoc.Pages.Count - 1
                Dim page = xDoc.Pages.ItemByIndex(i)
                If Not page.OCRPerformed Then
                    needToRecognize = True
                End If
            Next
        End If
        If needToRecognize Then
            Dim recognizer As PageRecognizer
            ' The recognizer uses the project's recognition profiles. Any OCR failure is shown in
            ' a message box rather than passed on, so the caller continues.
            recognizer = New PageRecognizer(New RecognitionProfilesWrapper(_project.RecogProfiles))

            Try
                recognizer.PerformOcrOnDocument(xDoc)
            Catch ex As Exception
                MessageBox.Show(ex.Message, AppTitle)
            End Try
        End If

        ' Restores the cursor saved on entry rather than the default cursor, so a wait cursor set
        ' by a caller stays in place.
        Cursor = savedCursor
    End Sub

    ''' <summary>
    ''' Returns the location of the samples for the project and cas class of this zone
    ''' locator definition
    ''' </summary>
    Public Function GetSamplePath(id As Int32) As String Implements ILocatorDialog.GetSamplePath
        ' Resolves the class by its ID and builds the path with the overload below.
        Return GetSamplePath(_project.ClassByID(id))
    End Function

    ''' <summary>
    ''' Returns the location of the samples for the project and cas class of this zone
    ''' locator definition
    ''' </summary>
    Public Function GetSamplePath(cscClass As CscClass) As String

        ' Walks from the class up through its parents, prepending each name. For example, class B
        ' with parent A in a project folder D gives pathString "\A\B" and a result of
        ' D\Samples\A\B.
        Dim pathString As String = String.Empty
        While cscClass IsNot Nothing
            pathString = "\" & cscClass.Name & pathString
            cscClass = cscClass.ParentClass
        End While

        Dim retVal As String = Path.GetDirectoryName(_project.FileName)
        ' A separator is added only when the folder does not already end with one. An empty folder
        ' name gives the relative path "Samples\A\B".
        If retVal.Length > 0 AndAlso retVal(retVal.Length - 1) <> "\" Then retVal += "\"
        retVal += "Samples" & pathString

        Return retVal
    End Function

    ''' <summary>
    ''' Apart from the two remapped ids handled first, the id is looked up directly in the project's
    ''' recognition profiles.
    ''' </summary>
    Public Function GetRecogProfile(ByVal recogProfileId As Int32) As Galtarix.Memphis.FR.IMpsRecogProfile Implements ILocatorDialog.GetRecogProfile
        Dim RecogProfile As Galtarix.Memphis.FR.IMpsRecogProfile
        If recogProfileId = -2 Then 'For some reasons, Galtarix.Cascade.Project.MpsDefaultRecogProfile.mpsDefRecogZoneLocOCR is getting stored as -2 not -4
            RecogProfile = _project.RecogProfiles.ItemByID(_project.RecogProfiles.DefaultProfileIdZrOcr)
        ElseIf recogProfileId = -3 Then 'For some reasons, Galtarix.Cascade.Project.MpsDefaultRecogProfile.mpsDefRecogZoneLocOMR is getting stored as -3 not -5
            RecogProfile = _project.RecogProfiles.ItemByID(_project.RecogProfiles.DefaultProfileIdZrOmr)
        Else
            RecogProfile = _project.RecogProfiles.ItemByID(recogProfileId)
        End If
        Return RecogProfile
    End Function

    ''' <summary>
    ''' Remove the subfield the zone is mapped to if no other zone is mapped to it
    ''' </summary>
    Private Sub AdjustSubfield(ByVal Zone As CscAdvZoneLocZone)

        ' Removes the zone's subfield when this zone's mapping is the only one pointing to it. The
        ' count includes the zone's own mapping, so subfield 7 mapped only from zone A gives 1 and
        ' is removed, while one mapped from zones A and B gives 2 and is kept. DeleteZone calls
        ' this before removing the zone, while the mapping still exists.
        If Not _zoneLoc.Mappings.ItemExistsByZoneId(Zone.Id) Then
            Exit Sub
        End If

        Dim zm As CscAdvZoneLocMapping
        zm = _zoneLoc.Mappings.ItemByZoneId(Zone.Id)
        If (zm Is Nothing) Then
            Exit Sub
        End If

        Dim subfieldId As Integer = zm.SubfieldId
        ' A SubfieldId of -1 marks a mapping without a subfield.
        If subfieldId = -1 Then
            Exit Sub
        End If

        Dim i As Integer

        ' get number of zones the subfield is mapped to
        Dim nfndMappings As Integer
        nfndMappings = 0
        For i = 0 To _zoneLoc.Mappings.Count - 1
            If _zoneLoc.Mappings.Item(i).SubfieldId = subfieldId Then
                nfndMappings += 1
            End If
        Next i

        ' if zone is mapped to one subfield only -> remove subfield
        If nfndMappings < 2 Then
            _zoneLoc.Subfields.RemoveById(subfieldId)
        End If
    End Sub


    ''' <summary>
    ''' Adjust the subfield name
    ''' </summary>
    Public Sub AdjustSubfieldName(ByVal zone As CscAdvZoneLocZone, ByVal zoneNameOld As String) Implements ILocatorDialog.AdjustSubfieldName
        ' Keeps an automatically named subfield in step with its zone. With a subfield called
        ' prefix + "Old" mapped only from this zone, renaming the zone from Old to New renames the
        ' subfield to prefix + "New". A subfield shared by several zones, or one the user has
        ' renamed, is left as it is.
        Dim prefix As String = My.Resources.dlgLocZone_lng.SubfieldPrefix
        Dim lenPrefix As Integer = prefix.Length
        Dim s As String
        Dim zoneNameNew As String = zone.Name

        If Not _zoneLoc.Mappings.ItemExistsByZoneId(zone.Id) Then
            Exit Sub
        End If

        Dim zm As CscAdvZoneLocMapping
        zm = _zoneLoc.Mappings.ItemByZoneId(zone.Id)
        Dim subfieldId As Integer = zm.SubfieldId
        If subfieldId = -1 Then
            Exit Sub
        End If

        Dim sf As CscAdvZoneLocSubfield
        sf = _zoneLoc.Subfields.ItemById(subfieldId)

        ' get number of zones the subfield is mapped to
        Dim nfndMappings As Integer = 0
        For i As System.Int32 = 0 To _zoneLoc.Mappings.Count - 1
            If _zoneLoc.Mappings.Item(i).SubfieldId = subfieldId Then
                nfndMappings += 1
            End If
        Next i

        ' if zone is mapped to one subfield only -> rename subfield
        If nfndMappings < 2 Then
            s = sf.Name

            ' The length test comes first, so Substring never receives a start index beyond the
            ' name's length.
            If s.Length >= lenPrefix AndAlso s.Substring(0, lenPrefix) = prefix AndAlso s.Substring(lenPrefix) = zoneNameOld Then
                Dim value As String = prefix & zoneNameNew
                sf.Name = value
            End If
        End If
    End Sub

    ''' <summary>
    ''' Converts a stored page number into a zero-based index for this document. With 3 pages,
    ''' LAST_PAGE gives 2, 1 gives 1, and 5 or any negative value other than LAST_PAGE gives -1. A
    ''' missing document or one without pages also gives -1.
    ''' </summary>
    Public Function PageToInt(ByVal xDoc As Galtarix.Cascade.XDoc.CscXDocument, ByVal mp As Integer) As Integer Implements ILocatorDialog.PageToInt
        Dim retVal As Integer

        If xDoc Is Nothing OrElse xDoc.CDoc.Pages.Count = 0 Then
            retVal = -1
        ElseIf mp = LAST_PAGE Then
            retVal = xDoc.CDoc.Pages.Count - 1
        ElseIf mp < 0 OrElse mp >= xDoc.CDoc.Pages.Count Then
            ' invalid page number
            retVal = -1
        Else
            retVal = mp
        End If

        Return retVal
    End Function

    ''' <summary>
    ''' Produces the stored, zero-based text, with the non-localised word "Last" for the sentinel.
    ''' Page 0 gives "0".
    ''' </summary>
    Public Function PageToString(ByVal mp As Integer) As String Implements ILocatorDialog.PageToString
        Dim retVal As String

        If mp = LAST_PAGE Then
            retVal = "Last"
        Else
            retVal = mp.ToString
        End If

        Return retVal
    End Function

    ''' <summary>
    ''' Produces the display text, which is one-based and uses the localised word for the sentinel.
    ''' Page 0 is shown as "1".
    ''' </summary>
    Public Function PageToStringGUI(ByVal mp As Integer) As String Implements ILocatorDialog.PageToStringGUI
        Dim RetVal As String

        If mp = LAST_PAGE Then
            RetVal = My.Resources.dlgLocZone_lng.Last
        Else
            RetVal = (mp + 1).ToString
        End If

        Return RetVal
    End Function

    Public Sub DisplaySample(ByVal isSample As Boolean, ByVal position As Int32) Implements ILocatorDialog.DisplaySample
        ' Forwards sample navigation from the host to the general tab, which owns the sample
        ' display.
        CtlGeneral.DisplaySample(isSample, position)
    End Sub

    Public Sub UpdateControls()
        Dim bControlsEnabled As Boolean
        ' The test bar offers input locator support only when other locators of the class depend
        ' on this locator definition.
        bControlsEnabled = _class.DependentLocators(_locatorDef).Length > 0
        _testBar.SetSupportInputLocator(bControlsEnabled)

    End Sub

    Private Sub Save()
        ' Assigns the current locator method back to the definition before the background removals
        ' are stored.
        _locatorDef.AssignLocatorMethod(_locatorDef.LocatorMethod)

        SaveBackgroundRemoval()
    End Sub

    ''' <summary>
    ''' Save all assigned region background removals
    ''' </summary>
    Public Sub SaveBackgroundRemoval()
        ' Shows a wait cursor while the background removals are saved, then returns to the default
        ' cursor.
        Cursor = Cursors.WaitCursor

        _backgroundRemoval.Save()

        Cursor = Cursors.Default
    End Sub

    ' zone location test

    Private Sub Test(ByVal testExecutionMode As ILocatorDialog.eTestExecutionMode)
        ' Runs this locator on _xDoc and fills the test page and the registration label. With no
        ' document loaded, it returns without doing anything.
        If _xDoc Is Nothing Then Exit Sub

        Try
            ' Set wait cursor
            Cursor = Cursors.WaitCursor

            ' Deactivating the tabs flushes their pending edits into the locator before it runs.
            DeactivateControls()

            MakeSureOcrIsAvailableForOcrRegistration()

            ' The label is cleared before running, so a run that finds no registration data does
            ' not show older values.
            ResetUserInfo()

            ' run input locator
            Testing.ExecuteInputLocators(testExecutionMode, _class, _locatorDef, _xDoc)


            ' run locator
            _class.Locate(_xDoc, _locatorDef.Index)

            ' display information
            ' this part is very much focused on the structure of the
            ' locator and is not completely dynamic

            ' get locator field
            Dim fld As Galtarix.Cascade.XDoc.CscXDocField
            ' Reads back the result field that the locate call wrote under this locator's name.
            fld = CType(_xDoc.Locators.ItemByName(_locatorDef.Name), Galtarix.Cascade.XDoc.CscXDocField)

            CtlTest.DisplayAlternative(_viewer, _locatorDef, fld)

            ' Only the first alternative is examined. For each page index i, a subfield named
            ' "__RegistrationConfidence_" + i adds a one-based entry, so a two-page document with
            ' both subfields shows page 1 and page 2 values side by side, and the tooltip lists
            ' them one per line.
            If fld.Alternatives.Count > 0 Then
                Dim alt As Galtarix.Cascade.XDoc.CscXDocFieldAlternative
                alt = fld.Alternatives.ItemByIndex(0)

                ' get page nr of regFields
                Dim subf As Galtarix.Cascade.XDoc.CscXDocSubField
                Dim s As String = String.Empty
                Dim toolTipText As String = String.Empty
                Dim subFieldName As String

                For i As Int32 = 0 To _xDoc.CDoc.Pages.Count - 1
                    subFieldName = "__RegistrationConfidence_" + i.ToString

                    If alt.SubFields.Exists(subFieldName) Then
                        subf = alt.SubFields.ItemByName(subFieldName)
                        s += "   " + My.Resources.dlgLocZone_lng.RegPage + " " + (i + 1).ToString + ": " + subf.Text
                        toolTipText += System.Environment.NewLine + My.Resources.dlgLocZone_lng.RegPage + " " + (i + 1).ToString + ": " + subf.Text
                    End If
                Next

                ' With no registration subfield found, the label keeps the empty text set by
                ' ResetUserInfo.
                If Not String.IsNullOrEmpty(s) Then
                    lblRegInfo.Text = My.Resources.dlgLocZone_lng.RegConf + ": " + s
                    ToolTip.SetToolTip(lblRegInfo, My.Resources.dlgLocZone_lng.RegConf + ":" + toolTipText)
                End If
            End If
        Catch ex As Exception
            ' A failed run resets the label and reports the error in a dialog, and the Finally
            ' block restores the cursor.
            ResetUserInfo()
            Cursor = Cursors.Default
            dlgErrorMessage.ShowErrorEx(ex, Me, AppTitle, "")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub ResetUserInfo()
        lblRegInfo.Text = My.Resources.dlgLocZone_lng.RegInfoNullText
        ToolTip.SetToolTip(lblRegInfo, "")
    End Sub

    Private Sub MakeSureOcrIsAvailableForOcrRegistration()
        ' Only for registration mode value 4: Sample0.xdc is loaded from the class's sample folder
        ' and checked for OCR, then the current document is checked. A sample that fails to load
        ' is skipped and the current document is still checked.
        If _zoneLoc.RegModes = 4 Then
            Dim xDoc As Galtarix.Cascade.XDoc.CscXDocument
            xDoc = New Galtarix.Cascade.XDoc.CscXDocumentClass
            Dim sPath As String = GetSamplePath(_class.ClassID)
            If sPath <> "" Then
                Try
                    xDoc.Load(Path.Combine(sPath, "Sample0.xdc"))
                    CheckXDocForOCR(xDoc)
                Catch ex As Exception
                    xDoc = Nothing
                End Try
            End If
            CheckXDocForOCR(_xDoc)
        End If
    End Sub

    Private Sub DeactivateControls()
        ' Deactivation makes each tab store its edited values.
        CtlRegistration.Activate(False)
        CtlZones.Activate(False)
        CtlSubfields.Activate(False)
    End Sub

    Private Sub dlgLocZone_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' The window is hidden before the tabs are torn down. The tabs are then deactivated, which
        ' stores their values, and removed one by one with a refresh after each removal.
        Visible = False

        CtlRegistration.Activate(False)
        CtlZones.Activate(False)
        CtlSubfields.Activate(False)

        ' remove module controls
        While tabLocZone.Tabs.Count > 0
            tabLocZone.Tabs.RemoveAt(0)
            Refresh()
        End While

        ' de-activate the controls and store values in XDoc
        Save()

        If Not _viewerProps Is Nothing AndAlso Not _zoneViewer Is Nothing Then
            ' The host viewer takes over the zone viewer's final position and size, mirroring the
            ' copy made in Start.
            _viewerProps.SetWindowLeft(_zoneViewer.Left)
            _viewerProps.SetWindowTop(_zoneViewer.Top)
            _viewerProps.SetWindowWidth(_zoneViewer.Width)
            _viewerProps.SetWindowHeight(_zoneViewer.Height)
        End If

        If Not _zoneViewer Is Nothing Then
            ' remove handler for web help
            RemoveHandler _zoneViewer.ShowHelp, AddressOf OnShowHelp

            ' Only a visible zone viewer is hidden and cleared, and only then is the host viewer
            ' made visible again. Focus and BringToFront keep this dialog in front while the
            ' windows switch.
            If _zoneViewer.Visible Then
                Focus()
                BringToFront()
                _zoneViewer.Hide()
                _zoneViewer.Clear()
                Focus()
                BringToFront()
                If Not _viewerProps Is Nothing Then
                    _viewerProps.SetWindowVisible(True)
                End If
            End If
        End If

        ' Unregisters the zone viewer from the application window before it is disposed below.
        pApplicationWindow.SetViewerControl(Nothing)

        If Not _zoneViewer Is Nothing Then
            _zoneViewer.Dispose()
            _zoneViewer = Nothing
        End If
    End Sub

    Private Sub dlgLocZone_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Focus changes are passed to the host as DialogGotFocus and DialogLostFocus.
        RaiseEvent DialogGotFocus()
    End Sub

    Private Sub dlgLocZone_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        RaiseEvent DialogLostFocus()
    End Sub

    Private Sub CtlSubfields_Modified() Handles CtlSubfields.Modified
        ' Edits in any tab, and in the viewer through ModifiedFromViewer, reach the host as a
        ' single Modified event.
        RaiseEvent Modified()
    End Sub

    Private Sub CtlRegistration_Modified() Handles CtlRegistration.Modified
        RaiseEvent Modified()
    End Sub

    ' zones

    Private Sub CtlZones_Modified() Handles CtlZones.Modified
        RaiseEvent Modified()
    End Sub

    Private Sub CtlZones_ShowHelp(ByVal topicId As Integer) Handles CtlZones.ShowHelp
        RaiseEvent ShowHelp(topicId)
    End Sub

    ' anchoring

    Private Sub CtlAnchors_Modified() Handles CtlAnchors.Modified
        ' Rechecks input locator support first. Without a usable document, it then clears the
        ' viewer's zones and anchors and disables testing before reporting the change.
        UpdateControls()

        If _xDoc Is Nothing OrElse _xDoc.IsProtected Then
            ' clear viewer
            If Not _zoneViewer Is Nothing Then
                _zoneViewer.ClearZonesAndAnchors()
            End If

            EnableTestResult(False)
        End If

        RaiseEvent Modified()
    End Sub

    Private Sub CtlAnchors_ShowHelp(ByVal topicId As Integer) Handles CtlAnchors.ShowHelp
        RaiseEvent ShowHelp(topicId)
    End Sub

    ' general

    Private Sub CtlGeneral_Modified() Handles CtlGeneral.Modified
        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' Lets the zone viewer report its own edits through the dialog's Modified event.
    ''' </summary>
    Public Sub ModifiedFromViewer()
        RaiseEvent Modified()
    End Sub

    Public Sub PrevDocPressed()
        ' The previous and next buttons in the zone viewer move through samples in the general
        ' tab.
        CtlGeneral.PrevDocPressed()
    End Sub

    Public Sub NextDocPressed()
        CtlGeneral.NextDocPressed()
    End Sub

    ''' <summary>
    ''' Maps the selected tab to a help context and raises ShowHelp. The test result tab uses a
    ''' fixed number rather than one of the HELP_CONTEXT constants.
    ''' </summary>
    Private Sub InternalShowHelp()
        Dim url As Integer
        Dim i As Integer

        i = tabLocZone.SelectedTab.Index
        Select Case i
            Case TAB_GENERAL
                url = HELP_CONTEXT_ID_GENERAL
                RaiseEvent ShowHelp(url)
            Case TAB_REGISTRATION
                url = HELP_CONTEXT_ID_REGISTRATION
                RaiseEvent ShowHelp(url)
            Case TAB_ZONES
                url = HELP_CONTEXT_ID_ZONES
                RaiseEvent ShowHelp(url)
            Case TAB_SUBFIELDS
                url = HELP_CONTEXT_ID_SUBFIELDS
                RaiseEvent ShowHelp(url)
            Case TAB_TESTRESULTS
                url = 1002
                RaiseEvent ShowHelp(url)
            Case TAB_ANCHORING
                url = HELP_CONTEXT_ID_ANCHOR
                RaiseEvent ShowHelp(url)
        End Select
    End Sub
    ''' <summary>
    ''' Limits the group member update to the page the zone viewer currently displays.
    ''' </summary>
    Public Function UpdateGroupZoneMembersOnCurrentPage() As Boolean
        Dim pages As New List(Of Int32)
        pages.Add(_zoneViewer.CurrentDisplayPage)
        Return UpdateGroupZoneMembersForPages(pages)
    End Function
    ''' <summary>
    ''' Works in two passes over the zones. The first pass collects the indexes of non-group zones
    ''' on the given pages whose profile is table recognition with the row subtype. The second pass
    ''' offers every collected index to each group zone on those pages. The result is True when any
    ''' UpdateGroupZoneMember call reported a change.
    ''' </summary>
    Public Function UpdateGroupZoneMembersForPages(ByVal pages As List(Of Int32)) As Boolean
        Dim changed As Boolean
        Dim zoneIdList As New List(Of Int32)
        Dim recogProfileList As New Dictionary(Of Int32, Galtarix.Cascade.Project.IMpsRecogProfile)
        Dim i As Int32
        For i = 0 To _advZones.Count - 1
            Dim recogProfileId As Int32 = _advZones.GetRecogProfileIdByIndex(i)
            Dim recogProfile As Galtarix.Cascade.Project.IMpsRecogProfile = Nothing
            ' Caches each profile by id, so zones sharing a profile trigger only one project
            ' lookup.
            If Not recogProfileList.TryGetValue(recogProfileId, recogProfile) Then
                recogProfile = _project.RecogProfiles.ItemByID(recogProfileId)
                recogProfileList.Add(recogProfileId, recogProfile)
            End If
            If recogProfile.Type = Galtarix.Memphis.FR.MpsRecogType.mpsTypeTableRecog AndAlso recogProfile.Subtype = Galtarix.Memphis.FR.MpsRecogSubtype.mpsSubtypeRowRecog Then
                If Not _advZones.IsGroupZoneByIndex(i) AndAlso IsZoneinPages(i, pages) Then
                    zoneIdList.Add(i)
                End If
            End If
        Next
        For i = 0 To _advZones.Count - 1
            If _advZones.IsGroupZoneByIndex(i) AndAlso IsZoneinPages(i, pages) Then
                For Each zoneId In zoneIdList
                    If _advZones.UpdateGroupZoneMember(i, zoneId) Then
                        changed = True
                    End If
                Next
            End If
        Next
        Return changed
    End Function

    Private Function IsZoneinPages(ByVal zoneIndex As Int32, ByVal pages As IEnumerable(Of Int32)) As Boolean
        ' True when the zone at zoneIndex lies on at least one of the listed pages. An empty list
        ' gives False.
        Return pages.Any(Function(pagesNr) _advZones.IsZoneInPageByIndex(zoneIndex, pagesNr))
    End Function

    Private Sub RemoveChildZones(ByVal parentAdvZone As CscAdvZoneLocZone)
        ' Iterates backwards, because removing an item shifts the indexes of later items, which
        ' have already been visited.
        For i As Int32 = _advZones.Count - 1 To 0 Step -1
            Dim zone = DirectCast(_advZones.Item(i), CscAdvZoneLocZone)
            If AdvancedZoneConverter.IsChildZone(zone) AndAlso zone.ParentId = parentAdvZone.Id Then
                _zoneLoc.Zones.Remove(i)
            End If
        Next
    End Sub

    Private Sub ConvertChildZonesToNormalZones(ByVal parentAdvZone As CscAdvZoneLocZone)
        ' Turns each child of the parent into a standalone zone. ParentId -1 detaches it, and it
        ' takes over the parent's position, size, page, rotation, ABF borders and background
        ' removal flag. The parent's blankout regions are appended to any regions the child
        ' already has.
        For i = 0 To _advZones.Count - 1
            Dim advZone = DirectCast(_advZones.Item(i), CscAdvZoneLocZone)
            If AdvancedZoneConverter.IsChildZone(advZone) AndAlso advZone.ParentId = parentAdvZone.Id Then
                advZone.ParentId = -1
                advZone.ABFBottom = parentAdvZone.ABFBottom
                advZone.ABFLeft = parentAdvZone.ABFLeft
                advZone.ABFRight = parentAdvZone.ABFRight
                advZone.ABFTop = parentAdvZone.ABFTop
                For j As Int32 = 0 To parentAdvZone.BlankoutRegions.Count - 1
                    advZone.BlankoutRegions.Append(parentAdvZone.BlankoutRegions.Item(j))
                Next
                advZone.Height = parentAdvZone.Height
                advZone.Left = parentAdvZone.Left
                advZone.PageNr = parentAdvZone.PageNr
                advZone.PerformBR = parentAdvZone.PerformBR
                advZone.Rotation = parentAdvZone.Rotation
                advZone.Top = parentAdvZone.Top
                advZone.Width = parentAdvZone.Width
            End If
        Next
    End Sub

    Private Sub RemoveGroupZoneMembers(ByVal groupZoneId As Int32)
        With _zoneLoc.Zones
            ' Clears GroupId for every zone in the group. The group zone itself carries its own id
            ' as GroupId, so it is cleared too before DeleteZone removes it.
            For i As Int32 = 0 To .Count - 1
                Dim zone As CscAdvZoneLocZone = .Item(i)
                If zone.GroupId = groupZoneId Then
                    zone.GroupId = -1
                End If
            Next
        End With
    End Sub

    Private Sub CheckParentZone(ByVal parentZone As CscAdvZoneLocZone)
        ' Sets a parent whose ParentId is -1 to refer to itself, which is the parent marker that
        ' AskForDeleteZone tests. A parent that already refers to itself ends the loop at once.
        For i As Int32 = 0 To _advZones.Count - 1
            Dim advZone As CscAdvZoneLocZone = CType(_advZones.Item(i), CscAdvZoneLocZone)
            If parentZone.ParentId = -1 Then
                parentZone.ParentId = parentZone.Id
            Else
                If parentZone.ParentId = parentZone.Id Then
                    Exit For
                Else
                    parentZone.ParentId = -1
                    advZone.ParentId = -1
                End If
            End If
        Next
    End Sub

    Private Sub UpdateParentState(ByVal parentZone As CscAdvZoneLocZone, ByVal deletedChildZoneId As Int32)
        ' Looks for a child of parentZone, other than the one being deleted, that will remain. If
        ' none is found, the parent loses its parent marker. For example, a parent whose only
        ' child is the deleted zone becomes a normal zone.
        For i As Int32 = 0 To _advZones.Count - 1
            Dim advZone As CscAdvZoneLocZone = CType(_advZones.Item(i), CscAdvZoneLocZone)
            If AdvancedZoneConverter.IsChildZone(advZone) AndAlso
                    advZone.ParentId = parentZone.Id AndAlso
                    Not advZone.Id = deletedChildZoneId Then
                ' A child zone is found which will remain after the delete
                ' nothing to do
                Exit Sub
            End If
        Next
        ' no children remain, convert parent back to a normal zone
        parentZone.ParentId = -1
    End Sub

    Public Function AskForDeleteZone(ByVal Zone As CscAdvZoneLocZone,
                                     ByVal deleteController As DeleteZoneController) _
                                        As Boolean Implements ILocatorDialog.AskForDeleteZone
        Dim dr As DialogResult
        ' A parent refers to itself through ParentId, and a group refers to itself through
        ' GroupId. Every other zone, plain or child, gets the generic question. A zone marked as
        ' both parent and group is asked twice.
        Dim isParent As Boolean = Zone.ParentId = Zone.Id
        Dim isGroup As Boolean = Zone.GroupId = Zone.Id
        Dim isChild As Boolean = Not isGroup AndAlso Not isParent

        If isParent Then
            dr = MessageBox.Show(
                String.Format(My.Resources.dlgLocZone_lng.DeleteParentSingle, Zone.Name),
                AppTitle,
                MessageBoxButtons.YesNoCancel)
            ' The controller records each answer for the later subfield handling. Cancel returns
            ' False before any change is made.
            deleteController.UpdateDeleteSubFields(dr)
            If dr = DialogResult.Cancel Then
                Return False
            End If
        End If
        If isGroup Then
            ' Check whether group zone has members
            Dim hasMembers As Boolean = False
            With _zoneLoc.Zones
                For i As Int32 = 0 To .Count - 1
                    ' The group zone itself is excluded, so a group with no other zones gets the
                    ' message for empty groups.
                    If DirectCast(.Item(i), CscAdvZoneLocZone).GroupId = Zone.Id And
                        Not DirectCast(.Item(i), CscAdvZoneLocZone).Id = Zone.Id Then
                        hasMembers = True
                        Exit For
                    End If
                Next
            End With
            Dim StrMsg As String
            If hasMembers Then
                StrMsg = String.Format(My.Resources.dlgLocZone_lng.DeleteGroupSingle, Zone.Name)
            Else
                StrMsg = String.Format(My.Resources.dlgLocZone_lng.DeleteGroupWithoutMembersSingle, Zone.Name)
            End If
            dr = MessageBox.Show(
                StrMsg,
                AppTitle,
                MessageBoxButtons.YesNoCancel)
            deleteController.UpdateDeleteSubFields(dr)
            If dr = DialogResult.Cancel Then
                Return False
            End If
        End If

        If isChild Then
            dr = MessageBox.Show(
                String.Format(My.Resources.dlgLocZone_lng.DeleteZoneSingle, Zone.Name),
                AppTitle,
                MessageBoxButtons.YesNoCancel)
            deleteController.UpdateDeleteSubFields(dr)
            If dr = DialogResult.Cancel Then
                Return False
            End If
        End If

        Return True
    End Function

    Public Sub DeleteZone(ByVal zoneToDelete As CscAdvZoneLocZone, ByVal deleteController As DeleteZoneController) Implements ILocatorDialog.DeleteZone
        ' Fixes up the parent, child and group links first, then removes the subfield while the
        ' mapping still exists, and finally removes the zone by its id.
        If AdvancedZoneConverter.IsParentZone(zoneToDelete) Then
            ConvertChildZonesToNormalZones(zoneToDelete)
        ElseIf AdvancedZoneConverter.IsChildZone(zoneToDelete) Then
            ' The parent is looked up by the child's ParentId. Its state is then rechecked,
            ' excluding the child that is about to go.
            Dim parentZone As CscAdvZoneLocZone = _advZones.ItemById(zoneToDelete.ParentId)
            CheckParentZone(parentZone)
            UpdateParentState(parentZone, zoneToDelete.Id)
        ElseIf AdvancedZoneConverter.IsGroupZone(zoneToDelete) Then
            RemoveGroupZoneMembers(zoneToDelete.Id)
        End If
        If deleteController.DeleteSubFields Then
            AdjustSubfield(zoneToDelete)
        End If

        _zoneLoc.Zones.RemoveById(zoneToDelete.Id)
    End Sub


    Protected Overrides Sub OnClosed(ByVal e As EventArgs)
        ' release control resources
        CtlSubfields.Dispose()
        CtlAnchors.Dispose()
        CtlGeneral.Dispose()
        CtlRegistration.Dispose()
        CtlZones.Dispose()
        CtlTest.Dispose()

        MyBase.OnClosed(e)
    End Sub

    Private Sub dlgLocZone_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Stores the size read back in Start, under the same registry section and value names.
        RegistryAccessor.Instance.SetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_LOCNAME & ".Height", Me.Height.ToString)
        RegistryAccessor.Instance.SetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_LOCNAME & ".Width", Me.Width.ToString)
    End Sub

    Private Sub dlgLocZone_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' F1 opens the help topic for the selected tab, just like the test bar's help button.
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

    Private Sub OnTestBarCloseClicked() Handles _testBar.CloseClicked
        Close()
    End Sub

    ''' <summary>
    ''' Saves first, so the test uses the current settings. A class without sample documents shows a
    ''' message and is not tested, and after a run the test result tab is selected.
    ''' </summary>
    Private Sub OnTestBarTestClicked(ByVal eMode As ILocatorDialog.eTestExecutionMode) Handles _testBar.TestClicked
        ' save wip changes
        Save()

        ' check if sample document is available
        If _project.GetSampleDocCount(_class.Name) = 0 Then
            MessageBox.Show(My.Resources.dlgLocZone_lng.NoReferenceImage,
                            AppTitle,
                            MessageBoxButtons.OK)
            Exit Sub
        End If

        Test(eMode)

        ' select test result tab
        tabLocZone.SelectedTab = tabLocZone.Tabs(TAB_TESTRESULTS)
    End Sub

    Private Sub OnTestBarHelpClicked() Handles _testBar.HelpClicked
        InternalShowHelp()
    End Sub

    ' subfields

    Private Sub CtlSubfields_SubfieldChanged(ByVal oldName As String, ByVal newName As String) Handles CtlSubfields.SubfieldChanged
        ' Passes subfield renames on to the host with the old and new names.
        RaiseEvent SubfieldsChanged(oldName, newName)
    End Sub

End Class
