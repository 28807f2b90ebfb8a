' Hosts a Basic script IDE ActiveX control in a form with a toolbar-manager menu. It keeps the
' editor's font, tab width, view toggles and window bounds in the registry, in a "Script" section
' under a root that the caller supplies. The constructor only sets localized menu captions.
' ShowScriptWindow must supply the project and the registry root before Init loads the settings
' and the form is shown, and PreInitializeScriptWindow can create the window off-screen
' beforehand. Menu clicks are forwarded to the control as menu commands, and each top-level menu
' re-reads its enabled and checked states from the control just before it opens. Closing becomes
' hiding: settings are read back from the control and saved, so the same instance is reused, while
' control events for edits, sheet switches and macro runs are relayed to the owner through this
' form's own events.
Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports Galtarix.Shared
Imports Galtarix.Transformation.Shared.Registry
Imports Galtarix.Transformation.Shared

''' <summary>
''' The fields cache settings between the registry load in InitializeScriptSettings and the save in
''' SaveScriptSettings; while the window is open the IDE control holds the live values, and they are
''' copied back into the fields only when the form closes.
''' </summary>
Public Class frmScript
    Inherits System.Windows.Forms.Form

#Region "Constants"
    ''' <summary>
    ''' Subkey name placed under the caller's registry root in every settings read and write.
    ''' </summary>
    Private Const REG_SECTION As String = "Script"
    ''' <summary>
    ''' Default point size used when no Size entry can be read; with DFLT_FONT it forms the initial
    ''' editor font.
    ''' </summary>
    Private Const DFLT_FONT_SIZE As Integer = 10
    Private Const DFLT_FONT As String = "Courier New"
    ''' <summary>
    ''' 0 is FontStyle.Regular, the style used when no Style entry can be read.
    ''' </summary>
    Private Const DFLT_FONT_STYLE As Integer = 0
    ''' <summary>
    ''' Default tab width; Init builds the state-button key "TabWidth4" from it, and only widths 1
    ''' to 8 have matching menu tools.
    ''' </summary>
    Private Const DFLT_TABWIDTH As Integer = 4
    Private Const DFLT_VIEWTOOLBAR As Boolean = True 'Shows the derived toolbar?
    Private Const DFLT_VIEWSTATUSBAR As Boolean = True 'Shows the status bar?
    Private Const DFLT_VIEWEDITBUTTONS As Boolean = False 'Show the Undo and Redo buttons on the toolbar?
    Private Const DFLT_VIEWALWAYSSPLIT As Boolean = False 'Keep the IDE split even if both panes are empty?
    Private Const DFLT_EDITTABASSPACES As Boolean = False 'When the Tab key is pressed, use tabs?
    ''' <summary>
    ''' Fallback bounds in pixels used when the registry has no entries; Init applies them as the
    ''' form's Location and Size.
    ''' </summary>
    Private Const DFLT_HEIGHT As Integer = 450 'Window height
    Private Const DFLT_WIDTH As Integer = 500 'Window width
    Private Const DFLT_TOP As Integer = 100 'Top screen position
    Private Const DFLT_LEFT As Integer = 100 'Left screen position
    ''' <summary>
    ''' 0 is FormWindowState.Normal, the state used on a first start.
    ''' </summary>
    Private Const DFLT_WINDOWSTATE As Integer = 0 'Window state

#End Region

#Region "Private Variables"
    ''' <summary>
    ''' Font last applied to the IDE control; rebuilt from name, size and style at load and replaced
    ''' by the control's own font object when the window closes.
    ''' </summary>
    Private m_UserFont As Font
    ''' <summary>
    ''' Font name, whole-point size and style as persisted in the registry, filled at load and
    ''' refreshed from the control on close.
    ''' </summary>
    Private m_sFont As String
    Private m_nSize As Integer
    Private m_eStyle As FontStyle
    'Tab Width
    Private m_nTabWidth As Integer
    'Toolbar State
    Private m_bViewToolbar As Boolean
    'Status Bar State
    Private m_bViewStatusbar As Boolean
    'Edit Buttons
    Private m_bViewEditButtons As Boolean
    'Always Split?
    Private m_bViewAlwaysSplit As Boolean
    'Tab As Spaces
    Private m_bEditTabAsSpaces As Boolean
    ''' <summary>
    ''' Restored window bounds; the Closing handler overwrites height and width only when they are
    ''' positive, so a zero size keeps the previous values.
    ''' </summary>
    Private m_nHeight As Integer
    Private m_nWidth As Integer
    Private m_nTop As Integer
    Private m_nLeft As Integer
    ''' <summary>
    ''' Integer copy of FormWindowState, kept as a number so it can be written to and read from the
    ''' registry.
    ''' </summary>
    Private m_nWindowState As Integer
    ''' <summary>
    ''' Becomes True at the first Activated event and is never reset; until then Resize skips the
    ''' stop-script prompt and SaveScriptSettings writes nothing, since the fields may still hold
    ''' their initial zeros.
    ''' </summary>
    Private m_bOpened As Boolean = False
    ''' <summary>
    ''' Registry root passed to ShowScriptWindow; in VB both an empty string and Nothing compare
    ''' equal to String.Empty, and in either case SaveScriptSettings skips writing.
    ''' </summary>
    Private _regRoot As String
#End Region

#Region "Help"
    ''' <summary>
    ''' Compiled help file looked up by ShowApiHelp, first in a Transformation subfolder of the
    ''' entry assembly's directory and then in that directory itself.
    ''' </summary>
    Private Const API_DOCU As String = "ApiDocu.chm"
#End Region

#Region "Private Variables for Script IDE"
    ''' <summary>
    ''' Project passed in by ShowScriptWindow; the Change handler asks it which class the active
    ''' script sheet belongs to, so it must be set before any edit is reported.
    ''' </summary>
    Private m_oProject As Galtarix.Cascade.Project.CscProject
#End Region

#Region "Events"
    ''' <summary>
    ''' Raised from the form's Closed handler.
    ''' </summary>
    Public Event ScriptClosed()
    ''' <summary>
    ''' Raised from the control's Change handler with the class name, empty flag and class flag that
    ''' the project filled in for the active sheet.
    ''' </summary>
    Public Event ScriptChanged(ByVal ClassName As String, ByVal bEmpty As Boolean, ByVal bIsClass As Boolean)
    Public Event ActiveSheetChange(ByRef sClassName As String)
    ''' <summary>
    ''' Raised while building the window title; the handler fills sClassName by reference, and an
    ''' empty result leads to the "ClassID n" fallback.
    ''' </summary>
    Public Event GetClassNameFromClassID(ByVal ClassId As Integer, ByRef sClassName As String)
    ''' <summary>
    ''' This and ScriptMacroEnd are straight relays of the control's MacroBegin and MacroEnd events,
    ''' letting the owner react while a script runs.
    ''' </summary>
    Public Event ScriptMacroBegin()
    Public Event ScriptMacroEnd()
