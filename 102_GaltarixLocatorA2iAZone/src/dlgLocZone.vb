' Hosts the property dialog of an A2iA zone locator: it binds the locator definition, its zones,
' subfields and zone-to-subfield mappings to four editing controls and a test-result tab. Start
' must run first, because it caches the project, class, locator method and zone list that every
' later method reads. When a document viewer is supplied, Start also replaces it with a zone
' viewer form, and closing hands the window bounds and visibility back to the standard viewer.
' SetDocNode loads the current document, and Test runs the locator on it. The zone helpers keep
' group, parent and subfield links consistent: a GroupId or ParentId equal to the zone's own Id
' marks the group or parent zone, and -1 marks no link.
Option Explicit On

Imports Galtarix.Cascade.A2iAZoneLoc
Imports Galtarix.Cascade.Forms
Imports Galtarix.Cascade.ImageClassifier
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Shared
Imports Galtarix.Shared.AppInstance
Imports Galtarix.Memphis.AxTreeGrid
Imports Galtarix.Memphis.Forms
Imports Galtarix.Transformation
Imports Galtarix.Transformation.Shared.Registry

Public Class dlgLocZone
    Implements ILocatorDialog

#Region "Member Variables"
    ''' <summary>
    ''' Resource strings come from here: tab captions, the zone and subfield name prefixes used by
    ''' the unique-name helpers, and the texts of the confirmation dialogs.
    ''' </summary>
    Private m_oResMgr As Resources.ResourceManager = New Resources.ResourceManager("Galtarix.Locator.A2iAZone.dlgLocZone_lng", GetType(dlgLocZone).Module.Assembly)

    Private m_DuringLoad As Boolean = True
    Private m_Project As CscProject
    Private m_LocatorDef As CscLocatorDef

    Private m_Class As CscClass
    Private m_XDoc As Galtarix.Cascade.XDoc.CscXDocument

    ''' <summary>
    ''' Start assigns both viewer fields from the same argument, so m_ViewerProps is Nothing exactly
    ''' when m_Viewer is, and the zone viewer exists only in that non-null case.
    ''' </summary>
    Private m_Viewer As IDocumentViewer
    Private m_ViewerProps As IDocumentViewerProperties
    Private m_ZoneViewer As frmZoneView
    Private m_BR As clsBR
    Private m_AR As clsAR

    ''' <summary>
    ''' Cached by Start from the locator definition; every zone, subfield and mapping helper below
    ''' dereferences these and must not be called before Start.
    ''' </summary>
    Private m_ZoneLoc As CscA2iAZoneLocator
    Private m_Zones As CscA2iAZoneLocZones

    ''' <summary>
    ''' Set in Start so that only the first document passed to SetDocNode is forwarded to the zone
    ''' viewer.
    ''' </summary>
    Private m_FirstShowDocNode As Boolean

    Const HELP_CONTEXT_ID_GENERAL As Integer = 1250
    Const HELP_CONTEXT_ID_ZONES As Integer = 1251
    Const HELP_CONTEXT_ID_SUBFIELDS As Integer = 1252
    Const HELP_CONTEXT_ID_CUSTOMSUBFIELDS As Integer = 1255

    ''' <summary>
    ''' Indexes into tabLocZone.Tabs; they must match the designer's tab order, because captions,
    ''' visibility, selection and help lookup all address tabs by these numbers.
    ''' </summary>
    Const TAB_GENERAL As Integer = 0
    Const TAB_ZONES As Integer = 1
    Const TAB_SUBFIELDS As Integer = 2
    Const TAB_CUSTOMSUBFIELDS As Integer = 3
    Const TAB_TESTRESULTS As Integer = 4

    Const DEFAULT_RECOG_PAGE As String = "RECOG_PAGE_OCR_FR"
    Const DEFAULT_RECOG_ZONE_OCR As String = "RECOG_ZONE_OCR_FR"
    Const DEFAULT_RECOG_ZONE_OMR As String = "RECOG_ZONE_OMR_GALTARIX"

    Private Const REG_LOCNAME As String = "LocA2iAZoneLoc"

    ''' <summary>
    ''' Page value meaning "last page"; PageToInt resolves -1 to the last page index of the
    ''' document.
    ''' </summary>
    Public Const PAGE_LAST As Integer = -1
#End Region

#Region "Constructor / Initialization"
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'set flag
        m_DuringLoad = False

        'Localize controls
        LocalizeControls()
    End Sub

#End Region

