' Plain data classes describe a customizable menu tree for XML serialization: CustomMenues holds
' MainMenu entries, each MainMenu holds SubMenu entries, and both levels carry Localization items
' pairing a language ID with a display name. Properties marked XmlAttribute are written as
' attributes of their element, and the others as child elements. MainMenu can also report whether
' any of its submenus uses a given shortcut or hotkey number. Each lookup stores the number in an
' instance field that its List.Find predicate reads, so one lookup must finish before another
' starts on the same MainMenu.
Imports System.Collections.Generic
Imports System.Xml
Imports System.Xml.Serialization

<Serializable()> _
Public Class CustomMenues

    ''' <summary>
    ''' XmlSerializer needs a public parameterless constructor; MainMenu stays Nothing until
    ''' assigned.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Keeps a reference to the caller's list, so later changes to that list show up here.
    ''' </summary>
    Public Sub New(ByVal p_mainMenu As List(Of MainMenu))
        _mainMenu = p_mainMenu
    End Sub

    Private Shared m_SerializerCached As XmlSerializer = Nothing

    Private _mainMenu As List(Of MainMenu)
    Public Property MainMenu() As List(Of MainMenu)
        Get
            Return _mainMenu
        End Get
        Set(ByVal value As List(Of MainMenu))
            _mainMenu = value
        End Set
    End Property
End Class

<Serializable()> _
Public Class MainMenu

    Public Sub New()
        ' SubMenues starts as an empty list so the lookup functions can call Find on it right
        ' away; Localizations stays Nothing until assigned.
        _subMs = New List(Of SubMenu)
    End Sub

    Private _key As String
    <XmlAttributeAttribute("Key")> _
    Public Property Key() As String
        Get
            Return _key
        End Get
        Set(ByVal value As String)
            _key = value
        End Set
    End Property

    Public Enum eToolType
        eRegular
        eCustom
    End Enum

    Private _type As eToolType
    <XmlAttributeAttribute("Type")> _
    Public Property Type() As eToolType
        Get
            Return _type
        End Get
        Set(ByVal value As eToolType)
            _type = value
        End Set
    End Property

    Private _upgraded As Boolean = False
    <XmlAttributeAttribute("Upgraded")> _
    Public Property Upgraded() As Boolean
        Get
            Return _upgraded
        End Get
        Set(ByVal value As Boolean)
            _upgraded = value
        End Set
    End Property

    Private _locs As List(Of Localization)
    Public Property Localizations() As List(Of Localization)
        Get
            Return _locs
        End Get
        Set(ByVal value As List(Of Localization))
            _locs = value
        End Set
    End Property

    Private _subMs As List(Of SubMenu)
    Public Property SubMenues() As List(Of SubMenu)
        Get
            Return _subMs
        End Get
        Set(ByVal value As List(Of SubMenu))
            _subMs = value
        End Set
    End Property

#Region "Credit Card Annotation using hotkey"
    ' This method determines if the submenu with the supplied shortcut exists
    ' under this main menu.
    Dim shortcutToFind As Integer
    ''' <summary>
    ''' Returns True only when some submenu's Shortcut equals the argument. Zero or negative returns
    ''' False without searching, so submenus left at the default 0 never match a request for 0.
    ''' </summary>
    Public Function submenuWithShortcutExist(ByVal shortcut As Integer) As Boolean
        ' The predicate receives only the SubMenu, so the target value reaches it through this
        ' field.
        shortcutToFind = shortcut
        If shortcutToFind > 0 Then
            If SubMenues.Find(AddressOf FindShortcut) Is Nothing Then
                Return False
            Else
                Return True
            End If
        End If

        Return False
    End Function
    Dim hotKeytoFind As Integer
    ''' <summary>
    ''' Works like submenuWithShortcutExist but compares HotKey, through the hotKeytoFind field.
    ''' </summary>
    Public Function submenuWithHotkeyExist(ByVal hotkey As Integer) As Boolean
        hotKeytoFind = hotkey
        If hotKeytoFind > 0 Then
            If SubMenues.Find(AddressOf FindHotKey) Is Nothing Then
                Return False
            Else
                Return True
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Predicate for List.Find; it relies on shortcutToFind having been set just before the search.
    ''' </summary>
    Private Function FindShortcut(ByVal menu As SubMenu) As Boolean
        If menu.Shortcut = shortcutToFind Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Predicate for List.Find; it relies on hotKeytoFind having been set just before the search.
    ''' </summary>
    Private Function FindHotKey(ByVal menu As SubMenu) As Boolean
        If menu.HotKey = hotKeytoFind Then
            Return True
        Else
            Return False
        End If
    End Function
#End Region

End Class

<Serializable()> _
Public Class Localization
    Public Sub New()
    End Sub

    Private _lngID As String
    <XmlAttributeAttribute("LangID")> _
    Public Property Language() As String
        Get
            Return _lngID
        End Get
        Set(ByVal value As String)
            _lngID = value
        End Set
    End Property

    Private _name As String
    ''' <summary>
    ''' XmlText makes Name the element's inner text, so each entry is written as a Localization
    ''' element with a LangID attribute and the name as its content.
    ''' </summary>
    <XmlText()> _
    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property
End Class

<Serializable()> _
Public Class SubMenu

    Public Enum eMenuType
        emtMenu
        emtSeparator
    End Enum

    ''' <summary>
    ''' New submenus are regular entries unless set to emtSeparator.
    ''' </summary>
    Private _type As eMenuType = eMenuType.emtMenu

    Private _key As String = String.Empty
    ''' <summary>
    ''' A value of 0 means no key assigned, because the MainMenu lookups ignore values of 0 or less.
    ''' </summary>
    Private _shortcut As Integer = 0
    Private _hotKey As Integer = 0
    Private _locs As List(Of Localization)

    <XmlAttributeAttribute("Type")> _
    Public Property Type() As eMenuType
        Get
            Return _type
        End Get
        Set(ByVal value As eMenuType)
            _type = value
        End Set
    End Property

    <XmlAttributeAttribute("Key")> _
    Public Property Key() As String
        Get
            Return _key
        End Get
        Set(ByVal value As String)
            _key = value
        End Set
    End Property

    ''' <summary>
    ''' Shortcut and HotKey have no XmlAttribute, so they serialize as child elements rather than
    ''' attributes.
    ''' </summary>
    Public Property Shortcut() As Integer
        Get
            Return _shortcut
        End Get
        Set(ByVal value As Integer)
            _shortcut = value
        End Set
    End Property

    Public Property HotKey() As Integer
        Get
            Return _hotKey
        End Get
        Set(ByVal value As Integer)
            _hotKey = value
        End Set
    End Property

    Public Property Localizations() As List(Of Localization)
        Get
            Return _locs
        End Get
        Set(ByVal value As List(Of Localization))
            _locs = value
        End Set
    End Property
End Class
