' Provides the editing surface for a zone locator's zones: a three-column tree grid (name, page,
' background removal), option groups for registration and reader, a document-type combo, and
' buttons to insert, delete, rename, copy a zone as a child, and launch an external configuration
' tool. The host assigns LocatorDef, Project, CscClass, dlgLocZone and ZoneViewer before calling
' InitialUpdate, which loads a sample document, builds the grid columns and copies the locator's
' settings into the controls. Every edit writes straight into the locator or its zone collection,
' then usually calls m_dlgLocZone.UpdateZones and raises Modified. The flags m_UpdateData and
' m_bEditing keep the event handlers from reacting to the control's own programmatic updates.
' Whether background removal is possible is cached per page in m_BackgroundRemovalEnabled until
' BackgroundUpdated clears it.
Imports Galtarix.Cascade.A2iAZoneLoc
Imports System.IO
Imports Galtarix.Shared
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.AutoFormsPreProc
Imports Galtarix.Memphis.TreeGrid
Imports Galtarix.Memphis.Forms

Public Class ctlZones
    Implements ILocZoneControl
    ''' <summary>
    ''' Number of entries offered in the page combo when no sample document is loaded; with a
    ''' document, its real page count is used instead.
    ''' </summary>
    Private Const CONST_DEF_PAGES As Integer = 10
    ''' <summary>
    ''' Separator placed after every entry in the strings passed to TreeGrid.StartCombo, including
    ''' the last one, as GetPageComboString shows.
    ''' </summary>
    Private Const ComboDelimiter As String = "|"

    Private m_ResMgr As New System.Resources.ResourceManager("Galtarix.Locator.A2iAZone.ctlZones_lng", GetType(ctlZones).Module.Assembly)      'LANG:
    ''' <summary>
    ''' Maps each page label in the combo to its zero-based page number, for example "3" to 2.
    ''' GetPageComboString rebuilds it whenever a page combo opens, and PostEdit reads it back.
    ''' </summary>
    Private m_HashComboPage As New Dictionary(Of String, Integer)

    Private m_Project As CscProject
    Private m_Class As CscClass
    Private m_LocatorDef As CscLocatorDef
    ''' <summary>
    ''' Set together with m_Zones in the LocatorDef setter. m_Zones is the locator's own Zones
    ''' collection, so adding, renaming or deleting zones changes the locator directly.
    ''' </summary>
    Private m_ZoneLoc As CscA2iAZoneLocator
    Private m_Zones As CscA2iAZoneLocZones
    ''' <summary>
    ''' True while the grid is being rebuilt or a cell edit is being applied. DeleteZone refuses to
    ''' act while it is set.
    ''' </summary>
    Private m_bEditing As Boolean
    Private m_XDoc As CscXDocument
    ''' <summary>
    ''' True while UpdateData copies values between the locator and the controls. The ValueChanged
    ''' and CheckedChanged handlers check it, so the events raised by those assignments are not
    ''' written back into the locator.
    ''' </summary>
    Private m_UpdateData As Boolean = False

    Private m_dlgLocZone As dlgLocZone
    Private m_ZoneViewer As frmZoneView
    ''' <summary>
    ''' Set after the user declines switching registration to "None". The next registration change
    ''' event then only reloads the controls from the locator and clears the flag.
    ''' </summary>
    Private m_bRestoringOptRegistrationValue As Boolean = False

    ''' <summary>
    ''' Caches, per page number, whether a segmentation form definition with an AutoFormsPrep step
    ''' exists for that page. SegInfoAvailable fills it lazily, and BackgroundUpdated empties it.
    ''' </summary>
    Private m_BackgroundRemovalEnabled As New Dictionary(Of Integer, Boolean)

    Public Event Modified() Implements ILocZoneControl.Modified
    Public Sub New()
        ' Raised around InitializeComponent so that DeleteZone, which checks this flag, does
        ' nothing while the designer builds the controls.
        m_bEditing = True
        ' This call is required by Windows(R) Form Designer.
        InitializeComponent()
        m_bEditing = False

        ' Add any initialization after the InitializeComponent() call.
        Me.SetStyle(ControlStyles.UserPaint + ControlStyles.SupportsTransparentBackColor, True)
        Me.BackColor = Color.Transparent
        LocalizeControls()

    End Sub
    Public Event ShowHelp(ByVal topicId As Integer) Implements ILocZoneControl.ShowHelp

    ''' <summary>
    ''' The order matters. CheckForSample runs first because the grid's background-removal cells and
    ''' the protection check in UpdateControls read m_XDoc. The columns are created before
    ''' TreeGridUpdateAll fills rows, and the settings are loaded before the buttons are enabled.
    ''' LocatorDef and dlgLocZone must already be set.
    ''' </summary>
    Public Sub InitialUpdate() Implements ILocZoneControl.InitialUpdate
        CheckForSample()
        TreeGridInit()
        UpdateData(False)
        UpdateControls()
    End Sub
    ''' <summary>
    ''' With Save True, copies the control values into the locator; with False, loads the locator
    ''' into the controls. It does nothing until LocatorDef has been assigned. A value matching no
    ''' Case leaves its target unchanged.
    ''' </summary>
    Public Sub UpdateData(ByVal Save As Boolean)
        If Not m_ZoneLoc Is Nothing Then
            m_UpdateData = True
            If Save Then
                With m_ZoneLoc
                    ' The option values are the literal strings "None", "Automatic" and "OCR"; any
                    ' other value leaves Registration as it was.
                    Select Case CStr(optRegistration.Value)
                        Case "None"
                            .Registration = CscA2iAZoneLocRegType.eA2iAZoneLocRegOff
                        Case "Automatic"
                            .Registration = CscA2iAZoneLocRegType.eA2iAZoneLocRegAutomatic
                        Case "OCR"
                            .Registration = CscA2iAZoneLocRegType.eA2iAZoneLocRegOCR
                    End Select
                    .RegistrationLocalMatch = chkLocalMatch.Checked
                    Select Case CStr(optReader.Value)
                        Case "CheckReader"
                            .Reader = CscA2iAZoneLocReader.eA2iAZoneLocReaderCorrect
                        Case "FieldReader"
                            .Reader = CscA2iAZoneLocReader.eA2iAZoneLocReaderNamed
                    End Select
                    ' Reads DataValue from the selected combo item, so the combo must have a
                    ' selection. UpdateDocumentType supplies the items for the current reader, and
                    ' SelectDocumentType selects one.
                    .A2iADocumentType = CType(cmbDocType.SelectedItem.DataValue, CscA2iAZoneLocDocType)
                    .SkipBackside = SkipBacksideCheckEditor.Checked
                End With
            Else
                With m_ZoneLoc
                    Select Case .Registration
                        Case CscA2iAZoneLocRegType.eA2iAZoneLocRegOff
                            optRegistration.Value = "None"
                        Case CscA2iAZoneLocRegType.eA2iAZoneLocRegAutomatic
                            optRegistration.Value = "Automatic"
                        Case CscA2iAZoneLocRegType.eA2iAZoneLocRegOCR
                            optRegistration.Value = "OCR"
                    End Select
                    chkLocalMatch.Checked = .RegistrationLocalMatch
                    Select Case .Reader
                        Case CscA2iAZoneLocReader.eA2iAZoneLocReaderCorrect
                            optReader.Value = "CheckReader"
                        Case CscA2iAZoneLocReader.eA2iAZoneLocReaderNamed
                            optReader.Value = "FieldReader"
                    End Select
                    ' Chooses the combo index from the locator's reader and document type; this
                    ' depends on the item order set by UpdateDocumentType.
                    SelectDocumentType()
                    SkipBacksideCheckEditor.Checked = .SkipBackside
                End With
            End If
            ' Local match stays editable only while registration is not "None". It is evaluated
            ' after either direction, so it follows the value just saved or just loaded.
            chkLocalMatch.Enabled = optRegistration.Value.Equals("None") = False
            m_UpdateData = False
        End If
    End Sub
    ''' <summary>
    ''' Insert is disabled for the Correct reader combined with the SingleTextAndNumbers
    ''' ("DepositTicket") type. Delete, Rename and Copy-as-child need at least one zone, and the
    ''' document-type controls work only with the Correct reader. The method then rebuilds the grid,
    ''' refills the combo, and applies the protection check. It does nothing before LocatorDef is
    ''' set.
    ''' </summary>
    Public Sub UpdateControls() Implements ILocZoneControl.UpdateControls
        If Not m_Zones Is Nothing Then
            Dim bit As Boolean = (m_Zones.Count > 0)
            btnInsert.Enabled = Not (CType(m_ZoneLoc, ICscA2iAZoneLocator).Reader = CscA2iAZoneLocReader.eA2iAZoneLocReaderCorrect And CType(m_ZoneLoc, ICscA2iAZoneLocator).A2iADocumentType = CscA2iAZoneLocDocType.eA2iAZoneLocSingleTextAndNumbers)
            btnDelete.Enabled = bit
            btnRename.Enabled = bit
            btnCopyAsChild.Enabled = bit
            Dim bitSubField As Boolean = (CType(m_ZoneLoc, ICscA2iAZoneLocator).Reader = CscA2iAZoneLocReader.eA2iAZoneLocReaderCorrect)
            DocumentTypeLabel.Enabled = bitSubField
            cmbDocType.Enabled = bitSubField
            SkipBacksideCheckEditor.Enabled = bitSubField
            TreeGridUpdateAll()
            UpdateDocumentType()
            ' A protected sample document leaves both Insert and Config disabled, because Exit Sub
            ' skips the Config re-enable. With no sample document, Config stays enabled, and
            ' DoConfiguration reports that no document is available.
            If Not m_XDoc Is Nothing Then
                If m_XDoc.IsProtected Then
                    btnInsert.Enabled = False
                    btnConfig.Enabled = False
                    Exit Sub
                End If
            End If
            btnConfig.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Only activation refreshes the controls; Activate(False) does nothing.
    ''' </summary>
    Public Sub Activate(ByVal Activate As Boolean) Implements ILocZoneControl.Activate
        If Activate Then
            UpdateControls()
        End If
    End Sub

    Public Sub Save() Implements ILocZoneControl.Save
        'The save function is not used for this control. The zones are saved automatically, if they change.
    End Sub

    ''' <summary>
    ''' The locator method must be a CscA2iAZoneLocator, or CType throws. The XDoc setter and almost
    ''' every other member depend on m_ZoneLoc being set here first.
    ''' </summary>
    Public WriteOnly Property LocatorDef() As CscLocatorDef
        Set(ByVal Value As CscLocatorDef)
            m_LocatorDef = Value
            m_ZoneLoc = CType(m_LocatorDef.LocatorMethod, CscA2iAZoneLocator)
            m_Zones = m_ZoneLoc.Zones
        End Set
    End Property

    Public WriteOnly Property Project() As CscProject
        Set(ByVal Value As CscProject)
            m_Project = Value
        End Set
    End Property

    Public WriteOnly Property CscClass() As CscClass
        Set(ByVal Value As CscClass)
            m_Class = Value
        End Set
    End Property

    Public WriteOnly Property dlgLocZone() As dlgLocZone
        Set(ByVal Value As dlgLocZone)
            m_dlgLocZone = Value
        End Set
    End Property

    Public WriteOnly Property ZoneViewer() As frmZoneView
        Set(ByVal Value As frmZoneView)
            m_ZoneViewer = Value
        End Set
    End Property

    ''' <summary>
    ''' Unloads the previous document's images before replacing it. For a non-ASCII source, the
    ''' first page is copied to a temporary image that the locator uses, together with its
    ''' compressed size; this path needs m_dlgLocZone, m_ZoneLoc and m_Project to be set. Assigning
    ''' Nothing just releases the old document and refreshes the controls.
    ''' </summary>
    Public WriteOnly Property XDoc() As CscXDocument
        Set(ByVal value As CscXDocument)
            If Not m_XDoc Is Nothing Then
                m_XDoc.CDoc.UnloadImages()
            End If
            m_XDoc = value
            If Not m_XDoc Is Nothing Then
                If Not m_dlgLocZone.IsSourceFileTypeAscii(m_XDoc) Then
                    m_ZoneLoc.A2iATableImageFileName = modMain.GetTempCopy(m_XDoc.CDoc.Pages.ItemByIndex(0), m_Project.ColorConversion)
                    m_ZoneLoc.SetA2iATableImageCompressedSize(m_XDoc)
                End If
            End If
            UpdateControls()
        End Set
    End Property

    ''' <summary>
    ''' Labels are assigned by item index, so the designer order of the option items must stay None,
    ''' Automatic, OCR, and then the Correct reader followed by the Named reader.
    ''' </summary>
    Private Sub LocalizeControls()
        optRegistration.Items(0).DisplayText = m_ResMgr.GetString("OptNone")                   'LANG:
        optRegistration.Items(1).DisplayText = m_ResMgr.GetString("OptAutomatic")             'LANG:
        optRegistration.Items(2).DisplayText = m_ResMgr.GetString("OptOCR")                   'LANG:
        optReader.Items(0).DisplayText = m_ResMgr.GetString("OptCheckReader")                 'LANG:
        optReader.Items(1).DisplayText = m_ResMgr.GetString("OptFieldReader")                 'LANG:
    End Sub
    ''' <summary>
    ''' Returns True only when m_dlgLocZone.DeleteZone succeeds. After the refresh, the row at the
    ''' same index is selected, or the new last row if that index no longer exists. For example,
    ''' deleting row 4 of five rows leaves four rows, so Min(4, 3) selects row 3; deleting row 1
    ''' selects the zone that moved up into row 1.
    ''' </summary>
    Private Function DeleteZone(ByVal Index As Integer) As Boolean
        If m_bEditing Then Return False
        If Index < 0 Then Return False

        ' Get zone for given index
        Dim zone As CscA2iAZoneLocZone = TreeGrid.ItemDataTag(Index)
        If zone Is Nothing Then Return False
        ' Delete zone
        If m_dlgLocZone.DeleteZone(CType(zone, ICscA2iAZoneLocZone).Id) = False Then Return False
        ' Update controls
        UpdateControls()
        ' Select zone after deleted zone
        TreeGrid.ListIndex = System.Math.Min(Index, TreeGrid.ListCount - 1)
        TreeGrid.Selected(System.Math.Min(Index, TreeGrid.ListCount - 1)) = True
        ' Zones have changed
        RaiseEvent Modified()
        Return True
    End Function
    ''' <summary>
    ''' Creates a 50 by 50 zone at the top-left corner of page 0, with an Id from GetNextId and a
    ''' name from GetUniqueNames. The field mapping is stored only after the zone has been appended.
    ''' The new row is selected at index Count - 1, because TreeGridUpdateAll adds one row per zone
    ''' in collection order.
    ''' </summary>
    Private Sub AddZone()
        Dim name As String = ""
        Dim newField As String = ""

        ' Determine the name and the field mapping
        m_dlgLocZone.GetUniqueNames(name, newField, False)

        ' Create a new zone and append it to the list
        Dim zone As New CscA2iAZoneLocZone
        With CType(zone, ICscA2iAZoneLocZone)
            .Id = m_Zones.GetNextId
            .Name = name
            .PageNr = 0
            .Left = 0
            .Top = 0
            .Width = 50
            .Height = 50
        End With
        m_Zones.Append(zone)

        ' Store field mapping
        m_dlgLocZone.CheckMapping(zone, newField)

        ' Update controls
        UpdateControls()

        ' Select new item
        Dim Index As Integer = m_Zones.Count - 1
        TreeGrid.ListIndex = Index
        TreeGrid.Selected(Index) = True
        RaiseEvent Modified()
    End Sub
    ''' <summary>
    ''' Zones form groups through ParentId: -1 marks a standalone zone, ParentId = Id marks a group
    ''' parent, and any other value marks a child pointing to its parent. Copying a standalone zone
    ''' first turns it into a parent. Copying a child adds a sibling under the same parent, and
    ''' copying a child whose parent no longer exists does nothing. Example: standalone zone 3
    ''' becomes ParentId 3, and the new child gets the next Id with ParentId 3.
    ''' </summary>
    Private Sub CopyZoneAsChild(ByVal Index As Integer)
        Dim name As String = ""
        Dim newField As String = ""
        If Index < 0 Then Exit Sub

        ' Get zone for given index
        Dim parentZone As CscA2iAZoneLocZone = TreeGrid.ItemDataTag(Index)

        If parentZone Is Nothing Then Exit Sub
        With parentZone
            If .ParentId = -1 Then
                .ParentId = .Id
            ElseIf Not .ParentId = .Id Then
                If m_Zones.ItemExistsById(.ParentId) Then
                    parentZone = m_Zones.ItemById(.ParentId)
                Else
                    Exit Sub
                End If
            End If
        End With
        ' Get name of group
        name = CType(parentZone, ICscA2iAZoneLocZone).Name

        ' Determine the name of the parent zone and the field mapping
        m_dlgLocZone.GetUniqueNames(name, newField, True)

        ' Create a new zone and append it to the list
        Dim childzone As New CscA2iAZoneLocZone
        ' The child gets no page or geometry of its own here. The grid shows its page as "-", and
        ' its page cell cannot be edited.
        With CType(childzone, ICscA2iAZoneLocZone)
            .Id = m_Zones.GetNextId
            .Name = name
            .ParentId = CType(parentZone, ICscA2iAZoneLocZone).Id
        End With
        m_Zones.Append(childzone)

        ' Store field mapping
        m_dlgLocZone.CheckMapping(childzone, newField)

        ' Update controls
        UpdateControls()

        ' Select new item
        Index = m_Zones.Count - 1
        TreeGrid.ListIndex = Index
        TreeGrid.Selected(Index) = True
        RaiseEvent Modified()

    End Sub
    ''' <summary>
    ''' Requires a sample document. It launches Tools\Forms.exe from the reader's folder, passing
    ''' the locator's table file with --tbl and the folder Parms\&lt;Pwd&gt;\Parms with --param.
    ''' Zones are updated only if the tool rewrote the table file.
    ''' </summary>
    Private Sub DoConfiguration()
        If m_XDoc Is Nothing Then
            MessageBox.Show(m_ResMgr.GetString("NoRefOrTestDocAvailable"), AppTitle)
            Exit Sub
        End If
        Dim ProgPath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonProgramFiles)

        Dim PathName As String = System.IO.Path.Combine(ProgPath, "Galtarix\A2iA")
        Dim Pwd As String = ""
        ' Each reader has its own folder under CommonProgramFiles\Galtarix\A2iA. With neither
        ' reader, Tools\Forms.exe is looked up directly under the A2iA folder and the empty Pwd
        ' segment is dropped by Path.Combine.
        If m_ZoneLoc.Reader = CscA2iAZoneLocReader.eA2iAZoneLocReaderCorrect Then
            PathName = System.IO.Path.Combine(PathName, "CheckReader11.0")
            Pwd = "Pwd"
        ElseIf m_ZoneLoc.Reader = CscA2iAZoneLocReader.eA2iAZoneLocReaderNamed Then
            PathName = System.IO.Path.Combine(PathName, "FieldReader8.1")
            Pwd = "PwdWW"
        End If

        Dim strProcess As String = System.IO.Path.Combine(PathName, "Tools\Forms.exe")
        Dim strArguments As String = System.IO.Path.Combine(PathName, "Parms")
        strArguments = System.IO.Path.Combine(strArguments, Pwd)
        strArguments = System.IO.Path.Combine(strArguments, "Parms")

        m_ZoneLoc.A2iAFlush()
        ' The table file's write time is taken right after the flush. Only a later write time,
        ' seen after the tool's dialog closes, triggers the diff.
        Dim TimeStart As Date = File.GetLastWriteTime(m_ZoneLoc.A2iATableFileName)

        '   Start the A2iA process
        Dim strWorkDir As String = strProcess
        Dim strArg As String = String.Format("--tbl ""{0}"" --param ""{1}""", m_ZoneLoc.A2iATableFileName, strArguments)
        Dim CmdProcess As New Process
        With CmdProcess.StartInfo
            ' The working directory is the Tools folder that contains the executable.
            .WorkingDirectory = Path.GetDirectoryName(strWorkDir)
            .FileName = strProcess
            .Arguments = strArg
            .CreateNoWindow = False
        End With
        ' The process object is handed to the configuration dialog, and it is disposed only after
        ' the modal dialog returns.
        Dim dlgA2iAConfiguration As New dlgA2iAConfiguration(CmdProcess)
        dlgA2iAConfiguration.ShowDialog()
        dlgA2iAConfiguration.Dispose()
        CmdProcess.Dispose()
        Dim TimeEnd As Date = File.GetLastWriteTime(m_ZoneLoc.A2iATableFileName)
        ' If the tool is closed without saving, the two write times are equal: nothing is diffed,
        ' renamed, or reported as modified.
        If TimeEnd > TimeStart Then
            Me.Cursor = Cursors.WaitCursor
            Dim ErrMsg As String = String.Empty
            ' A2iADiff returns False and fills ErrMsg on failure; the message is shown, and the
            ' zones are left unrenamed.
            If Not (m_ZoneLoc.A2iADiff(ErrMsg)) Then
                MessageBox.Show(ErrMsg, AppTitle)
            Else
                UpdateNewZones()
                RaiseEvent Modified()
            End If
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Zones created by the external tool carry the marker A2iANewZoneName in their name. If the
    ''' marker follows some text, that text becomes the name; for example, "Amount" followed by the
    ''' marker becomes "Amount". If the marker is at position 0, a fresh unique name is generated
    ''' instead. Every marked zone gets a new Id and a stored field mapping.
    ''' </summary>
    Private Sub UpdateNewZones()
        Dim Name As String = ""
        Dim Field As String = ""
        For Index As Integer = 0 To m_Zones.Count - 1
            Dim zone As CscA2iAZoneLocZone = m_Zones.Item(Index)
            If CType(zone, ICscA2iAZoneLocZone).Name.Contains(m_ZoneLoc.A2iANewZoneName) Then
                Dim NewNameIndex As Integer = CType(zone, ICscA2iAZoneLocZone).Name.IndexOf(m_ZoneLoc.A2iANewZoneName)
                If NewNameIndex > 0 Then
                    CType(zone, ICscA2iAZoneLocZone).Name = CType(zone, ICscA2iAZoneLocZone).Name.Substring(0, NewNameIndex)
                Else
                    m_dlgLocZone.GetUniqueNames(Name, Field, False)
                    CType(zone, ICscA2iAZoneLocZone).Name = Name
                End If
                CType(zone, ICscA2iAZoneLocZone).Id = m_Zones.GetNextId()
                m_dlgLocZone.CheckMapping(zone, Field)
            End If
        Next

        ' After the dialog refreshes its zones, the first row is selected, provided any zones
        ' exist.
        m_dlgLocZone.UpdateZones()

        If m_Zones.Count > 0 Then
            TreeGrid.ListIndex = 0
            TreeGrid.Selected(0) = True
        End If
    End Sub

    ''' <summary>
    ''' The combo offers only "Custom" for the Named reader, and "Check" (SingleNumbers) then
    ''' "DepositTicket" (SingleTextAndNumbers) for the Correct reader. SelectDocumentType relies on
    ''' this order.
    ''' </summary>
    Private Sub UpdateDocumentType()
        Dim reader As CscA2iAZoneLocReader = CType(m_ZoneLoc, ICscA2iAZoneLocator).Reader
        cmbDocType.Items.Clear()
        If reader = CscA2iAZoneLocReader.eA2iAZoneLocReaderNamed Then
            cmbDocType.Items.Add(CscA2iAZoneLocDocType.eA2iAZoneLocCustom, "Custom")
        ElseIf reader = CscA2iAZoneLocReader.eA2iAZoneLocReaderCorrect Then
            cmbDocType.Items.Add(CscA2iAZoneLocDocType.eA2iAZoneLocSingleNumbers, "Check")
            cmbDocType.Items.Add(CscA2iAZoneLocDocType.eA2iAZoneLocSingleTextAndNumbers, "DepositTicket")
        End If
        SelectDocumentType()
    End Sub
    ''' <summary>
    ''' Any reader and type combination not listed keeps ItemIndex at 0, the first combo entry.
    ''' Example: the Correct reader with SingleTextAndNumbers selects index 1, "DepositTicket".
    ''' </summary>
    Private Sub SelectDocumentType()
        Dim ItemIndex As Integer
        With CType(m_ZoneLoc, ICscA2iAZoneLocator)
            Select Case .Reader
                Case CscA2iAZoneLocReader.eA2iAZoneLocReaderNamed
                    ItemIndex = 0
                Case CscA2iAZoneLocReader.eA2iAZoneLocReaderCorrect
                    Select Case .A2iADocumentType
                        Case CscA2iAZoneLocDocType.eA2iAZoneLocSingleNumbers
                            ItemIndex = 0
                        Case CscA2iAZoneLocDocType.eA2iAZoneLocSingleTextAndNumbers
                            ItemIndex = 1
                    End Select
            End Select
        End With
        cmbDocType.SelectedIndex = ItemIndex
    End Sub

    ''' <summary>
    ''' Replaces any loaded document with the class's first sample document (index 0); both the
    ''' project and the class must be set. The temporary image steps match those in the XDoc setter.
    ''' If no sample is found, m_XDoc stays Nothing.
    ''' </summary>
    Private Sub CheckForSample()
        If Not m_XDoc Is Nothing Then
            m_XDoc.CDoc.UnloadImages()
        End If
        m_XDoc = Nothing
        If (Not (m_Project Is Nothing) And Not (m_Class Is Nothing)) Then
            m_XDoc = m_Project.GetSampleDoc(m_Class.Name, 0)
            If Not m_XDoc Is Nothing Then
                If Not m_dlgLocZone.IsSourceFileTypeAscii(m_XDoc) Then
                    m_ZoneLoc.A2iATableImageFileName = modMain.GetTempCopy(m_XDoc.CDoc.Pages.ItemByIndex(0), m_Project.ColorConversion)
                    m_ZoneLoc.SetA2iATableImageCompressedSize(m_XDoc)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the three columns: zone name, page, and background removal. The name column gets 80
    ''' units beyond its optimal width.
    ''' </summary>
    Private Sub TreeGridInit()
        ' Set the appearance of the zone treegrid
        Dim wWidth As Integer
        Dim wCol As Integer

        TreeGrid.Clear()

        'Create Tree Header
        TreeGrid.Columns = 3
        TreeGrid.ColumnText(0) = m_ResMgr.GetString("TGridHeaderName")                 'LANG:
        TreeGrid.ColumnText(1) = m_ResMgr.GetString("TGridHeaderPage")               'LANG:
        TreeGrid.ColumnText(2) = m_ResMgr.GetString("BackgroundRemoval")                'LANG:

        'Adapt columnwidth
        TreeGrid.ColumnWidth(0) = TreeGrid.CalcOptimalColumnWidth(0) + 80
        TreeGrid.ColumnWidth(1) = TreeGrid.CalcOptimalColumnWidth(1)
        TreeGrid.ColumnWidth(2) = TreeGrid.CalcOptimalColumnWidth(2)


        ' Set appearance
        TreeGrid.RowHeaderAppearance = RowHeaderAppearanceConstants.tgRHAppBlank
        TreeGrid.NoFocusStyle = NoFocusStyleConstants.tgNFFocusRect

        ' Set the list to openended
        TreeGrid.OpenEnded = True

        'Set horizontal Margin of TreeGrid
        wWidth = 0
        For wCol = 0 To TreeGrid.Columns - 1
            wWidth += TreeGrid.ColumnWidth(wCol)
        Next wCol
        TreeGrid.HorizontalExtent = wWidth
    End Sub
    ''' <summary>
    ''' Rebuilds every row from m_Zones while m_bEditing blocks DeleteZone, then restores the
    ''' previous selection within range. Example: a selection of 5 with three rows left selects row
    ''' 2, and no previous selection selects row 0.
    ''' </summary>
    Private Sub TreeGridUpdateAll()
        Dim Index As Integer
        m_bEditing = True

        Dim currIndex As Integer = TreeGrid.ListIndex

        ' Clear zone list
        TreeGrid.Clear()

        ' Add all zones
        For Index = 0 To m_Zones.Count - 1
            TreeGridUpdate(Index, True)
        Next Index

        ' Reselect current item
        If TreeGrid.ListCount > 0 Then
            If currIndex = -1 Then
                TreeGrid.ListIndex = 0
                TreeGrid.Selected(0) = True
            ElseIf currIndex >= TreeGrid.ListCount Then
                TreeGrid.ListIndex = TreeGrid.ListCount - 1
                TreeGrid.Selected(TreeGrid.ListCount - 1) = True
            Else
                TreeGrid.ListIndex = currIndex
                TreeGrid.Selected(currIndex) = True
            End If
        End If

        m_bEditing = False
    End Sub
    ''' <summary>
    ''' With IsNew, appends a row and tags it with the zone. Otherwise it overwrites the name in row
    ''' Index, which assumes rows follow collection order. Pages are shown for standalone zones and
    ''' group parents, while children show "-" in a gray cell. The background-removal cell is grayed
    ''' for the Correct reader, or when AllowBackgroundRemoval returns False.
    ''' </summary>
    Private Sub TreeGridUpdate(ByVal Index As Integer, ByVal IsNew As Boolean)
        Dim zone As CscA2iAZoneLocZone = m_Zones.Item(Index)
        Dim rowIndex As Integer
        If IsNew Then
            'Sorting is not useful, so add the new item at the end
            rowIndex = TreeGrid.AddItem(CType(zone, ICscA2iAZoneLocZone).Name)
            TreeGrid.ItemDataTag(rowIndex) = zone
        Else
            rowIndex = Index
            TreeGrid.CellText(rowIndex, 0) = CType(zone, ICscA2iAZoneLocZone).Name
        End If
        Dim pageStr As String
        If CType(zone, ICscA2iAZoneLocZone).ParentId = -1 Or CType(zone, ICscA2iAZoneLocZone).ParentId = CType(zone, ICscA2iAZoneLocZone).Id Then
            pageStr = m_dlgLocZone.PageToStringGUI(CType(zone, ICscA2iAZoneLocZone).PageNr)
        Else
            pageStr = "-" 'Do not show the page for subzones
        End If
        TreeGrid.CellText(rowIndex, 1) = pageStr
        Dim grayColumn As Boolean
        If CType(zone, ICscA2iAZoneLocZone).ParentId = -1 Then
            grayColumn = False
        ElseIf CType(zone, ICscA2iAZoneLocZone).ParentId = CType(zone, ICscA2iAZoneLocZone).Id Then
            grayColumn = False
        Else
            grayColumn = True
        End If
        Dim BRStr As String
        If CType(zone, ICscA2iAZoneLocZone).PerformBR Then
            BRStr = m_ResMgr.GetString("Enabled")
        Else
            BRStr = m_ResMgr.GetString("Disabled")
        End If
        TreeGrid.CellText(rowIndex, 2) = BRStr
        If grayColumn Then
            ' Graying only marks the cell visually; TreeGrid_ItemClickAgain is what actually
            ' refuses to open the combo.
            TreeGrid.CellBackColor(rowIndex, 1) = Convert.ToUInt32(RGB(220, 220, 220))
        End If

        If CType(m_ZoneLoc, ICscA2iAZoneLocator).Reader = CscA2iAZoneLocReader.eA2iAZoneLocReaderCorrect OrElse Not AllowBackgroundRemoval(zone) Then
            TreeGrid.CellBackColor(rowIndex, 2) = Convert.ToUInt32(RGB(220, 220, 220))
        End If
    End Sub

    ''' <summary>
    ''' Requires the project, a non-zero ClassId, a non-empty sample path and a loaded sample
    ''' document. A child zone is judged by its parent's page. The file Seg_&lt;page&gt;.mfd in the
    ''' sample path is checked once per page, and any load error counts as no file; all zones on the
    ''' same page then share the cached result.
    ''' </summary>
    Private Function SegInfoAvailable(ByVal zone As CscA2iAZoneLocZone) As Boolean
        Dim samplePath As String
        If (Not m_Project Is Nothing) AndAlso (Not m_ZoneLoc Is Nothing AndAlso m_ZoneLoc.ClassId <> 0) Then
            samplePath = m_dlgLocZone.GetSamplePath(m_ZoneLoc.ClassId)
        Else
            samplePath = ""
        End If
        If (Not m_XDoc Is Nothing) AndAlso (samplePath <> "") Then
            Dim pageZone As CscA2iAZoneLocZone
            If CType(zone, ICscA2iAZoneLocZone).ParentId = -1 Then
                pageZone = zone
            ElseIf CType(zone, ICscA2iAZoneLocZone).ParentId = CType(zone, ICscA2iAZoneLocZone).Id Then
                pageZone = zone
            Else
                pageZone = m_Zones.ItemById(CType(zone, ICscA2iAZoneLocZone).ParentId)
            End If
            If Not m_BackgroundRemovalEnabled.ContainsKey(CType(pageZone, ICscA2iAZoneLocZone).PageNr) Then
                Dim MpsFormDef As MpsFormDef = Nothing
                Dim autoFormsPrep As CscAutoFormsPreprocessing = Nothing
                Dim pageString As String
                pageString = m_dlgLocZone.PageToString(CType(pageZone, ICscA2iAZoneLocZone).PageNr)
                Dim FileName As String
                Try

                    FileName = samplePath & "\Seg_" & pageString & ".mfd"
                    If File.Exists(FileName) Then
                        MpsFormDef = New MpsFormDef
                        MpsFormDef.Load(FileName)
                    End If
                Catch ex As Exception
                    MpsFormDef = Nothing
                End Try
                If Not MpsFormDef Is Nothing Then
                    For Index As Integer = 0 To MpsFormDef.Preprocessing.GetPrepMethodCount() - 1
                        Dim prepMethod As IMpsFormPreprocessingMethod = MpsFormDef.Preprocessing.GetPrepMethod(Index)
                        If prepMethod.Name = "AutoFormsPrep" Then
                            autoFormsPrep = CType(prepMethod, CscAutoFormsPreprocessing)
                            Exit For
                        End If
                    Next Index
                End If
                ' Stores True only when the form definition loaded and contains a preprocessing
                ' method named "AutoFormsPrep".
                m_BackgroundRemovalEnabled.Item(CType(pageZone, ICscA2iAZoneLocZone).PageNr) = ((Not MpsFormDef Is Nothing) AndAlso (Not autoFormsPrep Is Nothing))
            End If
            SegInfoAvailable = m_BackgroundRemovalEnabled.Item(CType(pageZone, ICscA2iAZoneLocZone).PageNr)
        Else
            SegInfoAvailable = False
        End If
    End Function

    ''' <summary>
    ''' Background removal requires a sample document, registration other than "None", at least 5
    ''' sample documents for the class, and segmentation info for the zone's page. For example, 4
    ''' samples gives False. OrElse keeps the file lookup in SegInfoAvailable until the cheaper
    ''' checks have passed.
    ''' </summary>
    Private Function AllowBackgroundRemoval(ByVal zone As CscA2iAZoneLocZone) As Boolean
        If (m_XDoc Is Nothing) OrElse (m_ZoneLoc.Registration = CscA2iAZoneLocRegType.eA2iAZoneLocRegOff) OrElse m_Project.GetSampleDocCount(m_Class.Name) < 5 OrElse Not SegInfoAvailable(zone) Then
            AllowBackgroundRemoval = False
        Else
            AllowBackgroundRemoval = True
        End If
    End Function

    ''' <summary>
    ''' Unlike btnDelete_Click, this checks only for a current row, not whether the row is selected.
    ''' The dialog is refreshed only when a zone was actually deleted.
    ''' </summary>
    Private Sub TreeGrid_KeyUpEvent(ByVal sender As Object, ByVal e As _IMpsTreeGridEvents_KeyUpEvent) Handles TreeGrid.KeyUpEvent
        ' Delete key pressed
        If e.keyCode = System.Windows.Forms.Keys.Delete And Not TreeGrid.ListIndex = -1 Then
            If DeleteZone(TreeGrid.ListIndex) Then
                m_dlgLocZone.UpdateZones()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fires on a second click on a row; e.button 1 is the left button. Column 0 opens a name edit.
    ''' Column 1 opens the page combo only for standalone zones and group parents. Column 2 opens
    ''' the Enabled/Disabled combo only for a reader other than Correct, and only when background
    ''' removal is allowed.
    ''' </summary>
    Private Sub TreeGrid_ItemClickAgain(ByVal sender As Object, ByVal e As _IMpsTreeGridEvents_ItemClickAgainEvent) Handles TreeGrid.ItemClickAgain
        If e.button = 1 Then
            ' Left mouse button
            Select Case e.colNum
                Case 0
                    ' Subfield name should be editable
                    TreeGrid.StartEdit(e.index, e.colNum)
                Case 1
                    'Subfield page
                    Dim zone As CscA2iAZoneLocZone = m_Zones.Item(e.index)
                    If CType(zone, ICscA2iAZoneLocZone).ParentId = -1 Or CType(zone, ICscA2iAZoneLocZone).ParentId = CType(zone, ICscA2iAZoneLocZone).Id Then
                        Dim PageString As String = GetPageComboString()
                        TreeGrid.StartCombo(e.index, e.colNum, PageString, ComboDelimiter)
                    End If
                Case 2
                    If (CType(m_ZoneLoc, ICscA2iAZoneLocator).Reader <> CscA2iAZoneLocReader.eA2iAZoneLocReaderCorrect) Then
                        Dim zone As CscA2iAZoneLocZone = m_Zones.Item(e.index)
                        If AllowBackgroundRemoval(zone) Then
                            Dim CheckString As String = m_ResMgr.GetString("Enabled") & ComboDelimiter & m_ResMgr.GetString("Disabled")
                            TreeGrid.StartCombo(e.index, e.colNum, CheckString, ComboDelimiter)
                        End If
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Lists pages 1 to PageCount and refills m_HashComboPage along the way. Example: three pages
    ''' give "1|2|3|" and map "1" to 0, "2" to 1 and "3" to 2.
    ''' </summary>
    Private Function GetPageComboString() As String
        Dim PageString As String = String.Empty
        Dim sPageNumber As String
        m_HashComboPage.Clear()
        Dim PageCount As Integer
        If m_XDoc Is Nothing Then
            PageCount = CONST_DEF_PAGES
        Else
            PageCount = m_XDoc.CDoc.Pages.Count
        End If
        For Index As Integer = 0 To PageCount - 1
            sPageNumber = (Index + 1).ToString()
            m_HashComboPage.Add(sPageNumber, Index)
            PageString &= sPageNumber & ComboDelimiter
        Next Index
        GetPageComboString = PageString
    End Function

    ''' <summary>
    ''' Applies an accepted edit to the zone at e.index. On Error jumps to ResetEditing, so
    ''' m_bEditing is cleared even when applying the edit fails.
    ''' </summary>
    Private Sub TreeGrid_PostEdit(ByVal sender As Object, ByVal e As _IMpsTreeGridEvents_PostEditEvent) Handles TreeGrid.PostEdit
        If e.accepted Then
            Dim item As CscA2iAZoneLocZone
            Dim Name As String
            Dim BRFlag As Boolean
            On Error GoTo ResetEditing
            item = m_Zones.Item(e.index)
            m_bEditing = True
            Select Case e.colNum
                Case 0
                    'Name change
                    If Not TreeGrid.CellText(e.index, 0) = CType(item, ICscA2iAZoneLocZone).Name Then
                        ' The old name is kept so AdjustSubfieldName can update a subfield still
                        ' tied to it.
                        Name = CType(item, ICscA2iAZoneLocZone).Name
                        CType(item, ICscA2iAZoneLocZone).Name = TreeGrid.CellText(e.index, 0)
                        'update subOrField name if it is possible
                        m_dlgLocZone.AdjustSubfieldName(item, Name)
                        'update the name of the zone
                        m_dlgLocZone.UpdateZones()
                        RaiseEvent Modified()
                    End If
                Case 1
                    ' The chosen text is translated back through m_HashComboPage; for example, "3"
                    ' becomes PageNr 2. CheckGroupZones runs after the page changes and before the
                    ' dialog refreshes.
                    If Not (m_HashComboPage(TreeGrid.CellText(e.index, 1)) = CType(item, ICscA2iAZoneLocZone).PageNr) Then
                        CType(item, ICscA2iAZoneLocZone).PageNr = CType(m_HashComboPage(TreeGrid.CellText(e.index, 1)), Integer)
                        m_dlgLocZone.CheckGroupZones()
                        m_dlgLocZone.UpdateZones()
                        RaiseEvent Modified()
                    End If
                Case 2
                    ' BRFlag is True only when the cell holds the localized "Enabled" text. The
                    ' write and Modified are skipped only when both the new value and the current
                    ' value are enabled.
                    BRFlag = (TreeGrid.CellText(e.index, 2) = m_ResMgr.GetString("Enabled"))
                    If Not BRFlag OrElse Not CType(item, ICscA2iAZoneLocZone).PerformBR Then
                        CType(item, ICscA2iAZoneLocZone).PerformBR = BRFlag
                        m_dlgLocZone.UpdateZones()
                        RaiseEvent Modified()
                    End If
            End Select
ResetEditing:
            m_bEditing = False
        End If
    End Sub
    ''' <summary>
    ''' Validates a name before it is committed. An empty name cancels the edit. A name already used
    ''' by another zone also cancels it, but keeping the zone's own unchanged name is accepted.
    ''' Example: renaming to "Date" while another zone is called "Date" is refused.
    ''' </summary>
    Private Sub TreeGrid_AfterEdit(ByVal sender As Object, ByVal e As _IMpsTreeGridEvents_AfterEditEvent) Handles TreeGrid.AfterEdit
        If e.colNum = 0 Then
            ' Subfield name was edited
            ' Is the name empty ?
            If e.newString Is Nothing OrElse e.newString.Length = 0 Then
                ' Yes, cancel the editing
                MsgBox(m_ResMgr.GetString("NameEmpty"), , AppTitle)           'LANG:
                e.cancel = True
            ElseIf (Not m_Zones.Item(e.index).Name = e.newString) AndAlso (m_Zones.ItemExistsByName(e.newString)) Then
                ' No, sub field name already exists -> cancel
                MessageBox.Show(String.Format(m_ResMgr.GetString("NameExists"), e.newString), AppTitle)           'LANG:
                e.cancel = True
            End If
        End If
    End Sub
    Private Sub ctlZones_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
    End Sub

    Private Sub ctlZones_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Choosing "None" while any zone has background removal asks for confirmation. If the user
    ''' declines, the old value is reloaded and m_bRestoringOptRegistrationValue is set. Otherwise
    ''' the settings are saved, Modified is raised, and the viewer and dialog are refreshed.
    ''' </summary>
    Private Sub optRegistration_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optRegistration.ValueChanged
        If m_UpdateData = False Then
            If m_bRestoringOptRegistrationValue Then
                m_bRestoringOptRegistrationValue = False
                UpdateData(False)
                Exit Sub
            End If
            Select Case CStr(optRegistration.Value)
                Case "None"
                    Dim BRFound As Boolean = False
                    For index As Integer = 0 To m_Zones.Count - 1
                        If CType(CType(m_Zones.Item(index), ICscA2iAZoneLocZone).PerformBR, Boolean) Then
                            BRFound = True
                            Exit For
                        End If
                    Next index
                    If BRFound Then
                        If MsgBox(m_ResMgr.GetString("BRNeedsReg"), MsgBoxStyle.YesNo, AppTitle) = MsgBoxResult.No Then
                            UpdateData(False)
                            ' The flag is set after UpdateData(False), because events during that
                            ' call are already ignored through m_UpdateData. It makes the next
                            ' change event only reload the controls.
                            m_bRestoringOptRegistrationValue = True
                            Exit Sub
                        End If
                    End If
                Case "Automatic"
                Case "OCR"
                Case Else
            End Select
            UpdateData(True)
            RaiseEvent Modified()
            If Not m_ZoneViewer Is Nothing Then
                m_ZoneViewer.ShowFONormal(True)
            End If
            m_dlgLocZone.UpdateZones()
        End If
    End Sub

    ''' <summary>
    ''' Changing the reader while zones or subfields exist needs confirmation, and declining reloads
    ''' the previous value. Reselecting the current reader skips the prompt. UpdateControls then
    ''' refills the document-type combo for the new reader.
    ''' </summary>
    Private Sub optReader_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optReader.ValueChanged
        If m_UpdateData = False Then
            Dim NewValue As CscA2iAZoneLocReader
            Select Case CStr(optReader.Value)
                Case "CheckReader"
                    NewValue = CscA2iAZoneLocReader.eA2iAZoneLocReaderCorrect
                Case "FieldReader"
                    NewValue = CscA2iAZoneLocReader.eA2iAZoneLocReaderNamed
                Case Else
            End Select
            If (m_ZoneLoc.Zones.Count > 0 Or CType(m_ZoneLoc, ICscA2iAZoneLocator).Subfields.Count > 0) Then
                If CType(m_ZoneLoc, ICscA2iAZoneLocator).Reader <> NewValue Then
                    If MsgBox(String.Format(m_ResMgr.GetString("AskChangeReader"), vbCrLf), MsgBoxStyle.YesNo, AppTitle) = MsgBoxResult.No Then
                        UpdateData(False)
                        Exit Sub
                    End If
                End If
            End If
            CType(m_ZoneLoc, ICscA2iAZoneLocator).Reader = NewValue
            UpdateControls()
            m_dlgLocZone.UpdateZones()
            RaiseEvent Modified()
        End If
    End Sub

    ''' <summary>
    ''' A different type needs confirmation. Switching to SingleTextAndNumbers while zones exist
    ''' asks a second time and then removes every zone. This matches UpdateControls, which disables
    ''' Insert for that type with the Correct reader.
    ''' </summary>
    Private Sub cmbDocType_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDocType.ValueChanged
        If m_UpdateData = False Then
            Dim OldVal As CscA2iAZoneLocDocType = CType(m_ZoneLoc, ICscA2iAZoneLocator).A2iADocumentType
            Dim NewSel As CscA2iAZoneLocDocType = CType(cmbDocType.SelectedItem.DataValue, CscA2iAZoneLocDocType)
            If Not NewSel = OldVal Then
                If MsgBox(String.Format(m_ResMgr.GetString("AskChangeDocumentType2"), vbCrLf), MsgBoxStyle.YesNo, AppTitle) = MsgBoxResult.No Then
                    UpdateData(False)
                    Exit Sub
                End If
                If (m_Zones.Count > 0) And (NewSel = CscA2iAZoneLocDocType.eA2iAZoneLocSingleTextAndNumbers) Then
                    If MsgBox(String.Format(m_ResMgr.GetString("AskChangeDocumentType"), vbCrLf), MsgBoxStyle.YesNo, AppTitle) = MsgBoxResult.No Then
                        UpdateData(False)
                        Exit Sub
                    End If
                    ' Each DeleteZone(0) removes the zone in the first row, until the collection
                    ' is empty.
                    Do Until m_Zones.Count = 0
                        DeleteZone(0)
                    Loop
                End If
                CType(m_ZoneLoc, ICscA2iAZoneLocator).A2iADocumentType = NewSel
                RaiseEvent Modified()
                m_dlgLocZone.UpdateZones()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The locator is saved through UpdateData(True), which writes all settings, not only local
    ''' match. The zone viewer and the dialog are then refreshed.
    ''' </summary>
    Private Sub chkLocalMatch_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLocalMatch.CheckedChanged
        If m_UpdateData = False Then
            UpdateData(True)
            RaiseEvent Modified()
            If Not m_ZoneViewer Is Nothing Then
                m_ZoneViewer.ShowFONormal(True)
            End If
            m_dlgLocZone.UpdateZones()
        End If
    End Sub
    ''' <summary>
    ''' As with local match, this saves every setting through UpdateData(True), but it refreshes
    ''' neither the viewer nor the dialog.
    ''' </summary>
    Private Sub SkipBacksideCheckEditor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkipBacksideCheckEditor.CheckedChanged
        If m_UpdateData = False Then
            UpdateData(True)
            RaiseEvent Modified()
        End If

    End Sub

    Private Sub btnInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInsert.Click
        AddZone()
        m_dlgLocZone.UpdateZones()
    End Sub

    ''' <summary>
    ''' Deletes only when a current row exists and is also selected.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If (Not TreeGrid.ListIndex = -1) AndAlso (TreeGrid.Selected(TreeGrid.ListIndex)) Then
            If DeleteZone(TreeGrid.ListIndex) Then
                m_dlgLocZone.UpdateZones()
            End If
        End If
    End Sub
    Private Sub btnRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRename.Click
        If (TreeGrid.ListIndex >= 0) Then
            ' Ends any edit still in progress before starting a name edit on the current row.
            TreeGrid.EndEdit(False)
            TreeGrid.StartEdit(TreeGrid.ListIndex, 0)
        End If
    End Sub
    Private Sub btnCopyAsChild_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyAsChild.Click
        ' Like delete, this requires a current row that is selected.
        If (Not TreeGrid.ListIndex = -1) AndAlso (TreeGrid.Selected(TreeGrid.ListIndex)) Then
            CopyZoneAsChild(TreeGrid.ListIndex)
            m_dlgLocZone.UpdateZones()
        End If
    End Sub
    Private Sub btnConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfig.Click
        DoConfiguration()
    End Sub

    ''' <summary>
    ''' TreeGridUpdateAll runs here, and UpdateControls rebuilds the grid again along with the
    ''' buttons and the combo.
    ''' </summary>
    Public Sub UpdateZones()
        TreeGridUpdateAll()
        UpdateControls()
    End Sub

    ''' <summary>
    ''' Clearing the cache makes the grid rebuild check the segmentation files again for every page.
    ''' </summary>
    Public Sub BackgroundUpdated()
        m_BackgroundRemovalEnabled.Clear()
        TreeGridUpdateAll()
    End Sub
End Class