#End Region

#Region "Methods based on ScriptForm from OEM"

    ''' <summary>
    ''' Builds the designer controls and sets the localized captions; settings and project are not
    ''' loaded here, so a newly constructed form has no registry root until ShowScriptWindow is
    ''' called.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'set text with localized strings
        LocalizeMenu()
    End Sub

    ''' <summary>
    ''' Main entry point for showing the editor; the project and root are stored first because Init
    ''' reads the registry under _regRoot and the Change handler needs the project.
    ''' </summary>
    Public Sub ShowScriptWindow(ByVal project As Galtarix.Cascade.Project.CscProject, ByVal registryRootPath As String)
        m_oProject = project
        _regRoot = registryRootPath
        ' Uses the width kept in the field: on the first call it is still 0, the key "TabWidth0"
        ' matches no case and nothing is sent, while on later calls it reapplies the width
        ' captured at the last close.
        SetTabWidth("TabWidth" & CStr(m_nTabWidth))
        ' Init reloads every setting from the registry on each show, so values written at the last
        ' close are picked up again.
        Init()
        MyBase.Show()
    End Sub

    ''' <summary>
    ''' Exposes the underlying control object behind the ActiveX wrapper, so the owner can drive the
    ''' IDE through its own API.
    ''' </summary>
    Public ReadOnly Property ScriptControl() As Galtarix.WinWrapBasic.BasicIdeCtl
        Get
            ScriptControl = AxBasicIdeCtl1.GetOcx
        End Get
    End Property

    ''' <summary>
    ''' Forces the window handle and the hosted control to be created without the user seeing them:
    ''' the form is shown at 8000,8000, far outside a usual desktop, and hidden at once. The first
    ''' Show also raises Load, so the menus are synced here as well.
    ''' </summary>
    Public Sub PreInitializeScriptWindow()
        ' The taskbar entry is suppressed during the brief show so no button flashes, and it is
        ' turned back on after hiding so a later visible show gets one.
        ShowInTaskbar = False
        Location = New System.Drawing.Point(8000, 8000)
        ' A manual start position makes Show keep the off-screen Location instead of computing
        ' one.
        StartPosition = System.Windows.Forms.FormStartPosition.Manual
        WindowState = System.Windows.Forms.FormWindowState.Normal ' force initialization even if it was minimized before
        ShowInTaskbar = False
        MyBase.Show()
        Me.Hide()
        ShowInTaskbar = True
    End Sub

#Region "Private Methods"

    ''' <summary>
    ''' Applies the loaded bounds to the form; it must run after InitializeScriptSettings because
    ''' Location, Size and WindowState come from the fields that method fills.
    ''' </summary>
    Private Sub Init()

        InitializeScriptSettings()
        ' load Toolbar, Statusbar settings

        Me.Location = New System.Drawing.Point(m_nLeft, m_nTop)
        Me.Size = New System.Drawing.Size(m_nWidth, m_nHeight)
        ' The stored Integer is assigned straight to WindowState, where 0, 1 and 2 mean Normal,
        ' Minimized and Maximized, so a window closed maximized reopens maximized.
        Me.WindowState = m_nWindowState
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        ' When IsWindowVisible returns False, the corner falls back to 100,100, the same as the
        ' defaults, while the stored size is kept.
        If Not IsWindowVisible(Me) Then
            Me.Top = 100
            Me.Left = 100
        End If
    End Sub

    ''' <summary>
    ''' Sets every menu and toolbar caption from the localized resource class. The tool keys here
    ''' are the same strings used by utmMain_ToolClick, utmMain_BeforeToolActivate and the
    ''' Initialize menu methods, so a renamed tool must be changed in all of them.
    ''' </summary>
    Private Sub LocalizeMenu()
        'set text with localized strings
        utmMain.Tools("File").SharedProps.Caption = frmScript_lng.MenuFile
        utmMain.Tools("Print").SharedProps.Caption = frmScript_lng.MenuPrint
        utmMain.Tools("PrintSetup").SharedProps.Caption = frmScript_lng.MenuPrintSetup
        utmMain.Tools("Font").SharedProps.Caption = frmScript_lng.MenuFont
        utmMain.Tools("CloseWindow").SharedProps.Caption = frmScript_lng.MenuCloseWindow
        utmMain.Tools("Edit").SharedProps.Caption = frmScript_lng.MenuEdit
        utmMain.Tools("Undo").SharedProps.Caption = frmScript_lng.MenuUndo
        utmMain.Tools("Redo").SharedProps.Caption = frmScript_lng.MenuRedo
        utmMain.Tools("Cut").SharedProps.Caption = frmScript_lng.MenuCut
        utmMain.Tools("Copy").SharedProps.Caption = frmScript_lng.MenuCopy
        utmMain.Tools("Paste").SharedProps.Caption = frmScript_lng.MenuPaste
        utmMain.Tools("Delete").SharedProps.Caption = frmScript_lng.MenuDelete
        utmMain.Tools("SelectAll").SharedProps.Caption = frmScript_lng.MenuSelectAll
        utmMain.Tools("Indent").SharedProps.Caption = frmScript_lng.MenuIndent
        utmMain.Tools("Outdent").SharedProps.Caption = frmScript_lng.MenuOutdent
        utmMain.Tools("Find").SharedProps.Caption = frmScript_lng.MenuFind
        utmMain.Tools("Replace").SharedProps.Caption = frmScript_lng.MenuReplace
        utmMain.Tools("Again").SharedProps.Caption = frmScript_lng.MenuAgain
        utmMain.Tools("CompleteWord").SharedProps.Caption = frmScript_lng.MenuCompleteWord
        utmMain.Tools("ParameterInfo").SharedProps.Caption = frmScript_lng.MenuParameterInfo
        utmMain.Tools("UserDialog").SharedProps.Caption = frmScript_lng.MenuUserDialog
        utmMain.Tools("References").SharedProps.Caption = frmScript_lng.MenuReferences
        utmMain.Tools("Debug").SharedProps.Caption = frmScript_lng.MenuDebug
        utmMain.Tools("StepInto").SharedProps.Caption = frmScript_lng.MenuStepInto
        utmMain.Tools("StepOver").SharedProps.Caption = frmScript_lng.MenuStepOver
        utmMain.Tools("StepOut").SharedProps.Caption = frmScript_lng.MenuStepOut
        utmMain.Tools("SteptoCursor").SharedProps.Caption = frmScript_lng.MenuSteptoCursor
        utmMain.Tools("ToggleBreak").SharedProps.Caption = frmScript_lng.MenuToggleBreak
        utmMain.Tools("ClearAllBreaks").SharedProps.Caption = frmScript_lng.MenuClearAllBreaks
        utmMain.Tools("QuickWatch").SharedProps.Caption = frmScript_lng.MenuQuickWatch
        utmMain.Tools("AddWatch").SharedProps.Caption = frmScript_lng.MenuAddWatch
        utmMain.Tools("Browse").SharedProps.Caption = frmScript_lng.MenuBrowse
        utmMain.Tools("SetNextStatement").SharedProps.Caption = frmScript_lng.MenuSetNextStatement
        utmMain.Tools("ShowNextStatement").SharedProps.Caption = frmScript_lng.MenuShowNextStatement
        utmMain.Tools("Help").SharedProps.Caption = frmScript_lng.MenuHelp
        utmMain.Tools("EditorHelp").SharedProps.Caption = frmScript_lng.MenuEditorHelp
        utmMain.Tools("LanguageHelp").SharedProps.Caption = frmScript_lng.MenuLanguageHelp
        utmMain.Tools("TopicSearch").SharedProps.Caption = frmScript_lng.MenuTopicSearch
        utmMain.Tools("Properties").SharedProps.Caption = frmScript_lng.MenuProperties
        utmMain.Tools("View").SharedProps.Caption = frmScript_lng.MenuView
        utmMain.Tools("Immediate").SharedProps.Caption = frmScript_lng.MenuImmediate
        utmMain.Tools("Watch").SharedProps.Caption = frmScript_lng.MenuWatch
        utmMain.Tools("Stack").SharedProps.Caption = frmScript_lng.MenuStack
        utmMain.Tools("Loaded").SharedProps.Caption = frmScript_lng.MenuLoaded
        utmMain.Tools("Toolbar").SharedProps.Caption = frmScript_lng.MenuToolbar
        utmMain.Tools("Statusbar").SharedProps.Caption = frmScript_lng.MenuStatusbar
        utmMain.Tools("EditButtons").SharedProps.Caption = frmScript_lng.MenuEditButtons
        utmMain.Tools("AlwaysSplit").SharedProps.Caption = frmScript_lng.MenuAlwaysSplit
        utmMain.Tools("TabWidth").SharedProps.Caption = frmScript_lng.MenuTabWidth
        utmMain.Tools("TabWidth1").SharedProps.Caption = frmScript_lng.MenuTabWidth1
        utmMain.Tools("TabWidth2").SharedProps.Caption = frmScript_lng.MenuTabWidth2
        utmMain.Tools("TabWidth3").SharedProps.Caption = frmScript_lng.MenuTabWidth3
        utmMain.Tools("TabWidth4").SharedProps.Caption = frmScript_lng.MenuTabWidth4
        utmMain.Tools("TabWidth5").SharedProps.Caption = frmScript_lng.MenuTabWidth5
        utmMain.Tools("TabWidth6").SharedProps.Caption = frmScript_lng.MenuTabWidth6
        utmMain.Tools("TabWidth7").SharedProps.Caption = frmScript_lng.MenuTabWidth7
        utmMain.Tools("TabWidth8").SharedProps.Caption = frmScript_lng.MenuTabWidth8
        utmMain.Tools("TabAsSpaces").SharedProps.Caption = frmScript_lng.MenuTabAsSpaces
        utmMain.Tools("ScriptDocumentation").SharedProps.Caption = frmScript_lng.MenuScriptDocumentation
        utmMain.Tools("ApiDocumentation").SharedProps.Caption = frmScript_lng.MenuApiDocumentation

        'set accelerator keys with current keyboard layout
        DefineAcceleratorKeys(utmMain, "SOFTWARE\Galtarix\Transformation\4.0\Languages")
    End Sub

    ''' <summary>
    ''' Loads each setting from the registry into its field and pushes the values into the control
    ''' and the state buttons. Every value follows one pattern: the field and a temporary are preset
    ''' to the default, the registry is read with the same default, and the result is copied to the
    ''' field. On Error Resume Next skips any failing statement, so a read that throws leaves the
    ''' temporary at its default and the remaining settings keep loading.
    ''' </summary>
    Private Sub InitializeScriptSettings()
        Dim Temp As Integer
        Dim TempFont As String
        Dim TempStyle As FontStyle

        On Error Resume Next

        m_nHeight = DFLT_HEIGHT
        Temp = DFLT_HEIGHT
        ' Example: a stored Height of 600 sets m_nHeight to 600; if the read throws, the
        ' assignment is skipped, Temp stays 450 and m_nHeight becomes 450.
        Temp = Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.GetValue(_regRoot & "\\" & REG_SECTION, "Height", DFLT_HEIGHT)
        m_nHeight = Temp

        m_nWidth = DFLT_WIDTH
        Temp = DFLT_WIDTH
        Temp = Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.GetValue(_regRoot & "\\" & REG_SECTION, "Width", DFLT_WIDTH)
        m_nWidth = Temp

        m_nTop = DFLT_TOP
        Temp = DFLT_TOP
        Temp = Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.GetValue(_regRoot & "\\" & REG_SECTION, "Top", DFLT_TOP)
        m_nTop = Temp

        m_nLeft = DFLT_LEFT
        Temp = DFLT_LEFT
        Temp = Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.GetValue(_regRoot & "\\" & REG_SECTION, "Left", DFLT_LEFT)
        m_nLeft = Temp

        m_nWindowState = DFLT_WINDOWSTATE
        Temp = DFLT_WINDOWSTATE
        Temp = Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.GetValue(_regRoot & "\\" & REG_SECTION, "WindowState", DFLT_WINDOWSTATE)
        m_nWindowState = Temp

        m_sFont = DFLT_FONT
        TempFont = DFLT_FONT
        ' The name is used as read; System.Drawing.Font substitutes a default family when the name
        ' is not installed, so an unknown name does not stop loading.
        TempFont = Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.GetValue(_regRoot & "\\" & REG_SECTION, "Font", DFLT_FONT)
        m_sFont = TempFont

        m_nSize = DFLT_FONT_SIZE
        Temp = DFLT_FONT_SIZE
        Temp = Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.GetValue(_regRoot & "\\" & REG_SECTION, "Size", DFLT_FONT_SIZE)
        m_nSize = Temp

        m_eStyle = FontStyle.Regular
        TempStyle = FontStyle.Regular
        ' Style comes back as the number written by SaveScriptSettings, where CStr of the enum
        ' gives its integer value, so Bold plus Italic round-trips as 3.
        TempStyle = Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.GetValue(_regRoot & "\\" & REG_SECTION, "Style", DFLT_FONT_STYLE)
        m_eStyle = TempStyle

        'create new font with selected settings
        m_UserFont = New Font(m_sFont, m_nSize, m_eStyle)

        'set font for IDE
        AxBasicIdeCtl1.Font = m_UserFont

        m_nTabWidth = DFLT_TABWIDTH
        Temp = DFLT_TABWIDTH
        Temp = Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.GetValue(_regRoot & "\\" & REG_SECTION, "TabWidth", DFLT_TABWIDTH)
        m_nTabWidth = Temp

        Dim MenuTool As Infragistics.Win.UltraWinToolbars.StateButtonTool
        ' The stored width selects the matching state button, so 4 checks "TabWidth4"; a value
        ' outside 1 to 8 finds no such tool, the error is skipped and the width is still handed to
        ' the control below.
        MenuTool = CType(utmMain.Tools("TabWidth" & CStr(m_nTabWidth)), Infragistics.Win.UltraWinToolbars.StateButtonTool)
        MenuTool.Checked = True

        ' The width reaches the control twice, once through the TabWidth property and once through
        ' the matching menu command in SetTabWidth.
        AxBasicIdeCtl1.TabWidth = m_nTabWidth

        SetTabWidth("TabWidth" & m_nTabWidth.ToString)

        'create new font with selected settings
        m_UserFont = New Font(m_sFont, m_nSize, m_eStyle)

        'set font for IDE
        AxBasicIdeCtl1.Font = m_UserFont

        m_bViewToolbar = True
        ' Temp is an Integer, so True is held in it as -1 and False as 0; assigning it back to the
        ' Boolean field turns any nonzero value into True, which matches SaveScriptSettings
        ' writing CInt(True) as -1.
        Temp = DFLT_VIEWTOOLBAR
        Temp = Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.GetValue(_regRoot & "\\" & REG_SECTION, "Toolbar", DFLT_VIEWTOOLBAR)
        m_bViewToolbar = Temp

        Dim StateTool As Infragistics.Win.UltraWinToolbars.StateButtonTool
        StateTool = CType(utmMain.Tools("Toolbar"), Infragistics.Win.UltraWinToolbars.StateButtonTool)

        If StateTool.Checked <> m_bViewToolbar Then
            StateTool.Checked = m_bViewToolbar
        End If

        m_bViewStatusbar = True
        Temp = DFLT_VIEWSTATUSBAR
        Temp = Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.GetValue(_regRoot & "\\" & REG_SECTION, "Statusbar", DFLT_VIEWSTATUSBAR)
        m_bViewStatusbar = Temp

        StateTool = CType(utmMain.Tools("Statusbar"), Infragistics.Win.UltraWinToolbars.StateButtonTool)
        StateTool.Checked = m_bViewStatusbar

        m_bViewEditButtons = False
        Temp = DFLT_VIEWEDITBUTTONS
        Temp = Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.GetValue(_regRoot & "\\" & REG_SECTION, "EditButtons", DFLT_VIEWEDITBUTTONS)
        m_bViewEditButtons = Temp

        StateTool = CType(utmMain.Tools("EditButtons"), Infragistics.Win.UltraWinToolbars.StateButtonTool)

        If StateTool.Checked <> m_bViewEditButtons Then
            StateTool.Checked = m_bViewEditButtons
        End If

        m_bViewAlwaysSplit = False
        Temp = DFLT_VIEWALWAYSSPLIT
        Temp = Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.GetValue(_regRoot & "\\" & REG_SECTION, "AlwaysSplit", DFLT_VIEWALWAYSSPLIT)
        m_bViewAlwaysSplit = Temp

        StateTool = CType(utmMain.Tools("AlwaysSplit"), Infragistics.Win.UltraWinToolbars.StateButtonTool)

        If StateTool.Checked <> m_bViewAlwaysSplit Then
            StateTool.Checked = m_bViewAlwaysSplit
        End If

        m_bEditTabAsSpaces = False
        Temp = DFLT_EDITTABASSPACES
        Temp = Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.GetValue(_regRoot & "\\" & REG_SECTION, "TabAsSpaces", DFLT_EDITTABASSPACES)
        m_bEditTabAsSpaces = Temp

        StateTool = CType(utmMain.Tools("TabAsSpaces"), Infragistics.Win.UltraWinToolbars.StateButtonTool)

        If StateTool.Checked <> m_bEditTabAsSpaces Then
            StateTool.Checked = m_bEditTabAsSpaces
        End If

    End Sub

    ''' <summary>
    ''' Writes the cached fields, not the live control, so it has to follow the capture step in the
    ''' Closing handler. It does nothing before the first activation and nothing when no registry
    ''' root was given. Numbers are written as strings and view flags as CInt of the Boolean, True
    ''' as -1 and False as 0.
    ''' </summary>
    Private Sub SaveScriptSettings()

        If Not m_bOpened Then
            Exit Sub
        End If
        If _regRoot = String.Empty Then
            Exit Sub
        End If

        ' save Font settings 
        Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.SetValue(_regRoot & "\\" & REG_SECTION, "Font", m_sFont)
        Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.SetValue(_regRoot & "\\" & REG_SECTION, "Size", CStr(m_nSize))
        Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.SetValue(_regRoot & "\\" & REG_SECTION, "Style", CStr(m_eStyle))

        ' save Toolbar, Tab Width, and Statusbar settings 
        Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.SetValue(_regRoot & "\\" & REG_SECTION, "Toolbar", CInt(m_bViewToolbar))
        Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.SetValue(_regRoot & "\\" & REG_SECTION, "TabWidth", CStr(m_nTabWidth))
        Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.SetValue(_regRoot & "\\" & REG_SECTION, "Statusbar", CInt(m_bViewStatusbar))
        Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.SetValue(_regRoot & "\\" & REG_SECTION, "EditButtons", CInt(m_bViewEditButtons))
        Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.SetValue(_regRoot & "\\" & REG_SECTION, "AlwaysSplit", CInt(m_bViewAlwaysSplit))
        Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.SetValue(_regRoot & "\\" & REG_SECTION, "TabAsSpaces", CInt(m_bEditTabAsSpaces))

        ' Save the window size before closing, for next time window is opened 
        Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.SetValue(_regRoot & "\\" & REG_SECTION, "Height", CStr(m_nHeight))
        Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.SetValue(_regRoot & "\\" & REG_SECTION, "Width", CStr(m_nWidth))
        Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.SetValue(_regRoot & "\\" & REG_SECTION, "Top", CStr(m_nTop))
        Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.SetValue(_regRoot & "\\" & REG_SECTION, "Left", CStr(m_nLeft))

        'save the window state if was minimized/maximized/normal
        Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.SetValue(_regRoot & "\\" & REG_SECTION, "WindowState", CStr(m_nWindowState))

    End Sub

    ''' <summary>
    ''' Refreshes the Edit menu from the control's current command state; it runs at load and again
    ''' each time the Edit menu is about to open, so items such as Cut and Copy reflect the moment
    ''' of opening.
    ''' </summary>
    Private Sub InitializeEditMenu()

        'Enable ALL Toolbar Edit buttons
        Enable_Menu(utmMain.Tools("Undo"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdUndo)
        Enable_Menu(utmMain.Tools("Redo"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdRedo)
        Enable_Menu(utmMain.Tools("Cut"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdCut)
        Enable_Menu(utmMain.Tools("Copy"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdCopy)
        Enable_Menu(utmMain.Tools("Paste"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdPaste)
        Enable_Menu(utmMain.Tools("Delete"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdDelete)
        Enable_Menu(utmMain.Tools("SelectAll"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdSelectAll)
        Enable_Menu(utmMain.Tools("Indent"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdIndent)
        Enable_Menu(utmMain.Tools("Outdent"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdUnindent)
        Enable_Menu(utmMain.Tools("TabAsSpaces"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdTabAsSpaces)
        Enable_Menu(utmMain.Tools("Find"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdFind)
        Enable_Menu(utmMain.Tools("Replace"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdReplace)
        Enable_Menu(utmMain.Tools("Again"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdFindAgain)
        Enable_Menu(utmMain.Tools("CompleteWord"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdCompleteWord)
        Enable_Menu(utmMain.Tools("ParameterInfo"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdParameterInfo)
        Enable_Menu(utmMain.Tools("UserDialog"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdDialogEditor)
        Enable_Menu(utmMain.Tools("References"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdFormEditor)
        Enable_Menu(utmMain.Tools("Properties"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdProperties)

        ' TabAsSpaces is a toggle, so besides being enabled it also gets its check mark from the
        ' control.
        Check_Menu(CType(utmMain.Tools("TabAsSpaces"), Infragistics.Win.UltraWinToolbars.StateButtonTool), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdTabAsSpaces)

    End Sub

    ''' <summary>
    ''' All three File entries take their enabled state from the print command, so they are enabled
    ''' or disabled together.
    ''' </summary>
    Private Sub InitializeFileMenu()
        'Enable File Menu items
        Enable_Menu(utmMain.Tools("Print"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdPrint) 'Print
        Enable_Menu(utmMain.Tools("PrintSetup"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdPrint) 'PrintSetup
        Enable_Menu(utmMain.Tools("CloseWindow"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdPrint) 'Close
    End Sub

    ''' <summary>
    ''' Enables the view entries and copies the check marks of the pane and bar toggles from the
    ''' control; Font is only enabled, as it has no check mark to sync.
    ''' </summary>
    Private Sub InitializeViewMenu()
        'Enable View Menu items
        Enable_Menu(utmMain.Tools("Immediate"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdImmediateWindow) 'ShowImmediate
        Enable_Menu(utmMain.Tools("Watch"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdWatchWindow) 'ShowWatch
        Enable_Menu(utmMain.Tools("Stack"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdStackWindow) 'ShowStack
        Enable_Menu(utmMain.Tools("Loaded"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdLoadedWindow) 'ShowLoaded
        Enable_Menu(utmMain.Tools("Toolbar"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdToolbar) 'ViewToolbar
        Enable_Menu(utmMain.Tools("Statusbar"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdStatus) 'ViewStatusbar
        Enable_Menu(utmMain.Tools("EditButtons"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdEditTools) 'Edit Buttons
        Enable_Menu(utmMain.Tools("AlwaysSplit"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdAlwaysSplit) 'Always Split
        Enable_Menu(utmMain.Tools("Font"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdFont) 'Select Font

        'Enable menuitems and sync state with toolbars
        Check_Menu(CType(utmMain.Tools("Immediate"), Infragistics.Win.UltraWinToolbars.StateButtonTool), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdImmediateWindow)
        Check_Menu(CType(utmMain.Tools("Watch"), Infragistics.Win.UltraWinToolbars.StateButtonTool), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdWatchWindow)
        Check_Menu(CType(utmMain.Tools("Stack"), Infragistics.Win.UltraWinToolbars.StateButtonTool), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdStackWindow)
        Check_Menu(CType(utmMain.Tools("Loaded"), Infragistics.Win.UltraWinToolbars.StateButtonTool), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdLoadedWindow)
        Check_Menu(CType(utmMain.Tools("Toolbar"), Infragistics.Win.UltraWinToolbars.StateButtonTool), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdToolbar)
        Check_Menu(CType(utmMain.Tools("Statusbar"), Infragistics.Win.UltraWinToolbars.StateButtonTool), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdStatus)
        Check_Menu(CType(utmMain.Tools("EditButtons"), Infragistics.Win.UltraWinToolbars.StateButtonTool), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdEditTools)
        Check_Menu(CType(utmMain.Tools("AlwaysSplit"), Infragistics.Win.UltraWinToolbars.StateButtonTool), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdAlwaysSplit)
    End Sub

    ''' <summary>
    ''' Only the enabled state is synced for the width entries; their check marks are set in
    ''' InitializeScriptSettings from the stored width.
    ''' </summary>
    Private Sub InitializeTabWidthMenu()
        'Enable TabWidth Menu items
        Enable_Menu(utmMain.Tools("TabWidth1"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdTabWidth1) ' Tab Width 1-8
        Enable_Menu(utmMain.Tools("TabWidth2"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdTabWidth2) ' Tab Width 1-8
        Enable_Menu(utmMain.Tools("TabWidth3"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdTabWidth3) ' Tab Width 1-8
        Enable_Menu(utmMain.Tools("TabWidth4"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdTabWidth4) ' Tab Width 1-8
        Enable_Menu(utmMain.Tools("TabWidth5"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdTabWidth5) ' Tab Width 1-8
        Enable_Menu(utmMain.Tools("TabWidth6"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdTabWidth6) ' Tab Width 1-8
        Enable_Menu(utmMain.Tools("TabWidth7"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdTabWidth7) ' Tab Width 1-8
        Enable_Menu(utmMain.Tools("TabWidth8"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdTabWidth8) ' Tab Width 1-8
    End Sub

    ''' <summary>
    ''' Debug entries are re-read from the control each time the Debug menu opens, so their state
    ''' follows the control at that moment.
    ''' </summary>
    Private Sub InitializeDebugMenu()
        'Enable Debug Menu items
        Enable_Menu(utmMain.Tools("StepInto"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdStepInto) 'StepInto
        Enable_Menu(utmMain.Tools("StepOver"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdStepOver) 'StepOver
        Enable_Menu(utmMain.Tools("StepOut"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdStepOut) 'StepOut
        Enable_Menu(utmMain.Tools("SteptoCursor"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdStepToCursor) 'StepToCursor
        Enable_Menu(utmMain.Tools("ToggleBreak"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdBreakpoint) 'ToggleBreak
        Enable_Menu(utmMain.Tools("ClearAllBreaks"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdClearAllBreakpoints) 'ClearAllBreaks
        Enable_Menu(utmMain.Tools("QuickWatch"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdQuickWatch) 'QuickWatch
        Enable_Menu(utmMain.Tools("AddWatch"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdAddWatch) 'AddWatch
        Enable_Menu(utmMain.Tools("Browse"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdBrowse) 'Browse
        Enable_Menu(utmMain.Tools("SetNextStatement"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdSetNextStatement) 'SetNextStatement
        Enable_Menu(utmMain.Tools("ShowNextStatement"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdShowNextStatement) 'ShowNextStatement
    End Sub

    ''' <summary>
    ''' Syncs the three help entries that map to control commands; ScriptDocumentation and
    ''' ApiDocumentation are handled by this form and need no sync.
    ''' </summary>
    Private Sub InitializeHelpMenu()
        'Enable Help Menu items
        Enable_Menu(utmMain.Tools("EditorHelp"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdFirstKOFAXMENUCOMMAND) 'EditorHelp
        Enable_Menu(utmMain.Tools("LanguageHelp"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdLookupHelp) 'LanguageHelp
        Enable_Menu(utmMain.Tools("TopicSearch"), Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdSearchMSDN) 'TopicSearch
    End Sub

    ''' <summary>
    ''' Full refresh of all menus, run from the Load handler; afterwards utmMain_BeforeToolActivate
    ''' refreshes one menu at a time.
    ''' </summary>
    Private Sub InitializeMenus()
        'Initialize File Menu items
        InitializeFileMenu()

        'Initialize Edit Menu items
        InitializeEditMenu()

        'Initialize View Menu items
        InitializeViewMenu()

        'Initialize TabWidth Menu items
        InitializeTabWidthMenu()

        'Initialize Debug Menu items
        InitializeDebugMenu()

        'Initialize Help Menu items
        InitializeHelpMenu()
    End Sub

#End Region

#Region "ScriptForm Events"

    ''' <summary>
    ''' Activation marks the form as opened, which arms the minimize prompt in Resize and lets
    ''' SaveScriptSettings write; opacity is reset to full each time the form becomes active.
    ''' </summary>
    Private Sub frmScript_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Me.Opacity = 1

        m_bOpened = True
    End Sub

    ''' <summary>
    ''' Guards against minimizing while a script is paused in the IDE. Any answer but Yes, including
    ''' Cancel, restores the window to Normal and leaves the script as it is; Yes stops the script
    ''' and the minimize goes ahead.
    ''' </summary>
    Private Sub frmScript_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If m_bOpened Then

            If Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Then
                If AxBasicIdeCtl1.Pause Then
                    If MsgBox(frmScript_lng.AskStopScript, MsgBoxStyle.Question Or MsgBoxStyle.YesNoCancel, MsgBoxTitle) <> MsgBoxResult.Yes Then
                        ' Setting WindowState here raises Resize again, but the state is then
                        ' Normal, so the inner check fails and there is no loop.
                        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
                        Exit Sub
                    End If

                    'stop running because in the other case
                    'the project in background is running when the user restore the window
                    AxBasicIdeCtl1.Run = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Turns closing into hiding. If a script is paused, the user must answer Yes, or else the
    ''' close is cancelled and nothing is saved. Then the live settings are read back from the
    ''' control, the close is cancelled, the form is hidden and the fields are written to the
    ''' registry.
    ''' </summary>
    Private Sub frmScript_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If AxBasicIdeCtl1.Pause Then
            If MsgBox(frmScript_lng.AskStopScript, MsgBoxStyle.Question Or MsgBoxStyle.YesNoCancel, MsgBoxTitle) <> MsgBoxResult.Yes Then
                e.Cancel = True
                Exit Sub
            End If

            'stop script
            AxBasicIdeCtl1.Run = False
        End If


        'save all changed settings
        ' save Font settings 
        m_UserFont = AxBasicIdeCtl1.Font
        m_sFont = m_UserFont.Name
        ' CInt rounds the fractional point size to the nearest whole number with halves going to
        ' even, so 10.5 is stored as 10 and 11.5 as 12.
        m_nSize = CInt(m_UserFont.Size)
        m_eStyle = m_UserFont.Style

        ' save Toolbar, Statusbar and Tab Width settings
        m_bViewToolbar = AxBasicIdeCtl1.ToolbarVisible
        m_nTabWidth = AxBasicIdeCtl1.TabWidth

        m_bViewStatusbar = AxBasicIdeCtl1.StatusVisible
        m_bViewEditButtons = AxBasicIdeCtl1.EditTools
        m_bViewAlwaysSplit = AxBasicIdeCtl1.AlwaysSplit
        m_bEditTabAsSpaces = AxBasicIdeCtl1.TabAsSpaces

        'Don't save the window size if minimized
        If Me.Height > 0 Then
            m_nHeight = Me.Height
        End If

        If Me.Width > 0 Then
            m_nWidth = Me.Width
        End If

        ' The position is always copied, even when the window is minimized.
        m_nTop = Me.Top
        m_nLeft = Me.Left
        ' The enum is converted to its integer value, 0 for Normal, 1 for Minimized and 2 for
        ' Maximized, for the registry.
        m_nWindowState = Me.WindowState

        'cancel closing, because form only will be hide, not unload
        e.Cancel = True
        'hide script window
        Me.Hide()

        ' Runs after the fields were refreshed above, so the registry receives the state from the
        ' moment of closing.
        SaveScriptSettings()

    End Sub

    ''' <summary>
    ''' The first full menu sync happens when the form is first shown, which includes the hidden
    ''' show in PreInitializeScriptWindow.
    ''' </summary>
    Private Sub frmScript_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitializeMenus()
    End Sub

    ''' <summary>
    ''' Relays the form's Closed event to the owner as ScriptClosed.
    ''' </summary>
    Private Sub frmScript_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        RaiseEvent ScriptClosed()
    End Sub

    ''' <summary>
    ''' Dispatches every menu and toolbar click by tool key. Top-level keys such as File or Edit
    ''' have empty cases because they only open their drop-downs. Most other keys become one control
    ''' menu command, the eight width keys go through SetTabWidth, and the two documentation keys
    ''' open help from this form.
    ''' </summary>
    Private Sub utmMain_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles utmMain.ToolClick

        Select Case e.Tool.Key
            'File Menu Items
            Case "File"
            Case "Print"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdPrint)
            Case "PrintSetup"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdPrintSetup)
            Case "CloseWindow"
                ' Hiding directly does not raise Closing, so settings are neither captured nor
                ' saved on this path.
                Me.Hide()
                'Edit Menu Items
            Case "Edit"
            Case "Undo"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdUndo)
            Case "Redo"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdRedo)
            Case "Cut"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdCut)
            Case "Copy"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdCopy)
            Case "Paste"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdPaste)
            Case "Delete"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdDelete)
            Case "SelectAll"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdSelectAll)
            Case "Indent"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdIndent)
            Case "Outdent"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdUnindent)
            Case "TabAsSpaces"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdTabAsSpaces)
            Case "Find"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdFind)
            Case "Replace"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdReplace)
            Case "Again"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdFindAgain)
            Case "CompleteWord"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdCompleteWord)
            Case "ParameterInfo"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdParameterInfo)
            Case "UserDialog"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdDialogEditor)
            Case "References"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdFormEditor)
            Case "Properties"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdProperties)
                'View Menu Items
            Case "View"
            Case "Font"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdFont)
            Case "Immediate"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdImmediateWindow)
            Case "Watch"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdWatchWindow)
            Case "Stack"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdStackWindow)
            Case "Loaded"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdLoadedWindow)
            Case "Toolbar"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdToolbar)
            Case "Statusbar"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdStatus)
            Case "EditButtons"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdEditTools)
            Case "AlwaysSplit"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdAlwaysSplit)
                'Tab Width Menu Items
            Case "TabWidth"
            ' The key itself is passed on, and SetTabWidth maps "TabWidth1" to "TabWidth8" onto
            ' the control's eight width commands.
            Case "TabWidth1", "TabWidth2", "TabWidth3", "TabWidth4", "TabWidth5", "TabWidth6", "TabWidth7", "TabWidth8" 'Tab Widths
                SetTabWidth(e.Tool.Key)
                'Debug Menu Items
            Case "Debug"
            Case "StepInto"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdStepInto)
            Case "StepOver"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdStepOver)
            Case "StepOut"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdStepOut)
            Case "SteptoCursor"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdStepToCursor)
            Case "ToggleBreak"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdBreakpoint)
            Case "ClearAllBreaks"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdClearAllBreakpoints)
            Case "QuickWatch"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdQuickWatch)
            Case "AddWatch"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdAddWatch)
            Case "Browse"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdBrowse)
            Case "SetNextStatement"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdSetNextStatement)
            Case "ShowNextStatement"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdShowNextStatement)
                'Help Menu Items
            Case "Help"
            Case "EditorHelp"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdFirstKOFAXMENUCOMMAND)
            Case "LanguageHelp"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdLookupHelp)
            Case "TopicSearch"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdSearchMSDN)

            Case "ScriptDocumentation"
                ShowScriptHelp(0)

            Case "ApiDocumentation"
                ShowApiHelp()
            Case Else
        End Select
    End Sub


    ''' <summary>
    ''' Translates a tool key into the matching tab-width command; keys outside "TabWidth1" to
    ''' "TabWidth8", such as "TabWidth0" or "TabWidth12", fall to Case Else and change nothing.
    ''' </summary>
    Private Sub SetTabWidth(ByVal key As String)
        Select Case key
            Case "TabWidth1"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdTabWidth1)
            Case "TabWidth2"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdTabWidth2)
            Case "TabWidth3"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdTabWidth3)
            Case "TabWidth4"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdTabWidth4)
            Case "TabWidth5"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdTabWidth5)
            Case "TabWidth6"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdTabWidth6)
            Case "TabWidth7"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdTabWidth7)
            Case "TabWidth8"
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdTabWidth8)
            Case Else
        End Select
    End Sub


    ''' <summary>
    ''' Just before a top-level menu opens, its entries are refreshed from the control, so enabled
    ''' and checked states match the editor at that instant rather than at load time.
    ''' </summary>
    Private Sub utmMain_BeforeToolActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.CancelableToolEventArgs) Handles utmMain.BeforeToolActivate
        Select Case e.Tool.Key

            Case "Edit"
                InitializeEditMenu()
            Case "File"
                InitializeFileMenu()
            Case "View"
                InitializeViewMenu()
            Case "TabWidth"
                InitializeTabWidthMenu()
            Case "Debug"
                InitializeDebugMenu()
            Case "Help"
                InitializeHelpMenu()
            Case Else

        End Select
    End Sub

    ''' <summary>
    ''' Builds the help path from the entry assembly's folder, taking everything before the last
    ''' backslash of its location. Example: an executable at ...\Bin\host.exe gives ...\Bin, then
    ''' ...\Bin\Transformation\ApiDocu.chm is tried, and ...\Bin\ApiDocu.chm is used when that file
    ''' does not exist.
    ''' </summary>
    Private Sub ShowApiHelp()
        Dim filenameApiDocu As String
        Dim sEntryAssemblyPath As String
        Dim sEntryAssemblyDir As String

        sEntryAssemblyPath = Assembly.GetEntryAssembly.Location
        sEntryAssemblyDir = sEntryAssemblyPath.Substring(0, sEntryAssemblyPath.LastIndexOf("\"))
        filenameApiDocu = System.IO.Path.Combine(sEntryAssemblyDir, "Transformation", API_DOCU)
        If Not System.IO.File.Exists(filenameApiDocu) Then
            filenameApiDocu = System.IO.Path.Combine(sEntryAssemblyDir, API_DOCU)
        End If

        ShowCHMHelp(0, 0, MsgBoxTitle, filenameApiDocu)
    End Sub

    ''' <summary>
    ''' F1 opens help: with Shift held it shows the API help file, otherwise it runs the same topic
    ''' search command as the TopicSearch menu entry.
    ''' </summary>
    Private Sub frmScript_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F1 Then
            If Keyboard.ShiftKeyPressed() Then
                ShowApiHelp()
            Else
                AxBasicIdeCtl1.ExecuteMenuCommand(Galtarix.WinWrapBasic.BasicCmdConstants.bbxCmdSearchMSDN)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Updates the window title when the IDE switches sheets. Sheet 1 is the project sheet; any
    ''' other sheet is named by the last part of its file name, which is treated as a class id and
    ''' resolved by the owner through GetClassNameFromClassID.
    ''' </summary>
    Private Sub AxBasicIdeCtl1_ActiveSheetChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxBasicIdeCtl1.ActiveSheetChange
        Dim sClassName As String
        Dim sFileName As String
        Dim nId As Integer

        If AxBasicIdeCtl1.ActiveSheet = 1 Then
            'project
            sClassName = frmScript_lng.Project
        Else
            'script
            sClassName = ""

            sFileName = AxBasicIdeCtl1.get_FileName(AxBasicIdeCtl1.ActiveSheet)
            ' InStrRev returns 0 when there is no backslash, so Mid starts at 1 and keeps the
            ' whole name; for "...\Scripts\42" the result is "42".
            sFileName = Mid(sFileName, InStrRev(sFileName, "\") + 1)
            ' A numeric name too large for Integer makes CInt throw; the catch swallows it,
            ' sClassName stays empty and the title starts with " - ".
            Try
                ' Example: "42" gives id 42 and asks the owner for the name; if none comes back
                ' the title reads "ClassID 42", and a non-numeric name leaves nId at 0, giving
                ' "ClassID 0".
                If IsNumeric(sFileName) Then
                    nId = CInt(sFileName)
                    RaiseEvent GetClassNameFromClassID(nId, sClassName)
                End If
                If Len(sClassName) = 0 Then
                    'as fallback
                    sClassName = "ClassID " & nId.ToString
                End If
            Catch ex As Exception

            End Try
        End If

        ' Title format is the class or project name, a dash, then the localized script caption.
        Me.Text = sClassName & " - " & frmScript_lng.Script_Code

    End Sub

    ''' <summary>
    ''' Needs m_oProject set by ShowScriptWindow; the project fills the class name, class flag and
    ''' empty flag by reference for the active sheet, and these three values are what ScriptChanged
    ''' carries to the owner.
    ''' </summary>
    Private Sub AxBasicIdeCtl1_Change(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxBasicIdeCtl1.Change
        Dim sClassName As String = ""
        Dim bEmpty As Boolean
        Dim bIsClass As Boolean

        'content changed

        If AxBasicIdeCtl1.get_Changed(AxBasicIdeCtl1.ActiveSheet) Then
            'check changed status, because view changes will import activesheetchanges
            ' get class name before value was changed in project object

            m_oProject.GetClassByScriptSheet(AxBasicIdeCtl1.ActiveSheet, sClassName, bIsClass, bEmpty)

            RaiseEvent ScriptChanged(sClassName, bEmpty, bIsClass)
        End If
    End Sub
#End Region

#Region "Private methods for sheets"
    ''' <summary>
    ''' When execution pauses while the window is minimized, it is restored to Normal so the paused
    ''' script is visible; this raises Resize, which finds the state Normal and does nothing.
    ''' </summary>
    Private Sub AxBasicIdeCtl1_PauseEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxBasicIdeCtl1.PauseEvent
        If Me.WindowState = FormWindowState.Minimized Then
            Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        End If
    End Sub

    Private Sub AxBasicIdeCtl1_MacroBegin(ByVal sender As Object, ByVal e As Galtarix.WinWrapBasic._DBasicIdeCtlEvents_MacroBeginEvent) Handles AxBasicIdeCtl1.MacroBegin
        RaiseEvent ScriptMacroBegin()
    End Sub

    Private Sub AxBasicIdeCtl1_MacroEnd(ByVal sender As Object, ByVal e As Galtarix.WinWrapBasic._DBasicIdeCtlEvents_MacroEndEvent) Handles AxBasicIdeCtl1.MacroEnd
        RaiseEvent ScriptMacroEnd()
    End Sub

    Private Sub AxBasicIdeCtl1_OverrideMenuCommand(ByVal sender As Object, ByVal e As Galtarix.WinWrapBasic._DBasicIdeCtlEvents_OverrideMenuCommandEvent) Handles AxBasicIdeCtl1.OverrideMenuCommand
        'no functionality
    End Sub

    ''' <summary>
    ''' The control is enabled only while the form is visible, so a hidden editor, for example after
    ''' PreInitializeScriptWindow or a close, takes no input.
    ''' </summary>
    Private Sub frmScript_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        AxBasicIdeCtl1.Enabled = Me.Visible
    End Sub

#End Region

#End Region

    Private Sub frmScript_Fill_Panel_ChangeUICues(ByVal sender As Object, ByVal e As System.Windows.Forms.UICuesEventArgs) Handles frmScript_Fill_Panel.ChangeUICues
    End Sub
    ''' <summary>
    ''' A menu item or toolbar button is enabled as the IDE reports its command.
    ''' </summary>
    Private Sub Enable_Menu(ByVal tool As Infragistics.Win.UltraWinToolbars.ToolBase, ByVal command As Galtarix.WinWrapBasic.BasicCmdConstants)
        ' CShort narrows the command constant before the query; a value outside -32768 to 32767
        ' would raise OverflowException.
        tool.SharedProps.Enabled = AxBasicIdeCtl1.IsMenuCommandEnabled(CShort(command))
    End Sub

    ''' <summary>
    ''' A state button is checked as the IDE reports its command.
    ''' </summary>
    Private Sub Check_Menu(ByVal tool As Infragistics.Win.UltraWinToolbars.StateButtonTool, ByVal command As Galtarix.WinWrapBasic.BasicCmdConstants)
        ' Same narrowing as Enable_Menu; the check mark mirrors the control's toggle state at the
        ' moment of the call.
        tool.Checked = AxBasicIdeCtl1.IsMenuCommandChecked(CShort(command))
    End Sub

End Class