#Region "ILocationDialog Interface"
    'Events
    Public Event DialogGotFocus() Implements ILocatorDialog.DialogGotFocus
    Public Event DialogLostFocus() Implements ILocatorDialog.DialogLostFocus
    Public Event Modified() Implements ILocatorDialog.Modified
    Public Event SubfieldsChanged(ByVal OldName As String, ByVal NewName As String) Implements ILocatorDialog.SubfieldsChanged
    Public Event SubfieldDeleted(ByVal Name As String) Implements ILocatorDialog.SubfieldDeleted
    Public Event ShowFormatter(ByVal Subfield As String) Implements ILocatorDialog.ShowFormatter
    Public Event ShowHelp(ByVal topicId As Integer) Implements ILocatorDialog.ShowHelp

    ''' <summary>
    ''' Refreshes the zone viewer when one exists, then the three zone-aware controls, so that all
    ''' of them reflect the current zone list.
    ''' </summary>
    Public Sub UpdateZones() Implements ILocatorDialog.UpdateZones
        If Not (m_ZoneViewer Is Nothing) Then
            m_ZoneViewer.UpdateViewerZones()
        End If
        CtlZones.UpdateZones()
        CtlSubfields.UpdateZones()
        CtlCustomSubfields.UpdateZones()
    End Sub

    ''' <summary>
    ''' Commits pending zone edits and deactivates the subfield control first, so that their values
    ''' are in the locator method before Save copies it into the definition.
    ''' </summary>
    Public Sub SaveChanges() Implements ILocatorDialog.SaveChanges
        CtlZones.Save()
        CtlSubfields.Activate(False)
        Save()
    End Sub

    ''' <summary>
    ''' Order matters here: the locator fields are cached before the controls are initialised, and
    ''' the zone viewer is created before CtlZones and CtlGeneral receive it. The test tab is
    ''' enabled only when a viewer exists and the first sample of the class is not protected. The
    ''' extTrainingSet argument and the string list are not used.
    ''' </summary>
    Public Sub Start(ByVal Proj As CscProject, ByVal oClass As CscClass, ByVal s As List(Of String), ByVal LocDef As CscLocatorDef, ByVal DocView As IDocumentViewer, ByVal extTrainingSet As Galtarix.Transformation.IDocumentSetReadOnly) Implements ILocatorDialog.Start
        m_DuringLoad = True
        m_Project = Proj
        m_LocatorDef = LocDef
        m_Class = oClass
        m_Viewer = DocView
        m_ViewerProps = m_Viewer
        Me.TestButtons1.SetSupportInputLocator(False)
        Me.TestButtons1.Init(m_LocatorDef.Name)

        If m_Viewer Is Nothing Then
            Me.EnableTestResult(False)
        Else
            Me.EnableTestResult(True)
        End If

        m_ZoneLoc = m_LocatorDef.LocatorMethod
        m_Zones = m_ZoneLoc.Zones

        Me.Text = PropertyDlgCaption(LocDef.LocatorMethod.DisplayName, LocDef.Name)

        Me.Icon = Drawing.Icon.FromHandle(LocDef.LocatorMethod.DisplayIcon(True))

        ' Restore last window size
        Dim LastHeight As Integer = CInt(RegistryAccessor.Instance.GetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_LOCNAME & ".Height", Me.Height.ToString))
        Dim LastWidth As Integer = CInt(RegistryAccessor.Instance.GetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_LOCNAME & ".Width", Me.Width.ToString))

        If Me.Height <> LastHeight Then Me.Height = LastHeight
        If Me.Width <> LastWidth Then Me.Width = LastWidth

        m_DuringLoad = False

        CtlTest.Clear(LocDef)

        ' Set up Background and Annotation Recognition objects
        m_BR = New clsBR(m_Project, m_Class, m_ZoneLoc, Me)
        m_AR = New clsAR(m_ZoneLoc, Me)

        ' The zone viewer takes over the standard viewer's bounds and is shown only if the
        ' standard viewer was visible, which it then hides; the Closing handler reverses this.
        If Not (m_ViewerProps Is Nothing) Then
            m_ZoneViewer = New frmZoneView
            pApplicationWindow.AddOwnedForm(m_ZoneViewer)

            ' only connect if showing zone viewer
            AddHandler m_ZoneViewer.ShowHelp, AddressOf OnShowHelp
            m_ZoneViewer.ZoneLocatorDialog = Me
            Dim LM As CscA2iAZoneLocator
            LM = LocDef.LocatorMethod
            m_ZoneViewer.Init(LM, m_Project, m_BR)
            m_ZoneViewer.Left = m_ViewerProps.GetWindowLeft
            m_ZoneViewer.Top = m_ViewerProps.GetWindowTop
            m_ZoneViewer.Width = m_ViewerProps.GetWindowWidth
            m_ZoneViewer.Height = m_ViewerProps.GetWindowHeight
            If m_ViewerProps.GetWindowVisible Then
                m_ViewerProps.SetWindowVisible(False)
                m_ZoneViewer.Show()
            End If
            pApplicationWindow.SetViewerControl(m_ZoneViewer)
        End If

        m_FirstShowDocNode = True

        CtlZones.Project = m_Project
        CtlZones.LocatorDef = LocDef
        CtlZones.CscClass = m_Class
        If Not (m_ViewerProps Is Nothing) Then
            CtlZones.ZoneViewer = m_ZoneViewer
        Else
            CtlZones.ZoneViewer = Nothing
        End If
        CtlZones.dlgLocZone = Me
        CtlZones.InitialUpdate()

        CtlSubfields.ZoneLoc = LocDef.LocatorMethod
        CtlSubfields.dlgLocZone = Me
        CtlSubfields.InitialUpdate()

        CtlCustomSubfields.ZoneLoc = LocDef.LocatorMethod
        CtlCustomSubfields.dlgLocZone = Me
        CtlCustomSubfields.InitialUpdate()

        CtlGeneral.Project = m_Project
        CtlGeneral.CscClass = m_Class
        CtlGeneral.BR = m_BR
        If Not (m_ViewerProps Is Nothing) Then
            CtlGeneral.ZoneViewer = m_ZoneViewer
        Else
            CtlGeneral.ZoneViewer = Nothing
        End If
        CtlGeneral.dlgLocZone = Me
        CtlGeneral.InitialUpdate()

        ' A protected first sample disables testing, even though a viewer is present.
        If Not m_Project Is Nothing And Not m_Class Is Nothing Then
            If Not m_Project.GetSampleDoc(m_Class.Name, 0) Is Nothing Then
                If m_Project.GetSampleDoc(m_Class.Name, 0).IsProtected Then
                    EnableTestResult(False)
                End If
            End If
        End If

        Me.Show()

    End Sub

    ''' <summary>
    ''' Relays help requests from the zone viewer to the host through the dialog's own ShowHelp
    ''' event.
    ''' </summary>
    Private Sub OnShowHelp(ByVal topicId As Integer)
        RaiseEvent ShowHelp(topicId)
    End Sub

    ''' <summary>
    ''' The interface overload ignores bTextEditable and treats the node as neither sample nor
    ''' reference.
    ''' </summary>
    Public Sub SetDocNode(ByVal DocNode As CscDocNode, ByVal bTextEditable As Boolean) Implements ILocatorDialog.SetDocNode
        SetDocNode(DocNode, False, False)
    End Sub

    ''' <summary>
    ''' Replaces the current document and releases the previous one's images first. An XDoc
    ''' representation is used directly and enables testing unless it is protected. Failing that, a
    ''' Tiff representation is imported into a new XDoc, but testing stays off. When no document can
    ''' be built, m_XDoc ends up Nothing and the controls receive Nothing.
    ''' </summary>
    Public Sub SetDocNode(ByVal DocNode As CscDocNode, ByVal IsSample As Boolean, ByVal IsReference As Boolean)
        Dim XDocNod As CscXDocNode
        Dim TiffRep As CscTiffRepresentation

        Me.Cursor = Cursors.WaitCursor
        CtlTest.Clear(m_LocatorDef)


        If Not m_XDoc Is Nothing Then
            m_XDoc.CDoc.UnloadImages()
        End If
        m_XDoc = Nothing

        If Not DocNode Is Nothing Then
            XDocNod = DocNode.GetRepresentation("XDoc")
            If Not XDocNod Is Nothing Then
                m_XDoc = XDocNod.XDoc

                ' pass show docnode to zoneview window
                If m_FirstShowDocNode AndAlso (Not m_ZoneViewer Is Nothing) Then
                    m_ZoneViewer.ShowDocNode(DocNode, False, IsSample, IsReference)
                    m_FirstShowDocNode = False
                End If
                EnableTestResult(Not m_XDoc.IsProtected)
            Else
                TiffRep = DocNode.GetRepresentation("Tiff")
                If Not TiffRep Is Nothing Then
                    If TiffRep.FileName Is Nothing Then
                    Else
                        m_XDoc = New Galtarix.Cascade.XDoc.CscXDocument()

                        Try
                            m_XDoc.Import(TiffRep.FileName, "TIFF")
                        Catch ex As Exception
                            m_XDoc.CDoc.UnloadImages()
                            m_XDoc = Nothing
                        End Try
                    End If
                End If
                EnableTestResult(False)
            End If
        Else
            EnableTestResult(False)
        End If

        CtlGeneral.XDoc = m_XDoc
        CtlZones.XDoc = m_XDoc

        ' Create an ASCII file for A2iA
        If Not m_XDoc Is Nothing Then
            If Not IsSourceFileTypeAscii(m_XDoc) Then
                m_ZoneLoc.A2iATableImageFileName = GetTempCopy(m_XDoc.CDoc.Pages.ItemByIndex(0), m_Project.ColorConversion)
                m_ZoneLoc.SetA2iATableImageCompressedSize(m_XDoc)
            End If
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Decides by the extension of the first source file alone, compared case-insensitively, so
    ''' "a.TXT" counts as text; a document with no source files is never treated as text.
    ''' </summary>
    Public Function IsSourceFileTypeAscii(ByVal XDoc As Galtarix.Cascade.XDoc.CscXDocument) As Boolean
        Dim bResult As Boolean

        If XDoc.CDoc.SourceFiles.Count > 0 Then
            ' check first source file; if Txt nothing to do
            bResult = System.IO.Path.GetExtension(XDoc.CDoc.SourceFiles.ItemByIndex(0).FileName).ToLower() = ".txt"
        Else
            bResult = False
        End If

        Return bResult
    End Function

    ''' <summary>
    ''' Recognizes the document with the project's default page profile when it has no text yet or a page lacks OCR;
    ''' an error is shown and not passed on.
    ''' </summary>
    Public Sub CheckXDocForOCR(ByVal XDoc As Galtarix.Cascade.XDoc.CscXDocument)
        If XDoc Is Nothing Then Exit Sub

        ' Recognition runs when the checker finds no representation at all, or when any single
        ' page lacks OCR; the whole document is then recognised, not just the missing pages.
        Dim NeedToRecognize As Boolean = Not Galtarix.Locator.AdvZone.Recognizing.OcrChecker.HasSomeRepresentation(XDoc)
        For i As Integer = 0 To XDoc.Pages.Count - 1
            If Not XDoc.Pages.ItemByIndex(i).OCRPerformed Then NeedToRecognize = True
        Next
        If Not NeedToRecognize Then Exit Sub

        Dim SavedCursor As Cursor = Cursor
        Cursor = Cursors.WaitCursor
        Try
            Dim Recognizer As New Galtarix.Locator.AdvZone.Recognizing.PageRecognizer(New Galtarix.Locator.AdvZone.Globals.RecognitionProfilesWrapper(m_Project.RecogProfiles))
            Recognizer.PerformOcrOnDocument(XDoc)
        Catch ex As Exception
            MessageBox.Show(ex.Message, AppTitle)
        End Try
        ' The error is swallowed by the Catch above, so this line always restores the caller's
        ' cursor.
        Cursor = SavedCursor
    End Sub

    Private Sub LocalizeControls()
        ' Tab captions
        ' Note: The tabs must be in the appropriate order
        tabLocZone.Tabs(TAB_GENERAL).Text = m_oResMgr.GetString("TabGeneral")
        tabLocZone.Tabs(TAB_ZONES).Text = m_oResMgr.GetString("TabZones")
        tabLocZone.Tabs(TAB_SUBFIELDS).Text = m_oResMgr.GetString("TabZonalSubfields")
        tabLocZone.Tabs(TAB_CUSTOMSUBFIELDS).Text = m_oResMgr.GetString("TabCustomSubfields")
        tabLocZone.Tabs(TAB_TESTRESULTS).Text = m_oResMgr.GetString("TabTestResults")
    End Sub

    ''' <summary>
    ''' Disabling also hides the results tab and moves the selection to General, so a hidden tab is
    ''' never left selected.
    ''' </summary>
    Private Sub EnableTestResult(ByVal bFlag As Boolean)
        Me.TestButtons1.EnableTest(bFlag)
        tabLocZone.Tabs(TAB_TESTRESULTS).Visible = bFlag
        If Not bFlag Then
            tabLocZone.Tabs(TAB_GENERAL).Selected = True
        End If
    End Sub

    Private Sub OnXDocument_SaveProtectedXDoc(ByRef cscDecryptionToken As Galtarix.Cascade.XDoc.CscDecryptionToken)
        UnlockEncryptionKey.AuthorizeAndUnlock(cscDecryptionToken)
    End Sub

    Public Function GetSamplePath(ByVal ID As Integer) As String
        Return GetSamplePath(m_Project.ClassByID(ID))
    End Function

    ''' <summary>
    ''' Walks up the parent chain and prepends each class name, then roots the result at a Samples
    ''' folder beside the project file. For example, with the project file in folder D and class B
    ''' whose parent is A, the result is D\Samples\A\B. A class of Nothing gives D\Samples.
    ''' </summary>
    Public Function GetSamplePath(ByVal C As CscClass) As String
        Dim Path As String
        Dim ProjectPath As String

        Path = ""
        ProjectPath = ""

        While Not C Is Nothing
            Path = "\" & C.Name & Path
            C = C.ParentClass
        End While
        ProjectPath = System.IO.Path.GetDirectoryName(m_Project.FileName)
        ' A trailing backslash is added only when missing, so a directory that already ends in one
        ' is not doubled.
        If ProjectPath.Length > 0 Then
            If ProjectPath(ProjectPath.Length - 1) <> "\" Then
                ProjectPath &= "\"
            End If
        End If
        Path = ProjectPath & "Samples" & Path

        Return Path
    End Function

    Public Function GetAR() As clsAR
        Return m_AR
    End Function

    ''' <summary>
    ''' Guarantees that the zone is mapped to a subfield. When the zone has no mapping, or its
    ''' mapping holds a negative SubfieldId, a new subfield is appended with the next free id. Its
    ''' name is SubfieldName, or a unique name derived from the zone name when SubfieldName is
    ''' empty. The existing mapping is repointed, or a new one is appended. A zone that is already
    ''' mapped is left unchanged.
    ''' </summary>
    Public Sub CheckMapping(ByVal Zone As CscA2iAZoneLocZone, ByVal SubfieldName As String)
        Dim Subfield As CscA2iAZoneLocSubfield
        Dim SubfieldId As Integer
        Dim Subfields As CscA2iAZoneLocSubfields
        Dim Mapping As CscA2iAZoneLocMapping
        Dim Mappings As CscA2iAZoneLocMappings

        Subfields = m_ZoneLoc.Subfields
        Mappings = m_ZoneLoc.Mappings
        If Mappings.ItemExistsByZoneId(Zone.Id) Then
            Mapping = Mappings.ItemByZoneId(Zone.Id)
        Else
            Mapping = Nothing
        End If
        If Mapping Is Nothing OrElse Mapping.SubfieldId < 0 Then
            Subfield = New CscA2iAZoneLocSubfield
            Subfield.Id = Subfields.GetNextId
            If SubfieldName.Length = 0 Then
                Subfield.Name = GetUniqueSubfieldName(Zone.Name)
            Else
                Subfield.Name = SubfieldName
            End If
            Subfields.Append(Subfield)
            ' Search EXACTLY ONE mapping with SubfieldID equal to Subfield.Id
            If Mapping Is Nothing Then
                Mapping = New CscA2iAZoneLocMapping
                Mapping.ZoneId = Zone.Id
                Mapping.SubfieldId = Subfield.Id
                Mappings.Append(Mapping)
            Else
                Mapping.SubfieldId = Subfield.Id
            End If
        End If
    End Sub

    ''' <summary>
    ''' Finds the first numeric suffix that is free both as a zone name and, with the subfield
    ''' prefix, as a subfield name. With zone prefix Z and subfield prefix P, it tries Z0/PZ0, then
    ''' Z1/PZ1 and so on. With Reuse, the incoming ZoneName serves as the zone prefix instead of the
    ''' resource string.
    ''' </summary>
    Public Sub GetUniqueNames(ByRef ZoneName As String, ByRef SubfieldName As String, ByVal Reuse As Boolean)
        Dim ZonePrefix As String
        Dim SubfieldPrefix As String
        Dim SuffixStringLength As Integer

        SubfieldPrefix = m_oResMgr.GetString("SubfieldPrefix")

        SuffixStringLength = 0
        If Reuse Then
            ZonePrefix = ZoneName
        Else
            ZonePrefix = m_oResMgr.GetString("ZoneName")
        End If
        ZoneName = ZonePrefix & "0"
        SubfieldName = SubfieldPrefix & ZoneName

        Do While m_ZoneLoc.Zones.ItemExistsByName(ZoneName) OrElse _
            m_ZoneLoc.Subfields.ItemExistsByName(SubfieldName)

            SuffixStringLength += 1
            ZoneName = ZonePrefix & SuffixStringLength.ToString
            SubfieldName = SubfieldPrefix & ZoneName
        Loop
    End Sub

    ''' <summary>
    ''' With zone name N and prefix P, it tries PN, then PN_0, PN_1, and so on. With an empty zone
    ''' name it tries P0, then P1, P2, and so on, because the counter starts at 1 in that case.
    ''' </summary>
    Public Function GetUniqueSubfieldName(ByVal ZoneName As String) As String
        Dim SuffixStringLength As Integer
        Dim SubfieldPrefix As String
        Dim Result As String

        SubfieldPrefix = m_oResMgr.GetString("SubfieldPrefix")

        If ZoneName.Length = 0 Then
            Result = SubfieldPrefix & "0"
            SuffixStringLength = 1
        Else
            Result = SubfieldPrefix & ZoneName
            SuffixStringLength = 0
        End If

        Do While m_ZoneLoc.Subfields.ItemExistsByName(Result)
            If ZoneName.Length = 0 Then
                Result = SubfieldPrefix & SuffixStringLength.ToString
            Else
                Result = SubfieldPrefix & ZoneName & "_" & SuffixStringLength.ToString
            End If
            SuffixStringLength += 1
        Loop

        Return Result
    End Function

    ''' <summary>
    ''' Counts how many mappings point at this zone's subfield. If fewer than two do, the subfield
    ''' belongs to this zone alone, and the user is asked whether to remove it. Any answer except No
    ''' removes it. Only the subfield is removed here; the mapping is left as it is.
    ''' </summary>
    Public Sub AdjustSubfield(ByVal ZoneId As Integer)
        Dim Mapping As CscA2iAZoneLocMapping
        Dim Idx As Integer
        Dim SubfieldId As Integer
        Dim i As Integer
        Dim Count As Integer

        If m_ZoneLoc.Mappings.ItemExistsByZoneId(ZoneId) Then
            Mapping = m_ZoneLoc.Mappings.ItemByZoneId(ZoneId)
            If Not Mapping Is Nothing Then
                SubfieldId = Mapping.SubfieldId
                If SubfieldId <> -1 Then
                    ' Search number of zones mapped to this subfield
                    Count = 0
                    For i = 0 To m_ZoneLoc.Mappings.Count - 1
                        If m_ZoneLoc.Mappings.Item(i).SubfieldId = SubfieldId Then
                            Count += 1
                        End If
                    Next
                    If Count < 2 Then
                        If MsgBox(m_oResMgr.GetString("AdjustSubfields"), MsgBoxStyle.YesNo, AppTitle) <> MsgBoxResult.No Then
                            m_ZoneLoc.Subfields.RemoveById(SubfieldId)
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Renames the zone's subfield only when no other zone shares it and its name still has the
    ''' generated form prefix plus old zone name. For example, with prefix P, renaming zone A to B
    ''' turns subfield PA into PB, while a user-chosen name such as Total is kept. The zone must
    ''' already have a mapping.
    ''' </summary>
    Public Sub AdjustSubfieldName(ByVal Zone As CscA2iAZoneLocZone, ByVal ZoneNameOld As String)
        Dim SubfieldPrefix As String
        Dim i As Integer
        Dim Name As String
        Dim Suffix As String
        Dim NewName As String
        Dim Subfield As CscA2iAZoneLocSubfield
        Dim SubfieldId As Integer
        Dim Count As Integer

        SubfieldPrefix = m_oResMgr.GetString("SubfieldPrefix")

        NewName = Zone.Name

        SubfieldId = m_ZoneLoc.Mappings.ItemByZoneId(Zone.Id).SubfieldId
        If SubfieldId <> -1 Then
            Subfield = m_ZoneLoc.Subfields.ItemById(SubfieldId)

            Count = 0
            For i = 0 To m_ZoneLoc.Mappings.Count - 1
                If m_ZoneLoc.Mappings.Item(i).SubfieldId = SubfieldId Then
                    Count += 1
                End If
            Next

            If Count < 2 Then
                Name = Subfield.Name

                If Name.Length >= SubfieldPrefix.Length AndAlso _
                    Name.Substring(0, SubfieldPrefix.Length) = SubfieldPrefix AndAlso _
                    Name.Substring(SubfieldPrefix.Length) = ZoneNameOld Then

                    ' If matching pattern, generate new name and rename subfield
                    Suffix = NewName
                    Name = SubfieldPrefix & Suffix

                    Subfield.Name = Name
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Converts a stored page value to a valid 0-based index, or -1. With three pages, -1 gives 2,
    ''' 1 gives 1, and 3 or -2 give -1. A missing or page-less document always gives -1.
    ''' </summary>
    Public Function PageToInt(ByVal XDoc As Galtarix.Cascade.XDoc.CscXDocument, ByVal MP As Integer) As Integer
        If XDoc Is Nothing OrElse XDoc.CDoc.Pages.Count = 0 Then
            Return -1
        End If
        If MP = -1 Then
            Return XDoc.CDoc.Pages.Count - 1
        Else
            If MP < 0 OrElse MP >= XDoc.CDoc.Pages.Count Then
                Return -1
            Else
                Return MP
            End If
        End If
    End Function

    Public Function PageToString(ByVal MP As Integer) As String
        Return MP.ToString
    End Function

    ''' <summary>
    ''' Converts the 0-based page value to the 1-based number shown to users; 0 displays as "1".
    ''' </summary>
    Public Function PageToStringGUI(ByVal MP As Integer) As String
        Return (MP + 1).ToString
    End Function

    Public Sub DisplaySample(ByVal IsSample As Boolean, ByVal Position As Integer)
        CtlGeneral.DisplaySample(IsSample, Position)
    End Sub

    ''' <summary>
    ''' Releases the images of the class's first sample document, if the class has any samples.
    ''' </summary>
    Public Sub UpdateControls()
        If Not m_Project Is Nothing AndAlso Not m_Class Is Nothing Then
            ' XDoc is only not nothing if samples exist
            If m_Project.GetSampleDocCount(m_Class.Name) > 0 Then
                Dim XDoc As Galtarix.Cascade.XDoc.CscXDocument
                XDoc = m_Project.GetSampleDoc(m_Class.Name, 0)
                If Not XDoc Is Nothing Then
                    XDoc.CDoc.UnloadImages()
                End If
            End If
        End If
    End Sub
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Reassigning the locator method makes the definition take over the parameters edited in
    ''' place, before m_BR saves its own state.
    ''' </summary>
    Private Sub Save()
        'Update change in the locator method parameters
        m_LocatorDef.AssignLocatorMethod(m_LocatorDef.LocatorMethod)

        Me.Cursor = Cursors.WaitCursor
        m_BR.Save()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Deactivates the editing controls first so that their pending values are committed before
    ''' locating. Errors are shown in a dialog, and the Finally clause restores the cursor whether
    ''' or not the test succeeds.
    ''' </summary>
    Private Sub Test()
        If m_XDoc Is Nothing Then Exit Sub

        Try
            Me.Cursor = Cursors.WaitCursor
            CtlZones.Activate(False)
            CtlSubfields.Activate(False)
            CtlCustomSubfields.Activate(False)

            ' Only Papyrus registration needs OCR up front. The class's Sample0.xdc is loaded and
            ' recognised when it exists, and the current document is recognised in any case.
            If m_ZoneLoc.Registration = CscA2iAZoneLocRegType.CscA2iAZoneLocRegPapyrus Then
                Dim ReferenceDoc As New Galtarix.Cascade.XDoc.CscXDocument
                Dim samplePath As String = GetSamplePath(m_Class.ClassID)

                ' Try to load the appropriate sample image for this class
                If samplePath <> "" Then
                    Try
                        ReferenceDoc.Load(samplePath & "\Sample0.xdc")
                        CheckXDocForOCR(ReferenceDoc)
                    Catch ex1 As Exception
                        ' no sample image available for the given class, use the current image for rotation
                        ' by setting the reference image to nothing and the source image to the image we
                        ' want to rotate
                        ReferenceDoc = Nothing
                    End Try
                End If

                ' Do OCR source image/zones
                CheckXDocForOCR(m_XDoc)
            End If

            ' Runs this locator by its index within the class, then shows the alternatives that
            ' the run stored on the document under the locator's name.
            m_Class.Locate(m_XDoc, m_LocatorDef.Index)

            CtlTest.DisplayAlternative(m_Viewer, m_LocatorDef, m_XDoc.Locators.ItemByName(m_LocatorDef.Name))
        Catch e As Exception
            Me.Cursor = Cursors.Default
            dlgErrorMessage.ShowErrorEx(e, Me, AppTitle, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
#End Region

#Region "Dialog Events"

    ''' <summary>
    ''' Deactivates the controls and empties the tab strip one tab at a time, redrawing after each
    ''' removal, and then saves. It then hands the zone viewer's bounds back to the standard viewer
    ''' and hides the zone viewer. The viewer control is cleared and the zone viewer disposed last,
    ''' so nothing refers to it afterwards.
    ''' </summary>
    Private Sub dlgLocZone_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Me.Visible = False

        CtlZones.Activate(False)
        CtlSubfields.Activate(False)
        CtlCustomSubfields.Activate(False)

        Do While Me.tabLocZone.Tabs.Count > 0
            Me.tabLocZone.Tabs.RemoveAt(0)
            Me.Refresh()
        Loop

        Save()

        If Not (m_ViewerProps Is Nothing) Then
            If Not (m_ZoneViewer Is Nothing) Then
                m_ViewerProps.SetWindowLeft(m_ZoneViewer.Left)
                m_ViewerProps.SetWindowTop(m_ZoneViewer.Top)
                m_ViewerProps.SetWindowWidth(m_ZoneViewer.Width)
                m_ViewerProps.SetWindowHeight(m_ZoneViewer.Height)
            End If
        End If

        If Not (m_ZoneViewer Is Nothing) Then
            RemoveHandler m_ZoneViewer.ShowHelp, AddressOf OnShowHelp
            If m_ZoneViewer.Visible Then
                Me.Focus()
                Me.BringToFront()
                m_ZoneViewer.Hide()
                m_ZoneViewer.Clear()
                Me.Focus()
                Me.BringToFront()

                ' Show the standard viewer only after all actions (e.g. removing frozen markings)
                ' are performed, otherwise the updates will not be visible.
                If Not (m_ViewerProps Is Nothing) Then
                    m_ViewerProps.SetWindowVisible(True)
                End If

            End If

        End If

        ' Set viewer to nothing
        pApplicationWindow.SetViewerControl(Nothing)

        If Not (m_ZoneViewer Is Nothing) Then
            m_ZoneViewer.Dispose()
            m_ZoneViewer = Nothing
        End If
    End Sub

    Public ReadOnly Property Project() As CscProject
        Get
            Project = m_Project
        End Get
    End Property

    Private Sub dlgLocZone_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        RaiseEvent DialogGotFocus()
    End Sub

    Private Sub dlgLocZone_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        RaiseEvent DialogLostFocus()
    End Sub

#End Region

#Region "Child Control events"
    ''' <summary>
    ''' Each editing control's change, and any change from the viewer, is passed to the host through
    ''' the single Modified event.
    ''' </summary>
    Private Sub CtlSubfields_Modified() Handles CtlSubfields.Modified
        RaiseEvent Modified()
    End Sub

    Private Sub CtlCustomSubfields_Modified() Handles CtlCustomSubfields.Modified
        RaiseEvent Modified()
    End Sub

    Private Sub CtlZones_Modified() Handles CtlZones.Modified
        RaiseEvent Modified()
    End Sub

    Private Sub CtlGeneral_Modified() Handles CtlGeneral.Modified
        RaiseEvent Modified()
    End Sub


    Public Sub ModifiedFromViewer() Implements ILocatorDialog.ModifiedFromViewer
        RaiseEvent Modified()
    End Sub

    Public Sub PrevDocPressed()
        CtlGeneral.PrevDocPressed()
    End Sub

    Public Sub NextDocPressed()
        CtlGeneral.NextDocPressed()
    End Sub

    ' Show the help for the current tab
    Private Sub InternalShowHelp()
        Select Case tabLocZone.SelectedTab.Index
            Case TAB_GENERAL
                RaiseEvent ShowHelp(HELP_CONTEXT_ID_GENERAL)
            Case TAB_ZONES
                RaiseEvent ShowHelp(HELP_CONTEXT_ID_ZONES)
            Case TAB_SUBFIELDS
                RaiseEvent ShowHelp(HELP_CONTEXT_ID_SUBFIELDS)
            Case TAB_CUSTOMSUBFIELDS
                RaiseEvent ShowHelp(HELP_CONTEXT_ID_CUSTOMSUBFIELDS)
            Case TAB_TESTRESULTS
                RaiseEvent ShowHelp(1002)
        End Select
    End Sub
#End Region
    ''' <summary>
    ''' Disposes the five child controls before the base close handling runs.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        Me.CtlGeneral.Dispose()
        Me.CtlSubfields.Dispose()
        Me.CtlCustomSubfields.Dispose()
        Me.CtlTest.Dispose()
        Me.CtlZones.Dispose()
        MyBase.OnClosed(e)
    End Sub

    ' Function checks if this GroupZone overlaps any other zone and assign
    ' this groupId to this other zone, returns true if found
    Public Function CheckGroupZone(ByVal GroupZone As CscA2iAZoneLocZone) As Boolean
        Dim Zone As CscA2iAZoneLocZone
        Dim ZoneId As Integer
        Dim Result As Boolean
        Dim i As Integer

        For i = 0 To m_Zones.Count - 1
            Zone = m_Zones.Item(i)
            ZoneId = Zone.Id

            ' skip zone to itself
            If Zone.GroupId <> Zone.Id Then
                If Zone.Left > GroupZone.Left AndAlso _
                    Zone.Top > GroupZone.Top AndAlso _
                    Zone.Left + Zone.Width < GroupZone.Left + GroupZone.Width AndAlso _
                    Zone.Top + Zone.Height < GroupZone.Top + GroupZone.Height AndAlso _
                    Zone.PageNr = GroupZone.PageNr Then

                    ' zone must remain on the same page
                    ' check for overlapping
                    If Zone.GroupId <> GroupZone.Id Then
                        Zone.GroupId = GroupZone.Id
                        Result = True
                    End If
                ElseIf Zone.GroupId = GroupZone.Id Then
                    Zone.GroupId = -1
                    Result = True
                End If
            End If
        Next

        Return Result
    End Function

    ''' <summary>
    ''' Recomputes membership for every group zone; returns True if any zone's group changed.
    ''' </summary>
    Public Function CheckGroupZones() As Boolean
        Dim GroupZone As CscA2iAZoneLocZone
        Dim Result As Boolean
        Dim i As Integer

        For i = 0 To m_Zones.Count - 1
            GroupZone = m_Zones.Item(i)
            If GroupZone.GroupId = GroupZone.Id AndAlso CheckGroupZone(GroupZone) Then
                Result = True
            End If
        Next

        Return Result
    End Function

    ' Cut off members of this group (GroupId)
    Public Function RemoveGroupZoneMembers(ByVal GroupId As Integer) As Boolean
        Dim Zone As CscA2iAZoneLocZone
        Dim GroupZone As CscA2iAZoneLocZone
        Dim Result As Boolean
        Dim i As Integer

        If Not m_Zones.ItemExistsById(GroupId) Then
            Return False
        End If
        ' Get group zone
        GroupZone = m_Zones.ItemById(GroupId)
        For i = 0 To m_Zones.Count - 1
            Zone = m_Zones.Item(i)
            If Zone.GroupId = GroupZone.Id Then
                Zone.GroupId = -1
                Result = True
            End If
        Next

        Return Result
    End Function

    ' copy children of Parent (ParentId), return true if found
    Public Function CopyChildrenFromParent(ByVal ParentId As Integer) As Boolean
        Dim Zone As CscA2iAZoneLocZone
        Dim ParentZone As CscA2iAZoneLocZone
        Dim Result As Boolean
        Dim i As Integer

        If Not m_Zones.ItemExistsById(ParentId) Then
            Return False
        End If
        ' Get parent zone
        ParentZone = m_Zones.ItemById(ParentId)
        For i = 0 To m_Zones.Count - 1
            Zone = m_Zones.Item(i)
            If Zone.ParentId = ParentZone.Id Then
                Zone.ParentId = -1
                Zone.ABFBottom = ParentZone.ABFBottom
                Zone.ABFLeft = ParentZone.ABFLeft
                Zone.ABFRight = ParentZone.ABFRight
                Zone.ABFTop = ParentZone.ABFTop
                Zone.Height = ParentZone.Height
                Zone.Left = ParentZone.Left
                Zone.PageNr = ParentZone.PageNr
                Zone.PerformBR = ParentZone.PerformBR
                Zone.Rotation = ParentZone.Rotation
                Zone.Top = ParentZone.Top
                Zone.Width = ParentZone.Width
                Result = True
            End If
        Next

        Return Result
    End Function

    ' Function checks if this parent zone has more than one child,
    ' if there is any child, which is not a parent then this parent zone
    ' is child of this child.
    Public Function CheckParentZone(ByVal ParentZone As CscA2iAZoneLocZone, ByVal IgnoreId As Integer) As Boolean
        Dim Zone As CscA2iAZoneLocZone
        Dim Result As Boolean
        Dim i As Integer

        For i = 0 To m_Zones.Count - 1
            Zone = m_Zones.Item(i)
            If Zone.ParentId = ParentZone.Id And Not (Zone.Id = IgnoreId) Then
                If Zone.Id <> ParentZone.Id Then
                    ' This is second child
                    If ParentZone.ParentId = -1 Then
                        ' set self parent id
                        ParentZone.ParentId = ParentZone.Id
                        Return True
                    Else
                        If ParentZone.ParentId = ParentZone.Id Then
                            ' and parent is valid for this one, return false
                            Return False
                        Else
                            Zone.ParentId = -1
                            Result = True
                        End If
                    End If
                End If
            End If
        Next

        If ParentZone.ParentId = -1 Then
            Return Result
        Else
            ParentZone.ParentId = -1
            Return True
        End If
    End Function

    ''' <summary>
    ''' Re-validates every parent zone without ignoring any child; returns True if any link changed.
    ''' </summary>
    Public Function CheckParentZones() As Boolean
        Dim ParentZone As CscA2iAZoneLocZone
        Dim Result As Boolean
        Dim i As Integer

        For i = 0 To m_Zones.Count - 1
            ParentZone = m_Zones.Item(i)
            If ParentZone.ParentId = ParentZone.Id AndAlso CheckParentZone(ParentZone, -1) Then
                Result = True
            End If
        Next

        Return Result
    End Function

    ''' <summary>
    ''' Returns False when the zone is unknown or the user cancels. A parent zone needs a
    ''' confirmation. A group zone with at least one other member needs another, and its members are
    ''' released. After that, a parent's geometry goes to its children, while a child makes its
    ''' parent re-check itself without counting this child. AdjustSubfield runs before the removal
    ''' because it looks up this zone's mapping.
    ''' </summary>
    Public Function DeleteZone(ByVal Id As Integer) As Boolean
        Dim Zone As CscA2iAZoneLocZone


        If Not m_Zones.ItemExistsById(Id) Then
            Return False
        End If

        ' Get zone
        Zone = m_Zones.ItemById(Id)
        If Zone.ParentId = Zone.Id Then
            If MsgBox(m_oResMgr.GetString("DeleteParent"), MsgBoxStyle.OkCancel, AppTitle) <> MsgBoxResult.Ok Then
                Return False
            End If
        End If

        If Zone.GroupId = Zone.Id Then ' group zone
            Dim i As Integer

            For i = 0 To m_Zones.Count - 1

                ' skip zone to itself
                If m_Zones.Item(i).GroupId = Zone.Id And Not (m_Zones.Item(i).Id = Zone.Id) Then
                    If MsgBox(m_oResMgr.GetString("DeleteGroup"), MsgBoxStyle.OkCancel, AppTitle) <> MsgBoxResult.Ok Then
                        Return False
                    Else
                        ' All children zones are unassigned
                        RemoveGroupZoneMembers(Zone.Id)
                    End If
                    Exit For
                End If
            Next
        End If

        ' delete handling for zone
        If Zone.ParentId = Zone.Id Then ' parent zone
            ' Copy parent to children
            CopyChildrenFromParent(Zone.Id)
        ElseIf Zone.ParentId <> -1 Then ' child zone
            ' Try to adjust Parent zone (since parent zone has child when
            ' this child does not exist, so pareent zone must be adjusted)
            CheckParentZone(m_Zones.ItemById(Zone.ParentId), Zone.Id)
        End If

        AdjustSubfield(Zone.Id)
        m_Zones.RemoveById(Zone.Id)

        Return True
    End Function

    ''' <summary>
    ''' Stores the form size under the same keys that Start reads, then deletes TempFileName if it
    ''' exists, ignoring any failure to delete it.
    ''' </summary>
    Private Sub dlgLocZone_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Save current specification
        RegistryAccessor.Instance.SetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_LOCNAME & ".Height", Me.Height.ToString)
        RegistryAccessor.Instance.SetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_LOCNAME & ".Width", Me.Width.ToString)

        If System.IO.File.Exists(TempFileName) Then
            Try
                System.IO.File.Delete(TempFileName)
            Catch ex As Exception

            End Try
        End If

    End Sub

    ''' <summary>
    ''' F1 opens the help for whichever tab is selected.
    ''' </summary>
    Private Sub dlgLocZone_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If (e.KeyCode = Windows.Forms.Keys.F1) Then
            ' Show help for active tab
            InternalShowHelp()
        End If
    End Sub

    Private Sub CtlSubfields_ShowHelp(ByVal topicId As Integer) Handles CtlSubfields.ShowHelp
        RaiseEvent ShowHelp(topicId)
    End Sub

    Private Sub CtlSubfields_SubfieldChanged(ByVal OldName As String, ByVal NewName As String) Handles CtlSubfields.SubfieldChanged
        RaiseEvent SubfieldsChanged(OldName, NewName)
    End Sub

    Private Sub CtlCustomSubfields_ShowHelp(ByVal topicId As Integer) Handles CtlCustomSubfields.ShowHelp
        RaiseEvent ShowHelp(topicId)
    End Sub

    Private Sub CtlCustomSubfields_SubfieldChanged(ByVal OldName As String, ByVal NewName As String) Handles CtlCustomSubfields.SubfieldChanged
        RaiseEvent SubfieldsChanged(OldName, NewName)
    End Sub

    Public Sub BackgroundUpdated() Implements ILocatorDialog.BackgroundUpdated
        CtlZones.BackgroundUpdated()
    End Sub

#Region "Child Control events"

    Private Sub CtlGeneral_ShowHelp(ByVal topicId As Integer) Handles CtlGeneral.ShowHelp
        RaiseEvent ShowHelp(topicId)
    End Sub

    Private Sub CtlZones_ShowHelp(ByVal topicId As Integer) Handles CtlZones.ShowHelp
        RaiseEvent ShowHelp(topicId)
    End Sub


    Private Sub TestButtons1_CloseClicked() Handles TestButtons1.CloseClicked
        Me.Close()
    End Sub

    Private Sub TestButtons1_HelpClicked() Handles TestButtons1.HelpClicked
        InternalShowHelp()
    End Sub

    ''' <summary>
    ''' Saves before testing so that the run uses the current settings. Testing needs at least one
    ''' sample document of the class; otherwise a message is shown. On success, the results tab is
    ''' selected.
    ''' </summary>
    Private Sub TestButtons1_TestClicked(ByVal eMode As ILocatorDialog.eTestExecutionMode) Handles TestButtons1.TestClicked
        Save()

        If m_Project.GetSampleDocCount(m_Class.Name) = 0 Then
            MsgBox(m_oResMgr.GetString("NoReferenceImage"), MsgBoxStyle.OkOnly, AppTitle)
            Exit Sub
        End If

        Test()

        Me.tabLocZone.SelectedTab = Me.tabLocZone.Tabs(TAB_TESTRESULTS)

    End Sub
#End Region

End Class
