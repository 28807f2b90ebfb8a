' Lists the knowledge base files found in the project's knowledge base folder and lets the user
' activate, create, import, delete and license them for one locator whose method is trainable.
' Init stores the project, class, locator and training set, then InitializeControlItems fills the
' list through FillKBList, so Init must run before any other member is used. Each row is tagged
' with a ListViewItemTag holding the file and either its loaded info or the load error, and the
' handlers, comparer and license actions all read that tag. A row's check box mirrors whether the
' method uses that knowledge base: checking calls UseKnowledgeBase and unchecking calls
' RemoveKnowledgeBase. Changes are reported through the Modified event, and help requests from
' child dialogs are forwarded through ShowHelp.
Imports System.IO
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Shared
Imports Galtarix.Transformation

Public Class ctlKnowledgeBase
    Private m_oLocatorDef As CscLocatorDef
    ''' <summary>
    ''' Cast from the locator's method in Init; every call into the method for using, removing or
    ''' listing knowledge bases goes through this reference.
    ''' </summary>
    Private m_trainableExtractionMethod As ICscTrainableExtractionMethod

    ''' <summary>
    ''' While True, RaiseEventModified does nothing, so setting up the control in Init does not
    ''' report a change.
    ''' </summary>
    Private m_bInitializing As Boolean = False
    Private m_oProject As CscProject
    Private m_oClass As CscClass
    Private _extTrainingSet As Galtarix.Transformation.IDocumentSetReadOnly
    ''' <summary>
    ''' Starts True so that ItemCheck events are ignored until the Load handler clears it;
    ''' FillKBList also sets it around programmatic checks so that loading the list does not
    ''' activate knowledge bases.
    ''' </summary>
    Private m_bSkipCheckEvents As Boolean = True
#Region "Constructor"
    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint, True)
        Me.BackColor = Color.Transparent
    End Sub
#End Region

#Region "PublicEvents"
    Public Event Modified()
    Public Event ShowHelp(ByVal topicId As Integer)
#End Region

#Region "Initialize"
    Public Sub Init(ByVal oProj As CscProject, ByVal oClass As CscClass, ByVal oLocDef As CscLocatorDef, _
                    ByVal extTrainingSet As Galtarix.Transformation.IDocumentSetReadOnly)
        ' Set before any work and cleared only at the end, so Modified events stay suppressed
        ' during the whole fill.
        m_bInitializing = True

        m_oProject = oProj
        m_oLocatorDef = oLocDef
        ' CType to an interface yields Nothing when LocatorMethod is Nothing and throws when the
        ' method does not implement the interface.
        m_trainableExtractionMethod = CType(m_oLocatorDef.LocatorMethod, ICscTrainableExtractionMethod)

        m_oClass = oClass
        _extTrainingSet = extTrainingSet

        InitializeControlItems(m_oProject)

        m_bInitializing = False
    End Sub
#End Region

#Region "PrivateProperties"
    Private WithEvents oCreateKBDialog As dlgCreateKnowledgeBase
    Private WithEvents oImportKBDialog As dlgImportKnowledgeBase
#End Region

#Region "PrivateEvents"
    Private Sub RaiseEventModified()

        ' Setup in Init must not look like a user edit to the host.
        If m_bInitializing Then Exit Sub

        RaiseEvent Modified()

    End Sub
#End Region

#Region "PrivateMethods"
    Private Sub FillKBList()
        Dim oKBDir As DirectoryInfo
        Dim oKBFiles() As FileInfo = Nothing
        Dim oKBFile As FileInfo
        Dim i As Integer
        Dim j As Integer
        Dim oKBInfo As CscKnowledgeBaseInfo
        Dim oItem As ListViewItem
        Dim sTemplateNames() As String = Nothing
        Dim sLicenseInfo As String
        Dim iActiveItem As Integer = 0

        ' The selection is remembered by position, not by file name, so after a refresh the same
        ' index may point at a different file.
        If lvKnowledgeBases.SelectedItems.Count = 1 Then iActiveItem = lvKnowledgeBases.SelectedItems(0).Index

        lvKnowledgeBases.Items.Clear()

        If lvKnowledgeBases.ListViewItemSorter Is Nothing Then
            ' The sorter is created once with column 0; later refreshes keep whatever column and
            ' direction the user chose by clicking headers.
            lvKnowledgeBases.ListViewItemSorter = New ListViewItemComparer(0)
        End If


        oKBDir = New DirectoryInfo(modExtrTrainSet.GetKnowledgeBaseFolder(m_oProject))
        If oKBDir.Exists Then
            oKBFiles = oKBDir.GetFiles("*." & m_trainableExtractionMethod.DefaultKBFileExtension)

            ' The names used by the method are collected once per refresh and then matched against
            ' every file in the loop below.
            If Not m_trainableExtractionMethod Is Nothing Then
                'Get the list of templates that use this KB

                ReDim sTemplateNames(m_trainableExtractionMethod.UsedKnowledgeBaseCount - 1)

                For j = 0 To m_trainableExtractionMethod.UsedKnowledgeBaseCount - 1
                    sTemplateNames(j) = m_trainableExtractionMethod.UsedKnowledgeBaseName(j)
                Next

            End If
            ' Each file produces exactly one row, whether or not its info can be loaded.
            For i = 0 To oKBFiles.GetLength(0) - 1
                oKBFile = oKBFiles(i)

                oKBInfo = New CscKnowledgeBaseInfo
                oItem = Nothing
                ' A file whose info cannot be loaded still gets a row, with "?" as sample count
                ' and the error text. If the failure comes after the row was added, that row is
                ' kept and, if it has no tag yet, is tagged with the error text.
                Try
                    'Try to load the info of this KB

                    oKBInfo.LoadInfo(oKBFile.FullName)

                    ' The row is added before its sub items are filled, so a failure further on
                    ' leaves a partly filled row in the list, which the Catch block keeps.
                    oItem = New ListViewItem(oKBFile.Name)
                    lvKnowledgeBases.Items.Add(oItem)

                    sLicenseInfo = modExtrTrainSet.GetKBLicenseInfoString(oKBInfo, m_trainableExtractionMethod)
                    oItem.SubItems.Add(sLicenseInfo)

                    oItem.SubItems.Add(oKBFile.LastWriteTime.ToString("g"))
                    oItem.SubItems.Add(oKBInfo.DocumentCount.ToString())

                    ' A knowledge base whose type matches the method's name gets image 2, which
                    ' marks it as belonging to this locator's own type.
                    If oKBInfo.KnowledgeBaseType = m_trainableExtractionMethod.Name Then
                        oItem.ImageIndex = 2
                    End If
                    oItem.SubItems.Add(oKBInfo.KnowledgeBaseTypeDisplayName)

                    If oKBInfo.KnowledgeBaseAlgo = CscKnowledgeBaseAlgo.cscKnowledgeBaseAlgoStatistical Then
                        oItem.SubItems.Add(My.Resources.ctlKnowledgeBase_lng.AlgoGeneral)
                    Else
                        oItem.SubItems.Add(My.Resources.ctlKnowledgeBase_lng.AlgoSpecific)
                    End If
                    oItem.SubItems.Add(oKBInfo.Owner)
                    ' The tag is set only after all sub items succeed; the Catch block relies on a
                    ' missing tag to see that the failure came later.
                    oItem.Tag = New ListViewItemTag(oKBFile, oKBInfo)

                    'Check if this KB is used by this template
                    If Not sTemplateNames Is Nothing Then
                        For j = 0 To UBound(sTemplateNames)

                            ' The match ignores case, so a used name "Invoice.kb" checks a file
                            ' named "invoice.KB".
                            If String.Compare(oKBFile.Name, sTemplateNames(j), True) = 0 Then

                                ' Setting Checked raises ItemCheck; the flag makes that handler
                                ' return at once, so loading the list does not call
                                ' UseKnowledgeBase again.
                                m_bSkipCheckEvents = True
                                oItem.Checked = True
                                m_bSkipCheckEvents = False

                            End If

                        Next
                    End If

                Catch Exc As Exception
                    ' No row was added, so the info failed to load: the row gets an empty license
                    ' column, "?" as sample count and the error text in the type column, which
                    ' gives it five sub items instead of seven.
                    If oItem Is Nothing Then
                        oItem = New ListViewItem(oKBFile.Name)
                        lvKnowledgeBases.Items.Add(oItem)
                        oItem.SubItems.Add("")
                        oItem.SubItems.Add(oKBFile.LastWriteTime.ToString("g"))
                        oItem.SubItems.Add("?")
                        oItem.SubItems.Add(Exc.Message)
                        oItem.Tag = New ListViewItemTag(oKBFile, Exc.Message)
                    ElseIf oItem.Tag Is Nothing Then
                        oItem.Tag = New ListViewItemTag(oKBFile, Exc.Message)
                    End If

                End Try
            Next

        End If

        If lvKnowledgeBases.Items.Count > 0 Then
            ' The old index is clamped to the new list: if index 5 was selected and only 3 rows
            ' remain, row 2 is selected. Selecting a row raises SelectedIndexChanged, which shows
            ' its details and sets the buttons.
            If iActiveItem > lvKnowledgeBases.Items.Count - 1 Then iActiveItem = lvKnowledgeBases.Items.Count - 1
            lvKnowledgeBases.Items(iActiveItem).Selected = True
        Else
            ' With an empty list nothing can be deleted or licensed, and the general panel
            ' replaces the details panel.
            UpdateACButtonState(False, False, False)

            DisplayGeneralDetails()
        End If

    End Sub

    ' Verifies if we will not allow to modify definitions at runtime (e.g. displaying add buttons
    '  or just show details of items)
    Public Sub InitializeControlItems(ByVal oProject As Galtarix.Cascade.Project.CscProject)
        ' A read-only project keeps the list visible for viewing details but blocks editing and
        ' any change to the file set.
        If oProject.ReadOnly Then ' If in read only mode just view details
            lvKnowledgeBases.Enabled = False
            btnDelete.Enabled = False
            btnImport.Enabled = False
            btnCreate.Enabled = False
        End If

        ' m_oProject, not the parameter, is tested here, so Init must have stored the project
        ' first. A project without base classes gets an empty list and every button disabled.
        If m_oProject.BaseClasses.Count > 0 Then
            FillKBList()
            ' FillKBList leaves the flag False after checking rows; setting it True again means
            ' check clicks are ignored until the Load handler clears it.
            m_bSkipCheckEvents = True
        Else
            lvKnowledgeBases.Enabled = False
            btnDelete.Enabled = False
            btnImport.Enabled = False
            btnCreate.Enabled = False
            btnDisplayLicense.Enabled = False
            btnGenerateLicense.Enabled = False
            btnInsertLicense.Enabled = False
            lvKnowledgeBases.Items.Clear()
            DisplayGeneralDetails()
        End If

    End Sub

    Private Sub UpdateACButtonState(ByVal AllowDelete As Boolean, _
                                    ByVal AllowLicensing As Boolean, _
                                    ByVal AllowInsertDisplay As Boolean)
        ' Delete stays disabled on a read-only project whatever the caller asks; the two license
        ' flags are applied as given.
        btnDelete.Enabled = AllowDelete AndAlso Not m_oProject.ReadOnly
        btnDisplayLicense.Enabled = AllowInsertDisplay
        btnInsertLicense.Enabled = AllowInsertDisplay
        btnGenerateLicense.Enabled = AllowLicensing
    End Sub

    ''' <summary>
    ''' Shows the create dialog modally, then refreshes the list to show any new file.
    ''' </summary>
    Public Sub CreateKnowledgeBase()
        oCreateKBDialog = New dlgCreateKnowledgeBase()

        ' The handler forwards help requests from the dialog and is removed again before the
        ' dialog is disposed, so no reference to this control remains.
        AddHandler oCreateKBDialog.ShowHelp, AddressOf OnShowHelp

        oCreateKBDialog.DisplayCreateKBDialog(m_oProject, m_oClass, Me, m_oLocatorDef, _extTrainingSet)

        RemoveHandler oCreateKBDialog.ShowHelp, AddressOf OnShowHelp

        oCreateKBDialog.Dispose()

        'Redisplay the list of knowledge base
        FillKBList()
    End Sub

    Public Sub ImportKnowledgeBase()
        Dim bImported As Boolean

        oImportKBDialog = New dlgImportKnowledgeBase()

        AddHandler oImportKBDialog.ShowHelp, AddressOf OnShowHelp

        ' Returns True only when a knowledge base was imported; only then is the list refreshed
        ' and a change reported.
        bImported = oImportKBDialog.ShowImportDialog(m_oProject, m_trainableExtractionMethod, Me)

        RemoveHandler oImportKBDialog.ShowHelp, AddressOf OnShowHelp

        oImportKBDialog.Dispose()

        If bImported Then
            FillKBList()
            RaiseEventModified()
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected file after the user confirms. An active knowledge base is first removed
    ''' from the method so that the method does not keep a name whose file is gone.
    ''' </summary>
    Public Sub DeleteKnowledgeBase()
        Dim oItemTag As ListViewItemTag

        If lvKnowledgeBases.SelectedItems.Count = 1 Then
            oItemTag = CType(lvKnowledgeBases.SelectedItems(0).Tag, ListViewItemTag)

            If MsgBox(String.Format(My.Resources.ctlKnowledgeBase_lng.AskDeleteKB, oItemTag.FileInfo.Name), _
                      MsgBoxStyle.Question + MsgBoxStyle.YesNo, AppTitle) = MsgBoxResult.Yes Then
                Try
                    ' Rows whose info failed to load have no KBInfo and cannot be in use, so only
                    ' their file is deleted.
                    If Not oItemTag.KBInfo Is Nothing Then
                        If lvKnowledgeBases.SelectedItems(0).Checked = True Then
                            RemoveKnowledgeBase(oItemTag.KBInfo)
                        End If

                    End If
                    oItemTag.FileInfo.Delete()

                Catch exc As Exception
                    MsgBox(String.Format(My.Resources.ctlKnowledgeBase_lng.CannotDeleteKB, oItemTag.FileInfo.Name, exc.Message), _
                           MsgBoxStyle.Exclamation, AppTitle)
                    Exit Sub
                End Try
            End If

            ' The list is refreshed even when the user answered No, which also resets the details
            ' panel for the selected row.
            FillKBList()
        End If
    End Sub

    ''' <summary>
    ''' Detaches a knowledge base from the method by its bare file name and reports a change to the
    ''' host.
    ''' </summary>
    Private Sub RemoveKnowledgeBase(ByVal oKBInfo As CscKnowledgeBaseInfo)
        Dim sFilename As String

        sFilename = oKBInfo.FileName
        ' Keeps the text after the last backslash: "D:\kb\a.kb" becomes "a.kb". Without a
        ' backslash LastIndexOf returns -1, so the whole name is kept.
        sFilename = sFilename.Substring(sFilename.LastIndexOf("\") + 1)

        Try
            If Not m_trainableExtractionMethod Is Nothing Then
                ' Only knowledge bases of the method's own type are detached; others are ignored
                ' without a message.
                If oKBInfo.KnowledgeBaseType = m_trainableExtractionMethod.Name Then
                    m_trainableExtractionMethod.RemoveKnowledgeBase(sFilename)
                End If

            End If

        Catch Exc As Exception
            MsgBox(String.Format(My.Resources.ctlKnowledgeBase_lng.CannotRemoveKB, sFilename, Exc.Message), _
                    MsgBoxStyle.Exclamation, AppTitle)
        End Try

        ' Modified is raised even when the removal failed or was skipped, so the host is always
        ' told that something may have changed.
        RaiseEventModified()
    End Sub

    ''' <summary>
    ''' Per-row data; the first constructor holds loaded info and the second holds the load error,
    ''' so a row has either KBInfo or ErrMsg and the other is Nothing.
    ''' </summary>
    Private Class ListViewItemTag

        Private m_FInfo As FileInfo
        Private m_KBInfo As CscKnowledgeBaseInfo
        Private m_ErrMsg As String

        Public Sub New(ByVal FInfo As FileInfo, ByVal KBInfo As CscKnowledgeBaseInfo)
            Me.m_FInfo = FInfo
            Me.m_KBInfo = KBInfo
        End Sub

        Public Sub New(ByVal FInfo As FileInfo, ByVal ErrMsg As String)
            Me.m_FInfo = FInfo
            Me.m_ErrMsg = ErrMsg
        End Sub
        Public ReadOnly Property FileInfo() As FileInfo
            Get
                Return m_FInfo
            End Get
        End Property

        Public ReadOnly Property KBInfo() As CscKnowledgeBaseInfo
            Get
                Return m_KBInfo
            End Get
        End Property

        Public ReadOnly Property ErrMsg() As String
            Get
                Return m_ErrMsg
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Sorts rows by the clicked column; the column click handler changes col and Sorting on the
    ''' same instance and then calls Sort.
    ''' </summary>
    Public Class ListViewItemComparer
        Implements IComparer

        Friend col As Integer
        Friend Sorting As SortOrder
        Public Sub New()
            col = 0
            Sorting = SortOrder.Ascending
        End Sub
        ''' <summary>
        ''' Only the column is set here; Sorting keeps the enum's default value.
        ''' </summary>
        Public Sub New(ByVal column As Integer)
            col = column
        End Sub
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim returnVal As Integer
            Dim recordOne As ListViewItem
            Dim recordTwo As ListViewItem

            ' Any value of Sorting other than Ascending swaps the operands, which reverses the
            ' order.
            If Sorting = SortOrder.Ascending Then
                recordOne = CType(x, ListViewItem)
                recordTwo = CType(y, ListViewItem)
            Else
                recordOne = CType(y, ListViewItem)
                recordTwo = CType(x, ListViewItem)
            End If

            ' If either row lacks the column, the pair counts as equal. Error rows have five sub
            ' items, so on column 5 they compare equal to every other row.
            If recordOne.SubItems.Count <= col Or recordTwo.SubItems.Count <= col Then
                returnVal = 0
                Return returnVal
            End If

            Select Case col
                Case 0
                    ' KB Name is sorted by the string in subitem(0).
                    returnVal = [String].Compare(recordOne.Text, recordTwo.Text)

                ' Dates are compared through the file's LastWriteTime, not through the displayed
                ' text, because "g" formatted strings do not sort in time order.
                Case 2
                    Dim KBTagOne As ListViewItemTag = CType(recordOne.Tag, ListViewItemTag)
                    Dim KBTagTwo As ListViewItemTag = CType(recordTwo.Tag, ListViewItemTag)

                    If KBTagOne.FileInfo.LastWriteTime < KBTagTwo.FileInfo.LastWriteTime Then
                        returnVal = -1
                    ElseIf KBTagOne.FileInfo.LastWriteTime > KBTagTwo.FileInfo.LastWriteTime Then
                        returnVal = 1
                    Else
                        returnVal = 0
                    End If

                ' Rows whose info failed to load count as 0 samples, so their "?" rows sort with
                ' empty knowledge bases.
                Case 3
                    Dim KBTagOne As ListViewItemTag = CType(recordOne.Tag, ListViewItemTag)
                    Dim KBTagTwo As ListViewItemTag = CType(recordTwo.Tag, ListViewItemTag)
                    Dim iNumSamplesOne As Integer
                    Dim iNumSamplesTwo As Integer

                    If Not KBTagOne.KBInfo Is Nothing Then
                        iNumSamplesOne = KBTagOne.KBInfo.DocumentCount
                    End If
                    If Not KBTagTwo.KBInfo Is Nothing Then
                        iNumSamplesTwo = KBTagTwo.KBInfo.DocumentCount
                    End If

                    If iNumSamplesOne < iNumSamplesTwo Then
                        returnVal = -1
                    ElseIf iNumSamplesOne > iNumSamplesTwo Then
                        returnVal = 1
                    Else
                        returnVal = 0
                    End If

                    ' License info, KBType and Algorithm are String comparisons
                Case 1, 4, 5
                    returnVal = [String].Compare(recordOne.SubItems(col).Text, recordTwo.SubItems(col).Text)
            End Select

            Return returnVal
        End Function

    End Class
#End Region

#Region "General events"
    Private Sub btnCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreate.Click
        CreateKnowledgeBase()
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        DeleteKnowledgeBase()
    End Sub

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        ImportKnowledgeBase()
    End Sub

    ''' <summary>
    ''' ItemCheck fires before the check state changes; changing e.NewValue decides the final state,
    ''' which is how a failed activation is turned back.
    ''' </summary>
    Private Sub lviewKnowledgeBases_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lvKnowledgeBases.ItemCheck
        Dim oKBInfo As CscKnowledgeBaseInfo
        Dim oItemTag As ListViewItemTag
        Dim Activated As Boolean
        Dim KB_Activated As Boolean
        Dim KB_InsertDisplay As Boolean

        ' Returns while the list is being filled programmatically or before Load has run.
        If m_bSkipCheckEvents Then Exit Sub

        oItemTag = CType(lvKnowledgeBases.Items(e.Index).Tag, ListViewItemTag)

        If oItemTag Is Nothing Then Exit Sub

        oKBInfo = oItemTag.KBInfo
        ' A row whose info failed to load cannot be activated; the user is told and the handler
        ' stops.
        If oKBInfo Is Nothing Then
            MsgBox(String.Format(My.Resources.ctlKnowledgeBase_lng.CannotSelectInvalidKB, oItemTag.FileInfo.Name), _
                    MsgBoxStyle.Exclamation, AppTitle)
            Exit Sub
        End If

        If e.NewValue = CheckState.Checked Then
            Activated = UseKnowledgeBase(oKBInfo)
            ' Selecting the row raises SelectedIndexChanged, which still reads the old Checked
            ' value; the details shown again below use the new state.
            lvKnowledgeBases.Items(e.Index).Selected = True

            ' If UseKnowledgeBase failed, the check is rejected so the box still matches the
            ' method's list.
            If Not Activated Then e.NewValue = CheckState.Unchecked

        Else
            RemoveKnowledgeBase(oKBInfo)
            Activated = False
        End If

        DisplayKnowledgeBaseDetails(oItemTag.FileInfo, oItemTag.KBInfo, oItemTag.ErrMsg, Activated)

        ' KBInfo is known to be set here because of the check above. License buttons apply only to
        ' protected knowledge bases, and display and insert also need the knowledge base to be
        ' active.
        KB_InsertDisplay = oItemTag.KBInfo.IsLicenseProtected
        KB_Activated = False


        If KB_InsertDisplay Then
            KB_Activated = Activated
        End If

        UpdateACButtonState(True, KB_InsertDisplay, KB_Activated)

    End Sub

    Private Sub lviewKnowledgeBases_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvKnowledgeBases.SelectedIndexChanged
        Dim KB_Activated As Boolean = False
        Dim KB_InsertDisplay As Boolean = False
        Dim KB_AllowDelete As Boolean

        ' Details are shown only for exactly one selected row; no selection or several rows show
        ' the general panel with Delete disabled.
        If lvKnowledgeBases.SelectedItems.Count = 1 Then
            Dim bActive As Boolean
            Dim oItemTag As ListViewItemTag

            bActive = lvKnowledgeBases.SelectedItems(0).Checked


            oItemTag = CType(lvKnowledgeBases.SelectedItems(0).Tag, ListViewItemTag)

            DisplayKnowledgeBaseDetails(oItemTag.FileInfo, oItemTag.KBInfo, oItemTag.ErrMsg, bActive)

            ' Error rows have no KBInfo and are treated as not protected, so all license buttons
            ' stay off for them.
            If Not oItemTag.KBInfo Is Nothing Then
                KB_InsertDisplay = oItemTag.KBInfo.IsLicenseProtected
            Else
                KB_InsertDisplay = False
            End If

            KB_Activated = False


            If KB_InsertDisplay Then
                KB_Activated = bActive
            End If

            KB_AllowDelete = True
        Else
            DisplayGeneralDetails()

            KB_InsertDisplay = False
            KB_AllowDelete = False
        End If

        UpdateACButtonState(KB_AllowDelete, KB_InsertDisplay, KB_Activated)
    End Sub

    ' Handle column clicks by sorting the items.
    Private Sub lviewKnowledgeBases_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvKnowledgeBases.ColumnClick
        ' The sorter is set in FillKBList; if it is missing, the Sort call still runs without
        ' changing any settings.
        Dim oLVIC As ListViewItemComparer = CType(lvKnowledgeBases.ListViewItemSorter, ListViewItemComparer)
        If Not (oLVIC Is Nothing) Then
            ' Determine if clicked column is already the column that is being sorted.
            If (oLVIC.col <> e.Column) Then
                ' Set the sort column to the new column.
                oLVIC.col = e.Column
            Else
                ' Reverse the current sort direction for this column.
                If (oLVIC.Sorting = SortOrder.Ascending) Then
                    oLVIC.Sorting = SortOrder.Descending
                Else
                    oLVIC.Sorting = SortOrder.Ascending
                End If
            End If
        End If
        ' Perform the sort with these new sort options.
        lvKnowledgeBases.Sort()
    End Sub

#End Region

#Region "KBDetails"
    ''' <summary>
    ''' Fills the details panel for one row. With KBInfo it shows type, algorithm, state lamp,
    ''' sample count, owner and description; without it, the invalid icon and the error text in the
    ''' description.
    ''' </summary>
    Private Sub DisplayKnowledgeBaseDetails(ByVal oFileInfo As FileInfo, _
                                            ByVal oKBInfo As CscKnowledgeBaseInfo, ByVal ErrMessage As String, _
                                            ByVal bActive As Boolean)

        Panel_KBDetails.Visible = True
        Panel_AllDetails.Visible = False

        lblDetailsHeader.Text = oFileInfo.Name
        lblModified.Text = oFileInfo.LastWriteTime.ToString("g")

        If Not oKBInfo Is Nothing Then

            lblType.Text = (oKBInfo.KnowledgeBaseTypeDisplayName)

            ' Only the statistical algorithm is shown as general; every other value is shown as
            ' specific, the same split FillKBList uses for the list column.
            If oKBInfo.KnowledgeBaseAlgo = CscKnowledgeBaseAlgo.cscKnowledgeBaseAlgoStatistical Then
                lblAlgo.Text = My.Resources.ctlKnowledgeBase_lng.AlgoGeneral
            Else
                lblAlgo.Text = My.Resources.ctlKnowledgeBase_lng.AlgoSpecific
            End If
            If bActive Then
                lblState.Text = My.Resources.ctlKnowledgeBase_lng.StateActive
                picLampOn.Visible = True
                picLampOff.Visible = False
            Else
                lblState.Text = My.Resources.ctlKnowledgeBase_lng.StateInactive
                picLampOn.Visible = False
                picLampOff.Visible = True
            End If
            picInvalid.Visible = False
            lblDocCount.Text = (oKBInfo.DocumentCount.ToString())
            lblOwner.Text = (oKBInfo.Owner())

            lblDescription.Text = (oKBInfo.Description)
        Else
            lblState.Text = My.Resources.ctlKnowledgeBase_lng.StateInvalid
            picLampOn.Visible = False
            picLampOff.Visible = False
            picInvalid.Visible = True

            lblType.Text = ("")
            lblAlgo.Text = ("")
            lblDocCount.Text = ("")
            lblOwner.Text = ("")
            lblDescription.Text = (ErrMessage)
        End If


    End Sub
#End Region

#Region "Rights Management"

    ''' <summary>
    ''' Activates a knowledge base on the method by its bare file name and returns False only when
    ''' the method throws, in which case the user sees the reason.
    ''' </summary>
    Private Function UseKnowledgeBase(ByVal oKBInfo As CscKnowledgeBaseInfo) As Boolean
        Dim sFilename As String

        sFilename = oKBInfo.FileName
        ' Strips the folder part the same way RemoveKnowledgeBase does, so both calls pass the
        ' same name for one file.
        sFilename = sFilename.Substring(sFilename.LastIndexOf("\") + 1)
        'Check the users right
        Try
            ' With no method set nothing is called, yet True is still returned and a change is
            ' reported.
            If Not m_trainableExtractionMethod Is Nothing Then
                m_trainableExtractionMethod.UseKnowledgeBase(sFilename)
            End If
        Catch exc As Exception
            MsgBox(String.Format(My.Resources.ctlKnowledgeBase_lng.CannotUseKB, sFilename, exc.Message), _
                    MsgBoxStyle.Exclamation, AppTitle)
            Return False
        End Try

        ' Reached only on success, so a rejected activation reports no change.
        RaiseEventModified()
        Return True
    End Function

#End Region

    Private Sub DisplayGeneralDetails()
        Panel_KBDetails.Visible = False
        Panel_AllDetails.Visible = True
    End Sub

    Private Sub ctlKnowledgeBase_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' From here on the user's check clicks reach the ItemCheck handler.
        m_bSkipCheckEvents = False
    End Sub

    Private Sub btnDisplayLicense_Click(sender As Object, e As System.EventArgs) Handles btnDisplayLicense.Click
        OnDisplayLicenseInfo()
    End Sub

    Private Sub btnInsertLicense_Click(sender As Object, e As System.EventArgs) Handles btnInsertLicense.Click
        OnInsertKBLicense()
    End Sub

    Private Sub btnGenerateLicense_Click(sender As Object, e As System.EventArgs) Handles btnGenerateLicense.Click
        OnCreateKBLicense()
    End Sub

    ''' <summary>
    ''' Opens the license info dialog for the selected protected knowledge base; a True result means
    ''' the license state changed, so the list is reloaded and the change reported.
    ''' </summary>
    Private Sub OnDisplayLicenseInfo()
        Dim oItemTag As ListViewItemTag
        Dim RefreshNeeded As Boolean

        If lvKnowledgeBases.SelectedItems.Count = 1 Then
            oItemTag = CType(lvKnowledgeBases.SelectedItems(0).Tag, ListViewItemTag)
            If Not oItemTag.KBInfo Is Nothing AndAlso oItemTag.KBInfo.IsLicenseProtected Then

                AddHandler dlgKBLicenseInfo.ShowHelp, AddressOf OnShowHelp
                RefreshNeeded = dlgKBLicenseInfo.DisplayLicenseInfo(m_trainableExtractionMethod, oItemTag.KBInfo, Me)
                RemoveHandler dlgKBLicenseInfo.ShowHelp, AddressOf OnShowHelp


                If RefreshNeeded Then
                    FillKBList()
                    ' Raised directly, not through RaiseEventModified, so it is not suppressed by
                    ' m_bInitializing.
                    RaiseEvent Modified()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as OnDisplayLicenseInfo, using the insert license dialog; a True result reloads
    ''' the list and reports a change.
    ''' </summary>
    Private Sub OnInsertKBLicense()
        Dim oItemTag As ListViewItemTag
        Dim RefreshNeeded As Boolean

        If lvKnowledgeBases.SelectedItems.Count = 1 Then
            oItemTag = CType(lvKnowledgeBases.SelectedItems(0).Tag, ListViewItemTag)
            If Not oItemTag.KBInfo Is Nothing AndAlso oItemTag.KBInfo.IsLicenseProtected Then

                AddHandler dlgInsertKBLicense.ShowHelp, AddressOf OnShowHelp
                RefreshNeeded = dlgInsertKBLicense.DisplayInsertLicDlg(m_trainableExtractionMethod, oItemTag.KBInfo, Me)
                RemoveHandler dlgInsertKBLicense.ShowHelp, AddressOf OnShowHelp

                If RefreshNeeded Then
                    FillKBList()
                    RaiseEvent Modified()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the license creation dialog for the selected protected knowledge base; its result is
    ''' not read, so neither the list nor the host is updated.
    ''' </summary>
    Private Sub OnCreateKBLicense()
        Dim oItemTag As ListViewItemTag


        If lvKnowledgeBases.SelectedItems.Count = 1 Then
            oItemTag = CType(lvKnowledgeBases.SelectedItems(0).Tag, ListViewItemTag)
            If Not oItemTag.KBInfo Is Nothing AndAlso oItemTag.KBInfo.IsLicenseProtected Then

                AddHandler dlgCreateKBLicense.ShowHelp, AddressOf OnShowHelp
                dlgCreateKBLicense.DisplayLicenseDialog(oItemTag.KBInfo, Me)
                RemoveHandler dlgCreateKBLicense.ShowHelp, AddressOf OnShowHelp
            End If
        End If
    End Sub

    ''' <summary>
    ''' Child dialogs raise help requests here, and they reach the host as this control's own
    ''' ShowHelp event.
    ''' </summary>
    Private Sub OnShowHelp(ByVal topicId As Integer)
        RaiseEvent ShowHelp(topicId)
    End Sub
End Class
