' Provides the modal dialog in which one document's extraction fields are checked, edited,
' validated and either saved or added to a training set. StartEditDocument is the entry point: it
' restores window layout from the registry, fits the menu to the edit mode, builds the editor
' control and loads the document through PrepareDocument. It then blocks in ShowDialog, and
' afterwards stores the layout, releases its references and returns an EditResult. Save, delete,
' navigation and add-to-training actions raise events, and the host answers through ByRef
' arguments with flags, a cancel request or the next document to show. AskForSave decides whether
' the current document may be left, whether by navigation or by closing.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Database
Imports Galtarix.Shared
Imports DorvolinTran = Galtarix.Transformation

Partial Public Class dlgEditDocument
    Inherits System.Windows.Forms.Form
    Implements ITrainingDialog

    ''' <summary>
    ''' Value returned by StartEditDocument. PrepareDocument resets it to Unchanged for every loaded
    ''' document. SaveDocument sets Modified, DeleteDocument sets Deleted before the host answers,
    ''' and AskForSave sets Canceled when a training edit is abandoned.
    ''' </summary>
    Public Enum EditResult
        Unchanged
        Modified
        Deleted
        DocTrained
        Canceled
    End Enum

    ''' <summary>
    ''' AddExtractionTraining shows AddToTrainingFolder instead of Delete and SaveAndExit, and
    ''' write-protects non-trainable fields. In that mode AskForSave asks whether to abandon the
    ''' training document rather than whether to save. Modify is the reverse. The mode is also
    ''' passed to the host's navigation and delete events.
    ''' </summary>
    Public Enum EditMode
        AddExtractionTraining
        Modify
    End Enum

    ' Windows message definitions
    Private Const WM_MOUSEFIRST As UInteger = 512UI
    ''' <summary>
    ''' Bounds of the Win32 mouse message range that FlushMouseMessages passes to PeekMessage.
    ''' PM_REMOVE makes each successful peek take the message out of the queue.
    ''' </summary>
    Private Const WM_MOUSELAST As UInteger = 525UI
    Private Const PM_REMOVE As Integer = 1

    ''' <summary>
    ''' Help context id raised through OnShowHelp, both from the Contents menu item and from F1.
    ''' </summary>
    Private Const CONTEXTID As Integer = 2014

    ''' <summary>
    ''' Table locator training dialog owned by this form. It is created in ShowLocatorDialog and
    ''' declared WithEvents so its FormClosed and Modified events are handled here. It is disposed
    ''' and set to Nothing either when it closes or when this form closes, whichever comes first.
    ''' </summary>
    Private WithEvents _dlgLocTable As Galtarix.Locator.Table.dlgLocTable
    ''' <summary>
    ''' Supplied from outside through SetIViewerControl. Its next and previous buttons navigate with
    ''' allowCancel False, and it is cleared after the dialog returns.
    ''' </summary>
    Private WithEvents _viewerControl As Galtarix.Locator.IViewerControl
    ''' <summary>
    ''' Current document, assigned only in PrepareDocument. It is set to Nothing while switching
    ''' documents, after a delete or add, and when StartEditDocument finishes.
    ''' </summary>
    Private _document As Transformation.Interfaces.IDocument
    Private _documentSource As DocumentSource
    Private _cscProject As CscProject
    ''' <summary>
    ''' Passed unchanged to both validation calls in ValidateDocument.
    ''' </summary>
    Private _locatorNameInfoToFieldNameMapping As IDictionary(Of LocatorNameInfo, String)
    Private _editResult As EditResult
    Private _documentType As DocumentType
    Private _editMode As EditMode
    Private _cscClass As CscClass
    ''' <summary>
    ''' Display mode saved by OnLocDialogOpened and restored by OnLocDialogClosed.
    ''' </summary>
    Private _displayMode As [Shared].eDisplayMode
    ''' <summary>
    ''' Controls when the editor control is rebuilt. It is initialized once per form instance, on
    ''' the first StartEditDocument. Setting _mustRefresh forces one more rebuild on the next call,
    ''' and that call clears the flag again.
    ''' </summary>
    Private _fieldGroupsInitialized As Boolean = False
    Private _mustRefresh As Boolean = False
    ''' <summary>
    ''' Key under which a DEDTST document keeps a previous validation message in its KeyValuePairs.
    ''' PrepareDocument reads it back.
    ''' </summary>
    Private _documentKeyValidationMessage As String

    ''' <summary>
    ''' Win32 PeekMessage. It returns True while a message within the filter range was found, so a
    ''' loop over it ends once none remain.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="PeekMessage", CharSet:=CharSet.Auto, SetLastError:=True)>
    Private Shared Function PeekMessage(ByRef lpMsg As NativeMessage, ByVal hWnd As IntPtr, ByVal wMsgFilterMin As UInteger, ByVal wMsgFilterMax As UInteger, ByVal flags As UInteger) As Boolean
    End Function

    ''' <summary>
    ''' Captions are localized after InitializeComponent, because the menu tools must already exist
    ''' before their captions can be set.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        LocalizeControls()
        LocalizeMenus()
    End Sub

    Private Sub LocalizeControls()
        'Set text in menu and title bar from language settings
        Me.Text = dlgEditDocument_lng.DialogCaption
    End Sub

    ''' <summary>
    ''' The tool keys used here are the same keys that utmEdit_ToolClick dispatches on. Renaming a
    ''' tool in the designer means changing both places.
    ''' </summary>
    Private Sub LocalizeMenus()
        With utmEdit
            .Tools("File").SharedProps.Caption = dlgEditDocument_lng.MenuFile
            .Tools("Delete").SharedProps.Caption = dlgEditDocument_lng.MenuDelete
            .Tools("SaveAndExit").SharedProps.Caption = dlgEditDocument_lng.MenuSave
            .Tools("Close").SharedProps.Caption = dlgEditDocument_lng.MenuClose

            .Tools("Edit").SharedProps.Caption = dlgEditDocument_lng.MenuEdit
            .Tools("Clear current field").SharedProps.Caption = dlgEditDocument_lng.MenuClearCurrentField
            .Tools("Clear all fields").SharedProps.Caption = dlgEditDocument_lng.MenuClearAllFields

            .Tools("View").SharedProps.Caption = dlgEditDocument_lng.MenuView
            .Tools("Next Page").SharedProps.Caption = dlgEditDocument_lng.MenuNextPage
            .Tools("Previous Page").SharedProps.Caption = dlgEditDocument_lng.MenuPreviousPage
            .Tools("Zoom In").SharedProps.Caption = dlgEditDocument_lng.MenuZoomIn
            .Tools("Zoom Out").SharedProps.Caption = dlgEditDocument_lng.MenuZoomOut
            .Tools("Best Fit").SharedProps.Caption = dlgEditDocument_lng.MenuBestFit
            .Tools("Zoom").SharedProps.Caption = dlgEditDocument_lng.MenuZoom
            .Tools("Next Field").SharedProps.Caption = dlgEditDocument_lng.MenuNextField
            .Tools("Previous Field").SharedProps.Caption = dlgEditDocument_lng.MenuPreviousField
            .Tools("No Highlighting").SharedProps.Caption = dlgEditDocument_lng.MenuNoHighlighting
            .Tools("Display Results").SharedProps.Caption = dlgEditDocument_lng.MenuDisplayResults

            .Tools("Help").SharedProps.Caption = dlgEditDocument_lng.MenuHelp

            .Tools("About").SharedProps.Caption = dlgEditDocument_lng.MenuAbout
            .Tools("Contents").SharedProps.Caption = dlgEditDocument_lng.MenuContents

            .Tools("First Page").SharedProps.Caption = dlgEditDocument_lng.MenuFirstPage
            .Tools("Last Page").SharedProps.Caption = dlgEditDocument_lng.MenuLastPage

            .Tools("AddToTrainingFolder").SharedProps.Caption = dlgEditDocument_lng.MenuAddToTrainingFolder
            .Tools("ValidateDocument").SharedProps.Caption = dlgEditDocument_lng.MenuValidateDocument
            .Tools("ExecuteOCR").SharedProps.Caption = dlgEditDocument_lng.MenuExecuteOCR

            .Tools("PreviousDocument").SharedProps.Caption = dlgEditDocument_lng.MenuPreviousDocument
            .Tools("NextDocument").SharedProps.Caption = dlgEditDocument_lng.MenuNextDocument


            .Tools("ShowKeywords").SharedProps.Caption = dlgEditDocument_lng.MenuShowKeywords
            .Tools("ResetKeywords").SharedProps.Caption = dlgEditDocument_lng.MenuResetKeywords
        End With

        DefineAcceleratorKeys(utmEdit, "SOFTWARE\Galtarix\Transformation\4.0\Languages")
    End Sub

    ''' <summary>
    ''' The host performs the real work for every event below. Arguments marked ByRef carry its
    ''' answer back, such as a cancel flag, navigation permissions or the next document to show.
    ''' </summary>
    Public Event OnAddToTrainingFolder(ByVal document As Transformation.Interfaces.IDocument, ByVal selectedClass As CscClass, ByVal docSource As DocumentSource, ByRef bCancel As Boolean)
    Public Event OnShowAbout()
    ''' <summary>
    ''' The host fills in whether previous and next remain possible and which document to show.
    ''' Returning Nothing or a protected document leaves the dialog with no document loaded.
    ''' </summary>
    Public Event OnPreviousDocument(<Out()> ByRef allowPrevious As Boolean, <Out()> ByRef allowNext As Boolean, <Out()> ByRef previousDocument As Transformation.Interfaces.IDocument, ByVal editMode As EditMode)
    Public Event OnNextDocument(<Out()> ByRef bAllowPrevious As Boolean, <Out()> ByRef allowNext As Boolean, <Out()> ByRef nextDocument As Transformation.Interfaces.IDocument, ByVal editMode As EditMode)
    ''' <summary>
    ''' The host sets cancel to keep the current document. Otherwise it returns the document to show
    ''' next, or Nothing, which closes the dialog.
    ''' </summary>
    Public Event OnDocumentDeleted(ByVal documentToDelete As Transformation.Interfaces.IDocument, <Out()> ByRef allowPrevious As Boolean, <Out()> ByRef allowNext As Boolean, ByRef newDocument As Transformation.Interfaces.IDocument, ByVal editMode As EditMode, <Out()> ByRef cancel As Boolean)
    Public Event OnShowHelp(ByVal helpContextId As Integer)
    Public Event OnSaveEditedDocument(ByVal selectedClass As CscClass, ByVal document As Transformation.Interfaces.IDocument)
    Public Event OnDisplayLocatorProperties(ByVal locatorName As String, ByVal cscClass As CscClass, ByVal cscDocNode As CscDocNode, ByVal docType As DocumentType)
    Public Event OnDisplayFieldProperties(ByVal cscFieldDef As CscFieldDef)

    'public
    Public Sub SetMustRefresh(ByVal newVal As Boolean)
        ' Makes the next StartEditDocument rebuild the editor control even though it was already
        ' initialized.
        _mustRefresh = newVal
    End Sub


    ''' <summary>
    ''' Opens the table locator training dialog for one table model, field and locator. It refuses
    ''' to start without OCR words and shows a message instead. The field's line-item template is
    ''' initialized before it is handed over. Display is switched to image mode, which
    ''' SetDisplayMode turns into a disabled toolbar. The dialog receives this form and the editor
    ''' control, and when it closes, m_ILocatorDlg_FormClosed switches to table labels.
    ''' </summary>
    Public Sub ShowLocatorDialog(tableModelName As String, fieldDefName As String, locatorName As String) Implements ITrainingDialog.ShowLocatorDialog
        _dlgLocTable = New Galtarix.Locator.Table.dlgLocTable

        ' Same test as XDocHasOcr. With no representation at all, or a single one without words,
        ' there is nothing for the table locator to train on.
        If _document.XDocument.Representations.Count = 0 OrElse
                (_document.XDocument.Representations.Count = 1 AndAlso
                 _document.XDocument.Words.Count = 0) Then
            MsgBox(dlgEditDocument_lng.NoOCRResult, MsgBoxStyle.Exclamation, MsgBoxTitle)
            Exit Sub
        End If

        ' Create table locator
        Dim lf As ICscExtractionMethodRegistry = New CscExtractionMethodRegistry()
        ' The table extraction method is created from the registry by the name "Tables".
        Dim locmeth As ICscExtractionMethod = lf.CreateExtractionMethod("Tables")

        Dim locdef As CscLocatorDef = New CscLocatorDef()
        locdef.AssignLocatorMethod(locmeth, Reflection.Missing.Value)

        ' The table model and the XDoc field are looked up by the names the caller passed in.
        Dim tableModel As CscTableModel = Me._cscProject.TableModels.ItemByName(tableModelName)
        Dim xDocField As CscXDocField = Me._document.XDocument.Fields.ItemByName(fieldDefName)
        ' The line-item template must be initialized before StartTraining receives it.
        If xDocField.Table.LineItemTemplate.Initialized = False Then 'PT 113227
            xDocField.InitLineItemTemplate()
        End If

        ' Create locator dialog
        Me.AddOwnedForm(_dlgLocTable)

        'Set Locator definition
        locdef = Me._cscClass.Locators.ItemByName(locatorName)

        ' Hightlight only the result
        Me.SetDisplayMode([Shared].eDisplayMode.eDMImage)

        ' Start training
        _dlgLocTable.StartTraining(tableModel,
                                   _cscClass,
                                   _document.XDocument,
                                   _cscProject,
                                   xDocField.Table.LineItemTemplate,
                                   locdef,
                                   0,
                                   0,
                                   Me,
                                   CtlDocEditor1)           ' 2 neue Argumente
    End Sub


    ''' <summary>
    ''' Runs when the locator dialog closes. It removes and disposes the dialog so a new one can be
    ''' created later. It then switches the editor to table labels and refreshes them, so the result
    ''' of the training just done becomes visible.
    ''' </summary>
    Private Sub m_ILocatorDlg_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles _dlgLocTable.FormClosed
        RemoveOwnedForm(_dlgLocTable)

        _dlgLocTable.Dispose()
        _dlgLocTable = Nothing

        GC.Collect()

        Me.SetDisplayMode([Shared].eDisplayMode.eDMTableLabels)
        CtlDocEditor1.RefreshTableLabels()
    End Sub

    Public Sub SetIViewerControl(ByVal oIViewerControl As Galtarix.Locator.IViewerControl)
        _viewerControl = oIViewerControl
    End Sub

    ''' <summary>
    ''' Stores the current display mode, turns highlighting off and disables the two highlight
    ''' tools. OnLocDialogClosed restores exactly what the most recent call saved, so the two calls
    ''' are meant to come in pairs.
    ''' </summary>
    Public Sub OnLocDialogOpened()
        ' Save current display mode and reset it on locator dialog open
        _displayMode = CtlDocEditor1.DisplayMode
        CtlDocEditor1.DisplayMode = [Shared].eDisplayMode.eDMNone

        utmEdit.Tools("No Highlighting").SharedProps.Enabled = False
        utmEdit.Tools("Display Results").SharedProps.Enabled = False
    End Sub

    ''' <summary>
    ''' Restores the display mode saved by OnLocDialogOpened and enables the highlight tools again.
    ''' </summary>
    Public Sub OnLocDialogClosed()
        ' Reset display mode
        CtlDocEditor1.DisplayMode = _displayMode

        utmEdit.Tools("No Highlighting").SharedProps.Enabled = True
        utmEdit.Tools("Display Results").SharedProps.Enabled = True
    End Sub


    ''' <summary>
    ''' Shows a document modally and returns what happened to it. Window geometry, display mode and
    ''' field tree width are read from the registry section named by registrySection and written
    ''' back after the dialog ends. Menu items are set from editMode, allowDelete, allowPrevious and
    ''' allowNext. The editor control is initialized only on the first call or after SetMustRefresh.
    ''' PrepareDocument loads the document, ShowDialog blocks until the user leaves, and then all
    ''' references are dropped and the editor is cleared before the result is returned.
    ''' </summary>
    Public Function StartEditDocument(ByVal cscProject As CscProject,
                                      ByVal cscClass As CscClass,
                                      ByVal locatorNameInfoToFieldNameMapping As IDictionary(Of LocatorNameInfo, String),
                                      ByVal document As Transformation.Interfaces.IDocument,
                                      ByVal allowDelete As Boolean,
                                      ByVal parentWindow As IWin32Window,
                                      ByVal registrySection As String,
                                      ByVal editMode As EditMode,
                                      ByVal documentType As DocumentType,
                                      ByVal documentSource As DocumentSource,
                                      ByVal allowPrevious As Boolean,
                                      ByVal allowNext As Boolean,
                                      ByVal showMenu As Boolean,
                                      ByVal deactivateNonTrainableFields As Boolean,
                                      ByVal documentKeyValidationMessage As String) As EditResult

        Dim Width As Integer
        Dim Height As Integer
        Dim LowerLeftX As Integer
        Dim LowerLeftY As Integer
        Dim Startup As Integer
        Dim eDisplayMode As [Shared].eDisplayMode
        Dim nWidthFieldTree As Integer

        ' Each stored value falls back to the form's current value, so the first run keeps the
        ' designer layout.
        Width = CInt(DorvolinTran.Shared.Registry.RegistryAccessor.Instance.GetValue(Galtarix.Locator.modInfo.REG_ROOT & "\\" & registrySection, "Width", Me.Size.Width.ToString))
        Height = CInt(DorvolinTran.Shared.Registry.RegistryAccessor.Instance.GetValue(RegRoot & "\\" & registrySection, "Height", Me.Size.Height.ToString))
        LowerLeftX = CInt(DorvolinTran.Shared.Registry.RegistryAccessor.Instance.GetValue(RegRoot & "\\" & registrySection, "Left", Me.Left.ToString))
        LowerLeftY = CInt(DorvolinTran.Shared.Registry.RegistryAccessor.Instance.GetValue(RegRoot & "\\" & registrySection, "Top", Me.Top.ToString))
        Startup = CInt(DorvolinTran.Shared.Registry.RegistryAccessor.Instance.GetValue(RegRoot & "\\" & registrySection, "Startup", CInt(Me.WindowState).ToString))
        ' The display mode defaults to OCR results. The raw-keywords, image, single-line and
        ' table-label modes are stored like any other but are reopened as keywords. This matters
        ' for image mode in particular, because SetDisplayMode disables the whole toolbar in that
        ' mode.
        eDisplayMode = CType(DorvolinTran.Shared.Registry.RegistryAccessor.Instance.GetValue(RegRoot & "\\" & registrySection, "DisplayMode", [Shared].eDisplayMode.eDMOCRResults), [Shared].eDisplayMode)
        If eDisplayMode = [Shared].eDisplayMode.eDMRawKeywords Or eDisplayMode = [Shared].eDisplayMode.eDMImage Or eDisplayMode = [Shared].eDisplayMode.eDMSelectSingleLine Or eDisplayMode = [Shared].eDisplayMode.eDMTableLabels Then
            eDisplayMode = [Shared].eDisplayMode.eDMKeyWords
        End If
        nWidthFieldTree = CInt(DorvolinTran.Shared.Registry.RegistryAccessor.Instance.GetValue(RegRoot & "\\" & registrySection, "WidthFieldTree", Me.CtlDocEditor1.WidthFieldTree))

        _editMode = editMode
        ' Delete and SaveAndExit belong to Modify mode, and AddToTrainingFolder belongs to
        ' AddExtractionTraining mode. Each tool is hidden and disabled together, not just hidden.
        Select Case (_editMode)
            Case EditMode.AddExtractionTraining
                utmEdit.Tools("Delete").SharedProps.Visible = False
                utmEdit.Tools("Delete").SharedProps.Enabled = False
                utmEdit.Tools("SaveAndExit").SharedProps.Visible = False
                utmEdit.Tools("SaveAndExit").SharedProps.Enabled = False
                utmEdit.Tools("AddToTrainingFolder").SharedProps.Visible = True
                utmEdit.Tools("AddToTrainingFolder").SharedProps.Enabled = True
            Case EditMode.Modify
                utmEdit.Tools("Delete").SharedProps.Visible = True
                utmEdit.Tools("Delete").SharedProps.Enabled = True
                utmEdit.Tools("SaveAndExit").SharedProps.Visible = True
                utmEdit.Tools("SaveAndExit").SharedProps.Enabled = True
                utmEdit.Tools("AddToTrainingFolder").SharedProps.Visible = False
                utmEdit.Tools("AddToTrainingFolder").SharedProps.Enabled = False
        End Select

        _cscProject = cscProject
        _documentType = documentType
        _documentSource = documentSource
        _cscClass = cscClass
        _documentKeyValidationMessage = documentKeyValidationMessage
        _locatorNameInfoToFieldNameMapping = locatorNameInfoToFieldNameMapping

        ' Uses non-short-circuit Or, so both flags are read. The editor is built with this first
        ' document's XDocument, and layout is suspended while the control builds its field tree.
        If _fieldGroupsInitialized = False Or _mustRefresh Then
            If _mustRefresh Then _mustRefresh = False
            Me.SuspendLayout()
            CtlDocEditor1.InitializeDocEditor(document.XDocument, _cscProject, _cscClass, False, True, Me)
            Me.ResumeLayout(True)
            _fieldGroupsInitialized = True
        End If
        CtlDocEditor1.SetAllowFieldEditing(True)
        CtlDocEditor1.ShowMenuButton(showMenu)
        CtlDocEditor1.ShowXDocFieldButton(False)
        ' Deactivation is controlled by the caller's flag. Write protection below depends only on
        ' the edit mode.
        If deactivateNonTrainableFields Then CtlDocEditor1.DeactivateNonTrainableFields()

        ' Write-protect except field tree
        If _editMode = EditMode.AddExtractionTraining Then
            CtlDocEditor1.WriteProtectNonTrainableFields()
        End If

        CtlDocEditor1.SelectFirstField()
        _editResult = EditResult.Unchanged
        PrepareDocument(document)
        ' allowDelete overrides the enable state set by the mode, so Delete can be shown in Modify
        ' mode but remain disabled.
        utmEdit.Tools("Delete").SharedProps.Enabled = allowDelete
        ' The document opens on its first page, so Previous Page starts disabled. Next Page is
        ' enabled only for documents with more than one page, and PageNrChanged keeps both tools
        ' in step afterwards.
        utmEdit.Tools("Previous Page").SharedProps.Enabled = False
        If _document.XDocument.CDoc.Pages.Count > 1 Then
            utmEdit.Tools("Next Page").SharedProps.Enabled = True
        Else
            utmEdit.Tools("Next Page").SharedProps.Enabled = False
        End If

        ' State, size and location are applied first, and MakeSureWindowIsVisible then adjusts the
        ' result in case the stored coordinates no longer fit the current screens.
        Me.WindowState = CType(Startup, FormWindowState)
        Me.Size = New Size(Width, Height)
        Me.Location = New System.Drawing.Point(LowerLeftX, LowerLeftY)

        MakeSureWindowIsVisible(Me)
        ' A stored tree width is kept only if it is narrower than the form. For example, with a
        ' form 1000 wide, a stored 300 is used, but a stored 1200 is replaced by CInt(0.25 * 1000)
        ' = 250.
        If nWidthFieldTree < Me.Size.Width Then
            Me.CtlDocEditor1.WidthFieldTree = nWidthFieldTree
        Else
            Me.CtlDocEditor1.WidthFieldTree = CInt(0.25 * Me.Size.Width)
        End If
        Me.SetDisplayMode(eDisplayMode)
        utmEdit.Tools("PreviousDocument").SharedProps.Enabled = allowPrevious
        utmEdit.Tools("NextDocument").SharedProps.Enabled = allowNext
        ' Blocks until the form is hidden or closed. Everything below runs exactly once, after the
        ' user has left the dialog.
        Me.ShowDialog(parentWindow)
        ' The display mode is stored as an integer and converted back with CType when it is read
        ' in the next session.
        DorvolinTran.Shared.Registry.RegistryAccessor.Instance.SetValue(RegRoot & "\\" & registrySection, "DisplayMode", CInt(CtlDocEditor1.DisplayMode))
        DorvolinTran.Shared.Registry.RegistryAccessor.Instance.SetValue(RegRoot & "\\" & registrySection, "Width", Me.Size.Width.ToString)
        DorvolinTran.Shared.Registry.RegistryAccessor.Instance.SetValue(RegRoot & "\\" & registrySection, "Height", Me.Size.Height.ToString)
        DorvolinTran.Shared.Registry.RegistryAccessor.Instance.SetValue(RegRoot & "\\" & registrySection, "Left", Me.Left.ToString)
        DorvolinTran.Shared.Registry.RegistryAccessor.Instance.SetValue(RegRoot & "\\" & registrySection, "Top", Me.Top.ToString)
        DorvolinTran.Shared.Registry.RegistryAccessor.Instance.SetValue(RegRoot & "\\" & registrySection, "WidthFieldTree", Me.CtlDocEditor1.WidthFieldTree)
        DorvolinTran.Shared.Registry.RegistryAccessor.Instance.SetValue(RegRoot & "\\" & registrySection, "Startup", CInt(Me.WindowState).ToString)

        ' Dropping the references and clearing both viewers lets the document and project objects
        ' be collected. The forced collection and the wait for finalizers complete that before
        ' control returns to the caller.
        _cscProject = Nothing
        _cscClass = Nothing
        _document = Nothing
        CtlDocEditor1.Clear()
        If _viewerControl IsNot Nothing Then
            _viewerControl.Clear()
        End If
        GC.Collect()
        GC.WaitForPendingFinalizers()

        Return _editResult
    End Function

    ''' <summary>
    ''' Makes the given document current. For DEDTST documents it shows the validation message
    ''' stored under _documentKeyValidationMessage, and a missing key leaves an empty message, which
    ''' the status bar shows as valid. It puts the file name in the caption, lets the class
    ''' initialize the XDoc fields, displays the pages and field results, and resets the edit result
    ''' to Unchanged.
    ''' </summary>
    Private Sub PrepareDocument(ByVal document As Transformation.Interfaces.IDocument)
        _document = document

        If _documentType = DocumentType.DEDTST Then ' HACK...
            Dim errorMessage = String.Empty
            ' for poor man's persistence
            If _document.KeyValuePairs.Contains(_documentKeyValidationMessage) Then
                errorMessage = _document.KeyValuePairs(_documentKeyValidationMessage)
            End If
            SetValidationErrorToStatusBar(errorMessage)
        End If

        Text = String.Format(dlgEditDocument_lng.WindowCaptionWithFilename, dlgEditDocument_lng.DialogCaption, document.AbsoluteFilename)

        _cscClass.InitializeXDocFieldsPreserve(document.XDocument)

        CtlDocEditor1.DisplayDocument(_document.XDocument)

        CtlDocEditor1.DisplayXDocFieldResults(New XDocFields(_document.XDocument.Fields, eFieldSource.XDoc))
        _editResult = EditResult.Unchanged
    End Sub

    ''' <summary>
    ''' Cancelling here keeps the toolbar's list dropdown from ever opening.
    ''' </summary>
    Private Sub utmEdit_BeforeToolbarListDropdown(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.BeforeToolbarListDropdownEventArgs) Handles utmEdit.BeforeToolbarListDropdown
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Dispatches every menu and toolbar tool by its key. Any exception is caught here. A failure
    ''' while adding to the training folder becomes a warning naming the file, and all other
    ''' failures go to the general error dialog.
    ''' </summary>
    Private Sub utmEdit_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles utmEdit.ToolClick
        Try
            Select Case e.Tool.Key
                Case "About"
                    RaiseEvent OnShowAbout()

                Case "Delete"
                    DeleteDocument()

                ' Saves first. CloseDialog then still runs AskForSave before hiding the form.
                Case "SaveAndExit"
                    SaveDocument()
                    CloseDialog()

                Case "ValidateDocument"
                    ValidateDocument()

                Case "Close"
                    CloseDialog()

                Case "Clear current field"
                    CtlDocEditor1.ClearField()

                Case "Clear all fields"
                    CtlDocEditor1.ClearAllFields()

                Case "PreviousDocument"
                    PreviousDocument()

                Case "NextDocument"
                    NextDocument()

                Case "Next Page"
                    CtlDocEditor1.GotoNextPage()

                Case "Previous Page"
                    CtlDocEditor1.GotoPrevPage()

                Case "First Page"
                    CtlDocEditor1.GotoFirstPage()

                Case "Last Page"
                    CtlDocEditor1.GotoLastPage()

                Case "Zoom In"
                    CtlDocEditor1.ZoomIn()

                Case "Zoom Out"
                    CtlDocEditor1.ZoomOut()

                Case "Best Fit"
                    CtlDocEditor1.SetBestFit()

                Case "Next Field"
                    CtlDocEditor1.SelectNextField()

                Case "Previous Field"
                    CtlDocEditor1.SelectPreviousField()

                Case "No Highlighting"
                    CtlDocEditor1.DisplayMode = [Shared].eDisplayMode.eDMNone

                Case "Display Results"
                    CtlDocEditor1.DisplayMode = [Shared].eDisplayMode.eDMOCRResults

                ' The keyword display is refreshed right away. ResetKeywords is enabled only while
                ' the ShowKeywords state button is checked.
                Case "ShowKeywords"
                    CtlDocEditor1.DisplayMode = [Shared].eDisplayMode.eDMKeyWords
                    CtlDocEditor1.RefreshHighlighting()
                    Dim tool As Infragistics.Win.UltraWinToolbars.StateButtonTool = e.Tool
                    utmEdit.Tools("ResetKeywords").SharedProps.Enabled = tool.Checked

                Case "AddToTrainingFolder"
                    AddToTrainingFolder()

                Case "Contents"
                    InternalShowHelp()
                Case "ResetKeywords"
                    OnResetKeywords()
            End Select
        Catch ex As Exception
            If e.Tool.Key = "AddToTrainingFolder" Then
                MessageBox.Show(String.Format(dlgEditDocument_lng.ErrorDuringAddingToTrainingSet, _document.AbsoluteFilename, ex.Message), MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                dlgErrorMessage.ShowErrorEx(ex)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' StopEditing commits any pending cell edit first, so AskForSave sees its change in
    ''' XDocModified. With allowCancel False the prompt offers only Yes and No.
    ''' </summary>
    Private Sub PreviousDocument(Optional ByVal allowCancel As Boolean = True)
        CtlDocEditor1.StopEditing()
        If AskForSave(allowCancel) = True Then
            GotoPreviousDocument()
        End If
    End Sub

    ''' <summary>
    ''' Asks the host for the previous document. The current document is dropped whatever the host
    ''' answers. The navigation tools take the returned flags, and a returned document is loaded
    ''' only if it exists and is not protected. Otherwise the dialog remains open with an empty
    ''' editor.
    ''' </summary>
    Private Sub GotoPreviousDocument()
        Dim prevDocument As Transformation.Interfaces.IDocument = Nothing
        Dim allowNext As Boolean
        Dim allowPrev As Boolean

        RaiseEvent OnPreviousDocument(allowPrev, allowNext, prevDocument, _editMode)

        _document = Nothing
        CtlDocEditor1.SetDocument(Nothing)
        utmEdit.Tools("NextDocument").SharedProps.Enabled = allowNext
        utmEdit.Tools("PreviousDocument").SharedProps.Enabled = allowPrev
        If prevDocument IsNot Nothing AndAlso prevDocument.IsProtectedDocument = False Then
            PrepareDocument(prevDocument)
        End If
    End Sub

    ''' <summary>
    ''' Same as PreviousDocument, but moves forward.
    ''' </summary>
    Private Sub NextDocument(Optional ByVal allowCancel As Boolean = True)
        CtlDocEditor1.StopEditing()
        If AskForSave(allowCancel) = True Then
            GotoNextDocument()
        End If
    End Sub

    ''' <summary>
    ''' Same as GotoPreviousDocument, except that the first field is also selected after a
    ''' successful load.
    ''' </summary>
    Private Sub GotoNextDocument()
        Dim nextDocument As Transformation.Interfaces.IDocument = Nothing
        Dim allowNext As Boolean
        Dim allowPrev As Boolean

        RaiseEvent OnNextDocument(allowPrev, allowNext, nextDocument, _editMode)

        _document = Nothing
        CtlDocEditor1.SetDocument(Nothing)
        utmEdit.Tools("NextDocument").SharedProps.Enabled = allowNext
        utmEdit.Tools("PreviousDocument").SharedProps.Enabled = allowPrev

        If nextDocument IsNot Nothing AndAlso nextDocument.IsProtectedDocument = False Then
            PrepareDocument(nextDocument)
            CtlDocEditor1.SelectFirstField()
        End If
    End Sub


    ''' <summary>
    ''' Commits the pending edit, and if every field is empty, asks for confirmation, where any
    ''' answer other than Yes aborts. The host then adds the document and may cancel. Otherwise the
    ''' dialog moves to the next document if that tool is enabled, or closes. With _document already
    ''' Nothing, the FormClosing call to AskForSave returns True at once, so closing after an add
    ''' does not prompt again.
    ''' </summary>
    Private Sub AddToTrainingFolder()

        CtlDocEditor1.StopEditing()

        Dim bCancel As Boolean

        If CheckAllFieldsEmpty() = True AndAlso MsgBox(dlgEditDocument_lng.AddEmptyDoc, vbQuestion + vbYesNoCancel, MsgBoxTitle) <> vbYes Then Exit Sub
        RaiseEvent OnAddToTrainingFolder(_document, _cscClass, _documentSource, bCancel)

        If bCancel = False Then
            _document = Nothing
            CtlDocEditor1.SetDocument(Nothing)
            If utmEdit.Tools("NextDocument").SharedProps.Enabled = True Then
                GotoNextDocument()
            Else
                Me.Close()
            End If
        End If
    End Sub


    ''' <summary>
    ''' A field counts as filled if it has any text, or if it has a table with rows or an
    ''' initialized line-item template. The first filled field returns False, and a document with no
    ''' fields at all returns True.
    ''' </summary>
    Private Function CheckAllFieldsEmpty() As Boolean
        Dim oXDocFields As CscXDocFields

        oXDocFields = _document.XDocument.Fields

        For i As Integer = 0 To oXDocFields.Count - 1
            If Len(oXDocFields.ItemByIndex(i).Text) > 0 Then
                Return False
            End If
            If oXDocFields.ItemByIndex(i).Table IsNot Nothing _
                AndAlso (oXDocFields.ItemByIndex(i).Table.Rows.Count > 0 _
                OrElse oXDocFields.ItemByIndex(i).Table.LineItemTemplate.Initialized = True) Then
                Return False
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Each read builds a new CscDocNode holding one CscXDocNode around the current XDocument. It
    ''' returns Nothing when no document is loaded.
    ''' </summary>
    Public ReadOnly Property CurrentDocNode() As CscDocNode
        Get
            If _document IsNot Nothing Then
                Dim oCscDocNode As New CscDocNode
                Dim oCscXDocNode As CscXDocNode = New CscXDocNode

                oCscXDocNode.XDoc = _document.XDocument
                oCscDocNode.Representations.Append(oCscXDocNode)
                Return oCscDocNode
            End If
            Return Nothing
        End Get
    End Property


    ''' <summary>
    ''' Zero representations gives False, and one representation with zero words gives False. One
    ''' representation with words gives True, and two or more representations give True whatever the
    ''' word count.
    ''' </summary>
    Private Function XDocHasOcr() As Boolean

        If _document.XDocument.Representations.Count = 0 OrElse (_document.XDocument.Representations.Count = 1 AndAlso _document.XDocument.Words.Count = 0) Then ' At least original image and OCR representation
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Sets the flag that SaveDocument and AskForSave test. The status bar switches to the
    ''' needs-validation text with image 2, where images 0 and 1 stand for error and valid.
    ''' </summary>
    Private Sub SetModified()
        _document.SetXDocModified(True)
        usbEditDocument.Panels(0).Text = dlgEditDocument_lng.InfoDocumentHasToBeValidated
        usbEditDocument.Panels(0).Appearance.Image = iglStatusbar.Images(2)
    End Sub

    ''' <summary>
    ''' An empty or Nothing message shows the valid text with image 1, and any other message is
    ''' shown itself with image 0. Warnings are appended in parentheses in both cases, so a message
    ''' "A" with warnings "B" becomes "A (B)".
    ''' </summary>
    Private Sub SetValidationErrorToStatusBar(ByVal sErrorMessage As String, Optional ByVal fieldAssignmentWarnings As String = "")
        If (String.IsNullOrEmpty(sErrorMessage)) Then
            usbEditDocument.Panels(0).Text = dlgEditDocument_lng.InfoDocumentIsValid
            usbEditDocument.Panels(0).Appearance.Image = iglStatusbar.Images(1)
        Else
            usbEditDocument.Panels(0).Text = sErrorMessage
            usbEditDocument.Panels(0).Appearance.Image = iglStatusbar.Images(0)
        End If
        If Not String.IsNullOrEmpty(fieldAssignmentWarnings) Then
            usbEditDocument.Panels(0).Text += String.Format(" ({0})", fieldAssignmentWarnings)
        End If
    End Sub

    ''' <summary>
    ''' Commits the pending edit, and then, only if the XDoc is modified, records Modified and
    ''' raises OnSaveEditedDocument, which leaves the actual storing to the host. An unmodified
    ''' document leaves the edit result untouched. The Finally block restores the cursor on every
    ''' path.
    ''' </summary>
    Private Sub SaveDocument()
        Try
            Me.Cursor = Cursors.WaitCursor

            CtlDocEditor1.StopEditing()

            If _document.XDocModified Then
                _editResult = EditResult.Modified

                RaiseEvent OnSaveEditedDocument(_cscClass, _document)
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim errorMessage = String.Format(dlgEditDocument_lng.FailedToSaveDoc, _document.AbsoluteFilename)
            dlgErrorMessage.ShowErrorEx(ex, , errorMessage)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub


    ''' <summary>
    ''' Without OCR, the status bar shows the no-OCR error and the method returns, with Finally
    ''' still resetting the cursor. Otherwise it commits the pending edit and runs the
    ''' training-document validation, which returns its message through a ByRef argument. It also
    ''' checks field assignments, writes both results to the status bar and refreshes the fields in
    ''' the current display mode. An exception becomes a warning box naming the file.
    ''' </summary>
    Private Sub ValidateDocument()
        Try

            Me.Cursor = Cursors.WaitCursor

            If Not XDocHasOcr() Then
                SetValidationErrorToStatusBar(dlgEditDocument_lng.ErrorNoOCR)
                Exit Sub
            End If

            CtlDocEditor1.StopEditing()
            Dim validationMessage As String = Nothing
            DocumentValidation.ValidateTrainingDocument(_document.XDocument, _cscClass, _locatorNameInfoToFieldNameMapping, _
                validationMessage)

            ' check assignment without registry keys
            Dim fieldAssignmentWarnings As String = DocumentValidation.ValidateFieldAssignments(_document.XDocument,
                                                                                                _cscClass,
                                                                                                _locatorNameInfoToFieldNameMapping)

            ' set error message in edit window
            SetValidationErrorToStatusBar(validationMessage, fieldAssignmentWarnings)

            CtlDocEditor1.RefreshFields(CtlDocEditor1.DisplayMode)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MessageBox.Show(String.Format(dlgEditDocument_lng.ErrorDuringValidation, _document.AbsoluteFilename,
                                          ex.Message),
                            MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub


    Private Sub DeleteDocument()
        Dim allowPrev As Boolean
        Dim allowNext As Boolean
        Dim newDocument As Transformation.Interfaces.IDocument = Nothing
        Dim bCancel As Boolean

        ' Deleted is recorded before the host answers, so it stays the result even when the host
        ' cancels.
        _editResult = EditResult.Deleted

        RaiseEvent OnDocumentDeleted(_document, allowPrev, allowNext, newDocument, _editMode, bCancel)

        ' Unless the host cancels, the current document is dropped. The dialog shows the
        ' replacement the host returned, or closes if there is none.
        If bCancel = False Then
            _document = Nothing
            CtlDocEditor1.SetDocument(Nothing)

            utmEdit.Tools("NextDocument").SharedProps.Enabled = allowNext
            utmEdit.Tools("PreviousDocument").SharedProps.Enabled = allowPrev

            If newDocument IsNot Nothing Then
                PrepareDocument(newDocument)
                CtlDocEditor1.SelectFirstField()
            Else
                Me.Close()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Applies a display mode and keeps the toolbar in step. The toolbar is enabled first, and
    ''' image mode then disables it completely. None and OCR results check their own state buttons,
    ''' and every other mode, including table labels, checks ShowKeywords.
    ''' </summary>
    Public Sub SetDisplayMode(ByVal eDisplayMode As [Shared].eDisplayMode)
        CtlDocEditor1.DisplayMode = eDisplayMode
        Me.utmEdit.Enabled = True
        Select Case eDisplayMode
            Case [Shared].eDisplayMode.eDMNone
                DirectCast(utmEdit.Tools("No Highlighting"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = True
            Case [Shared].eDisplayMode.eDMOCRResults
                DirectCast(utmEdit.Tools("Display Results"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = True
            Case [Shared].eDisplayMode.eDMImage
                Me.utmEdit.Enabled = False
            Case Else
                DirectCast(utmEdit.Tools("ShowKeywords"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = True
        End Select
    End Sub

    ''' <summary>
    ''' Returns True if the current document may be left, and always True when none is loaded. In
    ''' Modify mode, for an unprotected modified document, Yes saves, and No unloads its images and
    ''' data, clears the modified flag and empties the editor. In AddExtractionTraining mode the
    ''' user is always asked whether to abandon the document. There both No and Cancel keep it, and
    ''' Yes records Canceled. With allowCancel False the prompts offer only Yes and No.
    ''' </summary>
    Private Function AskForSave(Optional ByVal allowCancel As Boolean = True) As Boolean
        If _document Is Nothing Then Return True
        If _document.IsProtectedDocument = False AndAlso _document.XDocModified AndAlso _editMode = EditMode.Modify Then
            Dim res As DialogResult
            If allowCancel Then
                res = MessageBox.Show(dlgEditDocument_lng.AskForSave, MsgBoxTitle, MessageBoxButtons.YesNoCancel)
            Else
                res = MessageBox.Show(dlgEditDocument_lng.AskForSave, MsgBoxTitle, MessageBoxButtons.YesNo)
            End If

            'Case vbCancel
            If res = DialogResult.Cancel Then
                Return False

            Else
                'Case vbNo
                If res = DialogResult.No Then
                    If Not _document Is Nothing Then
                        If _document.IsDocumentLoaded Then
                            _document.XDocument.CDoc.UnloadImages()
                            _document.UnloadDocument()
                            _document.SetModified(False)
                            CtlDocEditor1.SetDocument(Nothing)
                        End If
                    End If
                    'Case vbYes
                ElseIf res = DialogResult.Yes Then
                    SaveDocument()
                End If
            End If
        End If

        ' This question is asked independently of the save question above, so No here also returns
        ' False and keeps the document when allowCancel is False.
        If _editMode = EditMode.AddExtractionTraining Then
            Dim res As DialogResult
            If allowCancel Then
                res = MessageBox.Show(dlgEditDocument_lng.AskCancelTrainingDoc, MsgBoxTitle, MessageBoxButtons.YesNoCancel)
            Else
                res = MessageBox.Show(dlgEditDocument_lng.AskCancelTrainingDoc, MsgBoxTitle, MessageBoxButtons.YesNo)
            End If
            'Case vbCancel, vbNo
            If res = DialogResult.Cancel OrElse res = DialogResult.No Then
                Return False
            Else
                'Case vbYes
                _editResult = EditResult.Canceled
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' A zero window handle makes PeekMessage consider any window of the calling thread. The loop
    ''' therefore discards every queued mouse message, so clicks made while the dialog was visible
    ''' are not delivered after it hides.
    ''' </summary>
    Private Sub FlushMouseMessages()
        Dim msg As New NativeMessage

        Do While PeekMessage(msg, IntPtr.Zero, WM_MOUSEFIRST, WM_MOUSELAST, PM_REMOVE)
        Loop
    End Sub

    ''' <summary>
    ''' Hides rather than closes the form, once AskForSave allows it. The Close and SaveAndExit
    ''' tools both use this path.
    ''' </summary>
    Private Sub CloseDialog()
        If AskForSave() = True Then
            Me.Hide()
            FlushMouseMessages()
        End If
    End Sub

    ''' <summary>
    ''' Removes all keywords of every field, deleting from the last index down so the remaining
    ''' indexes stay valid. It resets each keyword state and detects keywords again only for fields
    ''' with a positive Left and Top and a definition in the class. The highlighting is then
    ''' redrawn. Nothing happens when no document is loaded.
    ''' </summary>
    Private Sub OnResetKeywords()
        If _document IsNot Nothing Then
            Dim oXDocFields As CscXDocFields = _document.XDocument.Fields

            For lIndex As Integer = 0 To oXDocFields.Count - 1
                Dim oXDocField As CscXDocField = oXDocFields.ItemByIndex(lIndex)
                For lKeywordIndex As Integer = oXDocField.Keywords.Count - 1 To 0 Step -1
                    oXDocField.Keywords.Delete(lKeywordIndex)
                Next
                oXDocField.KeywordState = CscXDocKeywordState.eXDocNone
                If oXDocField.Left > 0 AndAlso oXDocField.Top > 0 Then
                    Dim fieldDef As CscFieldDef = _cscClass.GetFieldDef(oXDocField.Name)
                    If fieldDef IsNot Nothing Then
                        Dim trainableExtractionMethod As ICscTrainableExtractionMethod = fieldDef.GetTrainableExtractionMethod(_cscProject)
                        oXDocField.DetectKeywords(_document.XDocument, trainableExtractionMethod)
                    End If
                End If
            Next

            CtlDocEditor1.RefreshHighlighting()
        End If
    End Sub


    ''' <summary>
    ''' Derives the field's LocatorType from the first trainable locator of the class that defines
    ''' the field, which may differ from the current class. Table fields accept an empty locator.
    ''' Without a subfield the type is the method name. With a subfield the type adds the index of
    ''' that subfield within the locator, and the method's subtype if it has one. For method "Loc"
    ''' with the subfield at index 2, the type is "Loc:2", or "Loc:2:Sub" with subtype "Sub". A
    ''' subfield name that is not found leaves LocatorType unchanged.
    ''' </summary>
    Private Sub UpdateLocTypeInfo(ByVal oXDocField As CscXDocField)
        Dim strLocName As String
        Dim strLocSubTypeName As String
        Dim strSubFieldName As String
        Dim nSubFieldIndex As Integer
        Dim oLocMeth As ICscExtractionMethod

        Dim oFieldDef As CscFieldDef = _cscClass.GetFieldDef(oXDocField.Name)

        ' check for mapped field
        Dim fieldLocatorNameInfo As LocatorNameInfo = oFieldDef.GetLocatorNameInfo(_cscProject)
        Dim oLocDef As CscLocatorDef
        Dim bAllowEmptyLocator As Boolean = oFieldDef.FieldType = CscExtractionFieldType.eTable
        Dim _cscClassOfOriginalField = _cscProject.ClassByID(oFieldDef.ClassID)
        Dim locatorInfos As List(Of LocatorNameInfo) = New List(Of LocatorNameInfo)
        locatorInfos = _cscClassOfOriginalField.GetTrainableLocatorNameInfos(fieldLocatorNameInfo, bAllowEmptyLocator)
        If locatorInfos.Count > 0 Then
            Dim locatorInfo = locatorInfos(0)
            oLocDef = _cscClassOfOriginalField.Locators(locatorInfo.Name)
            oLocMeth = oLocDef.LocatorMethod
            If Not oLocMeth Is Nothing Then

                strLocName = oLocMeth.Name
                strLocSubTypeName = oLocMeth.GetSubTypeName()

                strSubFieldName = fieldLocatorNameInfo.SubFieldName
                If Len(strSubFieldName) = 0 Then
                    oXDocField.LocatorType = strLocName
                Else
                    nSubFieldIndex = -1
                    For i As Integer = 0 To oLocDef.SubFieldCount - 1
                        If strSubFieldName = oLocDef.SubFieldName(i) Then
                            nSubFieldIndex = i
                            Exit For
                        End If
                    Next i
                    If nSubFieldIndex > -1 Then
                        If Len(strLocSubTypeName) > 0 Then
                            oXDocField.LocatorType = String.Format("{0}:{1}:{2}", strLocName, _
                                nSubFieldIndex.ToString, strLocSubTypeName)
                        Else
                            oXDocField.LocatorType = String.Format("{0}:{1}", strLocName, nSubFieldIndex.ToString)
                        End If
                    End If
                End If
            End If
        End If

    End Sub

#Region "Events for controls"

    ''' <summary>
    ''' A zero horizontal DPI clears the panel. Otherwise both values are shown, so 300 and 200 read
    ''' "300 DPI / 200 DPI".
    ''' </summary>
    Private Sub CtlDocEditor1_DPIChanged(ByVal dpiX As Integer, ByVal dpiY As Integer) Handles CtlDocEditor1.DpiChanged
        If (dpiX = 0) Then
            usbEditDocument.Panels(1).Text = ""
        Else
            usbEditDocument.Panels(1).Text = dpiX.ToString + " DPI / " + dpiY.ToString + " DPI"
        End If
    End Sub

    ''' <summary>
    ''' Runs when the editor assigns a value to a field. The locator type is updated only when the
    ''' field definition yields a trainable method. Keyword detection runs for every field with a
    ''' definition and receives whatever that lookup returned.
    ''' </summary>
    Private Sub CtlDocEditor1_OnSetXDocField(ByVal oXDocField As CscXDocField) Handles CtlDocEditor1.OnSetXDocField
        Dim fieldDef As CscFieldDef = _cscClass.GetFieldDef(oXDocField.Name)

        If fieldDef IsNot Nothing Then
            Dim trainableExtractionMethod As ICscTrainableExtractionMethod = fieldDef.GetTrainableExtractionMethod(_cscProject)
            If Not trainableExtractionMethod Is Nothing Then
                UpdateLocTypeInfo(oXDocField)
            End If

            oXDocField.DetectKeywords(_document.XDocument, trainableExtractionMethod)
        End If

    End Sub

    ''' <summary>
    ''' Mirrors the editor's page navigation permissions onto the four page tools.
    ''' </summary>
    Private Sub CtlDocEditor1_PageNrChanged(ByVal pageNr As Integer, ByVal allowPrev As Boolean, ByVal allowNext As Boolean, ByVal allowFirst As Boolean, ByVal allowLast As Boolean) Handles CtlDocEditor1.PageNrChanged
        With Me.utmEdit
            .Tools("Previous Page").SharedProps.Enabled = allowPrev
            .Tools("Next Page").SharedProps.Enabled = allowNext
            .Tools("First Page").SharedProps.Enabled = allowFirst
            .Tools("Last Page").SharedProps.Enabled = allowLast
        End With
    End Sub

    ''' <summary>
    ''' Every field edit marks the document modified and prompts for validation in the status bar.
    ''' </summary>
    Private Sub CtlDocEditor1_FieldChanged() Handles CtlDocEditor1.FieldChanged
        SetModified()
    End Sub

    ''' <summary>
    ''' Only None, OCR results and keywords have state buttons. Any other mode leaves the current
    ''' check as it is.
    ''' </summary>
    Private Sub CtlDocEditor1_DisplayModeChanged(ByVal newDisplayMode As [Shared].eDisplayMode) Handles CtlDocEditor1.DisplayModeChanged
        Dim displayModeToolButton As Infragistics.Win.UltraWinToolbars.StateButtonTool = Nothing

        Select Case newDisplayMode
            Case [Shared].eDisplayMode.eDMNone
                displayModeToolButton = Me.utmEdit.Tools("No Highlighting")
            Case [Shared].eDisplayMode.eDMOCRResults
                displayModeToolButton = Me.utmEdit.Tools("Display Results")
            Case [Shared].eDisplayMode.eDMKeyWords
                displayModeToolButton = Me.utmEdit.Tools("ShowKeywords")
        End Select

        If (displayModeToolButton IsNot Nothing) Then
            displayModeToolButton.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' The locator name comes from the field definition, or, when that is empty, from the
    ''' same-named field of the parent class. The locator's class is the current class if its
    ''' locator with that name has a method, and otherwise the parent class under the same
    ''' condition. If neither applies, the event is still raised, with a Nothing class.
    ''' </summary>
    Private Sub CtlDocEditor1_DisplayLocatorProperties(ByVal oField As Galtarix.ProjectExtension.Field) Handles CtlDocEditor1.DisplayLocatorProperties
        ' First check locator map. Dont check locator map if class is locked
        Dim locatorName As String = oField.FieldDef.Locator

        If locatorName Is Nothing OrElse locatorName.Length = 0 Then
            If _cscClass.ParentClass IsNot Nothing Then
                locatorName = _cscClass.ParentClass.Fields.ItemByName(oField.FieldDef.Name).Locator ' _cscTrainClass Locator Map
            End If
        End If

        ' Check if locator is defined in current class
        Dim locatorClass As CscClass = Nothing
        'Wenn in selected class nicht gefunden, dann schauen ob es im parent gefunden werde kann. Parent kann ja durch locktraining bereits geändert worden sein.
        If Not locatorName Is Nothing AndAlso locatorName.Length > 0 Then
            If _cscClass.Locators.ItemByName(locatorName).LocatorMethod IsNot Nothing Then
                locatorClass = _cscClass
            Else
                If _cscClass.ParentClass IsNot Nothing Then
                    If _cscClass.ParentClass.Locators.ItemByName(locatorName).LocatorMethod IsNot Nothing Then
                        locatorClass = _cscClass.ParentClass
                    End If
                End If
            End If
        End If

        RaiseEvent OnDisplayLocatorProperties(locatorName, locatorClass, CurrentDocNode, _documentType)
    End Sub

    Private Sub CtlDocEditor1_DisplayFieldProperties(ByVal oField As Galtarix.ProjectExtension.Field) Handles CtlDocEditor1.DisplayFieldProperties
        RaiseEvent OnDisplayFieldProperties(oField.FieldDef)
    End Sub

    ''' <summary>
    ''' The editor is always told the window is visible. The setters below are left empty, so the
    ''' editor can read the dialog's geometry but cannot change it.
    ''' </summary>
    Private Sub CtlDocEditor1_OnGetWindowVisible(ByRef bVisible As Boolean) Handles CtlDocEditor1.OnGetWindowVisible
        bVisible = True
    End Sub

    Private Sub CtlDocEditor1_OnSetWindowVisible(ByVal bVisible As Boolean) Handles CtlDocEditor1.OnSetWindowVisible
    End Sub

    Private Sub CtlDocEditor1_OnSetWindowHeight(ByVal nValue As Integer) Handles CtlDocEditor1.OnSetWindowHeight
    End Sub

    Private Sub CtlDocEditor1_OnSetWindowLeft(ByVal nValue As Integer) Handles CtlDocEditor1.OnSetWindowLeft
    End Sub

    Private Sub CtlDocEditor1_OnSetWindowTop(ByVal nValue As Integer) Handles CtlDocEditor1.OnSetWindowTop
    End Sub

    Private Sub CtlDocEditor1_OnSetWindowWidth(ByVal nValue As Integer) Handles CtlDocEditor1.OnSetWindowWidth
    End Sub

    Private Sub CtlDocEditor1_OnGetWindowWidth(ByRef nValue As Integer) Handles CtlDocEditor1.OnGetWindowWidth
        nValue = Me.Width
    End Sub

    Private Sub CtlDocEditor1_OnGetWindowHeight(ByRef nValue As Integer) Handles CtlDocEditor1.OnGetWindowHeight
        nValue = Me.Height
    End Sub

    Private Sub CtlDocEditor1_OnGetWindowLeft(ByRef nValue As Integer) Handles CtlDocEditor1.OnGetWindowLeft
        nValue = Me.Left
    End Sub

    Private Sub CtlDocEditor1_OnGetWindowTop(ByRef nValue As Integer) Handles CtlDocEditor1.OnGetWindowTop
        nValue = Me.Top
    End Sub

#End Region

#Region "Events for form"

    ''' <summary>
    ''' If the editor reports every field disabled, the form is made visible so the message appears
    ''' over it, and the dialog then closes immediately.
    ''' </summary>
    Private Sub dlgEditDocument_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        CtlDocEditor1.MsgBoxTitle = MsgBoxTitle

        If Not CtlDocEditor1.AllFieldsDisabled Then Exit Sub

        If Not Visible Then Visible = True
        MsgBox(dlgEditDocument_lng.AllFieldsDiabled, MsgBoxStyle.Information, MsgBoxTitle)
        Me.Close()
    End Sub

    Private Sub dlgEditDocument_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

    ''' <summary>
    ''' A False answer from AskForSave vetoes the close. Otherwise any open locator dialog is
    ''' disposed, and the images of a loaded document are unloaded before a collection is forced.
    ''' </summary>
    Private Sub dlgEditDocument_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'When canceling the dialog
        'and XDocModified is set to true it asks the user
        'if he want to save the document
        If AskForSave() = False Then
            '--> dialog not closed
            e.Cancel = True
            Exit Sub
        End If
        ' Under Mono, hiding ends ShowDialog here, and only a result lets it enable the windows that ShowDialog disabled.
        If Modal AndAlso Not Visible Then DialogResult = DialogResult.Cancel

        If Not _dlgLocTable Is Nothing Then
            RemoveOwnedForm(_dlgLocTable)

            _dlgLocTable.Dispose()
            _dlgLocTable = Nothing
        End If

        If Not _document Is Nothing Then
            If _document.IsDocumentLoaded Then _document.XDocument.CDoc.UnloadImages()
        End If

        GC.Collect()

    End Sub

#End Region ' Events for form

    Private Sub InternalShowHelp()
        RaiseEvent OnShowHelp(CONTEXTID)
    End Sub

#Region "Galtarix.Locator.IViewerControl"

    ''' <summary>
    ''' Navigation from the viewer control uses prompts without a Cancel option.
    ''' </summary>
    Private Sub m_oViewerControl_NextDocPressed() Handles _viewerControl.NextDocPressed
        NextDocument(False)
    End Sub

    Private Sub m_oViewerControl_PrevDocPressed() Handles _viewerControl.PrevDocPressed
        PreviousDocument(False)
    End Sub

#End Region

#Region "Galtarix.Locator.ILocatorDialog"

    ''' <summary>
    ''' Changes made in the table locator dialog mark the document modified, just like edits in the
    ''' editor.
    ''' </summary>
    Private Sub m_ILocatorDlg_Modified() Handles _dlgLocTable.Modified
        SetModified()
    End Sub

#End Region

End Class
