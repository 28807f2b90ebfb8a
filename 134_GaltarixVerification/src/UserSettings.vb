' Holds the per-user settings of the verification view and persists them under one registry path
' below the current user. These cover the highlight and text colors for verified and unverified
' items, the left mouse default, a script debugging flag, and the viewer's docking, position, size
' and zoom. The constructor reads every value, passing each field's initializer as the fallback,
' and Save writes the same keys back. A change made through the properties therefore lasts only if
' Save is called afterwards. The UINT32 properties derive packed values from the two highlight
' colors.
Option Explicit On

Imports Galtarix.Transformation.Shared.Registry
Imports Galtarix.Memphis.Viewer
Imports Galtarix.Validation.modHelpers

''<summary>Structure for persistent UserSettings</summary>
Public Class VerificationUserSettings

	''' <summary>
	''' These initializers are the values the constructor hands to each registry read, so they
	''' decide what a user with no stored settings gets.
	''' </summary>
	Private m_ViewerHighlightColorVerified As Color = Color.FromArgb(152, 219, 169)
	Private m_ViewerHighlightColorNotVerified As Color = Color.FromArgb(252, 126, 126)
	Private m_TextColorVerified As Color = Color.FromArgb(60, 126, 66)
	Private m_TextColorNotVerified As Color = Color.FromArgb(209, 17, 27)
	Private m_bAllowScriptDebugging As Boolean = False
	'==========================================================================
	' Document View Settings
	Private m_bViewerDocked As Boolean = True
	''' <summary>
	''' The viewer's position and size start at -1 and keep that value until one is loaded or set.
	''' </summary>
	Private m_ViewerLeft As Integer = -1
	Private m_ViewerTop As Integer = -1
	Private m_ViewerWidth As Integer = -1
	Private m_ViewerHeight As Integer = -1
	Private m_ViewerZoomValue As Double = 1.0
	Private m_ViewerZoomMode As MpsZoomMode = MpsZoomMode.ZoomModeNone

	'==========================================================================
	' Default Mouse Mapping Settings
	Public Enum eLeftMouseAction
		''' <summary>
		''' LeftMouseActionZoom is 0 and LeftMouseActionPan is 1; SELECT_WORD also equals 0, so it
		''' compares equal to LeftMouseActionZoom.
		''' </summary>
		LeftMouseActionZoom
		LeftMouseActionPan
		' The name under which verification's window (040) sets the default: the left mouse selects, it does not pan.
		SELECT_WORD = LeftMouseActionZoom
	End Enum
	''' <summary>
	''' This is stored in the registry as its number, so the default is written as "0".
	''' </summary>
	Private m_DefaultLeftMouseAcion As eLeftMouseAction = eLeftMouseAction.LeftMouseActionZoom
	''' <summary>
	''' The path is built once in the constructor and reused by Save, so loading and saving address
	''' the same key.
	''' </summary>
	Private m_RegistryPath As String

	''' <summary>
	''' These are the value names inside m_RegistryPath. Load and save use the same constant for
	''' each setting, so renaming one leaves any value already stored under the old name unread.
	''' </summary>
	Private Const REGKEY_ALLOWSRIPTDEBUGGING As String = "AllowScriptDebugging"
	Private Const REGKEY_LEFTMOUSEACTION As String = "DefaultLeftMouseAction"
	Private Const REGKEY_VERIFIEDTEXTCOLOR As String = "VerifiedTextColor"
	Private Const REGKEY_NOTVERIFIEDTEXTCOLOR As String = "NotVerifiedTextColor"
	Private Const REGKEY_VERIFIEDVIEWERCOLOR As String = "VerifiedViewerColor"
	Private Const REGKEY_NOTVERIFIEDVIEWERCOLOR As String = "NotVerifiedViewerColor"
	Private Const REGKEY_VIEWERDOCKED As String = "ViewerDocked"
	Private Const REGKEY_VIEWERLEFT As String = "ViewerLeft"
	Private Const REGKEY_VIEWERTOP As String = "ViewerTop"
	Private Const REGKEY_VIEWERWIDTH As String = "ViewerWidth"
	Private Const REGKEY_VIEWERHEIGHT As String = "ViewerHeight"
	Private Const REGKEY_VIEWERZOOMVALUE As String = "ViewerZoomValue"
	Private Const REGKEY_VIEWERZOOMMODE As String = "ViewerZoomMode"

	''<summary>Create the UserSettings from the Windows Registry</summary>
	Public Sub New(ByVal sRegRoot As String, ByVal sRegSection As String)
		' Example: root "Software\App" and section "Verification" give
		' "Software\App\Verification".
		Me.m_RegistryPath = sRegRoot & "\" & sRegSection
		' Booleans and the enum pass their fallbacks as number strings; CInt(False) is 0, so the
		' fallback here is "0".
		m_bAllowScriptDebugging = RegistryAccessor.Instance.GetValue(eRegistryRoot.ROOT_CURRENT_USER, m_RegistryPath, REGKEY_ALLOWSRIPTDEBUGGING, CInt(m_bAllowScriptDebugging).ToString())
		m_DefaultLeftMouseAcion = RegistryAccessor.Instance.GetValue(eRegistryRoot.ROOT_CURRENT_USER, m_RegistryPath, REGKEY_LEFTMOUSEACTION, CInt(m_DefaultLeftMouseAcion).ToString())
		' Colors are read through LoadColorValue, with the field's current Color as the fallback.
		m_ViewerHighlightColorVerified = LoadColorValue(eRegistryRoot.ROOT_CURRENT_USER, m_RegistryPath, REGKEY_VERIFIEDVIEWERCOLOR, m_ViewerHighlightColorVerified)
		m_ViewerHighlightColorNotVerified = LoadColorValue(eRegistryRoot.ROOT_CURRENT_USER, m_RegistryPath, REGKEY_NOTVERIFIEDVIEWERCOLOR, m_ViewerHighlightColorNotVerified)
		m_TextColorVerified = LoadColorValue(eRegistryRoot.ROOT_CURRENT_USER, m_RegistryPath, REGKEY_VERIFIEDTEXTCOLOR, m_TextColorVerified)
		m_TextColorNotVerified = LoadColorValue(eRegistryRoot.ROOT_CURRENT_USER, m_RegistryPath, REGKEY_NOTVERIFIEDTEXTCOLOR, m_TextColorNotVerified)

		'==========================================================================
		' Load Document View Settings
		m_bViewerDocked = RegistryAccessor.Instance.GetValue(eRegistryRoot.ROOT_CURRENT_USER, m_RegistryPath, REGKEY_VIEWERDOCKED, CInt(m_bViewerDocked).ToString())
		' Position and size pass the Integer field itself as the fallback, not a string.
		m_ViewerLeft = RegistryAccessor.Instance.GetValue(eRegistryRoot.ROOT_CURRENT_USER, m_RegistryPath, REGKEY_VIEWERLEFT, m_ViewerLeft)
		m_ViewerTop = RegistryAccessor.Instance.GetValue(eRegistryRoot.ROOT_CURRENT_USER, m_RegistryPath, REGKEY_VIEWERTOP, m_ViewerTop)
		m_ViewerWidth = RegistryAccessor.Instance.GetValue(eRegistryRoot.ROOT_CURRENT_USER, m_RegistryPath, REGKEY_VIEWERWIDTH, m_ViewerWidth)
		m_ViewerHeight = RegistryAccessor.Instance.GetValue(eRegistryRoot.ROOT_CURRENT_USER, m_RegistryPath, REGKEY_VIEWERHEIGHT, m_ViewerHeight)
		' CInt rounds the Double before it becomes the fallback string, so the default 1.0 is
		' passed as "1".
		m_ViewerZoomValue = RegistryAccessor.Instance.GetValue(eRegistryRoot.ROOT_CURRENT_USER, m_RegistryPath, REGKEY_VIEWERZOOMVALUE, CInt(m_ViewerZoomValue).ToString())
		m_ViewerZoomMode = RegistryAccessor.Instance.GetValue(eRegistryRoot.ROOT_CURRENT_USER, m_RegistryPath, REGKEY_VIEWERZOOMMODE, m_ViewerZoomMode)
	End Sub

	''<summary>Write the UserSettings to the Windows Registry</summary>
	Public Sub Save()
		' Booleans are written through CInt, which in Visual Basic turns True into "-1" and False
		' into "0".
		RegistryAccessor.Instance.SetValue(eRegistryRoot.ROOT_CURRENT_USER, m_RegistryPath, REGKEY_ALLOWSRIPTDEBUGGING, CInt(m_bAllowScriptDebugging).ToString())
		RegistryAccessor.Instance.SetValue(eRegistryRoot.ROOT_CURRENT_USER, m_RegistryPath, REGKEY_LEFTMOUSEACTION, CInt(m_DefaultLeftMouseAcion).ToString())
		SaveColorValue(eRegistryRoot.ROOT_CURRENT_USER, m_RegistryPath, REGKEY_VERIFIEDVIEWERCOLOR, m_ViewerHighlightColorVerified)
		SaveColorValue(eRegistryRoot.ROOT_CURRENT_USER, m_RegistryPath, REGKEY_NOTVERIFIEDVIEWERCOLOR, m_ViewerHighlightColorNotVerified)
		SaveColorValue(eRegistryRoot.ROOT_CURRENT_USER, m_RegistryPath, REGKEY_VERIFIEDTEXTCOLOR, m_TextColorVerified)
		SaveColorValue(eRegistryRoot.ROOT_CURRENT_USER, m_RegistryPath, REGKEY_NOTVERIFIEDTEXTCOLOR, m_TextColorNotVerified)
		'==========================================================================
		' Save Document View Settings
		RegistryAccessor.Instance.SetValue(eRegistryRoot.ROOT_CURRENT_USER, m_RegistryPath, REGKEY_VIEWERDOCKED, CInt(m_bViewerDocked).ToString())
		' Position and size are written as plain integers, so a value still at its initial -1 is
		' stored as "-1".
		RegistryAccessor.Instance.SetValue(eRegistryRoot.ROOT_CURRENT_USER, m_RegistryPath, REGKEY_VIEWERLEFT, m_ViewerLeft.ToString())
		RegistryAccessor.Instance.SetValue(eRegistryRoot.ROOT_CURRENT_USER, m_RegistryPath, REGKEY_VIEWERTOP, m_ViewerTop.ToString())
		RegistryAccessor.Instance.SetValue(eRegistryRoot.ROOT_CURRENT_USER, m_RegistryPath, REGKEY_VIEWERWIDTH, m_ViewerWidth.ToString())
		RegistryAccessor.Instance.SetValue(eRegistryRoot.ROOT_CURRENT_USER, m_RegistryPath, REGKEY_VIEWERHEIGHT, m_ViewerHeight.ToString())
		' The zoom value is written as its full number, so fractional zoom survives a save.
		RegistryAccessor.Instance.SetValue(eRegistryRoot.ROOT_CURRENT_USER, m_RegistryPath, REGKEY_VIEWERZOOMVALUE, m_ViewerZoomValue.ToString())
		' The zoom mode is written as its underlying number, not its name.
		RegistryAccessor.Instance.SetValue(eRegistryRoot.ROOT_CURRENT_USER, m_RegistryPath, REGKEY_VIEWERZOOMMODE, CInt(m_ViewerZoomMode).ToString())
	End Sub

	''<summary>Property: Color for Verified Items as UINT32</summary>
	Public ReadOnly Property VerifiedViewerColorAsUINT32() As UInt32
		Get
			' RGB puts red in the low byte, then green, then blue, and ignores Alpha. For the
			' default verified color this gives 152 + 219×256 + 169×65536 = 11131800. Each
			' component is at most 255, so the result is never negative and Convert.ToUInt32
			' accepts it.
			Return Convert.ToUInt32(RGB(m_ViewerHighlightColorVerified.R, m_ViewerHighlightColorVerified.G, m_ViewerHighlightColorVerified.B))
		End Get
	End Property

	''<summary>Property: Color for Not Verified Items as UINT32</summary>
	Public ReadOnly Property NotVerifiedViewerColorAsUINT32() As UInt32
		Get
			' The same packing applies to the default unverified color: 252 + 126×256 + 126×65536
			' = 8290044.
			Return Convert.ToUInt32(RGB(m_ViewerHighlightColorNotVerified.R, m_ViewerHighlightColorNotVerified.G, m_ViewerHighlightColorNotVerified.B))
		End Get
	End Property

	''<summary>Property: Color for Verified Items</summary>
	Public Property VerifiedViewerColor() As Color
		Get
			Return m_ViewerHighlightColorVerified
		End Get
		Set(ByVal Value As Color)
			' A setter changes only the in-memory value; the UINT32 properties reflect it at once,
			' and the registry only after Save.
			m_ViewerHighlightColorVerified = Value
		End Set
	End Property

	''<summary>Property: Color for Not Verified Items</summary>
	Public Property NotVerifiedViewerColor() As Color
		Get
			Return m_ViewerHighlightColorNotVerified
		End Get
		Set(ByVal Value As Color)
			m_ViewerHighlightColorNotVerified = Value
		End Set
	End Property

	''<summary>Property: Color for Verified Texts</summary>
	Public Property VerifiedTextColor() As Color
		Get
			Return m_TextColorVerified
		End Get
		Set(ByVal Value As Color)
			m_TextColorVerified = Value
		End Set
	End Property

	''<summary>Property: Color for Not Verified Texts</summary>
	Public Property NotVerifiedTextColor() As Color
		Get
			Return m_TextColorNotVerified
		End Get
		Set(ByVal Value As Color)
			m_TextColorNotVerified = Value
		End Set
	End Property

	Public Property ViewerZoomMode() As MpsZoomMode
		Get
			Return m_ViewerZoomMode
		End Get
		Set(ByVal value As MpsZoomMode)
			m_ViewerZoomMode = value
		End Set
	End Property

	''' <summary>
	''' The full Double is kept here and written unrounded by Save; only the constructor's fallback
	''' is rounded.
	''' </summary>
	Public Property ViewerZoomValue() As Double
		Get
			Return m_ViewerZoomValue
		End Get
		Set(ByVal value As Double)
			m_ViewerZoomValue = value
		End Set
	End Property

	Public Property ViewerHeight() As Integer
		Get
			Return m_ViewerHeight
		End Get
		Set(ByVal value As Integer)
			m_ViewerHeight = value
		End Set
	End Property

	Public Property ViewerWidth() As Integer
		Get
			Return m_ViewerWidth
		End Get
		Set(ByVal value As Integer)
			m_ViewerWidth = value
		End Set
	End Property

	Public Property ViewerTop() As Integer
		Get
			Return m_ViewerTop
		End Get
		Set(ByVal value As Integer)
			m_ViewerTop = value
		End Set
	End Property

	Public Property ViewerLeft() As Integer
		Get
			Return m_ViewerLeft
		End Get
		Set(ByVal value As Integer)
			m_ViewerLeft = value
		End Set
	End Property

	Public Property ViewerDocked() As Boolean
		Get
			Return m_bViewerDocked
		End Get
		Set(ByVal value As Boolean)
			m_bViewerDocked = value
		End Set
	End Property

	''' <summary>
	''' SELECT_WORD and LeftMouseActionZoom store the same number, so reading this back after
	''' setting SELECT_WORD returns a value equal to both.
	''' </summary>
	Public Property DefaultLeftMouseAction() As eLeftMouseAction
		Get
			Return m_DefaultLeftMouseAcion
		End Get
		Set(ByVal Value As eLeftMouseAction)
			m_DefaultLeftMouseAcion = Value
		End Set
	End Property

	''<summary>Boolean Property: Allow Script Debugging</summary>
	Public Property AllowScriptDebugging() As Boolean
		Get
			' This is persisted under REGKEY_ALLOWSRIPTDEBUGGING; setting it has no effect on the
			' registry until Save runs.
			Return m_bAllowScriptDebugging
		End Get
		Set(ByVal Value As Boolean)
			m_bAllowScriptDebugging = Value
		End Set
	End Property
End Class
