' Drives the property dialog of a table locator in two uses: Start edits a locator definition
' against a project sample document, while StartTraining reuses the same tabs for training with a
' supplied document, master item, table model and viewer. Both entry points raise m_bDuringLoad,
' fill the settings, master item, cells and other tabs from the locator's TableDefSettings, then
' show the form and call DoHighlight. The table model name, checked by VerifyTableModel, decides
' whether the Cells and Test Results tabs are usable. Test and TestTraining run the locator and
' fill the results tab. Edits in child controls and viewer zones are passed upward as the Modified
' event.
Imports Galtarix.Shared
Imports Galtarix.Transformation
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.TableLoc
Imports Galtarix.Cascade.Extensions
Partial Public Class dlgLocTable
    Implements ILocatorDialog

    ''' <summary>
    ''' Master item template used in training. Only StartTraining assigns it; the viewer zone
    ''' handlers copy the zone rectangle and current page into it.
    ''' </summary>
    Private m_oMasterItem As CscXDocTableLineItemTemplate

    ''' <summary>
    ''' Set by StartTraining. While true, GetDocument returns m_oXDoc, the Test button runs
    ''' TestTraining, closing keeps the application's viewer control, and SwitchDebugMode does
    ''' nothing.
    ''' </summary>
    Private m_bTraining As Boolean = False
    ''' <summary>
    ''' Set at the start of Start and StartTraining and cleared before Show;
    ''' CtlSettings1_TableModelChanged checks it.
    ''' </summary>
    Private m_bDuringLoad As Boolean = False             ' ignore flag changes during load
    ''' <summary>
    ''' Toggled only by SwitchDebugMode. FormClosing switches it off before saving the size, so the
    ''' saved height does not include the debug panel.
    ''' </summary>
    Private m_bDebug As Boolean = False
    Private m_oLocatorDef As CscLocatorDef
    Private m_oXDoc As Galtarix.Cascade.XDoc.CscXDocument
    Private m_oClass As CscClass
    Private m_oProj As CscProject
    Private m_oDocNode As CscDocNode
    ''' <summary>
    ''' Viewer passed to Start; StartTraining never sets it. Without it, Start keeps testing
    ''' disabled and DoHighlight returns at once.
    ''' </summary>
    Private m_oViewer As Galtarix.Locator.IDocumentViewer
    ''' <summary>
    ''' Viewer passed to StartTraining. It supplies the zone events that move the master item, and
    ''' its display mode is switched by tab changes and TestTraining.
    ''' </summary>
    Private WithEvents m_oDocViewer As Galtarix.Shared.IDocViewer
    ''' <summary>
    ''' Created in Start, released in FormClosed; its ItemSelected event clears the master item and
    ''' cells tabs.
    ''' </summary>
    Private WithEvents m_TableViewer As frmTableView
    ''' <summary>
    ''' The same object as m_oViewer, seen through its properties interface. It holds the viewer
    ''' window's position and visibility, which Start copies to the table viewer and the closing
    ''' handlers write back.
    ''' </summary>
    Private m_ViewerProps As IDocumentViewerProperties
    Private m_oTableLoc As CscTableLocator
    Private m_OnInit As Boolean
    Private m_Colors As List(Of System.Drawing.Color)

    ''' <summary>
    ''' Makes sure SetDocNode passes a node to the table viewer only once for each dialog instance.
    ''' </summary>
    Private m_FirstShowDocNode As Boolean = True

    ''' <summary>
    ''' Help context ids; InternalShowHelp chooses one from the index of the selected tab.
    ''' </summary>
    Private Const lCONTEXTID_SETTINGS As Int32 = 1121
    Private Const lCONTEXTID_MASTERITEM As Int32 = 1123
    Private Const lCONTEXTID_CELLS As Int32 = 1124
    Private Const lCONTEXTID_ADVANCED As Int32 = 1135
    Private Const lCONTEXTID_TESTTABLE As Int32 = 1300
    Private Const lCONTEXTID_KBASE As Int32 = 1242

    ''' <summary>
    ''' Tab indexes in the order of tabLocTable. The Test Results tab is also looked up by its key
    ''' "Test Results", and the knowledge base tab by "KnowledgeBase".
    ''' </summary>
    Private Const TAB_SETTINGS As Int32 = 0
    Private Const TAB_MASTERITEM As Int32 = 1
    Private Const TAB_CELLS As Int32 = 2
    Private Const TAB_ADVANCED As Int32 = 3
    Private Const TAB_KBASE As Int32 = 4
    Private Const TAB_TESTRESULTS As Int32 = 5

    ''' <summary>
    ''' Registry value name under which the dialog size is restored in Start and saved in
    ''' FormClosing.
    ''' </summary>
    Private Const REG_LOCNAME As String = "LocTableLoc"
    Private Const ENABLE As Boolean = True
    Private Const DISABLE As Boolean = False


