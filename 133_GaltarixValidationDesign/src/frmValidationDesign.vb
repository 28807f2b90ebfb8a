' Runs a modal designer window for laying out the validation form of one class and validation
' instance. The window wraps an embedded form designer control and a toolbar manager.
' ShowValDesign is the entry point: it sets shared globals, hands the project, document and class
' to the designer in a fixed order, sets up the page buttons, then blocks in ShowDialog until the
' window closes. While the window is open, designer events update the caption, the modified flag
' and the page buttons, and toolbar clicks drive window size, help, the script wizard, paging and
' grid snapping. On closing, window geometry and grid state are written under a registry key built
' from RegRoot and RegSection.
Imports System.ComponentModel
Imports System.Globalization
Imports Infragistics.Win.UltraWinToolbars
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Mailroom.Common
Imports Galtarix.OEM
Imports Galtarix.Shared
Imports Galtarix.Transformation.Shared.Registry

Public Class frmValidationDesign

    ''' <summary>
    ''' Help context id passed to ShowWebHelp by both the Help menu item and F1.
    ''' </summary>
    Private Const CONTEXTID As Integer = 3000

    ' used for determining if project was modified
    Private _modified As Boolean = False

#Region "Main form handling"

    ''' <summary>
    ''' Set in ShowValDesign before the caption is built, because the caption and the script wizard
    ''' both read its Name and identity.
    ''' </summary>
    Private _cscClass As CscClass
    ''' <summary>
    ''' Zero-based instance index; the caption shows it plus one, so instance 0 appears as 1.
    ''' </summary>
    Private _instance As Integer

    ''' <summary>
    ''' Joined to _regRoot with a literal two-character separator (VB does not treat the backslash
    ''' as an escape) to form the key written in FormClosing.
    ''' </summary>
    Private _regSection As String
    Private _regRoot As String

    ''' <summary>
    ''' Runs from Load, so the localized captions are in place before the window is first shown;
    ''' each key must match a tool defined on the toolbar manager.
    ''' </summary>
    Private Sub LocalizeMenu()

        'Help
        UltraToolbarsManager1.Tools("PopupMenuHelp").SharedProps.Caption = My.Resources.frmValidationDesign_lng.PopupMenuHelp
        UltraToolbarsManager1.Tools("Help...").SharedProps.Caption = My.Resources.frmValidationDesign_lng.Help___
        'Size
        UltraToolbarsManager1.Tools("Menu_Size").SharedProps.Caption = My.Resources.frmValidationDesign_lng.MenuSize
        UltraToolbarsManager1.Tools("Help").SharedProps.Caption = My.Resources.frmValidationDesign_lng.MenuHelp
        'Window
        UltraToolbarsManager1.Tools("Window").SharedProps.Caption = My.Resources.frmValidationDesign_lng.Window
        UltraToolbarsManager1.Tools("Close").SharedProps.Caption = My.Resources.frmValidationDesign_lng.Close
        'Tools
        UltraToolbarsManager1.Tools("Tools").SharedProps.Caption = My.Resources.frmValidationDesign_lng.MenuTools
        UltraToolbarsManager1.Tools("Script Wizard").SharedProps.Caption = My.Resources.frmValidationDesign_lng.MenuScriptWizard
        'Page
        UltraToolbarsManager1.Tools("Page").SharedProps.Caption = My.Resources.frmValidationDesign_lng.MenuPage
        UltraToolbarsManager1.Tools("FirstPage").SharedProps.Caption = My.Resources.frmValidationDesign_lng.MenuFirstPage
        UltraToolbarsManager1.Tools("PreviousPage").SharedProps.Caption = My.Resources.frmValidationDesign_lng.MenuPreviousPage
        UltraToolbarsManager1.Tools("NextPage").SharedProps.Caption = My.Resources.frmValidationDesign_lng.MenuNextPage
        UltraToolbarsManager1.Tools("LastPage").SharedProps.Caption = My.Resources.frmValidationDesign_lng.MenuLastPage
        'Grid
        UltraToolbarsManager1.Tools("Grid").SharedProps.Caption = My.Resources.frmValidationDesign_lng.MenuGrid

        ' Accelerator keys are defined only after every caption above has been assigned.
        DefineAcceleratorKeys(UltraToolbarsManager1, "SOFTWARE\Galtarix\Transformation\4.0\Languages")
    End Sub

    Public WriteOnly Property RegSection() As String
        Set(ByVal Value As String)
            _regSection = Value
        End Set
    End Property

    Public WriteOnly Property RegRoot() As String
        Set(ByVal Value As String)
            _regRoot = Value
        End Set
    End Property

#Region " Properties "

    ''' <summary>
    ''' The toolbar Grid button is the source of truth: the getter reads its checked state, and the
    ''' setter keeps the button and the designer grid size (8 when on, 1 when off) in step, the same
    ''' mapping ToolClick uses.
    ''' </summary>
    Public Property AlignToGrid() As Boolean
        Get
            Return CType(UltraToolbarsManager1.Tools("Grid"), StateButtonTool).Checked
        End Get

        Set(ByVal Value As Boolean)
            CType(UltraToolbarsManager1.Tools("Grid"), StateButtonTool).Checked = Value
            If (Value = True) Then
                CtlFormDesigner1.SetGridSize(8)
            Else
                CtlFormDesigner1.SetGridSize(1)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Passed straight to the designer; FormClosing reads it back from the designer to persist it.
    ''' </summary>
    Public WriteOnly Property SplitterDistance() As Integer
        Set(ByVal value As Integer)
            CtlFormDesigner1.SplitterDistance = value
        End Set
    End Property

#End Region

#End Region

    ''' <summary>
    ''' Returns True if the designer raised an allowed Modified event or if g_bModified was set
    ''' while the dialog was open; g_bModified is cleared first so changes from earlier sessions do
    ''' not count.
    ''' </summary>
    Public Function ShowValDesign(ByVal oProject As CscProject, ByVal cscClass As CscClass, ByVal cscXDoc As CscXDocument, ByVal instanceId As Integer) As Boolean
        _instance = instanceId

        ' get dictionary names from the batch class
        g_Dictionaries = GetDictionaryNames(oProject)

        ' set the global project variable 
        g_oProject = oProject

        ' set modified to false before evaluating any actions
        g_bModified = False

        ' save the language setting so it can be restored when dialog closes
        Dim origLang As String = oProject.ActiveLanguage

        ' Checked before any designer setup, because the caption and the script wizard depend on
        ' _cscClass.
        If cscClass Is Nothing Then
            Throw New Exception("Invalid argument: Given cscClass cannot be nothing.")
        End If

        _modified = False

        ' The given batch class must be set to the form designer object.
        _cscClass = cscClass
        ' Project and document are given to the designer before the class and instance, and the
        ' viewer is initialized last, after everything it shows is set.
        CtlFormDesigner1.SetProject(oProject)
        CtlFormDesigner1.SetXDoc(cscXDoc)
        CtlFormDesigner1.Refresh()
        CtlFormDesigner1.SetClass(cscClass, instanceId)
        CtlFormDesigner1.InitViewer()

        ' Set the form caption.
        InternalSetFormCaption(g_oProject.ActiveLanguage)
        ' The viewer starts on the first page, so First and Previous start disabled. Next and Last
        ' are enabled only for a document with more than one page, so three pages enable them and
        ' a missing document disables them. AndAlso keeps CDoc from being read when cscXDoc is
        ' Nothing.
        UltraToolbarsManager1.Tools("FirstPage").SharedProps.Enabled = False
        UltraToolbarsManager1.Tools("PreviousPage").SharedProps.Enabled = False
        UltraToolbarsManager1.Tools("NextPage").SharedProps.Enabled = (Not cscXDoc Is Nothing AndAlso cscXDoc.CDoc.Pages.Count > 1)
        UltraToolbarsManager1.Tools("LastPage").SharedProps.Enabled = (Not cscXDoc Is Nothing AndAlso cscXDoc.CDoc.Pages.Count > 1)
        ' display the form modally
        ShowDialog()

        ' restore the language setting so that any RE updates done after script wizard work will work.
        oProject.ActiveLanguage = origLang

        ' Non-short-circuit Or on two plain flags; either one being True reports a change.
        Return (_modified Or g_bModified)
    End Function

#Region "Event handling"

    Private Sub UltraToolbarsManager1_BeforeToolbarListDropdown(ByVal sender As Object, ByVal e As BeforeToolbarListDropdownEventArgs) Handles UltraToolbarsManager1.BeforeToolbarListDropdown
        ' Cancels the toolbar list dropdown so the user cannot open the list of toolbars.
        e.Cancel = True
    End Sub

    Private Sub UltraToolbarsManager1_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick
        ' Handle toolbar button clicks...
        Dim key As String = e.Tool.Key
        ' Each size preset first restores the Normal window state, so that the new width and
        ' height take visible effect instead of only changing the restore bounds of a maximized
        ' window.
        If key = "800 x 600" Then
            WindowState = FormWindowState.Normal
            Width = 800
            Height = 600
        ElseIf key = "1024 x 768" Then
            WindowState = FormWindowState.Normal
            Width = 1024
            Height = 768
        ElseIf key = "1280 x 1024" Then
            WindowState = FormWindowState.Normal
            Width = 1280
            Height = 1024
        ElseIf key = "Help..." Then
            InternalHelp()
        ElseIf key = "Close" Then
            Close()
        ElseIf key = "Script Wizard" Then
            ShowScriptWizard()
        ElseIf key = "FirstPage" Then
            CtlFormDesigner1.GotoPage_First()
        ElseIf key = "PreviousPage" Then
            CtlFormDesigner1.GotoPage_Previous()
        ElseIf key = "NextPage" Then
            CtlFormDesigner1.GotoPage_Next()
        ElseIf key = "LastPage" Then
            CtlFormDesigner1.GotoPage_Last()
        ElseIf key = "Grid" Then
            ' By the time ToolClick fires, the state button has already toggled, so Checked holds
            ' the new state.
            If CType(e.Tool, StateButtonTool).Checked Then
                CtlFormDesigner1.SetGridSize(8)
            Else
                CtlFormDesigner1.SetGridSize(1)
            End If
        End If

    End Sub

    Private Sub CtlFormDesigner1_ActiveLanguageChanged(ByVal newActiveLanguageId As String) Handles CtlFormDesigner1.ActiveLanguageChanged
        InternalSetFormCaption(newActiveLanguageId)
    End Sub

    Private Sub CtlFormDesigner1_Modified() Handles CtlFormDesigner1.Modified
        ' Edits count only while the designer reports modification as allowed.
        If CtlFormDesigner1.ModifiedAllowed Then
            _modified = True
        End If
    End Sub

    ''' <summary>
    ''' A negative index means no current page; Next and Last are then offered whenever there is at
    ''' least one page. Otherwise, for index 0 of 3, First and Previous are off and Next and Last
    ''' are on, and for index 2 of 3, 2 + 1 &lt; 3 is false, so Next and Last are off.
    ''' </summary>
    Private Sub CtlFormDesigner1_PageNavigation(ByVal nPageIndex As Integer, ByVal nPageCount As Integer) Handles CtlFormDesigner1.PageNavigation
        If nPageIndex < 0 Then
            UltraToolbarsManager1.Tools("FirstPage").SharedProps.Enabled = False
            UltraToolbarsManager1.Tools("PreviousPage").SharedProps.Enabled = False
            UltraToolbarsManager1.Tools("NextPage").SharedProps.Enabled = (nPageCount > 0)
            UltraToolbarsManager1.Tools("LastPage").SharedProps.Enabled = (nPageCount > 0)
        Else
            UltraToolbarsManager1.Tools("FirstPage").SharedProps.Enabled = (nPageIndex > 0)
            UltraToolbarsManager1.Tools("PreviousPage").SharedProps.Enabled = (nPageIndex > 0)
            UltraToolbarsManager1.Tools("NextPage").SharedProps.Enabled = (nPageIndex + 1) < nPageCount
            UltraToolbarsManager1.Tools("LastPage").SharedProps.Enabled = (nPageIndex + 1) < nPageCount
        End If
    End Sub

#Region "Private methods"

    Private Sub InternalSetFormCaption(ByVal langId As String)
        Dim caption As String = String.Empty
        ' A non-empty language id gets its culture display name appended; GetCultureInfo throws
        ' for a name it does not recognise.
        If (Not String.IsNullOrEmpty(langId)) Then caption = " - " & CultureInfo.GetCultureInfo(langId).DisplayName
        ' The instance number appears in the caption only when the project has more than one
        ' validation instance.
        If g_oProject.ValidationInstances > 1 Then
            Me.Text = String.Format(My.Resources.frmValidationDesign_lng.Validation_Form_Design_For_Class_and_Instance, _cscClass.Name, _instance + 1) & caption
        Else
            Me.Text = String.Format(My.Resources.frmValidationDesign_lng.Validation_Form_Design_For_Class, _cscClass.Name) & caption
        End If
    End Sub

    Private Sub InternalHelp()
        ShowWebHelp(CONTEXTID, "ProjectBuilder", Galtarix.Mailroom.Common.GetWebHelpRegistryPath(_oem.RegSection), "HelpRootPath", m_sMsgBoxTitle)
    End Sub

    Private Sub ShowScriptWizard()
        ' Opens the wizard owned by this window, for the same class and instance the designer
        ' shows.
        dlgValidationScriptWizard.DisplayScriptWizardDialog(Me, _cscClass, _instance)
    End Sub

#End Region


    Private Sub frmValidationDesign_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Nothing is saved while minimized, so a minimized size and position are not stored for
        ' the next session. Grid alignment is stored as whether the designer grid size equals 8,
        ' which matches the mapping used by AlignToGrid.
        If WindowState <> FormWindowState.Minimized Then
            RegistryAccessor.Instance.SetValue(_regRoot & "\\" & _regSection, "ValidationDesignWindowState", WindowState)
            RegistryAccessor.Instance.SetValue(_regRoot & "\\" & _regSection, "ValidationDesignXPos", Location.X)
            RegistryAccessor.Instance.SetValue(_regRoot & "\\" & _regSection, "ValidationDesignYPos", Location.Y)
            RegistryAccessor.Instance.SetValue(_regRoot & "\\" & _regSection, "ValidationDesignWidth", Size.Width)
            RegistryAccessor.Instance.SetValue(_regRoot & "\\" & _regSection, "ValidationDesignHeight", Size.Height)
            RegistryAccessor.Instance.SetValue(_regRoot & "\\" & _regSection, "ValidationDesignSplitterDist", CtlFormDesigner1.SplitterDistance)
            RegistryAccessor.Instance.SetValue(_regRoot & "\\" & _regSection, "ValidationDesignAlignToGrid", (CtlFormDesigner1.GetGridSize() = 8))
        End If
    End Sub

    Private Sub frmValidationDesign_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F1 opens the same help as the Help menu item.
        If e.KeyCode = Keys.F1 Then
            InternalHelp()
        End If
    End Sub

    Private Sub frmValidationDesign_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Localization runs once, when the form loads.
        LocalizeMenu()
    End Sub

#End Region

End Class
