' Holds a menu customization (shortcut and hotkey code arrays plus a list of main menus) and moves
' it to and from XML through one cached XmlSerializer. LoadXML deserializes into a temporary
' instance and copies its members onto the current one. It can then rebuild a v1 layout by moving
' Page and Document items into a new Edit menu. Finally it converts a trailing custom menu into
' the project's DocumentReviewMainMenus, recording added languages and localization sets in two
' lists that callers read afterwards. SaveXML stamps the instance as version 2 before writing, and
' Clone deep-copies it by a binary round trip.
Imports Galtarix.Cascade.Project
Imports System.Collections.Generic
Imports System.IO
Imports System.Text
Imports System.Xml
Imports System.Xml.Serialization

<Serializable()> Public Class MenuCustomization
    Implements ICloneable
    ''' <summary>
    ''' XmlSerializer writes only public members (these arrays, XmlVersion and CustomMenues), so the
    ''' two private lists below never reach the file, while the binary copy in Clone does carry
    ''' them.
    ''' </summary>
    Public Shortcuts As CustomKeycode()
    Public Hotkeys As CustomKeycode()
    ''' <summary>
    ''' XmlSerializer builds the object through the parameterless constructor, so a file without
    ''' this attribute keeps the initializer value v1 and is treated as old data by
    ''' InternalUpgradeMainMenusToV2.
    ''' </summary>
    <XmlAttribute()> Public XmlVersion As eXmlVersion = eXmlVersion.v1