#Region "Implementation of ILocatorDialog interface"
    Public Event DialogGotFocus() Implements ILocatorDialog.DialogGotFocus
    Public Event DialogLostFocus() Implements ILocatorDialog.DialogLostFocus
    Public Event Modified() Implements ILocatorDialog.Modified
    Public Event ShowFormatter(ByVal formatterName As String) Implements ILocatorDialog.ShowFormatter
    Public Event SubfieldsChanged(ByVal oldSubfieldName As String, ByVal newSubfieldName As String) Implements ILocatorDialog.SubfieldsChanged
    Public Event SubfieldDeleted(ByVal subfieldName As String) Implements ILocatorDialog.SubfieldDeleted
    Public Event ShowHelp(ByVal topicId As Integer) Implements ILocatorDialog.ShowHelp

    Public Sub SaveChanges() Implements ILocatorDialog.SaveChanges
        ' Changes will be saved in the Cells and MasterItem tabs
    End Sub

    Public ReadOnly Property IsDebug() As Boolean
        Get
            Return m_bDebug
        End Get
    End Property

    ''' <summary>
    ''' Interface entry point; it always passes IsDesign as False.
    ''' </summary>
    Public Sub SetDocNode(ByVal DocNode As CscDocNode, ByVal bTextEditable As Boolean) Implements ILocatorDialog.SetDocNode
        SetDocNode(DocNode, False, bTextEditable)
    End Sub

    ''' <summary>
    ''' m_oXDoc is cleared first, so a node with no "XDoc" representation leaves the dialog with no
    ''' document. Test is enabled only when there is an unprotected document and a viewer from
    ''' Start. In every case, the design documents of the cells and master item tabs are cleared and
    ''' the test mode goes back to layout.
    ''' </summary>
    Public Sub SetDocNode(ByVal oDocNode As CscDocNode, ByVal IsDesign As Boolean, ByVal bTextEditable As Boolean)

        m_oXDoc = Nothing
        m_oDocNode = oDocNode

        CtlTable1.Clear()
        RichTextBox1.Clear()
        If m_TableViewer IsNot Nothing Then
            m_TableViewer.EnableTextMode(bTextEditable)
        End If

        If m_oDocNode IsNot Nothing Then
            Dim oXDocNode As CscXDocNode = CType(m_oDocNode.GetRepresentation("XDoc"), CscXDocNode)
            If oXDocNode IsNot Nothing Then
                m_oXDoc = oXDocNode.XDoc
                CtlSettings1.XDoc = m_oXDoc
                ' Later calls update only m_oXDoc and the settings tab; the table viewer keeps the
                ' node it got first.
                If m_FirstShowDocNode And m_TableViewer IsNot Nothing Then
                    m_TableViewer.ShowDocNode(oDocNode, False, IsDesign)
                    m_FirstShowDocNode = False
                End If

                If m_oXDoc.IsProtected = False Then
                    EnableTestResults(m_oViewer IsNot Nothing)
                Else
                    EnableTestResults(False)
                End If
            Else
                EnableTestResults(False)
            End If
        Else
            EnableTestResults(False)
        End If

        ' clear tabs
        CtlCells1.SetDesignXDoc(Nothing)
        CtlMasterItem1.SetDesignXDoc(Nothing)
        TestButtons.SetTestExecutionMode(ILocatorDialog.eTestExecutionMode.eTEM_TestLayout)
    End Sub

    ''' <summary>
    ''' Test is allowed only when a table model name is set, whatever bFlag says. Requires
    ''' m_oTableLoc to be assigned. Hiding a selected Test Results tab moves selection to the first
    ''' tab so no hidden tab stays selected.
    ''' </summary>
    Public Sub EnableTestResults(ByVal bFlag As Boolean)
        bFlag = bFlag And m_oTableLoc.TableDefSettings.TableModelName.Length > 0
        TestButtons.EnableTest(bFlag)
        If bFlag = False AndAlso tabLocTable.SelectedTab Is tabLocTable.Tabs.Item("Test Results") Then tabLocTable.Tabs(0).Selected = True
        tabLocTable.Tabs.Item("Test Results").Visible = bFlag
    End Sub

    ''' <summary>
    ''' Used by StartTraining. Unlike SetDocNode, it enables testing without needing a viewer. It
    ''' hands the document to the cells and master item tabs as their design document even when the
    ''' document is protected.
    ''' </summary>
    Private Sub SetXDoc(ByVal oXDoc As Galtarix.Cascade.XDoc.CscXDocument, ByVal IsDesign As Boolean)

        ' display document info
        m_oXDoc = oXDoc

        ' clear tabs
        CtlTable1.Clear()
        RichTextBox1.Clear()

        If oXDoc IsNot Nothing AndAlso oXDoc.IsProtected = False Then
            CtlSettings1.XDoc = m_oXDoc
            ' Clearing the flag stops a later SetDocNode from pushing its node to the table
            ' viewer.
            If m_FirstShowDocNode Then
                m_FirstShowDocNode = False
            End If
            EnableTestResults(True)
        Else
            EnableTestResults(False)
        End If

        CtlCells1.SetDesignXDoc(oXDoc)
        CtlMasterItem1.SetDesignXDoc(oXDoc)

    End Sub

#End Region

    ''' <summary>
    ''' An empty name is accepted. A name that is missing from oProj.TableModels is reported and
    ''' reset to "", so callers that run after it find no model and keep the Cells and Test Results
    ''' tabs off. m_oTableLoc must already be assigned.
    ''' </summary>
    Private Sub VerifyTableModel(ByVal oProj As CscProject)
        ' Check that the selected table model actually exists
        If m_oTableLoc.TableDefSettings.TableModelName.Length = 0 Then Return
        If oProj.TableModels.ItemExists(m_oTableLoc.TableDefSettings.TableModelName) = False Then
            MsgBox(String.Format(dlgLocTable_lng.Model_does_not_exist, m_oTableLoc.TableDefSettings.TableModelName), MsgBoxStyle.Exclamation, AppTitle)
            m_oTableLoc.TableDefSettings.TableModelName = "" ' reset table model name
        End If
    End Sub

    Public Sub Start(ByVal cscProject As Galtarix.Cascade.Project.CscProject,
                     ByVal cscClass As Galtarix.Cascade.Project.CscClass,
                     ByVal regionNames As List(Of String),
                     ByVal cscLocatorDef As Galtarix.Cascade.Project.CscLocatorDef,
                     ByVal documentViewer As Galtarix.Locator.IDocumentViewer,
                     ByVal extTrainingSet As Galtarix.Transformation.IDocumentSetReadOnly) Implements Galtarix.Locator.ILocatorDialog.Start

        ' Must be set before CtlSettings1.Init, which can raise TableModelChanged while its
        ' controls are filled.
        m_bDuringLoad = True
        Me.m_oLocatorDef = cscLocatorDef
        ' The locator method must be a CscTableLocator; otherwise CType throws
        ' InvalidCastException.
        m_oTableLoc = CType(m_oLocatorDef.LocatorMethod, Galtarix.Cascade.TableLoc.CscTableLocator)
        VerifyTableModel(cscProject)
        Me.Text = LocatorExt.PropertyDlgCaption(m_oLocatorDef.LocatorMethod.DisplayName, m_oLocatorDef.Name)

        Me.Icon = Icon.FromHandle(m_oLocatorDef.LocatorMethod.DisplayIcon(True))

        ' Restores the size stored under REG_LOCNAME; FormClosing writes it back.
        LocatorDialogHelper.ApplySizeFromRegistry(String.Concat(REG_ROOT, "\\", REG_SEC_SETTINGS), REG_LOCNAME, Me)

        ' Set up the viewer control
        m_oProj = cscProject
        m_oViewer = documentViewer
        m_oClass = cscClass

        ' When documentViewer is Nothing this is Nothing too, and the window handover below is
        ' skipped.
        m_ViewerProps = CType(m_oViewer, IDocumentViewerProperties)

        TestButtons.Init(Me.m_oLocatorDef.Name)

        ' Outside training this is the project's sample document for the class. A protected sample
        ' turns testing off.
        Dim document As Galtarix.Cascade.XDoc.CscXDocument = GetDocument()
        If document IsNot Nothing AndAlso document.IsProtected Then
            EnableTestResults(False)
        Else
            EnableTestResults(Me.m_oViewer IsNot Nothing)
        End If

        m_TableViewer = New frmTableView()
        pApplicationWindow.AddOwnedForm(m_TableViewer)

        AddHandler m_TableViewer.ShowHelp, AddressOf OnShowHelp

        m_TableViewer.Init(CType(Me.m_oLocatorDef.LocatorMethod, CscTableLocator), m_oProj)

        ' If the main viewer window is showing, the table viewer is shown instead and the main
        ' viewer is hidden. The closing handlers reverse this.
        If m_ViewerProps IsNot Nothing AndAlso m_ViewerProps.GetWindowVisible Then
            m_TableViewer.Show()
            m_ViewerProps.SetWindowVisible(False)
        End If

        ' A new form is hidden, so this branch runs only after the Show above, when m_ViewerProps
        ' is known to be non-null.
        If m_TableViewer.Visible Then
            m_TableViewer.Left = m_ViewerProps.GetWindowLeft()
            m_TableViewer.Top = m_ViewerProps.GetWindowTop()
            m_TableViewer.Width = m_ViewerProps.GetWindowWidth()
            m_TableViewer.Height = m_ViewerProps.GetWindowHeight()
        End If
        m_TableViewer.dlgLocTable = Me
        m_TableViewer.DesignTable = m_oTableLoc.TableDefSettings.DesignTable
        pApplicationWindow.SetViewerControl(m_TableViewer)

        ' Get locator info of input locators (as of now, input locators can only be simple fields (no subfields))
        Dim locList As List(Of String) = New List(Of String)
        ' Entries that have a subfield name are skipped, so locList holds plain field locator
        ' names only.
        Dim infos As CscLocatorFieldInfos = m_oClass.Locators.GetSimpleFieldInfosForLocator(m_oLocatorDef.Index)
        Dim i As Integer = 0
        While i < infos.Count
            Dim inf As CscLocatorFieldInfo = infos(i)
            If String.IsNullOrEmpty(inf.SubFieldName) Then
                locList.Add(inf.LocatorFieldName)
            End If
            i = i + 1
        End While

        With CtlSettings1
            .Project = m_oProj
            .CscClass = m_oClass
            .TableViewer = m_TableViewer
            .XDoc = m_oXDoc
            .Init(m_oLocatorDef, locList)
        End With

        With CtlAdvanced1
            .Project = m_oProj
            .CscClass = m_oClass
            .Init(m_oLocatorDef, locList)
        End With

        ' Table Cells tab
        CtlCells1.SetProject(m_oProj)
        CtlCells1.SetClass(m_oClass)
        CtlCells1.SetImage(GetMasterTableImage(m_oTableLoc.TableDefSettings.DesignTable.MasterItem))
        ' The cells tab gets a model only when the name is set and exists in the project;
        ' otherwise it gets Nothing.
        If m_oTableLoc.TableDefSettings.TableModelName.Length = 0 OrElse m_oProj.TableModels.ItemExists(m_oTableLoc.TableDefSettings.TableModelName) = False Then
            CtlCells1.Init(m_oTableLoc.TableDefSettings.DesignTable.MasterItem, Nothing)
        Else
            CtlCells1.Init(m_oTableLoc.TableDefSettings.DesignTable.MasterItem, m_oProj.TableModels.ItemByName(m_oTableLoc.TableDefSettings.TableModelName))
        End If

        ' Cells can be edited only in automatic mode with a table model chosen.
        tabLocTable.Tabs(TAB_CELLS).Enabled = m_oTableLoc.TableDefSettings.Mode = Galtarix.Cascade.TableLoc.CscTableMode.eAutomatic And m_oTableLoc.TableDefSettings.TableModelName <> ""

        ' Master Item tab
        CtlMasterItem1.SetProject(m_oProj)
        CtlMasterItem1.SetClass(m_oClass)
        CtlMasterItem1.SetImage(GetMasterTableImage(m_oTableLoc.TableDefSettings.DesignTable.MasterItem))
        CtlMasterItem1.SetTableLocIndex(m_oLocatorDef.Index)
        CtlMasterItem1.Init(m_oTableLoc, m_oTableLoc.TableDefSettings.DesignTable.MasterItem)
        CtlMasterItem1.SetTrainingMode(False)

        ' Set up the knowledge base
        RemoveHandler CtlKnowledgeBase1.ShowHelp, AddressOf OnShowHelp
        AddHandler CtlKnowledgeBase1.ShowHelp, AddressOf OnShowHelp
        CtlKnowledgeBase1.Init(m_oProj, m_oClass, m_oLocatorDef, extTrainingSet)

        ' Cleared before Show, so later table model changes in the settings tab take effect.
        m_bDuringLoad = False

        ' show dialog
        Show()
        DoHighlight()

    End Sub

    Private Sub OnShowHelp(ByVal topicId As Integer)
        RaiseEvent ShowHelp(topicId)
    End Sub

    ''' <summary>
    ''' The training entry point. It uses the caller's document, master item and viewer, shows only
    ''' the master item, cells and results tabs, and puts the master item tab into training mode.
    ''' DlgX, DlgY and oParent are not read here.
    ''' </summary>
    Public Sub StartTraining(ByVal oTableModel As CscTableModel, ByVal cscClass As Galtarix.Cascade.Project.CscClass, ByVal oXDoc As Galtarix.Cascade.XDoc.CscXDocument, ByVal oProj As CscProject, ByVal oMasterItem As CscXDocTableLineItemTemplate, ByVal oLocDef As CscLocatorDef, ByVal DlgX As Integer, ByVal DlgY As Integer, ByVal oParent As System.Windows.Forms.Form, ByVal oDocViewer As Galtarix.Shared.IDocViewer)

        m_bDuringLoad = True
        m_oMasterItem = oMasterItem

        m_oClass = cscClass
        m_oProj = oProj

        m_bTraining = True

        Dim bSucceeded As Boolean = True
        m_oLocatorDef = oLocDef
        ' Find the first table locator for training
        Dim tableLocInfo As List(Of LocatorNameInfo) = m_oClass.GetTrainableLocatorNameInfos(New LocatorNameInfo(oLocDef.Name, String.Empty), True)
        If tableLocInfo.Count = 0 Then
            Return
        End If

        ' The first trainable locator found supplies the table settings, which may differ from
        ' oLocDef.
        m_oTableLoc = CType(m_oClass.Locators.ItemByName(tableLocInfo(0).Name).LocatorMethod(), Galtarix.Cascade.TableLoc.CscTableLocator)
        VerifyTableModel(m_oProj)
        Me.Text = dlgLocTable_lng.TrainingCaption
        Me.Icon = Icon.FromHandle(oLocDef.LocatorMethod.DisplayIcon(True))

        Me.m_oDocViewer = oDocViewer
        SetXDoc(oXDoc, True)

        ' Settings, advanced and knowledge base tabs are hidden in training, and the cells tab
        ' opens first.
        tabLocTable.Tabs(TAB_SETTINGS).Visible = False
        tabLocTable.Tabs(TAB_ADVANCED).Visible = False
        tabLocTable.Tabs(TAB_KBASE).Visible = False

        tabLocTable.Tabs(TAB_CELLS).Selected = True

        ' Table Cells tab
        CtlCells1.SetProject(oProj)
        CtlCells1.SetClass(Nothing)
        CtlCells1.SetImage(GetMasterTableImage(oMasterItem))
        CtlCells1.SetTableModel(oTableModel)
        ' A saved model name that exists in the project wins; otherwise the model passed in is
        ' used.
        If m_oTableLoc.TableDefSettings.TableModelName.Length = 0 OrElse m_oProj.TableModels.ItemExists(m_oTableLoc.TableDefSettings.TableModelName) = False Then
            CtlCells1.Init(oMasterItem, oTableModel)
        Else
            CtlCells1.Init(oMasterItem, m_oProj.TableModels.ItemByName(m_oTableLoc.TableDefSettings.TableModelName))
        End If

        ' Master Item tab
        CtlMasterItem1.SetProject(oProj)
        CtlMasterItem1.SetClass(m_oClass)
        CtlMasterItem1.SetImage(GetMasterTableImage(oMasterItem))
        CtlMasterItem1.SetTableLocIndex(m_oLocatorDef.Index)
        CtlMasterItem1.Init(m_oTableLoc, oMasterItem)
        CtlMasterItem1.SetTrainingMode(True)
        CtlMasterItem1.SetViewer(m_oDocViewer)

        m_bDuringLoad = False

        Show()
        DoHighlight()

    End Sub

    ''' <summary>
    ''' In training, the document from StartTraining. Otherwise, the project's sample document for
    ''' the class, asked for with index 0 and the "Table_" argument.
    ''' </summary>
    Private Function GetDocument() As Galtarix.Cascade.XDoc.CscXDocument
        If m_bTraining Then
            Return m_oXDoc
        Else
            Return m_oProj.GetSampleDoc2(m_oClass.Name, 0, "Table_")
        End If
    End Function

    ''' <summary>
    ''' Returns Nothing when there is no master item, when Width + Height is 0, when Page is
    ''' negative (as set by ZoneDeleted), or when there is no usable unprotected document. The new
    ''' image keeps the page's resolution. One sample per pixel at 1 bit gives bilevel, one sample
    ''' at more bits gives grayscale, and any other layout (such as 3 samples) gives 8-bit
    ''' palettized. The image is returned even if the copy throws.
    ''' </summary>
    Private Function GetMasterTableImage(ByVal oMI As CscXDocTableLineItemTemplate) As Galtarix.Cascade.Image.CscImage
        ' Find the image of the sample page and build an image with the extents of
        ' the master item
        If oMI Is Nothing Then Return Nothing
        If oMI.Width + oMI.Height = 0 Then Return Nothing
        If oMI.Page < 0 Then Return Nothing

        Dim oDoc As Galtarix.Cascade.XDoc.CscXDocument = GetDocument()
        If oDoc Is Nothing OrElse oDoc.IsProtected = True Then
            Return Nothing
        End If

        Dim CreateImage As Galtarix.Cascade.Image.CscImage = oDoc.CDoc.Pages.ItemByIndex(oMI.Page).GetImage()
        Dim NewImage As Galtarix.Cascade.Image.CscImage = New Galtarix.Cascade.Image.CscImageClass

        If CreateImage.SamplesPerPixel = 1 Then
            If CreateImage.BitsPerSample = 1 Then
                NewImage.CreateImage(Galtarix.Cascade.XDoc.CscImageColorFormat.eImageColorFormatBilevel, oMI.Width, oMI.Height, CreateImage.XResolution, CreateImage.YResolution)
            Else
                NewImage.CreateImage(Galtarix.Cascade.XDoc.CscImageColorFormat.eImageColorFormatGrayscale, oMI.Width, oMI.Height, CreateImage.XResolution, CreateImage.YResolution)
            End If
        Else
            NewImage.CreateImage(Galtarix.Cascade.XDoc.CscImageColorFormat.eImageColorFormat8bitPalletized, oMI.Width, oMI.Height, CreateImage.XResolution, CreateImage.YResolution)
        End If

        Try
            ' Copies the master item rectangle from the page into the new image at 0,0. For
            ' example, Left 100, Top 200, 300x50 becomes a 300x50 image.
            NewImage.CopyRectSafe(CreateImage, oMI.Left, oMI.Top, 0, 0, oMI.Width, oMI.Height, True)
        Catch err As Exception
            dlgErrorMessage.ShowErrorEx(err, "", "")
        End Try

        Return NewImage

    End Function

    ''' <summary>
    ''' A Nothing argument falls back to the design table's master item. Both tabs get a new image
    ''' from the new extent; the cells are cleared first. Modified is always raised.
    ''' </summary>
    Public Sub UpdateMasterItem(ByVal oMasterItem As CscXDocTableLineItemTemplate)
        If oMasterItem Is Nothing Then
            oMasterItem = m_oTableLoc.TableDefSettings.DesignTable.MasterItem
        End If

        ' Update the image on the master item tab
        CtlMasterItem1.SetImage(GetMasterTableImage(oMasterItem))

        ' Update the image on the cells tab
        CtlCells1.ClearAllCells()
        CtlCells1.SetImage(GetMasterTableImage(oMasterItem))

        RaiseEvent Modified()

    End Sub

    ''' <summary>
    ''' Highlights the current field only when a viewer, a document and a field for this locator in
    ''' the document all exist.
    ''' </summary>
    Private Sub DoHighlight()
        If m_oViewer Is Nothing OrElse m_oXDoc Is Nothing Then Return

        If m_oXDoc.Locators.Exists(m_oLocatorDef.Name) = False Then Return

        m_oViewer.HighlightMode = eHighlightMode.eHighlightCurrentField
        m_oViewer.CurrentLocatorIndex = m_oXDoc.Locators.ItemByName(m_oLocatorDef.Name).Index
        m_oViewer.DisplayXDocPage(-1, False)


    End Sub

    ''' <summary>
    ''' algorithm is 1 to 5 from the debug buttons or 0 from the Test button. Returning Nothing from
    ''' a Boolean function yields False, so a missing document counts as a failed test. The input
    ''' locators run first, so their fields exist before the order number highlights are built and
    ''' before Locate runs this locator.
    ''' </summary>
    Private Function Test(ByVal algorithm As Integer, ByVal eTestMode As ILocatorDialog.eTestExecutionMode) As Boolean

        If m_oXDoc Is Nothing Then
            Return Nothing
        End If

        Dim errMessage As String = String.Empty
        If Not m_oLocatorDef.LocatorMethod.ValidateDefinition(errMessage) Then
            ' There is something wrong with the locator's definition -> Inform the user and stop testing '
            MessageBox.Show(errMessage, Galtarix.Shared.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If

        Try
            Cursor = Cursors.WaitCursor
            CtlTable1.Clear()

            m_oLocatorDef.StateLogging = True

            Testing.ExecuteInputLocators(eTestMode, Me.m_oClass, Me.m_oLocatorDef, m_oXDoc, GetInputLocators)

            ' The highlight string is a fixed prefix followed by one
            ' "page;left;top;width;height;label" entry per alternative, separated by "|".
            ' Alternatives are read in order, and reading stops at the first one below the
            ' threshold. For example, with threshold 0.5 and confidences 0.9, 0.7, 0.4, 0.8, only
            ' the first two are used. If the field is missing, the earlier highlights are left
            ' alone.
            If m_oTableLoc.SearchOrderNumbers = True And m_oTableLoc.OrderNumberLocatorName Is Nothing = False AndAlso m_oTableLoc.OrderNumberLocatorName.Length > 0 Then
                If m_oXDoc.Locators.Exists(m_oTableLoc.OrderNumberLocatorName) Then
                    Dim Field As CscXDocField = m_oXDoc.Locators.ItemByName(m_oTableLoc.OrderNumberLocatorName)
                    Dim sArgs As String = "251:195:46:"
                    For i As Integer = 0 To Field.Alternatives.Count - 1
                        Dim Alt As CscXDocFieldAlternative = Field.Alternatives.ItemByIndex(i)
                        If Alt.Confidence < m_oTableLoc.OrderNumberThreshold Then
                            Exit For
                        Else
                            If i > 0 Then sArgs += "|"
                            sArgs += Alt.PageIndex.ToString & ";"
                            sArgs += Alt.Left.ToString & ";"
                            sArgs += Alt.Top.ToString & ";"
                            sArgs += Alt.Width.ToString & ";"
                            sArgs += Alt.Height.ToString & ";"
                            sArgs += dlgLocTable_lng.Ordernumber
                        End If
                    Next
                    m_TableViewer.HighlightSpecialRects(sArgs)
                End If
            Else
                ' When order number search is off, highlights are cleared with an empty string.
                m_TableViewer.HighlightSpecialRects("")
            End If

            ' The chosen algorithm is stored on the locator before Locate and stays there
            ' afterwards.
            m_oTableLoc.Algorithm = algorithm
            m_oClass.Locate(m_oXDoc, m_oLocatorDef.Index)

            ' Only the first alternative's table and debug info are shown; with no alternatives,
            ' the debug text is emptied and CtlTable1 stays cleared.
            If m_oXDoc.Locators.ItemByName(m_oLocatorDef.Name).Alternatives.Count > 0 Then
                RichTextBox1.Text = CType(m_oXDoc.Locators.ItemByName(m_oLocatorDef.Name).Alternatives.ItemByIndex(0), CscXDocFieldAlternative).Table.DebugInfo
                CtlTable1.SetShowExtractionInfo(True)
                CtlTable1.SetTableDefSettingsAutomatic(m_oTableLoc.TableDefSettings.Mode <> CscTableMode.eManual)
                CtlTable1.SetTableModelName(m_oTableLoc.TableDefSettings.TableModelName)
                CtlTable1.Display(CType(m_TableViewer, Galtarix.Locator.IDocumentViewer), m_oXDoc.Locators.ItemByName(m_oLocatorDef.Name), m_oProj)
            Else
                RichTextBox1.Text = ""
            End If
        Catch e As Exception
            Cursor = Cursors.Default
            dlgErrorMessage.ShowErrorEx(e, Me, Galtarix.Shared.AppTitle, "")
            Return False
        Finally
            Cursor = Cursors.Default
        End Try

        Return True
    End Function

    ''' <summary>
    ''' In semi-automatic mode, the amounts and LIM locators are included. The order number locator
    ''' is included when order number search is on, and each search item's locator is always
    ''' considered. A name that CheckLocatorName returns empty is skipped; duplicates are kept.
    ''' </summary>
    Private Function GetInputLocators() As List(Of String)
        ' Get locator info of input locators (as of now, input locators can only be simple fields (no subfields))
        Dim locList As List(Of String) = New List(Of String)
        Dim inputLocatorName As String
        'input locators for amounts locator
        If m_oTableLoc.TableDefSettings.Mode = CscTableMode.eSemiAutomatic Then
            inputLocatorName = Testing.CheckLocatorName(Testing.GetLocatorName(m_oTableLoc.AmountsLocatorName), m_oXDoc)
            If Not String.IsNullOrEmpty(inputLocatorName) Then
                locList.Add(inputLocatorName)
            End If
            inputLocatorName = Testing.CheckLocatorName(Testing.GetLocatorName(m_oTableLoc.LimLocatorName), m_oXDoc)
            If Not String.IsNullOrEmpty(inputLocatorName) Then
                locList.Add(inputLocatorName)
            End If
        End If
        If m_oTableLoc.SearchOrderNumbers Then
            inputLocatorName = Testing.CheckLocatorName(Testing.GetLocatorName(m_oTableLoc.OrderNumberLocatorName), m_oXDoc)
            If Not String.IsNullOrEmpty(inputLocatorName) Then
                locList.Add(inputLocatorName)
            End If
        End If
        'input locators for search items
        For i As Integer = 0 To m_oTableLoc.SearchItems.Count - 1
            Dim item As CscSearchItem = m_oTableLoc.SearchItems.ItemByIndex(i)
            inputLocatorName = Testing.CheckLocatorName(Testing.GetLocatorName(item.LocatorName), m_oXDoc)
            If Not String.IsNullOrEmpty(inputLocatorName) Then
                locList.Add(inputLocatorName)
            End If
        Next
        Return locList
    End Function

    ''' <summary>
    ''' Runs TestLocate on the training master item and the table model named in the settings;
    ''' TestButtons_TestClicked makes sure that name is not empty. The viewer shows OCR during the
    ''' run and bounding boxes afterwards, but only on success. A missing document returns False.
    ''' </summary>
    Private Function TestTraining() As Boolean
        If m_oXDoc Is Nothing Then
            Return Nothing
        End If

        Try
            Cursor = Cursors.WaitCursor

            m_oDocViewer.DisplayMode = eDisplayMode.DM_OCR

            Dim oTable As CscXDocTable
            oTable = m_oTableLoc.TestLocate(m_oXDoc, m_oMasterItem, m_oProj.TableModels.ItemByName(m_oTableLoc.TableDefSettings.TableModelName))

            CtlTable1.SetShowExtractionInfo(False)
            CtlTable1.SetTableDefSettingsAutomatic(m_oTableLoc.TableDefSettings.Mode <> CscTableMode.eManual)
            CtlTable1.SetTableModelName(m_oTableLoc.TableDefSettings.TableModelName)
            CtlTable1.DisplayTraining(m_oDocViewer, m_oLocatorDef, oTable, m_oProj)

            m_oDocViewer.DisplayMode = eDisplayMode.DM_BOUNDING_BOXES
        Catch
            Cursor = Cursors.Default
            MsgBox(Err.Description, MsgBoxStyle.OkOnly, AppTitle)
            Return False
        Finally
            Cursor = Cursors.Default
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Saves the table viewer's geometry into the viewer properties and hands visibility back to
    ''' the main viewer. Outside training, it also removes the table viewer from the application
    ''' window.
    ''' </summary>
    Private Sub dlgLocTable_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Visible = False

        ' Hide the table viewer
        If m_ViewerProps IsNot Nothing Then
            m_ViewerProps.SetWindowLeft(m_TableViewer.Left)
            m_ViewerProps.SetWindowTop(m_TableViewer.Top)
            m_ViewerProps.SetWindowWidth(m_TableViewer.Width)
            m_ViewerProps.SetWindowHeight(m_TableViewer.Height)

            If m_TableViewer.Visible Then
                m_TableViewer.Hide()
                m_ViewerProps.SetWindowVisible(True)
            End If
        End If

        If pApplicationWindow Is Nothing Then Return

        If m_bTraining = False Then
            pApplicationWindow.SetViewerControl(Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Lets the table viewer, which holds a reference to this dialog, report its edits through
    ''' Modified.
    ''' </summary>
    Public Sub ModifiedFromViewer()
        RaiseEvent Modified()
    End Sub

    Private Sub dlgLocTable_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        RaiseEvent DialogGotFocus()
    End Sub

    ''' <summary>
    ''' Tabs are renamed by index, except the knowledge base tab, which is found by key.
    ''' </summary>
    Private Sub InitLocalization()
        tabLocTable.Tabs.Item(TAB_SETTINGS).Text = dlgLocTable_lng.TAB_Settings
        tabLocTable.Tabs.Item(TAB_MASTERITEM).Text = dlgLocTable_lng.TAB_MasterItem
        tabLocTable.Tabs.Item(TAB_CELLS).Text = dlgLocTable_lng.TAB_Cells
        tabLocTable.Tabs.Item(TAB_ADVANCED).Text = dlgLocTable_lng.TAB_Advanced
        tabLocTable.Tabs.Item(TAB_TESTRESULTS).Text = dlgLocTable_lng.TAB_Test
        tabLocTable.Tabs.Item("KnowledgeBase").Text = dlgLocTable_lng.TabKnowledgeBase
    End Sub

    ''' <summary>
    ''' Debug mode is turned off before the size is saved, so the stored height excludes the debug
    ''' panel. It then repeats the viewer handover, detaches the help handler and drops the
    ''' document, project and viewer references.
    ''' </summary>
    Private Sub dlgLocTable_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Visible = False

        If m_bDebug Then SwitchDebugMode()

        LocatorDialogHelper.SaveSizeToRegistry(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_LOCNAME, Me)

        ' Hide the table viewer
        If m_ViewerProps IsNot Nothing Then
            m_ViewerProps.SetWindowLeft(m_TableViewer.Left)
            m_ViewerProps.SetWindowTop(m_TableViewer.Top)
            m_ViewerProps.SetWindowWidth(m_TableViewer.Width)
            m_ViewerProps.SetWindowHeight(m_TableViewer.Height)

            RemoveHandler m_TableViewer.ShowHelp, AddressOf OnShowHelp
            If m_TableViewer.Visible Then
                m_TableViewer.Hide()
                m_ViewerProps.SetWindowVisible(True)
            End If

        End If

        If pApplicationWindow IsNot Nothing And m_bTraining = False Then
            pApplicationWindow.SetViewerControl(Nothing)
        End If

        m_oXDoc = Nothing
        m_oProj = Nothing
        m_oDocViewer = Nothing

    End Sub

    ''' <summary>
    ''' The table viewer was created by Start, so it is disposed here once the dialog is closed.
    ''' </summary>
    Private Sub dlgLocTable_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If m_TableViewer IsNot Nothing Then
            m_TableViewer.Dispose()
            m_TableViewer = Nothing
        End If
    End Sub

    Private Sub dlgLocTable_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

    ''' <summary>
    ''' PanelColors gets the same parent as PanelDebug, so SwitchDebugMode can place them side by
    ''' side; the five algorithm buttons are made visible.
    ''' </summary>
    Private Sub dlgLocTable_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        PanelColors.Parent = PanelDebug.Parent
        btn1.Visible = True
        btn2.Visible = True
        btn3.Visible = True
        btn4.Visible = True
        btn5.Visible = True
        InitLocalization()
    End Sub

    Private Sub CtlSettings1_ResetTestButtons() Handles CtlSettings1.ResetTestButtons
        TestButtons.SetTestExecutionMode(ILocatorDialog.eTestExecutionMode.eTEM_TestLayout)
    End Sub

    ''' <summary>
    ''' Manual mode turns off cells and master item and turns on the knowledge base. Automatic mode
    ''' does the reverse, with cells also needing a model name. Other modes, such as semi-automatic,
    ''' leave the tab states as they are. The test mode always goes back to layout.
    ''' </summary>
    Private Sub CtlSettings1_MethodChanged() Handles CtlSettings1.MethodChanged

        Select Case m_oTableLoc.TableDefSettings.Mode
            Case CscTableMode.eManual
                tabLocTable.Tabs(TAB_CELLS).Enabled = False
                tabLocTable.Tabs(TAB_MASTERITEM).Enabled = False
                tabLocTable.Tabs(TAB_KBASE).Enabled = True
            Case CscTableMode.eAutomatic
                tabLocTable.Tabs(TAB_CELLS).Enabled = m_oTableLoc.TableDefSettings.TableModelName <> ""
                tabLocTable.Tabs(TAB_MASTERITEM).Enabled = True
                tabLocTable.Tabs(TAB_KBASE).Enabled = False
        End Select
        TestButtons.SetTestExecutionMode(ILocatorDialog.eTestExecutionMode.eTEM_TestLayout)
    End Sub

    ''' <summary>
    ''' Ignored during load. An empty name turns off cells and testing. Otherwise the master item
    ''' tab follows the mode, testing is turned on again (EnableTestResults still checks the name),
    ''' and the model is looked up.
    ''' </summary>
    Private Sub CtlSettings1_TableModelChanged() Handles CtlSettings1.TableModelChanged
        If m_bDuringLoad Then Exit Sub

        Dim model As CscTableModel = Nothing

        If m_oTableLoc.TableDefSettings.TableModelName.Length = 0 Then
            tabLocTable.Tabs(TAB_CELLS).Enabled = False
            EnableTestResults(False)
        Else
            Select Case m_oTableLoc.TableDefSettings.Mode
                Case CscTableMode.eAutomatic
                    tabLocTable.Tabs(TAB_MASTERITEM).Enabled = True
                Case Else
                    tabLocTable.Tabs(TAB_MASTERITEM).Enabled = False
            End Select

            EnableTestResults(True)

            model = m_oProj.TableModels.ItemByName(m_oTableLoc.TableDefSettings.TableModelName)
        End If

        ' Cells need both automatic mode and a model; the tab state set above is replaced here.
        tabLocTable.Tabs(TAB_CELLS).Enabled = m_oTableLoc.TableDefSettings.Mode = CscTableMode.eAutomatic And model IsNot Nothing

        ' The cells tab gets Nothing when the name was cleared.
        CtlCells1.SetTableModel(model)
    End Sub

    ''' <summary>
    ''' Only a deselection matters: the master item and cells tabs are cleared and Modified is
    ''' raised.
    ''' </summary>
    Private Sub m_TableViewer_ItemSelected(bSelected As Boolean) Handles m_TableViewer.ItemSelected
        ' Something selected in the table viewer
        If bSelected = False Then
            CtlMasterItem1.Clear()
            CtlCells1.Clear()
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub CtlSettings1_SampleFileDeleted() Handles CtlSettings1.SampleFileDeleted
        CtlMasterItem1.Clear()
        CtlCells1.Clear()
    End Sub

    ''' <summary>
    ''' Used for F1 and the help button; a tab index outside the six constants raises nothing.
    ''' </summary>
    Private Sub InternalShowHelp()
        Select Case tabLocTable.SelectedTab.Index
            Case TAB_SETTINGS
                RaiseEvent ShowHelp(lCONTEXTID_SETTINGS)
            Case TAB_MASTERITEM
                RaiseEvent ShowHelp(lCONTEXTID_MASTERITEM)
            Case TAB_CELLS
                RaiseEvent ShowHelp(lCONTEXTID_CELLS)
            Case TAB_ADVANCED
                RaiseEvent ShowHelp(lCONTEXTID_ADVANCED)
            Case TAB_TESTRESULTS
                RaiseEvent ShowHelp(lCONTEXTID_TESTTABLE)
            Case TAB_KBASE
                RaiseEvent ShowHelp(lCONTEXTID_KBASE)
        End Select

    End Sub

    Private Sub CtlCells1_Modified() Handles CtlCells1.Modified
        RaiseEvent Modified()
    End Sub

    Private Sub CtlMasterItem1_Modified() Handles CtlMasterItem1.Modified
        RaiseEvent Modified()
    End Sub

    Private Sub CtlSettings1_Modified() Handles CtlSettings1.Modified
        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' Does nothing in training. Turning debug on adds 190 to the height and minimum height. It
    ''' also unanchors the tabs at the bottom and fills the new space with PanelDebug, with
    ''' PanelColors to its right after a 4-pixel gap. For example, tabs 600 wide and PanelColors 120
    ''' wide give a PanelDebug 476 wide, with PanelColors at Left + 480. Turning it off removes the
    ''' same height, since PanelDebug.Height was set to 190.
    ''' </summary>
    Private Sub SwitchDebugMode()

        If m_bTraining Then Return

        If m_bDebug Then
            m_bDebug = False
            CtlTable1.SetDebug(False)
            Dim tmpSize As System.Drawing.Size = MinimumSize
            tmpSize.Height -= 190
            MinimumSize = tmpSize
            Height -= PanelDebug.Height
            tabLocTable.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Bottom Or AnchorStyles.Right
            PanelDebug.Visible = False

        Else
            m_bDebug = True
            CtlTable1.SetDebug(True)
            tabLocTable.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            Height += 190
            Dim tmpSize As System.Drawing.Size = MinimumSize
            tmpSize.Height += 190
            MinimumSize = tmpSize
            PanelDebug.Width = tabLocTable.Width - PanelColors.Width - 4
            PanelDebug.Left = tabLocTable.Left
            PanelDebug.Height = 190
            PanelDebug.Top = tabLocTable.Top + tabLocTable.Height
            PanelDebug.Visible = True
            PanelColors.Height = 190
            PanelColors.Left = PanelDebug.Left + PanelDebug.Width + 4
            PanelColors.Top = PanelDebug.Top
            PanelColors.Visible = True
        End If
        ' The table viewer redraws page 0 after either change.
        m_TableViewer.DisplayXDocPage(0, False)
    End Sub

    Private Sub UltraToolbarsManager1_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick
        Select Case e.Tool.Key

            Case "Debug"
                SwitchDebugMode()

        End Select
    End Sub

    ''' <summary>
    ''' Each debug button runs Test with its own algorithm number (btn1 to btn5 give 1 to 5) and the
    ''' current test mode, and opens the results tab on success.
    ''' </summary>
    Private Sub btn1_Click(sender As Object, e As System.EventArgs) Handles btn1.Click
        If Test(1, TestButtons.GetTestExecutionMode()) Then
            tabLocTable.SelectedTab = tabLocTable.Tabs.Item("Test Results")
        End If
    End Sub

    Private Sub btn2_Click(sender As Object, e As System.EventArgs) Handles btn2.Click
        If Test(2, TestButtons.GetTestExecutionMode()) Then
            tabLocTable.SelectedTab = tabLocTable.Tabs.Item("Test Results")
        End If
    End Sub

    Private Sub btn3_Click(sender As Object, e As System.EventArgs) Handles btn3.Click
        If Test(3, TestButtons.GetTestExecutionMode()) Then
            tabLocTable.SelectedTab = tabLocTable.Tabs.Item("Test Results")
        End If
    End Sub

    Private Sub btn4_Click(sender As Object, e As System.EventArgs) Handles btn4.Click
        If Test(4, TestButtons.GetTestExecutionMode()) Then
            tabLocTable.SelectedTab = tabLocTable.Tabs.Item("Test Results")
        End If
    End Sub

    Private Sub btn5_Click(sender As Object, e As System.EventArgs) Handles btn5.Click
        If Test(5, TestButtons.GetTestExecutionMode()) Then
            tabLocTable.SelectedTab = tabLocTable.Tabs.Item("Test Results")
        End If
    End Sub

    Private Sub CtlAdvanced1_Modified() Handles CtlAdvanced1.Modified
        RaiseEvent Modified()
    End Sub

    Private Sub CtlKnowledgeBase1_Modified() Handles CtlKnowledgeBase1.Modified
        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' Only in training: the master item and cells tabs show the master item zone, and other tabs
    ''' show bounding boxes.
    ''' </summary>
    Private Sub tabLocTable_SelectedTabChanged(sender As Object, e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tabLocTable.SelectedTabChanged
        If m_oDocViewer Is Nothing Then Return

        If e.Tab.Index = TAB_MASTERITEM Or e.Tab.Index = TAB_CELLS Then
            m_oDocViewer.DisplayMode = eDisplayMode.DM_MASTERITEM
        Else
            m_oDocViewer.DisplayMode = eDisplayMode.DM_BOUNDING_BOXES
        End If
    End Sub


    ''' <summary>
    ''' Resize, move and add all store the new rectangle and the viewer's current page in the master
    ''' item, then rebuild both tab images.
    ''' </summary>
    Private Sub m_oDocViewer_ZoneResized(ByVal l As Integer, ByVal t As Integer, ByVal w As Integer, ByVal h As Integer) Handles m_oDocViewer.ZoneResized
        m_oMasterItem.Left = l
        m_oMasterItem.Top = t
        m_oMasterItem.Width = w
        m_oMasterItem.Height = h
        m_oMasterItem.Page = m_oDocViewer.GetCurrentPage()
        UpdateMasterItem(m_oMasterItem)

    End Sub

    Private Sub m_oDocViewer_ZoneMoved(ByVal l As Integer, ByVal t As Integer, ByVal w As Integer, ByVal h As Integer) Handles m_oDocViewer.ZoneMoved
        m_oMasterItem.Left = l
        m_oMasterItem.Top = t
        m_oMasterItem.Width = w
        m_oMasterItem.Height = h
        m_oMasterItem.Page = m_oDocViewer.GetCurrentPage()
        UpdateMasterItem(m_oMasterItem)
    End Sub

    ''' <summary>
    ''' A page of -1 makes GetMasterTableImage return Nothing, so both tabs lose their image.
    ''' </summary>
    Private Sub m_oDocViewer_ZoneDeleted() Handles m_oDocViewer.ZoneDeleted
        m_oMasterItem.Page = -1
        UpdateMasterItem(m_oMasterItem)
    End Sub

    Private Sub m_oDocViewer_ZoneAdded(ByVal l As Integer, ByVal t As Integer, ByVal w As Integer, ByVal h As Integer) Handles m_oDocViewer.ZoneAdded
        m_oMasterItem.Left = l
        m_oMasterItem.Top = t
        m_oMasterItem.Width = w
        m_oMasterItem.Height = h
        m_oMasterItem.Page = m_oDocViewer.GetCurrentPage()
        UpdateMasterItem(m_oMasterItem)
    End Sub

    Private Sub TestButtons_HelpClicked() Handles TestButtons.HelpClicked
        InternalShowHelp()
    End Sub

    Private Sub TestButtons_CloseClicked() Handles TestButtons.CloseClicked
        Close()
    End Sub

    ''' <summary>
    ''' Testing needs a table model name and a definition that IsLimLocHappy accepts. In training it
    ''' runs TestTraining; otherwise it runs Test with algorithm 0 and the mode given by the
    ''' buttons.
    ''' </summary>
    Private Sub TestButtons_TestClicked(ByVal eMode As ILocatorDialog.eTestExecutionMode) Handles TestButtons.TestClicked

        If m_oTableLoc.TableDefSettings.TableModelName = "" Then
            MsgBox(dlgLocTable_lng.NoTableModel, MsgBoxStyle.OkOnly, AppTitle)
            Return
        End If

        Dim errMessage As String = String.Empty
        If Not CtlSettings1.IsLimLocHappy(errMessage) Then
            ' There is something wrong with the table locator's definition -> Inform the user and stop testing '
            MsgBox(errMessage, MsgBoxStyle.OkOnly, AppTitle)
            Return
        End If

        Dim bSuccess As Boolean
        If m_bTraining Then
            bSuccess = TestTraining()
        Else
            bSuccess = Test(0, eMode)
        End If

        If bSuccess Then
            tabLocTable.SelectedTab = tabLocTable.Tabs.Item("Test Results")
        End If

    End Sub


End Class