#Region "Definition"
    Private m_AddedLocalizations As New List(Of CscLocalizations) 'newly added localizations - will be used outside this class to detect locaization conflicts
    Private m_AddedProjectLanguages As New List(Of String) 'newly added languages - will be used outside this class to inform the used about new languages added
    <System.Flags()>
    Public Enum eXmlVersion
        ''' <summary>
        ''' XmlEnum makes the attribute text "1" or "2" instead of the member name.
        ''' </summary>
        <XmlEnum("1")> v1 = 1
        <XmlEnum("2")> v2 = 2
    End Enum
#End Region

#Region "Constructor"
    Public Sub New(ByVal Shortcuts() As CustomKeycode, _
    ByVal Hotkeys() As CustomKeycode, _
    ByVal CustomMenues As List(Of MainMenu))
        Me.Shortcuts = Shortcuts
        Me.Hotkeys = Hotkeys
        Me.CustomMenues = CustomMenues
    End Sub
    ''' <summary>
    ''' CustomMenues stays Nothing here, so it must be assigned before ToolWithShortcutExist,
    ''' ToolWithHotkeyExist or LoadXML's upgrade steps touch it.
    ''' </summary>
    Public Sub New(ByVal Shortcuts() As CustomKeycode, ByVal Hotkeys() As CustomKeycode)
        Me.Shortcuts = Shortcuts
        Me.Hotkeys = Hotkeys
    End Sub
    Public Sub New(ByVal customMenues As List(Of MainMenu))
        Me.CustomMenues = customMenues
    End Sub

    ''' <summary>
    ''' Required by XmlSerializer, which needs a public parameterless constructor to create
    ''' instances during Deserialize.
    ''' </summary>
    Public Sub New()

    End Sub
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Returns the live list, so the caller sees entries added by later loads; ClearLocalizations
    ''' does not empty it.
    ''' </summary>
    Public Function GetAddedProjectLanguages() As List(Of String)
        Return (m_AddedProjectLanguages)
    End Function

    Public Sub ClearLocalizations()
        m_AddedLocalizations.Clear()
    End Sub

    Public Function GetAddedLocalizations() As List(Of CscLocalizations)
        Return (m_AddedLocalizations)
    End Function

    ''' <summary>
    ''' Worked example: "C:\proj\Sample.prj" gives
    ''' "C:\proj\Customization\Sample_CustomizationDR.xml"; the folder is created only when
    ''' bCreateDir is True, otherwise the path may point into a missing directory.
    ''' </summary>
    Public Shared Function CreateCustomXMLFilename(ByVal ProjectFilename As String, ByVal bCreateDir As Boolean) As String
        Dim strReturnval As String

        If Not (Directory.Exists(Path.Combine(Path.GetDirectoryName(ProjectFilename), "Customization"))) And bCreateDir = True Then
            Directory.CreateDirectory(Path.Combine(Path.GetDirectoryName(ProjectFilename), "Customization"))
        End If

        strReturnval = Path.GetDirectoryName(ProjectFilename) & "\Customization\" & Path.GetFileNameWithoutExtension(ProjectFilename) & "_CustomizationDR.xml"
        Return (strReturnval)
    End Function

    ''' <summary>
    ''' Unlike CreateCustomXMLFilename, the name is fixed, so "C:\data\a.xml" gives
    ''' "C:\data\_CustomizationDR.xml" for any file in that folder.
    ''' </summary>
    Public Shared Function CreateDRCustomXMLFilename(ByVal filePath As String) As String
        Return Path.Combine(Directory.GetParent(filePath).FullName, "_CustomizationDR.xml")
    End Function

    ''' <summary>
    ''' Serializers built with a root override are not cached by the framework, so this shared
    ''' instance avoids generating a new one on every load and save.
    ''' </summary>
    Private Shared m_SerializerCached As XmlSerializer = Nothing
    Private Function GetSerializer() As XmlSerializer
        If IsNothing(m_SerializerCached) Then
            m_SerializerCached = New XmlSerializer(GetType(MenuCustomization), New XmlRootAttribute())
        End If
        Return m_SerializerCached
    End Function
    Public Sub LoadXML(ByVal fileName As String,
                       ByVal oProject As CscProject,
                       ByVal bImportMode As Boolean,
                       Optional ByVal bUpgradeMainMenus As Boolean = True)

        Dim oFStream As FileStream
        Dim oTempMenuCustomization As MenuCustomization

        Try
            ' FileShare.ReadWrite lets the file be opened while another handle has it open for
            ' writing.
            oFStream = New FileStream(fileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
        Catch ex As Exception
            Throw (ex)
        End Try

        'read the passed XML into temp. structure
        Try
            oTempMenuCustomization = New MenuCustomization

            oTempMenuCustomization = CType(GetSerializer.Deserialize(oFStream), MenuCustomization)
        Catch ex As Exception
            Throw (ex)
        Finally
            ' The stream is closed in Finally, whether deserialization succeeds or throws.
            oFStream.Close()
        End Try

        'copy temp. struct to current
        Me.Shortcuts = oTempMenuCustomization.Shortcuts
        Me.Hotkeys = oTempMenuCustomization.Hotkeys
        Me.CustomMenues = oTempMenuCustomization.CustomMenues
        ' The version must be copied before the upgrade below, since InternalUpgradeMainMenusToV2
        ' decides from Me.XmlVersion.
        Me.XmlVersion = oTempMenuCustomization.XmlVersion

        If bUpgradeMainMenus Then
            Me.InternalUpgradeMainMenusToV2(Me.CustomMenues)
        End If

        ' Runs on every load and indexes the last menu, so the loaded CustomMenues must hold at
        ' least one entry.
        Me.InternalUpgradeCustomMenus(Me.CustomMenues, oProject, bImportMode)
    End Sub

    Public Sub SaveXML(ByVal fileName As String)
        Dim fileWriter As XmlTextWriter

        Try
            ' Set before writing so the saved file reads back as "2" and skips the V2 upgrade; the
            ' instance keeps v2 even if the write later fails.
            Me.XmlVersion = eXmlVersion.v2
            'make sure file is always UTF-8 (even on Japanese machine)
            fileWriter = New XmlTextWriter(fileName, Encoding.UTF8)
            'set properties like indentation correctly
            fileWriter.Formatting = Formatting.Indented
        Catch ex As Exception
            Throw (ex)
        End Try

        Try
            GetSerializer.Serialize(fileWriter, Me)
        Catch ex As Exception
            Throw (ex)
        Finally
            ' Closing the writer flushes the document to disk, and it runs whether Serialize
            ' succeeded or threw.
            fileWriter.Close()
        End Try
    End Sub
#End Region

#Region "Properties"
    Public Property CustomMenues() As List(Of MainMenu)
    Public Function Clone() As Object Implements ICloneable.Clone
        ' The copy is deep: menus, key arrays and the private added lists are all duplicated, so
        ' changes to the clone do not affect this instance.
        Return (CloneObject(Me))
    End Function
#End Region

    Private Shared Function CloneObject(ByVal obj As Object) As Object
        Dim objMemoryStream As New MemoryStream
        ' The Clone streaming context tells serialization callbacks the data is being copied in
        ' memory; every object reachable from this one must be serializable.
        Dim objBinaryFormatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, New System.Runtime.Serialization.StreamingContext(System.Runtime.Serialization.StreamingContextStates.Clone))
        objBinaryFormatter.Serialize(objMemoryStream, obj)
        ' Rewinding is needed because Serialize leaves the position at the end, where Deserialize
        ' would find no data.
        objMemoryStream.Seek(0, SeekOrigin.Begin)

        Return objBinaryFormatter.Deserialize(objMemoryStream)
    End Function

    ''' <summary>
    ''' Stops at the first main menu whose submenu check matches; an empty list gives False, and a
    ''' Nothing list throws.
    ''' </summary>
    Public Function ToolWithShortcutExist(ByVal Shortcut As Integer) As Boolean
        Dim bReturnVal As Boolean

        If CustomMenues.Count = 0 Then
            Return False
        End If

        For Each oMenue As MainMenu In CustomMenues
            If oMenue.submenuWithShortcutExist(Shortcut) = True Then
                bReturnVal = True
                Exit For
            End If
        Next
        Return (bReturnVal)
    End Function

    ''' <summary>
    ''' Same search as ToolWithShortcutExist, but asking each menu for a submenu with the given
    ''' hotkey.
    ''' </summary>
    Public Function ToolWithHotkeyExist(ByVal Hotkey As Integer) As Boolean
        Dim bReturnVal As Boolean

        If CustomMenues.Count = 0 Then
            Return False
        End If

        For Each oMenue As MainMenu In CustomMenues
            If oMenue.submenuWithHotkeyExist(Hotkey) = True Then
                bReturnVal = True
                Exit For
            End If
        Next
        Return (bReturnVal)
    End Function

    ''' <summary>
    ''' Upgrade to allow old, invalid and no loger sypported custom menues
    ''' to be used inside this application by converting them to the useful format
    ''' </summary>
    ''' <param name="MainMenus">the main menu structure</param>
    ''' <param name="oProject">the project to be tested</param>
    ''' <param name="bImportMode">true if from CustomizationTRansform - false otherwise</param>
    ''' <remarks></remarks>
    Private Sub InternalUpgradeCustomMenus(ByVal MainMenus As List(Of MainMenu), ByVal oProject As CscProject, ByVal bImportMode As Boolean)
        Dim oMainMenuX As CscMainMenu
        Dim bLocalizationWarning As Boolean = False
        Dim oCustomMenu As MainMenu

        ' Only the last menu is examined, and it is converted only if its type is eCustom and
        ' Upgraded is still False; setting Upgraded at the end stops a second conversion of the
        ' same object.
        oCustomMenu = MainMenus(MainMenus.Count - 1)
        If oCustomMenu.Type = MainMenu.eToolType.eCustom Then
            If oCustomMenu.Upgraded = False Then
                ' Clearing first leaves the project with exactly the one main menu built here.
                oProject.DocumentReviewMainMenus.Clear()

                oMainMenuX = New CscMainMenuClass
                oProject.DocumentReviewMainMenus.Add(oMainMenuX)

                oMainMenuX.Key = oCustomMenu.Key

                'extract and localize project menues
                If oCustomMenu.Localizations.Count > 0 Then
                    ' For the main menu any localization raises the warning, while for submenus
                    ' only a second or later localization does (see the inner loop).
                    bLocalizationWarning = True
                    'get one localization for "Default"
                    Dim oLocalizationX As Localization = oCustomMenu.Localizations(0)
                    Dim oLocalizationsX As CscLocalizations = oMainMenuX.CaptionLocalizations
                    ' Entry 0 becomes the Default caption and is not tied to a language; with
                    ' three entries, index 0 is Default and indexes 1 and 2 are added with their
                    ' languages.
                    oLocalizationsX.Default = oLocalizationX.Name
                    For i As Integer = 1 To oCustomMenu.Localizations.Count - 1
                        oLocalizationX = oCustomMenu.Localizations(i)
                        If oProject.LanguageExists(oLocalizationX.Language) = False Then
                            ' In import mode the project is left unchanged, but the language is
                            ' still recorded so the caller can report it; because LanguageExists
                            ' then stays False, a language used by several menus is recorded once
                            ' per occurrence.
                            If Not bImportMode Then
                                oProject.AddLanguage(oLocalizationX.Language)
                            End If
                            m_AddedProjectLanguages.Add(oLocalizationX.Language)
                        End If
                        oLocalizationsX.AddLocalization(oLocalizationX.Name, oLocalizationX.Language)
                    Next
                    m_AddedLocalizations.Add(oLocalizationsX)
                End If
                'remove since they are no longer needed
                oCustomMenu.Localizations.Clear()

                ' Submenus are rebuilt from scratch in the same order as the source submenus.
                oMainMenuX.SubMenus.Clear()

                'apply submenu to new structure 
                For i As Integer = 0 To oCustomMenu.SubMenues.Count - 1
                    Dim oSubMenu As SubMenu = oCustomMenu.SubMenues(i)
                    Dim oSubMenuX As CscSubMenu = New CscSubMenuClass
                    oMainMenuX.SubMenus.Add(oSubMenuX)

                    oSubMenuX.Key = oSubMenu.Key
                    'extract and localize project menus
                    'Take care if there are more than 1 language for submenus
                    If oSubMenu.Localizations.Count > 0 Then
                        Dim oLocalizationsX As CscLocalizations = oSubMenuX.CaptionLocalizations
                        'get one localization for "Default"
                        Dim oLeocalizationX As Localization = oSubMenu.Localizations(0)
                        oLocalizationsX.Default = oLeocalizationX.Name

                        'Add other locaization(s) if available
                        For iSubMenu As Integer = 1 To oSubMenu.Localizations.Count - 1
                            ' Set inside the loop, so a submenu with only one localization does
                            ' not trigger the warning.
                            bLocalizationWarning = True
                            Dim oLeocalizationRestX As Localization = oSubMenu.Localizations(iSubMenu)
                            'add projectlanguage if not included
                            If oProject.LanguageExists(oLeocalizationRestX.Language) = False Then
                                If Not bImportMode Then
                                    oProject.AddLanguage(oLeocalizationRestX.Language)
                                End If
                                m_AddedProjectLanguages.Add(oLeocalizationRestX.Language)
                            End If
                            'add the additionally localization to the sub menu
                            oLocalizationsX.AddLocalization(oLeocalizationRestX.Name, oLeocalizationRestX.Language)
                        Next iSubMenu
                        m_AddedLocalizations.Add(oLocalizationsX)
                    End If
                    'remove since they are no longer needed
                    oSubMenu.Localizations.Clear()
                Next i

                'set a warning for the user if needed
                If bLocalizationWarning = True Then
                    'create and add a warning for the application project file. It will be visibility in the application
                    Dim Message As String = My.Resources.MenuCustomization_lng.ProjectWarningMessage
                    Dim Header As String = My.Resources.MenuCustomization_lng.ProjectWarningHeader
                    Dim Hints As String = My.Resources.MenuCustomization_lng.ProjectWarningHints
                    ' One warning per conversion, however many localizations were moved.
                    oProject.CreateProjectWarning(Message, Header, Hints)
                End If
                oCustomMenu.Upgraded = True
            End If
        End If
    End Sub

    Private Sub InternalUpgradeMainMenusToV2(ByVal MainMenus As List(Of MainMenu))
        ' Runs only for v1 data and only when no Edit menu exists yet, so data already holding an
        ' Edit menu is left as it is.
        If Me.XmlVersion = eXmlVersion.v1 Then
            Dim oSubMenuItem As SubMenu = Nothing

            ' Find Edit
            Dim oEditMenu As MainMenu = MainMenus.Find(Function(x) x.Key = CustomMenu.Edit.Name)
            If oEditMenu Is Nothing Then
                oEditMenu = New MainMenu
                oEditMenu.Key = CustomMenu.Edit.Name
                ' Either menu may be Nothing; RemoveSubMenuItem then returns Nothing and that item
                ' is skipped.
                Dim oPageMenu As MainMenu = MainMenus.Find(Function(x) x.Key = CustomMenu.Page.Name)
                Dim oDocMenu As MainMenu = MainMenus.Find(Function(x) x.Key = CustomMenu.Document.Name)
                'CustomMenu(keys) have changed from V1 to V2, applying fixes to upgrade from V1 => V2.
                'Add Copy
                oSubMenuItem = RemoveSubMenuItem(oPageMenu, CustomTool.Edit_Page_Copy.Name)
                ' The new Edit_Page_Copy key is tried first; if absent, an old Page_Copy item is
                ' moved and renamed to the new key, keeping its shortcut and hotkey.
                If Not oSubMenuItem Is Nothing Then
                    AddSubMenuItem(oEditMenu, oSubMenuItem)
                Else
                    oSubMenuItem = RemoveSubMenuItem(oPageMenu, CustomTool.Page_Copy.Name)
                    If Not oSubMenuItem Is Nothing Then
                        oSubMenuItem.Key = CustomTool.Edit_Page_Copy.Name
                        AddSubMenuItem(oEditMenu, oSubMenuItem)
                    End If
                End If

                oSubMenuItem = RemoveSubMenuItem(oDocMenu, CustomTool.Edit_Document_Copy.Name)
                If Not oSubMenuItem Is Nothing Then
                    AddSubMenuItem(oEditMenu, oSubMenuItem)
                Else
                    oSubMenuItem = RemoveSubMenuItem(oDocMenu, CustomTool.Document_Copy.Name)
                    If Not oSubMenuItem Is Nothing Then
                        oSubMenuItem.Key = CustomTool.Edit_Document_Copy.Name
                        AddSubMenuItem(oEditMenu, oSubMenuItem)
                    End If
                End If
                'remove/Add paste
                RemoveSubMenuItem(oDocMenu, CustomTool.Document_Paste.Name)
                RemoveSubMenuItem(oPageMenu, CustomTool.Page_Paste.Name)
                ' The page and document Paste items are dropped; a fresh Edit_Paste is added with
                ' shortcut Keys.Control Or Keys.V (131072 + 86 = 131158) and hotkey 0.
                AddSubMenuItem(oEditMenu, CustomTool.Edit_Paste.Name, CInt(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), 0)
                'Add Document Reject/unreject or do nothing if exists
                oSubMenuItem = RemoveSubMenuItem(oDocMenu, CustomTool.Edit_Document_Reject.Name)
                ' AddSubMenuItem ignores Nothing, so Reject and Unreject are moved only if the
                ' Document menu had them.
                AddSubMenuItem(oEditMenu, oSubMenuItem)
                oSubMenuItem = RemoveSubMenuItem(oDocMenu, CustomTool.Edit_Document_Unreject.Name)
                AddSubMenuItem(oEditMenu, oSubMenuItem)
                ' Places Edit second in the list; Insert(1) needs at least one menu already
                ' present.
                MainMenus.Insert(1, oEditMenu)

            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds a new submenu and adds it, but does nothing when the target main menu is Nothing.
    ''' </summary>
    Private Sub AddSubMenuItem(ByVal oMainMenu As MainMenu, ByVal subMenuKey As String, ByVal shortcutKeyCode As Int32, ByVal hotKeyCode As Int32)

        If Not oMainMenu Is Nothing Then
            Dim oSubMenuItem As New SubMenu
            oSubMenuItem.Key = subMenuKey
            oSubMenuItem.Shortcut = shortcutKeyCode
            oSubMenuItem.HotKey = hotKeyCode
            AddSubMenuItem(oMainMenu, oSubMenuItem)
        End If

    End Sub

    ''' <summary>
    ''' Only the submenu is checked for Nothing; the main menu must be non-Nothing, which holds for
    ''' the Edit menu built by the caller.
    ''' </summary>
    Private Sub AddSubMenuItem(ByVal oMainMenu As MainMenu, ByVal oSubMenu As SubMenu)
        If Not oSubMenu Is Nothing Then
            oMainMenu.SubMenues.Add(oSubMenu)
        End If
    End Sub

    ''' <summary>
    ''' Removes only the first submenu with that key and returns it (or Nothing) so the caller can
    ''' move it elsewhere.
    ''' </summary>
    Private Function RemoveSubMenuItem(ByVal oMainMenu As MainMenu, ByVal subMenuKey As String) As SubMenu
        Dim oSubMenuItem As SubMenu = Nothing
        If Not oMainMenu Is Nothing Then
            oSubMenuItem = oMainMenu.SubMenues.Find(Function(x) x.Key = subMenuKey)
            If Not oSubMenuItem Is Nothing Then
                oMainMenu.SubMenues.Remove(oSubMenuItem)
            End If
        End If

        Return oSubMenuItem
    End Function
End Class
